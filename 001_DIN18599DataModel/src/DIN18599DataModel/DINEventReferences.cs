namespace DIN18599DataModel
{
    /// <summary>
    /// Values for pEventWasTriggeredBy of TriggerError/TriggerWarning: the part of the model an error or
    /// a warning refers to.
    /// </summary>
    public static class DINEventReferences
    {
        public enum ErrorReferences : short
        {
            Geometry = 0,
            DIN18599Building = 19,
            DataModel = 23,
        }

        public enum WarningReferences : short
        {
            DataModel = 22,
            DataModelDefaultValueUsed = 24,
            MethodParameters = 40,
            EnEV = 43,
        }
    }
}
