namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// Holder of the navigator's module states.
    /// </summary>
    public static class SOLRETEC18599Navigator
    {
        /// <summary>
        /// Values for pEventWasTriggeredBy of TriggerError/TriggerWarning: the module that raised the event.
        /// </summary>
        public enum e_ModuleState : short
        {
            p2_HeatingCooling = 24,
            MethodParameters = 40,
        }
    }
}
