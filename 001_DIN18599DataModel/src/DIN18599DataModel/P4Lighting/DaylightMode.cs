namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Codes of P4Daylighting.enumDaylightMode (short) as the daylight calculators read them:
    /// with UseUserParameter (1) the daylight factors entered by the user (fD_RB for vertical
    /// facades, fD_mean_j for rooflights) are taken instead of the geometric calculation
    /// (P4DaylightVerticalFacades compares with 1, P4DaylightRooflights with this constant).
    /// </summary>
    public static class DaylightMode
    {
        public const short UseUserParameter = 1;
    }
}
