/*
 * Keeps the kernel's warnings and errors in two lists and passes each one on to the host. Every
 * public Trigger overload fills in "" for the parts it lacks and calls Trigger. Trigger builds one
 * argument, adds it to the matching list, raises the matching event and then throws if asked. The
 * state all calls share is the two lists, the switched-off flag and the culture used to look up
 * message texts. ForHost lets a kernel work with any IDIN18599EventHandling by wrapping it in this
 * class.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Resources;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// Event handling of the kernel: every warning and error is recorded (GetArrayWarnings,
    /// GetArrayErrors) and sent to the host through OnDIN18599KernelWarning/OnDIN18599KernelError.
    /// An error triggered with pThrowException = true is thrown afterwards as DIN18599InternalException.
    /// The message text of an event code is looked up in KernelWarnings for the current culture;
    /// a code without a text keeps the code as its message.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComSourceInterfaces(typeof(IKernelEvents))]
    [ComVisible(true)]
    public class EventHandling : IDIN18599EventHandling
    {
        /// <summary>
        /// Raised only after the warning is in m_Warnings, so a handler that calls GetArrayWarnings
        /// already finds it there.
        /// </summary>
        public event DIN18599KernelEventDelegate OnDIN18599KernelWarning;
        /// <summary>
        /// Raised before any DIN18599InternalException is thrown, so the host gets the error even
        /// when the run stops because of it.
        /// </summary>
        public event DIN18599KernelEventDelegate OnDIN18599KernelError;

        /// <summary>
        /// Warnings in the order they were triggered; only ClearArrayWarnings and Reset remove
        /// them.
        /// </summary>
        private readonly List<DIN18599KernelEventArgument> m_Warnings = new List<DIN18599KernelEventArgument>();
        private readonly List<DIN18599KernelEventArgument> m_Errors = new List<DIN18599KernelEventArgument>();
        /// <summary>
        /// Set only by SwitchOffErrorsAndWarnings; while it is true, Trigger skips both the lists
        /// and the events.
        /// </summary>
        private bool m_bSwitchedOff = false;
        /// <summary>
        /// Taken from the UI culture of the thread that creates the handler. SetCurrentCulture
        /// replaces it, and the new culture applies only to events triggered later.
        /// </summary>
        private CultureInfo m_Culture = CultureInfo.CurrentUICulture;

        /// <summary>
        /// The handler a kernel takes in ReplaceEventHandler: an EventHandling as it is, any other
        /// implementation behind a new EventHandling that passes it each warning and error; null stays null.
        /// </summary>
        public static EventHandling ForHost(IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling, or a class derived from it, is returned as the same instance, so
            // the kernel and the caller share its lists and subscribers.
            EventHandling lEvents = pEventHandling as EventHandling;
            if (lEvents == null && pEventHandling != null)
            {
                // The wrapper keeps its own lists. The wrapped handler gets each event again from
                // its own Trigger calls and builds its own message text and time stamp.
                lEvents = new EventHandling();
                lEvents.OnDIN18599KernelWarning += e => pEventHandling.TriggerWarning(e.strBuildingID, e.strElementID, e.strElementName, e.sEventWasTriggeredBy, e.strEventCode, e.strAdditionalInfo);
                // Passes false so the wrapped handler does not throw. The wrapper's Trigger throws
                // after raising this event when the error asks for it, so the exception is raised
                // only once.
                lEvents.OnDIN18599KernelError += e => pEventHandling.TriggerError(e.strBuildingID, e.strElementID, e.strElementName, e.sEventWasTriggeredBy, e.strEventCode, e.strAdditionalInfo, false);
            }
            // A null argument gives null, and the caller must check for it.
            return lEvents;
        }

        #region Warnings
        /// <summary>
        /// Warnings never throw: every warning overload passes false as the last argument of
        /// Trigger.
        /// </summary>
        public void TriggerWarning(short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(false, "", "", "", pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerWarning(short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(false, "", "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }

        public void TriggerWarning(string pBuildingID, short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(false, pBuildingID, "", "", pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerWarning(string pBuildingID, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(false, pBuildingID, "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }

        public void TriggerWarning(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(false, "", pElementID, PElementName, pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerWarning(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(false, "", pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }

        public void TriggerWarning(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(false, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerWarning(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(false, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }
        #endregion

        #region Errors
        /// <summary>
        /// Error overloads without a pThrowException or bmustshowmessagehere parameter record and
        /// send the error but never throw.
        /// </summary>
        public void TriggerError(short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(true, "", "", "", pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerError(short pEventWasTriggeredBy, string pEventCode, bool pThrowException)
        {
            Trigger(true, "", "", "", pEventWasTriggeredBy, pEventCode, "", pThrowException);
        }

        /// <summary>
        /// bmustshowmessagehere is pThrowException of the interface: the error stops the run, so the
        /// host shows it at once.
        /// </summary>
        public void TriggerError(short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool bmustshowmessagehere)
        {
            Trigger(true, "", "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, bmustshowmessagehere);
        }

        public void TriggerError(short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(true, "", "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }

        public void TriggerError(string pBuildingID, short pEventWasTriggeredBy, string pEventCode, bool pThrowException)
        {
            Trigger(true, pBuildingID, "", "", pEventWasTriggeredBy, pEventCode, "", pThrowException);
        }

        public void TriggerError(string pBuildingID, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException)
        {
            Trigger(true, pBuildingID, "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, pThrowException);
        }

        public void TriggerError(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, bool pThrowException)
        {
            Trigger(true, "", pElementID, PElementName, pEventWasTriggeredBy, pEventCode, "", pThrowException);
        }

        public void TriggerError(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException)
        {
            Trigger(true, "", pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, pThrowException);
        }

        public void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, bool pThrowException)
        {
            Trigger(true, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, "", pThrowException);
        }

        public void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException)
        {
            Trigger(true, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, pThrowException);
        }

        public void TriggerError(string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(true, "", pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }

        public void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode)
        {
            Trigger(true, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, "", false);
        }

        public void TriggerError(string pBuildingID, string pElementID, string PElementName, short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo)
        {
            Trigger(true, pBuildingID, pElementID, PElementName, pEventWasTriggeredBy, pEventCode, pAdditionalInfo, false);
        }
        /// <summary>
        /// Triggers the error and returns its description (the text of the event code).
        /// </summary>
        public string TriggerErrorAndGetDescriptionFromErrorCode(short pEventWasTriggeredBy, string pEventCode, bool pThrowException)
        {
            return TriggerErrorAndGetDescriptionFromErrorCode(pEventWasTriggeredBy, pEventCode, "", pThrowException);
        }

        public string TriggerErrorAndGetDescriptionFromErrorCode(short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException)
        {
            // Uses the same lookup and culture as the argument's strMessage, so the returned text
            // matches what the host receives. When pThrowException is true, Trigger throws and the
            // method returns nothing.
            string description = GetMessage(pEventCode);
            Trigger(true, "", "", "", pEventWasTriggeredBy, pEventCode, pAdditionalInfo, pThrowException);
            return description;
        }
        #endregion

        #region Arrays, switch and culture
        /// <summary>number of warnings recorded so far</summary>
        public short sNumWarnings
        {
            // The count is cast to short, so it wraps past 32767: 32768 recorded warnings read as
            // -32768. GetNumberOfWarnings returns the int count without wrapping.
            get { return (short)m_Warnings.Count; }
        }

        public int GetNumberOfWarnings()
        {
            return m_Warnings.Count;
        }

        public DIN18599KernelEventArgument[] GetArrayWarnings()
        {
            // ToArray gives a new array, so the caller can reorder or drop entries without
            // changing what is recorded. The entries themselves are the same objects.
            return m_Warnings.ToArray();
        }

        public void ClearArrayWarnings()
        {
            m_Warnings.Clear();
        }

        public int GetNumberOfErrors()
        {
            return m_Errors.Count;
        }

        public DIN18599KernelEventArgument[] GetArrayErrors()
        {
            return m_Errors.ToArray();
        }

        public void ClearArrayErrors()
        {
            m_Errors.Clear();
        }

        /// <summary>
        /// Empties both lists. The switched-off flag, the culture and the event subscribers stay as
        /// they are.
        /// </summary>
        public void Reset()
        {
            m_Warnings.Clear();
            m_Errors.Clear();
        }

        /// <summary>
        /// While switched off nothing is recorded or sent; an error that asks for it still throws,
        /// so a calculation is not continued on broken data.
        /// </summary>
        public void SwitchOffErrorsAndWarnings(bool SwitchOff)
        {
            // Does not clear what is already recorded. Events triggered while switched off are
            // lost and are not sent later.
            m_bSwitchedOff = SwitchOff;
        }

        public void SetCurrentCulture(string pCountryCode)
        {
            // CultureInfo.GetCultureInfo throws CultureNotFoundException for a name it does not
            // know; m_Culture then stays as it was.
            m_Culture = CultureInfo.GetCultureInfo(pCountryCode);
        }

        public string GetCurrentCulture()
        {
            return m_Culture.Name;
        }
        #endregion

        private void Trigger(bool pIsError, string pBuildingID, string pElementID, string pElementName,
            short pEventWasTriggeredBy, string pEventCode, string pAdditionalInfo, bool pThrowException)
        {
            // Null arguments become "", so ToString and the host never meet a null string. The
            // message is looked up even when switched off, because a thrown exception still
            // carries this argument and its text.
            DIN18599KernelEventArgument arg = new DIN18599KernelEventArgument
            {
                bIsError = pIsError,
                strBuildingID = pBuildingID ?? "",
                strElementID = pElementID ?? "",
                strElementName = pElementName ?? "",
                sEventWasTriggeredBy = pEventWasTriggeredBy,
                strEventCode = pEventCode ?? "",
                strMessage = GetMessage(pEventCode),
                strAdditionalInfo = pAdditionalInfo ?? "",
            };

            // When switched off, the event is neither recorded nor sent, but the throw below still
            // happens.
            if (!m_bSwitchedOff)
            {
                if (pIsError)
                {
                    m_Errors.Add(arg);
                    // Handlers are called one after another on this thread. An exception thrown by
                    // a handler leaves Trigger before any requested DIN18599InternalException.
                    OnDIN18599KernelError?.Invoke(arg);
                }
                else
                {
                    m_Warnings.Add(arg);
                    OnDIN18599KernelWarning?.Invoke(arg);
                }
            }

            // Checked after recording, so the host already knows the error when the exception
            // reaches the kernel's caller.
            if (pThrowException)
                throw new DIN18599InternalException(arg);
        }

        /// <summary>
        /// The text of an event code in the current culture; the code itself where none is known.
        /// </summary>
        private string GetMessage(string pEventCode)
        {
            // A null or empty code gives an empty message and no resource lookup.
            if (string.IsNullOrEmpty(pEventCode))
                return "";
            try
            {
                // Passes m_Culture explicitly, so the thread's own UI culture does not affect the
                // text.
                string text = KernelWarnings.WarningResources.GetString(pEventCode, m_Culture);
                if (!string.IsNullOrEmpty(text))
                    return text;
            }
            catch (MissingManifestResourceException)
            {
                // no texts compiled in: the code is the message
            }
            // The code itself is the message when no text exists: "P1_Navigator_Error_0001"
            // without a text is shown as "P1_Navigator_Error_0001".
            return pEventCode;
        }
    }
}
