using System;
using System.Collections;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Operating data of DIN V 18599-5 and -8 (5.5 Betriebsdaten): collects the configuration of
    /// the generation units, takes the monthly demand, heating times and temperatures of the
    /// zones (or supplied units) into the emission components, sums them up to the circuits and
    /// units, and forms the load degrees of storage and generation. The temperature level of the
    /// heating circuit (CalcMediumTemperature) and the configuration of a unit
    /// (GetConfigurationUnit) depend on the edition of the standard and are written by the
    /// edition calculators (CalculatorOperating_DIN_V_18599_5_2007_12 and the later ones).
    /// </summary>
    internal abstract class P58CalculatorOperatingData
    {
        #region Attribute/Eigenschaften
        internal AdditionalInterfaces theAdditionalInterfaces;
        #endregion

        #region Konstruktoren/Destruktor
        protected internal P58CalculatorOperatingData(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }
        #endregion

        #region Methoden der Ausgaben

        /// <summary>
        /// 6 Berechnung des Temperaturniveaus: monthly flow, return and mean temperature of the
        /// heating circuit from the load degree.
        /// </summary>
        protected internal abstract void CalcMediumTemperature(P5OperatingData op, P58HeatGeneratorComponent pGen = null);

        /// <summary>
        /// 5.2 Betreiberkonfiguration: the kinds of generators of a heating unit.
        /// </summary>
        protected internal abstract P5OperatingConfiguration GetConfigurationUnit(P5HeatGenerationUnit pUnit, DIN18599Building pBuilding);

        /// <summary>
        /// Sets the configuration of every heating unit from its generators, and tells each heating
        /// unit whether it supplies ventilation or AC units and whether a DHW unit is heated by it.
        /// Runs after ResetData, before the circuits are calculated.
        /// </summary>
        protected internal virtual void CollectSystemConfiguration(DIN18599Building pBuilding)
        {
            foreach (P5HeatGenerationUnit oUnit in pBuilding.UnitHeating.Values)
            {
                oUnit.OperatingData.Configuration = GetConfigurationUnit(oUnit, pBuilding);

                // A unit that also serves heat water circuits for AC or ventilation units supplies
                // those units; the temperature level then follows their heating coils.
                foreach (P0CircuitHVAC oCircuit in pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuits(oUnit.strObjectID))
                {
                    if (oCircuit is P5HeatWaterForACCircuit)
                        oUnit.OperatingData.Configuration.bACUnitSupply = true;
                    if (oCircuit is P5HeatWaterForChillerCircuit)
                        oUnit.OperatingData.Configuration.bChillerUnitSupply = true;
                    if (oCircuit is P5HeatWaterForRVCircuit)
                    {
                        oUnit.OperatingData.RVConfiguration.bRVUnitSupply = true;
                        P0CircuitRelation oRelation = new P0CircuitRelation();
                        oRelation.strCircuitID = oCircuit.strObjectID;
                        oRelation.fContribution = 1.0f;
                        oUnit.OperatingData.CircuitRelationHeatWaterForRV.Add(oRelation);
                    }
                }

                foreach (P8DHWGenerationUnit oUnitDHW in pBuilding.UnitDHW.Values)
                {
                    if (oUnitDHW.OperatingData.strLinkingHeatUnitID == oUnit.strObjectID)
                    {
                        oUnit.OperatingData.Configuration.bCombinedHeatingDHW = true;
                        // The zones supplied by the DHW unit's circuits take their share of the heat for DHW.
                        foreach (P8DHWCircuit oCircuitDHW in pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsDHW(oUnitDHW.strObjectID))
                            foreach (P8DHWEmissionComponent oEmissionDHW in oCircuitDHW.Emissions)
                                if (pBuilding.GetZone(oEmissionDHW.strIDLink) != null)
                                    oUnit.OperatingData.ZoneRelationHeatForDHW.Add(new P0ZoneRelation(oEmissionDHW.strIDLink,
                                        oEmissionDHW.fContribution * P58Calculator.GetContribution(pBuilding, oUnitDHW.strObjectID, oCircuitDHW.strObjectID)));
                    }
                }
            }

            // The ventilation units' relations to their heat air circuits; the zones heated by those
            // are added with the emissions.
            foreach (P6RVSystemUnit oUnitRV in pBuilding.UnitRV.Values)
            {
                foreach (P6HeatAirCircuit oCircuit in pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatAirRV(oUnitRV.strObjectID))
                {
                    P0CircuitRelation oRelation = new P0CircuitRelation();
                    oRelation.strCircuitID = oCircuit.strObjectID;
                    oRelation.fContribution = P58Calculator.GetContribution(pBuilding, oUnitRV.strObjectID, oCircuit.strObjectID);
                    oUnitRV.OperatingData.CircuitRelationHeatAirRV.Add(oRelation);
                }
            }
        }

        /// <summary>
        /// Operating data of a heating emission component from what it supplies. A zone gives its
        /// monthly heating demand, heating hours and days, set-point and maximum heating load; an
        /// AC unit the heat of its heating coil; a ventilation unit the heat of its heater. Each
        /// value is taken with the share fContribution of the emission. The design temperatures
        /// are those of the circuit.
        /// </summary>
        protected internal virtual void CalcOperatingData(P5HeatEmissionComponent pEmission, P5Circuit pCircuit, DIN18599Building pBuilding)
        {
            P5OperatingData op = pEmission.OperatingData;
            float fShare = pEmission.fContribution;

            op.Configuration.ftheta_VA = pCircuit.ftheta_VA;
            op.Configuration.ftheta_RA = pCircuit.ftheta_RA;

            P0Zone oZone = pBuilding.GetZone(pEmission.strIDLink);
            if (oZone != null)
            {
                op.ftheta_i_h_soll = oZone.ResultsParameterZone.ftheta_i_h_setpoint;
                op.fA_NGF = oZone.ResultsParameterZone.fA_NGF * fShare;
                op.fd_nutz_a = oZone.ResultsParameterZone.fd_nutz_a;
                op.fQdot_x_max = oZone.P2Results.Qdot_h_max.fQdot_h_max * fShare;
                op.fh_R = oZone.Geometry.fh_G;
                P0ZoneRelation oRelation = new P0ZoneRelation(oZone.strObjectID, fShare);
                for (short i = 0; i < 12; i++)
                {
                    float fQ = oZone.P2Results.Q_h_b_a.Q_b_mth[i].fValue * fShare;
                    float ft = oZone.P2Results.Q_h_b_a.t_x[i];
                    oRelation.fEnergyUse_h[i] = fQ;
                    op.Monthly[i].fQ_h_b = fQ;
                    op.Monthly[i].fQ_x_b = fQ;
                    op.Monthly[i].ft_x = ft;
                    op.Monthly[i].ft_h_rL = ft;
                    // Heating days of the month: the heating hours as whole days of 24 h.
                    op.Monthly[i].fd_h_rB = ft / 24.0f;
                    // Heating hours per heating day, which the boiler losses and the multi-generator demand read.
                    op.Monthly[i].ft_h_rL_d = op.Monthly[i].fd_h_rB > 0f ? ft / op.Monthly[i].fd_h_rB : 0f;
                    op.Monthly[i].ftheta_i = oZone.ResultsParameterZone.ftheta_i_h_setpoint;
                    op.Monthly[i].ftheta_e = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[i];
                }
                if (pCircuit.enCircuitType == P0Enums.CircuitType.HeatAirRV)
                {
                    // A heat air circuit heats the zone for the ventilation units it belongs to.
                    op.ZoneRelationHeatAirRV.Add(oRelation);
                    // Its ducts, fans and controls run with the zone's ventilation: days and daily hours, the
                    // zone's volume and supply air change (the domain's share, as the units take it), the supply
                    // air temperature of part 2 and the room's as extract air temperature.
                    P6RVDomain oDomain = oZone.ZoneVentilation.GetDomainForMechanicalVentilationForResidentialZone(((P6HeatAirEmissionComponent)pEmission).strLinkedRVDomain);
                    op.fV = oZone.ResultsParameterZone.fV * fShare;
                    op.ft_rv_mech_day = oZone.ResultsParameterZone.ft_v_op_d;
                    for (short i = 0; i < 12; i++)
                    {
                        op.Monthly[i].ft_rv_mech_mth = oZone.ResultsParameterZone.d_nutz[i];
                        op.Monthly[i].fn_mech_mean = oZone.P2Results.H_V_mech_nutz[i].fn_mech_ZUL * (oDomain != null ? oDomain.ResultsParameterRVDomain.ff_rv_part_n_mech_ZUL : 1.0f);
                        op.RVConfiguration.ftheta_L_m_Zuluft[i] = oZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.H_V.ftheta_V_mech;
                        op.RVConfiguration.ftheta_L_m_Abluft[i] = op.Monthly[i].ftheta_i;
                    }
                    foreach (P6RVSystemUnit oUnitRV in pBuilding.UnitCircuitInterrelation.GetAllRelatedRVUnits(pCircuit.strObjectID))
                        oUnitRV.OperatingData.ZoneRelationHeatAirRV.Add(CopyZoneRelation(oRelation, P58Calculator.GetContribution(pBuilding, oUnitRV.strObjectID, pCircuit.strObjectID)));
                }
                else
                    op.ZoneRelationHeatWater.Add(oRelation);
            }
            else if (pBuilding.GetUnitAC(pEmission.strIDLink) != null)
            {
                P7ACSystemUnit oUnitAC = pBuilding.GetUnitAC(pEmission.strIDLink);
                for (short i = 0; i < 12; i++)
                {
                    float fQ = oUnitAC.ResultsEnergy.Monthly[i].fQ_vh.fValue * fShare;
                    op.Monthly[i].fQ_h_ac_b = fQ;
                    op.Monthly[i].fQ_x_b = fQ;
                    op.Monthly[i].ft_x_ACUnitSupply = oUnitAC.OperatingData.Monthly[i].ft_h_ac_op;
                    op.Monthly[i].ft_x = oUnitAC.OperatingData.Monthly[i].ft_h_ac_op;
                }
                op.fA_NGF_ac = oUnitAC.OperatingData.fA_NGF * fShare;
                // The zones of the AC unit, with their heating demand of the air (P7 ZoneRelationAir).
                foreach (P0ZoneRelation oZoneAir in oUnitAC.OperatingData.ZoneRelationAir)
                {
                    P0ZoneRelation oRelation = new P0ZoneRelation(oZoneAir.strZoneID, oZoneAir.fContribution * fShare);
                    for (short i = 0; i < 12; i++)
                        oRelation.fEnergyUse_h_ac[i] = oZoneAir.fEnergyUse_h[i] * fShare;
                    op.ZoneRelationHeatWaterAC.Add(oRelation);
                }
            }
            else if (pBuilding.GetUnitRV(pEmission.strIDLink) != null)
            {
                P6RVSystemUnit oUnitRV = pBuilding.GetUnitRV(pEmission.strIDLink);
                for (short i = 0; i < 12; i++)
                {
                    float fQ = oUnitRV.OperatingData.Monthly[i].fQ_rv_outg * fShare;
                    op.Monthly[i].fQ_rv_b = fQ;
                    op.Monthly[i].fQ_x_b = fQ;
                    op.Monthly[i].ft_x = oUnitRV.OperatingData.Monthly[i].ft_rv_mech_mth;
                }
                op.fA_NGF_rv = oUnitRV.OperatingData.fA_NGF * fShare;
                op.enRVSystem = oUnitRV.OperatingData.enRVSystem;
                op.bHeatRecovery = oUnitRV.OperatingData.bHeatRecovery;
                foreach (P0ZoneRelation oZoneRV in oUnitRV.OperatingData.ZoneRelationHeatAirRV)
                    op.ZoneRelationHeatWaterRV.Add(CopyZoneRelation(oZoneRV, fShare));
            }

            // Load degree of the emission: demand over maximum load times heating hours.
            for (short i = 0; i < 12; i++)
                op.Monthly[i].fbeta_h = CalcLoadDegree(op, i, op.Monthly[i].fQ_x_b);
            op.AddUpMonth();
        }

        /// <summary>
        /// Operating data of a residential ventilation unit from the zones its heat air circuits
        /// ventilate: the monthly supply and extract air flows of each zone (air change of part 2
        /// times the zone volume) with the share of the domain the emission links (no domain: the
        /// whole zone), of the emission and of the unit in the circuit; the zones' days and daily
        /// hours of ventilation, the largest; the system kind of the domain; the ventilated area,
        /// by which P1 shares the unit's energy out to the zones; the age of the unit.
        /// </summary>
        protected internal virtual void CalcOperatingData(P6RVSystemUnit pUnit, DIN18599Building pBuilding)
        {
            P5OperatingData op = pUnit.OperatingData;
            op.RVConfiguration.sSystemAge = pUnit.sSystemAge;
            // P1 takes the domains' share of a zone that has domains; a zone without one is ventilated whole.
            op.f_rv_part = 1.0f;
            foreach (P6HeatAirCircuit oCircuit in pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatAirRV(pUnit.strObjectID))
            {
                foreach (P6HeatAirEmissionComponent oEmission in oCircuit.Emissions)
                {
                    P0Zone oZone = pBuilding.GetZone(oEmission.strIDLink);
                    if (oZone == null)
                        continue;
                    float fShare = oEmission.fContribution * P58Calculator.GetContribution(pBuilding, pUnit.strObjectID, oCircuit.strObjectID);
                    float fShareZUL = fShare, fShareABL = fShare, fA = oZone.ResultsParameterZone.fA_NGF;
                    P6RVDomain oDomain = oZone.ZoneVentilation.GetDomainForMechanicalVentilationForResidentialZone(oEmission.strLinkedRVDomain);
                    if (oDomain != null)
                    {
                        fShareZUL *= oDomain.ResultsParameterRVDomain.ff_rv_part_n_mech_ZUL;
                        fShareABL *= oDomain.ResultsParameterRVDomain.ff_rv_part_n_mech_ABL;
                        fA = oDomain.ResultsParameterRVDomain.fA;
                        op.enRVSystem = oDomain.enRVSystem;
                    }
                    op.fA_NGF_rv += fA * fShare;
                    op.ft_rv_mech_day = Math.Max(op.ft_rv_mech_day, oZone.ResultsParameterZone.ft_v_op_d);
                    float fV = oZone.ResultsParameterZone.fV;
                    for (short i = 0; i < 12; i++)
                    {
                        op.Monthly[i].fVdot_mech_mth += oZone.P2Results.H_V_mech_nutz[i].fn_mech_ZUL * fV * fShareZUL;
                        op.Monthly[i].fVdot_mech_ABL_mth += oZone.P2Results.H_V_mech_nutz[i].fn_mech_ABL * fV * fShareABL;
                        op.Monthly[i].ft_rv_mech_mth = Math.Max(op.Monthly[i].ft_rv_mech_mth, oZone.ResultsParameterZone.d_nutz[i]);
                    }
                }
            }
        }

        /// <summary>
        /// Load degree of an emission or heating circuit in the month: the heat pQ it carries over its
        /// maximum load times its heating hours, limited to 1. Example: 1000 kWh with 10 kW over 200 h gives 0.5.
        /// </summary>
        protected internal float CalcLoadDegree(P5OperatingData op, short pMonth, float pQ)
        {
            float fDenominator = op.fQdot_x_max * op.Monthly[pMonth].ft_x;
            return (fDenominator > 0) ? Math.Min(1.0f, pQ / fDenominator) : 0.0f;
        }

        /// <summary>
        /// Operating data of a DHW emission component from the zone it supplies: monthly DHW
        /// demand, days of use, daily demand and daily hours of use, each with the share
        /// fContribution. The zone is recorded as supplied by the emission, with its monthly demand.
        /// </summary>
        protected internal virtual void CalcOperatingData(P8DHWEmissionComponent pEmission, DIN18599Building pBuilding)
        {
            P8OperatingData op = pEmission.OperatingData;
            P0Zone oZone = pBuilding.GetZone(pEmission.strIDLink);
            if (oZone == null)
                return;

            float fShare = pEmission.fContribution;
            P0ZoneRelation oRelation = new P0ZoneRelation(oZone.strObjectID, fShare);
            op.ZoneRelationDHW.Add(oRelation);
            op.ftheta_i_h_soll = oZone.ResultsParameterZone.ftheta_i_h_setpoint;
            op.fA_NGF = oZone.ResultsParameterZone.fA_NGF * fShare;
            op.ft_nutz_d = oZone.ResultsParameterZone.ft_nutz_d;
            op.fQ_w_b_d = oZone.ResultsParameterZone.fQ_w_b_d * fShare;
            op.fd_op_a = oZone.ResultsParameterZone.fd_nutz_a;
            for (short i = 0; i < 12; i++)
            {
                op.Monthly[i].fQ_w_b = oZone.ResultsParameterZone.fQ_w_b[i] * fShare;
                oRelation.fEnergyUse_h[i] = op.Monthly[i].fQ_w_b;
                op.Monthly[i].fd_nutz = oZone.ResultsParameterZone.d_nutz[i];
                op.Monthly[i].ft_x = oZone.ResultsParameterZone.d_nutz[i] * oZone.ResultsParameterZone.ft_nutz_d;
            }
            op.AddUpMonth();
        }

        /// <summary>
        /// Adds the operating data of an emission or circuit (pSource) with the weight pWeight to
        /// the operating data of its circuit or unit (pTarget): demands, outputs, areas and air
        /// volumes are summed, the mean air change weighted by the volumes; set-point, times, air
        /// temperatures and maximum load are taken as their largest values. Example:
        /// two emissions with 300 and 200 kWh of demand in January give 500 kWh for the circuit.
        /// </summary>
        protected internal virtual void CalcOperatingData(P5OperatingData pTarget, P5OperatingData pSource, float pWeight)
        {
            pTarget.fA_NGF += pSource.fA_NGF * pWeight;
            pTarget.fA_NGF_ac += pSource.fA_NGF_ac * pWeight;
            pTarget.fA_NGF_rv += pSource.fA_NGF_rv * pWeight;
            pTarget.fA_NGF_r += pSource.fA_NGF_r * pWeight;
            pTarget.fQdot_x_max += pSource.fQdot_x_max * pWeight;
            pTarget.ftheta_i_h_soll = Math.Max(pTarget.ftheta_i_h_soll, pSource.ftheta_i_h_soll);
            pTarget.fd_nutz_a = Math.Max(pTarget.fd_nutz_a, pSource.fd_nutz_a);
            pTarget.fh_R = Math.Max(pTarget.fh_R, pSource.fh_R);
            pTarget.fn = Math.Max(pTarget.fn, pSource.fn);
            pTarget.ft_rv_mech_day = Math.Max(pTarget.ft_rv_mech_day, pSource.ft_rv_mech_day);
            float fV = pTarget.fV + pSource.fV * pWeight;
            for (short i = 0; i < 12; i++)
            {
                P5OperatingDataMonth oTarget = pTarget.Monthly[i];
                P5OperatingDataMonth oSource = pSource.Monthly[i];
                if (fV > 0)
                    oTarget.fn_mech_mean = (oTarget.fn_mech_mean * pTarget.fV + oSource.fn_mech_mean * pSource.fV * pWeight) / fV;
                oTarget.ft_rv_mech_mth = Math.Max(oTarget.ft_rv_mech_mth, oSource.ft_rv_mech_mth);
                pTarget.RVConfiguration.ftheta_L_m_Zuluft[i] = Math.Max(pTarget.RVConfiguration.ftheta_L_m_Zuluft[i], pSource.RVConfiguration.ftheta_L_m_Zuluft[i]);
                pTarget.RVConfiguration.ftheta_L_m_Abluft[i] = Math.Max(pTarget.RVConfiguration.ftheta_L_m_Abluft[i], pSource.RVConfiguration.ftheta_L_m_Abluft[i]);
                oTarget.fQ_x_b += oSource.fQ_x_b * pWeight;
                oTarget.fQ_h_b += oSource.fQ_h_b * pWeight;
                oTarget.fQ_h_ac_b += oSource.fQ_h_ac_b * pWeight;
                oTarget.fQ_h_r_b += oSource.fQ_h_r_b * pWeight;
                oTarget.fQ_rv_b += oSource.fQ_rv_b * pWeight;
                oTarget.fQ_x_outg += oSource.fQ_x_outg * pWeight;
                oTarget.fQ_rv_outg += oSource.fQ_rv_outg * pWeight;
                oTarget.ft_x = Math.Max(oTarget.ft_x, oSource.ft_x);
                oTarget.ft_x_ACUnitSupply = Math.Max(oTarget.ft_x_ACUnitSupply, oSource.ft_x_ACUnitSupply);
                oTarget.ft_x_ColdUnitSupply = Math.Max(oTarget.ft_x_ColdUnitSupply, oSource.ft_x_ColdUnitSupply);
                oTarget.ft_h_rL = Math.Max(oTarget.ft_h_rL, oSource.ft_h_rL);
                oTarget.fd_h_rB = Math.Max(oTarget.fd_h_rB, oSource.fd_h_rB);
                oTarget.ft_h_rL_d = Math.Max(oTarget.ft_h_rL_d, oSource.ft_h_rL_d);
                oTarget.ftheta_i = Math.Max(oTarget.ftheta_i, oSource.ftheta_i);
                oTarget.ftheta_e = oSource.ftheta_e;
            }
            pTarget.fV = fV;
            AddZoneRelations(pTarget.ZoneRelationHeatWater, pSource.ZoneRelationHeatWater, pWeight);
            AddZoneRelations(pTarget.ZoneRelationHeatWaterAC, pSource.ZoneRelationHeatWaterAC, pWeight);
            AddZoneRelations(pTarget.ZoneRelationHeatWaterChiller, pSource.ZoneRelationHeatWaterChiller, pWeight);
            AddZoneRelations(pTarget.ZoneRelationHeatWaterRV, pSource.ZoneRelationHeatWaterRV, pWeight);
            AddZoneRelations(pTarget.ZoneRelationHeatAirRV, pSource.ZoneRelationHeatAirRV, pWeight);
            pTarget.AddUpMonth();
        }

        private void AddZoneRelations(ArrayList pTarget, ArrayList pSource, float pWeight)
        {
            foreach (P0ZoneRelation oRelation in pSource)
                pTarget.Add(CopyZoneRelation(oRelation, pWeight));
        }

        /// <summary>
        /// A zone relation passed on to a circuit or unit: contribution and energies with the weight.
        /// </summary>
        private P0ZoneRelation CopyZoneRelation(P0ZoneRelation pSource, float pWeight)
        {
            P0ZoneRelation oCopy = new P0ZoneRelation(pSource.strZoneID, pSource.fContribution * pWeight);
            for (short i = 0; i < 12; i++)
            {
                oCopy.fEnergyUse_h[i] = pSource.fEnergyUse_h[i] * pWeight;
                oCopy.fEnergyUse_h_ac[i] = pSource.fEnergyUse_h_ac[i] * pWeight;
            }
            return oCopy;
        }

        /// <summary>
        /// DHW counterpart: demands and outputs are summed with the weight; the zones supplied are
        /// passed on with their demands; daily hours and days are taken as their largest values.
        /// </summary>
        protected internal virtual void CalcOperatingData(P8OperatingData pTarget, P8OperatingData pSource, float pWeight)
        {
            AddZoneRelations(pTarget.ZoneRelationDHW, pSource.ZoneRelationDHW, pWeight);
            pTarget.fA_NGF += pSource.fA_NGF * pWeight;
            pTarget.fQ_w_b_d += pSource.fQ_w_b_d * pWeight;
            pTarget.ftheta_i_h_soll = Math.Max(pTarget.ftheta_i_h_soll, pSource.ftheta_i_h_soll);
            pTarget.ft_nutz_d = Math.Max(pTarget.ft_nutz_d, pSource.ft_nutz_d);
            pTarget.fd_op_a = Math.Max(pTarget.fd_op_a, pSource.fd_op_a);
            for (short i = 0; i < 12; i++)
            {
                pTarget.Monthly[i].fQ_w_b += pSource.Monthly[i].fQ_w_b * pWeight;
                pTarget.Monthly[i].fQ_w_outg += pSource.Monthly[i].fQ_w_outg * pWeight;
                pTarget.Monthly[i].fd_nutz = Math.Max(pTarget.Monthly[i].fd_nutz, pSource.Monthly[i].fd_nutz);
                pTarget.Monthly[i].ft_x = Math.Max(pTarget.Monthly[i].ft_x, pSource.Monthly[i].ft_x);
            }
            pTarget.AddUpMonth();
        }

        /// <summary>
        /// Load degree of the storage (DIN V 18599-5, 5.4): the heat the unit has to deliver in the
        /// month over the design output running for the heating hours of the month, limited to 1.
        /// Example: 1000 kWh with 10 kW over 200 h gives 0.5.
        /// </summary>
        protected internal virtual void CalcLoadDegreeStorage(P5OperatingData op, P5ResultsEnergyHeat pResults)
        {
            for (short i = 0; i < 12; i++)
            {
                float fDenominator = op.fQdot_N * op.Monthly[i].ft_x;
                op.Monthly[i].fbeta_h = (fDenominator > 0) ? Math.Min(1.0f, op.Monthly[i].fQ_x_outg / fDenominator) : 0.0f;
            }
        }

        /// <summary>
        /// Load degree of the generation (DIN V 18599-5, 5.4) from the heat the generators have to
        /// deliver after storage and distribution losses. With pPTimesRho (heat pumps, CHP, solar
        /// or stoves in the unit) the whole month is the running time, because such generators
        /// run before the others; otherwise the heating hours of the month. The load degree of
        /// months without running time is 0.
        /// </summary>
        protected internal virtual void CalcLoadDegreeGeneration(P5OperatingData op, P5ResultsEnergyHeat pResults, bool pPTimesRho)
        {
            for (short i = 0; i < 12; i++)
            {
                float ft = pPTimesRho ? 24.0f * DateTime.DaysInMonth(2001, i + 1) : op.Monthly[i].ft_x;
                float fDenominator = op.fQdot_N * ft;
                op.Monthly[i].fbeta_h = (fDenominator > 0) ? Math.Min(1.0f, op.Monthly[i].fQ_x_outg / fDenominator) : 0.0f;
            }
            op.AddUpMonth();
        }

        /// <summary>
        /// Return temperature of a heating circuit connected to a DHW station in the month: the
        /// station cools the flow by the design spread of the circuit (fdeltatheta_HK), but not below the set-point
        /// temperature. Example: flow 60 °C with a spread of 15 K gives 45 °C.
        /// </summary>
        protected internal float CalcDeltaThetaRL(P5OperatingData op, short pMonth)
        {
            return Math.Max(op.ftheta_i_h_soll, op.Monthly[pMonth].ftheta_VL - op.fdeltatheta_HK);
        }

        #endregion
    }
}
