/*
 * Declares short-backed enumerations for zone and construction data, such as automation classes,
 * building groups, circuit types and the orientation and incline of surfaces, plus constants that
 * identify the source of zone events. Three enums keep older member names whose values are taken
 * from P2Enums, so a value stored under an old name reads as the matching P2Enums value. The
 * numeric values are what is stored, so reordering implicit members changes the meaning of saved
 * data.
 */
namespace DIN18599DataModel.DIN18599Enumerations
{
	[System.Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P0Enums
	{
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum AutomationClass : short
		{
			ClassD,
			ClassC,
			ClassB,
			ClassA,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum BuildingGroup : short
		{
			/// <summary>
			/// Undefined sits below the groups, and each GroupN carries N minus 1; for example,
			/// Group3 is 2.
			/// </summary>
			Undefined = -1,
			Group1 = 0,
			Group2 = 1,
			Group3 = 2,
			Group4 = 3,
			Group5 = 4,
			Group6 = 5,
			Group7 = 6,
			Group8 = 7,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum CircuitType : short
		{
			/// <summary>
			/// NotDefined is -1 and the next member, ColdWater, continues the implicit count at 0,
			/// so Air ends at 14.
			/// </summary>
			NotDefined = -1,
			ColdWater,
			ColdWaterForAC,
			HeatWater,
			HeatWaterForAC,
			HeatWaterForChiller,
			HeatAir,
			ColdAir,
			DHW,
			ColdGenerationPrimaryCircuit,
			ColdGenerationRecoolingCircuit,
			ACSystemHeatRecoveryWaterMoistener,
			HeatAirRV,
			HeatWaterForRV,
			CoolingRV,
			Air
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum Inclines : short
		{
			Incline_0,
			Incline_30,
			Incline_45,
			Incline_60,
			Incline_90,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum Orientations : short
		{
			Horizontal,
			South,
			SouthEast,
			SouthWest,
			East,
			West,
			NorthWest,
			NorthEast,
			North,
			NotDefined,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum OrientationsAndInclines : short
		{
			/// <summary>
			/// The numbering follows Orientations and Inclines: for an orientation value o from 1
			/// to 8 and an incline value i from 1 to 4, the member is (o - 1) * 4 + i. For example,
			/// South (1) at Incline_60 (3) gives 3, South_60, and North (8) at Incline_90 (4) gives
			/// 32, North_90; Hor_0 is 0.
			/// </summary>
			Hor_0,
			South_30,
			South_45,
			South_60,
			South_90,
			SoutEast_30,
			SoutEast_45,
			SoutEast_60,
			SoutEast_90,
			SouthWest_30,
			SouthWest_45,
			SouthWest_60,
			SouthWest_90,
			East_30,
			East_45,
			East_60,
			East_90,
			West_30,
			West_45,
			West_60,
			West_90,
			Nort_West_30,
			Nort_West_45,
			Nort_West_60,
			Nort_West_90,
			NorthEast_30,
			NorthEast_45,
			NorthEast_60,
			NorthEast_90,
			North_30,
			North_45,
			North_60,
			North_90,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum UseWhichObstruction : short
		{
			UseObstructionOfConstructionElement,
			UseOwnObstruction
		}

		/// <summary>
		/// Older names of P2Enums.AdjacentTo (the stored value is that numbering).
		/// </summary>
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum AdjacentTo : short
		{
			ZONE = (short)P2Enums.AdjacentTo.ZoneZone,
			OUTSIDE = (short)P2Enums.AdjacentTo.ZoneOutside,
			GROUND = (short)P2Enums.AdjacentTo.ZoneGround,
			INTERNAL = (short)P2Enums.AdjacentTo.Internal,
		}

		/// <summary>
		/// Older names of P2Enums.UseWhichHeatTransferCoefficient (the stored value is that numbering).
		/// </summary>
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum UseWhichHeatTransferCoefficient : short
		{
			USE_CONSTRUKTION = (short)P2Enums.UseWhichHeatTransferCoefficient.Construction,
			USE_DEFAULTS = (short)P2Enums.UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement,
			USE_EnEV09 = (short)P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09,
		}

		/// <summary>
		/// Older names of P2Enums.ConsiderationOfThermalBridges, matched by their surcharge (the stored value is that numbering).
		/// </summary>
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum ThermalBridge : short
		{
			NachEnEV2014 = (short)P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded,
			Trocken = (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010,
			Normal = (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015,
			Erhoeht = (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005,
			Calculated = (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated,
			EncounteredLinearAndPointwise = (short)P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients,
			/// <summary>
			/// This member and EncounteredLinearAndPointwise take the same P2Enums value, so they
			/// compare equal, and converting that value back to a name yields only one of them.
			/// </summary>
			CalculatingAccordingEN10211 = (short)P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients,
			GeneralSurcharge = (short)P2Enums.ConsiderationOfThermalBridges.Use_Default,
			SorgfaeltigeAusfuehrung = (short)P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003,
			/// <summary>
			/// Unlike the other members, this value is a fixed number rather than one taken from
			/// P2Enums, so it does not follow changes to that enum.
			/// </summary>
			WithoutExternalGroundcontact = 8,
		}
		/// <summary>
		/// Values for pEventWasTriggeredBy of events on a zone's data (passed as short, so constants, not an enum).
		/// </summary>
		public static class ErrorObject
		{
			public const short P2ZoneVentilation = 5;
			public const short P0ZoneProperties = 25;
		}
	}
}
