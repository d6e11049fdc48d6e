using System.Runtime.InteropServices;

namespace DIN18599P1Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the P1 calculator's warnings.
    /// </summary>
    [ComVisible(true)]
    public enum Warning : short
    {
        Simulation = 22,
    }
}
