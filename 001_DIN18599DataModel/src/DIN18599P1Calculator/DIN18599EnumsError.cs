using System.Runtime.InteropServices;

namespace DIN18599P1Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the P1 consistency check's errors and warnings.
    /// </summary>
    [ComVisible(true)]
    public enum DIN18599EnumsError : short
    {
        DefaultValueUsed = 0,
        GetParameterInvalid = 19,
        Renewables_Erzeugeraufruf_ist_unwirksam = 22,
        ResultParameterNotInDataModel = 23,
        P2_Aufruf = 24,
        AnotherObjectWarning = 40,
    }
}
