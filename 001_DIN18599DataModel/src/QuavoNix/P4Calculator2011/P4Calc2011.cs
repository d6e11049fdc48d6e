/*
 * Constructs the P4Calculator base, then replaces its consistency-check and expenditure-factor
 * helper fields with 2011 variants sharing the given interfaces.
 */
using BeldeRen;

namespace QuavoNix.P4Calculator2011
{
	public class P4Calc2011 : DIN18599P4Calculator.P4Calculator
	{
		public P4Calc2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
			this.m_CheckConsistency = new P4CheckConsistency2011(pAdditionalInterfaces);
			this.m_CalcExpenditureFactor = new P4ExpenditureFactor2011(pAdditionalInterfaces);
		}
	}
}
