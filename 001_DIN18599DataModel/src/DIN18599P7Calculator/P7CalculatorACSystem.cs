/*
 * Fills an air-conditioning unit's monthly operating data and auxiliary and final energy results.
 * The VL/RL temperatures and summed zone air flow come first. Heat recovery and the water
 * moistener then each take one of two routes: a pump-circuit calculation when pumps are listed, or
 * a table lookup scaled by monthly hours. Both pump routes overwrite the shared OperatingData
 * VL/RL temperatures before calling the circuit calculator. The table routes read fVdot_mech, so
 * SetAirVolumeFlow must run before them, and CalculateSteamMoistener needs fQ_m_ac.outg already
 * filled.
 */
using System;
using System.Linq;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;

namespace DIN18599P7Calculator
{
    internal class P7CalculatorACSystem
    {
        /// <summary>
        /// Supplies the method parameter lookups used by the heat recovery, moistener and steam
        /// calculations.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        private int[] d_mth = Utilities.GetDaysPerMonth();

        /// <summary>
        /// Built once in the constructor with the same interfaces, and reused for every pump this
        /// class calculates.
        /// </summary>
        private P7CalculatorCircuits m_CalculatorCircuits;

        public P7CalculatorACSystem(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            this.theAdditionalInterfaces = pAdditionalInterfaces;
            this.m_CalculatorCircuits = new P7CalculatorCircuits(pAdditionalInterfaces);
        }

        public void SetHeatCircuitTemperatures(P7ACSystemUnit pUnit)
        {
            // When the standard flag is set, the unit's own arrays are overwritten with 70 and 55
            // first. Otherwise the existing values are copied into the monthly data unchanged.
            for (short i = 0; i < 12; i++)
            {
                if (pUnit.btheta_h_ac_Standard)
                {
                    pUnit.ftheta_h_ac_VL[i] = 70;
                    pUnit.ftheta_h_ac_RL[i] = 55;
                }

                pUnit.OperatingData.Monthly[i].ftheta_h_ac_VL = pUnit.ftheta_h_ac_VL[i];
                pUnit.OperatingData.Monthly[i].ftheta_h_ac_RL = pUnit.ftheta_h_ac_RL[i];
            }
        }

        public void SetAirVolumeFlow(P7ACSystemUnit pUnit, DIN18599Building pBuilding)
        {
            float fVdotMech = 0;

            // Adds, per related zone, the larger of its ABL and ZUL flows. Zones without P3Results
            // add nothing. Example: zone A 1200/1000 gives 1200 and zone B 500/800 gives 800, a
            // total of 2000, stored for all 12 months.
            foreach (P0ZoneRelation zoneRelation in pUnit.OperatingData.ZoneRelationAir)
            {
                P0Zone zone = pBuilding.GetZone(zoneRelation.strZoneID);
                if (zone.P3Results != null)
                {
                    fVdotMech += (float)Math.Max(zone.P3Results.fVdot_ac_ABL, zone.P3Results.fVdot_ac_ZUL);
                }
            }

            for (short i = 0; i < 12; i++)
            {
                pUnit.OperatingData.Monthly[i].fVdot_mech = fVdotMech;
            }

            pUnit.OperatingData.fVdot_mech = fVdotMech;
        }

        public void CalculatePumpHeatRecovery(P7ACSystemUnit pUnit, DIN18599Building pBuilding)
        {
            // Without the integrated flag, no heat recovery auxiliary energy is written.
            if (pUnit.bIntegratedFluidCirculationSystem)
            {
                if (pUnit.HeatRecovery.Pumps.Count > 0)
                {
                    foreach (P7CircuitPumpComponent pump in pUnit.HeatRecovery.Pumps)
                    {
                        pump.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener;
                        // OperatingData is what CalculatePump receives, so its VL/RL must be set
                        // to this component's values before each call.
                        pUnit.OperatingData.ftheta_VL = pUnit.HeatRecovery.ftheta_VL;
                        pUnit.OperatingData.ftheta_RL = pUnit.HeatRecovery.ftheta_RL;
                        this.m_CalculatorCircuits.CalculatePump(pump, pUnit.OperatingData, pBuilding);

                        for (int i = 0; i < 12; i++)
                        {
                            // Accumulates with += across pumps and onto any earlier value, so a
                            // repeated call adds the pump energy again.
                            pUnit.HeatRecovery.ResultsEnergyHeat.fQ_x_aux[i] += pump.fQ_Z_d_aux[i];
                            pUnit.ResultsEnergy.Monthly[i].fQ_hr_f_aux += pump.fQ_Z_d_aux[i];
                        }
                    }
                }
                else
                {
                    // Table route: outdoor air takes the mechanical flow, and the result is
                    // assigned rather than summed. Example: P_el_av 400 and ft_WRG 300 give 400 *
                    // 300 / 1000 = 120.
                    pUnit.HeatRecovery.fVAussenluft = pUnit.OperatingData.fVdot_mech;
                    pUnit.HeatRecovery.fP_el_av = this.theAdditionalInterfaces.theP7MethodParameters.Get_P_el_av(pUnit.HeatRecovery.enumHeatRecovery, pUnit.HeatRecovery.fVAussenluft);

                    for (short i = 0; i < 12; i++)
                    {
                        pUnit.HeatRecovery.ResultsEnergyHeat.fQ_x_aux[i] = pUnit.HeatRecovery.fP_el_av * pUnit.OperatingData.Monthly[i].ft_WRG / 1000;
                        pUnit.ResultsEnergy.Monthly[i].fQ_hr_f_aux = pUnit.HeatRecovery.ResultsEnergyHeat.fQ_x_aux[i];
                    }
                }
            }
        }

        public void CalculatePumpWaterMoistener(P7ACSystemUnit pUnit, DIN18599Building pBuilding)
        {
            if (pUnit.WaterMoistener.Pumps.Count > 0)
            {
                foreach (P7CircuitPumpComponent pump in pUnit.WaterMoistener.Pumps)
                {
                    pump.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener;
                    pUnit.OperatingData.ftheta_VL = pUnit.WaterMoistener.ftheta_VL;
                    pUnit.OperatingData.ftheta_RL = pUnit.WaterMoistener.ftheta_RL;
                    this.m_CalculatorCircuits.CalculatePump(pump, pUnit.OperatingData, pBuilding);

                    for (int i = 0; i < 12; i++)
                    {
                        // Like heat recovery, sums over all pumps into both the component and the
                        // unit's monthly results.
                        pUnit.WaterMoistener.ResultsEnergyHeat.fQ_x_aux[i] += pump.fQ_Z_d_aux[i];
                        pUnit.ResultsEnergy.Monthly[i].fQ_m_ac_aux.mh_f_aux += pump.fQ_Z_d_aux[i];
                    }
                }
            }
            else
            {
                pUnit.WaterMoistener.fVAussenluft = pUnit.OperatingData.fVdot_mech;

                // A lookup result of -99 or below is replaced by 0, so an unmatched combination
                // yields zero energy instead of a negative value.
                float v = this.theAdditionalInterfaces.theP7MethodParameters.Get_P_el_mh(pUnit.WaterMoistener.enumTypeWaterMoistener, pUnit.WaterMoistener.enumTypeControl);
                if (v <= -99)
                {
                    pUnit.WaterMoistener.fP_el_mh = 0;
                }
                else
                {
                    pUnit.WaterMoistener.fP_el_mh = v;
                }

                v = this.theAdditionalInterfaces.theP7MethodParameters.Get_f_mh(pUnit.WaterMoistener.enumTypeWaterMoistener, pUnit.WaterMoistener.enumTypeControl, pUnit.WaterMoistener.enumSetpointMoisture);
                if (v <= -99)
                {
                    pUnit.WaterMoistener.ff_mh = 0;
                }
                else
                {
                    pUnit.WaterMoistener.ff_mh = v;
                }

                if (pUnit.WaterMoistener.fP_el_mh > -100 && pUnit.WaterMoistener.ff_mh > -100)
                {
                    for (short i = 0; i < 12; i++)
                    {
                        // Example: air 2000, P_el_mh 0.5, ff_mh 0.8 and ft_VB 250 give 2000 * 0.5
                        // * 0.8 * 250 / 1000 = 200.
                        pUnit.WaterMoistener.ResultsEnergyHeat.fQ_x_aux[i] = pUnit.WaterMoistener.fVAussenluft * pUnit.WaterMoistener.fP_el_mh * pUnit.WaterMoistener.ff_mh * pUnit.OperatingData.Monthly[i].ft_VB / 1000;
                        pUnit.ResultsEnergy.Monthly[i].fQ_m_ac_aux.mh_f_aux = pUnit.WaterMoistener.ResultsEnergyHeat.fQ_x_aux[i];
                    }
                }
            }
        }

        public void CalculateSteamMoistener(P7ACSystemUnit pUnit)
        {
            // The factor depends only on the steam generation type. Each month's final energy is
            // output times this factor, so outg 500 with factor 1.1 gives 550, replacing any
            // previous f.
            pUnit.SteamMoistener.ff_m_ac_f = this.theAdditionalInterfaces.theP7MethodParameters.Get_f_m_ac_f(pUnit.SteamMoistener.enumSteamGeneration);

            for (short i = 0; i < 12; i++)
            {
                pUnit.ResultsEnergy.Monthly[i].fQ_m_ac.f = pUnit.ResultsEnergy.Monthly[i].fQ_m_ac.outg * pUnit.SteamMoistener.ff_m_ac_f;
            }
        }
    }
}
