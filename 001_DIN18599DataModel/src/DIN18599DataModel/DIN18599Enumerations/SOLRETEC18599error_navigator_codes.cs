namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the navigator's input errors.
    /// </summary>
    public enum SOLRETEC18599error_navigator_codes : short
    {
        E_input = 23,
    }
}
