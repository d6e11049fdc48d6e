namespace DIN18599P58Calculator
{
    /// <summary>
    /// Values of a generation unit's enumMultiGeneratorPrinciple in a multi-generator plant, compared
    /// with that short field, so constants rather than enum members.
    /// </summary>
    public static class MultiGeneratorPlant_MainGenenerationUnit
    {
        public const short MainHeatingDHWGenenerator = 1;
    }
}
