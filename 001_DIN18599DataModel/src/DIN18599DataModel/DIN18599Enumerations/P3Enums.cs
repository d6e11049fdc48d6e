using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary> 
    /// This class provides all enums for Part 3: Calculation of energy needs for air conditioning 
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3Enums
    {
        /// <summary>
        /// This enum prvides the humidification requirement
        /// </summary>
        [ComVisible(true)]
        public enum HumidificationRequirement : short
        {
            /// <summary>
            /// No Humidification
            /// </summary>
            NoRequirements = 0,

            /// <summary>
            /// With Tolerance
            /// </summary>
            WithTolerance = 1,

            /// <summary>
            /// No Tolerance
            /// </summary>
            NoTolerance = 2,
        }

        /// <summary>
        /// This enum provides the humidification System
        /// </summary>
        [ComVisible(true)]
        public enum HumidificationSystem : short
        {
            /// <summary>
            /// No Humidification
            /// </summary>
            NoHumidification = -1,

            /// <summary>
            /// Evaporative not controlable
            /// </summary>
            Evaporative_NotControlable = 0,

            /// <summary>
            /// Evaporative controlable
            /// </summary>
            Evaporative_Controlable = 1,

            /// <summary>
            /// Steam
            /// </summary>
            Steam = 2,
        }

        /// <summary>
        /// This enum provides heat recovery
        /// </summary>
        [ComVisible(true)]
        public enum HeatRecovery : short
        {
            /// <summary>
            /// Value 0 is no heat exchange; 1 and 2 both recover heat and differ by transfer.
            /// </summary>
            NoHeatExchange = 0,
            Recovery_NoTransfer = 1,
            Recovery_WithTransfer = 2,
        }

        /// <summary>
        /// This enum provides the preset Heat Recovery Rate
        /// </summary>
        [ComVisible(true)]
        public enum PresetHeatRecoveryRate : short
        {
            /// <summary>
            /// Values are codes, not percentages: for example Rate_60 is stored as 2, so casting
            /// the enum to a number does not give the rate.
            /// </summary>
            Rate_0 = 0,
            Rate_45 = 1,
            Rate_60 = 2,
            /// <summary>
            /// Highest code is 3 for the 75 case; a new rate would need the next code and a name
            /// carrying its percentage.
            /// </summary>
            Rate_75 = 3,
        }

        /// <summary>
        /// This enum provides the devices for alternative cooling processes
        /// </summary>
        [ComVisible(true)]
        public enum AlternativeCoolingProcesses : short
        {
            /// <summary>
            /// Conventional chiller
            /// </summary>
            ConventionalChiller = 0,

            /// <summary>
            /// Indirect evaporative cooling
            /// </summary>
            IndirectEvaporativeChiller = 1,

            /// <summary>
            /// Indirect evaporative cooling combined with sorption based cooling
            /// </summary>
            IndirectEvaporativeChillerAndSorptionBasedChiller = 2
        }

        /// <summary>
        /// Operation modes of the heating as the GEG 2020 P1 check assigns them to a short field, so constants, not an enum.
        /// </summary>
        public static class OperationModeHeatingOperatingTime
        {
            public const short Normal = 1;
            public const short Continuous = 2;
        }
    }
}
