/*
 * Declares short-backed enumerations for user profile and zone demand data: which P7
 * characteristic value table to use, the basis and location of DHW demand, the basis of minimum
 * outside air flow, occupancy density, and conditioning and demand-controlled ventilation modes.
 * None carries behaviour, and all members are numbered implicitly from 0.
 */
namespace DIN18599DataModel.DIN18599Enumerations
{
	[System.Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisibleAttribute(true)]
	public class P10Enums
	{
		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum CharacteristicValueTableForP7 : short
		{
			No_Table,
			/// <summary>
			/// No_Table takes 0, so each Table__A_n holds n minus 1; for example, Table__A_2 is 1
			/// and Table__A_15 is 14.
			/// </summary>
			Table__A_2,
			Table__A_3,
			Table__A_4,
			Table__A_5,
			Table__A_6,
			Table__A_7,
			Table__A_8,
			Table__A_9,
			Table__A_10,
			Table__A_11,
			Table__A_12,
			Table__A_13,
			Table__A_14,
			Table__A_15
		};

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters : short
		{
			NoCorrection,
			AutomaticRegulationOfTappingTemperature,
			HydraulicallyControlledWaterHeaters
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum DHWDemandAppearsWhere : short
		{
			DHWDemandInThisZone,
			DHWDemandInAnotherZone,
			External,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum DHWDemandBasedOn : short
		{
			Use,
			Area,
			Use_Area,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum DHWDemandPossiblyBasedOn : short
		{
			/// <summary>
			/// This enum has the same members and values as DHWDemandBasedOn, so a cast between the
			/// two keeps the meaning.
			/// </summary>
			Use,
			Area,
			Use_Area,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum MinimumExternalAirFlowBasedOn : short
		{
			Occupancy,
			Area,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum MinimumExternalAirFlowPossiblyBasedOn : short
		{
			/// <summary>
			/// The first two values match MinimumExternalAirFlowBasedOn. Occupancy_Area (2) and
			/// NoMinimumAirFlow (3) have no member there, so casting them to that enum yields an
			/// unnamed value.
			/// </summary>
			Occupancy,
			Area,
			Occupancy_Area,
			NoMinimumAirFlow,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum OccupancyDensity : short
		{
			Low,
			Medium,
			High,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum PossibleConditioningForUserProfile : short
		{
			Heated_And_Cooled,
			Heated,
			Cooled,
			Not_Conditioned,
		}

		[System.Runtime.InteropServices.ComVisibleAttribute(true)]
		public enum PossibleModeDemandControlledVentilation : short
		{
			NotApplicable,

			Applicable_ParametersOutOfUserProfile,

			Applicable_DesignValues,
		}
	}
}
