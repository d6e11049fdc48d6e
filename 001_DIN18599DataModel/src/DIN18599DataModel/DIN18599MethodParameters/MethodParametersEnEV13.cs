/*
 * EnEV13 method parameters built on the shared base. The electricity primary energy factor is a
 * fixed 1.8, whatever value is passed in.
 */
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;

namespace DIN18599DataModel.DIN18599MethodParameters;

public class MethodParametersEnEV13 : MethodParameters
{
	public MethodParametersEnEV13(AdditionalInterfaces theAdditionalInterfaces)
		: base(theAdditionalInterfaces)
	{
	}

	public float GetCurrentPrimaryEnergyFactorForElectricityEnEV2016(float pValue)
	{
		return 1.8f;
	}
}
