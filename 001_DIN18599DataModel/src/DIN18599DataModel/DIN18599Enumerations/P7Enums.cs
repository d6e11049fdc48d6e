namespace DIN18599DataModel.DIN18599Enumerations
{
    using System;
    using System.Runtime.InteropServices;


    /// <summary>
    /// Container for the option lists of the active cooling system. Like the other enum holders, it
    /// is COM-visible so the nested enums reach COM clients.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class P7Enums
	{

        #region enumerations
        /// <summary>
        /// defines SystemType for Aktivkühlsystem
        /// </summary>
        [ComVisible(true)]
        public enum SystemType : short
        {
            /// <summary>
            /// The suffix in each member name does not match its numeric value, for example
            /// CompressionWaterScrollCompressorTwoStepSychronized_1 = 0. Suffixes also repeat: _7
            /// appears on code 6 and on code 14. Always use the numeric value, never the suffix, as
            /// the stored code.
            /// </summary>
            CompressionWaterScrollCompressorTwoStepSychronized_1 = 0,
            CompressionWaterScrollCompressorMultistageOperation_2 = 1,
            CompressionWaterScrollCompressorCylinderCutoff_3 = 2,
            CompressionWaterScrollCompressorHotGasBypass_4 = 3,
            CompressionWaterScrewCompressor_5 = 4,
            CompressionWaterTurboCompressor_6 = 5,
            AbsorptionWater_7 = 6,
            CompressionAirScrollCompressorTwoStepSychronized_A = 7,
            CompressionAirScrollCompressorMultistageOperation_B = 8,
            CompressionAirScrewCompressor_C = 9,
            RoomACSystemTwoStepSychronizedOneZone_D = 10,
            RoomACSystemTwoStepSychronizedMultiZone_E = 11,
            RoomACSystemContinousOneZone_F = 12,
            RoomACSystemContinousMultiZone_G = 13,
            /// <summary>
            /// Codes 14 to 18 come after the room AC entries, so codes 0 to 13 keep their meaning.
            /// New entries belong at the end for the same reason.
            /// </summary>
            CompressionWaterInverterControlledScrewCompressor_7 = 14,
            CompressionWaterInverterControlledTurboCompressor_8 = 15,
            CompressionAirScrewCompressorWithInverter_D = 16,
            CompressionAirTurboCompressorWithInverter_E = 17,
            CompressionAirDigitalScrollCompressor_F = 18
        }

        /// <summary>
        /// Defines the type of chiller
        /// </summary>
        [ComVisible(true)]
        public enum Chiller : short
        {
            /// <summary>
            /// Only codes 0 and 1 are machine chillers. Codes 2 and 3 are geothermal variants, and
            /// the ground probe, ground type and geothermal pump enums below apply to them.
            /// </summary>
            CompressionChiller = 0,
            AbsorptionChiller = 1,
            GeothermalCoolingGroundWater = 2,
            GeothermalCoolingGroundProbe = 3
        }

        /// <summary>
        /// Can be Compact Unit, Split System, Multisplit System or VDF/VRF System for ChillerACSystem
        /// </summary>
        [ComVisible(true)]
        public enum ChillerACSystem : short
        {
            CompactUnits = 0,
            SplitSystems = 1,
            MultiSplitSystems = 2,
            VRFSystems = 3,
            Rooftop = 4
        }

        /// <summary>
        /// Can be Air or Watercooled or Room AC System
        /// </summary>
        [ComVisible(true)]
        public enum ChillerCompression : short
        {
            WaterCooled = 0,
            AirCooled = 1,
            RoomACSystem = 2
        }

        /// <summary>
        /// Can Be Reciprocating Scroll Compressor ,Rotary Screw compressor or Turbo Compressor for Chiller Compressor
        /// </summary>
        [ComVisible(true)]
        public enum ChillerCompressor : short
        {
            ReciprocatingScrollCompressor = 0,
            RotaryScrewCompressor = 1,
            TurboCompressor = 2
        }

        /// <summary>
        /// Can be TwoStpep Sychronized, Multistage Settings, Inverter or Digital control can be used for Air Cooling System
        /// </summary>
        [ComVisible(true)]
        public enum ChillerCompressorControlAirCooled : short
        {
            TwoStepSychronized = 0,
            MultistageOperation = 1,
            Inverter = 2,
            Digital = 3
        }

        /// <summary>
        /// Can be TwoStpep Sychronized with one zone or more , Continous control with one zone or more for AC System
        /// </summary>
        [ComVisible(true)]
        public enum ChillerCompressorControlRoomACSystem : short
        {
            TwoStepSychronizedOneZone = 0,
            TwoStepSychronizedMultiZone = 1,
            ContinousOneZone = 2,
            ContinousMultiZone = 3
        }

        /// <summary>
        /// Can be TwoStpep Sychronized or Multistage Settings Or Cylinder Cutoff or Hot Gas Bypass or Inverter for Cooling Water System
        /// </summary>
        [ComVisible(true)]
        public enum ChillerCompressorControlWaterCooled : short
        {
            TwoStepSychronized = 0,
            MultistageOperation = 1,
            CylinderCutoff = 2,
            HotGasBypass = 3,
            Inverter = 4
        }

        /// <summary>
        /// Defines how the system shoukd do recooling
        /// </summary>
        [ComVisible(true)]
        public enum ChillerRecooling : short
        {
            Evaporation = 0,
            Dry = 1
        }

        /// <summary>
        /// Defines if it is a closed circuit or open circuit cooling system
        /// </summary>
        [ComVisible(true)]
        public enum ChillerRecoolingWaterCircuit : short
        {
            Closedcircuit = 0,
            OpenCircuit = 1
        }

        /// <summary>
        /// defines refrigerant mudium that is used
        /// </summary>
        [ComVisible(true)]
        public enum ChillerRefrigerantMedium : short
        {
            /// <summary>
            /// The refrigerant codes are stored numbers, so new refrigerants go at the end and
            /// existing entries must not be reordered.
            /// </summary>
            R134a = 0,
            R407C = 1,
            R410A = 2,
            R717 = 3,
            R22 = 4,
            R1234ze = 5,
            R290 = 6,
            /// <summary>
            /// A single code stands for both refrigerants named in the member, so the two cannot be
            /// told apart once stored.
            /// </summary>
            R545B_or_R452B = 7,
            R32 = 8
        }

        /// <summary>
        /// Indirect cooling without control oe direct evaporation
        /// </summary>
        [ComVisible(true)]
        public enum ChillerSystem : short
        {
            IndirectCooling = 0,
            DirectEvaporation = 1
        }

        /// <summary>
        /// Can be constant or Variable for ChillerWaterInlet
        /// </summary>
        [ComVisible(true)]
        public enum ChillerWaterInlet : short
        {
            Constant = 0,
            Variable = 1
        }

        /// <summary>
        /// defines cold storage type of the building
        /// </summary>
        [ComVisible(true)]
        public enum ColdStorageType : short
        {
            /// <summary>
            /// NoStorage is 0, so an unset short value reads as "no cold storage". Codes 1 to 8
            /// alternate between water and ice for each control strategy: odd codes are water, even
            /// codes are ice.
            /// </summary>
            NoStorage = 0,
            Water_ForecastControl = 1,
            Ice_ForecastControl = 2,
            Water_UnloadNextDay = 3,
            Ice_UnloadNextDay = 4,
            Water_Peakload = 5,
            Ice_Peakload = 6,
            Water_Redundancy = 7,
            Ice_Redundancy = 8,
        }

        /// <summary>
        /// Defines which cooling system should be used
        /// </summary>
        [ComVisible(true)]
        public enum CoolingSystem : short
        {
            ColdWater = 0,
            DirectEvaporation = 1
        }

        /// <summary>
        /// Pipe placement
        /// </summary>
        [ComVisible(true)]
        public enum DistributionPipePlacement : short
        {
            InsideBuilding = 0,
            OutsideBuilding = 1
        }

       /// <summary>
        /// Defines which type of cold water emission system should be used by the building
        /// </summary>
        [ComVisible(true)]
        public enum EmissionSystemColdWater : short
        {
            NoFans = 0,
            ParapetCeiling = 1,
            CeilingDucts = 2
        }

        /// <summary>
        /// Defines which type of direct evaporation system emission system should be used by the building
        /// </summary>
        [ComVisible(true)]
        public enum EmissionSystemDirectEvaporation : short
        {
            NoFans = 0,
            AirDistributionDucts = 1,
            CeilingBoxes = 2,
            WallParapet = 3
        }

        /// <summary>
        /// Defines the emission type of the cooling system
        /// </summary>
        [ComVisible(true)]
        public enum EmissionType : short
        {

            // cold water
            Coldwater6_12 = 0,
            /// <summary>
            /// The numbers in each name are the temperature band of the member. The "_Vent"
            /// variants directly follow their base band. DirectEvaporation, at code 9, is the only
            /// entry outside the cold water group.
            /// </summary>
            Coldwater6_12_Vent = 1,
            Coldwater8_14 = 2,
            Coldwater8_14_Vent = 3,
            Coldwater14_18 = 4,
            Coldwater14_18_Vent = 5,
            Coldwater16_18_Ceiling = 6,
            Coldwater18_20_Constrution = 7,
            Coldwater20_22_Construction = 8,

            // direct evaporation
            DirectEvaporation = 9
        }


        /// <summary>
        /// Different types of freeRecooling in a system 
        /// </summary>
        [ComVisible(true)]
        public enum FreeRecoolingType : short
        {
            NoFreeRecooling = 0,
            FreecoolingAlternative = 1,
            FreecoolingParallel = 2
        }

        // Needed for Scenario SC01 (Neubau) and SC04 (Instandhaltung).
        public enum FreecoolingType : short
        {
            /// <summary>
            /// This list and FreeRecoolingType share member names but not values:
            /// FreecoolingParallel is 1 here and 2 there. Converting between them with a numeric
            /// cast gives the wrong option.
            /// </summary>
            NoFreecooling = 0,
            FreecoolingParallel = 1
        }

        /// <summary>
        /// Defines Control of Geothermal Pump
        /// </summary>
        [ComVisible(true)]
        public enum GeothermalPumpControl : short
        {
            NoControl = 0,
            Control = 1
        }

        /// <summary>
        /// Defines Type of Geothermal Pumps used. Can be a standard pump or a high efficiency pump
        /// </summary>
        [ComVisible(true)]
        public enum GeothermalPumpType : short
        {
            StandardPumps = 0,
            HighEfficiencyPumps = 1
        }

        /// <summary>
        /// Defines the type of Ground Probe for Geothermal Cooling. Can be a 1 U or 2 U Probe
        /// </summary>
        [ComVisible(true)]
        public enum GroundProbeType : short
        {
            Probe_1U = 0,
            Probe_2U = 1
        }

        /// <summary>
        /// Defines the type of ground usee for probe in geothermal cooling
        /// </summary>
        [ComVisible(true)]
        public enum GroundTypeP7 : short
        {
            ClayDry = 0,
            LimeStone = 1,
            Quaint = 2
        }

        /// <summary>
        /// This Reffers to the Serial or Parallel or Non Serial/Parallel system in P7
        /// </summary>
        [ComVisible(true)]
        public enum MultiProcessingSystemTypes : short
        {
            NoMultiProcessing = 0,
            Sequential_2Generators = 1,
            Sequential_3orMoreGenerators = 2,
            /// <summary>
            /// The two parallel options are split at a ratio of 25 percent. Which side of the split
            /// applies is chosen by the caller; this enum only records the choice.
            /// </summary>
            Parallel_RatioHigher25Percent = 3,
            Parallel_RatioLower25Percent = 4
        }

        /// <summary>
        /// Define Pump Control Valves
        /// </summary>
        [ComVisible(true)]
        public enum PumpControlValves : short
        {
            None = 0,
            ThrottleValveOnOff = 1,
            ThrottleValveContinuous = 2,
            ThreeWayValveDeflect = 3
        }

        /// <summary>
        /// Define Pump Cooling Tower
        /// </summary>
        [ComVisible(true)]
        public enum PumpCoolingTower : short
        {
            None = 0,
            CoolingTowerClosed = 1,
            CoolingTowerOpen = 2
        }

        /// <summary>
        /// Define Pump Heat Transfer Consumer
        /// </summary>
        [ComVisible(true)]
        public enum PumpHeatTransferConsumer : short
        {
            None = 0,
            CentralAirCooler = 1,
            CentralAairHeater = 2,
            InductionDevice = 3,
            CoolingCeilingsConvectors = 4
        }

        /// <summary>
        /// Define Pump Heat Transfer Generator
        /// </summary>
        [ComVisible(true)]
        public enum PumpHeatTransferGenerator : short
        {
            None = 0,
            PlateEvaporators = 1,
            TubeEvaporators = 2,
            Condensers = 3
        }

        /// <summary>
        /// Define Pump NonReturnValve
        /// </summary>
        [ComVisible(true)]
        public enum PumpNonReturnValve : short
        {
            None = 0,
            NonReturnValve = 1
        }

        /// <summary>
        /// Define Pump Operation Mode
        /// </summary>
        [ComVisible(true)]
        public enum PumpOperationMode : short
        {
            AutomaticDemandControlled = 0,
            SeasonalNightWeekendSetback = 1,
            SeasonalMonthSetback = 2,
            AllSeason = 3
        }

        /// <summary>
        /// Define Pump Transfer
        /// </summary>
        [ComVisible(true)]
        public enum PumpTransfer : short
        {
            None = 0,
            HydraulicTransfer = 1
        }
        /// <summary>
        /// Define Pump Transfer Water
        /// </summary>
        [ComVisible(true)]
        public enum PumpTransferWater : short
        {
            None = 0,
            WaterWater = 1
        }

        /// <summary>
        /// Define Pump Calculation Mode
        /// </summary>
        [ComVisible(true)]
        public enum CalculationModePump : short
        {
            /// <summary>
            /// DetailedCalculation is code 0, so it is the default when no calculation mode is set.
            /// </summary>
            DetailedCalculation = 0,
            SimplifiedCalculationCase1 = 1,
            SimplifiedCalculationCase2 = 2,
            SimplifiedCalculationCase3 = 3
        }


        /// <summary>
        /// Define ventilation Control
        /// </summary>
        [ComVisible(true)]
        public enum SensorCategoryDemandControlIndoorAirQuality : short
        {
            /// <summary>
            /// The code is one lower than the category number in the name, for example IDA_C1 = 0
            /// and IDA_C6 = 5.
            /// </summary>
            IDA_C1_Constant = 0,
            IDA_C2_ManualControl = 1,
            IDA_C3_TimeControl = 2,
            IDA_C4_OccupancyControl = 3,
            IDA_C5_DemandControl_NumberOfPeople = 4,
            IDA_C6_Demand_ControlGasSensors = 5
        }
        /// <summary>
        /// Define SteamGeneration
        /// </summary>
        [ComVisible(true)]
        public enum ACSteamGeneration : short
        {
            Electric = 0,
            GasFired = 1,
            OilFired = 2,
            District = 3,
            DitstrictJacketHeating = 4
        }

        /// <summary>
        /// Define ACWaterMoisturisationControl
        /// </summary>
        [ComVisible(true)]
        public enum ACWaterMoisturisationControl : short
        {
            Unregulated = 0,
            ValveControl = 1,
            Synchronized = 2,
            SpeedRegulation = 3
        }

        /// <summary>
        /// Define ACWaterMoisturisation
        /// </summary>
        [ComVisible(true)]
        public enum ACWaterMoisturisation : short
        {
            ContactTrickle = 0,
            RecirculatingAirSpray = 1,
            HighPressure = 2,
            Hybrid = 3

        }
        /// <summary>
        /// Define Setpoint6 Or Setpoint8
        /// </summary>
        [ComVisible(true)]
        public enum ACSetpointMoisturisation : short
        {
            /// <summary>
            /// Setpoint6 is stored as 0 and Setpoint8 as 1. The stored code is not the number in
            /// the name.
            /// </summary>
            Setpoint6 = 0,
            Setpoint8= 1
        }

        /// <summary>
        /// Defines Type of HeatRecovery to be used
        /// </summary>
        [ComVisible(true)]
        public enum ACHeatRecovery : short
        {
            CVSUnregulatedPumps = 0,
            CVSRPMRegulatedPumps = 1,
            CirculatingHeatExchange = 2
        }

        /// <summary>
        /// Defines if Air Cooled outside air or AV only
        /// </summary>
        [ComVisible(true)]
        public enum AirCooledCompressionAVMode : short
        {
            OutsideAir = 0,
            AVNoIndirectCompressor = 1,
            AVWithIndirectCompressor = 2
        }

        /// <summary>
        /// Defines Adsorption Chiller refrigerant types
        /// </summary>
        [ComVisible(true)]
        public enum AdsorptionChillerRefrigerantMedium : short
        {
            /// <summary>
            /// The H2O_LiBr refrigerant is split by capacity at 200 kW. Code 0 covers 200 kW and
            /// above, and code 1 covers below 200 kW.
            /// </summary>
            H2O_LiBr_GreaterOr200kW = 0,
            H2O_LiBr_Under200kW = 1,
            NH3_H2O = 2,
            H2O_Silikagel_ZA = 3
        }
        #endregion

        /// <summary>
        /// Older names of ChillerCompression.
        /// </summary>
        [ComVisible(true)]
        public enum ChillerType : short
        {
            WaterCooled = (short)ChillerCompression.WaterCooled,
            AirCooled = (short)ChillerCompression.AirCooled,
            DRC = (short)ChillerCompression.RoomACSystem,
            ReversibleChiller = 0,
        }

        /// <summary>
        /// Kind of a room air conditioner.
        /// </summary>
        [ComVisible(true)]
        public enum RoomSystemType : short
        {
            Compact = 0,
            CompactPlusRecoolingSolar = 1,
        }

        /// <summary>
        /// Older names of ChillerRecooling.
        /// </summary>
        [ComVisible(true)]
        public enum RecoolingType : short
        {
            CoolingTower = (short)ChillerRecooling.Evaporation,
        }

        /// <summary>
        /// Heat exchanger of the exhaust air heat recovery (P7MethodParameters: fan power factor and
        /// PLV_AV rows). Codes 0 to 2 are those of P3Enums.HeatRecovery that the AC units carry.
        /// </summary>
        [ComVisible(true)]
        public enum P7_type_heat_thermal_recovery : short
        {
            None = 0,
            Plates = 1,
            Counter = 2,
            Rotary = 3
        }

        /// <summary>
        /// Operation of a thermal chiller for p_el_C_therm (P7MethodParameters.Get_p_el_C_therm).
        /// </summary>
        [ComVisible(true)]
        public enum P7_type_of_refrigerantcooling : short
        {
            LowTemperature = 0,
            LowTemperatureContinuous = 1,
            ConstantFlow = 2
        }

        /// <summary>
        /// Surface of a cooling panel, the temperature selection of Get_EER_RV.
        /// </summary>
        [ComVisible(true)]
        public enum ModeCoolingPanel : short
        {
            MetallicCover = 0,
            Plaster = 1,
        }
    }
}
