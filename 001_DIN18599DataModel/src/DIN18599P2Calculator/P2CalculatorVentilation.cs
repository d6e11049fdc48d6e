/*
 * Computes the ventilation part of a zone's monthly heat balance: air change rates and W/K heat
 * transfer coefficients for infiltration, window airing, mechanical supply and exhaust air and air
 * passed between zones, and from them the monthly ventilation heat sinks and sources. Results go
 * into the zone's P2Results and P3Results, per month for usage days (nutz) and non-usage days
 * (we), for the heating case, the cooling case or both. The methods feed each other through those
 * shared result objects. DetermineBasicVentilationParameters sets n_50 and the wind coefficients.
 * UpdateAirVolumeFlowToAdjacentZones totals neighbour flows, the mechanical routines fill
 * H_V_mech_nutz and H_V_mech_we, and CalculateSpecificHeatTransferVentilation builds infiltration
 * and window values on top of those, so each must run before the steps that read its fields.
 * Warnings and errors go to theAdditionalInterfaces.theEvents, and only when that is set.
 */
using System;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;
using static DIN18599DataModel.DIN18599Globals;


namespace DIN18599P2Calculator
{
    /// <summary>
    /// Holds no calculation state of its own; every method reads and writes the building and zone
    /// objects it is given.
    /// </summary>
    internal class P2CalculatorVentilation
    {
        /// <summary>
        /// Event codes passed with each warning or error to the events interface so the receiver
        /// can tell the messages apart.
        /// </summary>
        private const short P2CALCULATOR_EVENT_UNHEATEDZONE_ADJACENT = 24;
        private const short P2CALCULATOR_EVENT_VENTILATIONAIRTEMPERATURE_LOWERTHAN_INDOORAIRSETPOINTTEMPERATURE = 25;
        private const short P2CALCULATOR_EVENT_USERPROFILE_MISSING_PARTLOADCASES = 25;
        private const short P2CALCULATOR_EVENT_EXHAUST_AIR_TOO_HIGH = 25;
        /// <summary>
        /// Threshold below which a float is treated as zero; it guards flows, temperature
        /// differences, coefficients and day counts throughout.
        /// </summary>
        private const float CONSTANT_CALCULATION_PRECISION = 0.0001f;
        /// <summary>
        /// Small margin added to the summed air change rate before it is compared with the hygienic
        /// rate in CheckIfNeccesarySupplyAirIsProvided.
        /// </summary>
        private const float CONSTANT_SAFETY_COEFFICIENT = 0.0001f;
        /// <summary>
        /// Kelvin taken off the cooling set point to give the reference temperature when supply
        /// flow is sized from peak cooling load.
        /// </summary>
        private const float CONSTANT_TEMPERATURE_DIFFERENCE_SUPPLY_AIR_SET_POINT_ROOM_AIR = 2f;

        /// <summary>
        /// Provides the events sink and the method parameter table used by DetermineN50.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;
        internal CalculatorsInterfaces theCalculatorsInterfaces;


        public P2CalculatorVentilation(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
        {
            this.theAdditionalInterfaces = pAdditionalInterfaces;
            this.theCalculatorsInterfaces = pCalculatorsInterfaces;
        }


        /// <summary>
        /// Adds the monthly ventilation sinks and sources to pQ_b_a, the heating or cooling annual
        /// result of pZone. It first adds air exchanged with each conditioned neighbour, then sets
        /// infiltration, window and mechanical terms and totals them with AddUp. A zone warmer than
        /// the air it exchanges with gets a sink; otherwise it gets a source. The neighbour terms
        /// are added with +=, so fQ_V_z has to start from zero in each run or earlier amounts pile
        /// up.
        /// </summary>
        protected internal void CalculateSinksAndSourcesVentilation(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_b_a)
        {
            string sMyID = pZone.strObjectID;

            float ftheta_i_d = 0;
            P2ResultsSinksAndSources theQ_b_x;

            // Returns the interrelation elements that link this zone to others by air flow; null
            // or empty skips the neighbour part.
            P2ZoneInterrelationElement[] theVentilationElements = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(sMyID);

            // Only the Heating type selects the heating branch; every other net energy type is
            // handled as cooling.
            bool bHeat = (pQ_b_a.enumTypeNetEnergy == (short)NetEnergyType.Heating);

            // An unconditioned zone gets no neighbour terms but still reaches the outdoor and
            // mechanical terms in the second loop.
            if ((!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled) && theVentilationElements != null && theVentilationElements.Length > 0)
            {
                P0Zone theZone;

                float fVdot_z;
                float fV_air_hour;
                // Set per neighbour below; true means the flow runs only during fan hours, so on
                // non-usage days it counts only while the neighbour's fans keep running.
                bool bIncludeNonOperatingTimes = false;
                foreach (P2ZoneInterrelationElement theElement in theVentilationElements)
                {
                    // Flow from the other zone into this one in m³/h, read from the side of sMyID.
                    fVdot_z = theElement.GetSupplyAirVolumeFlowForZone(sMyID);
                    // A neighbour ID that does not resolve to a zone is skipped without a message.
                    theZone = pBuild.GetZone(theElement.GetOtherZoneID(sMyID));
                    if (theZone != null)
                    {
                        // An unconditioned neighbour contributes no heat, only a warning that
                        // carries its name.
                        if (theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName, P2CALCULATOR_EVENT_UNHEATEDZONE_ADJACENT, "P2_Calculator_Warning_0021", "Angrenzende thermisch unkonditionierte Zone: " + theZone.strName);
                            }
                        }
                        else
                        {
                            // The pair counts only when both zones are heated in the heating case,
                            // or both cooled in the cooling case, because the loop below reads the
                            // neighbour's results for that same case.
                            if (bHeat)
                            {
                                if (!pZone.ResultsParameterZone.IsHeated)
                                {
                                    continue;
                                }
                                else if (!theZone.ResultsParameterZone.IsHeated)
                                {
                                    continue;
                                }
                            }
                            else
                            {
                                if ((!pZone.ResultsParameterZone.IsCooled) || (!theZone.ResultsParameterZone.IsCooled))
                                {
                                    continue;
                                }
                            }
                            // When neither zone has mechanical ventilation the air is taken to
                            // flow all day, so the full flow times 0.34 gives the W/K value.
                            // Example: 50 m³/h gives 17 W/K.
                            if ((!pZone.ResultsParameterZone.IsVentilated) && (!theZone.ResultsParameterZone.IsVentilated))
                            {
                                fV_air_hour = fVdot_z * 0.34f;
                                bIncludeNonOperatingTimes = false;
                                if (bHeat)
                                {
                                    // Without fans the transfer counts only when the two zones'
                                    // set point temperatures differ by at least 4.001 K; smaller
                                    // differences drop this neighbour.
                                    if (theElement.fTemperatureDifference_SetPointTemperatures_Heating < 4.001f)
                                    {
                                        continue;
                                    }
                                }
                                else
                                {
                                    if (theElement.fTemperatureDifference_SetPointTemperatures_Cooling < 4.001f)
                                    {
                                        continue;
                                    }
                                }
                            }
                            else
                            {
                                // When a mechanical system is involved, the transfer runs only
                                // during fan hours. Worked example: 100 m³/h over 12 h gives 100 *
                                // 0.34 * 0.5 = 17 W/K. fV_air_hour is this neighbour's share of
                                // the heat transfer coefficient.
                                fV_air_hour = fVdot_z * 0.34f * theZone.BoundaryCondition.UserProfile.ft_v_op_d / 24f;
                                bIncludeNonOperatingTimes = true;
                            }
                            // A negligible coefficient, for example from zero flow or zero fan
                            // hours, drops the neighbour before the monthly loop.
                            if (fV_air_hour < CONSTANT_CALCULATION_PRECISION)
                            {
                                continue;
                            }
                            // Each month's usage-day balance always gets the neighbour term; the
                            // non-usage balance gets it only when such days exist and the flow
                            // continues then.
                            for (short a = 0; a < Constants.cnTwelve; a++)
                            {
                                theQ_b_x = pQ_b_a.Q_b_mth[a].Q_b_nutz;
                                if (bHeat)
                                {
                                    // The difference is taken against the neighbour's internal
                                    // temperature for the same month and day type, from its
                                    // heating or cooling results to match the case.
                                    ftheta_i_d = theQ_b_x.ftheta_i - theZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.ftheta_i;
                                }
                                else
                                {
                                    ftheta_i_d = theQ_b_x.ftheta_i - theZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.ftheta_i;
                                }
                                // 0.024 is 24 h / 1000, so W/K times K becomes a daily amount in
                                // kWh. Example: 20 W/K and 3 K give 20 * 3 * 0.024 = 1.44 as a
                                // sink; at -3 K the sign is flipped and 1.44 goes to the source.
                                if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                                {
                                    theQ_b_x.Q_sink.Q_V.fQ_V_z += fV_air_hour * ftheta_i_d * 0.024f;
                                }
                                else
                                {
                                    theQ_b_x.Q_source.Q_V.fQ_V_z += fV_air_hour * -1f * ftheta_i_d * 0.024f;
                                }

                                // Natural transfer (flag false) always reaches the non-usage days;
                                // mechanical transfer reaches them only when the neighbour's fans
                                // are not switched off outside usage times.
                                if ((!bIncludeNonOperatingTimes) || (!theZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes))
                                {
                                    // A d_we value at or near zero means the month has no
                                    // non-usage days to balance, so the we result is left
                                    // untouched.
                                    if (pZone.ResultsParameterZone.d_we[a] > CONSTANT_CALCULATION_PRECISION)
                                    {
                                        theQ_b_x = pQ_b_a.Q_b_mth[a].Q_b_we;
                                        if (bHeat)
                                        {
                                            ftheta_i_d = theQ_b_x.ftheta_i - theZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.ftheta_i;
                                        }
                                        else
                                        {
                                            ftheta_i_d = theQ_b_x.ftheta_i - theZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.ftheta_i;
                                        }
                                        if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                                        {
                                            theQ_b_x.Q_sink.Q_V.fQ_V_z += fV_air_hour * ftheta_i_d * 0.024f;
                                        }
                                        else
                                        {
                                            theQ_b_x.Q_source.Q_V.fQ_V_z += fV_air_hour * -1f * ftheta_i_d * 0.024f;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }


            // Second pass for every zone, conditioned or not. Infiltration, window and mechanical
            // terms are assigned with =, so a rerun replaces them, and AddUp is called only after
            // all parts of the month, neighbour terms included, are in place.
            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                theQ_b_x = pQ_b_a.Q_b_mth[a].Q_b_nutz;
                // The outdoor temperature of the month comes from the building's climatic zone and
                // serves for both infiltration and window airing.
                ftheta_i_d = theQ_b_x.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[a];
                // Only the sink or the source field is written for a month, never both.
                if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                {
                    theQ_b_x.Q_sink.Q_V.fQ_V_inf = theQ_b_x.H_V.H_V_inf.fValue * ftheta_i_d * 0.024f;
                    theQ_b_x.Q_sink.Q_V.fQ_V_win = theQ_b_x.H_V.H_V_win.fValue * ftheta_i_d * 0.024f;
                }
                else
                {
                    theQ_b_x.Q_source.Q_V.fQ_V_inf = theQ_b_x.H_V.H_V_inf.fValue * -1f * ftheta_i_d * 0.024f;
                    theQ_b_x.Q_source.Q_V.fQ_V_win = theQ_b_x.H_V.H_V_win.fValue * -1f * ftheta_i_d * 0.024f;
                }

                // The mechanical term compares the zone with the monthly supply air temperature
                // ftheta_V_mech and uses H_V_mech_nutz filled by the mechanical flow routines.
                if (pZone.ResultsParameterZone.IsVentilated)
                {
                    ftheta_i_d = theQ_b_x.ftheta_i - theQ_b_x.H_V.ftheta_V_mech;
                    if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                    {
                        theQ_b_x.Q_sink.Q_V.fQ_V_mech = pZone.P2Results.H_V_mech_nutz[a].fValue * ftheta_i_d * 0.024f;
                    }
                    else
                    {
                        theQ_b_x.Q_source.Q_V.fQ_V_mech = pZone.P2Results.H_V_mech_nutz[a].fValue * -1f * ftheta_i_d * 0.024f;
                    }
                }
                theQ_b_x.Q_source.Q_V.AddUp();
                theQ_b_x.Q_sink.Q_V.AddUp();

                // The same terms for non-usage days, using H_V_mech_we, only in months that have
                // such days.
                if (pZone.ResultsParameterZone.d_we[a] > CONSTANT_CALCULATION_PRECISION)
                {
                    theQ_b_x = pQ_b_a.Q_b_mth[a].Q_b_we;
                    ftheta_i_d = theQ_b_x.ftheta_i - pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[a];
                    if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                    {
                        theQ_b_x.Q_sink.Q_V.fQ_V_inf = theQ_b_x.H_V.H_V_inf.fValue * ftheta_i_d * 0.024f;
                        theQ_b_x.Q_sink.Q_V.fQ_V_win = theQ_b_x.H_V.H_V_win.fValue * ftheta_i_d * 0.024f;
                    }
                    else
                    {
                        theQ_b_x.Q_source.Q_V.fQ_V_inf = theQ_b_x.H_V.H_V_inf.fValue * -1f * ftheta_i_d * 0.024f;
                        theQ_b_x.Q_source.Q_V.fQ_V_win = theQ_b_x.H_V.H_V_win.fValue * -1f * ftheta_i_d * 0.024f;
                    }

                    if (pZone.ResultsParameterZone.IsVentilated)
                    {
                        ftheta_i_d = theQ_b_x.ftheta_i - theQ_b_x.H_V.ftheta_V_mech;

                        if (ftheta_i_d > CONSTANT_CALCULATION_PRECISION)
                        {
                            theQ_b_x.Q_sink.Q_V.fQ_V_mech = pZone.P2Results.H_V_mech_we[a].fValue * ftheta_i_d * 0.024f;
                        }
                        else
                        {
                            theQ_b_x.Q_source.Q_V.fQ_V_mech = pZone.P2Results.H_V_mech_we[a].fValue * -1f * ftheta_i_d * 0.024f;
                        }
                    }
                    theQ_b_x.Q_source.Q_V.AddUp();
                    theQ_b_x.Q_sink.Q_V.AddUp();
                }
            }
        }


        /// <summary>
        /// Sets the wind coefficients and n_50 on ResultsParameterZone; infiltration, window airing
        /// and Determine_f_V_mech read fe_wind, ff_wind and fn_50, so this has to run before them.
        /// </summary>
        protected internal void DetermineBasicVentilationParameters(DIN18599Building pBuilding, P0Zone pZone)
        {
            DetermineWindProtectionCoefficient(pBuilding, pZone);

            DetermineN50(pBuilding, pZone);
        }


        /// <summary>
        /// Measured airtightness takes the entered design n_50; every other category takes the
        /// tabulated value from the method parameters, which also depends on whether the zone is
        /// mechanically ventilated. Results below the threshold, negatives included, become 0.
        /// </summary>
        protected internal virtual void DetermineN50(DIN18599Building pBuilding, P0Zone pZone)
        {
            if (pZone.ZoneVentilation.enumAirTightness == (short)AirTightness.Measured)
            {
                pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
            }
            else
            {
                pZone.ResultsParameterZone.fn_50 = this.theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
            }
            if (pZone.ResultsParameterZone.fn_50 < CONSTANT_CALCULATION_PRECISION)
            {
                pZone.ResultsParameterZone.fn_50 = 0f;
            }
        }


        protected internal void DetermineWindProtectionCoefficient(DIN18599Building pBuilding, P0Zone pZone)
        {
            // An entered value above the threshold wins; otherwise fixed defaults of 0.07 for
            // fe_wind and 15 for ff_wind apply, so zero or negative input never reaches the
            // results.
            if (pZone.ZoneVentilation.fe_wind_design > CONSTANT_CALCULATION_PRECISION)
            {
                pZone.ResultsParameterZone.fe_wind = pZone.ZoneVentilation.fe_wind_design;
            }
            else
            {
                pZone.ResultsParameterZone.fe_wind = 0.07f;
            }

            if (pZone.ZoneVentilation.ff_wind_design > CONSTANT_CALCULATION_PRECISION)
            {
                pZone.ResultsParameterZone.ff_wind = pZone.ZoneVentilation.ff_wind_design;
            }
            else
            {
                pZone.ResultsParameterZone.ff_wind = 15f;
            }
        }


        /// <summary>
        /// Clears both monthly mechanical coefficient arrays and then refills them by zone type.
        /// Non-residential zones use part load cases when any exist, otherwise a constant flow
        /// chosen by system kind; residential zones run the supply and exhaust routines per domain.
        /// A zone without mechanical ventilation ends with the cleared values.
        /// </summary>
        protected internal void CalculateHeatTransferCoefficientAirVolumeFlowsAndAirChangeRatesForMechanicalVentilation(DIN18599Building pBuild, P0Zone pZone, bool pForEnEV)
        {

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                // Clearing before the IsVentilated check means a zone that is not ventilated
                // carries no coefficients from an earlier run.
                pZone.P2Results.H_V_mech_nutz[a].Reset();
                pZone.P2Results.H_V_mech_we[a].Reset();
            }

            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                return;
            }

            // A non-residential zone without a mechanical ventilation object keeps the cleared
            // values.
            if ((pZone.ResultsParameterZone.bIsNonResidentialZone) && pZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
            {
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.PartLoadCases.Count > 0)
                {
                    CalculateSupplyAndExhaustAirVolumeFlow_PartLoadCases(pBuild, pZone);
                }
                else
                {
                    // For supply-and-exhaust systems the supply routine runs first: it sets
                    // P3Results.fVdot_ac_ZUL, which the exhaust routine falls back on when no
                    // design exhaust flow is entered. Enum values not listed leave the cleared
                    // values.
                    switch (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone)
                    {
                        case MechanicalVentilationInZone.ProvidingOnlySupplyAir:
                            CalculateSupplyAirVolumeFlow_NonResidential(pBuild, pZone);
                            break;
                        case MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir:
                            CalculateSupplyAirVolumeFlow_NonResidential(pBuild, pZone);
                            CalculateConstantExhaustAirVolumeFlow(pBuild, pZone);
                            break;
                        case MechanicalVentilationInZone.ExtractionOnly:
                            CalculateConstantExhaustAirVolumeFlow(pBuild, pZone);
                            break;
                    }
                }
            }

            // A residential zone without a domain list keeps the cleared values.
            if ((!pZone.ResultsParameterZone.bIsNonResidentialZone) && pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones != null)
            {
                // The called routines sum over all domains themselves and assign their results, so
                // with several domains the same values are written again for each one.
                foreach (P6RVDomain aDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    switch (aDomain.enRVSystem)
                    {
                        case (RVSystem.ExhaustSystem):
                            CalculateExhaustAirVolumeFlow_Residential(pBuild, pZone);
                            break;
                        case (RVSystem.SupplyAndExhaustVentilationSystem):
                            CalculateSupplyAirVolumeFlow_Residential(pBuild, pZone);
                            CalculateExhaustAirVolumeFlow_Residential(pBuild, pZone);
                            break;
                        case (RVSystem.AirHeatingSystem):
                            CalculateSupplyAirVolumeFlow_Residential(pBuild, pZone);
                            CalculateExhaustAirVolumeFlow_Residential(pBuild, pZone);
                            break;
                        case (RVSystem.SupplySystem):
                            CalculateSupplyAirVolumeFlow_Residential(pBuild, pZone);
                            break;
                        default:
                            break;
                    }
                }
            }
        }


        /// <summary>
        /// Chooses a constant supply rate and flow for the zone and passes them to
        /// AssignConstant_n_Zul_NR. fn_mech_inp, read from fVdot_ac_ZUL_Design, is used as a flow
        /// in m³/h and fn_zul_inp, read from fn_mech_ZUL_design, as a rate in 1/h. With both set
        /// the larger rate wins; with neither, the profile rate from Getn_mech_zul applies.
        /// </summary>
        protected internal void CalculateSupplyAirVolumeFlow_PartlyVentilated(DIN18599Building pBuild, P0Zone pZone)
        {

            float fn_mech_inp = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design;
            float fn_zul_inp = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fn_mech_ZUL_design;
            float fn_zul;
            float fV_ZUL;

            // Example: volume 500 m³, flow input 1000 m³/h and rate input 1.5 1/h give 1000 / 500
            // = 2.0 > 1.5, so the rate is 2.0 and the flow 1000 m³/h.
            if (fn_zul_inp > CONSTANT_CALCULATION_PRECISION)
            {
                if (fn_mech_inp > CONSTANT_CALCULATION_PRECISION)
                {
                    float fn_mech_inp_v = fn_mech_inp / pZone.ResultsParameterZone.fV;
                    if (fn_mech_inp_v > fn_zul_inp)
                    {
                        fn_zul = fn_mech_inp_v;
                        fV_ZUL = fn_mech_inp;
                    }
                    else
                    {
                        fn_zul = fn_zul_inp;
                        fV_ZUL = fn_zul_inp * pZone.ResultsParameterZone.fV;
                    }
                }
                else
                {
                    fn_zul = fn_zul_inp;
                    fV_ZUL = fn_zul_inp * pZone.ResultsParameterZone.fV;
                }
            }
            else
            {
                if (fn_mech_inp > CONSTANT_CALCULATION_PRECISION)
                {
                    fn_zul = fn_mech_inp / pZone.ResultsParameterZone.fV;
                    fV_ZUL = fn_mech_inp;
                }
                else
                {
                    fn_zul = Getn_mech_zul(pBuild, pZone);
                    fV_ZUL = fn_zul * pZone.ResultsParameterZone.fV;
                }
            }

            // Non-usage values equal the usage values only when the zone has non-operating times
            // and its fans are not switched off then; otherwise they are zero.
            if (pZone.bHasNonOperatingTimes && (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes))
            {
                AssignConstant_n_Zul_NR(pZone, fn_zul, fV_ZUL, fn_zul, fV_ZUL);
            }
            else
            {
                AssignConstant_n_Zul_NR(pZone, fn_zul, fV_ZUL, 0f, 0f);
            }
        }


        /// <summary>
        /// Sets a constant supply flow for a non-residential zone: it starts from the hygienic
        /// minimum, replaces it when fans cover only part of it, lifts it to a larger design flow,
        /// subtracts air already arriving from neighbours, and for systems raised to meet cooling
        /// demand takes the largest of that and two cooling-driven flows. The final flow and its
        /// rate go to AssignConstant_n_Zul_NR.
        /// </summary>
        protected internal void CalculateSupplyAirVolumeFlow_NonResidential(DIN18599Building pBuild, P0Zone pZone)
        {
            float fV_dot_ZUL_hygienical_Requirements = GetMinimumOutsideAirVolumeFlowDueToHygenicalRequirements(pBuild, pZone);
            // When fans do not provide the whole hygienic flow, a share above 0.01 scales it;
            // without a share, a design rate times volume, or 0.4 1/h times volume, replaces it.
            // Example: share 0.6 of 800 m³/h gives 480 m³/h.
            if (!pZone.ZoneVentilation.MechanicalVentilationForNonResZone.bHygenicRequiredAirVolumeFlowFullyProvidedByMechanicalVentilation)
            {
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fShareOfSupplyAirByMechanicalVentilationSystem > 0.01f)
                {
                    fV_dot_ZUL_hygienical_Requirements = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fShareOfSupplyAirByMechanicalVentilationSystem * fV_dot_ZUL_hygienical_Requirements;
                }
                else
                {
                    if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fn_mech_ZUL_design > 0.01f)
                    {
                        fV_dot_ZUL_hygienical_Requirements = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fn_mech_ZUL_design * pZone.ResultsParameterZone.fV;
                    }
                    else
                    {
                        fV_dot_ZUL_hygienical_Requirements = 0.4f * pZone.ResultsParameterZone.fV;
                    }
                }
            }

            // A design flow counts only above 1 m³/h and only when it exceeds the flow so far, so
            // it can raise the result but not lower it.
            if ((pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design > 1f) && (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design > fV_dot_ZUL_hygienical_Requirements))
            {
                fV_dot_ZUL_hygienical_Requirements = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design;
            }
            // Negative results are clamped to zero before the neighbour subtraction.
            if (fV_dot_ZUL_hygienical_Requirements < 0f)
            {
                fV_dot_ZUL_hygienical_Requirements = 0f;
            }

            // Air arriving from neighbours, totalled by UpdateAirVolumeFlowToAdjacentZones,
            // reduces what the fans must supply, down to zero. Example: 480 minus 200 gives 280
            // m³/h.
            if (pZone.ResultsParameterZone.fVdot_z_ZUL_tot > 0f)
            {
                fV_dot_ZUL_hygienical_Requirements = fV_dot_ZUL_hygienical_Requirements - pZone.ResultsParameterZone.fVdot_z_ZUL_tot;
                if (fV_dot_ZUL_hygienical_Requirements < 0f)
                {
                    fV_dot_ZUL_hygienical_Requirements = 0f;
                }
            }

            float fV_dot_ZUL_Cooling;
            float fV_dot_ZUL_VVS_VVS;

            // Flow needed to remove the peak cooling load of July and of September: load in W /
            // (0.34 * (set point - 2 K - supply temperature)). Example: 3 kW, set point 26 °C and
            // supply 16 °C give 3000 / (0.34 * 8) ≈ 1103 m³/h.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsKVSWithIncreasedVolumeFlowToMeetCoolingDemand)
            {
                // A supply temperature at or above set point minus 2 K makes the divisor zero or
                // negative; the error is reported and the calculation goes on with the same
                // formula.
                if ((pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - CONSTANT_TEMPERATURE_DIFFERENCE_SUPPLY_AIR_SET_POINT_ROOM_AIR) - (pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower) < CONSTANT_CALCULATION_PRECISION)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, P2CALCULATOR_EVENT_VENTILATIONAIRTEMPERATURE_LOWERTHAN_INDOORAIRSETPOINTTEMPERATURE, "P2_Calculator_Error_0007", "Juli", true);
                    }
                }
                fV_dot_ZUL_Cooling = (pZone.P2Results.Qdot_c_max.Qdot_c_max_july.fQdot_c_max * 1000f) / (0.34f * ((pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - CONSTANT_TEMPERATURE_DIFFERENCE_SUPPLY_AIR_SET_POINT_ROOM_AIR) - pZone.P2Results.Qdot_c_max.Qdot_c_max_july.ftheta_V_mech_MaxCoolingPower));

                if ((pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - CONSTANT_TEMPERATURE_DIFFERENCE_SUPPLY_AIR_SET_POINT_ROOM_AIR) - (pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower) < CONSTANT_CALCULATION_PRECISION)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, P2CALCULATOR_EVENT_VENTILATIONAIRTEMPERATURE_LOWERTHAN_INDOORAIRSETPOINTTEMPERATURE, "P2_Calculator_Error_0007", "September", true);
                    }
                }
                fV_dot_ZUL_VVS_VVS = (pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.fQdot_c_max * 1000f) / (0.34f * ((pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - CONSTANT_TEMPERATURE_DIFFERENCE_SUPPLY_AIR_SET_POINT_ROOM_AIR) - pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.ftheta_V_mech_MaxCoolingPower));

                // The two cooling flows can only raise the flow, never lower it below the hygienic
                // value.
                fV_dot_ZUL_hygienical_Requirements = Utilities.GetMax3Vals(fV_dot_ZUL_hygienical_Requirements, fV_dot_ZUL_Cooling, fV_dot_ZUL_VVS_VVS);
            }

            // Rate from the final flow and the zone volume.
            float fn_ZUL_nutz = fV_dot_ZUL_hygienical_Requirements / (pZone.ResultsParameterZone.fV);

            if (pZone.bHasNonOperatingTimes && (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes))
            {
                AssignConstant_n_Zul_NR(pZone, fn_ZUL_nutz, fV_dot_ZUL_hygienical_Requirements, fn_ZUL_nutz, fV_dot_ZUL_hygienical_Requirements);
            }
            else
            {
                AssignConstant_n_Zul_NR(pZone, fn_ZUL_nutz, fV_dot_ZUL_hygienical_Requirements, 0f, 0f);
            }
        }


        /// <summary>
        /// Hygienic minimum flow: specific outdoor air flow fVdot_a times area fA_B. Example: 4
        /// m³/(h m²) on 200 m² gives 800 m³/h. Overrides replace this product.
        /// </summary>
        protected internal virtual float GetMinimumOutsideAirVolumeFlowDueToHygenicalRequirements(DIN18599Building pBuild, P0Zone pZone)
        {
            return (pZone.ResultsParameterZone.fVdot_a * pZone.ResultsParameterZone.fA_B);
        }


        /// <summary>
        /// Residential supply: sums the design supply rates of all domains, falls back to the
        /// profile rate when the sum is below 0.01 1/h, and writes the same value into every month
        /// of H_V_mech_nutz. Non-usage days get a mechanical coefficient of 0 in the heating and
        /// cooling balances, and H_V_mech_we keeps the cleared values.
        /// </summary>
        protected internal virtual void CalculateSupplyAirVolumeFlow_Residential(DIN18599Building pBuild, P0Zone pZone)
        {
            float fn_ZUL = 0f;
            float fV_dot_ZUL = 0f;

            foreach (P6RVDomain aDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
            {
                fn_ZUL += aDomain.ResultsParameterRVDomain.fn_mech_ZUL;
            }

            // An empty domain list or all-zero rates lead to the profile rate here.
            if (fn_ZUL < 0.01f)
            {
                fn_ZUL = Getn_mech_zul(pBuild, pZone);
            }
            fV_dot_ZUL = fn_ZUL * pZone.ResultsParameterZone.fV;
            // No fan-hour fraction is applied, so fn_mech equals fn_mech_ZUL. Example: 0.5 1/h in
            // 300 m³ gives 150 m³/h and 51 W/K.
            float fValue = fn_ZUL * pZone.ResultsParameterZone.fV * 0.34f;


            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                P2HeatTransferCoefficientVentilationMechanical theH_V = pZone.P2Results.H_V_mech_nutz[a];
                theH_V.fn_mech = fn_ZUL;
                theH_V.fn_mech_ZUL = fn_ZUL;
                theH_V.fValue = fValue;
                theH_V.fVdot_mech_b = fV_dot_ZUL;
                // Only the balances the zone actually has are written.
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech = fValue;
                    pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V.fH_V_mech = 0f;
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech = fValue;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V.fH_V_mech = 0f;
                }
            }
        }


        /// <summary>
        /// Residential exhaust: the rate is the sum of the domains' design exhaust rates, or the
        /// profile supply rate from Getn_mech_zul when that sum is below 0.01 1/h. Only fn_mech_ABL
        /// of H_V_mech_nutz is set; coefficients and the non-usage array stay as they are.
        /// </summary>
        protected internal virtual void CalculateExhaustAirVolumeFlow_Residential(DIN18599Building pBuild, P0Zone pZone)
        {
            float fn_ABL = 0f;
            float fV_dotABL = 0f;

            if (fV_dotABL > 0.0001f)
            {
                float fn_ABL_1 = fV_dotABL / pZone.ResultsParameterZone.fV;
                fn_ABL = fn_ABL_1;
            }

            float fn_ABL_design = 0f;
            foreach (P6RVDomain aDomain in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
            {
                fn_ABL_design += aDomain.ResultsParameterRVDomain.fn_mech_ABL;
            }
            if (fn_ABL < fn_ABL_design)
            {
                fn_ABL = fn_ABL_design;
            }

            // Example: domains with 0.3 and 0.2 1/h give 0.5; an empty list gives 0 and so the
            // profile rate.
            if (fn_ABL < 0.01f)
            {
                fn_ABL = Getn_mech_zul(pBuild, pZone);
            }

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                P2HeatTransferCoefficientVentilationMechanical theH_V = pZone.P2Results.H_V_mech_nutz[a];
                theH_V.fn_mech_ABL = fn_ABL;
            }
        }


        /// <summary>
        /// Profile rate for mechanical ventilation: the demand-controlled value when the boundary
        /// condition marks the system as demand-dependent, otherwise the standard value.
        /// </summary>
        protected internal virtual float Getn_mech_zul(DIN18599Building pBuild, P0Zone pZone)
        {
            if (pZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending)
            {
                return pZone.BoundaryCondition.UserProfile.fn_mech_demand_depending;
            }
            return pZone.BoundaryCondition.UserProfile.fn_mech;
        } 


        /// <summary>
        /// Builds monthly supply and exhaust flows from the part load cases of a non-residential
        /// system. Each case with a positive flow contributes that flow, lifted to the connected AC
        /// units' summed minimum, weighted by its fan hours in the month over the month's total
        /// operating hours. The monthly sums go to H_V_mech_nutz and H_V_mech_we, the heating and
        /// cooling balances and the P3 monthly results, and the largest monthly sums become the
        /// design flows.
        /// </summary>
        protected internal void CalculateSupplyAndExhaustAirVolumeFlow_PartLoadCases(DIN18599Building pBuild, P0Zone pZone)
        {
            // An empty list reports an error, yet the method carries on and every flow comes out
            // as zero.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.PartLoadCases.Count < 1)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, P2CALCULATOR_EVENT_USERPROFILE_MISSING_PARTLOADCASES, "P2_Calculator_Error_0004", true);
                }
            }


            float fV_dot_low = 0f;
            // Minimum flow is each connected unit's design minimum weighted by its contribution
            // share; every connected unit has to be a P7ACSystemUnit for the cast to succeed.
            foreach (P0ZoneHVAC aHVAC in pZone.ResultsParameterZone.ConnectedSystemsAC)
            {
                fV_dot_low += (aHVAC.ContributionTotal * (((P7ACSystemUnit) aHVAC.Unit).fVdot_mech_min_design));
            }

            float fV_dot_ZUL, fV_dot_ZUL_b, fV_dot_ZUL_we_j;
            float fV_dot_ZUL_we;
            float fn_ZUL_m, fn_ZUL_w;

            float fV_dot_ABL, fV_dot_ABL_b, fV_dot_ABL_we_j;
            float fn_ABL_m, fn_ABL_w;

            float ft_v_op_j;
            float ft_v_op_d = pZone.BoundaryCondition.UserProfile.ft_v_op_d;

            // Running maxima of the monthly flows; the start of -100 lets the first month's sum,
            // even zero, replace it.
            float fn_ZUL_m_min = -100f;
            float fn_ABL_m_min = -100f;


            // Non-usage flows count only when the zone has non-operating times and its fans are
            // not switched off then.
            bool bIncludeNonOperatingTimes = (pZone.bHasNonOperatingTimes && (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes));
            // Every case's monthly arrays are cleared first, so months skipped below keep zero.
            foreach (P3PartLoadVolumeFlow aVolumeFlowPartLoad in pZone.ZoneVentilation.MechanicalVentilationForNonResZone.PartLoadCases)
            {
                aVolumeFlowPartLoad.Vdot_ZUL_nutz.Reset();
                aVolumeFlowPartLoad.Vdot_ZUL_we.Reset();
                aVolumeFlowPartLoad.Vdot_ABL_nutz.Reset();
                aVolumeFlowPartLoad.Vdot_ABL_we.Reset();
            }

            for (short m = 0; m < Constants.cnTwelve; m++)
            {
                fV_dot_ZUL_b = 0f;
                fV_dot_ZUL_we_j = 0f;
                fV_dot_ABL_b = 0f;
                fV_dot_ABL_we_j = 0f;

                // Usage days of the month times daily fan hours form the divisor for usage flows;
                // d_we times the same hours serves non-usage flows.
                ft_v_op_j = pZone.ResultsParameterZone.d_nutz[m];
                fV_dot_ZUL_we = pZone.ResultsParameterZone.d_we[m];

                foreach (P3PartLoadVolumeFlow aPartLoad in pZone.ZoneVentilation.MechanicalVentilationForNonResZone.PartLoadCases)
                {
                    if ((ft_v_op_j * ft_v_op_d) > CONSTANT_CALCULATION_PRECISION)
                    {
                        fV_dot_ZUL = aPartLoad.fVdot_ZUL_j;

                        if (fV_dot_ZUL > CONSTANT_CALCULATION_PRECISION)
                        {
                            // Flows below the units' minimum are lifted to it, while flows at or
                            // near zero are skipped entirely and never lifted.
                            if (fV_dot_ZUL < fV_dot_low)
                            {
                                fV_dot_ZUL = fV_dot_low;
                            }

                            // Time-weighted flow of this case. Example: 2000 m³/h running 60 h in
                            // a month of 20 usage days at 12 fan hours gives 2000 * 60 / 240 = 500
                            // m³/h.
                            fn_ZUL_w = fV_dot_ZUL * aPartLoad.t_v_mech_j_m_nutz[m] / (ft_v_op_j * ft_v_op_d);
                            aPartLoad.Vdot_ZUL_nutz[m] = fn_ZUL_w;

                            fV_dot_ZUL_b = fV_dot_ZUL_b + fn_ZUL_w;
                        }

                        fV_dot_ABL = aPartLoad.fVdot_ABL_j;
                        if (fV_dot_ABL > CONSTANT_CALCULATION_PRECISION)
                        {
                            if (fV_dot_ABL < fV_dot_low)
                            {
                                fV_dot_ABL = fV_dot_low;
                            }

                            fn_ABL_w = (fV_dot_ABL * aPartLoad.t_v_mech_j_m_nutz[m]) / (ft_v_op_j * ft_v_op_d);
                            aPartLoad.Vdot_ABL_nutz[m] = fn_ABL_w;

                            fV_dot_ABL_b = fV_dot_ABL_b + fn_ABL_w;
                        }
                    }

                    // Same weighting for non-usage days, with the non-usage fan hours of the case.
                    if ((bIncludeNonOperatingTimes) && ((fV_dot_ZUL_we * ft_v_op_d) > CONSTANT_CALCULATION_PRECISION))
                    {
                        fV_dot_ZUL = aPartLoad.fVdot_ZUL_j;

                        if (fV_dot_ZUL > CONSTANT_CALCULATION_PRECISION)
                        {
                            if (fV_dot_ZUL < fV_dot_low)
                            {
                                fV_dot_ZUL = fV_dot_low;
                            }

                            fn_ZUL_w = fV_dot_ZUL * aPartLoad.t_v_mech_j_m_we[m] / (fV_dot_ZUL_we * ft_v_op_d);
                            aPartLoad.Vdot_ZUL_we[m] = fn_ZUL_w;

                            fV_dot_ZUL_we_j = fV_dot_ZUL_we_j + fn_ZUL_w;
                        }


                        fV_dot_ABL = aPartLoad.fVdot_ABL_j;
                        if (fV_dot_ABL > CONSTANT_CALCULATION_PRECISION)
                        {
                            if (fV_dot_ABL < fV_dot_low)
                            {
                                fV_dot_ABL = fV_dot_low;
                            }

                            fn_ABL_w = (fV_dot_ABL * aPartLoad.t_v_mech_j_m_we[m]) / (fV_dot_ZUL_we * ft_v_op_d);
                            aPartLoad.Vdot_ABL_we[m] = fn_ABL_w;

                            fV_dot_ABL_we_j = fV_dot_ABL_we_j + fn_ABL_w;
                        }
                    }
                }

                // Monthly supply and exhaust rates from the summed flows and the zone volume.
                fn_ZUL_m = fV_dot_ZUL_b / (pZone.ResultsParameterZone.fV);
                fn_ZUL_w = fV_dot_ZUL_we_j / (pZone.ResultsParameterZone.fV);

                fn_ABL_m = fV_dot_ABL_b / (pZone.ResultsParameterZone.fV);
                fn_ABL_w = fV_dot_ABL_we_j / (pZone.ResultsParameterZone.fV);


                // Non-usage results are set to zero when those times are excluded.
                if (!bIncludeNonOperatingTimes)
                {
                    fn_ZUL_w = 0f;
                    fV_dot_ZUL_we_j = 0f;
                    fn_ABL_w = 0f;
                    fV_dot_ABL_we_j = 0f;
                }


                P2HeatTransferCoefficientVentilationMechanical theH_V = pZone.P2Results.H_V_mech_nutz[m];

                // fn_mech spreads the supply rate over the day by fan hours / 24, while
                // fn_mech_ZUL keeps the rate during operation. Example: 1.0 1/h and 12 fan hours
                // give fn_mech 0.5; in 400 m³ that is 68 W/K.
                theH_V.fn_mech = fn_ZUL_m * ft_v_op_d / 24f;
                theH_V.fn_mech_ZUL = fn_ZUL_m;
                theH_V.fn_mech_ABL = fn_ABL_m;

                float fValue = theH_V.fn_mech * pZone.ResultsParameterZone.fV * 0.34f;
                theH_V.fValue = fValue;

                theH_V.fVdot_mech_b = fV_dot_ZUL_b;


                theH_V = pZone.P2Results.H_V_mech_we[m];

                theH_V.fn_mech = (fn_ZUL_w * ft_v_op_d) / 24f;

                theH_V.fn_mech_ZUL = fn_ZUL_w;
                theH_V.fn_mech_ABL = fn_ABL_w;

                float fValue_1 = theH_V.fn_mech * pZone.ResultsParameterZone.fV * 0.34f;
                theH_V.fValue = fValue_1;

                theH_V.fVdot_mech_b = fV_dot_ZUL_we_j;


                // The heating and cooling balances take the same monthly coefficients for the
                // cases the zone has.
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[m].Q_b_nutz.H_V.fH_V_mech = fValue;
                    pZone.P2Results.Q_h_b_a.Q_b_mth[m].Q_b_we.H_V.fH_V_mech = fValue_1;
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[m].Q_b_nutz.H_V.fH_V_mech = fValue;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[m].Q_b_we.H_V.fH_V_mech = fValue_1;
                }


                // The P3 monthly results receive the usage-day supply and exhaust flows.
                P3ACResultDetailsZone theResultsAC1 = pZone.P3Results.ResultsAC_nutz[m];
                theResultsAC1.fVdot_mech_b_m = fV_dot_ZUL_b;
                theResultsAC1.fVdot_mech_m = fV_dot_ZUL_b;
                theResultsAC1.fVdot_ABL = fV_dot_ABL_b;

                // The largest monthly supply and exhaust flows become P3Results.fVdot_ac_ZUL and
                // fVdot_ac_ABL after the loop.
                if (fn_ZUL_m_min < fV_dot_ZUL_b)
                {
                    fn_ZUL_m_min = fV_dot_ZUL_b;
                }
                if (fn_ABL_m_min < fV_dot_ABL_b)
                {
                    fn_ABL_m_min = fV_dot_ABL_b;
                }


                // Non-usage flows are stored and enter the maxima only when the we array exists
                // and those times are included.
                if (pZone.P3Results.ResultsAC_we != null & bIncludeNonOperatingTimes)
                {
                    theResultsAC1 = pZone.P3Results.ResultsAC_we[m];
                    theResultsAC1.fVdot_mech_b_m = fV_dot_ZUL_we_j;
                    theResultsAC1.fVdot_mech_m = fV_dot_ZUL_we_j;
                    theResultsAC1.fVdot_ABL = fV_dot_ABL_we_j;

                    if (fn_ZUL_m_min < fV_dot_ZUL_we_j)
                    {
                        fn_ZUL_m_min = fV_dot_ZUL_we_j;
                    }
                    if (fn_ABL_m_min < fV_dot_ABL_we_j)
                    {
                        fn_ABL_m_min = fV_dot_ABL_we_j;
                    }
                }
            }

            pZone.P3Results.fVdot_ac_ABL = fn_ABL_m_min;
            pZone.P3Results.fVdot_ac_ZUL = fn_ZUL_m_min;
        }


        /// <summary>
        /// Determines a constant exhaust flow for a non-residential zone. fV_dot_sup_m and
        /// fV_dot_sup_w end up as the usage-day flow and its rate per volume, fV_dot_ABL_m and
        /// fV_dot_ABL_w as the non-usage flow and rate. They are written to fn_mech_ABL of both
        /// mechanical arrays, to the P3 monthly exhaust flows and to P3Results.fVdot_ac_ABL.
        /// </summary>
        protected internal void CalculateConstantExhaustAirVolumeFlow(DIN18599Building pBuild, P0Zone pZone)
        {
            float fV_dot_sup_m = 0f;
            float fV_dot_sup_w = 0f;

            float fV_dot_ABL_m = 0f;
            float fV_dot_ABL_w = 0f;

            // Systems sized for the whole cooling load start from the design exhaust flow, raised
            // to the connected units' summed minimum; others use the design exhaust flow above
            // 0.001 m³/h or else the supply flow already in P3Results, so the supply routine must
            // run first.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling)
            {
                fV_dot_sup_m = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design;

                float fV_dot_VVS_VVS = 0f;
                foreach (P0ZoneHVAC aHVAC in pZone.ResultsParameterZone.ConnectedSystemsAC)
                {
                    fV_dot_VVS_VVS += (aHVAC.ContributionTotal * (((P7ACSystemUnit)aHVAC.Unit).fVdot_mech_min_design));
                }
                if (fV_dot_VVS_VVS > fV_dot_sup_m)
                {
                    fV_dot_sup_m = fV_dot_VVS_VVS;
                }
            }
            else
            {
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design > 0.001f)
                {
                    fV_dot_sup_m = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design;
                }
                else if (pZone.P3Results != null)
                {
                    fV_dot_sup_m = pZone.P3Results.fVdot_ac_ZUL;
                }
            }

            // Negative inputs are clamped to zero before the neighbour flows are applied.
            if (fV_dot_sup_m < 0f)
            {
                fV_dot_sup_m = 0f;
            }

            // Air arriving from neighbours is added and air leaving to them subtracted.
            if (pZone.ResultsParameterZone.fVdot_z_ZUL_tot > 0f)
            {
                fV_dot_sup_m = fV_dot_sup_m + pZone.ResultsParameterZone.fVdot_z_ZUL_tot;
            }

            if (pZone.ResultsParameterZone.fVdot_z_ABL_tot > 0f)
            {
                fV_dot_sup_m = fV_dot_sup_m - pZone.ResultsParameterZone.fVdot_z_ABL_tot;
            }

            if (pZone.ResultsParameterZone.fVdot_z_ABL_tot > 0f)
            {
                if (pZone.ResultsParameterZone.fVdot_z_ZUL_tot > fV_dot_sup_m)
                {
                    fV_dot_sup_m = pZone.ResultsParameterZone.fVdot_z_ZUL_tot;
                }
                else
                {
                    fV_dot_sup_m = pZone.ResultsParameterZone.fVdot_z_ABL_tot - pZone.ResultsParameterZone.fVdot_z_ABL_tot;
                }
            }

            // A flow still near zero falls back to the specific outdoor air flow times fA_NGF, or
            // the neighbour supply if that is larger. Example: 3 m³/(h m²) on 150 m² gives 450
            // m³/h.
            if (fV_dot_sup_m < CONSTANT_CALCULATION_PRECISION)
            {
                fV_dot_sup_m = pZone.ResultsParameterZone.fVdot_a * pZone.ResultsParameterZone.fA_NGF;
                if (pZone.ResultsParameterZone.fVdot_z_ZUL_tot > fV_dot_sup_m)
                {
                    fV_dot_sup_m = pZone.ResultsParameterZone.fVdot_z_ZUL_tot;
                }
            }

            // The rate stays zero when no flow remains.
            if (fV_dot_sup_m > CONSTANT_CALCULATION_PRECISION)
            {
                fV_dot_sup_w = fV_dot_sup_m / (pZone.ResultsParameterZone.fV);
            }

            // Non-usage exhaust is set only when fans run outside usage times; it reuses the usage
            // flow and rate unless the system is sized for cooling and its design or minimum flow
            // is positive.
            if (pZone.bHasNonOperatingTimes && (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes))
            {
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling)
                {
                    fV_dot_ABL_m = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design;

                    float fV_dot_VVS_VVS = 0f;
                    foreach (P0ZoneHVAC aHVAC in pZone.ResultsParameterZone.ConnectedSystemsAC)
                    {
                        fV_dot_VVS_VVS += (aHVAC.ContributionTotal * (((P7ACSystemUnit)aHVAC.Unit).fVdot_mech_min_design));
                    }
                    if (fV_dot_VVS_VVS > fV_dot_ABL_m)
                    {
                        fV_dot_ABL_m = fV_dot_VVS_VVS;
                    }

                    if (fV_dot_ABL_m > CONSTANT_CALCULATION_PRECISION)
                    {
                        fV_dot_ABL_w = fV_dot_ABL_m / (pZone.ResultsParameterZone.fV);
                    }
                    else
                    {
                        fV_dot_ABL_m = fV_dot_sup_m;
                        fV_dot_ABL_w = fV_dot_sup_w;
                    }
                }
                else
                {
                    fV_dot_ABL_m = fV_dot_sup_m;
                    fV_dot_ABL_w = fV_dot_sup_w;
                }
            }
            else
            {
                fV_dot_ABL_w = 0;
                fV_dot_ABL_m = 0;
            }

            // Exhaust leaving to neighbours above 0.1 m³/h is taken off both the usage and the
            // non-usage flow, each clamped at zero, and both rates are recomputed.
            if (pZone.ResultsParameterZone.fVdot_z_ABL_tot > 0.1f)
            {
                fV_dot_sup_m = fV_dot_sup_m - pZone.ResultsParameterZone.fVdot_z_ABL_tot;
                if (fV_dot_sup_m < 0f)
                {
                    fV_dot_sup_m = 0f;
                }
                fV_dot_sup_w = fV_dot_sup_m / (pZone.ResultsParameterZone.fV);

                fV_dot_ABL_m = fV_dot_ABL_m - pZone.ResultsParameterZone.fVdot_z_ABL_tot;
                if (fV_dot_ABL_m < 0f)
                {
                    fV_dot_ABL_m = 0f;
                }
                fV_dot_ABL_w = fV_dot_ABL_m / (pZone.ResultsParameterZone.fV);
            }

            // Cooling-sized systems store the design exhaust flow, using the usage flow only when
            // that design value is negative; others store the larger of the usage and non-usage
            // flows.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling)
            {
                pZone.P3Results.fVdot_ac_ABL = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design;
                if (pZone.P3Results.fVdot_ac_ABL < 0f)
                {
                    pZone.P3Results.fVdot_ac_ABL = fV_dot_sup_m;
                }
            }
            else
            {
                pZone.P3Results.fVdot_ac_ABL = Utilities.GetMax2Vals(fV_dot_sup_m, fV_dot_ABL_m);
            }
            // The same exhaust values go into every month; ResultsAC_we is written only when it
            // exists.
            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL = fV_dot_sup_w;
                pZone.P2Results.H_V_mech_we[a].fn_mech_ABL = fV_dot_ABL_w;
                pZone.P3Results.ResultsAC_nutz[a].fVdot_ABL = fV_dot_sup_m;
                if (pZone.P3Results.ResultsAC_we != null)
                {
                    pZone.P3Results.ResultsAC_we[a].fVdot_ABL = fV_dot_ABL_m;
                }
            }

        }


        /// <summary>
        /// Writes one supply rate and flow for usage days and one for non-usage days into every
        /// month: H_V_mech_nutz and H_V_mech_we, the mechanical coefficient of the heating and
        /// cooling balances the zone has, and the P3 monthly flows. It also sets the design supply
        /// flow P3Results.fVdot_ac_ZUL. P3Results and ResultsAC_nutz must exist; ResultsAC_we may
        /// be null.
        /// </summary>
        private void AssignConstant_n_Zul_NR(P0Zone pZone, float pn_ZUL_nutz, float pV_dot_ZUL_nutz, float pn_ZUL_we, float pV_dot_ZUL_we)
        {

            // The rate during operation is spread over the day by fan hours. Example: 2.0 1/h with
            // 12 h gives 1.0 1/h; in 500 m³ that is 170 W/K.
            float fn_mech_ZUL_nutz = (pn_ZUL_nutz * pZone.ResultsParameterZone.ft_v_op_d) / 24f;
            float fn_mech_ZUL_we = (pn_ZUL_we * pZone.ResultsParameterZone.ft_v_op_d) / 24f;

            float fValue_01 = fn_mech_ZUL_nutz * pZone.ResultsParameterZone.fV * 0.34f;
            float fValue_02 = fn_mech_ZUL_we * pZone.ResultsParameterZone.fV * 0.34f;

            // A cooling-sized system keeps its design supply flow when above 0.1 m³/h; in every
            // other case the larger of the usage and non-usage flows becomes the design flow.
            if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bIsVVS_VVS_ForEntireCooling)
            {
                if (pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design > 0.1f)
                {
                    pZone.P3Results.fVdot_ac_ZUL = pZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design;
                }
                else
                {
                    pZone.P3Results.fVdot_ac_ZUL = Utilities.GetMax2Vals(pV_dot_ZUL_nutz, pV_dot_ZUL_we);
                }
            }
            else
            {
                pZone.P3Results.fVdot_ac_ZUL = Utilities.GetMax2Vals(pV_dot_ZUL_nutz, pV_dot_ZUL_we);
            }

            // Every month gets identical values, since the flow is constant over the year.
            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                P2HeatTransferCoefficientVentilationMechanical theH_V = pZone.P2Results.H_V_mech_nutz[a];
                theH_V.fn_mech = fn_mech_ZUL_nutz;
                theH_V.fn_mech_ZUL = pn_ZUL_nutz;
                theH_V.fValue = fValue_01;
                theH_V.fVdot_mech_b = pV_dot_ZUL_nutz;

                theH_V = pZone.P2Results.H_V_mech_we[a];
                theH_V.fn_mech = fn_mech_ZUL_we;
                theH_V.fn_mech_ZUL = pn_ZUL_we;
                theH_V.fValue = fValue_02;
                theH_V.fVdot_mech_b = pV_dot_ZUL_we;

                if (pZone.ResultsParameterZone.IsHeated)
                {
                    pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech = fValue_01;
                    pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V.fH_V_mech = fValue_02;
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech = fValue_01;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V.fH_V_mech = fValue_02;
                }

                P3ACResultDetailsZone theResultsAC1 = pZone.P3Results.ResultsAC_nutz[a];
                theResultsAC1.fVdot_mech_b_m = pV_dot_ZUL_nutz;
                theResultsAC1.fVdot_mech_m = pV_dot_ZUL_nutz;

                if (pZone.P3Results.ResultsAC_we != null)
                {
                    theResultsAC1 = pZone.P3Results.ResultsAC_we[a];
                    theResultsAC1.fVdot_mech_b_m = pV_dot_ZUL_we;
                    theResultsAC1.fVdot_mech_m = pV_dot_ZUL_we;
                }
            }
        }


        /// <summary>
        /// Compares the hygienic air change rate fVdot_a * fA_B / fV with the summed usage-day
        /// rates of mechanical supply, infiltration, window airing and neighbour supply, plus 0.1
        /// and a small margin, month by month. Unconditioned zones and a missing result object
        /// return at once.
        /// </summary>
        public void CheckIfNeccesarySupplyAirIsProvided(DIN18599Building pBuild, P0Zone pZone)
        {

            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }

            // The heating results are used unless the zone is not heated, in which case the
            // cooling results are.
            P2NetEnergyAnnual theQ_x_b = pZone.P2Results.Q_h_b_a;
            if (!pZone.ResultsParameterZone.IsHeated)
            {
                theQ_x_b = pZone.P2Results.Q_c_b_a;
            }

            if (theQ_x_b == null)
            {
                return;
            }


            // Example: 4 m³/(h m²) on 200 m² in a 600 m³ zone gives about 1.33 1/h.
            float fV_OA_s = pZone.ResultsParameterZone.fVdot_a * pZone.ResultsParameterZone.fA_B / pZone.ResultsParameterZone.fV;

            P2HeatTransferCoefficientVentilation aH_V;
            float fSum_UUD;
            bool bHigherVal = false;

            // Without a mechanical array the sum leaves out the mechanical rate.
            if (pZone.P2Results.H_V_mech_nutz == null)
            {
                for (short a = 0; a < Constants.cnTwelve; a++)
                {
                    aH_V = theQ_x_b.Q_b_mth[a].Q_b_nutz.H_V;
                    fSum_UUD = aH_V.H_V_inf.fn_inf + 0.1f + aH_V.H_V_win.fdelta_n_win + aH_V.H_V_win.fdelta_n_win_mech + aH_V.H_V_z.fn_z_ZUL;
                    fSum_UUD = fSum_UUD + CONSTANT_SAFETY_COEFFICIENT;
                    if ((fV_OA_s > fSum_UUD) && (!bHigherVal))
                    {
                        bHigherVal = true;
                    }
                }
                return;
            }

            // With a mechanical array each month adds its own supply rate fn_mech_ZUL to the sum.
            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                aH_V = theQ_x_b.Q_b_mth[a].Q_b_nutz.H_V;
                fSum_UUD = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + aH_V.H_V_inf.fn_inf + 0.1f + aH_V.H_V_win.fdelta_n_win + aH_V.H_V_win.fdelta_n_win_mech + aH_V.H_V_z.fn_z_ZUL;
                fSum_UUD = fSum_UUD + CONSTANT_SAFETY_COEFFICIENT;
                if ((fV_OA_s > fSum_UUD) && (!bHigherVal))
                {
                    bHigherVal = true;
                }
            }
        }


        /// <summary>
        /// Reports an error for each month in which mechanical exhaust exceeds mechanical supply by
        /// more than 0.1 1/h beyond what infiltration, mechanically induced window airing and
        /// neighbour supply make up. Only ventilated, conditioned non-residential zones with supply
        /// air are checked.
        /// </summary>
        public void CheckIfNeccesaryExhaustAirIsProvided(DIN18599Building pBuild, P0Zone pZone)
        {

            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                return;
            }
            if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                return;
            }

            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }

            if (!pZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bHasSupplyAir)
            {
                return;
            }


            float f_V_sum_inf;
            float f_vergl;

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                // Months where supply covers exhaust are not examined further.
                if (pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL > pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + CONSTANT_CALCULATION_PRECISION)
                {
                    f_V_sum_inf = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL - pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL;

                    f_vergl = 0f;
                    if (pZone.ResultsParameterZone.IsHeated)
                    {
                        f_vergl = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_inf.fn_inf + pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_win.fdelta_n_win_mech + pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z.fn_z_ZUL;
                    }
                    else
                    {
                        f_vergl = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_inf.fn_inf + pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_win.fdelta_n_win_mech + pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z.fn_z_ZUL;
                    }


                    // Example: exhaust 1.5, supply 1.0 and make-up 0.3 1/h give 0.5 - 0.3 = 0.2 >
                    // 0.1, so the error is raised for that month.
                    if (f_V_sum_inf - f_vergl > 0.1f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, P2CALCULATOR_EVENT_EXHAUST_AIR_TOO_HIGH, "P2_Calculator_Error_0006", true);
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Runs the coefficient steps in the order their data needs: unconditioned air change
        /// rates, then, if requested, the temperature-weighted mechanical coefficients, then
        /// infiltration, which sets ff_V_mech, then window airing, which reads it, then the two air
        /// balance checks.
        /// </summary>
        protected internal void CalculateSpecificHeatTransferVentilation(DIN18599Building pBuild, P0Zone pZone, bool pConsiderMechanicalVentilation)
        {
            // Runs even for unconditioned zones, which return right after it.
            CalculateSpecificHeatTransferVentilation_UnheatedAndOrUncooledZone(pBuild, pZone);

            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }

            // The mechanical weighting is computed per case the zone has, heating and cooling
            // separately.
            if (pConsiderMechanicalVentilation)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    CalculateMeanTemperatureWeightedHeatTransferCoefficient(pBuild, pZone, pZone.P2Results.Q_h_b_a, true);
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    CalculateMeanTemperatureWeightedHeatTransferCoefficient(pBuild, pZone, pZone.P2Results.Q_c_b_a, false);
                }
            }

            CalculateSpecificHeatTransferVentilationForInfiltration(pBuild, pZone);

            CalculateSpecificHeatTransferVentilationForNaturalVentilation(pBuild, pZone);

            CheckIfNeccesarySupplyAirIsProvided(pBuild, pZone);

            CheckIfNeccesaryExhaustAirIsProvided(pBuild, pZone);
        }


        /// <summary>
        /// Sets the monthly air change n_ue for the case the zone lacks, heating or cooling. Zones
        /// inside the building get 0; others take the entered monthly design values when their
        /// total fValue after AddUp exceeds 0.1, otherwise 10 for a double-skin facade and 0.6 for
        /// every other type. Zones that are both heated and cooled return at once.
        /// </summary>
        protected internal virtual void CalculateSpecificHeatTransferVentilation_UnheatedAndOrUncooledZone(DIN18599Building pBuild, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.IsHeated && pZone.ResultsParameterZone.IsCooled)
            {
                return;
            }

            int x;

            // Local monthly buffer, filled first and then copied into whichever result objects
            // exist.
            P0MonthlyValue theNueDesign = new P0MonthlyValue();

            // Entered monthly values are copied unchanged; fixed defaults apply only when the
            // entered total is at most 0.1.
            if (pZone.ZoneVentilation.enumLocatedInBuilding != (short)LocatedInBuilding.Inside)
            {
                pZone.ZoneVentilation.n_ue_design.AddUp();
                if (pZone.ZoneVentilation.n_ue_design.fValue > 0.1f)
                {
                    for (x = 0; x < Constants.cnTwelve; x++)
                    {
                        theNueDesign[x] = pZone.ZoneVentilation.n_ue_design[x];
                    }
                }
                else
                {
                    if (pZone.enumTypeUnconditionedZone == (short)UnconditionedZoneType.Double_Skin_Facade)
                    {
                        for (x = 0; x < Constants.cnTwelve; x++)
                        {
                            theNueDesign[x] = 10f;
                        }
                    }
                    else
                    {
                        for (x = 0; x < Constants.cnTwelve; x++)
                        {
                            theNueDesign[x] = 0.6f;
                        }
                    }
                }
            }
            else
            {
                for (x = 0; x < Constants.cnTwelve; x++)
                {
                    theNueDesign[x] = 0f;
                }
            }


            // The heating case gets values only when its result object exists.
            if ((!pZone.ResultsParameterZone.IsHeated) && (pZone.P2Results.Theta_u_h != null))
            {
                P2ResultsUnconditionedZoneCaseHeating theZone_Ue_Heating = pZone.P2Results.Theta_u_h;
                for (x = 0; x < Constants.cnTwelve; x++)
                {
                    theZone_Ue_Heating.n_ue[x] = theNueDesign[x];
                }
            }


            // Heated but uncooled zones, and unheated ones, may also get cooling-case values here.
            if (!pZone.ResultsParameterZone.IsCooled)
            {
                P2ResultsUnconditionedZoneCaseCooling theZone_Ue_Cooling;

                // Uncooled zones left out of the uncooled-zone calculation get no cooling-case
                // values.
                if ((!pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones))
                {
                    return;
                }
                if (pZone.P2Results.Theta_u_c != null)
                {
                    theZone_Ue_Cooling = pZone.P2Results.Theta_u_c;
                    for (x = 0; x < Constants.cnTwelve; x++)
                    {
                        theZone_Ue_Cooling.n_ue[x] = theNueDesign[x];
                    }
                }
            }
        }


        /// <summary>
        /// Sets fH_V_mech_theta, the mechanical coefficient weighted by supply temperature, for
        /// each month and day type of pQ_x_b. Zones without mechanical ventilation or P3 results
        /// get 0. AC-cooled zones scale the coefficient by (reference temperature - supply
        /// temperature) / 6; AC-heated zones use the full coefficient only in months whose supply
        /// air is cooler than the set point; other zones use the full coefficient.
        /// </summary>
        protected internal void CalculateMeanTemperatureWeightedHeatTransferCoefficient(DIN18599Building pBuild, P0Zone pZone, P2NetEnergyAnnual pQ_x_b, bool IsCaseHeating)
        {
            float ftheta_i_tag_script;
            // Both day types are zeroed for every month before returning.
            if ((!pZone.ResultsParameterZone.IsVentilated) || (pZone.P3Results == null))
            {
                for (short a = 0; a < Constants.cnTwelve; a++)
                {
                    pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech_theta = 0f;
                    pQ_x_b.Q_b_mth[a].Q_b_we.H_V.fH_V_mech_theta = 0f;
                }
                return;
            }


            ftheta_i_tag_script = 0f;

            if (IsCaseHeating)
            {
                ftheta_i_tag_script = pZone.ResultsParameterZone.ftheta_i_h_setpoint;
            }
            else
            {
                ftheta_i_tag_script = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint;
            }


            // The set point chosen above is overwritten here for AC-cooled zones.
            if (pZone.ResultsParameterZone.IsCooledByACSystem)
            {
                if (IsCaseHeating)
                {
                    ftheta_i_tag_script = pZone.ResultsParameterZone.ftheta_i_h_setpoint;
                }
                else
                {
                    // The reference is the heating set point, or the cooling set point minus 2 K.
                    // Example: 100 W/K, cooling set point 26 °C and supply 18 °C give 100 * (24 -
                    // 18) / 6 = 100 W/K.
                    ftheta_i_tag_script = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2f;
                }

                for (short a = 0; a < Constants.cnTwelve; a++)
                {
                    pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_nutz[a].fValue * (ftheta_i_tag_script - pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.ftheta_V_mech) / 6f;
                    // When fans stop outside usage times, the non-usage value is not written here.
                    if (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
                    {
                        pQ_x_b.Q_b_mth[a].Q_b_we.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_we[a].fValue * (ftheta_i_tag_script - pQ_x_b.Q_b_mth[a].Q_b_we.H_V.ftheta_V_mech) / 6f;
                    }
                }
            }
            else
            {
                // Supply air at or above the set point gives 0 for both day types of that month.
                if (pZone.ResultsParameterZone.IsHeatedByACSystem)
                {
                    for (short a = 0; a < Constants.cnTwelve; a++)
                    {
                        if (pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.ftheta_V_mech >= ftheta_i_tag_script)
                        {
                            pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech_theta = 0f;
                            pQ_x_b.Q_b_mth[a].Q_b_we.H_V.fH_V_mech_theta = 0f;
                        }
                        else
                        {
                            pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_nutz[a].fValue;
                            pQ_x_b.Q_b_mth[a].Q_b_we.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_we[a].fValue;
                        }
                    }
                }
                else
                {
                    for (short a = 0; a < Constants.cnTwelve; a++)
                    {
                        pQ_x_b.Q_b_mth[a].Q_b_nutz.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_nutz[a].fValue;
                        pQ_x_b.Q_b_mth[a].Q_b_we.H_V.fH_V_mech_theta = pZone.P2Results.H_V_mech_we[a].fValue;
                    }
                }
            }
        }


        /// <summary>
        /// Infiltration rate n_inf = n_50 * e_wind, raised each month by the imbalance factor
        /// ff_V_mech from Determine_f_V_mech for the fan-hour share ft_v_op_d / 24 of the day.
        /// Example: n_50 2.0 and e_wind 0.07 give 0.14 1/h; with factor 0.5 and 12 fan hours it
        /// becomes 0.14 * 1.25 = 0.175 1/h.
        /// </summary>
        protected internal virtual void CalculateSpecificHeatTransferVentilationForInfiltration(DIN18599Building pBuild, P0Zone pZone)
        {
            float fn_50 = pZone.ResultsParameterZone.fn_50;
            float fe_wind = pZone.ResultsParameterZone.fe_wind;
            float fn_inf = fn_50 * fe_wind;


            // Zones inside the building get zero infiltration in every month and day type.
            if (pZone.ZoneVentilation.enumLocatedInBuilding == (short)LocatedInBuilding.Inside)
            {
                fn_inf = 0f;

                AssignConstant_n_inf_op_we(pZone, fn_inf);
                return;
            }

            // Zones without fans get the plain rate with no mechanical factor.
            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                AssignConstant_n_inf_op_we(pZone, fn_inf);
                return;
            }

            float fn_inf_min = fn_inf;
            // The fan-hour share comes from the user profile and applies to usage and non-usage
            // days alike.
            float ft_v_op = pZone.BoundaryCondition.UserProfile.ft_v_op_d / 24f;

            float fn_mech_ZUL, fn_mech_ABL;
            P2HeatTransferCoefficientVentilation aH_V;

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    aH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V;
                    // The imbalance uses mechanical plus neighbour rates, so
                    // UpdateAirVolumeFlowToAdjacentZones and the mechanical routines must have
                    // filled those fields first.
                    aH_V.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + aH_V.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL + aH_V.H_V_z.fn_z_ABL);
                    aH_V.H_V_inf.fn_inf = fn_inf * (1f + aH_V.H_V_inf.ff_V_mech * ft_v_op);
                    aH_V.H_V_inf.fValue = aH_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;

                    aH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V;
                    // When fans stop outside usage times, non-usage days keep the plain rate with
                    // no factor.
                    if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
                    {
                        aH_V.H_V_inf.ff_V_mech = 0f;
                        aH_V.H_V_inf.fn_inf = fn_inf;
                    }
                    else
                    {
                        fn_mech_ZUL = pZone.P2Results.H_V_mech_we[a].fn_mech_ZUL;
                        fn_mech_ABL = pZone.P2Results.H_V_mech_we[a].fn_mech_ABL;
                        aH_V.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, fn_mech_ZUL + aH_V.H_V_z.fn_z_ZUL, fn_mech_ABL + aH_V.H_V_z.fn_z_ABL);
                        aH_V.H_V_inf.fn_inf = fn_inf * (1f + aH_V.H_V_inf.ff_V_mech * ft_v_op);
                    }
                    aH_V.H_V_inf.fValue = aH_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    aH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V;
                    aH_V.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + aH_V.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL + aH_V.H_V_z.fn_z_ABL);
                    aH_V.H_V_inf.fn_inf = fn_inf * (1f + aH_V.H_V_inf.ff_V_mech * ft_v_op);
                    aH_V.H_V_inf.fValue = aH_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;

                    aH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V;
                    if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
                    {
                        aH_V.H_V_inf.ff_V_mech = 0f;
                        aH_V.H_V_inf.fn_inf = fn_inf;
                    }
                    else
                    {
                        fn_mech_ZUL = pZone.P2Results.H_V_mech_we[a].fn_mech_ZUL;
                        fn_mech_ABL = pZone.P2Results.H_V_mech_we[a].fn_mech_ABL;
                        aH_V.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, fn_mech_ZUL + aH_V.H_V_z.fn_z_ZUL, fn_mech_ABL + aH_V.H_V_z.fn_z_ABL);
                        aH_V.H_V_inf.fn_inf = fn_inf * (1f + aH_V.H_V_inf.ff_V_mech * ft_v_op);
                    }
                    aH_V.H_V_inf.fValue = aH_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
                }
            }
        }


        /// <summary>
        /// Writes one infiltration rate and coefficient, with no mechanical factor, into every
        /// month and day type of the balances the zone has. Example: 0.14 1/h in 500 m³ gives 23.8
        /// W/K.
        /// </summary>
        protected internal void AssignConstant_n_inf_op_we(P0Zone pZone, float pn_inf)
        {
            float fValue_1 = pn_inf * pZone.ResultsParameterZone.fV * 0.34f;  //W / K

            P2HeatTransferCoefficientVentilationInfiltration aH_V;

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    aH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_inf;
                    aH_V.ff_V_mech = 0f;
                    aH_V.fn_inf = pn_inf;
                    aH_V.fValue = fValue_1;

                    aH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_inf;
                    aH_V.ff_V_mech = 0f;
                    aH_V.fn_inf = pn_inf;
                    aH_V.fValue = fValue_1;
                }
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    aH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_inf;
                    aH_V.ff_V_mech = 0f;
                    aH_V.fn_inf = pn_inf;
                    aH_V.fValue = fValue_1;

                    aH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_inf;
                    aH_V.ff_V_mech = 0f;
                    aH_V.fn_inf = pn_inf;
                    aH_V.fValue = fValue_1;
                }
            }
        }


        /// <summary>
        /// Factor by which unbalanced mechanical flows change infiltration, with rates in 1/h. It
        /// is 0 for unventilated zones, for non-residential systems other than supply-and-exhaust,
        /// for rates equal within CompareFloats3, and when e_wind is near zero; results below the
        /// threshold also become 0.
        /// </summary>
        protected internal virtual float Determine_f_V_mech(P0Zone pZone, float pn_ZUL, float pn_ABL)
        {
            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                return 0f;
            }
            if (pZone.ResultsParameterZone.bIsNonResidentialZone && pZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone != MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
            {
                return 0f;
            }
            // Equal supply and exhaust mean no imbalance, so infiltration stays at its plain
            // value.
            if (Utilities.CompareFloats3(pn_ZUL, pn_ABL))
            {
                return 0f;
            }

            float fValue = 0f;
            if (pn_ZUL > pn_ABL)
            {
                if (pZone.ResultsParameterZone.fe_wind < CONSTANT_CALCULATION_PRECISION)
                {
                    return 0f;
                }
                fValue = 1f / (1f + pZone.ResultsParameterZone.ff_wind / pZone.ResultsParameterZone.fe_wind * (float)Math.Pow((pn_ZUL - pn_ABL) / pZone.ResultsParameterZone.fn_50, 2d)) - 1f;
                if (fValue < CONSTANT_CALCULATION_PRECISION)
                {
                    return 0f;
                }
                return fValue;
            }
            // Exhaust surplus: 1 - 1 / (1 + f/e * (Δn / n_50)²). Example: f 15, e 0.07, surplus
            // 0.5 and n_50 2.0 give 214.3 * 0.0625 ≈ 13.4 and a factor of about 0.93.
            if (pn_ZUL < pn_ABL)
            {
                if (pZone.ResultsParameterZone.fe_wind < CONSTANT_CALCULATION_PRECISION)
                {
                    return 0f;
                }
                fValue = 1f - 1f / (1f + pZone.ResultsParameterZone.ff_wind / pZone.ResultsParameterZone.fe_wind * (float)Math.Pow((pn_ZUL - pn_ABL) / pZone.ResultsParameterZone.fn_50, 2d));
                if (fValue < CONSTANT_CALCULATION_PRECISION)
                {
                    return 0f;
                }
                return fValue;
            }
            return 0f;
        }

        /// <summary>
        /// Hook with an empty body here, called once per neighbour pair from
        /// UpdateAirVolumeFlowToAdjacentZones; overrides can check the pair.
        /// </summary>
        internal virtual void CheckIfZonesWithOverflowAirMustBothBeMechanicallyVentilatedWithSupplyAndExhaustAirFlow(P0Zone pZone, P0Zone pZoneAdj)
        {
        }


        /// <summary>
        /// Totals the air exchanged with neighbour zones. For each neighbour it adds the supply
        /// flow, its rate per zone volume, its W/K coefficient and the exhaust rate to H_V_z of
        /// every month and day type, and adds the flows to the zone totals read by the supply,
        /// exhaust and window routines. H_V_z and the fn_z_*_tot totals are added to, not reset
        /// here, so they must start at zero.
        /// </summary>
        protected internal void UpdateAirVolumeFlowToAdjacentZones(DIN18599Building pBuild, P0Zone pZone)
        {

            // Only the flow totals are reset; the rate totals and H_V_z keep accumulating.
            pZone.ResultsParameterZone.fVdot_z_ZUL_tot = 0f;
            pZone.ResultsParameterZone.fVdot_z_ABL_tot = 0f;

            P2ZoneInterrelationElement[] theVentilationElements;
            string sMyID = pZone.strObjectID;
            theVentilationElements = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(sMyID);

            // A zone without neighbours keeps zero flow totals.
            if (theVentilationElements == null || theVentilationElements.Length < 1)
            {
                return;
            }

            P0Zone theZone1;

            P2HeatTransferCoefficientVentilationAdjacentZone theH_V;
            float fVdot_sup_z = 0f;
            float fVdot_ABL_z = 0f;

            float f_V_Zone = 0f;
            float f_V_z_h = 0f;
            float f_V_z = 0f;
            float f_n_ABL_sum = 0f;

            foreach (P2ZoneInterrelationElement theElement in theVentilationElements)
            {

                fVdot_sup_z = theElement.GetSupplyAirVolumeFlowForZone(sMyID);
                fVdot_ABL_z = theElement.GetExhaustAirVolumeFlowForZone(sMyID);

                theZone1 = pBuild.GetZone(theElement.GetOtherZoneID(sMyID));

                if (theZone1 != null)
                {
                    CheckIfZonesWithOverflowAirMustBothBeMechanicallyVentilatedWithSupplyAndExhaustAirFlow(pZone, theZone1);
                    
                    f_V_Zone = pZone.ResultsParameterZone.fV;

                    
                    // A neighbour without fans passes air all day, so the full flow times 0.34 is
                    // the coefficient. Example: 200 m³/h into 400 m³ gives 0.5 1/h and 68 W/K.
                    if (!theZone1.ResultsParameterZone.IsVentilated)
                    {
                        f_V_z_h = fVdot_sup_z / f_V_Zone;
                        f_V_z = fVdot_sup_z * 0.34f; // [W / K];
                        f_n_ABL_sum = fVdot_ABL_z / f_V_Zone;

                        for (short a = 0; a < Constants.cnTwelve; a++)
                        {
                            if (pZone.ResultsParameterZone.IsHeated)
                            {
                                theH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;

                                theH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;
                            }
                            if (pZone.ResultsParameterZone.IsCooled)
                            {
                                theH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;

                                theH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;
                            }
                        }
                    }
                    else
                    {
                        // A mechanically ventilated neighbour passes air only during its fan
                        // hours, so the coefficient is scaled by ft_v_op_d / 24 while the rates
                        // stay unscaled.
                        f_V_z_h = fVdot_sup_z / f_V_Zone;
                        f_V_z = fVdot_sup_z * 0.34f * theZone1.BoundaryCondition.UserProfile.ft_v_op_d / 24f;  // [W / K];
                        f_n_ABL_sum = fVdot_ABL_z / f_V_Zone;

                        for (short a = 0; a < Constants.cnTwelve; a++)
                        {
                            if (pZone.ResultsParameterZone.IsHeated)
                            {
                                theH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;

                                // Non-usage days get the flow only when the neighbour's fans keep
                                // running outside usage times.
                                if (!theZone1.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
                                {
                                    theH_V = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_z;
                                    theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                    theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                    theH_V.fValue = theH_V.fValue + f_V_z;
                                    theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;
                                }
                            }

                            if (pZone.ResultsParameterZone.IsCooled)
                            {
                                theH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V.H_V_z;
                                theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                theH_V.fValue = theH_V.fValue + f_V_z;
                                theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;

                                if (!theZone1.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes)
                                {
                                    theH_V = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V.H_V_z;
                                    theH_V.fVdot_z_d = theH_V.fVdot_z_d + fVdot_sup_z;
                                    theH_V.fn_z_ZUL = theH_V.fn_z_ZUL + f_V_z_h;
                                    theH_V.fValue = theH_V.fValue + f_V_z;
                                    theH_V.fn_z_ABL = theH_V.fn_z_ABL + f_n_ABL_sum;
                                }
                            }
                        }
                    }

                    // Totals are kept in m³/h for later subtraction from the zone's own fan flows.
                    pZone.ResultsParameterZone.fVdot_z_ZUL_tot = pZone.ResultsParameterZone.fVdot_z_ZUL_tot + fVdot_sup_z;
                    pZone.ResultsParameterZone.fVdot_z_ABL_tot = pZone.ResultsParameterZone.fVdot_z_ABL_tot + fVdot_ABL_z;

                    // Rate totals grow only for zones above 0.01 m³ of volume.
                    if (pZone.ResultsParameterZone.fV > 0.01f)
                    {
                        pZone.ResultsParameterZone.fn_z_ZUL_tot = pZone.ResultsParameterZone.fn_z_ZUL_tot + (fVdot_sup_z / pZone.ResultsParameterZone.fV);
                        pZone.ResultsParameterZone.fn_z_ABL_tot = pZone.ResultsParameterZone.fn_z_ABL_tot + (fVdot_ABL_z / pZone.ResultsParameterZone.fV);
                    }
                    else
                    {
                        pZone.ResultsParameterZone.fn_z_ZUL_tot = pZone.ResultsParameterZone.fn_z_ZUL_tot + 0f;
                        pZone.ResultsParameterZone.fn_z_ABL_tot = pZone.ResultsParameterZone.fn_z_ABL_tot + 0f;
                    }
                }
            }
        }


        /// <summary>
        /// Window airing for zones not inside the building. For each month, for each case the zone
        /// has and for usage and non-usage days, it gathers total supply and exhaust rates
        /// (mechanical plus neighbour), passes them with the usage rate, times, n_50, e_wind and
        /// ff_V_mech to Determine_n_win, then calls AddUp on the coefficient. Non-usage days pass a
        /// usage rate of 0 and are handled only when the zone has non-operating times.
        /// </summary>
        protected internal void CalculateSpecificHeatTransferVentilationForNaturalVentilation(DIN18599Building pBuild, P0Zone pZone)
        {

            // Zones inside the building keep their window values unchanged.
            if (pZone.ZoneVentilation.enumLocatedInBuilding == (short)LocatedInBuilding.Inside)
            {
                return;
            }

            float fn_nutz = pZone.ResultsParameterZone.fn_nutz;
            float ft_nutz = pZone.BoundaryCondition.UserProfile.ft_nutz_d;
            float ft_nutz_24 = ft_nutz / 24f;
            float ft_v_h = pZone.BoundaryCondition.UserProfile.ft_v_op_d;
            float fn_50 = pZone.ResultsParameterZone.fn_50;
            float fe_wind = pZone.ResultsParameterZone.fe_wind;

            bool bIncludeNonOperatingTimes;

            for (short a = 0; a < Constants.cnTwelve; a++)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    P2HeatTransferCoefficientVentilation theH_V1 = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_nutz.H_V;

                    // Any mechanically ventilated zone takes the fan path in Determine_n_win on
                    // usage days.
                    bIncludeNonOperatingTimes = (pZone.ResultsParameterZone.IsVentilated);

                    float fn_ZUL;
                    float fn_ABL;

                    if (pZone.ResultsParameterZone.IsVentilated)
                    {
                        fn_ZUL = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + theH_V1.H_V_z.fn_z_ZUL;
                        fn_ABL = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL + theH_V1.H_V_z.fn_z_ABL;
                    }
                    else
                    {
                        fn_ZUL = theH_V1.H_V_z.fn_z_ZUL;
                        fn_ABL = theH_V1.H_V_z.fn_z_ABL;
                    }

                    // ff_V_mech must already hold the infiltration step's result.
                    Determine_n_win(pBuild, pZone, a, theH_V1, bIncludeNonOperatingTimes, fn_nutz, ft_nutz, ft_nutz_24, ft_v_h, fn_50, fe_wind, theH_V1.H_V_inf.ff_V_mech, fn_ZUL, fn_ABL);


                    theH_V1.AddUp();

                    // Non-usage days take the fan path only when the fans keep running then.
                    if (pZone.bHasNonOperatingTimes)
                    {
                        theH_V1 = pZone.P2Results.Q_h_b_a.Q_b_mth[a].Q_b_we.H_V;

                        bIncludeNonOperatingTimes = ((pZone.ResultsParameterZone.IsVentilated) & (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes));

                        if (pZone.ResultsParameterZone.IsVentilated)
                        {
                            fn_ZUL = pZone.P2Results.H_V_mech_we[a].fn_mech_ZUL + theH_V1.H_V_z.fn_z_ZUL;
                            fn_ABL = pZone.P2Results.H_V_mech_we[a].fn_mech_ABL + theH_V1.H_V_z.fn_z_ABL;
                        }
                        else
                        {
                            fn_ZUL = theH_V1.H_V_z.fn_z_ZUL;
                            fn_ABL = theH_V1.H_V_z.fn_z_ABL;
                        }

                        // A usage rate of 0 limits window airing on non-usage days to the minimum
                        // and fan-driven parts.
                        Determine_n_win(pBuild, pZone, a, theH_V1, bIncludeNonOperatingTimes, 0f, ft_nutz, ft_nutz_24, ft_v_h, fn_50, fe_wind, theH_V1.H_V_inf.ff_V_mech, fn_ZUL, fn_ABL);

                        theH_V1.AddUp();
                    }
                }

                if (pZone.ResultsParameterZone.IsCooled)
                {
                    P2HeatTransferCoefficientVentilation theH_V1 = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_nutz.H_V;

                    bIncludeNonOperatingTimes = (pZone.ResultsParameterZone.IsVentilated);

                    float fn_ZUL;
                    float fn_ABL;

                    if (pZone.ResultsParameterZone.IsVentilated)
                    {
                        fn_ZUL = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ZUL + theH_V1.H_V_z.fn_z_ZUL;
                        fn_ABL = pZone.P2Results.H_V_mech_nutz[a].fn_mech_ABL + theH_V1.H_V_z.fn_z_ABL;
                    }
                    else
                    {
                        fn_ZUL = theH_V1.H_V_z.fn_z_ZUL;
                        fn_ABL = theH_V1.H_V_z.fn_z_ABL;
                    }

                    Determine_n_win(pBuild, pZone, a, theH_V1, bIncludeNonOperatingTimes, fn_nutz, ft_nutz, ft_nutz_24, ft_v_h, fn_50, fe_wind, theH_V1.H_V_inf.ff_V_mech, fn_ZUL, fn_ABL);

                    theH_V1.AddUp();

                    if (pZone.bHasNonOperatingTimes)
                    {
                        theH_V1 = pZone.P2Results.Q_c_b_a.Q_b_mth[a].Q_b_we.H_V;

                        bIncludeNonOperatingTimes = ((pZone.ResultsParameterZone.IsVentilated) & (!pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes));

                        if (pZone.ResultsParameterZone.IsVentilated)
                        {
                            fn_ZUL = pZone.P2Results.H_V_mech_we[a].fn_mech_ZUL + theH_V1.H_V_z.fn_z_ZUL;
                            fn_ABL = pZone.P2Results.H_V_mech_we[a].fn_mech_ABL + theH_V1.H_V_z.fn_z_ABL;
                        }
                        else
                        {
                            fn_ZUL = theH_V1.H_V_z.fn_z_ZUL;
                            fn_ABL = theH_V1.H_V_z.fn_z_ABL;
                        }

                        Determine_n_win(pBuild, pZone, a, theH_V1, bIncludeNonOperatingTimes, 0f, ft_nutz, ft_nutz_24, ft_v_h, fn_50, fe_wind, theH_V1.H_V_inf.ff_V_mech, fn_ZUL, fn_ABL);

                        theH_V1.AddUp();
                    }
                }
            }
        }


        /// <summary>
        /// Sets the window air change rate fn_win and its W/K value on pH_V. With fans, it is the
        /// minimum plus the fan-adjusted increase over fan hours and, when fans run shorter than
        /// usage, the plain increase for the rest. Without fans, it is the minimum plus the plain
        /// increase over usage hours, less the neighbour supply rate, but not below the minimum.
        /// </summary>
        protected internal virtual void Determine_n_win(DIN18599Building pBuilding, P0Zone pZone, int pMonth, P2HeatTransferCoefficientVentilation pH_V, bool WithVentilation, float pn_nutz, float pt_nutz, float pt_nutz_24, float pt_V_mech, float pn_50, float pe_wind, float pf_V_mech, float pn_ZUL, float pn_ABL)
        {
            pH_V.H_V_win.fn_win_min = Determine_n_win_min(pBuilding, pZone);

            if (WithVentilation)
            {
                pH_V.H_V_win.fdelta_n_win_mech_0 = Determine_delta_n_mech_0(pn_nutz, pn_50, pe_wind, pf_V_mech);

                pH_V.H_V_win.fdelta_n_win_mech = Determine_delta_n_mech(pH_V.H_V_win.fdelta_n_win_mech_0, pn_ZUL, pn_ABL, pn_50, pe_wind);

                // Fans running at least as long as usage leave no hours for the plain increase.
                if (pt_V_mech < pt_nutz)
                {
                    pH_V.H_V_win.fdelta_n_win = Determine_delta_n_win(pn_nutz, pH_V);

                    // Example: minimum 0.1, plain increase 0.8, fan increase 0.2, 12 usage hours
                    // and 8 fan hours give 0.1 + 0.8 * 4/24 + 0.2 * 8/24 = 0.30 1/h.
                    pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * (pt_nutz - pt_V_mech) / 24f + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                }
                else
                {
                    pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                }
            }
            else
            {
                // Example: minimum 0.1, increase 0.9 and 12 usage hours give 0.1 + 0.9 * 0.5 =
                // 0.55 1/h.
                pH_V.H_V_win.fdelta_n_win = Determine_delta_n_win(pn_nutz, pH_V);
                pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * pt_nutz_24;
                // Example: a neighbour supply of 0.2 1/h removes 0.2 * 0.5 = 0.1, giving 0.45 1/h;
                // the result never drops below the minimum.
                if (pZone.ResultsParameterZone.fVdot_z_ZUL_tot > 0.1f && pZone.ResultsParameterZone.fV > 0.1f)
                {
                    pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win - (pZone.ResultsParameterZone.fVdot_z_ZUL_tot / pZone.ResultsParameterZone.fV) * pt_nutz_24;
                    if (pH_V.H_V_win.fn_win < pH_V.H_V_win.fn_win_min)
                    {
                        pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min;
                    }
                }
            }

            // The monthly field keeps the final rate.
            pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win;

            pH_V.H_V_win.fValue = pH_V.H_V_win.fn_win * pZone.ResultsParameterZone.fV * 0.34f;
        }


        /// <summary>
        /// Fixed minimum window rate of 0.1; overrides may vary it by zone.
        /// </summary>
        protected internal virtual float Determine_n_win_min(DIN18599Building pBuilding, P0Zone pZone)
        {
            return 0.1f;
        }


        /// <summary>
        /// Increase of window airing over the minimum, from the usage rate and the infiltration
        /// rate on pH_V, so infiltration must be set first. Below 1.2: n_nutz - (n_nutz - 0.2) *
        /// n_inf - 0.1; from 1.2: n_nutz - n_inf - 0.1; results not above the threshold give 0.
        /// Example: n_nutz 1.0 and n_inf 0.14 give 0.788.
        /// </summary>
        protected internal virtual float Determine_delta_n_win(float pn_nutz, P2HeatTransferCoefficientVentilation pH_V)
        {
            float fValue = 0f;

            float fTmp = pn_nutz - (pn_nutz - 0.2f) * pH_V.H_V_inf.fn_inf - 0.1f;

            if (pn_nutz < 1.2f)
            {
                if (fTmp > CONSTANT_CALCULATION_PRECISION)
                {
                    fValue = fTmp;
                }
            }

            fTmp = pn_nutz - pH_V.H_V_inf.fn_inf - 0.1f;

            if (pn_nutz >= 1.2f)
            {
                if (fTmp > CONSTANT_CALCULATION_PRECISION)
                {
                    fValue = fTmp;
                }
            }

            return fValue;
        }


        /// <summary>
        /// Same two formulas, with infiltration taken as n_50 * e_wind * (1 + ff_V_mech) instead of
        /// the stored rate. Example: n_nutz 2.0, n_50 2.0, e 0.07 and factor 0.5 give 2.0 - 0.21 -
        /// 0.1 = 1.69.
        /// </summary>
        protected internal float Determine_delta_n_mech_0(float pn_nutz, float pn_50, float pe_wind, float pf_V_mech)
        {
            float fValue = 0f;
            fValue = 0f;

            float fTmp = pn_nutz - (pn_nutz - 0.2f) * pn_50 * pe_wind * (1f + pf_V_mech) - 0.1f;

            if (pn_nutz < 1.2f)
            {
                if (fTmp > CONSTANT_CALCULATION_PRECISION)
                {
                    fValue = fTmp;
                }
            }

            fTmp = pn_nutz - pn_50 * pe_wind * (1f + pf_V_mech) - 0.1f;

            if (pn_nutz >= 1.2f)
            {
                if (fTmp > CONSTANT_CALCULATION_PRECISION)
                {
                    fValue = fTmp;
                }
            }

            return fValue;
        }


        /// <summary>
        /// Window increase while fans run, from the no-fan increase delta_0 and the supply and
        /// exhaust rates. If supply covers delta_0, windows open only for exhaust exceeding supply
        /// plus n_50 * e_wind; otherwise they make up delta_0 minus supply, or the exhaust excess
        /// when that is larger. Results below 0.01 become 0. Example: delta_0 1.0, supply 0.6,
        /// exhaust 0.7 and n_50 * e 0.14 give 0.4.
        /// </summary>
        protected internal float Determine_delta_n_mech(float pdelta_n_win_mech_0, float pn_ZUL, float pn_ABL, float pn_50, float pe_wind)
        {
            float fValue = 0f;

            if (pdelta_n_win_mech_0 <= pn_ZUL)
            {
                if (pn_ABL <= pn_ZUL + pn_50 * pe_wind)
                {
                    fValue = 0f;
                }
                else
                {
                    fValue = pn_ABL - pn_ZUL - pn_50 * pe_wind;
                }
            }
            else
            {
                if (pn_ABL <= pdelta_n_win_mech_0 + pn_50 * pe_wind)
                {
                    fValue = pdelta_n_win_mech_0 - pn_ZUL;
                }
                else
                {
                    fValue = pn_ABL - pn_ZUL - pn_50 * pe_wind;
                }
            }

            if (fValue < 0.01f)
            {
                fValue = 0f;
            }
            return fValue;
        }

    }
}
