using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.DIN18599MethodParameters.P4Lighting
{
    /// <summary>
    /// Facade orientations of P4MethodParameters.CheckAndConvertOrientation. The callers pass the
    /// orientation of the construction element (P0Enums.Orientations), so the directions that exist
    /// there carry its codes; the others follow after them.
    /// </summary>
    [ComVisible(true)]
    public static class CGlobDeclar
    {
        [ComVisible(true)]
        public enum FacadeOrientation : short
        {
            Zenith = (short)P0Enums.Orientations.Horizontal,
            S = (short)P0Enums.Orientations.South,
            SE = (short)P0Enums.Orientations.SouthEast,
            SW = (short)P0Enums.Orientations.SouthWest,
            E = (short)P0Enums.Orientations.East,
            W = (short)P0Enums.Orientations.West,
            NW = (short)P0Enums.Orientations.NorthWest,
            NE = (short)P0Enums.Orientations.NorthEast,
            N = (short)P0Enums.Orientations.North,
            NoSun = (short)P0Enums.Orientations.NotDefined,
            V = 10,
            UserDefined = 11,
            Roof = 12
        }
    }
}
