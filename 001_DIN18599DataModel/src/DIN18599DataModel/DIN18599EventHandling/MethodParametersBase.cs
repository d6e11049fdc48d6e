namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// Holder of the event ids for pEventWasTriggeredBy (constants: the calls pass them as short without a cast).
    /// </summary>
    public static class MethodParametersBase
    {
        public static class eventHandleIds
        {
            public const short UserProfileIsMissingForZone = 23;
        }
    }
}
