using System;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Share of a zone in the supply of a generation unit (operating data of parts 5, 6 and 8):
	/// the contribution of the zone and the monthly energy uses of the zone for heating,
	/// cooling, heating and cooling by AC, reheating and ventilation.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0ZoneRelation
	{
		/// <summary>ID of the zone</summary>
		public string strZoneID { get; set; } = "";
		/// <summary>contribution of the unit to the zone [-]</summary>
		public float fContribution { get; set; } = 0.0F;
		/// <summary>monthly heating energy use of the zone [kWh]</summary>
		public float[] fEnergyUse_h { get; set; } = new float[12];
		/// <summary>monthly cooling energy use of the zone [kWh]</summary>
		public float[] fEnergyUse_c { get; set; } = new float[12];
		/// <summary>monthly heating energy use of the zone by AC [kWh]</summary>
		public float[] fEnergyUse_h_ac { get; set; } = new float[12];
		/// <summary>monthly cooling energy use of the zone by AC [kWh]</summary>
		public float[] fEnergyUse_c_ac { get; set; } = new float[12];
		/// <summary>monthly reheating/recooling energy use of the zone [kWh]</summary>
		public float[] fEnergyUse_rc { get; set; } = new float[12];
		/// <summary>monthly energy use of the zone for ventilation [kWh]</summary>
		public float[] fEnergyUse_vm { get; set; } = new float[12];

		public P0ZoneRelation()
		{
		}
		public P0ZoneRelation(string pZoneID, float pContribution)
		{
			this.strZoneID = pZoneID;
			this.fContribution = pContribution;
		}
	}
}
