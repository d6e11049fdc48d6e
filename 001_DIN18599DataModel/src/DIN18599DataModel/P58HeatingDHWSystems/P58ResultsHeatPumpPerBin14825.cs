using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{

	/// <summary>
	/// Result of one heat-pump bin, labelled by strPoint; the capacity and COP values are plain
	/// floats rather than monthly values.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58ResultsHeatPumpPerBin14825
	{
		public string   strPoint		{ get; set; }	= "";

		public P58ResultsHeatPumpPerBin14825()
		{
		}
		public P58ResultsHeatPumpPerBin14825( string strPoint)
		{	
			this.strPoint = strPoint;
		}
		/// <summary>
		/// Only fPhi is cleared here; fCOP, beta and fCOP_opt keep their previous values across a
		/// Reset.
		/// </summary>
		public void Reset()
		{
			fPhi = 0.0f;
		}
		public float fPhi		{ get; set; }	= 0.0f;
		/// <summary>
		/// Average COP 
		/// </summary>
		public float fCOP		{ get; set; }	= 0.0f;
		/// <summary>
		/// Load Ratio for a partial-load heat pump 
		/// </summary>
		public float beta		{ get; set; }	= 0.0f;
		/// <summary>
		///Average COP from the manufacturer for a partial-load heat pump 
		/// </summary>
		public float fCOP_opt	{ get; set; }	 = 0.0f;
	}
}
