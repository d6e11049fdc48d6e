namespace DIN18599P7Calculator
{
	/// <summary>
	/// Interface of the P7 calculator to COM clients (region IDIN18599P7Calculator-Member of
	/// P7Calculator).
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(true)]
	public interface IDIN18599P7Calculator
	{
		void CalculateCoolingACSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pFirstIteration, bool pLastIteration);
	}
}
