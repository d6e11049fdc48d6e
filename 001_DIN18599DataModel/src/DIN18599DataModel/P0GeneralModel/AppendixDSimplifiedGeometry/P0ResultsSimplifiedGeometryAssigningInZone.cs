/*
 * Maps each TypeOfConstructionElement group onto one of twelve float properties, so callers can
 * handle area per group through the enum instead of naming fields. GetValueForGroup reads and
 * AddValueForGroup accumulates, and both switches cover the same twelve groups: walls, upper and
 * lower building completion, and nine window orientations. Groups outside that set read as 0, and
 * additions to them are dropped silently. For example, on a fresh instance two calls of
 * AddValueForGroup(WindowsSouth, 12.5f) leave fWindowsSouth at 25, which
 * GetValueForGroup(WindowsSouth) then returns.
 */
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry
{
    /// <summary>
    /// Area of the simplified geometry per group of construction elements (opaque walls, roofs,
    /// floors, windows per orientation), in m² or as a share of the group, depending on where it
    /// is held.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P0ResultsSimplifiedGeometryAssigningInZone
    {
        /// <summary>
        /// All values start at 0, so the object can act as an accumulator that AddValueForGroup
        /// sums into directly.
        /// </summary>
        public float fExternalWalls { get; set; } = 0.0F;
        public float fExternalRoofs { get; set; } = 0.0F;
        public float fFloors { get; set; } = 0.0F;
        /// <summary>
        /// Eight compass orientations in 45° steps plus horizontal, each its own group, so window
        /// areas are never merged across orientations here.
        /// </summary>
        public float fWindowsNorth { get; set; } = 0.0F;
        public float fWindowsNorthEast { get; set; } = 0.0F;
        public float fWindowsEast { get; set; } = 0.0F;
        public float fWindowsSouthEast { get; set; } = 0.0F;
        public float fWindowsSouth { get; set; } = 0.0F;
        public float fWindowsSouthWest { get; set; } = 0.0F;
        public float fWindowsWest { get; set; } = 0.0F;
        public float fWindowsNorthWest { get; set; } = 0.0F;
        public float fWindowsHorizontal { get; set; } = 0.0F;
        /// <summary>
        /// Value of the group; Undefined and unknown groups give 0.
        /// </summary>
        public float GetValueForGroup(TypeOfConstructionElement pEnumGroup)
        {
            // This switch must list the same cases as the one in AddValueForGroup; a group added
            // to only one of them would be summed but read back as 0, or the reverse.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    return this.fExternalWalls;
                // The enum names differ from the property names here: UpperBuildingCompletion
                // reads fExternalRoofs and LowerBuildingCompletion reads fFloors.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    return this.fExternalRoofs;
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    return this.fFloors;
                case TypeOfConstructionElement.WindowsNorth:
                    return this.fWindowsNorth;
                case TypeOfConstructionElement.WindowsNorthEast:
                    return this.fWindowsNorthEast;
                case TypeOfConstructionElement.WindowsEast:
                    return this.fWindowsEast;
                case TypeOfConstructionElement.WindowsSouthEast:
                    return this.fWindowsSouthEast;
                case TypeOfConstructionElement.WindowsSouth:
                    return this.fWindowsSouth;
                case TypeOfConstructionElement.WindowsSouthWest:
                    return this.fWindowsSouthWest;
                case TypeOfConstructionElement.WindowsWest:
                    return this.fWindowsWest;
                case TypeOfConstructionElement.WindowsNorthWest:
                    return this.fWindowsNorthWest;
                case TypeOfConstructionElement.WindowsHorizontal:
                    return this.fWindowsHorizontal;
                // Also reached by any integer cast to the enum that matches no case above.
                default:
                    return 0f;
            }
        }
        /// <summary>
        /// Adds to the value of the group; Undefined and unknown groups are ignored.
        /// </summary>
        public void AddValueForGroup(TypeOfConstructionElement pEnumGroup, float pAddedValue)
        {
            // Adds pAddedValue without checks, so a negative value reduces the stored area and a
            // NaN makes the group NaN from then on.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    this.fExternalWalls += pAddedValue;
                    break;
                // Same mapping as the reader: roofs and floors receive the two completion groups.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    this.fExternalRoofs += pAddedValue;
                    break;
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    this.fFloors += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsNorth:
                    this.fWindowsNorth += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsNorthEast:
                    this.fWindowsNorthEast += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsEast:
                    this.fWindowsEast += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsSouthEast:
                    this.fWindowsSouthEast += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsSouth:
                    this.fWindowsSouth += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsSouthWest:
                    this.fWindowsSouthWest += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsWest:
                    this.fWindowsWest += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsNorthWest:
                    this.fWindowsNorthWest += pAddedValue;
                    break;
                case TypeOfConstructionElement.WindowsHorizontal:
                    this.fWindowsHorizontal += pAddedValue;
                    break;
            }
        }
    }
}
