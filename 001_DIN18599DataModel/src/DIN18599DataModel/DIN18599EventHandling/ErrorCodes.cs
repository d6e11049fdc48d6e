using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of TriggerError/TriggerWarning: the part of the kernel that
    /// raised the event (the event code string itself names the message). Parts that share a value
    /// are the same part: 10 data model, 21 navigator, 39 database, 40 method parameters,
    /// 42 general/calculation, 44 EnEV.
    /// </summary>
    [ComVisible(true)]
    public enum ErrorCodes : short
    {
        P0_DataModel_Error_0068 = 10,
        DataModel = 10,
        P1_Navigator_Error_0001 = 21,
        DataBase_Error_0002 = 39,
        MethodParameters = 40,
        general_error_0001 = 42,
        generalError = 42,
        GenericCalculatorError = 42,
        GenericCalculatorWarning = 42,
        P1_Calculator_Error_0007 = 42,
        P1_Calculator_Error_0008 = 42,
        P1_Calculator_Warning_0006 = 42,
        P1_Calculator_Warning_0007 = 42,
        EnEV_Error_0006 = 44,
    }
}
