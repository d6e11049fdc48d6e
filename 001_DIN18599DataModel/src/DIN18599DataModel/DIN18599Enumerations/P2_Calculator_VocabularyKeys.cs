namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the part 2 calculator's events, keyed by their message.
    /// </summary>
    public enum P2_Calculator_VocabularyKeys : short
    {
        VocKey_P2_Calculator_Warning_0024 = 24,
        VocKey_P2_Calculator_Error_0001 = 25,
    }
}
