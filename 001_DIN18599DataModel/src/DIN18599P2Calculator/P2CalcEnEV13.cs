/*
 * EnEV13 part 2 calculator that keeps the 2011 calculation and only swaps in the EnEV13
 * consistency checker.
 */
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using BeldeRen.DIN13370Calculator;

namespace DIN18599P2Calculator;

public class P2CalcEnEV13 : P2Calc2011
{
	public P2CalcEnEV13(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
		: base(pAdditionalInterfaces, pCalculatorsInterfaces)
	{
		// Assigns the checker, passing the base's ground calculator as its lower completion.
		CheckConsistency = new ConsistencyCheckerEnEV13(pAdditionalInterfaces, theCalculator13370Ground);
	}
}
