namespace DIN18599DataModel
{
    /// <summary>
    /// Constants and codes shared by the calculators (imported with "using static").
    /// </summary>
    public static class DIN18599Globals
    {
        /// <summary>
        /// Month indices and the number of months of the monthly balance (0 = January).
        /// </summary>
        public static class Constants
        {
            public const short cnZero = 0;
            public const short cnSix = 6;		// July
            public const short cnEight = 8;		// September
            public const short cnEleven = 11;	// December
            public const short cnTwelve = 12;	// months per year
        }

        /// <summary>
        /// Defrosting of a ventilation unit with heat recovery, as the short code the RV unit holds
        /// in enumDefrostingOperation (see P6Defaults.Get_f_v_WUET_Frost: 1 = electrical).
        /// </summary>
        public enum DefrostingOperation : short
        {
            energetic = 1
        }
    }
}
