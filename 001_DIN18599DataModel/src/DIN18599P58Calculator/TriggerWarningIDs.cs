using System.Runtime.InteropServices;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the heat generation's TriggerWarning calls, named after the
    /// event code they go with.
    /// </summary>
    [ComVisible(true)]
    public enum TriggerWarningIDs : short
    {
        P58_Calculator_Warning_0004 = 30,
    }
}
