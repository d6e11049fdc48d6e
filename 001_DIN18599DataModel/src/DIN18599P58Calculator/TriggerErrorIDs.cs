using System.Runtime.InteropServices;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the heat generation's TriggerError calls, named after the
    /// event code they go with.
    /// </summary>
    [ComVisible(true)]
    public enum TriggerErrorIDs : short
    {
        P58_DataModel_Error_0021 = 11,
        P58_Calculator_Error_0009 = 31,
    }
}
