using System;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
//

namespace DIN18599DataModel.P0GeneralModel {
	/// <summary>
	/// Summary description for P0BuildingParameters.
	/// </summary>
	/// <remarks>
	/// <para>
	/// Parameters associated for one building
	/// </para>
	/// </remarks>
	[Serializable, System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0BuildingParameters : P0BaseClass, ISerializable, ICloneable {
		#region local variables
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_iSerVersionBuildingParameters = 50000;
		/// <summary>
		/// main use (the energy end use type)
		/// </summary>
		private string m_strMainUseUserProfileID = "";
		/// <summary>
		/// the local variable used to specify the building group for heating
		/// </summary>
		private BuildingGroup m_enBuildingGroupForHeating;
		/// <summary>
		/// the local variable used to specify the building group for DHW
		/// </summary>
		private BuildingGroup m_enBuildingGroupForDHW;
		/// <summary>
		/// the local variable used to specify the used primary energy factors
		/// </summary>
		private TypeOfPrimaryEnergyFactor m_enTypeOfPrimaryEnergyFactor;
		/// <summary>
		/// the local variable used to ignore onsite produced energy other than electricity in the total primary energy
		/// </summary>
		private bool m_bIgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy = true;
		/// <summary>
		/// the local variable used to specify the energy source for electricity
		/// </summary>
		private string m_strEnergySourceIDForElectricalEnergy = "id_Electrical";
		/// <summary>
		/// the local variable used to specify the energy source for heating
		/// </summary>
		private string m_strEnergySourceIDForHeating = "id_LiquidGas";
		/// <summary>
		/// the local variable used to specify the energy source for produced thermal heating energy
		/// </summary>
		private string m_strEnergySourceIDForProducedThermalHeatingEnergy = "id_Environmental";
		/// <summary>
		/// the local variable used to specify the energy source for produced thermal cooling energy
		/// </summary>
		private string m_strEnergySourceIDForProducedThermalCoolingEnergy = "id_Environmental";
		/// <summary>
		/// the local variable used to specify the energy source for produced electrical energy
		/// </summary>
		private string m_strEnergySourceIDForProducedElectricalEnergy = "id_RenewableElectricalProduced";
		/// <summary>
		/// the local variable used to specify the energy source for electricity fed in from PV and/or Wind
		/// </summary>
		private string m_strEnergySourceIDForFeedInPVOrWind = "id_RenewableElectrical";
		/// <summary>
		/// the local variable used to specify the energy source for electricity fed in from CHP
		/// </summary>
		private string m_strEnergySourceIDForFeedInCHP = "id_RenewableElectrical";
		/// <summary>
		/// the local variable used to decide, wether the local climate is used for PV in KfW mode
		/// </summary>
		private bool m_bLocalClimateForPVinKfWModeIsUsed;
		/// <summary>
		/// if this is true, the final energy consumers in level 1 and 2 are on the basis of the lower calorific value
		/// </summary>
		private bool m_bShowFinalEnergyBasedOnLowerCalorficValue;
		/// <summary>
		/// the local variable holding the name of the country, the standard or other references
		/// </summary>
		private string m_strReferencesValidFor = "";
		/// <summary>
		/// the local variable used to consider battery storages also for non-residential buildings
		/// </summary>
		private bool m_bUseBatteryAlsoForNonResidentialBuildings;
		/// <summary>
		/// the local variable used to ignore an additional power demand in the pure 18599 calculation
		/// </summary>
		private bool m_bIgnoreAdditionalPowerDemandInPure18599;
		/// <summary>
		/// the local variable used to deactivate solar thermal area check
		/// </summary>
		private bool m_bDoNotCheckSolarthermalAreaAgainstBoundaries;
		/// <summary>
		/// the local variable used to consider static cooling also for air-conditioning systems, if no static cooling emission is present
		/// </summary>
		private bool m_bConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent;
		/// <summary>
		/// the local variable used to define, wether we want to keep results before the first 18599 iteration
		/// </summary>
		private bool m_bKeepResultsBeforeFirstIteration;
		/// <summary>
		/// design factors
		/// </summary>
		private float m_f_B_design;
		/// <summary>
		/// Like f_B_design, these design factors default to 0 and are read from files only from
		/// version 50000 on.
		/// </summary>
		private float m_f_Ag_design;
		private float m_f_P_design;
		private float m_f_D_design;
		private float m_fR_f_design;
		private float m_fR_w_design;
		private float m_fR_WD_RD_design;
		private float m_f_R_ub_design;
		#endregion
		#region init
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf () {
			// Returns the concrete type, so cloning through a P0BaseClass reference keeps all
			// building parameters.
			return new P0BuildingParameters (this);
		}

		/// <summary>
		/// whether onsite produced energy other than electricity is ignored in the total primary energy
		/// </summary>
		public bool IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy {
			get {
				return this.m_bIgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy;
			}
			set {
				this.m_bIgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy = value;
			}
		}
		/// <summary>
		/// string associated with the name of the country, the standard or other references
		/// </summary>
		public string strReferencesValidFor {
			get {
				return this.m_strReferencesValidFor;
			}
			set {
				this.m_strReferencesValidFor = value;
			}
		}
		/// <summary>
		/// if this is true, the final energy consumers in level 1 and 2 are on the basis of the lower calorific value
		/// </summary>
		public bool bShowFinalEnergyBasedOnLowerCalorficValue {
			get {
				return this.m_bShowFinalEnergyBasedOnLowerCalorficValue;
			}
			set {
				this.m_bShowFinalEnergyBasedOnLowerCalorficValue = value;
			}
		}
		public bool UseBatteryAlsoForNonResidentialBuildings {
			get {
				return this.m_bUseBatteryAlsoForNonResidentialBuildings;
			}
			set {
				this.m_bUseBatteryAlsoForNonResidentialBuildings = value;
			}
		}
		public bool IgnoreAdditionalPowerDemandInPure18599 {
			get {
				return this.m_bIgnoreAdditionalPowerDemandInPure18599;
			}
			set {
				this.m_bIgnoreAdditionalPowerDemandInPure18599 = value;
			}
		}
		public bool bDoNotCheckSolarthermalAreaAgainstBoundaries {
			get {
				return this.m_bDoNotCheckSolarthermalAreaAgainstBoundaries;
			}
			set {
				this.m_bDoNotCheckSolarthermalAreaAgainstBoundaries = value;
			}
		}
		public bool ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent {
			get {
				return this.m_bConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent;
			}
			set {
				this.m_bConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent = value;
			}
		}
		public bool bKeepResultsBeforeFirstIteration {
			get {
				return this.m_bKeepResultsBeforeFirstIteration;
			}
			set {
				this.m_bKeepResultsBeforeFirstIteration = value;
			}
		}

		public float f_B_design {
			get {
				return this.m_f_B_design;
			}
			set {
				this.m_f_B_design = value;
			}
		}
		public float f_Ag_design {
			get {
				return this.m_f_Ag_design;
			}
			set {
				this.m_f_Ag_design = value;
			}
		}
		public float f_P_design {
			get {
				return this.m_f_P_design;
			}
			set {
				this.m_f_P_design = value;
			}
		}
		public float f_D_design {
			get {
				return this.m_f_D_design;
			}
			set {
				this.m_f_D_design = value;
			}
		}
		public float fR_f_design {
			get {
				return this.m_fR_f_design;
			}
			set {
				this.m_fR_f_design = value;
			}
		}
		public float fR_w_design {
			get {
				return this.m_fR_w_design;
			}
			set {
				this.m_fR_w_design = value;
			}
		}
		public float fR_WD_RD_design {
			get {
				return this.m_fR_WD_RD_design;
			}
			set {
				this.m_fR_WD_RD_design = value;
			}
		}
		public float f_R_ub_design {
			get {
				return this.m_f_R_ub_design;
			}
			set {
				this.m_f_R_ub_design = value;
			}
		}

		/// <summary>
		/// stnadard initializing constructor
		/// </summary>
		public P0BuildingParameters () {
			// nothing special to do here
		}
		/// <summary>
		/// extended initializing constructor
		/// </summary>
		public P0BuildingParameters (DIN18599Building pBuilding) {
			// Only the building is set; the ID is a new GUID and the name is empty.
			this.m_Building = pBuilding;
		}
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone () {
			// Hides the base Clone, so the result depends on the static type: a call through a
			// P0BaseClass reference runs the base version and returns a plain P0BaseClass.
			return new P0BuildingParameters (this);
		}
		/// <summary>
		/// deep cloning - non virtual version
		/// </summary>
		public P0BuildingParameters CloneThis () {
			// Creates a new instance directly instead of calling base.CloneThis, which would lose
			// the derived fields.
			return new P0BuildingParameters (this);
		}
		/// <summary>
		/// create new building parameters out of an existing one
		/// </summary>
		public P0BuildingParameters (P0BuildingParameters pExist) : base (pExist) {
			// now do the clone
			this.m_strMainUseUserProfileID = pExist.m_strMainUseUserProfileID;
			// Unlike the base copy constructor, this one has no null check, so a null source
			// throws when the fields are read.
			this.m_enBuildingGroupForHeating = pExist.m_enBuildingGroupForHeating;
			this.m_enBuildingGroupForDHW = pExist.m_enBuildingGroupForDHW;
			this.m_enTypeOfPrimaryEnergyFactor = pExist.m_enTypeOfPrimaryEnergyFactor;

			this.m_strEnergySourceIDForElectricalEnergy = pExist.m_strEnergySourceIDForElectricalEnergy;
			this.m_strEnergySourceIDForHeating = pExist.m_strEnergySourceIDForHeating;
			this.m_strEnergySourceIDForProducedThermalHeatingEnergy = pExist.m_strEnergySourceIDForProducedThermalHeatingEnergy;
			this.m_strEnergySourceIDForProducedThermalCoolingEnergy = pExist.m_strEnergySourceIDForProducedThermalCoolingEnergy;
			this.m_strEnergySourceIDForProducedElectricalEnergy = pExist.m_strEnergySourceIDForProducedElectricalEnergy;
			this.m_strEnergySourceIDForFeedInPVOrWind = pExist.m_strEnergySourceIDForFeedInPVOrWind;
			this.m_strEnergySourceIDForFeedInCHP = pExist.m_strEnergySourceIDForFeedInCHP;

			this.m_bLocalClimateForPVinKfWModeIsUsed = pExist.m_bLocalClimateForPVinKfWModeIsUsed;
			// Part of the flags are copied through their public properties; the setters only store
			// the value, so the result is the same as copying the fields.
			this.strReferencesValidFor = pExist.strReferencesValidFor;
			this.bShowFinalEnergyBasedOnLowerCalorficValue = pExist.bShowFinalEnergyBasedOnLowerCalorficValue;
			this.UseBatteryAlsoForNonResidentialBuildings = pExist.UseBatteryAlsoForNonResidentialBuildings;
			this.IgnoreAdditionalPowerDemandInPure18599 = pExist.IgnoreAdditionalPowerDemandInPure18599;
			this.bDoNotCheckSolarthermalAreaAgainstBoundaries = pExist.bDoNotCheckSolarthermalAreaAgainstBoundaries;
			this.ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent = pExist.ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent;
			this.bKeepResultsBeforeFirstIteration = pExist.bKeepResultsBeforeFirstIteration;

			this.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy = pExist.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy;

			this.f_B_design = pExist.f_B_design;
			this.f_Ag_design = pExist.f_Ag_design;
			this.f_P_design = pExist.f_P_design;
			this.f_D_design = pExist.f_D_design;
			this.fR_f_design = pExist.fR_f_design;
			this.fR_w_design = pExist.fR_w_design;
			this.fR_WD_RD_design = pExist.fR_WD_RD_design;
			this.f_R_ub_design = pExist.f_R_ub_design;
		}
		#endregion
		//
		#region properties
		/// <summary>
		/// main use (the energy end use type)
		/// </summary>
		public string strMainUseUserProfileID {
			get {
				return this.m_strMainUseUserProfileID;
			}
			set {
				this.m_strMainUseUserProfileID = value;
			}
		}
		/// <summary>
		/// the building group for heating selected for design
		/// </summary>
		[XmlIgnore]
		public short enumBuildingGroupForHeating {
			get {
				// The short view exists for COM clients that work with integers; the value is the
				// same as the enum one.
				return (short)this.m_enBuildingGroupForHeating;
			}
			set {
				// The cast does not check the range, so any short value is accepted, even one
				// without a named BuildingGroup member.
				this.m_enBuildingGroupForHeating = (BuildingGroup)value;
			}
		}
		/// <summary>
		/// the building group for heating selected for design
		/// </summary>
		public BuildingGroup enBuildingGroupForHeating {
			get {
				return this.m_enBuildingGroupForHeating;
			}
			set {
				this.m_enBuildingGroupForHeating = value;
			}
		}
		/// <summary>
		/// the building group for DHW selected for design
		/// </summary>
		[XmlIgnore]
		public short enumBuildingGroupForDHW {
			get {
				return (short)this.m_enBuildingGroupForDHW;
			}
			set {
				this.m_enBuildingGroupForDHW = (BuildingGroup)value;
			}
		}
		/// <summary>
		/// the building group for DHW selected for design
		/// </summary>
		public BuildingGroup enBuildingGroupForDHW {
			get {
				return this.m_enBuildingGroupForDHW;
			}
			set {
				this.m_enBuildingGroupForDHW = value;
			}
		}
		/// <summary>
		/// the used primary energy factors
		/// </summary>
		[XmlIgnore]
		public short enumTypeOfPrimaryEnergyFactor {
			get {
				return (short)this.m_enTypeOfPrimaryEnergyFactor;
			}
			set {
				this.m_enTypeOfPrimaryEnergyFactor = (TypeOfPrimaryEnergyFactor)value;
			}
		}
		/// <summary>
		/// the used primary energy factors
		/// </summary>
		public DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor enTypeOfPrimaryEnergyFactor {
			get {
				return this.m_enTypeOfPrimaryEnergyFactor;
			}
			set {
				this.m_enTypeOfPrimaryEnergyFactor = value;
			}
		}
		/// <summary>
		/// needed for PrimaryEnergyFactor
		/// </summary>
		public string strEnergySourceIDForElectricalEnergy {
			get {
				return this.m_strEnergySourceIDForElectricalEnergy;
			}
			set {
				this.m_strEnergySourceIDForElectricalEnergy = value;
			}
		}
		/// <summary>
		/// energy source ID for heating
		/// </summary>
		public string strEnergySourceIDForHeating {
			get {
				return this.m_strEnergySourceIDForHeating;
			}
			set {
				this.m_strEnergySourceIDForHeating = value;
			}
		}
		/// <summary>
		/// energy source ID for produced thermal heating energy
		/// </summary>
		public string strEnergySourceIDForProducedThermalHeatingEnergy {
			get {
				return this.m_strEnergySourceIDForProducedThermalHeatingEnergy;
			}
			set {
				this.m_strEnergySourceIDForProducedThermalHeatingEnergy = value;
			}
		}
		/// <summary>
		/// energy source ID for produced thermal cooling energy
		/// </summary>
		public string strEnergySourceIDForProducedThermalCoolingEnergy {
			get {
				return this.m_strEnergySourceIDForProducedThermalCoolingEnergy;
			}
			set {
				this.m_strEnergySourceIDForProducedThermalCoolingEnergy = value;
			}
		}
		/// <summary>
		/// energy source ID for produced electrical energy
		/// </summary>
		public string strEnergySourceIDForProducedElectricalEnergy {
			get {
				return this.m_strEnergySourceIDForProducedElectricalEnergy;
			}
			set {
				this.m_strEnergySourceIDForProducedElectricalEnergy = value;
			}
		}
		/// <summary>
		/// energy source ID for electricity fed in from PV or Wind
		/// </summary>
		public string strEnergySourceIDForFeedInPVOrWind {
			get {
				return this.m_strEnergySourceIDForFeedInPVOrWind;
			}
			set {
				this.m_strEnergySourceIDForFeedInPVOrWind = value;
			}
		}
		/// <summary>
		/// energy source ID for electricity fed in from CHP
		/// </summary>
		public string strEnergySourceIDForFeedInCHP {
			get {
				return this.m_strEnergySourceIDForFeedInCHP;
			}
			set {
				this.m_strEnergySourceIDForFeedInCHP = value;
			}
		}
		/// <summary>
		/// flag whether the local climate is used for PV in KfW mode
		/// </summary>
		public bool bLocalClimateForPVinKfWModeIsUsed {
			get {
				return this.m_bLocalClimateForPVinKfWModeIsUsed;
			}
			set {
				this.m_bLocalClimateForPVinKfWModeIsUsed = value;
			}
		}
		#endregion
		//
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0BuildingParameters (SerializationInfo info, StreamingContext ctxt) : base (info, ctxt) {
			// The version is read first, because it decides which of the keys below exist in the
			// stream.
			int aSerVersion = info.GetInt32 ("m_SerVersionP0BuildingParameters");
			// Present in every file version, so it is read without a version check.
			this.m_strEnergySourceIDForElectricalEnergy = info.GetString ("m_strEnergySourceIDForElectricalEnergy");
			// Files up to version 40200 keep the initializer defaults for the energy sources and
			// the PV climate flag.
			if (aSerVersion > 40200) {
				this.m_strEnergySourceIDForHeating = info.GetString ("m_strEnergySourceIDForHeating");
				this.m_strEnergySourceIDForProducedThermalHeatingEnergy = info.GetString ("m_strEnergySourceIDForProducedThermalHeatingEnergy");
				this.m_strEnergySourceIDForProducedThermalCoolingEnergy = info.GetString ("m_strEnergySourceIDForProducedThermalCoolingEnergy");
				this.m_strEnergySourceIDForProducedElectricalEnergy = info.GetString ("m_strEnergySourceIDForProducedElectricalEnergy");
				this.m_strEnergySourceIDForFeedInPVOrWind = info.GetString ("m_strEnergySourceIDForFeedInPVOrWind");
				this.m_strEnergySourceIDForFeedInCHP = info.GetString ("m_strEnergySourceIDForFeedInCHP");
				this.m_bLocalClimateForPVinKfWModeIsUsed = info.GetBoolean ("m_bLocalClimateForPVinKfWModeIsUsed");
			} // else -> keep the above initialized default
			// Before version 40204 the three enums were stored as shorts under different key
			// names; from 40204 on they are stored as enum values under the field names.
			if (aSerVersion < 40204) {
				this.m_enBuildingGroupForHeating = (BuildingGroup)info.GetInt16 ("m_enumBuildingGroupForHeating_design");
				this.m_enBuildingGroupForDHW = (BuildingGroup)info.GetInt16 ("m_enumBuildingGroupForDHW_design");
				this.m_enTypeOfPrimaryEnergyFactor = (TypeOfPrimaryEnergyFactor)info.GetInt16 ("m_enumTypeOfPrimaryEnergyFactor");
			} else {
				this.m_enBuildingGroupForHeating = (BuildingGroup)info.GetValue ("m_enBuildingGroupForHeating", typeof (BuildingGroup));
				this.m_enBuildingGroupForDHW = (BuildingGroup)info.GetValue ("m_enBuildingGroupForDHW", typeof (BuildingGroup));
				this.m_enTypeOfPrimaryEnergyFactor = (TypeOfPrimaryEnergyFactor)info.GetValue ("m_enTypeOfPrimaryEnergyFactor", typeof (TypeOfPrimaryEnergyFactor));
			}
			//
			if (aSerVersion > 40204)
				this.bShowFinalEnergyBasedOnLowerCalorficValue = info.GetBoolean ("bShowFinalEnergyBasedOnLowerCalorficValue");
			//
			if (aSerVersion > 40206) {
				this.m_strMainUseUserProfileID = info.GetString ("m_strMainUseUserProfileID");
			}
			//
			if (aSerVersion > 40207) {
				this.UseBatteryAlsoForNonResidentialBuildings = info.GetBoolean ("UseBatteryAlsoForNonResidentialBuildings");
			}
			//
			if (aSerVersion > 40208) {
				this.IgnoreAdditionalPowerDemandInPure18599 = info.GetBoolean ("IgnoreAdditionalPowerDemandInPure18599");
			}
			//
			if (aSerVersion > 40209) {
				this.bDoNotCheckSolarthermalAreaAgainstBoundaries = info.GetBoolean ("bDoNotCheckSolarthermalAreaAgainstBoundaries");
			}
			//
			if (aSerVersion > 40210) {
				this.ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent = info.GetBoolean ("ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent");
			}
			//
			if (aSerVersion > 40211) {
				this.bKeepResultsBeforeFirstIteration = info.GetBoolean ("bKeepResultsBeforeFirstIteration");
			}
			//
			if (aSerVersion > 40212) {
				// Files older than this keep the default true set at the field.
				this.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy = info.GetBoolean ("IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy");
			}
			//
			if (aSerVersion >= 50000) {
				this.strReferencesValidFor = info.GetString ("strReferencesValidFor");
				this.f_B_design = info.GetSingle ("f_B_design");
				this.f_Ag_design = info.GetSingle ("f_Ag_design");
				this.f_P_design = info.GetSingle ("f_P_design");
				this.f_D_design = info.GetSingle ("f_D_design");
				this.fR_f_design = info.GetSingle ("fR_f_design");
				this.fR_w_design = info.GetSingle ("fR_w_design");
				this.fR_WD_RD_design = info.GetSingle ("fR_WD_RD_design");
				this.f_R_ub_design = info.GetSingle ("f_R_ub_design");
			}
		}

		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission (System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData (SerializationInfo info, StreamingContext context) {
			// Bump this number and add a matching version check in the deserializing constructor
			// whenever a new key is written.
			info.AddValue ("m_SerVersionP0BuildingParameters", this.m_iSerVersionBuildingParameters);
			//
			base.GetObjectData (info, context);
			//
			info.AddValue ("m_strEnergySourceIDForElectricalEnergy", this.m_strEnergySourceIDForElectricalEnergy);
			// Every key is always written under the current version, so the deserializing
			// constructor must read each new key only when the version is past the one that added
			// it.
			info.AddValue ("m_strEnergySourceIDForHeating", this.m_strEnergySourceIDForHeating);
			info.AddValue ("m_strEnergySourceIDForProducedThermalHeatingEnergy", this.m_strEnergySourceIDForProducedThermalHeatingEnergy);
			info.AddValue ("m_strEnergySourceIDForProducedThermalCoolingEnergy", this.m_strEnergySourceIDForProducedThermalCoolingEnergy);
			info.AddValue ("m_strEnergySourceIDForProducedElectricalEnergy", this.m_strEnergySourceIDForProducedElectricalEnergy);
			info.AddValue ("m_strEnergySourceIDForFeedInPVOrWind", this.m_strEnergySourceIDForFeedInPVOrWind);
			info.AddValue ("m_strEnergySourceIDForFeedInCHP", this.m_strEnergySourceIDForFeedInCHP);
			info.AddValue ("m_bLocalClimateForPVinKfWModeIsUsed", this.m_bLocalClimateForPVinKfWModeIsUsed);
			info.AddValue ("strReferencesValidFor", this.strReferencesValidFor);
			info.AddValue ("m_enBuildingGroupForHeating", this.m_enBuildingGroupForHeating);
			info.AddValue ("m_enBuildingGroupForDHW", this.m_enBuildingGroupForDHW);
			info.AddValue ("m_enTypeOfPrimaryEnergyFactor", this.m_enTypeOfPrimaryEnergyFactor);
			info.AddValue ("bShowFinalEnergyBasedOnLowerCalorficValue", this.bShowFinalEnergyBasedOnLowerCalorficValue);
			info.AddValue ("m_strMainUseUserProfileID", this.m_strMainUseUserProfileID);
			info.AddValue ("UseBatteryAlsoForNonResidentialBuildings", this.UseBatteryAlsoForNonResidentialBuildings);
			info.AddValue ("IgnoreAdditionalPowerDemandInPure18599", this.IgnoreAdditionalPowerDemandInPure18599);
			info.AddValue ("bDoNotCheckSolarthermalAreaAgainstBoundaries", this.bDoNotCheckSolarthermalAreaAgainstBoundaries);
			info.AddValue ("ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent", this.ConsiderStaticCoolingAlsoForAirConditioningIfNoStaticCoolingEmissionIsPresent);
			info.AddValue ("bKeepResultsBeforeFirstIteration", this.bKeepResultsBeforeFirstIteration);
			info.AddValue ("IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy", this.IgnoreOnsiteProducedEnergyOtherThanElectricityInTotalPrimaryEnergy);
			info.AddValue ("f_B_design", this.f_B_design);
			info.AddValue ("f_Ag_design", this.f_Ag_design);
			info.AddValue ("f_P_design", this.f_P_design);
			info.AddValue ("f_D_design", this.f_D_design);
			info.AddValue ("fR_f_design", this.fR_f_design);
			info.AddValue ("fR_w_design", this.fR_w_design);
			info.AddValue ("fR_WD_RD_design", this.fR_WD_RD_design);
			info.AddValue ("f_R_ub_design", this.f_R_ub_design);
		}
		#endregion
	}
}
