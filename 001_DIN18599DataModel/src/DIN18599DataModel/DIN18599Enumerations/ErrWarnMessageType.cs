namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the part 5/8 generation events (constants: the calls pass them
    /// as short without a cast).
    /// </summary>
    public static class ErrWarnMessageType
    {
        public const short P58_WarningEvent_SingleError = 30;
        public const short P58_ErrorEvent_SingleError = 31;
    }
}
