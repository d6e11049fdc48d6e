using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
	/// <summary>
	/// Holder class for the part 5 (heating) names that older calculators and the transfer classes
	/// use. The stored fields hold the P58Enums numbering, so every value here is the value of the
	/// matching P58Enums entry. The stored fields are short, so each choice is a short constant
	/// that compares and switches with them directly.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P5Enums
	{
		[ComVisible(true)]
		public static class ActuatorType
		{
			public const short ElectroVRFValve = (short)P58Enums.HceActuator.ElectroVRFValve;
		}

		[ComVisible(true)]
		public static class AmbientTemperatureType
		{
			/// <summary>inside the thermal envelope (heated standard boundary)</summary>
			public const short InsideBuildingEnvelope = (short)P58Enums.HAmbientType.StandardBoundaryHeated;
			public const short InsideZone = (short)P58Enums.HAmbientType.WithinZoneOrZones;
		}

		[ComVisible(true)]
		public static class CHPType
		{
			/// <summary>a steam process is none of the micro CHP kinds</summary>
			public const short SteamProcess = (short)P58Enums.HgCHPType.OtherCHP;
		}

		[ComVisible(true)]
		public static class FuelDecentralType
		{
			public const short GasRoomHeater = (short)P58Enums.HgFuelDecentralType.GasHeaterChimney;
			public const short GasRoomHeaterFlued = (short)P58Enums.HgFuelDecentralType.GasHeaterChimney;
			public const short GasHeatingDevice = (short)P58Enums.HgFuelDecentralType.GasHeaterOuterWall;
			public const short UnflueWallMountedGas = (short)P58Enums.HgFuelDecentralType.GasHeaterOuterWall;
			public const short OilStove = (short)P58Enums.HgFuelDecentralType.OilStove;
			public const short OilFiredIndividualStoveEvaporationBurner = (short)P58Enums.HgFuelDecentralType.OilStove;
			public const short CoalStove = (short)P58Enums.HgFuelDecentralType.CoalStove;
			public const short SolidFuelCastIron = (short)P58Enums.HgFuelDecentralType.CoalStove;
			public const short Masonry = (short)P58Enums.HgFuelDecentralType.TiledStove;
			public const short SolidFuelTiles = (short)P58Enums.HgFuelDecentralType.TiledStove;
			public const short SolidFuelFurnace = (short)P58Enums.HgFuelDecentralType.WoodStove;
		}

		[ComVisible(true)]
		public static class HallDecentralType
		{
			public const short HeatingSystemCeramicRadiators = (short)P58Enums.HgHallDecentralType.DarkRadiation;
			public const short HeatingSystemWarmAir = (short)P58Enums.HgHallDecentralType.WarmAir;
		}

		[ComVisible(true)]
		public static class HallHeatingDecentralType
		{
			public const short DarkRadiators = (short)P58Enums.HgHallDecentralType.DarkRadiation;
			public const short HotAirGenerator = (short)P58Enums.HgHallDecentralType.WarmAir;
		}

		[ComVisible(true)]
		public static class HeatGenerationType
		{
			public const short Component_Fuel_Decentral = (short)P58Enums.HgHeatGenerationType.DecentralFuelSystem;
			public const short Component_Electric = (short)P58Enums.HgHeatGenerationType.ElectricHeating;
		}

		[ComVisible(true)]
		public static class HeatGeneratorType
		{
			public const short Biomass_Manually = (short)P58Enums.HgHeatGenerationType.BiomassManuallyLoaded;
			public const short SolarThermalCollector = (short)P58Enums.HgHeatGenerationType.Solar;
		}
	}
}
