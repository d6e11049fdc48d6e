namespace DIN18599P2Calculator
{
	/// <summary>
	/// Interface of the P2 calculator to COM clients: the public steps of P2Calculator.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(true)]
	public interface IDIN18599P2Calculator
	{
		void CollectInformationOnLowerCompletion(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
		void GetTemperatureCorrectionValues(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding);
	}
}
