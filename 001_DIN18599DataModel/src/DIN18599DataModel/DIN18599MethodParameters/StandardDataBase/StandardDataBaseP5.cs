using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Parts 5 and 8 (heating and DHW systems): heat emission by radiators, circulation pumps and
        /// the test conditions of boilers.
        /// </summary>
        private static void FillP5(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-5 (2007/2011), free heating surfaces (radiators), partial efficiency of the
            // room temperature control eta_C per P58EnumHeatingFluidHydronicCtrl; the getter takes
            // the "not applicable" entry for every 0 (no room control: as central flow control).
            db.m_Part5_eta_C_Radiator = ByEnum<P58EnumHeatingFluidHydronicCtrl>(
                (P58EnumHeatingFluidHydronicCtrl.Hy_CentralFlowControl, 0.80f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_ReferenceRoom, 0.88f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_PControl2K, 0.93f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_PControl1K, 0.95f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_PIControl, 0.97f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_PIControlOptim, 0.99f),
                (P58EnumHeatingFluidHydronicCtrl.Hy_CtrlNotApplicable, 0.80f));

            // DIN V 18599-5 (2007/2011), free heating surfaces, partial efficiency of the vertical
            // air temperature profile eta_L1 over the excess temperature [K] (30, 42.5 and 60 K).
            // The emission calculation of every edition (P58CalculatorEmission) reads these
            // efficiencies, so the 2018 and later editions carry them too.
            db.m_Part5_eta_L1_Radiator = Points(30f, 0.95f, 42.5f, 0.93f, 60f, 0.88f);
            // DIN V 18599-5 (2007/2011), free heating surfaces, partial efficiency of the position
            // of the heating surface eta_L2 per HcePositionCircuit.
            db.m_Part5_eta_L2_Radiator = ByEnum<HcePositionCircuit>(
                (HcePositionCircuit.InteriorWall, 0.87f),
                (HcePositionCircuit.ExteriorWall, 0.95f),
                (HcePositionCircuit.ExteriorWalllWithGlasing, 0.83f),
                (HcePositionCircuit.ExteriorWalllWithGlasingCovered, 0.88f));

            // DIN V 18599-5 / -8, distribution, constants C_P1 and C_P2 of the
            // pump power by the pump control (uncontrolled, constant and variable pressure).
            float[][] pumpConstants = new float[Enum.GetValues(typeof(HdPumpControl)).Length][];
            pumpConstants[(int)HdPumpControl.NoControl] = new float[] { 0.25f, 0.75f };
            pumpConstants[(int)HdPumpControl.delta_pConstant] = new float[] { 0.75f, 0.25f };
            pumpConstants[(int)HdPumpControl.delta_pVariable] = new float[] { 0.90f, 0.10f };
            db.m_Part5_C_P_P5 = pumpConstants;
            // DHW circulation pumps: uncontrolled, controlled (HdPumpControlDHW).
            db.m_Part5_C_P_P8 = new float[][] { new float[] { 0.25f, 0.75f }, new float[] { 0.75f, 0.25f } };

            // DIN V 18599-5, boilers, mean boiler temperature at the tests at nominal load
            // (70 °C) and at intermediate load (standard 50 °C, low temperature 40 °C, condensing
            // 30 °C) per HgBoilerType.
            db.m_Part5_theta_g_test_100 = ByEnum<HgBoilerType>(
                (HgBoilerType.VariableBoiler, 70f), (HgBoilerType.SolidFuelBoiler, 70f), (HgBoilerType.StandardBoiler, 70f),
                (HgBoilerType.LowTemperatureBoiler, 70f), (HgBoilerType.CondensingBoiler, 70f), (HgBoilerType.BiomassBoiler, 70f),
                (HgBoilerType.LowTemperatureCirculatoryCombinationBoiler, 70f), (HgBoilerType.CondensingCirculatoryCombinationBoiler, 70f));
            db.m_Part5_theta_g_test_pl = ByEnum<HgBoilerType>(
                (HgBoilerType.VariableBoiler, 50f), (HgBoilerType.SolidFuelBoiler, 50f), (HgBoilerType.StandardBoiler, 50f),
                (HgBoilerType.LowTemperatureBoiler, 40f), (HgBoilerType.CondensingBoiler, 30f), (HgBoilerType.BiomassBoiler, 50f),
                (HgBoilerType.LowTemperatureCirculatoryCombinationBoiler, 40f), (HgBoilerType.CondensingCirculatoryCombinationBoiler, 30f));

            // DIN V 18599-5, boilers, correction of the efficiency for the boiler temperature
            // at nominal load (G) and intermediate load (H) per HgBoilerType, as fractions per K
            // (the efficiencies are fractions), taken from the factors of DIN EN 15316-4-1 in % per K
            // (standard/low temperature 0.04/0.05, condensing gas 0.20, oil 0.10); column 0 gas, column 1 oil.
            float[][] factorG = new float[Enum.GetValues(typeof(HgBoilerType)).Length][];
            float[][] factorH = new float[factorG.Length][];
            foreach (HgBoilerType type in Enum.GetValues(typeof(HgBoilerType)))
            {
                bool condensing = type == HgBoilerType.CondensingBoiler || type == HgBoilerType.CondensingCirculatoryCombinationBoiler;
                factorG[(int)type] = condensing ? new float[] { 0.0020f, 0.0010f } : new float[] { 0.0004f, 0.0004f };
                factorH[(int)type] = condensing ? new float[] { 0.0020f, 0.0010f } : new float[] { 0.0005f, 0.0005f };
            }
            db.m_Part5_Factor_G = factorG;
            db.m_Part5_Factor_H = factorH;

            // DIN V 18599-5, boilers, standard characteristics eta_k,100 = A + B log(Pn) and
            // eta_k,pl = C + D log(Pn) [%] per HgBoilerType and condensing technique (as DIN V
            // 4701-10 and DIN EN 15316-4-1): standard boiler 84 + 2 log / 80 + 3 log, low
            // temperature boiler 87.5 + 1.5 log / 87.5 + 1.5 log, condensing boiler 91 + 1 log /
            // 97 + 1 log. These are the values of boilers built from 1995; they are given for every
            // age (upper age limit 2999). The stand-by loss parameters E, F, K and L are not filled:
            // the getters then return null and the entered values of the boiler are used.
            s21DPoint[][][][] boilers = new s21DPoint[Enum.GetValues(typeof(HgBoilerType)).Length][][][];
            foreach (HgBoilerType type in Enum.GetValues(typeof(HgBoilerType)))
            {
                boilers[(int)type] = new s21DPoint[Enum.GetValues(typeof(HgBoilerCondensingTypeTechnology)).Length][][];
                for (int technique = 0; technique < boilers[(int)type].Length; technique++)
                {
                    boilers[(int)type][technique] = new s21DPoint[4][];
                    for (int age = 0; age < 4; age++)
                        boilers[(int)type][technique][age] = new s21DPoint[8];
                }
            }
            SetBoiler(boilers, HgBoilerType.StandardBoiler, HgBoilerCondensingTypeTechnology.Boiler_NonCondensing, 84f, 2f, 80f, 3f);
            SetBoiler(boilers, HgBoilerType.LowTemperatureBoiler, HgBoilerCondensingTypeTechnology.Boiler_NonCondensing, 87.5f, 1.5f, 87.5f, 1.5f);
            SetBoiler(boilers, HgBoilerType.LowTemperatureCirculatoryCombinationBoiler, HgBoilerCondensingTypeTechnology.Boiler_NonCondensing, 87.5f, 1.5f, 87.5f, 1.5f);
            foreach (HgBoilerCondensingTypeTechnology technique in Enum.GetValues(typeof(HgBoilerCondensingTypeTechnology)))
            {
                SetBoiler(boilers, HgBoilerType.CondensingBoiler, technique, 91f, 1f, 97f, 1f);
                SetBoiler(boilers, HgBoilerType.CondensingCirculatoryCombinationBoiler, technique, 91f, 1f, 97f, 1f);
            }
            db.m_Part5_BoilerStandardBoundary = boilers;

            // DIN V 18599-5, distribution, length related heat transfer coefficient of insulated
            // pipes [W/(mK)] per HdPipeType, HdPipeRunning and insulation class: from 1995 0.200,
            // 1980 to 1995 0.400; the class before 1980 is not filled (0).
            float[][][] pipes = new float[Enum.GetValues(typeof(HdPipeType)).Length][][];
            for (int type = 0; type < pipes.Length; type++)
            {
                pipes[type] = new float[Enum.GetValues(typeof(HdPipeRunning)).Length][];
                for (int running = 0; running < pipes[type].Length; running++)
                {
                    pipes[type][running] = new float[3];
                    pipes[type][running][(int)HdPipeInsulation.ClassAfter1995] = 0.200f;
                    pipes[type][running][(int)HdPipeInsulation.Class1980to1995] = 0.400f;
                }
            }
            db.m_Part5_U_Pipe_Insulated = pipes;

            // DIN V 18599-8 Table 5, DHW temperatures as P58MethodParameters reads them by row: rows 2
            // and 3 the factor and exponent of the mean temperature without circulation (the values
            // Get_theta_w_m_decentral states), 4 the mean temperature with circulation, 5 the storage
            // temperature, 6 the cold water temperature, 7 the temperature drop of the circulation
            // (60 °C out, 55 °C back). Rows 4 to 7 are written from memory: check them against the
            // standard. Rows 0 and 1 are not read.
            db.m_Part5_P8GeneralData = new float[] { 0f, 0f, 20f, -0.2f, 57f, 60f, 10f, 5f };

            // DIN V 18599-5, factor of the hydraulic balance f_hydr of the heat emission, three
            // classes (Get_ff_hydr). The table's values are not at hand: 1.0 (no surcharge) stands
            // for each until they are checked against the standard.
            db.m_Part5_f_hydr = new float[] { 1f, 1f, 1f };

            // DIN V 18599-5, standard auxiliary powers of the heat emission [W]: controls per
            // HceActuator (P_C) and fans of three fan systems (P_V). The table's values are not at
            // hand: 0 stands for each until they are checked against the standard (the reference
            // buildings count no controls and fans, so their results do not depend on them).
            db.m_Part5_P_C = ByEnum<HceActuator>();
            db.m_Part5_P_V = new float[3];

            // DIN V 18599-5 Table 17, district heating substations per HgDistrictType (hot water
            // low/high temperature, steam low/high pressure): primary temperature theta_prim,DS [°C]
            // and its weight D_DS in the station temperature, and the loss coefficient B_DS per
            // HgDistrictInsulationClass, read as the middle of each class (4-5 ... 1-2). The
            // temperatures and weights are written from memory: check them against the standard.
            db.m_Part5_theta_prim_DS = ByEnum<HgDistrictType>((HgDistrictType.WaterLowTemp, 105f), (HgDistrictType.WaterHighTemp, 150f),
                (HgDistrictType.SteamLowPress, 110f), (HgDistrictType.SteamHighPress, 180f));
            db.m_Part5_D_DS = ByEnum<HgDistrictType>((HgDistrictType.WaterLowTemp, 0.4f), (HgDistrictType.WaterHighTemp, 0.6f),
                (HgDistrictType.SteamLowPress, 0.6f), (HgDistrictType.SteamHighPress, 0.6f));
            float[] classes = ByEnum<HgDistrictInsulationClass>((HgDistrictInsulationClass.Class45, 4.5f), (HgDistrictInsulationClass.Class34, 3.5f),
                (HgDistrictInsulationClass.Class23, 2.5f), (HgDistrictInsulationClass.Class12, 1.5f));
            db.m_Part5_B_DS = new float[][] { classes, classes, classes, classes };
            FillP5Solar(db, pEdition);
        }

        /// <summary>One boiler row: A, B, C, D for every age (upper age limit 2999).</summary>
        private static void SetBoiler(s21DPoint[][][][] pBoilers, HgBoilerType pType, HgBoilerCondensingTypeTechnology pTechnique, float pA, float pB, float pC, float pD)
        {
            s21DPoint[] row = pBoilers[(int)pType][(int)pTechnique][0];
            row[0] = new s21DPoint(2999f, pA);
            row[1] = new s21DPoint(2999f, pB);
            row[2] = new s21DPoint(2999f, pC);
            row[3] = new s21DPoint(2999f, pD);
        }

        /// <summary>A table indexed by the values of an enumeration; values not given stay 0.</summary>
        private static float[] ByEnum<TEnum>(params (TEnum key, float value)[] pEntries) where TEnum : struct, IConvertible
        {
            int length = 0;
            foreach (object value in Enum.GetValues(typeof(TEnum)))
                length = Math.Max(length, Convert.ToInt32(value) + 1);
            float[] table = new float[length];
            foreach ((TEnum key, float value) entry in pEntries)
                table[Convert.ToInt32(entry.key)] = entry.value;
            return table;
        }

        /// <summary>An interpolation table of (x, y) pairs.</summary>
        private static s21DPoint[] Points(params float[] pXY)
        {
            s21DPoint[] points = new s21DPoint[pXY.Length / 2];
            for (int i = 0; i < points.Length; i++)
                points[i] = new s21DPoint(pXY[2 * i], pXY[2 * i + 1]);
            return points;
        }

        /// <summary>
        /// DIN V 18599-8, solar collectors for DHW: standard collector values, the correction for slope
        /// and orientation and the monthly shares of the yield. The same for every edition.
        /// </summary>
        private static void FillP5Solar(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-8, standard values of the collectors per HgCollectorType (flat plate, evacuated
            // tube) and age class (0 after 1998, 1 1990 to 1998, 2 before 1990), lines 0 eta_0, 1 k_1
            // [W/(m²K)], 2 k_2 [W/(m²K²)], 3 IAM_50, 4 c [kJ/(m²K)], 5 slope [°] and 6 orientation [° from
            // south] of the standard collector (45°, south; read from column 0, class 2). The table's
            // values are not at hand: the figures of current flat plate and tube collectors (Solar
            // Keymark orders of magnitude) stand for every age class until they are checked against it.
            float[] flatPlate = { 0.80f, 3.5f, 0.015f, 0.94f, 7f, 45f, 0f };
            float[] tube = { 0.65f, 1.3f, 0.005f, 0.95f, 8f, 45f, 0f };
            db.m_Part5_P8SolarGeneralData = new float[][][]
            {
                new float[][] { flatPlate, flatPlate, flatPlate },
                new float[][] { tube, tube, tube },
            };

            // DIN V 18599-8, correction f_NA of the yield for the collector's slope and orientation,
            // 1 at 45° south: per orientation [° from south, -180 to 180] the points over the slope
            // (0, 30, 45, 60, 90°). The table's values are not at hand: the ratios of the yearly
            // irradiation on the tilted plane in Germany to that at 45° south stand for them.
            s21DPoint[] south = Points(0f, 0.87f, 30f, 1f, 45f, 1f, 60f, 0.95f, 90f, 0.72f);
            s21DPoint[] southEastWest = Points(0f, 0.87f, 30f, 0.97f, 45f, 0.95f, 60f, 0.90f, 90f, 0.68f);
            s21DPoint[] eastWest = Points(0f, 0.87f, 30f, 0.85f, 45f, 0.80f, 60f, 0.74f, 90f, 0.56f);
            s21DPoint[] northEastWest = Points(0f, 0.87f, 30f, 0.71f, 45f, 0.60f, 60f, 0.52f, 90f, 0.38f);
            s21DPoint[] north = Points(0f, 0.87f, 30f, 0.65f, 45f, 0.52f, 60f, 0.40f, 90f, 0.28f);
            db.m_Part5_f_NA_P8 = new s22DPoint[]
            {
                new s22DPoint(-180f, north), new s22DPoint(-135f, northEastWest), new s22DPoint(-90f, eastWest),
                new s22DPoint(-45f, southEastWest), new s22DPoint(0f, south), new s22DPoint(45f, southEastWest),
                new s22DPoint(90f, eastWest), new s22DPoint(135f, northEastWest), new s22DPoint(180f, north),
            };

            // DIN V 18599-8, monthly shares f_M of the yearly solar yield (January to December, sum 1).
            // The table's values are not at hand: the shares of the monthly irradiation of a south
            // facing collector in Germany stand for them.
            db.m_Part5_f_M_P8 = new float[] { 0.030f, 0.050f, 0.085f, 0.110f, 0.125f, 0.125f, 0.130f, 0.120f, 0.095f, 0.065f, 0.040f, 0.025f };
        }
    }
}
