/*
 * Defines short-backed enumerations, nested in a COM-visible, serializable class, that classify
 * building types, cooling of residential buildings, construction elements, fenestration systems,
 * glazing, fan power extensions, GEG 65 percent fulfillment and QNG versions. The enums carry no
 * behaviour. Their numeric values are what gets stored and passed across COM, so members must not
 * be reordered or renumbered without also converting existing data.
 */
namespace DIN18599DataModel.DIN18599Enumerations
{
	[System.Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class EnEVEnums
	{
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum BuildingTypesForSimplifiedCalculation : short
		{
			OfficeBuilding,
			OfficeBuildingWithBusiness,
			OfficeBuildingWithRestaurant,
			School,
			Hotel,
			RetailStoreUpTo1000sm,
			WorkshopUpTo1000sm,
			Gym,
			Library
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum ConsiderationOfCoolingForResidential : short
		{
			NoCooling,
			FixedCoolingDevice,
			CooledSurfaces,
			RenewableSources,
			OtherDevices,
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum EnEV09ConstructionElementType : short
		{
			NotYetDefined,
			ExternalWall_CeilingToOutsideAir,
			WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms,
			Roof_UpperCeiling_WallsToAbseite,
			ExternalDoor,
			NotToBeConsideredForEnEV,
			ToBeConsideredButNoReferenceValueAvailable,
			InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW,
			Gate_NotConsideredInMeanU
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum EnEV09FenestrationSystemType : short
		{
			NotYetDefined,
			CurtainWall,
			CurtainWall_WithSolarGlazing,
			GlassRoof,
			LightBand,
			LightDome,
			Window_GlazedDoor,
			Window_GlazedDoor_WithSolarGlazing,
			Skylight,
			Skylight_WithSolarGlazing,
			NotToBeConsideredForEnEV,
			ToBeConsideredButNoReferenceValueAvailable
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum EnEVGlazingType : short
		{
			TwoPaneGlazing,
			TripplePaneGlazing,
			SunProtectionGlazing,
			LightBand,
			LightDome,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum ExtendedSpecificPowerOfAirFan : short
		{
			None,
			AdditionalMechanicalFilter,
			HEPAFilter,
			GasFilter,
			HeatRecoveryClassH2orH1,
			HighPerformanceChiller
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum GEG65PercentFulfillmentResult : short
		{
			None,
			Excepted,
			Partial,
			Complete,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum GEG65PercentFulfillmentTypeOfSystem : short
		{
			None,
			Other,
			DistrictHeating,
			ElectricHeatPump,
			DirectElectricHeating,
			SolarThermal,
			Biomass,
			/// <summary>
			/// Values are not in declaration order: None through Biomass take 0 to 6, the hybrid
			/// and decentral electric members are pinned to 7, 8 and 9, and Biogas to 10, so a new
			/// member needs the next free number, 11, rather than a position in the list.
			/// </summary>
			Biogas = 10,
			HeatpumpHybrid = 7,
			SolarthermalHybrid = 8,
			DHWDecentralElectric = 9,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum ResidentialBuildingType : short
		{
			DetachedHouse,
			SemiDetachedHouse,
			OtherResidentialBuildings,
			Extension
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum VersionQNGDefinition : short
		{
			QNGVersion_1_2_2023_08_10 = 0,
			QNGVersion_1_2_2023_08_10_AdditionKFWInfoletter = 1,
			QNGVersion_1_3_1_2023_04_14 = 2,
			QNGVersion_1_3_1_2023_04_14_AdditionKFWInfoletter = 3,
		};
	}
}
