using BeldeRen;
using DIN18599P2Calculator;

namespace IxroVex.P2CalculatorEnEV07
{
    /// <summary>
    /// EnEV 2007 variant of the part-2 calculator; it differs from its base only in the consistency
    /// checker.
    /// </summary>
    public class P2CalcEnEV07: P2Calculator
    {
        public P2CalcEnEV07(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // Replaces the base class consistency check with P2CheckConsistencyEnEV07, passing in the ground calculator.
            this.CheckConsistency = new P2CheckConsistencyEnEV07(pAdditionalInterfaces,this.theCalculator13370Ground);

        }

      }
}
