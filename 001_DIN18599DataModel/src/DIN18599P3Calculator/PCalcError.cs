namespace DIN18599P3Calculator
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the part 3 checks: the calculation that failed.
    /// </summary>
    public enum PCalcError : short
    {
        HeatingCoolingCalculation = 27,
    }
}
