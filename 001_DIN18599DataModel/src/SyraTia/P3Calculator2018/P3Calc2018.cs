using BeldeRen;

namespace SyraTia.P3Calculator2018
{
    /// <summary>
    /// Calculator for DIN V 18599-3:2018; it replaces the net energy and consistency parts of its
    /// base with the 2018 variants, the supply-air temperature stays the base one.
    /// </summary>
    public class P3Calc2018 : DIN18599P3Calculator.P3Calculator
    {
        public P3Calc2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            this.m_P3NetEnergies = new P3CalculatorNetEnergies2018(pAdditionalInterfaces);
            this.P3Consistency = new P3CheckConsistency2018(pAdditionalInterfaces);
        }
    }
}
