/*
 * Swaps in the consistency checker for the P2 calculator: it builds a P2CheckConsistency from the
 * same interfaces and the base calculator's theCalculator13370Ground.
 */
using DIN18599P2Calculator;
using BrivaLio;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;

namespace BrivaLio.P2CalculatorEnEV09
{
    public class P2CalcEnEV09 : P2Calculator
    {
        public P2CalcEnEV09(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            this.CheckConsistency = new P2CheckConsistency(pAdditionalInterfaces, this.theCalculator13370Ground);
        }
    }
}
