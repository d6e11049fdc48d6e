using System;
using System.Collections;
using System.Linq;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P58HeatingDHWSystems
{
    /// <summary>
    /// Implementatin of DIN 18599-5 Method Parameters
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58MethodParameters : IP58MethodParameters
    {
        private DataTablesAndStructures m_Data;

        public P58MethodParameters() : base()
        {
        }

        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            this.m_Data = pData;
        }

        #region Parameters for Energetic Calculations - Table 18 DIN 18599-5

        #region Getters

        public float[] P5Table18_f_M_P5
        {
            get { return m_Data.m_Part5_f_M_P5; }
            set { m_Data.m_Part5_f_M_P5 = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 18 DIN 18599-8

        #region Getters

        public float[] P8Table10_f_M_P8
        {
            get { return m_Data.m_Part5_f_M_P8; }
            set { m_Data.m_Part5_f_M_P8 = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 19 DIN 18599-5

        #region Getters

        public s22DPoint[] P5Table19_f_NA_P5
        {
            get { return m_Data.m_Part5_f_NA_P5; }
            set { m_Data.m_Part5_f_NA_P5 = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 20 DIN 18599-5

        #region Getters

        public s22DPoint[] P5Table20_f_slr
        {
            get { return m_Data.m_Part5_f_slr; }
            set { m_Data.m_Part5_f_slr = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 24 DIN 18599-5

        #region Getters

        public float[] P5Table24_theta_e_1k
        {
            get { return m_Data.m_Part5_theta_e_1k; }
            set { m_Data.m_Part5_theta_e_1k = value; }
        }

        [ComVisible(false)]
        public float[][] P5Table24_n_theta_1k
        {
            get { return m_Data.m_Part5_n_theta_1k; }
            set { m_Data.m_Part5_n_theta_1k = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 25 (P8 Table 13) DIN 18599-5

        #region Getters

        public float[] P5Table25_P8Table13_OperatingPointClass
        {
            get { return m_Data.m_Part5_OperatingPointClass; }
            set { m_Data.m_Part5_OperatingPointClass = value; }
        }

        public float[] P5Table25_P8Table13_LowerClassLimit
        {
            get { return m_Data.m_Part5_LowerClassLimit; }
            set { m_Data.m_Part5_LowerClassLimit = value; }
        }

        public float[] P5Table25_P8Table13_UpperClassLimit
        {
            get { return m_Data.m_Part5_UpperClassLimit; }
            set { m_Data.m_Part5_UpperClassLimit = value; }
        }

        [ComVisible(false)]
        public float[][] P5Table25_P8Table13_n_theta_Classes
        {
            get { return m_Data.m_Part5_n_theta_Classes; }
            set { m_Data.m_Part5_n_theta_Classes = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 26 (P8 Table 14) DIN 18599-5

        #region Getters

        public s21DPoint[] P5Table26_P8Table14_theta_Brine_OutsideAir
        {
            get { return m_Data.m_Part5_theta_Brine_OutsideAir; }
            set { m_Data.m_Part5_theta_Brine_OutsideAir = value; }
        }

        public s21DPoint[] P5Table26_P8Table14_theta_GroundWater_OutsideAir
        {
            get { return m_Data.m_Part5_theta_GroundWater_OutsideAir; }
            set { m_Data.m_Part5_theta_GroundWater_OutsideAir = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 27 (P8 Table 15) DIN 18599-5

        #region Getters

        public float[] P5Table27_P8Table15_theta_e_Monthly
        {
            get { return m_Data.m_Part5_theta_e_Monthly; }
            set { m_Data.m_Part5_theta_e_Monthly = value; }
        }

        public float[] P5Table27_P8Table15_theta_Brine_Monthly
        {
            get { return m_Data.m_Part5_theta_Brine_Monthly; }
            set { m_Data.m_Part5_theta_Brine_Monthly = value; }
        }

        public float[] P5Table27_P8Table15_theta_Brine_Downhole_Monthly
        {
            get { return m_Data.m_Part5_theta_Brine_Downhole_Monthly; }
            set { m_Data.m_Part5_theta_Brine_Downhole_Monthly = value; }
        }

        public float[] P5Table27_P8Table15_theta_GroundWater_Monthly
        {
            get { return m_Data.m_Part5_theta_GroundWater_Monthly; }
            set { m_Data.m_Part5_theta_GroundWater_Monthly = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 37 (P8 Table 21) DIN 18599-5

        #region Getters

        public float[] P5Table37_P8Table21_theta_prim_DS
        {
            get { return m_Data.m_Part5_theta_prim_DS; }
            set { m_Data.m_Part5_theta_prim_DS = value; }
        }

        public float[] P5Table37_P8Table21_D_DS
        {
            get { return m_Data.m_Part5_D_DS; }
            set { m_Data.m_Part5_D_DS = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 38 (P8 Table 22) DIN 18599-5

        #region Getters

        [ComVisible(false)]
        public float[][] P5Table38_P8Table22_B_DS
        {
            get { return m_Data.m_Part5_B_DS; }
            set { m_Data.m_Part5_B_DS = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 5 DIN 18599-8

        #region Getters

        public float[] P8Table05_GeneralData
        {
            get { return m_Data.m_Part5_P8GeneralData; }
            set { m_Data.m_Part5_P8GeneralData = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 11 DIN 18599-8

        #region Getters

        public s22DPoint[] P8Table11_f_NA_P8
        {
            get { return m_Data.m_Part5_f_NA_P8; }
            set { m_Data.m_Part5_f_NA_P8 = value; }
        }

        #endregion

        #endregion

        #region Parameters for Energetic Calculations - Table 12 DIN 18599-8

        #region Getters

        [ComVisible(false)]
        public float[][][] P8Table12_P8SolarGeneralData
        {
            get { return m_Data.m_Part5_P8SolarGeneralData; }
            set { m_Data.m_Part5_P8SolarGeneralData = value; }
        }

        #endregion

        #endregion

        /// <summary>
        /// Return emission exponent n
        /// </summary>
        /// <param name="pEmissionType"></param>
        /// <returns></returns>
        public float Get_n(short pEmissionType)
        {
            if (pEmissionType == (short)P58EnumEmitter.FanCoil)
            {
                return 1.1f;
            }
            else
            {
                return 1.33f;
            }
        }

        /// <summary>
        /// Getter for eta_C_Radiator dependun on control type
        /// </summary>
        /// <param name="pControlType"></param>
        /// <returns></returns>
        public float Get_eta_C_Radiator(short pControlType)
        {
            // A zero entry means no value for this control type; the not-applicable value is then
            // used in its place.
            if (this.m_Data.m_Part5_eta_C_Radiator[pControlType] == 0)
            {
                pControlType = (short)P58EnumHeatingFluidHydronicCtrl.Hy_CtrlNotApplicable;
            }

            return this.m_Data.m_Part5_eta_C_Radiator[pControlType];
        }

        /// <summary>
        /// Getter for eta_L1_Radiator
        /// </summary>
        /// <param name="pTemperatureRise"></param>
        /// <returns></returns>
        public float Get_eta_L1_Radiator(float pTemperatureRise)
        {
            // The table is copied element by element into a new array; the s21DPoint elements are
            // shared, not cloned.
            s21DPoint[] lookupTable = new s21DPoint[this.m_Data.m_Part5_eta_L1_Radiator.Length];

            for (int i = 0; i < this.m_Data.m_Part5_eta_L1_Radiator.Length; i++)
            {
                lookupTable[i] = new s21DPoint();
                lookupTable[i] = this.m_Data.m_Part5_eta_L1_Radiator[i];
            }

            return Interpolation.InterpolateNonAequidistantArray(lookupTable, pTemperatureRise);
        }

        /// <summary>
        /// Getter for eta_L1_Radiator_SinglePipeSystems
        /// </summary>
        /// <param name="pTemperatureRise"></param>
        /// <returns></returns>
        public float Get_eta_L1_Radiator_SinglePipeSystems(float pTemperatureRise)
        {
            s21DPoint[] lookupTable = new s21DPoint[this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length];

            for (int i = 0; i < this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length; i++)
            {
                lookupTable[i] = new s21DPoint();
                lookupTable[i] = this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems[i];
            }

            return Interpolation.InterpolateNonAequidistantArray(lookupTable, pTemperatureRise);
        }

        /// <summary>
        /// Getter for eta_L2_Radiator dependend on position of control unit
        /// </summary>
        /// <param name="pPositionCircuit"></param>
        /// <returns></returns>
        public float Get_eta_L2_Radiator(short pPositionCircuit)
        {
            return this.m_Data.m_Part5_eta_L2_Radiator[pPositionCircuit];
        }

        /// <summary>
        /// Getter for eta_B_Radiator
        /// </summary>
        /// <returns></returns>
        public float Get_eta_B_Radiator()
        {
            return 1.0f;
        }

        /// <summary>
        /// Getter for eta_C_PanelHeating dependend on control type
        /// </summary>
        /// <param name="pMediumType"></param>
        /// <param name="pControlType"></param>
        /// <returns></returns>
        public float Get_eta_C_PanelHeating(short pMediumType, short pControlType)
        {
            return this.m_Data.m_Part5_eta_C_Panel[pMediumType][pControlType];
        }

        /// <summary>
        /// Getter for eta_L_PanelHeating dependend on ConstructionSystem
        /// </summary>
        /// <param name="pConstructionSystem"></param>
        /// <returns></returns>
        public float Get_eta_L_PanelHeating(short pConstructionSystem)
        {
            return this.m_Data.m_Part5_eta_L_Panel[pConstructionSystem];
        }

        /// <summary>
        /// Getter for eta_B1_PanelHeating dependend on insulation level
        /// </summary>
        /// <param name="pConstructionSystem"></param>
        /// <returns></returns>
        public float Get_eta_B1_PanelHeating(short pConstructionSystem)
        {
            return this.m_Data.m_Part5_eta_B1_Panel[pConstructionSystem];
        }

        /// <summary>
        /// Getter for eta_B2_PanelHeating dependend on insulation level
        /// </summary>
        /// <param name="pInsulationLevel"></param>
        /// <returns></returns>
        public float Get_eta_B2_PanelHeating(short pInsulationLevel)
        {
            return this.m_Data.m_Part5_eta_B2_Panel[pInsulationLevel];
        }

        /// <summary>
        /// Getter for eta_h_ce_ElectricHeating dependend on position of control unit, type of heater and control type
        /// </summary>
        /// <param name="pPositionCircuit"></param>
        /// <param name="pElectricType"></param>
        /// <param name="pControlType"></param>
        /// <returns></returns>
        public float Get_eta_h_ce_ElectricHeating(short pPositionCircuit, short pElectricType, short pControlType)
        {
            return this.m_Data.m_Part5_eta_h_ce_Electric[pPositionCircuit][pElectricType][pControlType];
        }

        /// <summary>
        /// Getter for eta_h_ce_Air
        /// </summary>
        /// <param name="pHeaterType"></param>
        /// <param name="pControlVariable"></param>
        /// <param name="pPerformance"></param>
        /// <returns></returns>
        public float Get_eta_h_ce_Air(short pHeaterType, short pControlVariable, short pPerformance)
        {
            return this.m_Data.m_Part5_eta_h_ce_Air[pHeaterType][pControlVariable][pPerformance];
        }

        /// <summary>
        /// Getter for eta_C_HallHeating dependent on control type
        /// </summary>
        /// <param name="pControlType"></param>
        /// <returns></returns>
        public float Get_eta_C_HallHeating(short pControlType)
        {
            return this.m_Data.m_Part5_eta_C_Hall[pControlType];
        }

        /// <summary>
        /// Getter for eta_L_HallHeating
        /// </summary>
        /// <param name="pHallEmissionType"></param>
        /// <param name="pAirDistributionType"></param>
        /// <param name="pPositionAirOutlet"></param>
        /// <param name="pRoomHeight"></param>
        /// <returns></returns>
        public float Get_eta_L_HallHeating(short pHallEmissionType, short pAirDistributionType, short pPositionAirOutlet, float pRoomHeight)
        {
            // The hall tables must hold exactly seven height points per combination.
            s21DPoint[] lookupTable = new s21DPoint[7];
            s21DPoint[] lookupTable2 = new s21DPoint[7];
            short airFlowType = 0;
            short airOutletPos = 0;

            // For the Na cases the outlet position is unknown, so the two outlet rows are averaged
            // further below.
            switch (pAirDistributionType)
            {
                case (short)P58EnumAirFlowLocation.Highest_Level:
                    airFlowType = 0;
                    airOutletPos = pPositionAirOutlet;
                    break;

                case (short)P58EnumAirFlowLocation.Waist_Level:
                    airFlowType = 1;
                    airOutletPos = pPositionAirOutlet;
                    break;

                case (short)P58EnumAirFlowLocation.Highest_LevelNa:
                    airFlowType = 0;
                    break;

                case (short)P58EnumAirFlowLocation.Waist_LevelNa:
                    airFlowType = 1;
                    break;

                case (short)P58EnumAirFlowLocation.Undefined:
                    airFlowType = 0;
                    airOutletPos = 0;
                    break;
            }

            switch (pAirDistributionType)
            {
                case (short)P58EnumAirFlowLocation.Highest_Level:
                case (short)P58EnumAirFlowLocation.Waist_Level:
                case (short)P58EnumAirFlowLocation.Undefined:
                    for (int i = 0; i < 7; i++)
                    {
                        lookupTable[i] = new s21DPoint();
                        lookupTable[i] = this.m_Data.m_Part5_eta_L_Hall[pHallEmissionType][airFlowType][airOutletPos][i];
                    }

                    return Interpolation.InterpolateNonAequidistantArray(lookupTable, pRoomHeight);
                case (short)P58EnumAirFlowLocation.Highest_LevelNa:
                case (short)P58EnumAirFlowLocation.Waist_LevelNa:
                    for (int i = 0; i < 7; i++)
                    {
                        lookupTable[i] = new s21DPoint();
                        lookupTable[i] = this.m_Data.m_Part5_eta_L_Hall[pHallEmissionType][airFlowType][0][i];
                        lookupTable2[i] = new s21DPoint();
                        lookupTable2[i] = this.m_Data.m_Part5_eta_L_Hall[pHallEmissionType][airFlowType][1][i];
                    }

                    // Example: 0.90 and 0.94 at the same height give 0.92.
                    return (Interpolation.InterpolateNonAequidistantArray(lookupTable, pRoomHeight) + Interpolation.InterpolateNonAequidistantArray(lookupTable2, pRoomHeight)) / 2;
                default:
                    // A distribution type that is not listed gives 0 instead of an exception.
                    return 0.0f;
            }
        }

        /// <summary>
        /// Getter for eta_B_HallHeating dependend on EmissionType, FloorHeatingType
        /// </summary>
        /// <param name="pHallEmissionType"></param>
        /// <param name="pFloorHeatingType"></param>
        /// <returns></returns>
        public float Get_eta_B_HallHeating(short pHallEmissionType, short pFloorHeatingType)
        {
            return this.m_Data.m_Part5_eta_B_Hall[pHallEmissionType][pFloorHeatingType];
        }

        /// <summary>
        /// Getter for P_C
        /// </summary>
        /// <param name="pActuator"></param>
        /// <returns></returns>
        public float Get_P_C(short pActuator)
        {
            return this.m_Data.m_Part5_P_C[pActuator];
        }

        /// <summary>
        /// Getter for P_V
        /// </summary>
        /// <param name="pFanSystem"></param>
        /// <returns></returns>
        public float Get_P_V(short pFanSystem)
        {
            // Values above 2 are clamped to the last table entry; negative values are not checked
            // and still throw.
            if (pFanSystem > 2)
            {
                pFanSystem = 2;
            }

            return this.m_Data.m_Part5_P_V[pFanSystem];
        }

        /// <summary>
        /// Getter for P_h_aux_HallRadiant
        /// </summary>
        /// <param name="pRadiantType"></param>
        /// <param name="pPowerLess50kW"></param>
        /// <returns></returns>
        public float Get_P_h_aux_HallRadiant(short pRadiantType, bool pPowerLess50kW)
        {
            short pFanSystem = 0;

            if (pRadiantType == (short)P58EnumRadiantType.Dark)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.Dark;
            }
            else if (pRadiantType == (short)P58EnumRadiantType.Bright && pPowerLess50kW != false)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.BrightLess50kW;
            }
            else if (pRadiantType == (short)P58EnumRadiantType.Bright && !pPowerLess50kW)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.BrightMore50kW;
            }

            // An unknown radiant type reads entry 0.
            return this.m_Data.m_Part5_P_h_aux_HallRadiant[pFanSystem];
        }

        /// <summary>
        /// Getter for P_h_aux_HallAir
        /// </summary>
        /// <param name="pBurnerType"></param>
        /// <returns></returns>
        public float Get_P_h_aux_HallAir(short pBurnerType)
        {
            return this.m_Data.m_Part5_P_h_aux_HallAir[pBurnerType];
        }

        /// <summary>
        /// Getter for P_h_ce_aux_HallAir
        /// </summary>
        /// <param name="pIndirectAirType"></param>
        /// <param name="pRoomHeight"></param>
        /// <returns></returns>
        public float Get_P_h_ce_aux_HallAir(short pIndirectAirType, float pRoomHeight)
        {
            short pFanSystem = 0;

            // A height of exactly 8 m belongs to the "up to 8 m" row.
            if (pIndirectAirType == (short)P58EnumIndirectAirHeating.Air_HumanOccupiedZone && pRoomHeight <= 8.0f)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.HumanOccupiedZoneUpTo8m;
            }
            else if (pIndirectAirType == (short)P58EnumIndirectAirHeating.Air_HumanOccupiedZone && pRoomHeight > 8.0f)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.HumanOccupiedZoneMore8m;
            }
            else if (pIndirectAirType == (short)P58EnumIndirectAirHeating.Air_UnderFloor && pRoomHeight <= 8.0f)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.UnderFloorUpTo8m;
            }
            else if (pIndirectAirType == (short)P58EnumIndirectAirHeating.Air_UnderFloor && pRoomHeight > 8.0f)
            {
                pFanSystem = (short)P58EnumAuxiliaryHall.UnderFloorMore8m;
            }

            // Other air types read entry 0.
            return this.m_Data.m_Part5_P_h_ce_aux_HallAir[pFanSystem];
        }

        /// <summary>
        /// Getter for U_Pipe_Insulated
        /// </summary>
        /// <param name="pPipeType"></param>
        /// <param name="pPipeRunning"></param>
        /// <param name="pPipeInsulation"></param>
        /// <returns></returns>
        public float Get_U_Pipe_Insulated(short pPipeType, short pPipeRunning, short pPipeInsulation)
        {
            short pPipeInsulationIndex = 0;

            // Any insulation value other than 1 or 2, including negative ones, maps to index 0.
            switch (pPipeInsulation)
            {
                default:
                    pPipeInsulationIndex = 0;
                    break;

                case 1:
                    pPipeInsulationIndex = 1;
                    break;

                case 2:
                    pPipeInsulationIndex = 2;
                    break;
            }

            // pPipeRunning == [0] indicates values for running pipes
            // pPipeRumning == [1] indicates values for non running pipes
            // pPipeType == [0] indicates exhaust pipes and takes no information about running or nonrunning on board
            if (pPipeType == 0)
            {
                // Exhaust pipes have only one running row.
                pPipeRunning = 0;
            }

            return this.m_Data.m_Part5_U_Pipe_Insulated[pPipeType][pPipeRunning][pPipeInsulationIndex];
        }

        /// <summary>
        /// Getter for U_Pipe_UnIsulated
        /// </summary>
        /// <param name="pA_NGF"></param>
        /// <returns></returns>
        public float Get_U_Pipe_UnIsulated(float pA_NGF)
        {
            short pPipeType = 0;

            // Area bands: up to 200, over 200 up to 500, over 500. A NaN area fails all tests and
            // keeps the default index 0.
            if (pA_NGF <= 200.0f)
            {
                pPipeType = (short)P5Enum_PipeArea.Small;
            }
            else if (pA_NGF > 200.0f && pA_NGF <= 500.0f)
            {
                pPipeType = (short)P5Enum_PipeArea.Medium;
            }
            else if (pA_NGF > 500.0f)
            {
                pPipeType = (short)P5Enum_PipeArea.Large;
            }

            return this.m_Data.m_Part5_U_Pipe_UnIsulated[pPipeType];
        }

        /// <summary>
        /// Getter for U_Pipe_OuterWall
        /// </summary>
        /// <param name="pPipeInsulation"></param>
        /// <returns></returns>
        public float Get_U_Pipe_OuterWall(short pPipeInsulation)
        {
            short pPipeType = 0;

            // Only insulation 4, 5 and 6 select a row; every other value reads the Small row.
            switch (pPipeInsulation)
            {
                case 4:
                    pPipeType = (short)P5Enum_PipeArea.Small;
                    break;

                case 5:
                    pPipeType = (short)P5Enum_PipeArea.Medium;
                    break;

                case 6:
                    pPipeType = (short)P5Enum_PipeArea.Large;
                    break;
            }

            return this.m_Data.m_Part5_U_Pipe_OuterWall[pPipeType];
        }


        /// <summary>
        /// Getter for U_Pipe_OuterWall_Usable
        /// </summary>
        /// <param name="pPipeInsulation"></param>
        /// <returns></returns>
        public float Get_U_Pipe_OuterWall_Usable(short pPipeInsulation)
        {

            short pPipeType = 0;

            switch (pPipeInsulation)
            {
                case 4:
                    pPipeType = (short)P5Enum_PipeArea.Small;
                    break;

                case 5:
                    pPipeType = (short)P5Enum_PipeArea.Medium;
                    break;

                case 6:
                    pPipeType = (short)P5Enum_PipeArea.Large;
                    break;
            }

            return this.m_Data.m_Part5_U_Pipe_OuterWall_Usable[pPipeType];
        }

        /// <summary>
        /// Getter to determine factor for pump heat and pump electrical energy demand
        /// </summary>
        /// <param name="pPumpControl"></param>
        /// <returns></returns>
        public float Get_C_P1_P5(short pPumpControl)
        {
            return this.m_Data.m_Part5_C_P_P5[pPumpControl][0];
        }

        /// <summary>
        /// Getter to determine factor for pump heat and pump electrical energy demand
        /// </summary>
        /// <param name="pPumpControl"></param>
        /// <returns></returns>
        public float Get_C_P2_P5(short pPumpControl)
        {
            return this.m_Data.m_Part5_C_P_P5[pPumpControl][1];
        }

        /// <summary>
        /// Getter to determine factor for pump heat and pump electrical energy demand
        /// </summary>
        /// <param name="pPumpControl"></param>
        /// <returns></returns>
        public float Get_C_P1_P8(short pPumpControl)
        {
            return this.m_Data.m_Part5_C_P_P8[pPumpControl][0];
        }

        /// <summary>
        /// Getter to determine factor for pump heat and pump electrical energy demand
        /// </summary>
        /// <param name="pPumpControl"></param>
        /// <returns></returns>
        public float Get_C_P2_P8(short pPumpControl)
        {
            return this.m_Data.m_Part5_C_P_P8[pPumpControl][1];
        }

        /// <summary>
        /// Calculation of hot water setpoint temperature
        /// </summary>
        /// <param name="pU"></param>
        /// <returns></returns>
        public float Get_theta_w_m(float pU)
        {
            float thetaw_ref_13_0 = 0.0f;
            float exp = 0.0f;

            // Line 2 in Table DIN 18599-8, Table 5
            short line = 2;
            thetaw_ref_13_0 = this.m_Data.m_Part5_P8GeneralData[line];

            // Line 3 in Table DIN 18599-8, Table 5
            line = 3;
            exp = this.m_Data.m_Part5_P8GeneralData[line];

            // A zero or negative volume would make the power undefined, so the fixed 50 degrees is
            // returned.
            if (pU <= 0.0f)
            {
                return 50.0f;
            }

            // The result is thetaw_ref_13_0 * pU ^ exp, using the factor from row 2 and the
            // exponent from row 3 of the general data.
            return thetaw_ref_13_0 * (float)System.Math.Pow(pU, exp);
        }


        /// <summary>
        /// Calculation of hot water setpoint temperature
        /// </summary>
        /// <param name="pU"></param>
        /// <returns></returns>
        public float Get_theta_w_m_decentral(float pU)
        {
            float thetaw_ref_13_0 = 0.0f;
            float exp = 0.0f;

            // Line 2 in Table DIN 18599-8, Table 5
            thetaw_ref_13_0 = 20.0f;

            // Line 3 in Table DIN 18599-8, Table 5
            exp = -0.2f;

            if (pU <= 0.0f)
            {
                return 50.0f;
            }

            // Example: pU = 32 gives 20 * 32^-0.2 = 20 * 0.5 = 10.
            return thetaw_ref_13_0 * (float)System.Math.Pow(pU, exp);
        }

        /// <summary>
        /// Calculation of hot water setpoint temperature
        /// </summary>
        /// <param name="pU"></param>
        /// <returns></returns>
        public float Get_theta_w_m_circOff(float pU)
        {
            // Line 2 and 3 in Table DIN 18599-8, Table 5
            return this.Get_theta_w_m(pU);
        }

        /// <summary>
        /// Calculation of hot water setpoint temperature
        /// </summary>
        /// <returns></returns>
        public float Get_theta_w_m_circOn()
        {
            // Line 4 in Table DIN 18599-8, Table 5
            short line = 4;
            return this.m_Data.m_Part5_P8GeneralData[line];
        }

        /// <summary>
        /// Calculation of hot water setpoint temperature
        /// </summary>
        /// <returns></returns>
        public float Get_theta_w_m_storage()
        {
            // Line 5 in Table DIN 18599-8, Table 5
            short line = 5;
            return this.m_Data.m_Part5_P8GeneralData[line];
        }

        /// <summary>
        /// Calculation of hot water setpoint temperature with possibly reduced flow temperature if no circulation.
        /// </summary>
        /// <returns></returns>
        public float Get_theta_w_m_storage_2018(bool bCirculation)
        {
            // Line 5 in Table DIN 18599-8, Table 5
            short line = 5;
            // Without circulation the storage setpoint is 5 K lower.
            float offset = bCirculation ? 0.0f : -5.0f;
            return this.m_Data.m_Part5_P8GeneralData[line] + offset;
        }

        /// <summary>
        /// Getter for theta_k
        /// </summary>
        /// <returns></returns>
        public float Get_theta_k()
        {
            // Line 6 in Table DIN 18599-8, Table 5
            short line = 6;
            return this.m_Data.m_Part5_P8GeneralData[line];
        }

        /// <summary>
        /// Getter for deltatheta_z
        /// </summary>
        /// <returns></returns>
        public float Get_deltatheta_z()
        {
            // Line 7 in Table DIN 18599-8, Table 5
            short line = 7;
            return this.m_Data.m_Part5_P8GeneralData[line];
        }

        /// <summary>
        /// Getter for L_decentral
        /// </summary>
        /// <param name="pDHWDecentralType"></param>
        /// <returns></returns>
        public float Get_L_decentral(short pDHWDecentralType)
        {
            return this.m_Data.m_Part5_L_decentral[pDHWDecentralType];
        }

        /// <summary>
        /// Getter for deltap_App
        /// </summary>
        /// <returns></returns>
        public float Get_deltap_App(short pDHWSystemType)
        {
            // Line 9 in Table DIN 18599-8, Table 5
            switch (pDHWSystemType)
            {
                case (short)P58EnumDHW.Decentralized_HotWater:
                    return 1.0f;
                case (short)P58EnumDHW.Seperate_TubingAndCirculation:
                case (short)P58EnumDHW.Seperate_CirculationControlled:
                default:
                    return 15.0f;
            }
        }

        #region Getters for Solar Collector

        /// <summary>
        /// Getter for eta_0.
        /// </summary>
        /// <returns></returns>  
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_eta_0(short pCollectorType, int pGeneratorAge)
        {
            // Line 1 in Table DMIN 18599-8, Table 12
            int line = 0;
            return this.Get_ValueMatrixSolarCollector(pCollectorType, pGeneratorAge, line);
        }

        /// <summary>
        /// Getter for k_1.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_k_1(short pCollectorType, int pGeneratorAge)
        {
            // Line 2 in Table DMIN 18599-8, Table 12
            int line = 1;
            return this.Get_ValueMatrixSolarCollector(pCollectorType, pGeneratorAge, line);
        }

        /// <summary>
        /// Getter for k_2.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_k_2(short pCollectorType, int pGeneratorAge)
        {
            // Line 3 in Table DMIN 18599-8, Table 12
            int line = 2;
            return this.Get_ValueMatrixSolarCollector(pCollectorType, pGeneratorAge, line);
        }

        /// <summary>
        /// Getter for IAM_50
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_IAM_50(short pCollectorType)
        {
            // Line 4 in Table DMIN 18599-8, Table 12
            // pGeneratorAge without meaning in this case
            int line = 3;
            // Age 0 falls into the oldest class (2); for this row it is assumed not to differ.
            return this.Get_ValueMatrixSolarCollector(pCollectorType, 0, line);
        }

        /// <summary>
        /// Getter for c.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_c(short pCollectorType)
        {
            // Line 5 in Table DMIN 18599-8, Table 12
            // pGeneratorAge without meaning in this case
            int line = 4;
            return this.Get_ValueMatrixSolarCollector(pCollectorType, 0, line);
        }

        /// <summary>
        /// Getter for Slope.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_Slope()
        {
            // Outdated; returns only 45°
            int line = 5;
            return Get_ValueMatrixSolarCollector(0, 0, line);
        }

        /// <summary>
        /// Getter for Orientation.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        public float Get_Orientation()
        {
            // Outdated; returns only 0°
            int line = 6;
            return Get_ValueMatrixSolarCollector(0, 0, line);
        }

        /// <summary>
        /// Get value matrix for solar collector.
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        private float Get_ValueMatrixSolarCollector(short col, int pGeneratorAge, int line)
        {
            // newer age dependent coefficients only depend on age class
            // older age dependent coefficients within age class and year
            int _age = 0;
            // Age classes: after 1998 -> 0, 1990 to 1998 -> 1, before 1990 -> 2.
            if (pGeneratorAge > 1998)
            {
                _age = 0;
            }
            else if (pGeneratorAge <= 1998 && pGeneratorAge >= 1990)
            {
                _age = 1;
            }
            else if (pGeneratorAge < 1990)
            {
                _age = 2;
            }
            return this.m_Data.m_Part5_P8SolarGeneralData[col][_age][line];
        }
        #endregion

        /// <summary>
        /// fgetter for f_M considered globally by monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float[] Get_f_M_P5()
        {
            // Returns a copy, so callers cannot change the shared table; the property above hands
            // out the array itself.
            return (float[])this.m_Data.m_Part5_f_M_P5.Clone();
        }


        /// <summary>
        /// getter for f_M considered globally by monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float[] Get_f_M_P8()
        {
            return (float[])this.m_Data.m_Part5_f_M_P8.Clone();
        }

        /// <summary>
        /// getter for f_NA(Slope,Orientation) considered globally by monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float Get_f_NA_P5(float pSlope, float pOrientation)
        {
            return Interpolation.Get_2DInterpolation(pSlope, pOrientation, this.m_Data.m_Part5_f_NA_P5);
        }

        /// <summary>
        /// getter for f_NA(Slope,Orientation) considered globally by monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float Get_f_NA_P8(float pSlope, float pOrientation)
        {
            return Interpolation.Get_2DInterpolation(pSlope, pOrientation, this.m_Data.m_Part5_f_NA_P8);
        }

        /// <summary>
        /// getter for f_slr as function of slr and f_K_w monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float Get_f_slr(float pslr, float pf_K_w)
        {
            return Interpolation.Get_2DInterpolation(pslr, pf_K_w, this.m_Data.m_Part5_f_slr);
        }

        /// <summary>
        /// getter for f_h_T as function of theta_h and slr monthly calculation method
        /// </summary>
        /// <returns></returns>
        public float Get_f_h_T(float ptheta_h, float pslr)
        {
            return Interpolation.Get_2DInterpolation(ptheta_h, pslr, this.m_Data.m_Part5_f_h_T);
        }

        /// <summary>
        /// getter for theta_g_test_100%
        /// </summary>
        /// <returns></returns>
        public float Get_theta_g_test_100(short pBoilerType)
        {
            return this.m_Data.m_Part5_theta_g_test_100[pBoilerType];
        }

        /// <summary>
        /// getter for theta_g_test_pl
        /// </summary>
        /// <returns></returns>
        public float Get_theta_g_test_pl(short pBoilerType)
        {
            return this.m_Data.m_Part5_theta_g_test_pl[pBoilerType];
        }

        /// <summary>
        /// getter for factor G
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pCondensingBoilerLiquid"></param>
        /// <param name="pCondensingBoilerGas"></param>
        /// <returns></returns>
        public float Get_Factor_G(short pBoilerType, bool pCondensingBoilerLiquid, bool pCondensingBoilerGas)
        {
            short setLine = 0;

            // Only boiler types 4 and 7 have a second row. Condensing gas takes row 0 even if the
            // liquid flag is also set.
            if (pBoilerType == 4 || pBoilerType == 7)
            {
                if (pCondensingBoilerGas)
                {
                    setLine = 0;
                }
                else if (pCondensingBoilerLiquid)
                {
                    setLine = 1;
                }
                else
                {
                    setLine = 0;
                }
            }

            return this.m_Data.m_Part5_Factor_G[pBoilerType][setLine];
        }

        /// <summary>
        /// getter for factor H
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pCondensingBoilerLiquid"></param>
        /// <param name="pCondensingBoilerGas"></param>
        /// <returns></returns>
        public float Get_Factor_H(short pBoilerType, bool pCondensingBoilerLiquid, bool pCondensingBoilerGas)
        {
            short setLine = 0;

            if (pBoilerType == 4 || pBoilerType == 7)
            {
                if (pCondensingBoilerGas)
                {
                    setLine = 0;
                }
                else if (pCondensingBoilerLiquid)
                {
                    setLine = 1;
                }
                else
                {
                    setLine = 0;
                }
            }

            return this.m_Data.m_Part5_Factor_H[pBoilerType][setLine];
        }

        /// <summary>
        /// Getter for eta_k_100_X of boiler with third order polynomial and boundary checks
        /// parameter n denotes the line in the table and corresponds to polynomial coefficients
        /// pBoilerTypeAdditional only used for boiler type residual oil boiler
        /// </summary>
        /// <returns></returns>
        [MethodImpl(MethodImplOptions.AggressiveInlining)]
        private float? Get_eta_k_parameter(int n, short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            s21DPoint[] checkUpperBoundaries = new s21DPoint[4];
            // Low-temperature and other boilers have only the non-condensing subtype row, so the
            // subtype the caller passed is replaced.
            if (pBoilerType == (short)HgBoilerType.LowTemperatureBoiler
                    || pBoilerType == (short)HgBoilerType.StandardBoiler)
            {
                pBoilerTypeAdditional = (short)HgBoilerCondensingTypeTechnology.Boiler_NonCondensing;
            }
            for (short i = 0; i < 4; i++)
            {
                checkUpperBoundaries[(int)i] = new s21DPoint();
                checkUpperBoundaries[(int)i] = this.m_Data.m_Part5_BoilerStandardBoundary[(int)pBoilerType][(int)pBoilerTypeAdditional][(int)i][n];
            }
            // check boundaries
            return this.CheckBoundaries(checkUpperBoundaries, pGeneratorAge);
        }

        /// <summary>
        /// Getter for eta_k_100_A of boiler 
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_eta_k_100_A(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 0;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for eta_k_100_B of boiler 
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_eta_k_100_B(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 1;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for eta_k_100_C of boiler 
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_eta_k_pl_C(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 2;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for eta_k_100_D of boiler 
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_eta_k_pl_D(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 3;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for q_B,70_E of boiler
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_q_B_70_E(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 4;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for q_B,70_F of boiler
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_q_B_70_F(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 5;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for q_St,K of boiler
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_q_St_K(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 6;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for q_St,L of boiler
        /// </summary>
        /// <param name="pBoilerType"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        [ComVisible(false)]
        public float? Get_q_St_L(short pBoilerType, short pBoilerTypeAdditional, int pGeneratorAge)
        {
            int n = 7;
            return this.Get_eta_k_parameter(n, pBoilerType, pBoilerTypeAdditional, pGeneratorAge);
        }

        /// <summary>
        /// Getter for heat demand share depending on heater size
        /// </summary>
        /// <param name="pNominalHeatOutput"></param>
        /// <returns></returns>
        public float Get_f_HallHeating(short pNominalHeatOutput)
        {
            int hi = 0;

            if (pNominalHeatOutput == (short)HgNominalOutputRange.P_nom_Less15kW)
            {
                hi = 0;
            }
            else if (pNominalHeatOutput == (short)HgNominalOutputRange.P_nom_Between15And50kW)
            {
                hi = 1;
            }
            else
            {
                hi = 2;
            }

            return this.m_Data.m_Part5_f_HallHeating[hi];
        }

        /// <summary>
        /// Getter for theta_prim_DS
        /// </summary>
        /// <param name="pDistrictType"></param>
        /// <returns></returns>
        public float Get_theta_prim_DS(short pDistrictType)
        {
            return this.m_Data.m_Part5_theta_prim_DS[pDistrictType];
        }

        /// <summary>
        /// Getter for D_DS
        /// </summary>
        /// <param name="pDistrictType"></param>
        /// <returns></returns>
        public float Get_D_DS(short pDistrictType)
        {
            return this.m_Data.m_Part5_D_DS[pDistrictType];
        }

        /// <summary>
        /// Getter for B_DS
        /// </summary>
        /// <param name="pDistrictType"></param>
        /// <param name="pInsulationLevel"></param>
        /// <returns></returns>
        public float Get_B_DS(short pDistrictType, short pInsulationLevel)
        {
            return this.m_Data.m_Part5_B_DS[pDistrictType][pInsulationLevel];
        }

        /// <summary>
        /// Getter for f_g_PM
        /// </summary>
        /// <param name="pPumpmanagement"></param>
        /// <returns></returns>
        public float Get_f_g_PM(short pPumpmanagement)
        {
            switch(pPumpmanagement)
            {
                case (short)P8Enum_DHWPumpmanagementType.OnTime:
                    return 1.00f;
                case (short)P8Enum_DHWPumpmanagementType.Gradient:
                    return 1.03f;
                case (short)P8Enum_DHWPumpmanagementType.Hybrid:
                    return 1.06f;
                default:
                    return 1.00f;
            }
        }

        /// <summary>
        /// Getter for f_d_PM
        /// </summary>
        /// <param name="pPumpmanagement"></param>
        /// <returns></returns>
        public float Get_f_d_PM(short pPumpmanagement)
        {
            switch (pPumpmanagement)
            {
                case (short)P8Enum_DHWPumpmanagementType.OnTime:
                    return 1.00f;
                case (short)P8Enum_DHWPumpmanagementType.Gradient:
                    return 0.75f;
                case (short)P8Enum_DHWPumpmanagementType.Hybrid:
                    return 0.45f;
                default:
                    return 1.00f;
            }
        }

        /// <summary>
        /// Getter for summed up timeperiod per month with temperature below theta_x
        /// </summary>
        /// <param name="ptheta_x"></param>
        /// <param name="ptheta_t"></param>
        /// <returns></returns>
        public float[] Get_n_theta_x(float ptheta_x, float ptheta_t)
        {
            float[] n_theta = new float[12];

            // Consider only range from theta_min to theta_t
            if (ptheta_x > ptheta_t)
            {
                return n_theta;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                // Do not summartize to values greater theta_x
                if (!(this.m_Data.m_Part5_theta_e_1k[i] <= ptheta_x))
                {
                    break;
                }
                else
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
            }

            return n_theta;
        }

        /// <summary>
        /// Getter for n_theta in section theta_x.
        /// </summary>
        /// <param name="theta_x"></param>
        /// <returns></returns>
        public float[] Get_HP2018_H(float theta_x)
        {
            float[] n_theta = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                // Do not summartize to values greater theta_x
                if (this.m_Data.m_Part5_theta_e_1k[i] == theta_x)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
            }
            return n_theta;
        }

        /// <summary>
        /// Getter for degree hours at theta_x (half weighted at theta_t, none above theta_t).
        /// </summary>
        /// <param name="theta_x"></param>
        /// <param name="theta_t"></param>
        /// <param name="theta_i"></param>
        /// <returns></returns>
        public float[] Get_HP2018_DH(float theta_x, float theta_t, float theta_i = 20.0f)
        {
            float[] n_DH = this.Get_HP2018_H(theta_x);

            for (int m = 0; m < 12; m++)
            {
                // No else links this test to the next if, so for theta_x above theta_t the zero
                // set here is then multiplied in the else branch below; the result is still zero.
                if (theta_x > theta_t)
                {
                    n_DH[m] = 0.0f;
                }
                // The limit row itself counts half. Example: 100 h at theta_x = theta_t = 10 with
                // theta_i = 20 gives 100 * 10 / 2 = 500 Kh.
                if (theta_x == theta_t)
                {
                    n_DH[m] = n_DH[m] * (theta_i - theta_x) / 2;
                }
                else
                {
                    n_DH[m] = n_DH[m] * (theta_i - theta_x);
                }
            }
            return n_DH;
        }

        /// <summary>
        /// Getter for degree hours at theta_x, optionally half weighted.
        /// </summary>
        /// <param name="theta_x"></param>
        /// <param name="theta_i"></param>
        /// <param name="bHalf"></param>
        /// <returns></returns>
        public float[] Get_HP2025_DH(float theta_x, float theta_i = 20.0f, bool bHalf = false)
        {
            float[] n_DH = this.Get_HP2018_H(theta_x);

            for (int m = 0; m < 12; m++)
            {
                // Here the half weighting is chosen by the caller and there is no cut-off at a
                // heating limit.
                if (bHalf)
                {
                    n_DH[m] = n_DH[m] * (theta_i - theta_x) / 2;
                }
                else
                {
                    n_DH[m] = n_DH[m] * (theta_i - theta_x);
                }
            }
            return n_DH;
        }

        /// <summary>
        /// Getter for summed up degree hours for all temperatures up to theta_x.
        /// </summary>
        /// <param name="theta_x"></param>
        /// <param name="theta_t"></param>
        /// <param name="ftheta_i"></param>
        /// <returns></returns>
        public float[] Get_HP2018_HDH(float theta_x, float theta_t, float ftheta_i = 20.0f)
        {
            float[] HDH_summe = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                if (this.m_Data.m_Part5_theta_e_1k[i] <= theta_x)
                {
                    // Each row at or below theta_x contributes its own degree hours (theta_i - row
                    // temperature), weighted by Get_HP2018_DH against theta_t.
                    float[] temp = this.Get_HP2018_DH(this.m_Data.m_Part5_theta_e_1k[i], theta_t, ftheta_i);
                    for (int m = 0; m < 12; m++)
                    {
                        HDH_summe[m] += temp[m];
                    }
                }
            }
            return HDH_summe;
        }

        /// <summary>
        /// Getter for n_theta in lower bin between theta_uG and theta_oG.
        /// </summary>
        /// <param name="theta_uG"></param>
        /// <param name="theta_oG"></param>
        /// <param name="theta_HG"></param>
        /// <returns></returns>
        public float[] Get_HP2018_Hbin(float theta_uG, float theta_oG, float theta_HG, float m, float n)
        {
            float[] n_theta = new float[12];
            // The lower limit row is left out of the loop and added separately below, weighted by
            // 1/m.
            float act_theta_x = theta_uG + 1;

            // theta_oG > theta_HG -> only until theta_HG;
            if (theta_HG < theta_oG)
            {
                theta_oG = theta_HG;
                n = 2.0f;
            }

            // Steps one degree at a time, so inner rows are found only if theta_uG lies on the
            // same whole-degree grid as the table. Example: uG = -5 and oG = -1 give the inner
            // rows -4, -3 and -2.
            while (act_theta_x < theta_oG)
            {
                float[] temp = this.Get_HP2018_H(act_theta_x);
                for (short i = 0; i < 12; i++)
                {
                    n_theta[i] += temp[i];
                }
                act_theta_x++;
            }
            float[] temp_uG = this.Get_HP2018_H(theta_uG);
            float[] temp_oG = this.Get_HP2018_H(theta_oG);
            for (short i = 0; i < 12; i++)
            {
                // m and n are divisors, so 0 gives infinity. Example: m = n = 2 counts both limit
                // rows as half.
                n_theta[i] += temp_uG[i] / m + temp_oG[i] / n;
            }

            return n_theta;
        }


        /// <summary>
        /// Getter for n_theta in lower bin between theta_uG and theta_oG (time measurement at the ends of the intervals based on DIN V 4108-6).
        /// </summary>
        /// <param name="theta_uG"></param>
        /// <param name="theta_oG"></param>
        /// <param name="theta_HG"></param>
        /// <returns></returns>
        public float[] Get_HP2025_Hbin(float theta_uG, float theta_oG, float theta_HG, short sBin)
        {
            // With TMPZ_ATZ_start the lower limit is not counted at all and the upper limit counts
            // half. Every other method counts both limits in full.
            float doppelterMesspunkt = sBin == (short)P5Enum_OperationHoursMethods.TMPZ_ATZ_start ? 0.0f : 1.0f;
            float doppelterMesspunktHalb = sBin == (short)P5Enum_OperationHoursMethods.TMPZ_ATZ_start ? 0.5f : 1.0f;

            float[] n_theta = new float[12];
            float act_theta_x = theta_uG + 1;

            // theta_oG > theta_HG -> only until theta_HG;
            if (theta_HG < theta_oG)
            {
                theta_oG = theta_HG;
                doppelterMesspunktHalb = 0.5f;
            }

            while (act_theta_x < theta_oG)
            {
                float[] temp = this.Get_HP2018_H(act_theta_x);
                for (short i = 0; i < 12; i++)
                {
                    n_theta[i] += temp[i];
                }
                act_theta_x++;
            }
            float[] temp_uG = this.Get_HP2018_H(theta_uG);
            float[] temp_oG = this.Get_HP2018_H(theta_oG);
            for (short i = 0; i < 12; i++)
            {
                n_theta[i] += temp_uG[i] * doppelterMesspunkt + temp_oG[i] * doppelterMesspunktHalb;
            }

            return n_theta;
        }

        /// <summary>
        /// Getter for n_theta and DH in section bin (DIN V 4701-10 method).
        /// </summary>
        /// <param name="theta_uG"></param>
        /// <param name="theta_oG"></param>
        /// <param name="theta_HG"></param>
        /// <param name="ftheta_TK"></param>
        /// <param name="m"></param>
        /// <param name="n"></param>
        /// <param name="ftheta_i"></param>
        /// <returns></returns>
        public float[] Get_HP2018_DHbin(float theta_uG, float theta_oG, float theta_HG, float ftheta_TK, float m, float n, float ftheta_i = 20.0f)
        {
            float[] HDH_summe = new float[12];
            // A heating limit at or below the operating point leaves no heating hours, so the
            // result is all zero.
            if (ftheta_TK >= theta_HG)
            {
                return HDH_summe;
            }
            // Get Summe(DH) for innere Klassen
            for (float i = theta_uG + 1; i < theta_oG; i++)
            {
                // Inner and limit rows are weighted against theta_HG, so a row exactly at theta_HG
                // already counts half inside Get_HP2018_DH before the 1/m or 1/n weighting below.
                float[] temp = this.Get_HP2018_DH(i, theta_HG, ftheta_i);
                for (short i1 = 0; i1 < 12; i1++)
                {
                    HDH_summe[i1] += temp[i1];
                }
            }
            // Add and weight edges
            float[] temp_uG = this.Get_HP2018_DH(theta_uG, theta_HG, ftheta_i);
            float[] temp_oG = this.Get_HP2018_DH(theta_oG, theta_HG, ftheta_i);
            for (short i1 = 0; i1 < 12; i1++)
            {
                HDH_summe[i1] += temp_uG[i1] / m + temp_oG[i1] / n;
            }

            return HDH_summe;
        }

        /// <summary>
        /// Getter for n_theta and DH in section bin (DIN V 4701-10 method, considering half temperature hours for limits if time measurement at ends of the intervals).
        /// </summary>
        /// <param name="theta_uG"></param>
        /// <param name="theta_oG"></param>
        /// <param name="theta_HG"></param>
        /// <param name="ftheta_TK"></param>
        /// <param name="bHalfuG"></param>
        /// <param name="bHalfoG"></param>
        /// <param name="ftheta_i"></param>
        /// <returns></returns>
        public float[] Get_HP2025_DHbin(float theta_uG, float theta_oG, float theta_HG, float ftheta_TK, bool bHalfuG, bool bHalfoG, float ftheta_i = 20.0f)
        {
            float[] HDH_summe = new float[12];
            if (ftheta_TK >= theta_HG)
            {
                return HDH_summe;
            }
            // Get Summe(DH) for innere Klassen
            for (float i = theta_uG + 1; i < theta_oG; i++)
            {
                float[] temp = this.Get_HP2018_DH(i, theta_HG, ftheta_i);
                for (short i1 = 0; i1 < 12; i1++)
                {
                    HDH_summe[i1] += temp[i1];
                }
            }
            // Add and weight edges
            float[] temp_uG = this.Get_HP2018_DH(theta_uG, theta_HG, ftheta_i);
            float[] temp_oG = this.Get_HP2018_DH(theta_oG, theta_HG, ftheta_i);
            for (short i1 = 0; i1 < 12; i1++)
            {
                // A flag halves its limit row. Example: both flags true with 40 Kh at each limit
                // adds 20 + 20.
                HDH_summe[i1] += temp_uG[i1] / (bHalfuG ? 2: 1) + temp_oG[i1] / (bHalfoG ? 2 : 1);
            }

            return HDH_summe;
        }

        /// <summary>
        /// count hours with temperature up to and including theta_x
        /// </summary>
        /// <param name="theta_x"></param>
        /// <returns></returns>
        public float[] Get_HP2018_HH(float theta_x)
        {
            float[] n_theta = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                if (this.m_Data.m_Part5_theta_e_1k[i] <= theta_x)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
            }

            return n_theta;

        }

        /// <summary>
        /// Getter for DIN 4701-10 hours for temperature &lt; THG.
        /// </summary>
        /// <param name="theta_HG"></param>
        /// <returns></returns>
        public float[] Get_HP2018_HHTk(float theta_HG)
        {
            float[] n_theta = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                // Rows below the limit count in full and a row equal to the limit counts half;
                // rows above are ignored.
                if (this.m_Data.m_Part5_theta_e_1k[i] < theta_HG)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
                if (this.m_Data.m_Part5_theta_e_1k[i] == theta_HG)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m] / 2;
                    }
                }
            }

            return n_theta;

        }

        /// <summary>
        /// Getter for temp hours at pTK based on DIN 4701-10 method (considering half temperature hours for limits together with previous interval if time measurement at ends of the intervals).
        /// </summary>
        /// <param name="thetaLim"></param>
        /// <returns></returns>
        public float[] Get_HP2025_HH(float thetaLim, bool bLimitIsHalf)
        {
            float[] n_theta = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                if (this.m_Data.m_Part5_theta_e_1k[i] < thetaLim)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
                // Separate from the "<" test above, so a row is never counted twice.
                if (this.m_Data.m_Part5_theta_e_1k[i] == thetaLim)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        if (bLimitIsHalf)
                        {
                            n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m] / 2;
                        }
                        else
                        {
                            n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                        }
                    }
                }
            }

            return n_theta;

        }

        /// <summary>
        /// get temp hours in interval limits [ptheta_lower; ptheta_upper];
        /// do not count values for ptheta_lower
        /// </summary>
        /// <param name="pFirstBin"></param>
        /// <returns></returns>
        public float[] Get_n_hours_i(float ptheta_lower, float ptheta_upper, bool pFirstBin)
        {
            float[] n_theta = new float[12];

            // Consider only range from theta_min to theta_t
            if (ptheta_lower > ptheta_upper)
            {
                return n_theta;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                //Include first value
                if (pFirstBin && ptheta_lower <= this.m_Data.m_Part5_theta_e_1k[i] && this.m_Data.m_Part5_theta_e_1k[i] <= ptheta_upper)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
                //Remove first value
                else if (!pFirstBin && ptheta_lower < this.m_Data.m_Part5_theta_e_1k[i] && this.m_Data.m_Part5_theta_e_1k[i] <= ptheta_upper)
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_theta[m] += this.m_Data.m_Part5_n_theta_1k[i][m];
                    }
                }
            }

            return n_theta;
        }

        /// <summary>
        /// get temp hours in interval limits [ptheta_lower; ptheta_upper]
        /// therein short interpolation by pFirstBin (for bin A(-15:17))
        /// and pLastBin (for bin F(9:13))
        /// </summary>
        /// <param name="pFirstBin"></param>
        /// <returns></returns>
        public float[] Get_n_hours_i_2011(float ptheta_lower, float ptheta_upper, bool pFirstBin, bool pLastBin)
        {
            float[] n_theta = new float[12];

            // Consider only range from theta_min to theta_t
            if (ptheta_lower >= ptheta_upper)
            {
                return n_theta;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                float act_theta = this.m_Data.m_Part5_theta_e_1k[i];

                // weighting of interval limits
                float abzug = 0;
                if (act_theta > ptheta_lower && act_theta < ptheta_upper)
                {
                    abzug = 1;
                }
                // Shared limit rows are split half and half between neighbouring bins. Only the
                // outermost limits of the first or last bin count in full.
                if (act_theta == ptheta_lower)
                {
                    if (pFirstBin)
                    {
                        abzug = 1;
                    }
                    else
                    {
                        abzug = 0.5f;
                    }
                }
                // Checked after the lower-limit test, so if both limits are equal the upper-limit
                // weight wins.
                if (act_theta == ptheta_upper)
                {
                    if (pLastBin)
                        abzug = 1;
                    else
                        abzug = 0.5f;
                }

                // sum up to match every interval
                for (int m = 0; m < 12; m++)
                {
                    // Each weighted row is rounded to whole hours before it is summed. Example: 7
                    // h * 0.5 = 3.5 rounds to 4, using banker's rounding this gives 4.
                    n_theta[m] += (float)System.Math.Round(this.m_Data.m_Part5_n_theta_1k[i][m] * abzug, 0);
                }
            }

            return n_theta;
        }

        /// <summary>
        /// get summed up temp hours for whole year
        /// </summary>
        /// <returns></returns>
        public float[] Get_n_year_hours_i(float ptheta_lower, float ptheta_upper)
        {
            // The casts truncate toward zero, so -2.7 becomes -2 and not -3.
            int theta_unten = (int)ptheta_lower;
            int theta_oben = (int)ptheta_upper;

            // The array is sized before the limits are checked: if the upper limit is below the
            // lower one, the size is zero or negative, and a negative size throws here.
            float[] n_theta = new float[theta_oben - theta_unten + 1];

            // Consider only range from theta_min to theta_t
            if (theta_unten > theta_oben)
            {
                theta_unten = theta_oben;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                int actT = (int)this.m_Data.m_Part5_theta_e_1k[i];
                // The upper limit is excluded, so the last slot of n_theta stays zero.
                if (actT >= theta_unten && actT < theta_oben)
                {
                    // Column 12 is read here, after the twelve monthly columns; this needs each
                    // row of m_Part5_n_theta_1k to have at least 13 entries.
                    n_theta[actT - theta_unten] = this.m_Data.m_Part5_n_theta_1k[i][12];
                }
            }

            return n_theta;
        }

        /// <summary>
        /// Getter for temperature-hours in boundary condition
        /// </summary>
        /// <param name="ptheta_x"></param>
        /// <param name="ptheta_t"></param>
        /// <param name="ptheta_i"></param>
        /// <returns></returns>
        public float[] Get_HDH_theta_x(float ptheta_x, float ptheta_t, float ptheta_i)
        {
            float[] n_DH_theta_x = new float[12];

            // Consider heating period only
            if (ptheta_x > ptheta_t)
            {
                ptheta_x = ptheta_t;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                // Assumes ascending row temperatures, and stops at the first row above the
                // (clamped) limit.
                if (!(this.m_Data.m_Part5_theta_e_1k[i] <= ptheta_x))
                {
                    break;
                }
                else
                {
                    for (int m = 0; m < 12; m++)
                    {
                        n_DH_theta_x[m] += this.m_Data.m_Part5_n_theta_1k[i][m] * (ptheta_i - this.m_Data.m_Part5_theta_e_1k[i]);
                    }
                }
            }
            return n_DH_theta_x;
        }

        /// <summary>
        /// Getter for temperature-hours in boundary condition (temperatures at the upper interval limit are not included in the interval, but half-weighted if needed until greater temperatures arise. this is approximation of data in DIN 4108-6 for better calculation method)
        /// </summary>
        /// <param name="ptheta_x"></param>
        /// <param name="ptheta_t"></param>
        /// <param name="ptheta_i"></param>
        /// <returns></returns>
        public float[] Get_HDH_theta_x_2011(float ptheta_x, float ptheta_t, float ptheta_i, bool bLastBin)
        {
            float[] n_DH_theta_x = new float[12];

            // Consider heating period only
            if (ptheta_x > ptheta_t)
            {
                ptheta_x = ptheta_t;
                // A clamped limit is the heating limit itself and is counted in full.
                bLastBin = true;
            }

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                float faktor = 0;
                float aktuell = this.m_Data.m_Part5_theta_e_1k[i];

                if (aktuell < ptheta_x)
                {
                    faktor = 1.0f;
                }
                // The limit row counts half unless it closes the last bin.
                if (aktuell == ptheta_x)
                {
                    if (bLastBin)
                        faktor = 1.0f;
                    else
                        faktor = 0.5f;
                }

                for (int m = 0; m < 12; m++)
                {
                    n_DH_theta_x[m] += this.m_Data.m_Part5_n_theta_1k[i][m] * (ptheta_i - aktuell) * faktor;
                }
            }
            return n_DH_theta_x;
        }


        /// <summary>
        /// Getter for temperature-hours in boundary condition DIN 4701-10 method
        /// </summary>
        /// <param name="theta_x"></param>
        /// <param name="theta_t"></param>
        /// <param name="theta_i"></param>
        /// <param name="bLastBin"></param>
        /// <returns></returns>
        public float[] Get_HDH_theta_x_2018(float theta_x, float theta_t, float theta_i, bool bLastBin)
        {
            float[] n_DH_theta_x = new float[12];

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                if (this.m_Data.m_Part5_theta_e_1k[i] <= theta_x)
                {
                    //Get Summe(n*DH) for innere Klassen (< theta_x)
                    float[] temp = this.Get_HP2018_DH(this.m_Data.m_Part5_theta_e_1k[i], theta_t, theta_i);
                    for (short i1 = 0; i1 < 12; i1++)
                    {
                        n_DH_theta_x[i1] += temp[i1];
                    }
                }
            }
            
            return n_DH_theta_x;

        }

        /// <summary>
        /// Getter for temperature-hours in boundary condition based on DIN 4701-10 with half-weighted degree hours
        /// </summary>
        /// <param name="theta_x"></param>
        /// <param name="theta_t"></param>
        /// <param name="theta_i"></param>
        /// <param name="bHalf"></param>
        /// <returns></returns>
        public float[] Get_HDH_theta_x_2025(float theta_x, float theta_t, float theta_i, bool bHalf)
        {
            float[] n_DH_theta_x = new float[12];
            // The limit is clamped to theta_t, and only the row at the clamped limit can be
            // halved.
            float ftheta_x = Math.Min(theta_x, theta_t);

            for (int i = 0; i < this.m_Data.m_Part5_theta_e_1k.Length; i++)
            {
                if (this.m_Data.m_Part5_theta_e_1k[i] <= ftheta_x)
                {
                    //Get Summe(n*DH) for innere Klassen (< theta_x)
                    float[] temp = this.Get_HP2025_DH(this.m_Data.m_Part5_theta_e_1k[i], theta_i, (bHalf && this.m_Data.m_Part5_theta_e_1k[i] == ftheta_x));
                    for (short i1 = 0; i1 < 12; i1++)
                    {
                        n_DH_theta_x[i1] += temp[i1];
                    }
                }
            }

            return n_DH_theta_x;

        }

        /// <summary>
        /// Getter for operating point
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float Get_theta_OperatingPoint(short pBin)
        {
            // m_Data.m_Part5_OperatingPointClass[0] contains operating condition of class 1
            // parameter for pBin runs from 0-4, m_Data.m_Part5_OperatingPointClass from 0-3 
            return this.m_Data.m_Part5_OperatingPointClass[pBin];
        }

        /// <summary>
        /// Getter for upper limit of Class
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float Get_theta_upper(short pBin)
        {
            // m_Data.m_Part5_UpperClassLimit[0] contains UpperLimit of class 1
            // parameter for pBin runs from 0-4, m_Data.m_Part5_UpperClassLimit from 0-3 
            return this.m_Data.m_Part5_UpperClassLimit[pBin];
        }

        /// <summary>
        /// Getter for lower limit of Class
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float Get_theta_lower(short pBin)
        {
            return this.m_Data.m_Part5_LowerClassLimit[pBin];
        }


        /// <summary>
        /// Getter for upper limit of Class
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float Get_theta_upper_2025(short pBin)
        {
            switch (pBin)
            {
                case ((short)P5Enum_OperationHoursMethods.DIN18599_A):
                    return -3.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_E):
                    return 4.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_G):
                    return 15.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_I):
                    return 35.0f;
                default:
                    return -3.0f;
            }
        }

        /// <summary>
        /// Getter for lower limit of Class
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float Get_theta_lower_2025(short pBin)
        {
            switch (pBin)
            {
                case ((short)P5Enum_OperationHoursMethods.DIN18599_A):
                    return -15.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_E):
                    return -2.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_G):
                    return 4.0f;
                case ((short)P5Enum_OperationHoursMethods.DIN18599_I):
                    return 15.0f;
                default:
                    return -15.0f;
            }
        }

        /// <summary>
        /// Getter per class of temperature hours
        /// </summary>
        /// <param name="pBin"></param>
        /// <returns></returns>
        public float[] Get_t_i(short pBin)
        {
            float[] ret = new float[12];

            for (int i = 0; i < 12; i++)
            {
                ret[i] = this.m_Data.m_Part5_n_theta_Classes[pBin][i];
            }
            return ret;
        }

        /// <summary>
        /// Getter per class of all temperature hours
        /// </summary>
        /// <returns></returns>
        public float[] Get_t_i_all()
        {
            float[] ret = new float[12];
            // Sums classes 0 to 3; m_Part5_n_theta_Classes needs at least four rows.
            for (short i = 0; i != 4; i++)
            {
                for (int m = 0; m < 12; m++)
                {
                    ret[m] += this.m_Data.m_Part5_n_theta_Classes[i][m];
                }
            }
            return ret;
        }

        /// <summary>
        /// Getter for brine temperature based on bi-linear interpolation
        /// </summary>
        /// <param name="ptheta_OutsideAir"></param>
        /// <returns></returns>
        public float Get_theta_Brine(float ptheta_OutsideAir)
        {
            // The brine and groundwater tables must each hold at least 10 points, or the copy
            // below throws. Outside the table the value is extrapolated, not clamped.
            s21DPoint[] lookupTable = new s21DPoint[10];

            //Creation of needed table
            for (int i = 0; i < lookupTable.Length; i++)
            {
                lookupTable[i] = new s21DPoint();
                lookupTable[i] = this.m_Data.m_Part5_theta_Brine_OutsideAir[i];
            }

            return Interpolation.InterAndExtrapolateArray(lookupTable, ptheta_OutsideAir);
        }

        /// <summary>
        /// Getter for theta Groundwater
        /// </summary>
        /// <param name="ptheta_OutsideAir"></param>
        /// <returns></returns>
        public float Get_theta_GroundWater(float ptheta_OutsideAir)
        {
            s21DPoint[] lookupTable = new s21DPoint[10];

            //Creation of needed table
            for (int i = 0; i < lookupTable.Length; i++)
            {
                lookupTable[i] = new s21DPoint();
                lookupTable[i] = this.m_Data.m_Part5_theta_GroundWater_OutsideAir[i];
            }

            return Interpolation.InterAndExtrapolateArray(lookupTable, ptheta_OutsideAir);
        }


        /// <summary>
        /// Getter for theta_OutsideAir_m
        /// </summary>
        /// <returns></returns>
        public float[] Get_theta_OutsideAir_m()
        {
            // Returns the shared array itself, not a copy. A caller that changes it changes the
            // data for every user, unlike Get_f_M_P5, which clones.
            return this.m_Data.m_Part5_theta_e_Monthly;
        }

        /// <summary>
        /// Getter for theta_Brine_m
        /// </summary>
        /// <returns></returns>
        public float[] Get_theta_Brine_m()
        {
            return this.m_Data.m_Part5_theta_Brine_Monthly;
        }

        /// <summary>
        /// Getter for theta_Brine_Downhole_m
        /// </summary>
        /// <returns></returns>
        public float[] Get_theta_Brine_Downhole_m()
        {
            return this.m_Data.m_Part5_theta_Brine_Downhole_Monthly;
        }

        /// <summary>
        /// Getter for theta_GroundWater_m
        /// </summary>
        /// <returns></returns>
        public float[] Get_theta_GroundWater_m()
        {
            return this.m_Data.m_Part5_theta_GroundWater_Monthly;
        }

        /// <summary>
        /// heat pump part load method to consider effect of different heat exchanger on efficiency
        /// method very similar to P58_P_hp building methord
        /// </summary>
        /// <param name="deltatheta_B"></param>
        /// <param name="deltatheta_M"></param>
        /// <returns></returns>
        public float Get_f_deltatheta(float pdeltatheta_B, float pdeltatheta_M)
        {
            return Interpolation.Get_2DInterpolation(pdeltatheta_B, pdeltatheta_M, this.m_Data.m_Part5_f_deltatheta);
        }
        

        /// <summary>
        /// Get array containing COP-Points for all Bins and COP at 35° or 50° sink temp
        /// </summary>
        /// <param name="pType"></param>
        /// <param name="pSourceType"></param>
        /// <param name="pOutletSinkTemperature"></param>
        /// <param name="pAge"></param>
        /// <returns></returns>
        public ArrayList Get_COP_i_allBins(short pType, short pSourceType, short pAbsorptionMediumType, float pOutletSinkTemperature, short pAge)
        {
            short i, n = 0;
            short category = 2;
            ArrayList liste = new ArrayList();

            // Age classes: after 1994 -> 0, 1979 to 1994 -> 1, before 1979 -> 2.
            if (pAge > 1994)
            {
                category = 0;
            }
            else if (pAge >= 1979 && pAge <= 1994)
            {
                category = 1;
            }
            else if (pAge < 1979)
            {
                category = 2;
            }

            if (pType == (short)P58EnumHeatpumpType.Electrical_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            // If the sink temperature matches none of the listed ones (checked
                            // with CompareFloats3), nothing is added and the list is returned
                            // empty.
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToWater35[i].fy[category]);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToWater50[i].fy[category]);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Brine:
                        n = 3;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_BrineToWater35[i].fy[category]);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_BrineToWater50[i].fy[category]);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Water:
                        n = 2;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_WaterToWater35[i].fy[category]);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_WaterToWater50[i].fy[category]);
                            }
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Gas_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 40))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToWaterGas40[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToWaterGas50[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 55))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToWaterGas55[i].fy);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Air_To_Air:
                        n = 6;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 20))
                            {
                                liste.Add(this.m_Data.m_Part5_COP_i_AirToAirGas20[i].fy);
                            }
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Absorption_Heat_Pump)
            {
                if (pSourceType == (short)P58EnumSourceType.Absorption)
                {
                    // Medium 0 and 1 are given as literals here; Get_Phi_g_i_allBins uses
                    // P5Enum_AbsorpMedium for the same choice.
                    switch (pAbsorptionMediumType)
                    {
                        case 0:     // NH3/H2O
                            n = 5;
                            for (i = 0; i < n; i++)
                            {
                                if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 40))
                                {
                                    liste.Add(this.m_Data.m_Part5_COP_i_NH3ToH2O40[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                                {
                                    // The 50 degree request reads the NH3/H2O 45 table.
                                    liste.Add(this.m_Data.m_Part5_COP_i_NH3ToH2O45[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 55))
                                {
                                    liste.Add(this.m_Data.m_Part5_COP_i_NH3ToH2O55[i].fy);
                                }
                            }
                            break;
                        case 1: // H2O/LiBr
                            n = 3;
                            for (i = 0; i < n; i++)
                            {
                                if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 30))
                                {
                                    liste.Add(this.m_Data.m_Part5_COP_i_H2OToLiBr30[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 34))
                                {
                                    liste.Add(this.m_Data.m_Part5_COP_i_H2OToLiBr34[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 37))
                                {
                                    liste.Add(this.m_Data.m_Part5_COP_i_H2OToLiBr37[i].fy);
                                }
                            }
                            break;
                    }
                }
            }
            return liste;
        }

        /// <summary>
        /// Get array containing Phi-Points for all Bins at 35° or 50° sink temp
        /// </summary>
        /// <param name="pType"></param>
        /// <param name="pSourceType"></param>
        /// <param name="pOutletSinkTemperature"></param>
        /// <returns></returns>
        public ArrayList Get_Phi_g_i_allBins(short pType, short pSourceType, short pAbsorptionMediumType, float pOutletSinkTemperature)
        {
            short i, n = 0;
            ArrayList liste = new ArrayList();
            if (pType == (short)P58EnumHeatpumpType.Electrical_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWater35[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWater50[i].fy);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Brine:
                        n = 3;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_BrineToWater35[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_BrineToWater50[i].fy);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Water:
                        n = 2;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 35))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_WaterToWater35[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_WaterToWater50[i].fy);
                            }
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Gas_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 40))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWaterGas40[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWaterGas50[i].fy);
                            }
                            else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 55))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWaterGas55[i].fy);
                            }
                        }
                        break;
                    case (short)P58EnumSourceType.Air_To_Air:
                        n = 6;
                        for (i = 0; i < n; i++)
                        {
                            if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 20))
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToAirGas20[i].fy);
                            }
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Absorption_Heat_Pump)
            {
                if (pSourceType == (short)P58EnumSourceType.Absorption)
                {
                    switch (pAbsorptionMediumType)
                    {
                        case (short)P5Enum_AbsorpMedium.NH3H2O:
                            n = 5;
                            for (i = 0; i < n; i++)
                            {
                                if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 40))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_NH3ToH2O40[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 50))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_NH3ToH2O45[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 55))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_NH3ToH2O55[i].fy);
                                }
                            }
                            break;
                        case (short)P5Enum_AbsorpMedium.H2OLiBr:
                            n = 3;
                            for (i = 0; i < n; i++)
                            {
                                if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 30))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_H2OToLiBr30[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 34))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_H2OToLiBr34[i].fy);
                                }
                                else if (DIN18599Utilities.Utilities.CompareFloats3(pOutletSinkTemperature, 37))
                                {
                                    liste.Add(this.m_Data.m_Part5_Phi_g_i_H2OToLiBr37[i].fy);
                                }
                            }
                            break;
                    }
                }
            }
            return liste;
        }

        /// <summary>
        /// Calculate boilerfactorK for considering losses during DHW-heating in P8
        /// acc. to DIN V 18599-8
        /// </summary>
        /// <returns></returns>
        public float getBoilerFactorKForDHW(P58HeatGeneratorBoilerComponent pBoiler)
        {
            // Casts with "as": if the generator is not a P58HeatGeneratorBoiler, reading
            // enumBoilerType throws.
            P58HeatGeneratorBoiler BoilerPart2 = pBoiler.Generator as P58HeatGeneratorBoiler;
            switch ((HgBoilerType)BoilerPart2.enumBoilerType)
            {
                case HgBoilerType.LowTemperatureBoiler:
                    return 0.0004f;
                case HgBoilerType.CondensingBoiler:
                    // The condensing subtypes are told apart by the underlying value of the enum:
                    // below 2 gives the higher factor.
                    if ((int)BoilerPart2.enumBoilerTypeAdditional < 2)
                    {
                        return 0.002f;
                    }
                    else
                    {
                        return 0.0004f;
                    }
                default:
                    return 0.0f;
            }
        }

        /// <summary>
        /// Get array of thetaSource for all Bins
        /// </summary>
        /// <param name="pType"></param>
        /// <param name="pSourceType"></param>
        /// <param name="pAbsorptionMediumType"></param>
        /// <returns></returns>
        public ArrayList Get_theta_source_i_allBins(short pType, short pSourceType, short pAbsorptionMediumType)
        {
            short i, n = 0;
            ArrayList liste = new ArrayList();

            if (pType == (short)P58EnumHeatpumpType.Electrical_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            // The source temperatures are always taken from the first sink table
                            // of each type, so all sink tables of a type must share the same
                            // source points.
                            liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWater35[i].fx);
                        }
                        break;
                    case (short)P58EnumSourceType.Brine:
                        n = 3;
                        for (i = 0; i < n; i++)
                        {
                            liste.Add(this.m_Data.m_Part5_Phi_g_i_BrineToWater35[i].fx);
                        }
                        break;
                    case (short)P58EnumSourceType.Water:
                        n = 2;
                        for (i = 0; i < n; i++)
                        {
                            liste.Add(this.m_Data.m_Part5_Phi_g_i_WaterToWater35[i].fx);
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Gas_Operated_Heat_Pump)
            {
                switch (pSourceType)
                {
                    case (short)P58EnumSourceType.Air:
                        n = 5;
                        for (i = 0; i < n; i++)
                        {
                            liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToWaterGas40[i].fx);
                        }
                        break;
                    case (short)P58EnumSourceType.Air_To_Air:
                        n = 6;
                        for (i = 0; i < n; i++)
                        {
                            liste.Add(this.m_Data.m_Part5_Phi_g_i_AirToAirGas20[i].fx);
                        }
                        break;
                }
            }
            else if (pType == (short)P58EnumHeatpumpType.Absorption_Heat_Pump)
            {
                if (pSourceType == (short)P58EnumSourceType.Absorption)
                {
                    switch (pAbsorptionMediumType)
                    {
                        case (short)P5Enum_AbsorpMedium.NH3H2O:
                            n = 5;
                            for (i = 0; i < n; i++)
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_NH3ToH2O40[i].fx);
                            }
                            break;
                        case (short)P5Enum_AbsorpMedium.H2OLiBr:
                            n = 3;
                            for (i = 0; i < n; i++)
                            {
                                liste.Add(this.m_Data.m_Part5_Phi_g_i_H2OToLiBr30[i].fx);
                            }
                            break;
                    }
                }
            }
            return liste;
        }

        /// <summary>
        /// part load efficiency correction factor for power less heat pumps
        /// </summary>
        /// <returns></returns>
        public float Get_f_pl(short pHeatPumpDrive, short pTypeHeatDistribution, float pFC, float pWaterContent, short pSystemType, float pDistancePipes)
        {
            s21DPoint[] arrayPaar = new s21DPoint[10];
            s22DPoint[] arrayT_y = new s22DPoint[3];

            //Handling for electrical and gas operated heat pumps to get maxmimum efficiency
            if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Electric_Motor)
            {
                switch (pTypeHeatDistribution)
                {
                    //Fan coils and radiaotors not insid storage tank
                    case (short)P58EnumFanCoilRadiatorLocation.FanCoils_Radiators_outside_Buffer_ViaWaterContent:
                        // The table values are in percent; 0.01 turns them into a factor, whereas
                        // Get_f_pl_2011 returns the raw table value.
                        return 0.01f * Interpolation.Get_2DInterpolation(pFC, pWaterContent, this.m_Data.m_Part5_f_pl_FanCoilRadiator);
                    //Floor heating
                    case (short)P58EnumHeatpumpTypeHeatDistribution.FloorHeating:
                        for (int i = 0; i < 3; i++)
                        {
                            arrayT_y[i] = new s22DPoint();
                            arrayT_y[i] = this.m_Data.m_Part5_f_pl_FloorHeating[pSystemType][i];
                        }
                        return 0.01f * Interpolation.Get_2DInterpolation(pFC, pDistancePipes, arrayT_y);
                    //Direct evaporation
                    case (short)P58EnumHeatpumpTypeHeatDistribution.DirectEvaporation:
                        for (int i = 0; i < 10; i++)
                        {
                            arrayPaar[i] = new s21DPoint();
                            arrayPaar[i] = this.m_Data.m_Part5_f_pl_DirectEvaporation[pSystemType][i];
                        }
                        return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
                    default:
                        return 0.0f;
                }
            }
            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Gas_Engine)
            {
                for (int i = 0; i < 10; i++)
                {
                    arrayPaar[i] = new s21DPoint();
                    arrayPaar[i] = this.m_Data.m_Part5_C_dt_Absorption[i];
                }
                return 0.01f * Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
            }
            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Absorption)
            {
                return 1.0f;
            }

            return 1.0f;
        }

        /// <summary>
        /// part load efficiency correction factor for power less heat pumps acc. to DIN 4701-10 / Rev. 2
        /// </summary>
        /// <returns></returns>
        public float Get_f_pl_2011(short pHeatPumpDrive, short pTypeHeatDistribution, float pFC, float pWaterContent, short pSystemType, float pDistancePipes, short pType, short pTypeAirToAirHP)
        {
            s21DPoint[] arrayPaar = new s21DPoint[10];
            s22DPoint[] arrayT_y = new s22DPoint[3];

            // Mapping between values in air-air heat pump enum and COP enum
            if (pTypeAirToAirHP > 1)
            {
                pTypeAirToAirHP--;
            }
            if (pTypeAirToAirHP > 2)
            {
                pTypeAirToAirHP--;
            }

            //Handling for electrical and gas operated heat pumps to get maxmimum efficiency
            if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Electric_Motor)
            {
                if (pType == (short)HeatPump.AirToAir)
                {
                    //Direct evaporation
                    for (int i = 0; i < 10; i++)
                    {
                        arrayPaar[i] = new s21DPoint();
                        arrayPaar[i] = this.m_Data.m_Part5_f_pl_DirectEvaporation[pTypeAirToAirHP][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
                }

                switch (pTypeHeatDistribution)
                {
                    //Fan coils and radiators not inside storage tank
                    case (short)P58EnumFanCoilRadiatorLocation.FanCoils_Radiators_outside_Buffer_ViaWaterContent:
                        return Interpolation.Get_2DInterpolation(pFC, pWaterContent, this.m_Data.m_Part5_f_pl_FanCoilRadiator);
                    //Floor heating
                    case (short)P58EnumHeatpumpTypeHeatDistribution.FloorHeating:
                        for (int i = 0; i < 3; i++)
                        {
                            arrayT_y[i] = new s22DPoint();
                            arrayT_y[i] = this.m_Data.m_Part5_f_pl_FloorHeating[pSystemType][i];
                        }
                        return Interpolation.Get_2DInterpolation(pFC, pDistancePipes, arrayT_y);
                    //Direct evaporation
                    case (short)P58EnumHeatpumpTypeHeatDistribution.DirectEvaporation:
                        for (int i = 0; i < 10; i++)
                        {
                            arrayPaar[i] = new s21DPoint();
                            arrayPaar[i] = this.m_Data.m_Part5_f_pl_DirectEvaporation[pSystemType][i];
                        }
                        return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);

                    default:
                        return 0.0f;
                }

            }

            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Gas_Engine)
            {
                for (int i = 0; i < 10; i++)
                {
                    arrayPaar[i] = new s21DPoint();
                    arrayPaar[i] = this.m_Data.m_Part5_C_dt_Absorption[i];
                }
                return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
            }
            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Absorption)
            {
                return 1.0f;
            }

            return 1.0f;
        }

        /// <summary>
        /// part load efficiency correction factor for power less heat pumps acc. to DIN 4701-10 2017
        /// </summary>
        /// <returns></returns>
        public float Get_f_pl_2018(short pHeatPumpDrive, short pTypeHeatDistribution, float pFC, short pType, short pTypeAirToAirHP)
        {
            s21DPoint[] arrayPaar = new s21DPoint[10];
            int index = 0;

            // Mapping between values in air-air heat pump enum and COP enum
            if (pTypeAirToAirHP > 1)
            {
                pTypeAirToAirHP--;
            }
            if (pTypeAirToAirHP > 2)
            {
                pTypeAirToAirHP--;
            }

            //Handling for electrical and gas operated heat pumps to get maxmimum efficiency
            if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Electric_Motor)
            {
                if (pType == (short)HeatPump.AirToAir)
                {
                    // add more combinations: 0: - 1: + 2: n - 3: r
                    for (int i = 0; i < 10; i++)
                    {
                        arrayPaar[i] = new s21DPoint();
                        arrayPaar[i] = this.m_Data.m_Part5_f_pint_2018_Air[pTypeAirToAirHP][i];
                    }
                    return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
                }
                // Index for the selected heating distribution in m_Data.m_Part5_f_pint
                // see "sheet_index P58 part 5.9 f_pint" in data_tables for index calculations
                HpTypeHeatDistribution tempHPHD = (HpTypeHeatDistribution)pTypeHeatDistribution;

                switch (tempHPHD)
                {
                    case HpTypeHeatDistribution.FanCoilUnit_Radiator:
                        index = 0;
                        break;
                    case HpTypeHeatDistribution.FanCoilUnit_Radiator_Storage:
                        index = 1;
                        break;
                    case HpTypeHeatDistribution.FloorHeating:
                        index = 2;
                        break;
                    case HpTypeHeatDistribution.DirectEvaporation:
                        index = 3;
                        break;
                    // A distribution that is not listed falls back to row 0 (fan coil or
                    // radiator).
                    default:
                        break;
                }
                for (int i = 0; i < 10; i++)
                {
                    arrayPaar[i] = new s21DPoint();
                    arrayPaar[i] = this.m_Data.m_Part5_f_pint_2018_Water[index][i];
                }
                return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
            }

            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Gas_Engine)
            {
                for (int i = 0; i < 10; i++)
                {
                    // A missing absorption table gives a neutral factor of 1 instead of an
                    // exception.
                    if (this.m_Data.m_Part5_C_dt_Absorption == null)
                        return 1.0f;
                    arrayPaar[i] = new s21DPoint();
                    arrayPaar[i] = this.m_Data.m_Part5_C_dt_Absorption[i];
                }
                return Interpolation.InterpolateNonAequidistantArray(arrayPaar, pFC);
            }
            else if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Absorption)
            {
                return 1.0f;
            }

            return 1.0f;
        }

        /// <summary>
        /// Returns the value of the first boundary whose age limit is not below the generator age
        /// </summary>
        /// <param name="pBoundaries"></param>
        /// <param name="pGeneratorAge"></param>
        /// <returns></returns>
        private float? CheckBoundaries(s21DPoint[] pBoundaries, int pGeneratorAge)
        {
            for (int i = 0; i < pBoundaries.Length; i++)
            {
                // The age limits in fx must be ascending; the first limit not below the age wins.
                // Example: limits 1978, 1994, 2999 and age 1990 pick the 1994 entry. If none fits,
                // null is returned.
                if (pBoundaries[i] != null && pGeneratorAge <= pBoundaries[i].fx)
                {
                    return pBoundaries[i].fy;
                }
            }
            return null;
        }

        /// <summary>
        /// Getter for accuracy class value ff_hydr from table 24
        /// </summary>
        /// <param name="pHydraulicBalance"></param>
        /// <returns></returns>
        public float Get_ff_hydr(short pHydraulicBalance)
        {
            if (pHydraulicBalance > 2)
            {
                pHydraulicBalance = 2;
            }

            return this.m_Data.m_Part5_f_hydr[pHydraulicBalance];
        }

        /// <summary>
        /// Getter for system efficiency for TABS
        /// </summary>
        /// <param name="pTABSControl"></param>
        /// <returns></returns>
        public float Get_eta_h_ce_TABS(short pTABSControl)
        {
            return this.m_Data.m_Part5_eta_h_ce_TABS[pTABSControl];
        }

        #region Parameters for Energy Calculations - Table 16 DIN 18599-5

        #region Getters

        public float Get_Theta_L_HallHeating_WarmAir(short pVentilation, short pBlowOff, short pAirOutlet)
        {
            // Ventilation modes beyond warm air only have a single blow-off/outlet entry.
            if (pVentilation > (short)P58EnumHallVentilation.Warm_Air_Only)
            {
                pBlowOff = (short)P58EnumHallBlowOff.No_Additionally_Havc;
                pAirOutlet = (short)P58EnumHallAirOutlet.Not_relevant;
            }

            return this.m_Data.m_Part5_Theta_L_Hall_WarmAir[pVentilation][pBlowOff][pAirOutlet];
        }

        #endregion

        #endregion

        #region Parameters for Energietic Calculations - Table 17 DIN 18599-5

        #region Getters

        public float Get_Theta_L_HallHeating_Radiation(short pRadiantType, short pRadiantSubType)
        {
            if (pRadiantType == (short)P58EnumHallRadiantType.Light_Tubes || pRadiantType == (short)P58EnumHallRadiantType.Infrared_Light_Tubes)
            {
                // Light tubes with an infrared subtype are read from the infrared row.
                if (pRadiantType == (short)P58EnumHallRadiantType.Light_Tubes && pRadiantSubType > (short)P58EnumHallRadiantSubType.Infrared_Light_Tubes_Open)
                {
                    pRadiantType = (short)P58EnumHallRadiantType.Infrared_Light_Tubes;
                }
            }
            else
            {
                // Non-tube types have only subtype column 0.
                pRadiantSubType = 0;
            }

            return this.m_Data.m_Part5_Theta_L_Hall_Radiation[pRadiantType][pRadiantSubType];
        }

        /// <summary>
        /// Getter for eta_b_HallHeating - Radiation
        /// </summary>
        /// <param name="pRadiantType"></param>
        /// <param name="pRadiantSubType"></param>
        /// <returns></returns>
        public float Get_eta_b_HallHeating_Radiation(short pRadiantType, short pRadiantSubType)
        {
            if (pRadiantType == (short)P58EnumHallRadiantType.Light_Tubes || pRadiantType == (short)P58EnumHallRadiantType.Infrared_Light_Tubes)
            {
                if (pRadiantType == (short)P58EnumHallRadiantType.Light_Tubes && pRadiantSubType > (short)P58EnumHallRadiantSubType.Infrared_Light_Tubes_Open)
                {
                    pRadiantType = (short)P58EnumHallRadiantType.Infrared_Light_Tubes;
                }
            }
            else
            {
                pRadiantSubType = 0;
            }

            return this.m_Data.m_Part5_eta_b_Hall_Radiation[pRadiantType][pRadiantSubType];
        }

        /// <summary>
        /// Getter for eta_b_HallHeating - Floor
        /// </summary>
        /// <param name="pInsulationType"></param>
        /// <param name="pCoverType"></param>
        /// <returns></returns>
        public float Get_eta_b_HallHeating_Floor(short pInsulationType, short pCoverType)
        {

            return this.m_Data.m_Part5_eta_b_Hall_Floor[pInsulationType][pCoverType];
        }

        #endregion

        #region Getters

        public float Get_R_F(short pEnumType)
        {
            return this.m_Data.m_Part5_R_F[pEnumType];
        }

        #endregion

        #region Getters

        public float Get_f_Radiant(short pEnumType)
        {
            return this.m_Data.m_Part5_f_Radiant[pEnumType];
        }

        #endregion

        #endregion

        #region Parameters for auxiliary heating power acc. to P2018 Table 42

        /// <summary>
        /// Get for P_h_ce_aux_Decentral according to 4701-10:2017 Table 42
        /// </summary>
        /// <param name="fDesign"></param>
        /// <param name="pEnumType"></param>
        /// <returns></returns>
        public float Get_f_h_ce_aux_Decentral(float fDesign, short pEnumType)
        {
            // special cases
            if (fDesign >= -0.5f)
            {
                return fDesign;
            }

            return this.m_Data.m_Part5_f_h_ce_aux_Decentral[pEnumType];
        }

        /// <summary>
        /// Get for P_h_ce_aux_Decentral according to 4701-10:2017 Table 43
        /// </summary>
        /// <param name="fDesign"></param>
        /// <param name="pEnumType"></param>
        /// <returns></returns>
        public float Get_f_h_ce_aux_Central(float fDesign, short pEnumType)
        {
            // special cases
            if (fDesign >= -0.5f)
            {
                return fDesign;
            }

            return this.m_Data.m_Part5_f_h_ce_aux_Central[pEnumType];
        }
        #endregion

        #region Getters for DIN 18599-8:2024 Tab27 - Pipe Length Coefficients

        /// <summary>
        /// Getter 
        /// </summary>
        /// <param name="pNetworkType"></param>
        /// <param name="pBuildingGroup"></param>
        /// <param name="pPipeType"></param>
        /// <returns></returns>
        public void Get_c_PipeLengthFactor(short pNetworkType,
                                           short pBuildingGroup,
                                           short pPipeType,
                                           ref float c1,
                                           ref float c2,
                                           ref float c3)
        {

            c1 = this.m_Data.m_Part5_c1[pNetworkType][pBuildingGroup][pPipeType];
            c2 = this.m_Data.m_Part5_c2[pNetworkType][pBuildingGroup][pPipeType];
            c3 = this.m_Data.m_Part5_c3[pNetworkType][pBuildingGroup][pPipeType];
        }
        /// <summary>
        /// Getter 
        /// </summary>
        /// <param name="pNetworkType"></param>
        /// <param name="pBuildingGroup"></param>
        /// <param name="pPipeType"></param>
        /// <returns></returns>
        public void Get_c_PipeLengthFactor_DHW(short pNetworkType,
                                           short pBuildingGroup,
                                           short pPipeType,
                                           short pZones,
                                           ref float c1,
                                           ref float c2,
                                           ref float c3,
                                           ref float c4)
        {

            // Building groups wrap modulo 4. Example: group 5 uses row 1.
            c1 = this.m_Data.m_Part8_c1[pNetworkType][pZones][pBuildingGroup % 4][pPipeType];
            c2 = this.m_Data.m_Part8_c2[pNetworkType][pZones][pBuildingGroup % 4][pPipeType];
            c3 = this.m_Data.m_Part8_c3[pNetworkType][pZones][pBuildingGroup % 4][pPipeType];
            c4 = this.m_Data.m_Part8_c4[pNetworkType][pZones][pBuildingGroup % 4][pPipeType];
        }

        #endregion

        #region Getters for DIN 18599-3::2018 Tab23 - Generation Efficiency

        /// <summary>
        /// Getter for DIN 18599-3::2018 Tab23 - Generation Efficiency
        /// </summary>
        /// <returns></returns>
        public float Get_eta_h_gen(short pHallHeatingType, short pHalHeatingTypeDetailed)
        {
            return this.m_Data.m_Part5_eta_h_gen[pHallHeatingType][pHalHeatingTypeDetailed];
        }

        #endregion

        #region Getters to compare models with TRNSYS software

        /// <summary>
        /// Getter for ACS HP COP Points
        /// </summary>
        /// <returns></returns>
        public void GetHeatPumpSinks(short pHeatPumpType, short pAirToAirType, short pHeatPumpDrive, ArrayList pList)
        {
            // special handling for gas powered HP, because only one COP sink
            if (pHeatPumpDrive == (short)P58EnumHeatpumpDriveType.Gas_Engine)
            {
                // hardcoded as in TRNSYS software, because Gas COP categories not available in the excel tables
                pList.Add(40.0f);
                pList.Add(50.0f);
                pList.Add(55.0f);
                return;
            }

            // handling for categories and air to air heat pumps
            if (pHeatPumpType != (short)HeatPump.AirToAir)
            {
                pAirToAirType = 0;
            }

            // add values to indicated list
            if (this.m_Data.m_Part5_COP_Sinks[pHeatPumpType][pAirToAirType] != null)
            {
                foreach (float temp in this.m_Data.m_Part5_COP_Sinks[pHeatPumpType][pAirToAirType])
                {
                    pList.Add(temp);
                }
            }
        }

        /// <summary>
        /// Getter for ACS HP Source Points
        /// </summary>
        public void GetHeatPumpSources(short pHeatPumpType, short pAirToAirType, ArrayList pList)
        {
            // handling for categories and air to air heat pumps
            if (pHeatPumpType != (short)HeatPump.AirToAir)
            {
                pAirToAirType = 0;
            }

            // add values to indicated list
            if (this.m_Data.m_Part5_COP_Sources[pHeatPumpType][pAirToAirType] != null)
            {
                foreach (float temp in this.m_Data.m_Part5_COP_Sources[pHeatPumpType][pAirToAirType])
                {
                    pList.Add(temp);
                }
            }
        }

        /// <summary>
        /// Getter for ACS HP COP or Phi Points
        /// </summary>
        public void GetHeatPumpCOPorPhi(short pHeatPumpType, short pAirToAirType, short pAge, bool bPhi, float pSinkTemperature, ArrayList pList)
        {
            // handling for categories and air to air heat pumps
            if (pHeatPumpType != (short)HeatPump.AirToAir)
            {
                pAirToAirType = 0;
            }

            // older categories are different for air to air heat pumps
            short category = 0;
            if (bPhi)
            {
                category = 0;
            }
            else if (pHeatPumpType == (short)HeatPump.AirToAir)
            {
                // Air-to-air pumps use their own age limits (2003, 1998) and have no VeryOld
                // class.
                if (pAge >= 2003) { category = (short)P5Enum_COP.Newest; }
                else if (pAge >= 1998) { category = (short)P5Enum_COP.Newer; }
                else { category = (short)P5Enum_COP.Old; }
            }
            else
            {
                if (pAge >= 2010) { category = (short)P5Enum_COP.Newest; }
                else if (pAge >= 1994) { category = (short)P5Enum_COP.Newer; }
                else if (pAge >= 1979) { category = (short)P5Enum_COP.Old; }
                else { category = (short)P5Enum_COP.VeryOld; }
            }

            // round sink value from years, as tables use full numbers
            pSinkTemperature = (float)Math.Round(pSinkTemperature);

            // lookup proper table with sink temperature and category
            int sinkTempNumber = m_Data.m_Part5_COP_Sinks[pHeatPumpType][pAirToAirType].ToList().IndexOf(pSinkTemperature);
            for (int i = 0; i < 4; i++)
            {
                // Zero entries mark points that do not exist and are skipped.
                if (m_Data.m_Part5_COP_Phi[pHeatPumpType][pAirToAirType][sinkTempNumber][i][category] > 0.0001f)
                {
                    pList.Add(m_Data.m_Part5_COP_Phi[pHeatPumpType][pAirToAirType][sinkTempNumber][i][category]);
                }
            }
        }

        /// <summary>
        /// Get Closest point in list
        /// </summary>
        public float GetClosestPoint(float pValue, ArrayList pList)
        {
            if (pList.Count > 0)
            {
                // use smallest value, if approximate value is out of bounds
                if (pValue < (float)pList[0])
                {
                    return (float)pList[0];
                }

                // compare all relevant list elements
                for (int i = 1; i < pList.Count; i++)
                {
                    float last = (float)pList[i - 1];
                    float act = (float)pList[i];
                    if (pValue >= last && pValue <= act)
                    {
                        if (act - pValue < pValue - last)
                        {
                            return act;
                        }
                        return last;
                    }
                }

                // return Last
                return (float)pList[pList.Count - 1];
            }

            // return pValue, if no data found
            return pValue;
        }

        /// <summary>
        /// Getter for sorption gas heatpump eta_h_SorptionHeatPump and P_h_gen_aux_SorptionHeatpump
        /// </summary>
        public void Get_eta_Paux_SorptionHeatpump(
            ref s21DPoint[] pEta_Test,
            ref s21DPoint[] pP_h_gen_aux_Test,
            ref s21DPoint[] pP_h_gen_aux_P0_Test,
            bool bIsAirSource)
        {
            // create arrays needed and fill them
            int count = m_Data.m_Part5_eta_h_SorptionHeatPump.Length;
            pEta_Test = new s21DPoint[count];
            pP_h_gen_aux_Test = new s21DPoint[count];
            pP_h_gen_aux_P0_Test = new s21DPoint[count];

            // create instances needed - otherwise nullpointers
            for (int i = 0; i < count; i++)
            {
                pEta_Test[i] = new s21DPoint();
                pP_h_gen_aux_Test[i] = new s21DPoint();
                pP_h_gen_aux_P0_Test[i] = new s21DPoint();
            }

            // add lookup values
            for (int i = 0; i < count; i++)
            {
                pEta_Test[i].fx = m_Data.m_Part5_eta_h_SorptionHeatPump[i].fx;
                pEta_Test[i].fy = m_Data.m_Part5_eta_h_SorptionHeatPump[i].fy;
                pP_h_gen_aux_Test[i].fx = m_Data.m_Part5_Paux_av_SorptionHeatPump[i].fx;

                // lookup different values, depending on source type
                if (bIsAirSource)
                {
                    pP_h_gen_aux_Test[i].fy = m_Data.m_Part5_Paux_av_Air_SorptionHeatPump[i].fy;
                }
                else
                {
                    pP_h_gen_aux_Test[i].fy = m_Data.m_Part5_Paux_av_SorptionHeatPump[i].fy;
                }
                pP_h_gen_aux_P0_Test[i].fx = m_Data.m_Part5_Paux_P0_SorptionHeatPump[i].fx;
                pP_h_gen_aux_P0_Test[i].fy = m_Data.m_Part5_Paux_P0_SorptionHeatPump[i].fy;
            }
        }

        #endregion Getters to compare models with TRNSYS software

        #region DIN 18599-9 2018  Table 11 / Table 12

        public float Get_PV_K_pk(short pType)
        {
            return m_Data.m_Part9_K_pk[pType];
        }

        public float Get_PV_f_perf(short pType, short pVent)
        {
            return m_Data.m_Part9_f_perf[pType][pVent];
        }

        #endregion


        #region DIN 18599-9 2021   Table 4

        public float Get_MicroCHP(short pType, short pVariable)
        {
            // Micro CHP types start at 2, so type 2 is row 0.
            return m_Data.m_Part9_MicroCHP[pType - 2][pVariable];
        }

        public float Get_MicroCHP_2018(short pType, short pVariable)
        {
            return m_Data.m_Part9_MicroCHP[pType - 2][pVariable];
        }

        #endregion


        /// <summary>
        /// Getter for hydrauilc balance parameter deltaTheta_hydr
        /// </summary>
        /// <param name="penumHydraulicBalance"></param>
        /// <param name="penumNetworkType"></param>
        /// <param name="pNumberOfRadiators"></param>
        /// <returns></returns>
        public float Get_fDeltaThetaHydr(short penumHydraulicBalance, short penumNetworkType, short pNumberOfRadiators)
        {
            // More than 10 radiators select the second column.
            int radiatorIndex = (pNumberOfRadiators > 10) ? 1 : 0;
            return m_Data.m_Part5_deltaTheta_hydr[penumHydraulicBalance][penumNetworkType][radiatorIndex];
        }
        /// <summary>
        /// Getter for control effectiveness value deltaTheta_ctr_Radiant - approximated from the offset-values in the DIN18599 amendements
        /// </summary>
        /// <param name="value"></param>
        /// <param name="enumControlType"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_ctr_radiator(int value, short enumControlType)
        {
            // only one value for radiator heating systems
            if ((P58EnumHeatingFluidHydronicCtrl)enumControlType == P58EnumHeatingFluidHydronicCtrl.Hy_DireOpConst_ElManual)
            {
                enumControlType = (short)P58EnumHeatingFluidHydronicCtrl.Hy_CtrlNotApplicable;
            }
            // value counts from 1.
            return m_Data.m_Part5_deltaTheta_ctr_Radiant[enumControlType][value - 1];
        }

        /// <summary>
        /// Getter for thermal inertia deltaTheta_str1 in embedded wall heating and radiators
        /// </summary>
        /// <param name="fTemperatureRise"></param>
        /// <param name="bSinglePipe"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_str1_Radiator(float fTemperatureRise, bool bSinglePipe, short enumVentilatedRadiator)
        {
            // spezialfall ventilated radiatoris
            if (enumVentilatedRadiator == (short)P58EnumVentilatedRadiatorType.RadiatiorGrillAbove)
            {
                //Belowventilated Radiator -> fix value
                return 0.2f;
            }
            else if (enumVentilatedRadiator == (short)P58EnumVentilatedRadiatorType.RadiatiorGrillBelow)
            {
                //Above ventilated Radiator -> fix value
                return 0.0f;
            }
            // spezialfall einrohr heizen
            else if (bSinglePipe)
            {
                s21DPoint[] lookupTable = new s21DPoint[this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length];

                for (int i = 0; i < this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length; i++)
                {
                    lookupTable[i] = new s21DPoint();
                    lookupTable[i] = this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems[i];
                }
                return Interpolation.InterpolateNonAequidistantArray(lookupTable, fTemperatureRise);
            }
            // standardcase: two pipes
            else
            {

                s21DPoint[] lookupTable = new s21DPoint[this.m_Data.m_Part5_eta_L1_Radiator.Length];

                for (int i = 0; i < this.m_Data.m_Part5_eta_L1_Radiator.Length; i++)
                {
                    lookupTable[i] = new s21DPoint();
                    lookupTable[i] = this.m_Data.m_Part5_eta_L1_Radiator[i];
                }

                return Interpolation.InterpolateNonAequidistantArray(lookupTable, fTemperatureRise);
            }
        }

        /// <summary>
        /// Getter for thermal inertia deltaTheta_str1 in embedded wall heating and radiators - formula for 2025
        /// </summary>
        /// <param name="fTemperatureRise"></param>
        /// <param name="bSinglePipe"></param>
        /// <param name="enumVentilatedRadiator"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_str1_Radiator_2025(float fTemperatureRise, bool bSinglePipe, short enumVentilatedRadiator)
        {
            // spezialfall ventilated radiatoris
            if (enumVentilatedRadiator == (short)P58EnumVentilatedRadiatorType.RadiatiorGrillAbove)
            {
                //Belowventilated Radiator -> fix value
                return 0.2f;
            }
            else if (enumVentilatedRadiator == (short)P58EnumVentilatedRadiatorType.RadiatiorGrillBelow)
            {
                //Above ventilated Radiator -> fix value
                return 0.0f;
            }
            // spezialfall einrohr heizen
            else if (bSinglePipe)
            {
                s21DPoint[] lookupTable = new s21DPoint[this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length];

                for (int i = 0; i < this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems.Length; i++)
                {
                    lookupTable[i] = new s21DPoint();
                    lookupTable[i] = this.m_Data.m_Part5_eta_L1_Radiator_SinglePipeSystems[i];
                }
                return Interpolation.InterpolateNonAequidistantArray(lookupTable, fTemperatureRise);
            }
            // Entwurfsformel für 2,25m Raumhöhe
            else
            {
                if (fTemperatureRise <= 12.5f)
                {
                    return 0.4f;
                }
                else if (fTemperatureRise >= 60f)
                {
                    return 1.2f;
                }
                else
                {
                    // Example: a temperature rise of 30 gives 0.36 - 0.363 + 0.4924 = 0.489, which
                    // rounds to 0.5.
                    float dTheta_str = 0.0004f * fTemperatureRise * fTemperatureRise - 0.0121f * fTemperatureRise + 0.4924f;
                    return (float)Math.Round(dTheta_str, 1);
                }
            }
        }

        /// <summary>
        /// Getter for control effectiveness value deltaTheta_ctr_Panel 
        /// </summary>
        /// <param name="pNum"></param>
        /// <param name="pMediumType"></param>
        /// <param name="enumControlType"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_ctr_Panel(short pNum, short pMediumType, short enumControlType)
        {
            // pNum counts from 1.
            return m_Data.m_Part5_deltaTheta_ctr_Panel[pNum - 1][pMediumType][enumControlType];
        }
        /// <summary>
        /// Getter for control effectiveness value deltaTheta_ctr_Panel 
        /// </summary>
        /// <param name="pNum"></param>
        /// <param name="enumControlType"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_ctr_Hall(short pNum, short enumControlType)
        {
            return m_Data.m_Part5_eta_ctr_Hall[pNum - 1][enumControlType];
        }
        /// <summary>
        /// Getter for radiative share deltaTheta_str of panel heating
        /// </summary>
        /// <param name="enumConstructionSystem"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_str_Panel(short enumConstructionSystem)
        {
            return m_Data.m_Part5_eta_L_Panel[enumConstructionSystem];
        }
        /// <summary>
        /// Getter  for thermal inertia deltaTheta_em,1 of panel heating
        /// </summary>
        /// <param name="enumConstructionSystem"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_emb_1_Panel(short enumConstructionSystem)
        {
            return m_Data.m_Part5_eta_B1_Panel[enumConstructionSystem];
        }
        /// <summary>
        /// Getter for deltaTheta_em,2 of panel heating
        /// </summary>
        /// <param name="enumInsulationLevel"></param>
        /// <returns></returns>
        public float Get_DeltaTheta_emb_2_Panel(short enumInsulationLevel)
        {
            return m_Data.m_Part5_eta_B2_Panel[enumInsulationLevel];
        }

        /// <summary>
        /// Getter for solar Gains to horizontal surface; P2018 Table 50
        /// </summary>
        /// <param name="pHour">
        /// hourly timestep
        /// </param>
        /// <param name="pMonth">
        /// monthly
        /// </param>
        /// <returns></returns>
        public float Get_q_sol_horiz(short pHour, short pMonth)
        {
            return this.m_Data.m_Part5_q_sol_horiz[pHour][pMonth];
        }

        /// <summary>
        /// Getter for solar Gains to  45° inclinated surface; P2018 Table 51
        /// </summary>
        /// <param name="pHour">
        /// hourly timestep - owing to source data beginning from 5-19
        /// </param>
        /// <param name="pMonth">
        /// monthly
        /// </param>
        /// <returns></returns>
        public float Get_q_sol_s45(short pHour, short pMonth)
        {

            // Hour rows start at hour 5, so hour 5 reads row 1 and row 0 is never reached.
            return this.m_Data.m_Part5_q_sol_s45[pHour - 4][pMonth];
        }

        /// <summary>
        /// Getter for average temperature difference between opaque and external, condensation free surface considering solar radiation; P2018 Table 52
        /// </summary>
        /// <param name="pOri">
        /// orientation
        /// </param>
        /// <param name="pMonth">
        /// monthly
        /// </param>
        /// <returns></returns>
        public float Get_thetaDiff_solar(short pOri, short pMonth)
        {

            return this.m_Data.m_Part5_thetaDiff_solar[pOri][pMonth];
        }

        /// <summary>
        /// Getter for shading factor by dayoff of blinds; P2018 Table 53
        /// </summary>
        /// <param name="pInc">
        /// inclination of surface
        /// </param>
        /// <param name="pOri">
        /// orientation
        /// </param>
        /// <param name="pMonth">
        /// monthly
        /// </param>
        /// <returns></returns>
        public float Get_f_HN_solar(short pInc, short pOri, short pMonth)
        {
            if (pInc == (short)P5IncOpeningDegree.Horizontal)
            {
                // Horizontal surfaces have no orientation; the horizontal value is reused as the
                // orientation index.
                pOri = (short)P5IncOpeningDegree.Horizontal;
            }
            return this.m_Data.m_Part5_f_HN_solar[pOri][pInc][pMonth];
        }

        #region Getter for minimum outside temperature
        /// <summary>
        /// Get lowest value of outside air temperature
        /// </summary>
        /// <returns></returns>
        public float GetTheta_e_min()
        {
            // Row 0 is the lowest temperature only while the rows are in ascending order.
            return this.m_Data.m_Part5_theta_e_1k[0];
        }
        #endregion
    }
}
