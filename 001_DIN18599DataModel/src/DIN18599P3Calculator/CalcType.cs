namespace DIN18599P3Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the part 3 checks: the calculation the event stops.
    /// </summary>
    public enum CalcType : short
    {
        PrimaryEnergy = 27,
    }
}
