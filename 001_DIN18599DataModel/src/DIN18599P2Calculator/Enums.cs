using System.Runtime.InteropServices;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Enumerations of the P2 calculator.
    /// </summary>
    public static class Enums
    {
        /// <summary>
        /// Values for pEventWasTriggeredBy of the P2 calculator's warnings on windows and solar protection.
        /// </summary>
        [ComVisible(true)]
        public enum EnumErrorCode : short
        {
            GeometryParametersCheck = 24,
        }
    }
}
