using System.Runtime.InteropServices;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the P2 check of construction elements and their windows.
    /// </summary>
    [ComVisible(true)]
    public enum CheckCategory : short
    {
        DataBaseCheckError = 1,
        DataConsitencyWarning = 24,
        NoObjectError = 25,
    }
}
