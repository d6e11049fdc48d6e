using System.Runtime.InteropServices;

namespace DIN18599P1Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the P1 calculator's errors that stop the calculation.
    /// </summary>
    [ComVisible(true)]
    public enum FatalCode : short
    {
        ProgramFlowNotOk = 42,
    }
}
