/*
 * Declares two IDispatch interfaces exposed to COM. IKernelEvents has one method for warnings and
 * one for errors, and their names match the two events of IDIN18599EventHandling.
 * IDIN18599EventHandling is the contract for raising warnings and errors in several overloads,
 * reading their counts and arrays, clearing them, resetting, switching reporting off and setting a
 * culture. Event origin and event code are passed as a short and a string.
 */
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    #region Interface IKernelEvents
    //--------------------------------------------
    // Interface IKernelEvents
    //--------------------------------------------
    // Interface for the Com Event Sink
    //--------------------------------------------

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IKernelEvents
    {
        /// <summary>
        /// The DispIds fix the dispatch identity that late-bound clients call, so changing them
        /// changes which sink method a client invokes.
        /// </summary>
        [DispId(1)]
        void OnDIN18599KernelWarning(DIN18599KernelEventArgument pDSKernelEvent);

        [DispId(2)]
        void OnDIN18599KernelError(DIN18599KernelEventArgument pDSKernelEvent);
    }
    #endregion

    #region Interface IDIN18599EventHandling
    //--------------------------------------------
    // Interface IDIN18599EventHandling
    //--------------------------------------------
    // Interface for ErrorHandling
    //--------------------------------------------

    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDIN18599EventHandling
    {
        //Events
        event DIN18599KernelEventDelegate OnDIN18599KernelWarning;

        /// <summary>
        /// Both events use the delegate declared beside this interface, so handlers receive a
        /// single DIN18599KernelEventArgument.
        /// </summary>
        event DIN18599KernelEventDelegate OnDIN18599KernelError;

        //Funktionen bzw. Methoden

        void TriggerWarning(short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/);
        /// <summary>
        /// Overloads come in four shapes: no id, a building id, an element id with a name, and
        /// both. Each shape also has a form with additional info. IDispatch has no overloading, so
        /// COM clients see these under decorated export names.
        /// </summary>
        void TriggerWarning(short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, string pAdditionalInfo);


        void TriggerWarning(string pBuildingID, short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/);
        void TriggerWarning(string pBuildingID, short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, string pAdditionalInfo);

        void TriggerWarning(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode);
        void TriggerWarning(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo);

        void TriggerWarning(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode);
        void TriggerWarning(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo);


        /// <summary>
        /// Every TriggerError overload ends with the pThrowException flag, which no TriggerWarning
        /// overload takes.
        /// </summary>
        void TriggerError(short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, bool pThrowException);
        void TriggerError(short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, string pAdditionalInfo, bool pThrowException);


        void TriggerError(string pBuildingID, short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, bool pThrowException);
        void TriggerError(string pBuildingID, short pEventWasTriggeredBy/*enumEventWasTriggeredByClass*/, string pEventCode /*enumBWDGKernelEvents*/, string pAdditionalInfo, bool pThrowException);

        void TriggerError(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, bool pThrowException);
        void TriggerError(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException);

        void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, bool pThrowException);
        void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException);


        /// <summary>
        /// Warnings and errors each have their own count, array and clear method, so clearing one
        /// kind leaves the other untouched.
        /// </summary>
        int GetNumberOfWarnings();

        DIN18599KernelEventArgument[] GetArrayWarnings();

        void ClearArrayWarnings();


        int GetNumberOfErrors();

        DIN18599KernelEventArgument[] GetArrayErrors();

        void ClearArrayErrors();

        void Reset();

        void SwitchOffErrorsAndWarnings(bool SwitchOff);

        /// <summary>
        /// The culture is passed as a country-code string and read back as a string.
        /// </summary>
        void SetCurrentCulture(string pCountryCode);

        string GetCurrentCulture();
    }

    #endregion
}
