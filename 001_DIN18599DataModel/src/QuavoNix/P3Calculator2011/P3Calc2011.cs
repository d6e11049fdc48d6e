/*
 * Constructs the P3Calculator base and then replaces its net-energy, consistency-check and
 * temperature helper fields with 2011 variants that share the given interfaces.
 */
using BeldeRen;

namespace QuavoNix.P3Calculator2011
{
	public class P3Calc2011 : DIN18599P3Calculator.P3Calculator
	{
		public P3Calc2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
			this.m_P3NetEnergies = new P3CalculatorNetEnergies2011(pAdditionalInterfaces);
			this.P3Consistency = new P3CheckConsistency2011(pAdditionalInterfaces);
			this.m_P3CalcTemperature = new P3CalculatorTemperature2011(pAdditionalInterfaces);
		}
	}
}
