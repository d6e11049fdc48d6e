namespace DIN18599P58Calculator
{
    /// <summary>
    /// Holds the severity levels the heat generation passes as pEventWasTriggeredBy.
    /// </summary>
    public static class Event
    {
        /// <summary>
        /// Values for pEventWasTriggeredBy of TriggerError by severity. The calls pass them without a
        /// cast, so they are short constants rather than enum members.
        /// </summary>
        public static class SeverityLevel
        {
            public const short Exception = 31;
        }
    }
}
