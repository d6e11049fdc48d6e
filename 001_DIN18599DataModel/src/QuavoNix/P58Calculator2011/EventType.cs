namespace QuavoNix.P58Calculator2011
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the 2011 part 5/8 calculator's events (constants: the calls pass
    /// them as short without a cast).
    /// </summary>
    public static class EventType
    {
        public const short Warning = 30;
    }
}
