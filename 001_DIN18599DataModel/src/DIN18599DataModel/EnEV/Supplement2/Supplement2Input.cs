/*
 * Carries the user's yes/no confirmations about a building and its plant for the renewable-energy
 * obligation, plus two district heating/cooling shares, and lets them be copied and saved. The
 * state is twenty-one bool flags and two floats, all false or 0 by default. The copy constructor,
 * Clone and CloneThis produce an independent copy field by field. GetObjectData writes each field
 * under its own name after a version number, and the protected serialization constructor reads
 * them back only when that number is at least 1. A field left out of the copy constructor comes
 * back at its default, and one read on load but not written by GetObjectData makes loading fail.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV.Supplement2
{
	/// <summary>
	/// User input for the renewable-energy obligation (EEWärmeG Supplement 2, GEG §§ 34-45 and the
	/// 65 % rule of GEG 2024 §71): what the user confirms about the building and its plant. Held by
	/// EnEVRelatedInput.Supplement2 and saved with it, so every field added here needs an entry in
	/// GetObjectData, in the deserialization constructor and in the copy constructor.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class Supplement2Input : ISerializable, ICloneable
	{
		/// <summary>
		/// Holds 1 on every instance. The copy constructor does not copy it and loading does not
		/// overwrite it, so an object loaded from data saves again as version 1. New fields need a
		/// higher number and a matching check on load, since reading a name that older data lacks
		/// throws.
		/// </summary>
		private int m_SerVersionSupplement2Input = 1;

		/// <summary>
		/// Each flag is only stored and is never combined with another in this class. false is also
		/// what a copy from a null source keeps.
		/// </summary>
		private bool m_bIsNewPublicBuilding = false;
		private bool m_bIsExistingPublicBuilding = false;
		private bool m_bPublicBuildingWithException = false;
		private bool m_bPublicBuildingOtherFulfillment = false;
		private bool m_bBuildingFulfillsRequirementsForEnEVOverfulfillment = false;
		private bool m_bBoilerIsBestAvailableTech = false;
		private bool m_bCoGenIsHighEfficient = false;
		private bool m_bHeatPumpFulfillsRequirements = false;
		private bool m_bSolarKeymark = false;
		private bool m_bUseEnergySourcesEG = false;
		private bool m_bGEG24BiomassFulfillsRequirement = false;
		private bool m_bGEG24DistrictHeatingFulfillsRequirement = false;
		private bool m_bGEG24HybridHeatPumpFulfillsRequirement = false;
		private bool m_bGEG24HybridSolarthermalFulfillsRequirement = false;
		private bool m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating = false;
		private bool m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating = false;
		private bool m_bGEG24Exception_DirectElectricHeating = false;
		private bool m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC = false;
		private bool m_bGEG24ExceptionGasHeating = false;
		private bool m_bGEG24ExceptionGeneric = false;
		private bool m_bGEG24ExceptionHallHeating = false;
		/// <summary>
		/// The district heating/cooling shares from renewables are used instead of the standard
		/// ones only when bUseEnergySourcesEG is set.
		/// </summary>
		private float m_fEG_DistrictHeating = 0F;
		/// <summary>
		/// Default 0, and no range is enforced here or in the copy and load paths.
		/// </summary>
		private float m_fEG_DistrictCooling = 0F;

		public Supplement2Input()
		{
		}

		/// <summary>
		/// Copies every flag and both shares field by field. All of them are value types, so the
		/// new object shares no state with the source. A null source is not an error and yields an
		/// object with default values, as from the parameterless constructor.
		/// </summary>
		public Supplement2Input(Supplement2Input pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_bIsNewPublicBuilding = pExistingObject.m_bIsNewPublicBuilding;
			this.m_bIsExistingPublicBuilding = pExistingObject.m_bIsExistingPublicBuilding;
			this.m_bPublicBuildingWithException = pExistingObject.m_bPublicBuildingWithException;
			this.m_bPublicBuildingOtherFulfillment = pExistingObject.m_bPublicBuildingOtherFulfillment;
			this.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment = pExistingObject.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment;
			this.m_bBoilerIsBestAvailableTech = pExistingObject.m_bBoilerIsBestAvailableTech;
			this.m_bCoGenIsHighEfficient = pExistingObject.m_bCoGenIsHighEfficient;
			this.m_bHeatPumpFulfillsRequirements = pExistingObject.m_bHeatPumpFulfillsRequirements;
			this.m_bSolarKeymark = pExistingObject.m_bSolarKeymark;
			this.m_bUseEnergySourcesEG = pExistingObject.m_bUseEnergySourcesEG;
			// The GEG24 flags are copied in the same way as the older ones, and a new flag left
			// out of this list comes back false in every copy.
			this.m_bGEG24BiomassFulfillsRequirement = pExistingObject.m_bGEG24BiomassFulfillsRequirement;
			this.m_bGEG24DistrictHeatingFulfillsRequirement = pExistingObject.m_bGEG24DistrictHeatingFulfillsRequirement;
			this.m_bGEG24HybridHeatPumpFulfillsRequirement = pExistingObject.m_bGEG24HybridHeatPumpFulfillsRequirement;
			this.m_bGEG24HybridSolarthermalFulfillsRequirement = pExistingObject.m_bGEG24HybridSolarthermalFulfillsRequirement;
			this.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating = pExistingObject.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating;
			this.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating = pExistingObject.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating;
			this.m_bGEG24Exception_DirectElectricHeating = pExistingObject.m_bGEG24Exception_DirectElectricHeating;
			this.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC = pExistingObject.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC;
			this.m_bGEG24ExceptionGasHeating = pExistingObject.m_bGEG24ExceptionGasHeating;
			this.m_bGEG24ExceptionGeneric = pExistingObject.m_bGEG24ExceptionGeneric;
			this.m_bGEG24ExceptionHallHeating = pExistingObject.m_bGEG24ExceptionHallHeating;
			this.m_fEG_DistrictHeating = pExistingObject.m_fEG_DistrictHeating;
			this.m_fEG_DistrictCooling = pExistingObject.m_fEG_DistrictCooling;
		}

		/// <summary>
		/// ICloneable entry point that returns object, so callers cast the result; CloneThis gives
		/// the typed copy.
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// Builds the copy through the copy constructor, so later changes to either object never
		/// show in the other.
		/// </summary>
		public Supplement2Input CloneThis()
		{
			return new Supplement2Input(this);
		}

		/// <summary>
		/// Setting one flag neither sets nor clears any related flag, so bIsNewPublicBuilding and
		/// bIsExistingPublicBuilding can both be true at once.
		/// </summary>
		public bool bIsNewPublicBuilding
		{
			get { return this.m_bIsNewPublicBuilding; }
			set { this.m_bIsNewPublicBuilding = value; }
		}
		public bool bIsExistingPublicBuilding
		{
			get { return this.m_bIsExistingPublicBuilding; }
			set { this.m_bIsExistingPublicBuilding = value; }
		}
		public bool bPublicBuildingWithException
		{
			get { return this.m_bPublicBuildingWithException; }
			set { this.m_bPublicBuildingWithException = value; }
		}
		public bool bPublicBuildingOtherFulfillment
		{
			get { return this.m_bPublicBuildingOtherFulfillment; }
			set { this.m_bPublicBuildingOtherFulfillment = value; }
		}
		public bool bBuildingFulfillsRequirementsForEnEVOverfulfillment
		{
			get { return this.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment; }
			set { this.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment = value; }
		}
		public bool bBoilerIsBestAvailableTech
		{
			get { return this.m_bBoilerIsBestAvailableTech; }
			set { this.m_bBoilerIsBestAvailableTech = value; }
		}
		public bool bCoGenIsHighEfficient
		{
			get { return this.m_bCoGenIsHighEfficient; }
			set { this.m_bCoGenIsHighEfficient = value; }
		}
		public bool bHeatPumpFulfillsRequirements
		{
			get { return this.m_bHeatPumpFulfillsRequirements; }
			set { this.m_bHeatPumpFulfillsRequirements = value; }
		}
		public bool bSolarKeymark
		{
			get { return this.m_bSolarKeymark; }
			set { this.m_bSolarKeymark = value; }
		}
		/// <summary>
		/// Switching it off keeps both share values, so switching it back on restores the earlier
		/// entries.
		/// </summary>
		public bool bUseEnergySourcesEG
		{
			get { return this.m_bUseEnergySourcesEG; }
			set { this.m_bUseEnergySourcesEG = value; }
		}
		public bool bGEG24BiomassFulfillsRequirement
		{
			get { return this.m_bGEG24BiomassFulfillsRequirement; }
			set { this.m_bGEG24BiomassFulfillsRequirement = value; }
		}
		public bool bGEG24DistrictHeatingFulfillsRequirement
		{
			get { return this.m_bGEG24DistrictHeatingFulfillsRequirement; }
			set { this.m_bGEG24DistrictHeatingFulfillsRequirement = value; }
		}
		public bool bGEG24HybridHeatPumpFulfillsRequirement
		{
			get { return this.m_bGEG24HybridHeatPumpFulfillsRequirement; }
			set { this.m_bGEG24HybridHeatPumpFulfillsRequirement = value; }
		}
		public bool bGEG24HybridSolarthermalFulfillsRequirement
		{
			get { return this.m_bGEG24HybridSolarthermalFulfillsRequirement; }
			set { this.m_bGEG24HybridSolarthermalFulfillsRequirement = value; }
		}
		public bool bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating
		{
			get { return this.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating; }
			set { this.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating = value; }
		}
		public bool bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating
		{
			get { return this.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating; }
			set { this.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating = value; }
		}
		public bool bGEG24Exception_DirectElectricHeating
		{
			get { return this.m_bGEG24Exception_DirectElectricHeating; }
			set { this.m_bGEG24Exception_DirectElectricHeating = value; }
		}
		public bool bGEG24ExceptionExistingBuildingsWithUnchangedHVAC
		{
			get { return this.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC; }
			set { this.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC = value; }
		}
		public bool bGEG24ExceptionGasHeating
		{
			get { return this.m_bGEG24ExceptionGasHeating; }
			set { this.m_bGEG24ExceptionGasHeating = value; }
		}
		public bool bGEG24ExceptionGeneric
		{
			get { return this.m_bGEG24ExceptionGeneric; }
			set { this.m_bGEG24ExceptionGeneric = value; }
		}
		public bool bGEG24ExceptionHallHeating
		{
			get { return this.m_bGEG24ExceptionHallHeating; }
			set { this.m_bGEG24ExceptionHallHeating = value; }
		}
		/// <summary>
		/// Accepts any float, negative or NaN included, without a check.
		/// </summary>
		public float fEG_DistrictHeating
		{
			get { return this.m_fEG_DistrictHeating; }
			set { this.m_fEG_DistrictHeating = value; }
		}
		public float fEG_DistrictCooling
		{
			get { return this.m_fEG_DistrictCooling; }
			set { this.m_fEG_DistrictCooling = value; }
		}

		#region Serialization
		/// <summary>
		/// Called by the runtime serializer when a saved Supplement2Input is read. With version 1
		/// or higher all 23 names must be present, or the Get calls throw. With a lower version
		/// every field keeps its declared default.
		/// </summary>
		protected Supplement2Input(SerializationInfo info, StreamingContext context)
		{
			// GetInt32 throws when the name is absent, so data without this entry cannot be loaded
			// at all.
			int iInfo = info.GetInt32("m_SerVersionSupplement2Input");
			if (iInfo >= 1)
			{
				this.m_bIsNewPublicBuilding = info.GetBoolean("m_bIsNewPublicBuilding");
				this.m_bIsExistingPublicBuilding = info.GetBoolean("m_bIsExistingPublicBuilding");
				this.m_bPublicBuildingWithException = info.GetBoolean("m_bPublicBuildingWithException");
				this.m_bPublicBuildingOtherFulfillment = info.GetBoolean("m_bPublicBuildingOtherFulfillment");
				this.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment = info.GetBoolean("m_bBuildingFulfillsRequirementsForEnEVOverfulfillment");
				this.m_bBoilerIsBestAvailableTech = info.GetBoolean("m_bBoilerIsBestAvailableTech");
				this.m_bCoGenIsHighEfficient = info.GetBoolean("m_bCoGenIsHighEfficient");
				this.m_bHeatPumpFulfillsRequirements = info.GetBoolean("m_bHeatPumpFulfillsRequirements");
				this.m_bSolarKeymark = info.GetBoolean("m_bSolarKeymark");
				this.m_bUseEnergySourcesEG = info.GetBoolean("m_bUseEnergySourcesEG");
				this.m_bGEG24BiomassFulfillsRequirement = info.GetBoolean("m_bGEG24BiomassFulfillsRequirement");
				this.m_bGEG24DistrictHeatingFulfillsRequirement = info.GetBoolean("m_bGEG24DistrictHeatingFulfillsRequirement");
				this.m_bGEG24HybridHeatPumpFulfillsRequirement = info.GetBoolean("m_bGEG24HybridHeatPumpFulfillsRequirement");
				this.m_bGEG24HybridSolarthermalFulfillsRequirement = info.GetBoolean("m_bGEG24HybridSolarthermalFulfillsRequirement");
				this.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating = info.GetBoolean("m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating");
				this.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating = info.GetBoolean("m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating");
				this.m_bGEG24Exception_DirectElectricHeating = info.GetBoolean("m_bGEG24Exception_DirectElectricHeating");
				this.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC = info.GetBoolean("m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC");
				this.m_bGEG24ExceptionGasHeating = info.GetBoolean("m_bGEG24ExceptionGasHeating");
				this.m_bGEG24ExceptionGeneric = info.GetBoolean("m_bGEG24ExceptionGeneric");
				this.m_bGEG24ExceptionHallHeating = info.GetBoolean("m_bGEG24ExceptionHallHeating");
				this.m_fEG_DistrictHeating = info.GetSingle("m_fEG_DistrictHeating");
				this.m_fEG_DistrictCooling = info.GetSingle("m_fEG_DistrictCooling");
			}
		}

		/// <summary>
		/// Writes the version and then each field under the same literal key that the
		/// deserialization constructor reads. Renaming a field in code changes nothing that is
		/// saved, but changing a key string on only one side breaks loading. Lookups go by name, so
		/// the order of the AddValue calls does not matter.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Writes the 1 held in the field, also for objects that were loaded from data.
			info.AddValue("m_SerVersionSupplement2Input", this.m_SerVersionSupplement2Input);
			info.AddValue("m_bIsNewPublicBuilding", this.m_bIsNewPublicBuilding);
			info.AddValue("m_bIsExistingPublicBuilding", this.m_bIsExistingPublicBuilding);
			info.AddValue("m_bPublicBuildingWithException", this.m_bPublicBuildingWithException);
			info.AddValue("m_bPublicBuildingOtherFulfillment", this.m_bPublicBuildingOtherFulfillment);
			info.AddValue("m_bBuildingFulfillsRequirementsForEnEVOverfulfillment", this.m_bBuildingFulfillsRequirementsForEnEVOverfulfillment);
			info.AddValue("m_bBoilerIsBestAvailableTech", this.m_bBoilerIsBestAvailableTech);
			info.AddValue("m_bCoGenIsHighEfficient", this.m_bCoGenIsHighEfficient);
			info.AddValue("m_bHeatPumpFulfillsRequirements", this.m_bHeatPumpFulfillsRequirements);
			info.AddValue("m_bSolarKeymark", this.m_bSolarKeymark);
			info.AddValue("m_bUseEnergySourcesEG", this.m_bUseEnergySourcesEG);
			info.AddValue("m_bGEG24BiomassFulfillsRequirement", this.m_bGEG24BiomassFulfillsRequirement);
			info.AddValue("m_bGEG24DistrictHeatingFulfillsRequirement", this.m_bGEG24DistrictHeatingFulfillsRequirement);
			info.AddValue("m_bGEG24HybridHeatPumpFulfillsRequirement", this.m_bGEG24HybridHeatPumpFulfillsRequirement);
			info.AddValue("m_bGEG24HybridSolarthermalFulfillsRequirement", this.m_bGEG24HybridSolarthermalFulfillsRequirement);
			info.AddValue("m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating", this.m_bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating);
			info.AddValue("m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating", this.m_bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating);
			info.AddValue("m_bGEG24Exception_DirectElectricHeating", this.m_bGEG24Exception_DirectElectricHeating);
			info.AddValue("m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC", this.m_bGEG24ExceptionExistingBuildingsWithUnchangedHVAC);
			info.AddValue("m_bGEG24ExceptionGasHeating", this.m_bGEG24ExceptionGasHeating);
			info.AddValue("m_bGEG24ExceptionGeneric", this.m_bGEG24ExceptionGeneric);
			info.AddValue("m_bGEG24ExceptionHallHeating", this.m_bGEG24ExceptionHallHeating);
			// Both shares are saved whether or not bUseEnergySourcesEG is set, so they survive a
			// save while they are unused.
			info.AddValue("m_fEG_DistrictHeating", this.m_fEG_DistrictHeating);
			info.AddValue("m_fEG_DistrictCooling", this.m_fEG_DistrictCooling);
		}
		#endregion
	}
}
