/*
 * Computes distribution results for heating, domestic hot water (DHW) and residential ventilation
 * (RV) circuits: the monthly heat losses of pipes or ducts and the monthly auxiliary energy of
 * pumps or fans. Each method picks its branch from the distribution's enTypeOfDistribution. For
 * DHW, CalculateDistribution has to run first, because it sets the set-point drop, the daily
 * circulation hours fz and the on/off usage-time split that CalculatePipe and CalculatePump read.
 * CalculatePipe then adds the annual loss of each non-connection pipe to fQdot_w_d, which the DHW
 * pump uses for its volume flow. Values with a Standard flag go through Standard_ helpers, which
 * return either the caller's own value or a default derived from geometry, floor area or the
 * parameter lookups in theAdditionalInterfaces. Results are written straight into the passed model
 * objects.
 */
using System;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using BeldeRen;

namespace DIN18599P58Calculator
{
    /// <summary> A partial object to calculate the pipes and pumps in the distribution of a DIN V 18599 P-5.8 calculation. </summary>
    internal class P58CalculatorDistribution
    {
        /// <summary>
        /// Source of all table lookups used here: theP58MethodParameters serves heating and DHW
        /// values, and theP6MethodParameters serves ventilation duct and fan values. Both must be
        /// available before any Calculate or Standard_ method runs.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// Only stores the interface holder. No calculation happens until the Calculate methods are
        /// called.
        /// </summary>
        protected internal P58CalculatorDistribution(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Prepares distribution-level DHW values that the later pipe and pump calculations rely
        /// on. Heating and RV distributions are left untouched. For DHW it sets the set-point drop,
        /// the daily circulation hours fz and the daily usage hours. With circulation, the day is
        /// split into fz hours on and the rest off. For example, fz = 12.61 gives ft_Nutz_T_circOn
        /// = 12.61 and ft_Nutz_T_circOff = 11.39.
        /// </summary>
        protected internal void CalculateDistribution(P58Distribution pDistribution, P58OperatingData pOperatingData, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry)
        {
            switch (pDistribution.enTypeOfDistribution)
            {
                // Nothing is prepared for heating or RV at this level. Their pipes and pumps take
                // everything they need from the operating data.
                case HeatingDHW.Heating:
                case HeatingDHW.RV:
                    {
                        //nothing to do
                        break;
                    }
                //DHW
                case HeatingDHW.DHW:
                    {
                        //cast
                        P8OperatingData aP8OperatingData = (P8OperatingData)pOperatingData;
                        // Both casts assume that a DHW distribution always comes with P8 operating
                        // data and is a P8DHWDistribution. Any other pairing throws
                        // InvalidCastException here.
                        P8DHWDistribution aDHWDistribution = (P8DHWDistribution)pDistribution;

                        //3. monthly set-point temperature drops
                        aDHWDistribution.fdeltatheta_z = theAdditionalInterfaces.theP58MethodParameters.Get_deltatheta_z();

                        //5. measures to reduce standby losses
                        aDHWDistribution.fz = Standard_z(aDHWDistribution.bz_Standard, aDHWDistribution.fz, aP8OperatingData.ft_nutz_d, aP8OperatingData.bIsNonResidential, pGeometry, HasMFH(aDHWDistribution, aP8OperatingData));
                        // fz must already be set at this point, because the circulation branch
                        // below reads it to split the 24-hour day.
                        if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithoutCirculation
                            || aDHWDistribution.enDistributionType == HdDistributionType.Decentral)
                        {	//no circulation 
                            // Without circulation, or with decentral heaters, only the full-day
                            // usage time is set. The circOn and circOff values keep whatever they
                            // held before.
                            aDHWDistribution.ft_Nutz_T = 24f;
                        }
                        else if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithCirculation
                            || aDHWDistribution.enumCirculation == (short)HdCirculationType.PipeTraceHeating)
                        {	//with circulation
                            // The circulation-on hours equal fz, and the circulation-off hours are
                            // the remainder of 24. If fz comes from a user value above 24, circOff
                            // becomes negative.
                            aDHWDistribution.ft_Nutz_T_circOn = aDHWDistribution.fz;
                            aDHWDistribution.ft_Nutz_T_circOff = 24f - aDHWDistribution.fz;
                            aDHWDistribution.ft_Nutz_T = 24f;
                        }
                        break;
                    }
            }

        }

        #region Check MFH
        /// <summary>
        /// Returns true as soon as one zone listed in the DHW zone relations reports IsMFH(), and
        /// false when none does or when the list is empty. Each zone is resolved by ID through the
        /// distribution's Building, so each listed ID has to name an existing zone.
        /// </summary>
        private bool HasMFH(P8DHWDistribution pDistribution, P8OperatingData pOperatingData)
        {
            foreach (DIN18599DataModel.P0GeneralModel.P0ZoneRelation aZoneRelation in pOperatingData.ZoneRelationDHW)
            {
                DIN18599DataModel.P0GeneralModel.P0Zone aZone = pDistribution.Building.GetZone(aZoneRelation.strZoneID);
                if (aZone.IsMFH())
                {
                    return true;
                }
            }

            return false;
        }
        #endregion

        /// <summary>
        /// Sets the circuit's bGasCondensingOrLowTempBoiler flag. The flag is reset to false first,
        /// so a stale true from an earlier run cannot survive. It becomes true if any heat
        /// generation unit linked to the circuit contains a boiler component that meets three
        /// conditions: its generator is a condensing or low-temperature boiler, its energy source
        /// ID is set and resolves in the building, and that source's category is Gas.
        /// </summary>
        internal void GetOptionsCircuit(DIN18599DataModel.P58HeatingDHWSystems.P5Circuit pCircuit, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            pCircuit.OperatingData.bGasCondensingOrLowTempBoiler = false;
            DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[] aUnits = pBuilding.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(pCircuit.strObjectID);
            foreach (P5HeatGenerationUnit aUnit in aUnits)
            {
                foreach (P58HeatGeneratorComponent aComponent in aUnit.Generators)
                {
                    // The component must be a P58HeatGeneratorBoilerComponent before its Generator
                    // is treated as a P58HeatGeneratorBoiler below. A component that only reports
                    // the Boiler generation type is skipped.
                    if (aComponent.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler
                        && aComponent is P58HeatGeneratorBoilerComponent)
                    {
                        if ((aComponent.Generator as P58HeatGeneratorBoiler).enumBoilerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.CondensingBoiler
                        || (aComponent.Generator as P58HeatGeneratorBoiler).enumBoilerType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBoilerType.LowTemperatureBoiler)
                        {
                            // The null check on the ID comes before the lookup, so components
                            // without an energy source are skipped instead of being passed to
                            // GetEnergySource.
                            if (aComponent.strEnergySource != null
                            && pBuilding.GetEnergySource(aComponent.strEnergySource) != null
                            && pBuilding.GetEnergySource(aComponent.strEnergySource).enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Gas)
                            {
                                pCircuit.OperatingData.bGasCondensingOrLowTempBoiler = true;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Computes one pipe's or duct's heat transfer coefficient, its length and its twelve
        /// monthly values in ResultsEnergy. fQ_x is the emitted loss, fQ_I_x the loss counted
        /// toward the building, and fQ_x_aux the auxiliary energy. For DHW, CalculateDistribution
        /// must already have run for the same distribution, because the monthly formulas read
        /// ft_Nutz_T, ft_Nutz_T_circOn and ft_Nutz_T_circOff.
        /// </summary>
        protected internal virtual void CalculatePipe(P58CircuitPipeComponent pPipe, P58Distribution pDistribution, P58OperatingData pOperatingData, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, float pA_NGF)
        {
            // Summarize the net floor area of the building 
            float thetaA_NGF = 0;
            // Builds the floor area that is passed to the alternative length formulas. For each
            // zone it adds fA_N, and it falls back to fA_NGF only when fA_N is zero. For example,
            // zones with fA_N of 100 and 0 (the second having fA_NGF 50) give 150.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone aZone in pBuilding.Zones.Values)
            {
                thetaA_NGF += aZone.ResultsParameterZone.fA_N;
                if (aZone.ResultsParameterZone.fA_N == 0)
                {
                    thetaA_NGF += aZone.ResultsParameterZone.fA_NGF;
                }
            }

            switch (pDistribution.enTypeOfDistribution)
            {
                //heating
                case HeatingDHW.Heating:
                    {
                        //cast
                        P5OperatingData aP5OperatingData = (P5OperatingData)pOperatingData;
                        P5HeatDistribution aDistribution = (P5HeatDistribution)pDistribution;

                        //1. heat transfer coefficient
                        pPipe.fU = Standard_U(pPipe.bU_Standard, pPipe.Pipe.fU, pPipe.enumPipeType, pPipe.enumPositionType, pPipe.Pipe.enumPipeInsulation, pA_NGF);
                        //3. pipe length
                        pPipe.fL = Standard_L(pPipe.bL_Standard, pPipe.fL, pPipe.Geometry, pPipe.enumPipeType, aDistribution.enumNetworkType, pPipe.enumPositionType, pPipe.bL_StandardCalculate4107, thetaA_NGF);
                        //5. monthly heat loss
                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            // Monthly emitted loss = U × L × temperature difference × heating
                            // hours / 1000. The difference is clamped at zero, so months where the
                            // ambient is warmer than the circuit temperature add nothing. Example:
                            // U 0.2, L 50, ftheta_HK 50, ambient 20 and ft_h_rL 500 give 0.2 × 50
                            // × 30 × 500 / 1000 = 150.
                            pPipe.ResultsEnergy.fQ_x[nMonth] = pPipe.fU * pPipe.fL * (float)Math.Max(0, aP5OperatingData.Monthly[nMonth].ftheta_HK - pPipe.AmbientTemperature.ftheta_i[nMonth])
                                * aP5OperatingData.Monthly[nMonth].ft_h_rL / 1000f;

                            // Only this insulation type gets a separate loss toward the building.
                            // It uses the same formula, but the U comes from the outer-wall
                            // parameter lookup instead of the pipe's fU.
                            if (pPipe.Pipe.enumPipeInsulation == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulationRunOuterWallUninsulated)
                            {
                                double fRIO = theAdditionalInterfaces.theP58MethodParameters.Get_U_Pipe_OuterWall_Usable(pPipe.Pipe.enumPipeInsulation);
                                pPipe.ResultsEnergy.fQ_I_x[nMonth] = (float)fRIO * pPipe.fL * (float)Math.Max(0, aP5OperatingData.Monthly[nMonth].ftheta_HK - pPipe.AmbientTemperature.ftheta_i[nMonth])
                                    * aP5OperatingData.Monthly[nMonth].ft_h_rL / 1000f;
                            }
                            else
                            {
                                //if no other insulation tag is defined, the immission heat loss is equal to the emission heat loss
                                pPipe.ResultsEnergy.fQ_I_x[nMonth] = pPipe.ResultsEnergy.fQ_x[nMonth];
                            }
                            // Heating pipes produce no auxiliary energy. The value is still zeroed
                            // every month, so nothing is left over from an earlier run.
                            pPipe.ResultsEnergy.fQ_x_aux[nMonth] = 0;
                        }
                        break;
                    }
                //DHW
                case HeatingDHW.DHW:
                    {
                        //cast
                        P8OperatingData aP8OperatingData = (P8OperatingData)pOperatingData;
                        // The same casting rule applies as in CalculateDistribution: DHW pipes
                        // require P8 operating data and a P8DHWDistribution.
                        P8DHWDistribution aDHWDistribution = (P8DHWDistribution)pDistribution;

                        //calculate thetaA_NGF ( the sum of all group zones connected by the circuit )
                        float thetaA_NGF_Circ = 0;
                        foreach (DIN18599DataModel.P0GeneralModel.P0ZoneRelation aZoneRelation in aP8OperatingData.ZoneRelationDHW)
                        {
                            // Only zones served by this DHW circuit are summed, unlike the
                            // building-wide sum above. The result is stored on the pipe's
                            // geometry, so it overwrites any earlier fA_NGF there. Every zone ID
                            // must resolve, because GetZone's result is used directly.
                            thetaA_NGF_Circ += pBuilding.GetZone(aZoneRelation.strZoneID).ResultsParameterZone.fA_NGF;
                        }
                        // This must be stored before Standard_n_decentral runs, because the number
                        // of decentral heaters is derived from this area.
                        pPipe.Geometry.fA_NGF = thetaA_NGF_Circ;

                        //4. number of domestic water heaters per building for decentralized hot water services
                        pPipe.sn_decentral = Standard_n_decentral(pPipe.bn_decentral_Standard, pPipe.sn_decentral, aDHWDistribution.enumDistributionType, pPipe.Geometry.fA_NGF);

                        //1. heat transfer coefficient
                        pPipe.fU = Standard_U(pPipe.bU_Standard, pPipe.Pipe.fU, pPipe.enumPipeType, pPipe.enumPositionType, pPipe.Pipe.enumPipeInsulation, pA_NGF);

                        //3. length of the piping and fittings
                        pPipe.fL = Standard_L_DHW(pPipe.bL_Standard, pPipe.fL, pPipe.Geometry, aDHWDistribution.enumDistributionType, pPipe.enumPipeType, aDHWDistribution.enumCirculation,
                            pPipe.bSharedInstallation, pPipe.enumDHWDecentralType, pPipe.sn_decentral, pPipe.bL_StandardCalculate4107, pPipe.bSharedInstallation, thetaA_NGF);

                        //7. annual heat loss
                        float fH = pPipe.fU * pPipe.fL * (57.5f - aP8OperatingData.ftheta_i_h_soll);

                        //put the heat losses of the individual components together
                        if (pPipe.enumPipeType != (short)HdPipeType.ConnectionPipe)
                        {
                            // This only adds to fQdot_w_d and never resets it. Connection pipes
                            // are left out. The DHW pump's volume flow later divides this sum, so
                            // every non-connection pipe must be calculated before the pump.
                            aDHWDistribution.fQdot_w_d += fH;
                        }

                        // The mean water temperatures are looked up once per pipe, before the
                        // month loop. The first two depend on the pipe's U, and the circulation-on
                        // value does not.
                        pPipe.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m(pPipe.fU);
                        pPipe.ftheta_w_m_circOff = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_circOff(pPipe.fU);
                        pPipe.ftheta_w_m_circOn = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_circOn();
                        //8. monthly heat loss
                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithoutCirculation
                                || aDHWDistribution.enumDistributionType == (short)HdDistributionType.Decentral
                                || pPipe.enumPipeType == (short)HdPipeType.ConnectionPipe)
                            {
                                // Without circulation, with decentral heaters, or for a connection
                                // pipe, a single term is used: 0.001 × U × L × (mean water
                                // temperature − ambient) × daily usage hours × usage days of the
                                // month.
                                pPipe.ResultsEnergy.fQ_x[nMonth] = 0.001f * pPipe.fU * pPipe.fL * (pPipe.ftheta_w_m - pPipe.AmbientTemperature.ftheta_i[nMonth])
                                    * aDHWDistribution.ft_Nutz_T * aP8OperatingData.Monthly[nMonth].fd_nutz;
                            }
                            else if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithCirculation
                                || aDHWDistribution.enumCirculation == (short)HdCirculationType.PipeTraceHeating)	//with circulation
                            {
                                // With circulation or trace heating, there is an on-term using
                                // circOn hours and temperature, plus an off-term using circOff
                                // hours and temperature. The off-term's factor 0.0005 is half the
                                // on-term's 0.001. If the circulation value matches neither group,
                                // fQ_x for that month keeps its previous value.
                                pPipe.ResultsEnergy.fQ_x[nMonth] = 0.001f * pPipe.fU * pPipe.fL
                                    * (pPipe.ftheta_w_m_circOn - pPipe.AmbientTemperature.ftheta_i[nMonth]) * aDHWDistribution.ft_Nutz_T_circOn * aP8OperatingData.Monthly[nMonth].fd_nutz
                                    + 0.0005f * pPipe.fU * pPipe.fL * (pPipe.ftheta_w_m_circOff - pPipe.AmbientTemperature.ftheta_i[nMonth]) * aDHWDistribution.ft_Nutz_T_circOff * aP8OperatingData.Monthly[nMonth].fd_nutz;
                            }

                            //if the pipe has a special isulation which works for the building
                            if (pPipe.Pipe.enumPipeInsulation == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation.NoInsulationRunOuterWallUninsulated)
                            {
                                // For this insulation type, the loss toward the building repeats
                                // the same formulas as fQ_x but with the outer-wall U in place of
                                // the pipe's fU.
                                float RIO = (float)theAdditionalInterfaces.theP58MethodParameters.Get_U_Pipe_OuterWall_Usable(pPipe.Pipe.enumPipeInsulation);

                                if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithoutCirculation ||
                                    aDHWDistribution.enumDistributionType == (short)HdDistributionType.Decentral)
                                {
                                    pPipe.ResultsEnergy.fQ_I_x[nMonth] = 0.001f * RIO * pPipe.fL * (pPipe.ftheta_w_m - pPipe.AmbientTemperature.ftheta_i[nMonth])
                                     * aDHWDistribution.ft_Nutz_T * aP8OperatingData.Monthly[nMonth].fd_nutz;
                                }
                                else if (aDHWDistribution.enumCirculation == (short)HdCirculationType.WithCirculation
                                         || aDHWDistribution.enumCirculation == (short)HdCirculationType.PipeTraceHeating)	//with circulation
                                {
                                    // heat losses if pipes insulation is on the inside of the usable envelope
                                    pPipe.ResultsEnergy.fQ_I_x[nMonth] = 0.001f * RIO * pPipe.fL
                                    * (pPipe.ftheta_w_m_circOn - pPipe.AmbientTemperature.ftheta_i[nMonth]) * aDHWDistribution.ft_Nutz_T_circOn * aP8OperatingData.Monthly[nMonth].fd_nutz
                                    + 0.0005f * RIO * pPipe.fL * (pPipe.ftheta_w_m_circOff - pPipe.AmbientTemperature.ftheta_i[nMonth]) * aDHWDistribution.ft_Nutz_T_circOff * aP8OperatingData.Monthly[nMonth].fd_nutz;
                                }
                            }
                            else
                            {
                                //if no other insulation tag is defined, the immission heat loss is equal to the emission heat loss
                                pPipe.ResultsEnergy.fQ_I_x[nMonth] = pPipe.ResultsEnergy.fQ_x[nMonth];
                            }
                            //negative heat losses not allowed

                            pPipe.ResultsEnergy.fQ_x[nMonth] = (float)Math.Max(0, pPipe.ResultsEnergy.fQ_x[nMonth]);

							// With trace heating, the loss toward the building is booked as
							// auxiliary energy and fQ_I_x is set to zero. Any other circulation
							// type has no auxiliary energy.
							if (aDHWDistribution.enumCirculation == (short)HdCirculationType.PipeTraceHeating)
							{
								pPipe.ResultsEnergy.fQ_x_aux[nMonth] = pPipe.ResultsEnergy.fQ_I_x[nMonth];
								pPipe.ResultsEnergy.fQ_I_x[nMonth] = 0;
							}
							else
							{
								pPipe.ResultsEnergy.fQ_x_aux[nMonth] = 0;
							}
                        }
                        break;
                    }

                case HeatingDHW.RV:
                    {
                        P5OperatingData aP5OperatingData = (P5OperatingData)pOperatingData;
                        // RV pipes are ducts. The pipe component is cast to
                        // P6CircuitPipeComponent, because the duct type and the solar factor ff_a
                        // exist only there.
                        P6HeatAirDistribution aP6HeatAirDistribution = (P6HeatAirDistribution)pDistribution;
                        P6CircuitPipeComponent aP6P6CircuitPipeComponent = (P6CircuitPipeComponent)pPipe;

                        // Decides whether the duct counts as inside the thermal envelope. The
                        // answer selects the U table entry, the length formula and the factor ff_a
                        // below. Ambient types not listed keep false.
                        bool bPipeInsideEnvelope = false;

                        //2 heat transfer coefficient 
                        if (pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.UserDefinedAnnual)
                        {
                            //3.1.1 Temperatures outside or constant
                            bPipeInsideEnvelope = false;
                        }
                        else if (pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.UserDefinedMonthly)
                        {
                            bPipeInsideEnvelope = true;
                        }
                        else if (pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.StandardBoundaryHeated)
                        {
                            //Temperature inside the envelope 
                            bPipeInsideEnvelope = true;
                        }
                        else if (pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.WithinZoneOrZones
                                || pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.StandardBoundaryUnheated
                                || pPipe.AmbientTemperature.enumAmbientType == (short)HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding
                            )
                        {
                            //monthly temperatrues in unheated zones or adjacent building
                            //calc. average value
                            pPipe.AmbientTemperature.ftheta_i.AddUpAverage();
                            // For zone-based or standard-boundary ambients, AddUpAverage is called
                            // first and then fValue is compared with 17. For example, an average
                            // of 18 counts as inside, while exactly 17 counts as outside.
                            if (pPipe.AmbientTemperature.ftheta_i.fValue > 17f)
                            {
                                bPipeInsideEnvelope = true;
                            }
                            else
                            {
                                bPipeInsideEnvelope = false;
                            }
                        }
                        // The U for ducts comes from the P6 parameters, keyed by pipe type,
                        // insulation and envelope position, not from the pipe-running table used
                        // for water pipes.
                        pPipe.fU = Standard_U_rv(pPipe.bU_Standard, pPipe.Pipe.fU, pPipe.enumPipeType, pPipe.Pipe.enumPipeInsulation, bPipeInsideEnvelope);

                        //3 pipe length
                        pPipe.fL = Standard_L_rv(pPipe.bL_Standard, pPipe.fL, pPipe.Geometry, pPipe.enumPipeType, aP6P6CircuitPipeComponent.enumDuctType, bPipeInsideEnvelope, aP5OperatingData.fV);

                        //calculation of the solar part
                        if (!bPipeInsideEnvelope)
                        {
                            // ff_a scales the monthly duct loss: the full loss outside the
                            // envelope and 0.15 of it inside. For example, a raw loss of 200
                            // becomes 30 when the duct is inside.
                            aP6P6CircuitPipeComponent.ff_a = 1;
                        }
                        else
                        {
                            aP6P6CircuitPipeComponent.ff_a = 0.15f;
                        }

                        //5 monthly heat loss
                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            float ftemperatureduct = 0;

                            // Supply-air ducts use the monthly supply-air temperature. Every other
                            // duct type uses the exhaust-air temperature.
                            if (aP6P6CircuitPipeComponent.enumDuctType == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVAirDuct.SupplyAirDuct)
                            {
                                ftemperatureduct = aP5OperatingData.RVConfiguration.ftheta_L_m_Zuluft[nMonth];
                            }
                            else
                            {
                                ftemperatureduct = aP5OperatingData.RVConfiguration.ftheta_L_m_Abluft[nMonth];
                            }

                            // Monthly loss = U × L × max(0, air temperature − ambient) × ff_a ×
                            // monthly fan hours × daily fan hours / 1000. The loss toward the
                            // building is set equal to it, and RV ducts carry no auxiliary energy.
                            pPipe.ResultsEnergy.fQ_x[nMonth] = pPipe.fU * pPipe.fL * (float)Math.Max(0, ftemperatureduct - pPipe.AmbientTemperature.ftheta_i[nMonth])
                                * aP6P6CircuitPipeComponent.ff_a * aP5OperatingData.Monthly[nMonth].ft_rv_mech_mth * aP5OperatingData.ft_rv_mech_day / 1000f;

                            pPipe.ResultsEnergy.fQ_I_x[nMonth] = pPipe.ResultsEnergy.fQ_x[nMonth];
                            pPipe.ResultsEnergy.fQ_x_aux[nMonth] = 0;
                        }
                        break;
                    }
            }

        }

        /// <summary>
        /// Computes a pump's or fan's hydraulic and electrical figures and its monthly auxiliary
        /// energy in ResultsEnergy.fQ_x_aux. fQ_x and fQ_I_x are always zeroed, because pumps are
        /// treated as having no heat loss here. Heating pumps add to fQ_x_aux, while DHW and RV
        /// pumps overwrite it.
        /// </summary>
        protected internal virtual void CalculatePump(P58CircuitPumpComponent pPump, P58Distribution pDistribution, P58OperatingData pOperatingData)
        {
            switch (pDistribution.enTypeOfDistribution)
            {
                //heating
                case HeatingDHW.Heating:
                    {
                        //cast
                        P5OperatingData aP5OperatingData = (P5OperatingData)pOperatingData;
                        P5HeatDistribution aDistribution = (P5HeatDistribution)pDistribution;

                        //6. volume flow rate
                        if (aP5OperatingData.fdeltatheta_HK > 0)
                        {
                            // The volume flow is set only when the temperature spread is positive.
                            // Otherwise fVdot_A keeps its earlier value, which then drives the
                            // pressure and power steps below.
                            pPump.fVdot_A = aP5OperatingData.fQdot_x_max / (1.15f * aP5OperatingData.fdeltatheta_HK);
                        }
                        //7. pressure drop of the heat exchanger
                        if (aP5OperatingData.fn > 0 && aP5OperatingData.fn < 1.2f)
                        {
                            // The extra 25 pressure drop is applied only when fn is strictly
                            // between 0 and 1.2. Outside that range fdeltap_FBH keeps whatever
                            // value it already had.
                            pPump.fdeltap_FBH = 25f;
                        }

                        //9. additional pressure drop by controls and balancing faucets
                        pPump.fdeltap_WE = Standard_deltap_WE(pPump.bdeltap_WE_Standard, pPump.fdeltap_WE, pPump.bWaterContentLess150mL, aP5OperatingData.fQdot_x_max, pPump.fVdot_A);

                        //12. correction factor due to network
                        //single pipe circuits (gross heat output)
                        if (aDistribution.enumNetworkType == (short)HdNetworkType.SinglePipeNetwork)
                        {
                            // For a single-pipe network, the correction grows with the mass flow
                            // ratio, and the extra length is the building's length plus its width.
                            // For example, a ratio of 0.1 gives ff_Sch = 1.56. Other network types
                            // leave ff_Sch and fl_d unchanged.
                            pPump.ff_Sch = (8.6f * pPump.fMassFlowRateRatio + 0.7f);
                            pPump.fl_d = pPump.Geometry.fL + pPump.Geometry.fB;
                        }
                        //two pipe circuits, pipe section until reaching radiators (from fig. 25.3)
                        else if (aDistribution.enumNetworkType == (short)HdNetworkType.DoublePipeNetwork)
                        {
                            pPump.ff_Sch = 1;
                            pPump.fl_d = 10;
                        }

                        //13. maximum length of the longest heating circuit
                        pPump.fL_max = Standard_L_max(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry, pPump.fl_d);

                        //14. hydraulic gauging
                        pPump.fdeltap = 0.13f * pPump.fL_max + 2 + pPump.fdeltap_FBH + pPump.fdeltap_WE;

                        //15. hydraulic power
                        pPump.fP_hydr = 0.2778f * pPump.fdeltap * pPump.fVdot_A;
                        //16. Correction factor due to balancing 
                        if (pPump.bHydraulicBalance)
                        {
                            pPump.ff_Abgl = 1;
                        }
                        else
                        {
                            pPump.ff_Abgl = 1.1f;
                        }

                        //temperature control options (possible in the future)
                        pPump.fC1 = theAdditionalInterfaces.theP58MethodParameters.Get_C_P1_P5(pPump.enumPumpControl);
                        pPump.fC2 = theAdditionalInterfaces.theP58MethodParameters.Get_C_P2_P5(pPump.enumPumpControl);

                        //18. correction factor fb, ratio of the power consumption of constant heating water circulation pump
                        if (pPump.Pump.enumDimensioningPump == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDimensioningPump.Oversized)
                        {
                            // fb scales the pump power in Standard_P_Pump. Dimensioning values
                            // other than Oversized or Optimized leave the stored fb as it was.
                            pPump.Pump.fb = 2;
                        }
                        else if (pPump.Pump.enumDimensioningPump == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDimensioningPump.Optimized)
                        {
                            pPump.Pump.fb = 1;
                        }

                        //20. power consumption of the pump for overpressure control
                        pPump.fP_Pump = Standard_P_Pump(pPump.Pump.bP_Pump_Standard, pPump.Pump.fP_Pump, pPump.fP_hydr, pPump.Pump.fb);

                        //19. total efficiency of the auxiliary energy system
                        if (pPump.fP_hydr > 0)
                        {
                            // f_e is the ratio of electrical to hydraulic power. With standard
                            // power, fP_hydr 50 and fb 1, this is 1.25 + sqrt(4) = 3.25. When
                            // fP_hydr is zero, ff_e is not updated.
                            pPump.ff_e = pPump.fP_Pump / pPump.fP_hydr;
                        }

                        //22. operation idle time factor
                        pPump.ff_P_A = Standard_f_P_A(pPump.bf_P_A_Standard, pPump.ff_P_A, aP5OperatingData.enumOperationModeNonOperatingTimes);

                        //25. monthly auxiliary energy demand
                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            //for single pipe circuits there is no beta_h
                            float fbeta_h = 0;
                            // The effective load ratio is 1 for single-pipe networks. With an
                            // overflow valve, the unloaded share (1 − beta) is raised by
                            // fRatioVdot_Z. For example, beta 0.4 with ratio 0.5 gives 0.4 + 0.6 ×
                            // 0.5 = 0.7. Otherwise the monthly beta is used as is.
                            if (aDistribution.enumNetworkType == (short)HdNetworkType.SinglePipeNetwork)
                            {
                                fbeta_h = 1;
                            }
                            else if (pPump.bOverflowValve)
                            {
                                fbeta_h = aP5OperatingData.Monthly[nMonth].fbeta_h + (1 - aP5OperatingData.Monthly[nMonth].fbeta_h) * pPump.fRatioVdot_Z;
                            }
                            else
                            {
                                fbeta_h = aP5OperatingData.Monthly[nMonth].fbeta_h;
                            }

                            // Monthly hydraulic energy = hydraulic power / 1000 × effective beta ×
                            // monthly hours × ff_d_PM × network correction × balancing correction.
                            pPump.fW_Z_d_hydr[nMonth] = pPump.fP_hydr / 1000f * fbeta_h * (aP5OperatingData.Monthly[nMonth].ft_x * aP5OperatingData.Configuration.ff_d_PM) * pPump.ff_Sch * pPump.ff_Abgl;

                            // no hydraulic loss energy calculation if pump is deactivated
                            if (aP5OperatingData.Monthly[nMonth].fbeta_h > 0)
                                pPump.fe_Z_d_aux[nMonth] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1f / aP5OperatingData.Monthly[nMonth].fbeta_h);

                            // This runs after the check on the raw monthly beta. Whenever the
                            // effective beta is positive, the value based on the effective beta is
                            // the one kept. If both betas are zero, fe_Z_d_aux keeps its earlier
                            // value for the month.
                            if (fbeta_h > 0)
                                pPump.fe_Z_d_aux[nMonth] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1f / fbeta_h);
                            // Intermittent operation, with fewer than 365 usage days and neither
                            // AC nor chiller supply, scales the energy by (1.03 × t_h_rL + f_P_A ×
                            // (t_x − t_h_rL)) / t_x. Example: t_x 720, t_h_rL 500 and f_P_A 0.6
                            // give (515 + 132) / 720 ≈ 0.90. Months with t_x of zero add nothing.
                            if (aP5OperatingData.fd_nutz_a < 365 && pPump.bIntermittendOperation && !aP5OperatingData.Configuration.bACUnitSupply && !aP5OperatingData.Configuration.bChillerUnitSupply)
                            {
                                if (aP5OperatingData.Monthly[nMonth].ft_x > 0)
                                    pPump.ResultsEnergy.fQ_x_aux[nMonth] +=
                                        pPump.fW_Z_d_hydr[nMonth] * pPump.fe_Z_d_aux[nMonth]
                                        * (1.03f * aP5OperatingData.Monthly[nMonth].ft_h_rL + pPump.ff_P_A * (aP5OperatingData.Monthly[nMonth].ft_x - aP5OperatingData.Monthly[nMonth].ft_h_rL))
                                        / aP5OperatingData.Monthly[nMonth].ft_x;
                            }
                            else
                            {
                                // fQ_x_aux is only added to here, so repeated calls on the same
                                // pump accumulate unless the value is reset elsewhere.
                                pPump.ResultsEnergy.fQ_x_aux[nMonth] += pPump.fW_Z_d_hydr[nMonth] * pPump.fe_Z_d_aux[nMonth];
                            }
                            pPump.ResultsEnergy.fQ_x[nMonth] = 0;
                            pPump.ResultsEnergy.fQ_I_x[nMonth] = 0;
                        }
                        break;
                    }

                //DHW
                case HeatingDHW.DHW:
                    {
                        //cast
                        P8OperatingData aP8OperatingData = (P8OperatingData)pOperatingData;
                        P8DHWDistribution aDHWDistribution = (P8DHWDistribution)pDistribution;

                        //8. volume flow rate
                        if (aDHWDistribution.fdeltatheta_z > 0)
                        {
                            // The DHW volume flow comes from the summed pipe losses, fQdot_w_d /
                            // 1000 / (1.15 × fdeltatheta_z), which is why all pipes must be
                            // calculated first. When the set-point drop is not positive, fVdot_A
                            // keeps its earlier value.
                            pPump.fVdot_A = aDHWDistribution.fQdot_w_d / 1000f / (1.15f * aDHWDistribution.fdeltatheta_z);
                        }

                        //9. additional pressure drop for hot water devices
                        pPump.fdeltap_App = Standard_deltap_App(pPump.bdeltap_App_Standard, pPump.fdeltap_App, aDHWDistribution.enumDHWSystemType);

                        //10. pressure drop of surface heat exchangers or low temperature boilers
                        pPump.fdeltap_RVTH = 12;

                        //11. max pipe length
                        pPump.fL_max = Standard_L_max_DHW(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry);

                        //12. hydr. balancing
                        pPump.fdeltap = 0.1f * pPump.fL_max + pPump.fdeltap_RVTH + pPump.fdeltap_App;

                        //13. hydr. power
                        pPump.fP_hydr = 0.2778f * pPump.fdeltap * pPump.fVdot_A;

                        pPump.fC1 = theAdditionalInterfaces.theP58MethodParameters.Get_C_P1_P8(pPump.enumPumpControl);
                        pPump.fC2 = theAdditionalInterfaces.theP58MethodParameters.Get_C_P2_P8(pPump.enumPumpControl);

                        //15. correction factor fb, ratio of the power consumption of constant heating water circulation pump
                        if (pPump.Pump.enumDimensioningPump == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDimensioningPump.Oversized)
                        {
                            pPump.Pump.fb = 2;
                        }
                        else if (pPump.Pump.enumDimensioningPump == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDimensioningPump.Optimized)
                        {
                            pPump.Pump.fb = 1;
                        }

                        //17. power consumption of pump
                        pPump.fP_Pump = Standard_P_Pump(pPump.Pump.bP_Pump_Standard, pPump.Pump.fP_Pump, pPump.fP_hydr, pPump.Pump.fb);

                        //18. total efficiency of the auxiliary energy system
                        if (pPump.fP_hydr > 0)
                        {
                            pPump.ff_e = pPump.fP_Pump / pPump.fP_hydr;
                        }

                        // Each month: hydraulic energy = hydraulic power / 1000 × usage days ×
                        // daily circulation hours fz, and the expenditure factor is f_e × (C1 +
                        // C2), with no load-ratio term. The product overwrites fQ_x_aux.
                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            pPump.fW_Z_d_hydr[nMonth] = pPump.fP_hydr / 1000 * aP8OperatingData.Monthly[nMonth].fd_nutz * aDHWDistribution.fz;
                            pPump.fe_Z_d_aux[nMonth] = pPump.ff_e * (pPump.fC1 + pPump.fC2);

                            pPump.ResultsEnergy.fQ_x_aux[nMonth] = pPump.fW_Z_d_hydr[nMonth] * pPump.fe_Z_d_aux[nMonth];
                            pPump.ResultsEnergy.fQ_x[nMonth] = 0;
                            pPump.ResultsEnergy.fQ_I_x[nMonth] = 0;
                        }
                        break;
                    }

                case HeatingDHW.RV:
                    {

                        P5OperatingData aP5OperatingData = (P5OperatingData)pOperatingData;
                        P6HeatAirDistribution aP6HeatAirDistribution = (P6HeatAirDistribution)pDistribution;
                        // In the RV branch the pump object is a fan, so it is cast to
                        // P6CircuitPumpComponent to reach the fan power, the fan count and the fan
                        // flags.
                        P6CircuitPumpComponent aP6CircuitPumpComponent = (P6CircuitPumpComponent)pPump;

                        //3 Monthly reference auxiliary electricity demand
                        aP6CircuitPumpComponent.fP_Vent = Standard_p_el_Vent(aP6CircuitPumpComponent.bP_Vent_Standard, aP6CircuitPumpComponent.fP_Vent, aP5OperatingData.enRVSystem, false, aP5OperatingData.RVConfiguration.bHeatPumpSinkAir, aP5OperatingData.bHeatRecovery, aP6CircuitPumpComponent.enumFanType, aP5OperatingData.RVConfiguration.sSystemAge);

                        for (short nMonth = 0; nMonth < P58Distribution.MonthOfAYear; nMonth++)
                        {
                            if (aP6CircuitPumpComponent.bCalculateAuxiliaryEnergyFans)
                            {
                                float fP_Vent_Month = aP6CircuitPumpComponent.fP_Vent;
                                // A standard fan power is a specific value that is scaled each
                                // month by fV × the mean mechanical air change. A user-given
                                // fP_Vent is used as the monthly power directly. For example,
                                // specific power 0.3, fV 500 and a mean of 0.5 give 75.
                                if (aP6CircuitPumpComponent.bP_Vent_Standard)
                                {
                                    fP_Vent_Month = aP6CircuitPumpComponent.fP_Vent * aP5OperatingData.fV * aP5OperatingData.Monthly[nMonth].fn_mech_mean;
                                }
                                // Monthly fan energy = power × number of fans × monthly hours ×
                                // daily hours / 1000. It is zero when auxiliary fan energy is
                                // switched off for this component.
                                pPump.ResultsEnergy.fQ_x_aux[nMonth] = fP_Vent_Month * aP6CircuitPumpComponent.sNumFans * aP5OperatingData.Monthly[nMonth].ft_rv_mech_mth * aP5OperatingData.ft_rv_mech_day / 1000f;
                            }
                            else
                            {
                                pPump.ResultsEnergy.fQ_x_aux[nMonth] = 0;
                            }
                            pPump.ResultsEnergy.fQ_x[nMonth] = 0;
                            pPump.ResultsEnergy.fQ_I_x[nMonth] = 0;
                        }
                        break;
                    }
            }

        }

        #region standard value functions

        /// <summary>
        /// Returns the user value unless the standard flag is set. With the flag, the result is 0.6
        /// only when the operation mode is Full, and 0 for every other mode.
        /// </summary>
        protected internal float Standard_f_P_A(bool pStandard, float f_P_A, short pOperationMode)
        {
            float value = f_P_A;
            //25.1.3	Correction factor due to idle times
            if (pStandard)
            {
                value = 0;
                if (pOperationMode == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeOperation.Full)
                {	//breaks happen in comfort mode 
                    value = 0.6f;
                }
            }
            return value;
        }

        /// <summary>
        /// With the standard flag, the U depends on the insulation code. Codes 0–2 use the
        /// insulated table by pipe type and running. Code 3 uses the uninsulated value by floor
        /// area. Codes 4–6 use the outer-wall value. Codes 7 and 8 are fixed at 0.2 and 0.14, and
        /// any other code gives 0. Without the flag, the caller's pU is returned unchanged.
        /// </summary>
        protected internal virtual float Standard_U(bool pStandard, float pU, short pPipeType, short pPipeRunning, short pPipeInsulation, float pA_NGF)
        {
            float fRIO = 99999f;
            if (pStandard)
            {
                switch (pPipeInsulation)
                {
                    case 0:
                    case 1:
                    case 2:
                        fRIO = (float)theAdditionalInterfaces.theP58MethodParameters.Get_U_Pipe_Insulated(pPipeType, pPipeRunning, pPipeInsulation);
                        break;
                    case 3:
                        fRIO = (float)theAdditionalInterfaces.theP58MethodParameters.Get_U_Pipe_UnIsulated(pA_NGF);
                        break;
                    case 4:
                    case 5:
                    case 6:
                        fRIO = (float)theAdditionalInterfaces.theP58MethodParameters.Get_U_Pipe_OuterWall_Usable(pPipeInsulation);
                        break;
                    case 7:
                        fRIO = 0.2f;
                        break;
                    case 8:
                        fRIO = 0.14f;
                        break;
                    default:
                        fRIO = 0;
                        break;
                }
                return fRIO;
            }
            else
            {
                return pU;
            }
        }
        /// <summary>
        /// The duct variant of Standard_U. It uses a single P6 lookup keyed by pipe type,
        /// insulation and envelope position, and returns pU unchanged when the standard flag is
        /// off.
        /// </summary>
        protected internal float Standard_U_rv(bool pStandard, float pU, short pPipeType, short pPipeInsulation, bool pPipeInsideEnvelope)
        {
            if (pStandard)
            {
                float fRIO = (float)theAdditionalInterfaces.theP6MethodParameters.Get_U_Pipe_rv(pPipeType, pPipeInsulation, pPipeInsideEnvelope);
                return fRIO;
            }
            else
            {
                return pU;
            }
        }

        /// <summary>
        /// Returns the standard pipe length for heating from building length fL, width fB, storey
        /// count sn_G and storey height fh_G. When b4701 is set, it switches to the area-based
        /// formulas. Example: a double-pipe distribution pipe on an outer wall with L 20 and B 10
        /// gives 40 + 0.01625 × 20 × 100 = 72.5. On an inner wall it gives 40 + 6.5 + 6 = 52.5.
        /// </summary>
        protected internal float Standard_L(bool pStandard, float pL, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, short pPipeType, short pNetworkType, short pPipeRunning, bool b4701, float pfA_N)
        {
            if (pStandard)
            {
                if (b4701)
                {
                    return Standard_L_4701(pStandard, pL, pGeometry, pPipeType, (pPipeRunning == (short)HdPipeRunning.InnerWall), pfA_N);
                }
                else if (pPipeType == (short)HdPipeType.DistributionPipe && pNetworkType == (short)HdNetworkType.DoublePipeNetwork
                            && pPipeRunning == (short)HdPipeRunning.OuterWall)
                {
                    return 2 * pGeometry.fL + 0.01625f * pGeometry.fL * (float)Math.Pow(pGeometry.fB, 2);
                }
                else if (pPipeType == (short)HdPipeType.DistributionPipe && pNetworkType == (short)HdNetworkType.DoublePipeNetwork
                            && pPipeRunning == (short)HdPipeRunning.InnerWall)
                {
                    return 2 * pGeometry.fL + 0.0325f * pGeometry.fL * pGeometry.fB + 6;
                }
                else if (pPipeType == (short)HdPipeType.DistributionPipe && pNetworkType == (short)HdNetworkType.SinglePipeNetwork)
                {
                    return 2 * pGeometry.fL + 0.0325f * pGeometry.fL * pGeometry.fB + 6;
                }
                else if (pPipeType == (short)HdPipeType.RiserPipe && pNetworkType == (short)HdNetworkType.DoublePipeNetwork)
                {
                    // Riser length scales with the footprint times the storeys times the storey
                    // height. Example: L 20, B 10, 3 storeys of 3 give 0.025 × 200 × 9 = 45.
                    // Single-pipe networks add 2 × (L + B) per storey.
                    return 0.025f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G * pGeometry.fh_G;
                }
                else if (pPipeType == (short)HdPipeType.RiserPipe && pNetworkType == (short)HdNetworkType.SinglePipeNetwork)
                {
                    return 0.025f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G * pGeometry.fh_G + 2 * (pGeometry.fL + pGeometry.fB) * pGeometry.sn_G;
                }
                else if (pPipeType == (short)HdPipeType.ConnectionPipe && pNetworkType == (short)HdNetworkType.DoublePipeNetwork)
                {
                    return 0.55f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G;
                }
                else if (pPipeType == (short)HdPipeType.ConnectionPipe && pNetworkType == (short)HdNetworkType.SinglePipeNetwork)
                {
                    return 0.1f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G;
                }
                else
                {
                    // Pipe types or network types not covered above give a length of 0, so such a
                    // pipe produces no heat loss.
                    return 0; // to avoid compile warning;
                }
            }
            else
            {
                return pL;
            }
        }
        /// <summary>
        /// Returns the standard DHW pipe length. With the 4701 flag, the area-based formulas are
        /// used. Central systems use geometry formulas that differ by pipe type and circulation.
        /// Decentral systems multiply the heater count by a per-heater length from the parameters.
        /// Only WithCirculation counts as circulating here, so trace heating takes the
        /// no-circulation formulas.
        /// </summary>
        protected internal float Standard_L_DHW(bool pStandard, float pL, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, short pDistributionType, short pPipeType, short pCirculation, bool pSharedInstallation, 
            short pDHWDecentralType, int pn_decentral, bool pb4701, bool pbSameWall, float pfA_N)
        {
            if (pStandard)
            {
                if (pb4701)
                {
                    return Standard_L_DHW_4701(pStandard, pL, pGeometry, pPipeType, (pCirculation == (short)HdCirculationType.WithCirculation), pbSameWall, pfA_N);
                }
                else if (pDistributionType == (short)HdDistributionType.Central)
                {
                    if (pPipeType == (short)HdPipeType.DistributionPipe && pCirculation == (short)HdCirculationType.WithCirculation)
                    {
                        // Example: a central distribution pipe with circulation, L 20 and B 10,
                        // gives 40 + 0.0125 × 200 = 42.5. Without circulation it gives 20 + 0.0625
                        // × 200 = 32.5.
                        return 2 * pGeometry.fL + 0.0125f * pGeometry.fL * pGeometry.fB;
                    }
                    else if (pPipeType == (short)HdPipeType.DistributionPipe && pCirculation != (short)HdCirculationType.WithCirculation)
                    {
                        return pGeometry.fL + 0.0625f * pGeometry.fL * pGeometry.fB;
                    }
                    else if (pPipeType == (short)HdPipeType.RiserPipe && pCirculation == (short)HdCirculationType.WithCirculation)
                    {
                        return 0.075f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G * pGeometry.fh_G;
                    }
                    else if (pPipeType == (short)HdPipeType.RiserPipe && pCirculation != (short)HdCirculationType.WithCirculation)
                    {
                        return 0.038f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G * pGeometry.fh_G;
                    }
                    else if (pPipeType == (short)HdPipeType.ConnectionPipe && pSharedInstallation)
                    {
                        return 0.05f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G;
                    }
                    else if (pPipeType == (short)HdPipeType.ConnectionPipe && !pSharedInstallation)
                    {
                        return 0.075f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G;
                    }
                    else
                    {
                        return 0; // to avoid compileer message
                    }
                }
                else if (pDistributionType == (short)HdDistributionType.Decentral)
                {
                    // The decentral length is heater count × per-type length. For instance, 3
                    // heaters with a per-heater value of 5 give 15.
                    return pn_decentral * theAdditionalInterfaces.theP58MethodParameters.Get_L_decentral(pDHWDecentralType);
                }
                else
                {
                    return 0; // to avoid compileer message
                }
            }
            else
            {
                return pL;
            }
        }
        /// <summary>
        /// The alternative heating-pipe lengths depend only on floor area pA_N; the geometry is not
        /// read. Example: a distribution pipe outside the envelope with 400 gives 28.5 + 20 = 48.5,
        /// and inside it gives 27.5 + 10 = 37.5. An unmatched pipe type returns -1.
        /// </summary>
        protected internal float Standard_L_4701(bool pStandard, float pL, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, short pPipeType, bool pPipeInsideEnvelope, float pA_N)
        {
            if (!pStandard)
                return pL;

            float value = -1f;
            switch (pPipeType)
            {
                case (short)HdPipeType.ConnectionPipe:
                    {
                        value = 0.55f * pA_N;
                        break;
                    }
                case (short)HdPipeType.RiserPipe:
                    {
                        value = 0.075f * pA_N;
                        break;
                    }
                case (short)HdPipeType.DistributionPipe:
                    {
                        if (!pPipeInsideEnvelope)
                        {
                            value = 28.5f + 0.05f * pA_N;
                        }
                        else
                        {
                            value = 27.5f + 0.025f * pA_N;
                        }
                        break;
                    }
            }
            return value;
        }
        /// <summary>
        /// The alternative DHW lengths are again based only on area. Connection pipes use 4 or 6
        /// per 80 of area, depending on pbSameWall, so 400 gives 20 or 30. Risers and distribution
        /// pipes switch on circulation. An unmatched pipe type returns -1.
        /// </summary>
        protected internal float Standard_L_DHW_4701(bool pStandard, float pL, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, short pPipeType, bool pbCirculation, bool pbSameWall, float pA_N)
        {
            if (!pStandard)
                return pL;

            float value = -1f;
            switch (pPipeType)
            {
                //riser
                case (short)HdPipeType.ConnectionPipe:
                    {
                        //same wall
                        if (pbSameWall)
                        {
                            value = (4 * pA_N) / 80;

                        }
                        //not same wall
                        else
                        {
                            value = (6 * pA_N) / 80;
                        }
                        break;
                    }
                //colonnade
                case (short)HdPipeType.RiserPipe:
                    {
                        if (pbCirculation)
                        {
                            value = 0.075f * pA_N;
                        }
                        else
                        {
                            value = 0.038f * pA_N;
                        }
                        break;
                    }
                //Supply
                case (short)HdPipeType.DistributionPipe:
                    {
                        if (pbCirculation)
                        {
                            value = 26 + 0.02f * pA_N;
                        }
                        else
                        {
                            value = 13 + 0.01f * pA_N;
                        }
                        break;
                    }
            }
            return value;
        }

        /// <summary>
        /// Returns the standard duct length. Distribution ducts use a base length plus 0.01 × pV,
        /// and risers use 2 plus one storey height per storey above the first. Exhaust ducts inside
        /// the envelope get length 0. Example: h_G 3 and 4 storeys give a riser length of 2 + 3 × 3
        /// = 11.
        /// </summary>
        protected internal float Standard_L_rv(bool pStandard, float pL, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, short pPipeType, short pDuctType, bool pPipeInsideEnvelope, float pV)
        {
            if (pStandard)
            {
                if (pPipeType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.DistributionPipe)
                {
                    if (pDuctType == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVAirDuct.SupplyAirDuct)
                    {
                        return 10 + 0.01f * pV;
                    }
                    if (pDuctType == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVAirDuct.ExhaustAirDuct)
                    {
                        if (pPipeInsideEnvelope == false)
                        {
                            return 7.5f + 0.01f * pV;
                        }
                        else
                        {
                            return 0;
                        }
                    }
                    return 10 + 0.01f * pV;
                }
                else if (pPipeType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.RiserPipe)
                {
                    if (pDuctType == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVAirDuct.SupplyAirDuct)
                    {
                        return 2 + pGeometry.fh_G * (pGeometry.sn_G - 1);
                    }
                    else if (pDuctType == (short)DIN18599DataModel.DIN18599Enumerations.P6Enums.RVAirDuct.ExhaustAirDuct)
                    {
                        if (pPipeInsideEnvelope == false)
                        {
                            return 2 + pGeometry.fh_G * (pGeometry.sn_G - 1);
                        }
                        else
                        {
                            return 0;
                        }
                    }
                    return 2 + pGeometry.fh_G * (pGeometry.sn_G - 1);
                }
                else if (pPipeType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.ConnectionPipe)
                {
                    // Connection ducts depend only on pV. For example, 500 gives 20 regardless of
                    // duct type or envelope position.
                    return 0.04f * pV;
                }
                else
                {
                    return 0; // to avoid compileer message
                }
            }
            else
            {
                return pL;
            }
        }


        /// <summary>
        /// With the standard flag, central systems get 0 heaters and other types get one heater per
        /// started 80 of floor area. For example, 200 gives Ceiling(2.5) = 3.
        /// </summary>
        protected internal short Standard_n_decentral(bool pStandard, short pn_decentral, short pDistributionType, float pA_NGF)
        {
            if (pStandard)
            {
                if (pDistributionType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdDistributionType.Central)
                {
                    return 0;
                }
                else
                {
                    return (short)Math.Ceiling(pA_NGF / 80);
                }
            }
            else
            {
                return pn_decentral;
            }
        }
        /// <summary>
        /// Returns the daily circulation hours. Non-residential buildings take the usage hours
        /// directly. Otherwise the value is derived from the volume 0.32 × L × B × storeys ×
        /// height. Example: L 10, B 10, 2 storeys of 2.5 give 160, then 0.07 + 50 / 160 = 0.3825,
        /// then 10 + 1 / 0.3825 ≈ 12.61. A zero volume returns 0.
        /// </summary>
        protected internal virtual float Standard_z(bool pStandard, float pz, float pt_Nutz, bool pIsNonResidential, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, bool bMFH)
        {
            if (pStandard)
            {
                if (pIsNonResidential) { return pt_Nutz; }

                float f = 0;
                f = 0.32f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G * pGeometry.fh_G;
                //no volume 
                if (f > 0)
                {
                    f = 0.07f + 50 / f;
                    if (f > 0)
                    {
                        f = 10 + 1 / f;
                    }
                }
                return f;
            }
            else
            {
                return pz;
            }
        }
        /// <summary>
        /// The longest heating circuit is twice the sum of the length, half the width, the total
        /// storey height and the extra length pl_d. For example, L 20, B 10, 3 storeys of 3 and
        /// pl_d 10 give 2 × 44 = 88.
        /// </summary>
        protected internal float Standard_L_max(bool pStandard, float pL_max, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, float pl_d)
        {
            if (pStandard)
            {
                return 2 * (pGeometry.fL + pGeometry.fB / 2 + pGeometry.sn_G * pGeometry.fh_G + pl_d);
            }
            else
            {
                return pL_max;
            }
        }
        /// <summary>
        /// A non-positive volume flow gives 0 whether or not the standard flag is set. With the
        /// flag and low water content, below 35 of maximum heat load the result is 20 × Vdot², so 2
        /// gives 80; from 35 upward it is a flat 80. Otherwise the result is 1.
        /// </summary>
        protected internal virtual float Standard_deltap_WE(bool pStandard, float pdeltap_WE, bool pWaterContentLess150mL, float pQdot_max, float pVdot_A)
        {
            if (pStandard && pVdot_A > 0)
            {
                if (pWaterContentLess150mL)
                {
                    if (pQdot_max < 35)
                    {
                        return 20 * (float)Math.Pow(pVdot_A, 2);
                    }
                    else
                    {
                        return 80;
                    }
                }
                else
                {
                    return 1;
                }
            }
            else
            {
                if (pVdot_A <= 0)
                    return 0;
                return pdeltap_WE;
            }
        }
        /// <summary>
        /// Standard power = (1.25 + sqrt(200 / P_hydr)) × fb × P_hydr. Example: P_hydr 50 and fb 1
        /// give 3.25 × 50 = 162.5. A non-positive hydraulic power always returns 0, which also
        /// avoids dividing by zero.
        /// </summary>
        protected internal float Standard_P_Pump(bool pStandard, float pP_Pump, float pP_hydr, float pb)
        {
            if (pStandard && pP_hydr > 0)
            {
                float P_Pump = (1.25f + (float)Math.Sqrt(200 / pP_hydr)) * pb;
                return P_Pump * pP_hydr;
            }
            else
            {
                if (pP_hydr <= 0)
                    return 0;
                return pP_Pump;
            }
        }
        /// <summary>
        /// With the standard flag, the device pressure drop comes from the parameter table keyed by
        /// the DHW system type. Otherwise the caller's value, passed as pP_Pump, is returned.
        /// </summary>
        protected internal float Standard_deltap_App(bool pStandard, float pP_Pump, short pdeltap_App)
        {
            if (pStandard)
            {
                return theAdditionalInterfaces.theP58MethodParameters.Get_deltap_App(pdeltap_App);
            }
            else
            {
                return pP_Pump;
            }
        }
        /// <summary>
        /// The longest DHW circuit is twice the sum of the length, a fixed 2.5 and the total storey
        /// height. For example, L 20 and 3 storeys of 3 give 2 × 31.5 = 63. The building width is
        /// not used.
        /// </summary>
        protected internal float Standard_L_max_DHW(bool pStandard, float pL_max, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry)
        {
            if (pStandard)
            {
                return 2 * (pGeometry.fL + 2.5f + pGeometry.sn_G * pGeometry.fh_G);
            }
            else
            {
                return pL_max;
            }
        }

        /// <summary>
        /// With the standard flag, the specific fan power comes from the P6 table keyed by system
        /// type, decentral flag, heat pump, heat recovery, fan type and system age. CalculatePump
        /// always passes false for decentral.
        /// </summary>
        protected internal virtual float Standard_p_el_Vent(bool pStandard, float pP_el_Vent, DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem pSystemType, bool pDecentral, bool pHeatPump, bool pHeatRecovery, short pFanType, short pSystemAge)
        {
            if (pStandard)
            {
                return (float)theAdditionalInterfaces.theP6MethodParameters.Get_p_el_Vent_rv(pSystemType, pDecentral, pHeatPump, pHeatRecovery, pFanType, pSystemAge);
            }
            else
            {
                return pP_el_Vent;
            }
        }
        #endregion

    }
}
