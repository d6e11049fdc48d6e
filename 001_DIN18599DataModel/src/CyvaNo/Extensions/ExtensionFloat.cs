namespace CyvaNo.Extensions
{
    public static class ExtensionFloat
    {
        /// <summary>
        /// Returns pDefault when the value is NaN or infinite (e.g. after a division by a zero area), else the value.
        /// </summary>
        public static float SetDefaultIfNanOrInf(this float pValue, float pDefault = 0f)
        {
            return (float.IsNaN(pValue) || float.IsInfinity(pValue)) ? pDefault : pValue;
        }
    }
}
