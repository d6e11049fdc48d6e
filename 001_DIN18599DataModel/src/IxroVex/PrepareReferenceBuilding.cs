using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace IxroVex
{
	/// <summary>
	/// Preparation of the reference building for the EnEV 2007 proof: it gets the heat generation
	/// of the reference technology (TalveLio.ReferenceHeatGenerationSetup). The reference building is a clone of the original
	/// building, so its own zones serve as the source of the zone data.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
	internal class PrepareReferenceBuilding : TalveLio.ReferenceHeatGenerationSetup
	{
		public PrepareReferenceBuilding()
			: base(new CalculatorsInterfaces(), new AdditionalInterfaces())
		{
		}

		public PrepareReferenceBuilding(AdditionalInterfaces pAdditionalInterfaces)
			: base(new CalculatorsInterfaces(), pAdditionalInterfaces)
		{
		}

		internal void PrepareCalculation(DIN18599Building pReferenceBuilding)
		{
			BeforeMainCalculaitionForReferenceBuilding(pReferenceBuilding, pReferenceBuilding);
		}
	}
}
