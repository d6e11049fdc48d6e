/*
 * Declares the value sets of the lighting part of the model: daylight penetration and control,
 * presence control, calculation modes, illumination and lamp types, ballasts, and façade and
 * shading models. The class has no members of its own and only groups nested enums. Each enum has
 * a 16-bit short base and is marked ComVisible, so COM clients use the same numbers. Two enums
 * near the end hold no numbers of their own: they reuse values of PresenceControlType and
 * DaylightDependingControl through casts, so a plain cast converts between them.
 */
using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

namespace DIN18599DataModel.DIN18599Enumerations
{
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P4Enums
	{
		/// <summary>
		/// These members have no explicit numbers, so they count up from 0 in declaration order:
		/// None 0, Weak 1, Medium 2, Strong 3. Inserting a member shifts the number of every member
		/// after it.
		/// </summary>
		[ComVisible(true)]
		public enum DaylightPenetrationClassification : short
		{
			None,
			Weak,
			Medium,
			Strong
		}
		/// <summary>
		/// The members count up from Manual at 0 to DaylightDependingDimmed_SwitchOff_NotRestarting
		/// at 7. DaylightDependentControl takes Manual's 0, so Manual must stay first.
		/// </summary>
		[ComVisible(true)]
		public enum DaylightDependingControl : short
		{
			Manual,
			DaylightDependingOnOff,
			DaylightDependingStepWiseOnOff,
			DaylightDependingSwitchOff,
			DaylightDependingDimmed_NoSwitchOff_Restarting,
			DaylightDependingDimmed_SwitchOff_Restarting,
			DaylightDependingDimmed_NoSwitchOff_NotRestarting,
			DaylightDependingDimmed_SwitchOff_NotRestarting
		}
		[ComVisible(true)]
		public enum PresenceControlType : short
		{
			Manual,
			Automatic
		}
		[ComVisible(true)]
		public enum DaylightingMode : short
		{
			Intern,
			DFExtern
		}

		[ComVisible(true)]
		public enum ArtificialLightingMode : short
		{
			Extern,
			Tabular,
			SplitFlux,
			ExternalLampReading
		}

		[ComVisible(true)]
		public enum IlluminationType : short
		{
            Direct,
			DirectIndirect,
			Indirect
		}

		[ComVisible(true)]
		public enum FacadeModel : short
		{
			Tabular = 0,
			Analytical = 1,
			Detailed = 2
		}

		[ComVisible(true)]
		public enum ShadingType : short
		{
			OnlyGlareProtection = 0,
			Automatic,
			Lightredirection,
			None
		}

		[ComVisible(true)]
		public enum OperationMode : short
		{
			Simple2D = 0,
			Simple = 1,
			Shoebox = 2,
			Polygon = 3,
			A_TLandF_TL_external = 4
		}

		[ComVisible(true)]
		public enum RoomIndexMode : short
		{
			Internal = 0,
			External = 1
		}

		[ComVisible(true)]
		public enum EmLevel : short
		{
			Em300lx,
			Em500lx,
			Em750lx
		}

		/// <summary>
		/// The 17 members are numbered 0 to 16. The LED kinds are last, at 13 to 16, so a new kind
		/// added after them leaves every existing number in place.
		/// </summary>
		[ComVisible(true)]
		public enum LampType : short
		{
			Incandescent,
			Halogen,
			FluorescentTubeCB,
			FluorescentTubeLLB,
			FluorescentTubeEB,
			FluorescentCompactCB,
			FluorescentCompactLLB,
			FluorescentCompactEB,
			MetalHalide,
			SodiumHighPressure,
			MercuryHighPressure,
			FluorescentCompactIntegratedEB,
			MetalHalideEB,
			LED_RetrofitBulb,
			LEDinLEDLuminairesOthers,
			LED_RetrofitTube,
			LEDinLEDLuminairesLightBand
		}

		[ComVisible(true)]
		public enum LampReadingBallastType : short
		{
			Low_Voltage_Halogen_With_Transformator,
			Fluorescent_LampEB,
			Fluorescent_LampCB,
			MetalHalide,
			SodiumHighPressure,
			MercuryHighPressure,
			NoBallast,
			/// <summary>
			/// Ballast of a high intensity discharge lamp (P4MethodParameters.fk_BG: factor 1, no table entry).
			/// </summary>
			HIDBallast
		}

		/// <summary>
		/// Kind of light distribution of the luminaires.
		/// </summary>
		[ComVisible(true)]
		public enum LightingType : short
		{
			Direct = 0,
			DirectIndirect = 1,
			Indirect = 2,
		}

		/// <summary>
		/// Older names of PresenceControlType.
		/// </summary>
		[ComVisible(true)]
		public enum PresenceControl : short
		{
			/// <summary>
			/// PresenseControl takes 1, the number of PresenceControlType.Automatic. No name here
			/// has the value 0.
			/// </summary>
			PresenseControl = (short)PresenceControlType.Automatic,
		}

		/// <summary>
		/// Older names of DaylightDependingControl.
		/// </summary>
		[ComVisible(true)]
		public enum DaylightDependentControl : short
		{
			NoLightingControl = (short)DaylightDependingControl.Manual,
		}
	}
}
