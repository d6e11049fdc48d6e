/*
 * Runs the zone-level and unit-level steps of the air-handling calculation for a building by
 * passing each zone or AC unit to one of four helper objects and then gathering their results.
 * Zone steps, such as supply-air temperature and design-flow checks, pick a helper call from the
 * zone's IsVentilated and bIsNonResidentialZone flags. Unit steps walk pBuilding.UnitAC, choose
 * one fan-energy method per unit, and then compute net energies for that unit. The helpers are
 * created once per instance and reused on every call, so all results live in the building, zone
 * and unit result objects, not in this class. Calculate_MaximumPowerAC reads unit and zone supply
 * flows, so those must already be filled, and it adds onto the zone maxima it finds.
 */
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599P3Calculator
{
    /// <summary>
    /// Exposes the class and its public members to COM through an automatically generated dual
    /// interface, so changing a public signature also changes the COM-visible layout.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P3Calculator : IDIN18599P3Calculator
    {
        internal P3CalculatorTemperature m_P3CalcTemperature;
        /// <summary>
        /// Public, so callers can reach the consistency checker directly;
        /// CheckDesignAirVolumeFlowsForVVS also goes through this instance.
        /// </summary>
        public P3CheckConsistency P3Consistency;
        internal P3CalculatorNetEnergies m_P3NetEnergies;
        private P3CalculatorMaxPower m_P3MaxPower;
        /// <summary>
        /// The only helper built inline; unlike the other three, it takes no pAdditionalInterfaces.
        /// </summary>
        internal P3CalculatorFinalEnergyAirTransportation m_P3AirTransportation = new P3CalculatorFinalEnergyAirTransportation();

        /// <summary>
        ///  Konstruktor
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        public P3Calculator(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            // All four helpers built here share the same pAdditionalInterfaces instance.
            this.m_P3CalcTemperature = new P3CalculatorTemperature(pAdditionalInterfaces);
            this.m_P3NetEnergies = new P3CalculatorNetEnergies(pAdditionalInterfaces);
            this.m_P3MaxPower = new P3CalculatorMaxPower(pAdditionalInterfaces);
            this.P3Consistency = new P3CheckConsistency(pAdditionalInterfaces);
        }

        /// <summary>
        /// Unventilated zones are skipped entirely. Non-residential zones need one combined helper
        /// call. Residential zones get the maximum-power step first and then the monthly step, and
        /// pForEnEV is passed to both.
        /// </summary>
        protected internal void Calculate_SupplyAirTemperature_MaxPowerAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, bool pForEnEV)
        {
            if (pZone.ResultsParameterZone.IsVentilated == false) { return; }

            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                m_P3CalcTemperature.Calculate_SupplyAirTemperature_MaxPowerAndGetParameters(pBuilding, pZone);
            }
            else
            {
                m_P3CalcTemperature.Calculate_SupplyAirTemperatureResidential_MaxPower(pBuilding, pZone, pForEnEV);
                m_P3CalcTemperature.Calculate_SupplyAirTemperatureResidential_Monthly(pBuilding, pZone, pForEnEV);
            }
        }

        /// <summary>
        /// Only ventilated non-residential zones do any work here. Residential and unventilated
        /// zones return unchanged, and pForEnEV is not passed on.
        /// </summary>
        protected internal void Calculate_SupplyAirTemperature_MonthlyJustForSimplfiedHeatRecovery(DIN18599Building pBuilding, P0Zone pZone, bool pForEnEV)
        {
            if (pZone.ResultsParameterZone.IsVentilated == false) { return; }
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                m_P3CalcTemperature.Calculate_SupplyAirTemperature_MonthlyJustForSimplfiedHeatRecovery(pBuilding, pZone);
            }
        }

        /// <summary>
        /// Picks one fan-energy method per AC unit, runs the net-energy demand for that same unit,
        /// and then sums part nutz and part we into unit totals. Constant-flow, part-load and
        /// time/usage units are recalculated only when pFirstRun is true. Units flagged
        /// bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow are recalculated on every call.
        /// </summary>
        protected internal virtual void Calculate_V_mech_m_FinalEnergyAirTransport_and_NetEnergiesAC(DIN18599Building pBuilding, bool pFirstRun)
        {
            //Endenergie Luftförderung der raumlufttechnischen Anlage
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in pBuilding.UnitAC.Values)
            {
                // Constant-flow units leave the loop here on every run. On later runs their stored
                // results are only collected again below.
                if (unit.bHasConstantVolumeFlow == true)
                {
                    if (pFirstRun == true)
                    {
                        m_P3AirTransportation.Calculate_FinalEnergy_AirTransport_KVS(pBuilding, unit);
                        m_P3NetEnergies.Calculate_NetEnergyDemandAC(pBuilding, unit);
                    }
                    continue;
                }

                // ggf. Sonderfall ganzer Kühlfall per VVS und Endenergie
                if (unit.P3ResultsForUnit.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow == true)
                {
                    m_P3AirTransportation.Calculate_FinalEnergy_AirTransport_VVS_ForEntireCooling(pBuilding, unit);
                    m_P3NetEnergies.Calculate_NetEnergyDemandAC(pBuilding, unit);
                    continue;
                }

                // Only the first run gets past this point, so units without the full-cooling flag
                // keep their first-run results in later runs.
                if (pFirstRun == false) { continue; }

                // If there is any part-load case, the unit uses the part-load method instead of
                // the time/usage-controlled one.
                if (unit.P3ResultsForUnit.PartLoadCases.Count > 0)
                {
                    m_P3AirTransportation.Calculate_FinalEnergy_AirTransport_PartLoad(pBuilding, unit);
                    m_P3NetEnergies.Calculate_NetEnergyDemandAC(pBuilding, unit);
                    continue;
                }

                m_P3AirTransportation.Calculate_FinalEnergy_AirTransport_VVS_TimeOrUsageControlled(pBuilding, unit);
                m_P3NetEnergies.Calculate_NetEnergyDemandAC(pBuilding, unit);
            }

            // Sammeln
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in pBuilding.UnitAC.Values)
            {
                // Collection runs for every unit on every call, whichever branch above was taken
                // or skipped. Each monthly unit value is the plain sum of the ResultsAC_nutz and
                // ResultsAC_we entries, e.g. 120 + 30 = 150 for fQ_V_h_b.
                for (int month = 0; month < 12; month++) // monatsweise
                {
                    unit.P3ResultsForUnit.fQ_V_h_b[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_h_b + unit.P3ResultsForUnit.ResultsAC_we[month].fQ_V_h_b;
                    unit.P3ResultsForUnit.fQ_V_c_b[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_c_b + unit.P3ResultsForUnit.ResultsAC_we[month].fQ_V_c_b;
                    unit.P3ResultsForUnit.fQ_V_St_b[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].fQ_V_St_b + unit.P3ResultsForUnit.ResultsAC_we[month].fQ_V_St_b;

                    unit.P3ResultsForUnit.ft_H[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].ft_H + unit.P3ResultsForUnit.ResultsAC_we[month].ft_H;
                    unit.P3ResultsForUnit.ft_C[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].ft_C + unit.P3ResultsForUnit.ResultsAC_we[month].ft_C;
                    unit.P3ResultsForUnit.ft_St[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].ft_St + unit.P3ResultsForUnit.ResultsAC_we[month].ft_St;
                    unit.P3ResultsForUnit.ft_WRG[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].ft_WRG + unit.P3ResultsForUnit.ResultsAC_we[month].ft_WRG;
                    unit.P3ResultsForUnit.ft_VB[month] = unit.P3ResultsForUnit.ResultsAC_nutz[month].ft_VB + unit.P3ResultsForUnit.ResultsAC_we[month].ft_VB;
                }
                // AddUp is called only after all twelve months have been written.
                unit.P3ResultsForUnit.fQ_V_h_b.AddUp();
                unit.P3ResultsForUnit.fQ_V_c_b.AddUp();
                unit.P3ResultsForUnit.fQ_V_St_b.AddUp();

                unit.P3ResultsForUnit.ft_H.AddUp();
                unit.P3ResultsForUnit.ft_C.AddUp();
                unit.P3ResultsForUnit.ft_St.AddUp();
                unit.P3ResultsForUnit.ft_WRG.AddUp();
                unit.P3ResultsForUnit.ft_VB.AddUp();
            }

        }


        /// <summary>
        /// Berechnung der maximalen Leistung der RLT-Anlagen
        /// 
        /// P6 Errata wird berücksichtigt
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal void Calculate_MaximumPowerAC(DIN18599Building pBuilding)
        {
            float fSum_fVdot_ac_ZUL;

            // Every unit's maximum powers are computed first, because the zone loop below reads
            // them.
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in pBuilding.UnitAC.Values)
            {
                m_P3MaxPower.Calculate_MaximumPowerAC(pBuilding, unit);
            }

            fSum_fVdot_ac_ZUL = 0.0f;
            // Addition für die einzelnen Zonen kommt vom Luftvolumenstrom
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                // Only ventilated non-residential zones take a share of unit power.
                if (!(zone.ResultsParameterZone.bIsNonResidentialZone == true && zone.ResultsParameterZone.IsVentilated == true))
                    continue;

                // Among those, only zones heated or cooled by an AC system take a share.
                if (!(zone.ResultsParameterZone.IsHeatedByACSystem == true || zone.ResultsParameterZone.IsCooledByACSystem == true))
                    continue;

                foreach (DIN18599DataModel.P0GeneralModel.P0ZoneHVAC Relation in zone.ResultsParameterZone.ConnectedSystemsAC)
                {
                    // Holds a per-relation ratio that is reset for each relation: the zone supply
                    // flow divided by the unit supply flow. It stays 0 when the unit flow is not
                    // positive, so that relation adds nothing.
                    fSum_fVdot_ac_ZUL = 0.0f;
                    if ((Relation.Unit as DIN18599DataModel.P7Cooling.P7ACSystemUnit).P3ResultsForUnit.fVdot_ac_ZUL > 0.0f)
                    {
                        fSum_fVdot_ac_ZUL = zone.P3Results.fVdot_ac_ZUL / (Relation.Unit as DIN18599DataModel.P7Cooling.P7ACSystemUnit).P3ResultsForUnit.fVdot_ac_ZUL;
                    }

                    // Each relation adds unit maximum × ContributionTotal × ratio onto what the
                    // zone already holds. For example, unit fQdot_h_ac_max 40, ContributionTotal
                    // 1, and a zone flow of 1200 out of a unit flow of 4800 give 40 × 1 × 0.25 =
                    // 10. Relation.Unit must be a P7ACSystemUnit, because the as-casts give null
                    // otherwise.
                    zone.P3Results.fQdot_h_ac_max += (Relation.Unit as DIN18599DataModel.P7Cooling.P7ACSystemUnit).P3ResultsForUnit.fQdot_h_ac_max * Relation.ContributionTotal*fSum_fVdot_ac_ZUL;
                    zone.P3Results.fQdot_c_ac_max += (Relation.Unit as DIN18599DataModel.P7Cooling.P7ACSystemUnit).P3ResultsForUnit.fQdot_c_ac_max * Relation.ContributionTotal*fSum_fVdot_ac_ZUL;
                    zone.P3Results.fQdot_St_ac_max += (Relation.Unit as DIN18599DataModel.P7Cooling.P7ACSystemUnit).P3ResultsForUnit.fQdot_St_ac_max * Relation.ContributionTotal*fSum_fVdot_ac_ZUL;
                }
            }
        }

        /// <summary>
        /// Hands each ventilated zone and its P3Results to P3Consistency; unventilated zones are
        /// skipped.
        /// </summary>
        protected internal void CheckDesignAirVolumeFlowsForVVS(DIN18599Building pBuilding)
        {
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.ResultsParameterZone.IsVentilated == false) { continue; }
                P3Consistency.CheckDesignAirVolumeFlowsForVVS(pBuilding, zone, zone.P3Results);
            }
        }
    }
}
