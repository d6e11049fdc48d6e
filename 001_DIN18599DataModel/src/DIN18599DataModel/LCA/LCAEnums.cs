using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Holder of the enums of the life-cycle assessment (QNG). Values are stored (serialized) as
    /// the enum, so keep the numbers when adding members.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class LCAEnums
    {
        /// <summary>
        /// Requirement level of the QNG certificate.
        /// </summary>
        [ComVisible(true)]
        public enum LevelQNG : short
        {
            NotSet = 0,
            Plus = 1,
            Premium = 2
        }

        /// <summary>
        /// Ambition level of the reference values; set from LevelQNG and new/existing building.
        /// </summary>
        [ComVisible(true)]
        public enum AmbitionLevel : short
        {
            AmbitionLevel1 = 1,
            AmbitionLevel2 = 2
        }

        /// <summary>
        /// Building class of a non-residential usage for the QNG reference values.
        /// </summary>
        [ComVisible(true)]
        public enum LCAClass : short
        {
            K1,
            K2,
            K3,
            K4,
            K5,
            K6
        }

        /// <summary>
        /// Usage category of an elevator (VDI 4707). The energy tables are indexed with the
        /// category minus one, so the categories must keep the numbers 1 to 5.
        /// </summary>
        [ComVisible(true)]
        public enum CategoryElevatorUsage : short
        {
            NotSet = 0,
            Category1 = 1,
            Category2 = 2,
            Category3 = 3,
            Category4 = 4,
            Category5 = 5
        }

        /// <summary>
        /// Energy efficiency class of an elevator.
        /// </summary>
        [ComVisible(true)]
        public enum EfficiencyClass : short
        {
            NotSet = 0,
            A = 1,
            B = 2,
            C = 3,
            D = 4
        }

        [ComVisible(true)]
        public enum NominalLoad : short
        {
            NotSet = 0,
            LowNominalLoad = 1,
            HighNominalLoad = 2
        }

        [ComVisible(true)]
        public enum Velocity : short
        {
            NotSet = 0,
            LowVelocity = 1,
            HighVelocity = 2
        }
    }
}
