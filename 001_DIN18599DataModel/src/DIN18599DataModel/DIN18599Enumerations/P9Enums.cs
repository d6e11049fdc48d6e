namespace DIN18599DataModel.DIN18599Enumerations
{
    using System;
    using System.Runtime.InteropServices;


    /// <summary>
    /// Container for the option lists of photovoltaics, batteries and storage operation. It is
    /// COM-visible like the other enum holders.
    /// </summary>
    [Serializable]
    [ComVisible(true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    public class P9Enums
    {

        #region enumerations

        /// <summary>
        /// Defines the different batteries that are possible to be used
        /// </summary>
        [ComVisible(true)]
        public enum BatteryType : short
        {
            Lithium = 0,
            NiFe = 1,
            Lead = 2
        }

        /// <summary>
        /// Maximum off times of heat pumps
        /// </summary>
        [ComVisible(true)]
        public enum HeatpumpOperationTime : short
        {
            /// <summary>
            /// NoCutoffTimes is 0, so an unset value means the device has no off times. The
            /// special-control options only start at code 2.
            /// </summary>
            NoCutoffTimes = 0,
            NoSpecialControl = 1,
            SmartGridReady = 2
        }

        /// <summary>
        /// Overall classification of PV modules
        /// </summary>
        [ComVisible(true)]
        public enum PVTechnology : short
        {
            Crystalline = 0,
            Amorphous = 1,
            Organic = 2
        }

        /// <summary>
        /// Tpes of PV module cells
        /// </summary>
        [ComVisible(true)]
        public enum PVType : short
        {
            MonoCrystallineSilicium = 0,
            PolyCrystallineSilicium = 1,
            AmorphousSiliciumSingleJunction = 2,
            AmorphousSiliciumMultiJunction = 3,
            CIS_CIGS = 4,
            CadmiumTellurid = 5,
            Organic = 6
        }

        /// <summary>
        /// Degree of ventilation of PV modules
        /// </summary>
        [ComVisible(true)]
        public enum PVVentilation : short
        {
            Unventilated = 0,
            ModeratelyVentilated = 1,
            HeavilyVentilated = 2
        }

        /// <summary>
        /// Maximum off times of storage devices
        /// </summary>
        [ComVisible(true)]
        public enum StorageOperationTime : short
        {
            /// <summary>
            /// These codes match HeatpumpOperationTime at 0 and 1 only. At code 2 the meanings
            /// differ, so values are not interchangeable between the two enums.
            /// </summary>
            NoCutoffTimes = 0,
            NoSpecialControl = 1,
            WithBuildingEnergyManagement = 2
        }

        #endregion
    }
}
