namespace DIN18599DataModel.DIN18599EventHandling
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the generalized checks (constants: the calls pass them as short
    /// without a cast).
    /// </summary>
    public static class eventIdsGeneralized
    {
        public const short NRFAtHeatedZonesWasNotSet = 48;
    }
}
