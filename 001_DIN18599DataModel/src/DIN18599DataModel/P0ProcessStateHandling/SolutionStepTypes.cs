namespace DIN18599DataModel.P0ProcessStateHandling
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of TriggerError/TriggerWarning: the solution step that raised the event.
    /// </summary>
    public enum SolutionStepTypes : short
    {
        P0DataModel = 0,
        P1Calculator = 23,
    }
}
