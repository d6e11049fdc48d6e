using System.Runtime.InteropServices;

namespace DIN18599P7Calculator
{
    /// <summary>
    /// Holds the feedback values the cooling generation passes as pEventWasTriggeredBy.
    /// </summary>
    public static class CalcFeedbackConstants
    {
        /// <summary>
        /// Values for pEventWasTriggeredBy of TriggerError when a calculation substep fails.
        /// </summary>
        [ComVisible(true)]
        public enum Substep_Error : short
        {
            DataDeterminationError = 35,
        }
    }
}
