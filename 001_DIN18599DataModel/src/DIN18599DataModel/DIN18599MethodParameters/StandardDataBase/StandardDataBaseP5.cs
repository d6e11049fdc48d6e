using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using Orientations = DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations;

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
            FillP5HeatPumps(db, pEdition);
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

            // The tables of the hourly collector method (the 2007 and 2025 editions): q_sol_s45, the mean irradiance
            // [W/m²] on a 45° south plane in the hours 4 to 21 (row = hour - 4, solar time) of each month's mean day;
            // f_HN_solar, the month's irradiance on the collector's plane per orientation class (north, north-east ...
            // north-west) and slope class (taken as 0, 30, 45, 60, 90°) over that on 45° south; thetaDiff_solar, the
            // collector's over the outdoor temperature per orientation class [K]. The tables are not at hand: the first
            // two stand in worked out from the reference climate (see BuildReferenceClimate), the last as a collector
            // at 40 °C over the monthly mean outdoor temperature, for every orientation.
            P10BoundaryConditions.P10ClimaticZone climate = BuildReferenceClimate();
            Orientations[] orientationClasses = { Orientations.North, Orientations.NorthEast, Orientations.East, Orientations.SouthEast,
                Orientations.South, Orientations.SouthWest, Orientations.West, Orientations.NorthWest };
            db.m_Part5_q_sol_s45 = new float[18][];
            for (int h = 0; h < 18; h++)
                db.m_Part5_q_sol_s45[h] = new float[12];
            for (int m = 0; m < 12; m++)
            {
                float[] hourly = new float[24];
                TiltedIrradiance(climate.Radiation[(int)Orientations.Horizontal][0][m], s_MidMonthDays[m], 45, 0, out float peak, hourly);
                for (int h = 0; h < 18; h++)
                    db.m_Part5_q_sol_s45[h][m] = (float)Math.Round(hourly[h + 4], 0);
            }
            db.m_Part5_thetaDiff_solar = new float[8][];
            db.m_Part5_f_HN_solar = new float[8][][];
            for (int c = 0; c < 8; c++)
            {
                db.m_Part5_thetaDiff_solar[c] = new float[12];
                db.m_Part5_f_HN_solar[c] = new float[5][];
                for (int i = 0; i < 5; i++)
                    db.m_Part5_f_HN_solar[c][i] = new float[12];
                for (int m = 0; m < 12; m++)
                {
                    db.m_Part5_thetaDiff_solar[c][m] = 40f - climate.OutsideTemperatures.fValues[m];
                    for (int i = 0; i < 5; i++)
                        db.m_Part5_f_HN_solar[c][i][m] = (float)Math.Round(climate.Radiation[(int)orientationClasses[c]][i][m] / climate.Radiation[(int)Orientations.South][2][m], 2);
                }
            }
        }

        /// <summary>
        /// Part 5, electric heat pumps (heating and DHW): the bins of the outside temperature, the
        /// temperature classes, the source temperatures, the standard heating outputs and COPs at
        /// 35 and 50 °C and the correction factors. The same values stand for every edition: the
        /// generation calculator that every kernel calls reads these tables alike. The gas-engine
        /// and absorption tables are not filled.
        /// </summary>
        private static void FillP5HeatPumps(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-5 T22, hours of the 1 K bins of the outside temperature per month (column
            // 12 the year). The table is not at hand: each month's hours are spread over the bins
            // -20 to 35 °C as a normal distribution (standard deviation 4.5 K) around the monthly
            // mean of the reference climate (DIN V 18599-10, Potsdam).
            float[] theta_e_m = BuildReferenceClimate().OutsideTemperatures.fValues;
            int[] days = { 31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31 };
            float[] bins = new float[56];
            float[][] hours = new float[bins.Length][];
            for (int i = 0; i < bins.Length; i++)
            {
                bins[i] = i - 20f;
                hours[i] = new float[13];
            }
            for (int m = 0; m < 12; m++)
            {
                double sum = 0;
                foreach (float t in bins)
                    sum += Math.Exp(-0.5 * Math.Pow((t - theta_e_m[m]) / 4.5, 2));
                for (int i = 0; i < bins.Length; i++)
                {
                    hours[i][m] = (float)(days[m] * 24 * Math.Exp(-0.5 * Math.Pow((bins[i] - theta_e_m[m]) / 4.5, 2)) / sum);
                    hours[i][12] += hours[i][m];
                }
            }
            db.m_Part5_theta_e_1k = bins;
            db.m_Part5_n_theta_1k = hours;

            // DIN V 18599-5 T35, five temperature classes (lower limit excluded, upper included)
            // with their operating points -15, -7, 2, 7 and 10 °C, the test points of the source
            // air; the top class reaches 20 °C, above any heating limit temperature. T36, hours
            // per class and month, summed from the bins above. The standard's classes are not at
            // hand: these stand in for them; check them against the standard.
            db.m_Part5_OperatingPointClass = new float[] { -15f, -7f, 2f, 7f, 10f };
            db.m_Part5_LowerClassLimit = new float[] { -30f, -10f, -3f, 4f, 8f };
            db.m_Part5_UpperClassLimit = new float[] { -10f, -3f, 4f, 8f, 20f };
            db.m_Part5_n_theta_Classes = new float[5][];
            for (int c = 0; c < 5; c++)
            {
                db.m_Part5_n_theta_Classes[c] = new float[12];
                for (int i = 0; i < bins.Length; i++)
                    if (bins[i] > db.m_Part5_LowerClassLimit[c] && bins[i] <= db.m_Part5_UpperClassLimit[c])
                        for (int m = 0; m < 12; m++)
                            db.m_Part5_n_theta_Classes[c][m] += hours[i][m];
            }

            // DIN V 18599-5, brine and ground water temperature over the outside temperature (ten
            // points, -20 to 25 °C), and T39 per month. Not at hand: brine 2 °C + 0.2 x the outside
            // temperature (0 °C at -10 °C), ground water 10 °C all year (the rating point W10);
            // the monthly brine of collectors and boreholes from the monthly means above.
            float[] brine = new float[20];
            for (int i = 0; i < 10; i++)
            {
                brine[2 * i] = 5f * i - 20f;
                brine[2 * i + 1] = 2f + 0.2f * brine[2 * i];
            }
            db.m_Part5_theta_Brine_OutsideAir = Points(brine);
            db.m_Part5_theta_GroundWater_OutsideAir = Points(-20f, 10f, -15f, 10f, -10f, 10f, -5f, 10f, 0f, 10f, 5f, 10f, 10f, 10f, 15f, 10f, 20f, 10f, 25f, 10f);
            db.m_Part5_theta_e_Monthly = (float[])theta_e_m.Clone();
            db.m_Part5_theta_Brine_Monthly = new float[12];
            for (int m = 0; m < 12; m++)
                db.m_Part5_theta_Brine_Monthly[m] = 2f + 0.2f * theta_e_m[m];
            db.m_Part5_theta_Brine_Downhole_Monthly = (float[])db.m_Part5_theta_Brine_Monthly.Clone();
            db.m_Part5_theta_GroundWater_Monthly = new float[] { 10f, 10f, 10f, 10f, 10f, 10f, 10f, 10f, 10f, 10f, 10f, 10f };

            // DIN V 18599-5 T41 (35 °C) and T42 (50 °C), standard heating output per source
            // temperature (air -15/-7/2/7/10 °C, brine -5/0/5 °C, water 10/15 °C) relative to the
            // nominal output (1 at A2, B0, W10 and 35 °C); T43 (35 °C) and T44 (50 °C), standard
            // COP for the age classes from 1995, 1979 to 1994, before 1979. The tables are not
            // at hand: the values stand in for them, typical of units from 1995 (90 % and 80 % of
            // the COP for the older classes); check them against the standard.
            s2xDPoint[] Cops(params float[] pXY)
            {
                s2xDPoint[] points = new s2xDPoint[pXY.Length / 2];
                for (int i = 0; i < points.Length; i++)
                    points[i] = new s2xDPoint(pXY[2 * i], new float[] { pXY[2 * i + 1], 0.9f * pXY[2 * i + 1], 0.8f * pXY[2 * i + 1] });
                return points;
            }
            db.m_Part5_Phi_g_i_AirToWater35 = Points(-15f, 0.65f, -7f, 0.8f, 2f, 1f, 7f, 1.15f, 10f, 1.25f);
            db.m_Part5_Phi_g_i_AirToWater50 = Points(-15f, 0.6f, -7f, 0.75f, 2f, 0.95f, 7f, 1.1f, 10f, 1.2f);
            db.m_Part5_Phi_g_i_BrineToWater35 = Points(-5f, 0.9f, 0f, 1f, 5f, 1.1f);
            db.m_Part5_Phi_g_i_BrineToWater50 = Points(-5f, 0.85f, 0f, 0.95f, 5f, 1.05f);
            db.m_Part5_Phi_g_i_WaterToWater35 = Points(10f, 1f, 15f, 1.1f);
            db.m_Part5_Phi_g_i_WaterToWater50 = Points(10f, 0.95f, 15f, 1.05f);
            db.m_Part5_COP_i_AirToWater35 = Cops(-15f, 2.3f, -7f, 2.8f, 2f, 3.4f, 7f, 4f, 10f, 4.3f);
            db.m_Part5_COP_i_AirToWater50 = Cops(-15f, 1.7f, -7f, 2.1f, 2f, 2.5f, 7f, 2.9f, 10f, 3.1f);
            db.m_Part5_COP_i_BrineToWater35 = Cops(-5f, 3.8f, 0f, 4.3f, 5f, 4.8f);
            db.m_Part5_COP_i_BrineToWater50 = Cops(-5f, 2.8f, 0f, 3.1f, 5f, 3.4f);
            db.m_Part5_COP_i_WaterToWater35 = Cops(10f, 5.2f, 15f, 5.8f);
            db.m_Part5_COP_i_WaterToWater50 = Cops(10f, 3.6f, 15f, 4f);

            // DIN V 18599-5 T37, correction of the COP for the spread of the heating circuit over
            // the spread at the test (outer points the test spread, inner the circuit's), and T67
            // and T68, part-load factor of radiators/fan coils over load and water content and of
            // light/heavy floor heating over load and pipe distance, in percent. Not at hand:
            // neutral values stand in (1 and 100 %), no correction.
            db.m_Part5_f_deltatheta = new s22DPoint[] { new s22DPoint(5f, Points(5f, 1f, 15f, 1f)), new s22DPoint(10f, Points(5f, 1f, 15f, 1f)) };
            s21DPoint[] full = Points(0f, 100f, 100f, 100f);
            db.m_Part5_f_pl_FanCoilRadiator = new s22DPoint[] { new s22DPoint(0f, full), new s22DPoint(50f, full) };
            s22DPoint[] floor = { new s22DPoint(10f, full), new s22DPoint(20f, full), new s22DPoint(30f, full) };
            db.m_Part5_f_pl_FloorHeating = new s22DPoint[][] { floor, floor };

            // DIN V 18599-5 T62 and T63, part-load factor f_Pint over the running time share FC [%] (10 points) of the
            // water heat distributions (radiators/fan coils, the same with storage, floor heating, direct evaporation)
            // and of the air/air units (compact, split, multisplit, VRF). Not at hand: 1 (no correction) stands in.
            s21DPoint[] neutral = Points(10f, 1f, 20f, 1f, 30f, 1f, 40f, 1f, 50f, 1f, 60f, 1f, 70f, 1f, 80f, 1f, 90f, 1f, 100f, 1f);
            db.m_Part5_f_pint_2018_Water = new s21DPoint[][] { neutral, neutral, neutral, neutral };
            db.m_Part5_f_pint_2018_Air = new s21DPoint[][] { neutral, neutral, neutral, neutral };

            // DIN V 18599-5:2025 annex C, the DIN EN 14825 data set of a heat pump on standard data, one per
            // HpHeatPumpType (its value the list index), read by the 2025 calculator: the points A to F (outside -7, 2,
            // 7, 12 °C, E the operating limit -10 °C, F the bivalent point -7 °C) of the 35 °C row (Points_nTn, sinks
            // 34/30/27/24/35/34 °C) and of the 55 °C row (Points_mTn, 52/42/36/30/55/52 °C), the output in % of the
            // rated output (the part loads of DIN EN 14825's average climate, 100 % at E), the COP, and the highest
            // flow temperature 55 °C. The annex is not at hand: COPs typical of current units stand in; the source is
            // the outside air for air, exhaust air 20 °C, brine 0 °C (also direct evaporation), water 10 °C.
            if (pEdition == StandardDataBaseEdition.DIN18599_2025 || pEdition == StandardDataBaseEdition.GModG2026)
            {
                float[] outside = { -7f, 2f, 7f, 12f, -10f, -7f }, sink35 = { 34f, 30f, 27f, 24f, 35f, 34f }, sink55 = { 52f, 42f, 36f, 30f, 55f, 52f };
                float[] load = { 88f, 54f, 35f, 15f, 100f, 88f };
                P58HeatGeneratorHeatPumpDataSet14825 Set(float pSource, float[] pCop35, float[] pCop55)
                {
                    P58HeatGeneratorHeatPumpDataSet14825 set = new P58HeatGeneratorHeatPumpDataSet14825();
                    set.Data14825.fTheta_VL_WTOL = 55f;
                    for (int i = 0; i < 6; i++)
                    {
                        string letter = ((char)('A' + i)).ToString();
                        float source = float.IsNaN(pSource) ? outside[i] : pSource;
                        set.Data14825.Points_nTn.Add(new P58HeatGeneratorHeatPumpDataPoint14825 { strPoint = letter, fTheta_source = source, fTheta_sink = sink35[i], fPhi_rel = load[i], fCOP = pCop35[i] });
                        set.Data14825.Points_mTn.Add(new P58HeatGeneratorHeatPumpDataPoint14825 { strPoint = letter, fTheta_source = source, fTheta_sink = sink55[i], fPhi_rel = load[i], fCOP = pCop55[i] });
                    }
                    return set;
                }
                P58HeatGeneratorHeatPumpDataSet14825 airSet = Set(float.NaN, new[] { 2.8f, 4.2f, 5.4f, 6.6f, 2.5f, 2.8f }, new[] { 2.0f, 3.0f, 3.9f, 4.9f, 1.8f, 2.0f });
                P58HeatGeneratorHeatPumpDataSet14825 brineSet = Set(0f, new[] { 4.5f, 5.0f, 5.4f, 5.8f, 4.4f, 4.5f }, new[] { 3.0f, 3.7f, 4.2f, 4.8f, 2.8f, 3.0f });
                P58HeatGeneratorHeatPumpDataSet14825 waterSet = Set(10f, new[] { 5.5f, 6.0f, 6.4f, 6.8f, 5.4f, 5.5f }, new[] { 3.6f, 4.4f, 5.0f, 5.6f, 3.4f, 3.6f });
                P58HeatGeneratorHeatPumpDataSet14825 exhaustSet = Set(20f, new[] { 4.0f, 4.4f, 4.8f, 5.2f, 3.9f, 4.0f }, new[] { 2.8f, 3.3f, 3.8f, 4.3f, 2.6f, 2.8f });
                // AirToWater, AirToAir, BrineToWater, WaterToWater, WaterToDX, BrineToDX, ExhaustToWater, DXToWater.
                db.m_Part5_TablesC_HeatpumpDefaults = new System.Collections.Generic.List<P58HeatGeneratorHeatPumpDataSet14825> { airSet, airSet, brineSet, waterSet, waterSet, brineSet, exhaustSet, brineSet };
            }
        }
    }
}
