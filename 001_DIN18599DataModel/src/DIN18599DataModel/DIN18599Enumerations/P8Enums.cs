using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Enumerations
{
	/// <summary>
	/// Holder class for the part 8 (domestic hot water) names that older calculators use. Where
	/// P58Enums holds the same choice, the value is the value of that entry, because the stored
	/// fields use the P58Enums numbering. Each choice is a short constant, as the fields are short.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P8Enums
	{
		[ComVisible(true)]
		public static class BoilerType
		{
			public const short BoilerWood = (short)P58Enums.HgBoilerType.BiomassBoiler;
		}

		[ComVisible(true)]
		public static class DHWCirculation
		{
			public const short NoCirculation = (short)P58Enums.HdCirculationType.WithoutCirculation;
		}

		[ComVisible(true)]
		public static class HpCombinedOperation
		{
			/// <summary>heating is blocked while hot water is made (alternating operation)</summary>
			public const short Blocked = (short)P58Enums.HpCombinedOperation.Alternative;
		}

		[ComVisible(true)]
		public static class OperationModeHeating
		{
			public const short ConstantTemperatureWithoutNightReduction = (short)P2Enums.ModeOperation.Full;
			public const short IntermittentHeating = (short)P2Enums.ModeOperation.Setback;
		}

		/// <summary>
		/// Where the storage stands; the storage efficiency of DIN V 18599-8 depends on it. The
		/// storage calculators of every edition set it for these two values only; a new storage
		/// stands below one meter from the building shell.
		/// </summary>
		[ComVisible(true)]
		public static class PositioningType
		{
			public const short IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell = 0;
			public const short UnsulatedHeatedRoomWithMoreThanOneMeterDistanceFromBuildingShell = 1;
		}

		[ComVisible(true)]
		public static class emplHeatPumpBrineSourceType
		{
			public const short Ground = (short)P58Enums.HpHeatPumpBrineSourceType.GroundCollector;
		}

		/// <summary>
		/// The data model reads a control type of 0 as on/off operation.
		/// </summary>
		[ComVisible(true)]
		public static class emplHeatPumpControlType
		{
			public const short OnOff = 0;
		}
	}
}
