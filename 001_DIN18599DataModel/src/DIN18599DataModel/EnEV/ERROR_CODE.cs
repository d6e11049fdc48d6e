namespace DIN18599DataModel.EnEV
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the EnEV 2009 calculation's events (constants: the calls pass
    /// them as short without a cast).
    /// </summary>
    public static class ERROR_CODE
    {
        public const short WARNING_ENEV_09_0008 = 43;
    }
}
