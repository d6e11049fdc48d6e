/*
 * Groups short-based enumerations for cooling and ventilation inputs: chiller and cooling emission
 * kinds, ventilation unit corrections, air ducts and vents, heat pump types and priorities,
 * preheating, supply fan switch-off and system types. The enums are nested in P6Enums, so callers
 * write P6Enums.RVFanType.DC and the like. Every member carries an explicit number, so a member's
 * code does not change when members are reordered, and the short base keeps each code within 16
 * bits.
 */
namespace DIN18599DataModel.DIN18599Enumerations
{
    using System;
    using System.Runtime.InteropServices;


    /// <summary>
    /// The class has no members apart from the nested enums and only scopes them; the AutoDual
    /// attribute makes COM generate a dual class interface for it.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class P6Enums
    {
        #region enumerations

        [ComVisible(true)]
        public enum ChillerRV : short
        {
            CompressionChiller = 0,
            AbsorptionChiller = 1,
            PassiveCooling = 2
        }

        [ComVisible(true)]
        public enum CoolingEmissionType : short
        {
            WaterCooled = 0,
            AirCooled_passive = 1,
            AirCooled_active = 2,
            Refrigerant_DirectEvaporation = 3
        }

        [ComVisible(true)]
        public enum CoolingEmissionLimitType : short
        {
            Ceiling = 0,
            Floor = 1,
            Radiator = 2,
            Ventilator = 3,
            VentilationSystem = 4,
            Evaporation = 5
        }

        [ComVisible(true)]
        public enum ExtendedBuildingInformation : short
        {
            /// <summary>
            /// The codes split into two bits: 2 is added for MFH and 1 for BetterThanWSchV1995, so
            /// MFH_BetterThanWSchV1995 = 2 + 1 = 3 and EFH_NotBetterThanWSchV1995 = 0 + 0 = 0.
            /// </summary>
            EFH_NotBetterThanWSchV1995 = 0,
            EFH_BetterThanWSchV1995 = 1,

            MFH_NotBetterThanWSchV1995 = 2,
            MFH_BetterThanWSchV1995 = 3
        }

        /// <summary>
        /// define inlet or exhaust duct
        /// </summary>
        [ComVisible(true)]
        public enum RVAirDuct : short
        {
            SupplyAirDuct = 0,	// Zuluftkanal
            ExhaustAirDuct = 1	// Abluftkanal
        }

        [ComVisible(true)]
        public enum RVAirTightnessVentilationUnit : short
        {
            /// <summary>
            /// High and Low are 2 and 3 here, while RVHeatLossVentilationUnit uses Low = 2 and High
            /// = 4, so converting between these two enums must go by member name, not by casting
            /// the number.
            /// </summary>
            StandardBoundary = 0,
            NoCorrection = 1,
            High = 2,
            Low = 3
        }

        /// <summary>
        /// define external or internal wall air vent
        /// </summary>
        [ComVisible(true)]
        public enum RVAirVent : short
        {
            ExternalWall = 0,	// Außenwand
            InternalWall = 1	// Innenwand
        }

        [ComVisible(true)]
        public enum RVDefrostingOperation : short
        {
            /// <summary>
            /// StandardBoundary is 0 in this enum and also in RVAirTightnessVentilationUnit,
            /// RVHeatLossVentilationUnit, RVOperatingMode and RVSwitchOffSupplyFan. A field of any
            /// of these types that was never assigned therefore reads as StandardBoundary, since 0
            /// is the default of an enum.
            /// </summary>
            StandardBoundary = 0,
            SwitchOffSupplyAirFan = 1,
            PreheatingWithHeatExchanger = 2,
            PreheatingWithHeatingRegister = 3
        }

        [ComVisible(true)]
        public enum RVDistributionType : short
        {
            Central = 0,
            Decentral = 1
        }

        [ComVisible(true)]
        public enum RVEmissionControl : short
        {
            RoomPIControl = 0,
            RoomPControl = 1,
            ZonePControl = 2,
            AirAirHeatPump_CentralControlAndBackupHeatingRoomControl = 3,
            AirAirHeatPump_CentralControlOnlyForHeatPump = 4,
            AirAirHeatPump_WithoutCentralControlOnlyForHeatPump = 5
        }

        [ComVisible(true)]
        public enum RVFanType : short
        {
            AC = 0,
            DC = 1
        }

        [ComVisible(true)]
        public enum RVHeatLossVentilationUnit : short
        {
            StandardBoundary = 0,
            NoCorrection = 1,
            Low = 2,
            Medium = 3,
            High = 4
        }

        [ComVisible(true)]
        public enum RVHeatPump : short
        {
            AirToAir = 0,
            AirToWater = 1,
            AirToAirToWater = 2,
            AirToDHW = 3
        }

        [ComVisible(true)]
        public enum RVHeatpumpPriority : short
        {
            /// <summary>
            /// Each name lists the three sinks in order of priority, and the six codes cover every
            /// order of DHW, Air and Static exactly once. For example, 3 means Air before DHW
            /// before Static.
            /// </summary>
            DHW_Static_Air = 0,
            DHW_Air_Static = 1,

            Air_Static_DHW = 2,
            Air_DHW_Static = 3,

            Static_Air_DHW = 4,
            Static_DHW_Air = 5
        }

        [ComVisible(true)]
        public enum RVOperatingMode : short
        {
            StandardBoundary = 0,
            HeatingSeason = 1,
            YearRound = 2
        }

        [ComVisible(true)]
        public enum RVPreheatingType : short
        {
            /// <summary>
            /// None is 0, so a new or unset value of this type means no preheating.
            /// </summary>
            None = 0,
            GroundCoupledHeatExchanger = 1,
            GroundCoupledHeatExchangerWithBypass = 2,
            SolarAirHeat = 3,
            SolarAirHeatWithBypass = 4,
            GroundBrineHeatExchanger = 5
        }

        [ComVisible(true)]
        public enum RVSwitchOffSupplyFan : short
        {
            StandardBoundary = 0,
            NoCorrection = 1,
            /// <summary>
            /// Codes 2 to 5 step down through the thresholds from above -6 to below -12. The
            /// Reduced variants 6 to 8 repeat only the first three thresholds, so code 5 has no
            /// reduced counterpart.
            /// </summary>
            OutdoorTemperatureAboveMinus6 = 2,
            OutdoorTemperatureBelowMinus6 = 3,
            OutdoorTemperatureBelowMinus9 = 4,
            OutdoorTemperatureBelowMinus12 = 5,
            OutdoorTemperatureAboveMinus6Reduced = 6,
            OutdoorTemperatureBelowMinus6Reduced = 7,
            OutdoorTemperatureBelowMinus9Reduced = 8
        }

        [ComVisible(true)]
        public enum RVSystem : short
        {
            ExhaustSystem = 0,
            SupplyAndExhaustVentilationSystem = 1,
            AirHeatingSystem = 2,
            SupplySystem = 3
        }

        [ComVisible(true)]
        public enum SystemControlRV : short
        {
            Pulsed = 0,
            InverterController = 1,
            DigitalScroll = 2
        }

        [ComVisible(true)]
        public enum SystemTypeRVAbsorption : short
        {
            H2O_LiBr = 0,
            NH3_H2O = 1,
            H2O_Silikagel_Zeolith = 2
        }

        [ComVisible(true)]
        public enum SystemTypeRVCompression : short
        {
            AirCooled_Heatpump_OutsideAir = 0,
            AirCooled_Heatpump_ExhaustAir = 1,
            AirCooled_CompressionChiller = 2,
            AC_Compact = 3,
            AC_Split = 4,
            AC_Multisplit = 5,
            AC_VRF = 6
        }

        [ComVisible(true)]
        public enum SystemTypeRVPassive : short
        {
            BrineWaterHP = 0,
            MechanicNightVentilation = 1,
            GroundHeatExchanger_NoBypass = 2,
            GroundHeatExchanger_WithBypass = 3,
            GroundHeatExchanger_NV_NoBypass = 4,
            GroundHeatExchanger_NV_WithBypass = 5
        }

        #endregion

        /// <summary>
        /// System type of residential cooling (the number ends each name).
        /// </summary>
        [ComVisible(true)]
        public enum SystemTypeRV : short
        {
            IdealCoolingSystem_0 = 0,
            NonIdealCoolingSystem_1 = 1,
            PassiveCoolingSystem_2 = 2,
            PassiveCoolingSystem_3 = 3,
        }

        /// <summary>
        /// User-defined air-tightness categories.
        /// </summary>
        [ComVisible(true)]
        public enum UserAirTightness : short
        {
            /// <summary>
            /// The code is the number in the name minus one, for example Category_UserDefined3 is
            /// stored as 2.
            /// </summary>
            Category_UserDefined1 = 0,
            Category_UserDefined2 = 1,
            Category_UserDefined3 = 2,
            Category_UserDefined4 = 3,
        }

        /// <summary>
        /// Values for pEventWasTriggeredBy of the ventilation checks' TriggerError calls.
        /// </summary>
        [ComVisible(true)]
        public enum broCalculatorP6IdentifierReference : short
        {
            /// <summary>
            /// The only member is 31, so a default-initialized field of this type holds 0, which
            /// names no member.
            /// </summary>
            IdentSeldomResidentialVentilationError1 = 31,
        }
    }
}
