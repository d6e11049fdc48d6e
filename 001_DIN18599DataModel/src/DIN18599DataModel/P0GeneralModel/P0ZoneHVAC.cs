namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// One system that supplies a zone: unit, circuit and emission and their shares (filled by
	/// DIN18599Building.GenerateZoneHVACConfig into the connected systems of the zone results).
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0ZoneHVAC
	{
		/// <summary>generation unit</summary>
		public P0ComponentHVAC Unit { get; set; }
		/// <summary>circuit supplied by the unit</summary>
		public P0ComponentHVAC Circuit { get; set; }
		/// <summary>emission of the circuit in the zone</summary>
		public P0ComponentHVAC Emission { get; set; }
		/// <summary>domain of a residential ventilation system in the zone</summary>
		public DIN18599DataModel.P6ResidentialVentilation.P6RVDomain RVDomain { get; set; }
		/// <summary>share of the emission in the circuit</summary>
		public float ContributionEmissionCircuit { get; set; } = 0.0F;
		/// <summary>share of the unit in the circuit</summary>
		public float ContributionCircuitUnit { get; set; } = 0.0F;
		/// <summary>share of the ventilation domain in the zone; the whole zone counts unless a domain is given</summary>
		public float ContributionZoneDomain { get; set; } = 1.0F;
		/// <summary>share of the unit in the supply of the zone</summary>
		public float ContributionTotal { get; set; } = 0.0F;

		public P0ZoneHVAC()
		{
		}
	}
}
