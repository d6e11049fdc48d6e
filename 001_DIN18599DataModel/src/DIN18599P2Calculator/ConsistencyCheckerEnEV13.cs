/*
 * EnEV13 consistency checker that keeps the base checks and overrides only two surface constants:
 * the solar absorption coefficient alpha and the emissivity epsilon.
 */
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using BeldeRen.DIN13370Calculator;

namespace DIN18599P2Calculator;

internal class ConsistencyCheckerEnEV13 : ConsistencyChecker
{
	protected internal ConsistencyCheckerEnEV13(AdditionalInterfaces pAdditionalInterfaces, Calculator13370LowerCompletion pLowerCompletion)
		: base(pAdditionalInterfaces, pLowerCompletion)
	{
	}

	protected internal override float GetAlpha(P0ConstructionElement pCE)
	{
		// Alpha is 0.8 when the element is flagged for the dark painted roof rule, and 0.5
		// otherwise.
		if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV)
		{
			return 0.8f;
		}
		return 0.5f;
	}

	protected internal override float GetEpsilon(P0ConstructionElement pCE)
	{
		return 0.8f;
	}
}
