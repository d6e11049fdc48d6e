using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 3 (air handling units): supply air temperatures, design states of outdoor and
        /// extract air and the default systems of annex A. The tables of DIN V 18599-3 are not at
        /// hand; each value below is a marked stand-in worked out from the reference climate
        /// (monthly mean outdoor temperature, the hours of use 12 h by day 2 K warmer) and an
        /// extract air of 21 °C, the same for every edition. Check them against the standard.
        /// </summary>
        private static void FillP3(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            float[] outside12 = new float[12], outside24 = new float[12];
            P0GeneralModel.P0MonthlyValue outside = BuildReferenceClimate().OutsideTemperatures;
            for (int m = 0; m < 12; m++)
            {
                outside24[m] = outside[m];
                outside12[m] = outside[m] + 2f;
            }

            // DIN V 18599-3 table 3, monthly supply air temperature theta_V,mech [°C] of a unit
            // without heating and cooling, rows heat recovery rate 0, 0.45, 0.6 and 0.75, for 12
            // and 24 h a day. Not at hand: the outdoor air warmed by the recovery rate's share of
            // the difference to the extract air of 21 °C stands in.
            float[] recoveryRates = { 0f, 0.45f, 0.6f, 0.75f };
            db.m_Part3_theta_V_mech_m_NoHeatingCooling_12hd = SupplyAirTemperatures(outside12, recoveryRates, false);
            db.m_Part3_theta_V_mech_m_NoHeatingCooling_24hd = SupplyAirTemperatures(outside24, recoveryRates, false);
            // DIN V 18599-3 table 3, the same for a unit with a heating coil, rows supply air set
            // point 14, 16, 18, 20 and 22 °C. Not at hand: the set point, or the outdoor air where
            // it is warmer, stands in.
            float[] setPoints = { 14f, 16f, 18f, 20f, 22f };
            db.m_Part3_theta_V_mech_m_HeatingOnly_12hd = SupplyAirTemperatures(outside12, setPoints, true);
            db.m_Part3_theta_V_mech_m_HeatingOnly_24hd = SupplyAirTemperatures(outside24, setPoints, true);

            // DIN V 18599-3 tables A.13 and A.14, design states of the outdoor air and, by the
            // humidification requirement (none, with and without tolerance), of the extract air
            // (temperature [°C], water content [g/kg], enthalpy [kJ/kg]). Not at hand: the reference
            // climate's heating design temperature -12 °C at 1.2 g/kg and a summer state of 32 °C at
            // 12 g/kg; extract air 21 °C at 4, 6 and 7 g/kg in winter, 26 °C at 12, 11 and 10 g/kg
            // in summer; the enthalpies follow from temperature and water content.
            db.m_Part3_DesignValuesOutdoorAirACWinter = AirState(-12f, 1.2f);
            db.m_Part3_DesignValuesOutdoorAirACSummer = AirState(32f, 12f);
            db.m_Part3_DesignValuesExtractAirACWinter = new DesignDimensionValuesAC[] { AirState(21f, 4f), AirState(21f, 6f), AirState(21f, 7f) };
            db.m_Part3_DesignValuesExtractAirACSummer = new DesignDimensionValuesAC[] { AirState(26f, 12f), AirState(26f, 11f), AirState(26f, 10f) };

            // DIN V 18599-3 tables A.3 to A.5, default systems "v_{humidification requirement}_
            // {humidifier: evaporative, controlled evaporative, steam}_{recovery: none, without,
            // with moisture transfer}_{recovery rate row 0, 0.45, 0.6, 0.75}" (row 0 without
            // recovery type). Not at hand: the specific energies [Wh per m³/h and month, 12 h on
            // every day] stand in for air of 1.2 kg/m³ (0.34 Wh/(m³K)) brought from the outdoor air
            // after the recovery to the supply air temperature of 18 °C, with the slope per K of it
            // (limited so that 14 to 22 °C give no negative energy), the steam for humidifying the
            // outdoor air at 80 % relative humidity to 6 g/kg (with tolerance) or 7 g/kg (without;
            // 0.72 Wh/g), the relative running times as the share of the year's months in which the
            // coil, the recovery or the humidifier runs at 14 and 22 °C, and no indirect evaporative
            // cooling (factor 1, slopes 0).
            float[] steamSetPoints = { 0f, 6f, 7f };
            short nr = 0;
            for (short humidification = 0; humidification < 3; humidification++)
                for (short humidifier = 0; humidifier < (humidification == 0 ? 1 : 3); humidifier++)
                    for (short recovery = 0; recovery < 3; recovery++)
                        for (short row = (short)(recovery == 0 ? 0 : 1); row < (recovery == 0 ? 1 : 4); row++)
                            db.m_Part3_ACDefaultSystems.Add(DefaultSystem(++nr, humidification, humidifier, recovery, row, outside12,
                                recoveryRates[row], steamSetPoints[humidification]));
        }

        /// <summary>Supply air temperatures per row and month: a set point or the outdoor air after a recovery rate.</summary>
        private static float[][] SupplyAirTemperatures(float[] pOutside, float[] pRows, bool pSetPoints)
        {
            float[][] table = new float[pRows.Length][];
            for (int r = 0; r < pRows.Length; r++)
            {
                table[r] = new float[12];
                for (int m = 0; m < 12; m++)
                    table[r][m] = pSetPoints ? Math.Max(pRows[r], pOutside[m]) : AfterRecovery(pOutside[m], pRows[r]);
            }
            return table;
        }

        /// <summary>Outdoor air after a heat recovery with the extract air of 21 °C (stand-in).</summary>
        private static float AfterRecovery(float pOutside, float pRate)
        {
            return pOutside + pRate * Math.Max(0f, 21f - pOutside);
        }

        /// <summary>An air state from temperature [°C] and water content [g/kg]; enthalpy [kJ/kg].</summary>
        private static DesignDimensionValuesAC AirState(float ptheta, float px)
        {
            return new DesignDimensionValuesAC(ptheta, px, 1.006f * ptheta + 0.001f * px * (2501f + 1.86f * ptheta));
        }

        /// <summary>One default system of annex A from the stand-in model described in FillP3.</summary>
        private static P3ACDefaultConfiguration DefaultSystem(short pNr, short pHumidification, short pHumidifier, short pRecovery, short pRow,
            float[] pOutside, float pRate, float pSteamSetPoint)
        {
            P3ACDefaultConfiguration system = new P3ACDefaultConfiguration();
            system.strID = "v_" + pHumidification + "_" + pHumidifier + "_" + pRecovery + "_" + pRow;
            system.Nr = pNr;
            system.enumHumidificationRequirement = pHumidification;
            system.enumTypeHumidification = pHumidifier;
            system.enumTypeHeatRecovery = pRecovery;
            system.enumHeatRecoveryRate = pRow;
            system.ff_IEC_18 = 1f;
            int[] days = Utilities.GetDaysPerMonth();
            for (int m = 0; m < 12; m++)
            {
                float perK = 0.34f * 12f * days[m];
                float afterRecovery = AfterRecovery(pOutside[m], pRate);
                float heating = perK * Math.Max(0f, 18f - afterRecovery);
                float cooling = perK * Math.Max(0f, pOutside[m] - 18f);
                // outdoor water content at 80 % relative humidity (Magnus), steam 0.72 Wh/g
                double saturation = 611.2 * Math.Exp(17.62 * pOutside[m] / (243.12 + pOutside[m]));
                float x = 0.8f * (float)(622.0 * saturation / (101325.0 - saturation));
                P3ACSpecificEnergyCharacteristics month = system.MonthlyCharacteristics[m];
                month.sq_H_18C_12h = (short)Math.Round(heating);
                month.sg_H_o = (short)Math.Round(heating > 0f ? perK : 0f);
                month.sg_H_u = (short)Math.Round(Math.Min(month.sg_H_o, heating / 4f));
                month.sq_C_18C_12h = (short)Math.Round(cooling);
                month.sg_C_u = (short)Math.Round(cooling > 0f ? perK : 0f);
                month.sg_C_o = (short)Math.Round(Math.Min(perK, cooling / 4f));
                month.sq_St_18C_12h = (short)Math.Round(pHumidifier == 2 ? 1.2f * Math.Max(0f, pSteamSetPoint - x) * 0.72f * 12f * days[m] : 0f);

                float share = days[m] / 365f;
                if (afterRecovery < 14f) system.t_H_r_14C_12h += share;
                if (afterRecovery < 22f) system.t_H_r_22C_12h += share;
                if (pOutside[m] > 14f) system.t_C_r_14C_12h += share;
                if (pOutside[m] > 22f) system.t_C_r_22C_12h += share;
                if (pRate > 0f && pOutside[m] < 14f) system.t_Wrg_r_14C_12h += share;
                if (pRate > 0f && pOutside[m] < 22f) system.t_Wrg_r_22C_12h += share;
                if (x < pSteamSetPoint && pHumidifier == 2) { system.t_St_r_14C_12h += share; system.t_St_r_22C_12h += share; }
                if (x < pSteamSetPoint && pHumidifier < 2) { system.t_VB_r_14C_12h += share; system.t_VB_r_22C_12h += share; }
            }
            return system;
        }
    }
}
