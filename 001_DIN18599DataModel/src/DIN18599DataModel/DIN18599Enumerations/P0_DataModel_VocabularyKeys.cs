namespace DIN18599DataModel.DIN18599Enumerations
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of the data model's events, keyed by their message.
    /// </summary>
    public enum P0_DataModel_VocabularyKeys : short
    {
        VocKey_P0_DataModel_Error_0001 = 1,
    }
}
