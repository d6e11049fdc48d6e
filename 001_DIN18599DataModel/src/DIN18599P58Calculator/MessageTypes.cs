using System.Runtime.InteropServices;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Holds the message types the heat generation passes as pEventWasTriggeredBy.
    /// </summary>
    public static class EventManager
    {
        /// <summary>
        /// Values for pEventWasTriggeredBy of TriggerError/TriggerWarning by the kind of message.
        /// </summary>
        [ComVisible(true)]
        public enum MessageTypes : short
        {
            PreconditionIsNotFulfilled = 11,
            Warning = 30,
            ActionMayContainError = 31,
        }
    }
}
