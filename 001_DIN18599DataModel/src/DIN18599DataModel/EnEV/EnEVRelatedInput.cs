/*
 * Holds building-level settings for an energy calculation as a property bag with no calculation
 * logic: supply geometries, simplified-calculation inputs, residential and cooling options,
 * reference-building distribution choices and primary-energy reduction flags. An instance comes
 * from one of three constructors. The default one leaves every field at its initializer. The copy
 * constructor, used by Clone and CloneThis, builds new nested objects and copies the scalar
 * fields. The protected deserialization constructor reads the keys that GetObjectData writes. A
 * version number stamped first by GetObjectData lets the reader skip keys that older streams never
 * contained. A new persisted field therefore needs a higher version value, a matching AddValue
 * key, a read gated on that version with the same key, and a copy line in the copy constructor.
 */
namespace DIN18599DataModel.EnEV {
	using System;
	using System.Runtime.Serialization;
	using System.Runtime.InteropServices;
	using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
	using DIN18599DataModel.EnEV.Supplement2;
	using DIN18599DataModel.P0GeneralModel;

	/// <summary>
	/// Because the class implements ISerializable, formatters call GetObjectData and the protected
	/// (SerializationInfo, StreamingContext) constructor instead of copying fields automatically.
	/// AutoDual with ComVisible exposes the public properties and methods to COM clients through a
	/// generated dual interface, whose layout follows member order, so reordering or inserting
	/// public members changes what COM callers see.
	/// </summary>
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class EnEVRelatedInput : ISerializable, ICloneable {
		#region private parameter
		//21.08.2023; Serializing Version the new parameters
		int m_SerVersionEnEVRelatedInput = 49952; // to distinguish between the different versions when de-serializing

		/// <summary>
		/// Both geometries start as new instances, so a freshly built object never returns null
		/// from their getters. The copy constructor relies on this: when the source geometry is
		/// null, the clone keeps this fresh instance instead of null.
		/// </summary>
		private P0Geometry m_GeometryHeatSupply = new P0Geometry();
		private P0Geometry m_GeometryDHWSupply = new P0Geometry();

		/// <summary>
		/// The residential geometry pair is read only from streams of version 30000 or later. Older
		/// streams get fresh instances in the deserializer's else branch, keeping the same non-null
		/// state as a default object.
		/// </summary>
		private P0Geometry m_GeometryHeatSupplyResidential = new P0Geometry();
		private P0Geometry m_GeometryDHWSupplyResidential = new P0Geometry();

        /// <summary>
        /// -1 is the starting value, and the deserializer restores the same -1 for streams older
        /// than 10811, so loaded and new objects agree. The property passes any float through
        /// without checks.
        /// </summary>
        private float m_ff_Design = -1;						

        /// <summary>
        /// The simplified non-residential calculation inputs from here down to the shower flag are
        /// read together only when the stream version is 20013 or higher. Otherwise they are reset
        /// to exactly these initial values.
        /// </summary>
        private bool m_bApplyIfPossibleSimplifiedCalculationForNRBuildings = false;

        private int m_iNumberOfSeatsForOfficeBuildingsWithRestaurant = 0;
        private float m_fAreaOfCooledServerRoom = 0; //in m²
        private float m_fAreaOfCooledServiceArea = 0; //in m²
        /// <summary>
        /// The value is kept as a raw Int16 rather than an enum type, so any short value is
        /// accepted by the setter and written to the stream unchanged.
        /// </summary>
        private Int16 m_enumBuildingTypesForSimplifiedCalculation = 0;
        private bool m_bSchoolBuildingHasShowers = false;

        /// <summary>
        /// This flag has its own version gate of 20015, separate from the 20013 group above, so a
        /// stream at 20013 or 20014 loads the group but leaves this flag false.
        /// </summary>
        private bool m_bIsExistingBuilding = false;
		#endregion
		#region public property
		/// <summary>
		/// The geometry getters return the stored instance itself, not a copy, so a caller that
		/// mutates the result changes this object. Setting null is allowed: GetObjectData then
		/// writes null, and cloning leaves the clone with a fresh geometry instead.
		/// </summary>
		public P0Geometry GeometryHeatSupply {
			get { return this.m_GeometryHeatSupply; }
			set { this.m_GeometryHeatSupply = value; }
		}
		public P0Geometry GeometryDHWSupply {
			get { return this.m_GeometryDHWSupply; }
			set { this.m_GeometryDHWSupply = value; }
		}
		public P0Geometry GeometryHeatSupplyResidential {
			get { return this.m_GeometryHeatSupplyResidential; }
			set { this.m_GeometryHeatSupplyResidential = value; }
		}
		public P0Geometry GeometryDHWSupplyResidential {
			get { return this.m_GeometryDHWSupplyResidential; }
			set { this.m_GeometryDHWSupplyResidential = value; }
		}
		/// <summary>
		/// No range check is applied, so the -1 starting value or any other float is stored as
		/// given.
		/// </summary>
		public float ff_Design {
			get { return this.m_ff_Design; }
			set { this.m_ff_Design = value; }
		}
		public bool bApplyIfPossibleSimplifiedCalculationForNRBuildings {
			get { return this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings; }
			set { this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings = value; }
		}
		public int iNumberOfSeatsForOfficeBuildingsWithRestaurant {
			get { return this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant; }
			set { this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant = value; }
		}
		public float fAreaOfCooledServerRoom {
			get { return this.m_fAreaOfCooledServerRoom; }
			set { this.m_fAreaOfCooledServerRoom = value; }
		}
		public float fAreaOfCooledServiceArea {
			get { return this.m_fAreaOfCooledServiceArea; }
			set { this.m_fAreaOfCooledServiceArea = value; }
		}
		public Int16 enumBuildingTypesForSimplifiedCalculation {
			get { return this.m_enumBuildingTypesForSimplifiedCalculation; }
			set { this.m_enumBuildingTypesForSimplifiedCalculation = value; }
		}
		public bool bSchoolBuildingWithShowers {
			get { return this.m_bSchoolBuildingHasShowers; }
			set { this.m_bSchoolBuildingHasShowers = value; }
		}
		public bool bIsExistingBuilding {
			get { return this.m_bIsExistingBuilding; }
			set { this.m_bIsExistingBuilding = value; }
		}
        /// <summary>
        /// The two electrical hot-water flags are declared next to their properties and are read
        /// with the residential group under the 30000 version gate.
        /// </summary>
        private bool m_bIsElectricalDHWSystemForResidential = false;

        private bool m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy = false;
		public bool bIsElectricalDHWSystemForResidential {
			get { return this.m_bIsElectricalDHWSystemForResidential; }
			set { this.m_bIsElectricalDHWSystemForResidential = value; }
		}
		public bool bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy {
			get { return this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy; }
			set { this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy = value; }
		}
        /// <summary>
        /// The residential building type is also stored as a raw Int16. It is loaded under the
        /// 30000 gate and reset to 0 for older streams.
        /// </summary>
        private Int16 m_enumResidentialBuildingType = 0;
		public Int16 enumResidentialBuildingType {
			get { return this.m_enumResidentialBuildingType; }
			set { this.m_enumResidentialBuildingType = value; }
		}
        //15.07.2023; cooled area of residential building
        private float m_fCooledAreaOfResidentialBuilding = 0; //in m²
		/// <summary>
		/// The cooled residential area is read only for stream version 30002 or later. Older
		/// streams set it explicitly to 0.
		/// </summary>
		public float fCooledAreaOfResidentialBuilding {
			get { return this.m_fCooledAreaOfResidentialBuilding; }
			set { this.m_fCooledAreaOfResidentialBuilding = value; }
		}
        //15.07.2023; consideration of cooling for residential
        private Int16 m_enumConsiderationOfCoolingForResidential = 0;
		/// <summary>
		/// For streams older than 30002 the deserializer's else branch resets only the cooled area.
		/// This field still ends at 0 because field initializers run before the deserialization
		/// constructor body.
		/// </summary>
		public Int16 enumConsiderationOfCoolingForResidential {
			get { return this.m_enumConsiderationOfCoolingForResidential; }		
			set { this.m_enumConsiderationOfCoolingForResidential = value; }
		}
        //4.3.2024, energy from renewables generated in the building
        P0MonthlyValue m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = new P0MonthlyValue();
		/// <summary>
		/// The monthly renewable power object starts as a new P0MonthlyValue. It is loaded only
		/// from streams of version 30017 or later; older streams keep this fresh instance because
		/// that gate has no else branch.
		/// </summary>
		public P0MonthlyValue PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5
		{
			get
			{
				return m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5;
			}
			set
			{
				m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = value;
			}
		}
        //9.5.2024, select order of proceeding for zones with residential and non-residential usage
		bool m_bReduceNonResidentialFirstForMixedUsedBuildings = true;
        /// <summary>
        /// This is the only boolean here that starts as true. The 30017 gate has no else branch, so
        /// streams older than that load with the flag still true rather than false.
        /// </summary>
        public bool bReduceNonResidentialFirstForMixedUsedBuildings
        {
			get
			{
				return m_bReduceNonResidentialFirstForMixedUsedBuildings;
			}
            set
            { 
				m_bReduceNonResidentialFirstForMixedUsedBuildings = value;
			}
        }

        /// <summary>
        /// The extension flag is loaded together with the HVAC renewal flag under the 30019 gate.
        /// Both are reset to false for older streams.
        /// </summary>
        private bool m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 = false;
		public bool bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 {
			get { return this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5; }
			set { this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 = value; }
		}
        private bool m_bRenewalOfCentralHVAC_Everything = false;
		public bool bRenewalOfCentralHVAC_Everything {
			get { return this.m_bRenewalOfCentralHVAC_Everything; }
			set { this.m_bRenewalOfCentralHVAC_Everything = value; }
		}

        /// <summary>
        /// -1 is the starting value. Because the 30031 gate has no else branch, a stream older than
        /// that loads with -1, not 0.
        /// </summary>
        private Int16 m_sn_G_FullFloors = -1;
		public Int16 sn_G_FullFloors {
			get { 
                return this.m_sn_G_FullFloors; 
            }
			set { this.m_sn_G_FullFloors   = value; }
		}
        /// <summary>
        /// The Supplement2 input starts as a new instance. It is replaced only by a value read from
        /// streams of version 30043 or later, and the copy constructor builds a new
        /// Supplement2Input from the source's instance.
        /// </summary>
        private Supplement2Input m_Supplement2 = new Supplement2Input();
		public Supplement2Input Supplement2 {
			get { return this.m_Supplement2; }
			set { this.m_Supplement2 = value; }
		}
        /// <summary>
        /// The four reference-building settings form two pairs, each a flag plus an Int16 choice.
        /// They are read together only for stream version 40002 or later; otherwise they keep these
        /// initial values.
        /// </summary>
        private bool m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding = false;
        private Int16 m_enumBuildingGroupForHeatingDistributionInReferenceBuilding = 0;
        private bool m_bSetNetTypeForHeatingDistributionInReferenceBuilding = false;
        private Int16 m_enumNetTypeForHeatingDistributionInReferenceBuilding = 0;
		public bool bSetBuildingGroupForHeatingDistributionInReferenceBuilding {
			get { return this.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding; }
			set { this.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding = value; }
		}
		public Int16 enumBuildingGroupForHeatingDistributionInReferenceBuilding {
			get { return this.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding; }
			set { this.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding = value; }
		}
		public bool bSetNetTypeForHeatingDistributionInReferenceBuilding {
			get { return this.m_bSetNetTypeForHeatingDistributionInReferenceBuilding; }
			set { this.m_bSetNetTypeForHeatingDistributionInReferenceBuilding = value; }
		}
		public Int16 enumNetTypeForHeatingDistributionInReferenceBuilding {
			get { return this.m_enumNetTypeForHeatingDistributionInReferenceBuilding; }
			set { this.m_enumNetTypeForHeatingDistributionInReferenceBuilding = value; }
		}
        private bool m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension = false;
		public bool bUseAirTightnesOfBuildingForReferenceBuildingOfExtension {
			get { return this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension; }
			set {
				// Returning early on an unchanged value leaves the field as it was. The end state
				// is the same as a plain assignment.
				if (this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension == value) { return; }
				this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension = value;
			}
		}
        /// <summary>
        /// This flag is read only from streams of version 40046 or later and otherwise stays false.
        /// </summary>
        private bool m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy = false;
		public bool bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy {
			get { return this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy; }
			set {
				if (this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy == value) { return; }
				this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy = value;
			}
		}
        /// <summary>
        /// This flag is read only from streams of version 49933 or later and otherwise stays false.
        /// </summary>
        private bool m_bUseLocalClimateForPVinKfWMode = false;
		public bool bUseLocalClimateForPVinKfWMode {
			get { return this.m_bUseLocalClimateForPVinKfWMode; }
			set { this.m_bUseLocalClimateForPVinKfWMode = value; }
		}
		#endregion
		#region Interface ICloneable

		/// <summary>
		/// ICloneable requires an object return type, so Clone forwards to CloneThis. CloneThis
		/// gives callers a typed EnEVRelatedInput from the same copy constructor.
		/// </summary>
		public object Clone() {
			return this.CloneThis();
		}

		#endregion

		public EnEVRelatedInput CloneThis() {
			return new EnEVRelatedInput(this);
		}
		#region public constructor for clone
		/// <summary>
		/// Field initializers run before this body, so every nested object already exists when
		/// copying starts. The copy constructor passes each nested object to its type's constructor
		/// that takes an existing instance and assigns the scalars directly.
		/// </summary>
		public EnEVRelatedInput(EnEVRelatedInput pExistingObject) {
			// A null source returns immediately, leaving an object identical to one from the
			// default constructor.
			if (pExistingObject == null) { return; }

			//---------------> I want a Deep Copy !
			if (pExistingObject.m_GeometryHeatSupply != null)
				this.m_GeometryHeatSupply = new P0Geometry(pExistingObject.m_GeometryHeatSupply);

			// Each nested object is copied only when the source holds a non-null one. Otherwise
			// the new object keeps its own freshly initialized instance, so a null in the source
			// becomes a default object in the clone.
			if (pExistingObject.m_GeometryDHWSupply != null)
				this.m_GeometryDHWSupply = new P0Geometry(pExistingObject.m_GeometryDHWSupply);

			// The value-type fields are copied by plain assignment. Their order does not matter
			// because none depends on another.
			this.m_ff_Design = pExistingObject.m_ff_Design;
			this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings = pExistingObject.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings;
			this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant = pExistingObject.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant;
			this.m_fAreaOfCooledServerRoom = pExistingObject.m_fAreaOfCooledServerRoom;
			this.m_fAreaOfCooledServiceArea = pExistingObject.m_fAreaOfCooledServiceArea;
			this.m_enumBuildingTypesForSimplifiedCalculation = pExistingObject.m_enumBuildingTypesForSimplifiedCalculation;
			this.m_bSchoolBuildingHasShowers = pExistingObject.m_bSchoolBuildingHasShowers;
			this.m_bIsExistingBuilding = pExistingObject.m_bIsExistingBuilding;

			if (pExistingObject.m_GeometryHeatSupplyResidential != null)
				this.m_GeometryHeatSupplyResidential = new P0Geometry(pExistingObject.m_GeometryHeatSupplyResidential);

			if (pExistingObject.m_GeometryDHWSupplyResidential != null)
				this.m_GeometryDHWSupplyResidential = new P0Geometry(pExistingObject.m_GeometryDHWSupplyResidential);
			this.m_bIsElectricalDHWSystemForResidential = pExistingObject.m_bIsElectricalDHWSystemForResidential;
			this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy = pExistingObject.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy;
			this.m_enumResidentialBuildingType = pExistingObject.m_enumResidentialBuildingType;
			this.m_fCooledAreaOfResidentialBuilding = pExistingObject.m_fCooledAreaOfResidentialBuilding;
			this.m_enumConsiderationOfCoolingForResidential = pExistingObject.m_enumConsiderationOfCoolingForResidential;
            // The monthly power object follows the same null check as the geometries, so the clone
            // always holds a P0MonthlyValue even when the source holds null.
            if (pExistingObject.m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 != null)
                this.m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = new P0MonthlyValue(pExistingObject.m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
			this.m_bReduceNonResidentialFirstForMixedUsedBuildings = pExistingObject.m_bReduceNonResidentialFirstForMixedUsedBuildings;
			this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 = pExistingObject.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5;
			this.m_bRenewalOfCentralHVAC_Everything = pExistingObject.m_bRenewalOfCentralHVAC_Everything;
			this.m_sn_G_FullFloors = pExistingObject.m_sn_G_FullFloors;
            if (pExistingObject.m_Supplement2 != null)
                this.m_Supplement2 = new Supplement2Input(pExistingObject.m_Supplement2);
			this.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding = pExistingObject.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding;
			this.m_bSetNetTypeForHeatingDistributionInReferenceBuilding = pExistingObject.m_bSetNetTypeForHeatingDistributionInReferenceBuilding;
			this.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding = pExistingObject.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding;
			this.m_enumNetTypeForHeatingDistributionInReferenceBuilding = pExistingObject.m_enumNetTypeForHeatingDistributionInReferenceBuilding;
			this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension = pExistingObject.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension;
			this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy = pExistingObject.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy;
			this.m_bUseLocalClimateForPVinKfWMode = pExistingObject.m_bUseLocalClimateForPVinKfWMode;
			// From here on, fields are copied through their properties rather than their backing
			// fields. Each of these properties is a plain pass-through, so the result matches a
			// direct field copy.
			this.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 = pExistingObject.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1;
			this.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a = pExistingObject.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a;
            this.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b = pExistingObject.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b;
            this.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a = pExistingObject.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a;
            this.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b = pExistingObject.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b;
            this.bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 = pExistingObject.bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9;
            // bReservedOption is private, but code inside the class may read it on another
            // instance. This line is the only place, besides its own property, where that value is
            // carried over.
            this.bReservedOption = pExistingObject.bReservedOption;
            this.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal = pExistingObject.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal;
            this.bNoWarningForBEGwithGas = pExistingObject.bNoWarningForBEGwithGas;
            this.enumVersionQNGDefinition = pExistingObject.enumVersionQNGDefinition;
        }
		#endregion
		#region public constructor
		/// <summary>
		/// The default constructor has no body, so a new object holds exactly the field initializer
		/// values, including the non-null nested objects, the -1 sentinels and the true mixed-use
		/// flag.
		/// </summary>
		public EnEVRelatedInput() {
		}
		#endregion
        #region reduction of primary energy factor
        /// <summary>
        /// The six flags from here through the biogenic liquid gas CO2 flag are read together under
        /// the 49934 gate. The coal CO2 flag has its own gate of 49951, and the QNG version has its
        /// own gate of 49952.
        /// </summary>
        private bool m_bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 = false;
        private bool m_bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a = false;
        private bool m_bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b = false;
        private bool m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a = false;
        private bool m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b = false;
        private bool m_bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 = false;
        private bool m_bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal = false;
        private bool m_bNoWarningForBEGwithGas = false;
        /// <summary>
        /// The QNG version starts at this enum member. Streams older than 49952 keep it, because no
        /// else branch resets it.
        /// </summary>
        private VersionQNGDefinition m_enumVersionQNGDefinition = VersionQNGDefinition.QNGVersion_1_3_1_2023_04_14_AdditionKFWInfoletter;
        public bool bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 {
            get {
                return this.m_bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1;
            }
            set {
                this.m_bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 = value;
            }
        }
        public bool bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a {
            get {
                return this.m_bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a;
            }
            set {
                this.m_bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a = value;
            }
        }
        public bool bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b {
            get {
                return this.m_bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b;
            }
            set {
                this.m_bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b = value;
            }
        }
        public bool bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a {
            get {
                return this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a;
            }
            set {
                this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a = value;
            }
        }
        public bool bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b {
            get {
                return this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b;
            }
            set {
                this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b = value;
            }
        }
        public bool bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 {
            get {
                return this.m_bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9;
            }
            set {
                this.m_bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 = value;
            }
        }
        public bool bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal
        {
            get {
                return this.m_bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal; }
            set
            {
                this.m_bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal = value;
            }
        }
        /// <summary>
        /// GetObjectData writes no key for this flag, so after a save and reload it holds its
        /// initial false. The copy constructor does carry it over.
        /// </summary>
        public bool bNoWarningForBEGwithGas
        {
            get
            {
                return this.m_bNoWarningForBEGwithGas;
            }
            set
            {
                this.m_bNoWarningForBEGwithGas = value;
            }
        }
        public VersionQNGDefinition enumVersionQNGDefinition
        {
            get
            {
                return this.m_enumVersionQNGDefinition;
            }
            set
            {
                this.m_enumVersionQNGDefinition = value;
            }
        }
        #endregion
        #region private property
        /// <summary>
        /// The reserved option is private, has no serialization key, and is read or written only by
        /// its own property and the copy constructor.
        /// </summary>
        private bool m_bReservedOption = false;
        private bool bReservedOption {
			get { return this.m_bReservedOption; }
			set { this.m_bReservedOption = value; }
		}
		#endregion
        #region Serialization
        #region Constructor for de-Serialization
        /// <summary>
        /// Field initializers run before this body, so every field not assigned here keeps its
        /// declared starting value. The field holding the serialization version is never
        /// overwritten by this constructor, so saving a loaded older stream writes 49952.
        /// </summary>
        protected EnEVRelatedInput(SerializationInfo info, StreamingContext context) {
			// The version must be read first because every later read is gated on it. A stream
			// without this key makes GetInt32 throw a SerializationException.
			int iInfo = ((int)info.GetInt32("m_SerVersionEnEVRelatedInput"));
			// The two main geometries have no version gate, so every stream this reader accepts
			// must contain both keys.
			this.m_GeometryHeatSupply = (P0Geometry)info.GetValue("m_GeometryHeatSupply", typeof(P0Geometry));
			this.m_GeometryDHWSupply = (P0Geometry)info.GetValue("m_GeometryDHWSupply", typeof(P0Geometry));
			// Each gate compares the stored version against the version that introduced the keys.
			// For example, a stream stamped 30017 loads ff_Design, both 20013 and 20015 groups,
			// the residential data, cooling and renewables, then stops before 30019. That leaves
			// the extension flags false, sn_G_FullFloors at -1 and Supplement2 as a fresh
			// instance.
			if (iInfo >= 10811)
				this.m_ff_Design = ((float)info.GetSingle("m_ff_Design"));
			else
				this.m_ff_Design = -1.0f;

			// Without this gate, reading a key that an older stream never wrote would throw, so
			// the else branch supplies the defaults instead.
			if (iInfo >= 20013) {
				this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings = ((bool)info.GetBoolean("m_bApplyIfPossibleSimplifiedCalculationForNRBuildings"));
				this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant = (int)(((int)info.GetInt32("m_iNumberOfSeatsForOfficeBuildingsWithRestaurant")));
				this.m_fAreaOfCooledServerRoom = ((float)info.GetSingle("m_fAreaOfCooledServerRoom"));
				this.m_fAreaOfCooledServiceArea = ((float)info.GetSingle("m_fAreaOfCooledServiceArea"));
				this.m_enumBuildingTypesForSimplifiedCalculation = ((Int16)info.GetInt16("m_enumBuildingTypesForSimplifiedCalculation"));
				this.m_bSchoolBuildingHasShowers = ((bool)info.GetBoolean("m_bSchoolBuildingHasShowers"));
			}
			else {
				this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings = false;
				this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant = 0;
				this.m_fAreaOfCooledServerRoom = 0;
				this.m_fAreaOfCooledServiceArea = 0;
				this.m_enumBuildingTypesForSimplifiedCalculation = 0;
				this.m_bSchoolBuildingHasShowers = false;
			}
			if (iInfo >= 20015)
				this.m_bIsExistingBuilding = ((bool)info.GetBoolean("m_bIsExistingBuilding"));
			else
				this.m_bIsExistingBuilding = false;
			// The else branch constructs new geometries so that old streams still yield non-null
			// residential geometry, matching what a default object holds.
			if (iInfo >= 30000) {
				this.m_GeometryHeatSupplyResidential = (P0Geometry)info.GetValue("m_GeometryHeatSupplyResidential", typeof(P0Geometry));
				this.m_GeometryDHWSupplyResidential = (P0Geometry)info.GetValue("m_GeometryDHWSupplyResidential", typeof(P0Geometry));
				this.m_bIsElectricalDHWSystemForResidential = ((bool)info.GetBoolean("m_bIsElectricalDHWSystemForResidential"));
				this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy = ((bool)info.GetBoolean("m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy"));
				this.m_enumResidentialBuildingType = ((Int16)info.GetInt16("m_enumResidentialBuildingType"));
			}
			else {
				this.m_GeometryHeatSupplyResidential = new P0Geometry();
				this.m_GeometryDHWSupplyResidential = new P0Geometry();
				this.m_bIsElectricalDHWSystemForResidential = false;
				this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy = false;
				this.m_enumResidentialBuildingType = 0;
			}
			// For streams older than 30002, only the cooled area is reset in the else branch. The
			// cooling-consideration field keeps its initializer value of 0.
			if (iInfo >= 30002) {
				//15.07.2023
				this.m_fCooledAreaOfResidentialBuilding = (float)info.GetSingle("m_fCooledAreaOfResidentialBuilding");
				this.m_enumConsiderationOfCoolingForResidential = (Int16)info.GetInt16("m_enumConsiderationOfCoolingForResidential");
			}
			else
				this.m_fCooledAreaOfResidentialBuilding = 0;
			// This gate has no else branch, so older streams keep the fresh P0MonthlyValue and the
			// true mixed-use flag from the initializers.
			if (iInfo >= 30017) {
				this.m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5 = (P0MonthlyValue)info.GetValue("m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5", typeof(P0MonthlyValue));
				this.m_bReduceNonResidentialFirstForMixedUsedBuildings = (bool)info.GetBoolean("m_bReduceNonResidentialFirstForMixedUsedBuildings");
			}
			// Both extension and renewal flags share the 30019 gate and are reset to false
			// together for older streams.
			if (iInfo >= 30019) {
				this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 = ((bool)info.GetBoolean("m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5"));
				this.m_bRenewalOfCentralHVAC_Everything = (bool)info.GetBoolean("m_bRenewalOfCentralHVAC_Everything");
			}
			else {
				this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 = false;
				this.m_bRenewalOfCentralHVAC_Everything = false;
			}
			// For streams older than 30031 the floor count keeps its initializer of -1.
			if (iInfo >= 30031)
				this.m_sn_G_FullFloors = (Int16)info.GetInt16("m_sn_G_FullFloors");

			// If the stored Supplement2 value was null, the cast yields null, and this object then
			// holds null rather than a fresh instance.
			if (iInfo >= 30043)
				//04.07.2023
				this.m_Supplement2 = (Supplement2Input)info.GetValue("m_Supplement2", typeof(Supplement2Input));

			// Both reference-building flags and both Int16 choices share the 40002 gate and keep
			// their initial values for older streams.
			if (iInfo >= 40002) {
				this.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding = (bool)info.GetBoolean("m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding");
				this.m_bSetNetTypeForHeatingDistributionInReferenceBuilding = (bool)info.GetBoolean("m_bSetNetTypeForHeatingDistributionInReferenceBuilding");
				this.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding = ((Int16)info.GetInt16("m_enumBuildingGroupForHeatingDistributionInReferenceBuilding"));
				this.m_enumNetTypeForHeatingDistributionInReferenceBuilding = ((Int16)info.GetInt16("m_enumNetTypeForHeatingDistributionInReferenceBuilding"));
			}

			// The airtightness flag is read only for version 40025 or later.
			if (iInfo >= 40025)
				this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension = ((bool)info.GetBoolean("m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension"));

			// The heat-pump electricity flag is read only for version 40046 or later.
			if (iInfo >= 40046)
				this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy = (bool)info.GetBoolean("m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy");
			// The local-climate flag for PV is read only for version 49933 or later.
			if (iInfo >= 49933)
			{
				this.m_bUseLocalClimateForPVinKfWMode = (bool)info.GetBoolean("m_bUseLocalClimateForPVinKfWMode");
			}
            // These keys have no m_ prefix, unlike the earlier ones. They match the names
            // GetObjectData writes, and any renaming must change both places together.
            if (iInfo >= 49934)
            {
                this.m_bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 = (bool)info.GetBoolean("bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1");
                this.m_bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a = (bool)info.GetBoolean("bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a");
                this.m_bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b = (bool)info.GetBoolean("bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b");
                this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a = (bool)info.GetBoolean("bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a");
                this.m_bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b = (bool)info.GetBoolean("bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b");
                this.m_bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 = (bool)info.GetBoolean("bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9");
            }
            // The coal CO2 flag is read only for version 49951 or later and otherwise stays false.
            if (iInfo >= 49951)
                this.m_bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal = (bool)info.GetBoolean("bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal");
            // The stored enum is read back through GetValue with its enum type, mirroring the
            // boxed enum that GetObjectData writes.
            if (iInfo >= 49952)
            {
                this.m_enumVersionQNGDefinition = (VersionQNGDefinition)info.GetValue("enumVersionQNGDefinition", typeof(VersionQNGDefinition));
            }
        }
        #endregion
        #region GetObjectData
        /// <summary>
        /// Writes the version stamp and each persisted field under the key the deserializer
        /// expects. All keys are written regardless of their values, so a freshly written stream
        /// passes every version gate in the reader.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context) {
			// This writes the field's value, 49952, which equals the highest threshold the
			// deserializer checks. Raising a threshold without raising this value would make new
			// fields unreadable.
			info.AddValue("m_SerVersionEnEVRelatedInput", this.m_SerVersionEnEVRelatedInput);
			// Reference-type values such as the geometries are handed to the formatter as they
			// are, so a null reference is written as null.
			info.AddValue("m_GeometryHeatSupply", this.m_GeometryHeatSupply);
			info.AddValue("m_GeometryDHWSupply", this.m_GeometryDHWSupply);
			info.AddValue("m_ff_Design", this.m_ff_Design);
			info.AddValue("m_bApplyIfPossibleSimplifiedCalculationForNRBuildings", this.m_bApplyIfPossibleSimplifiedCalculationForNRBuildings);
			info.AddValue("m_iNumberOfSeatsForOfficeBuildingsWithRestaurant", this.m_iNumberOfSeatsForOfficeBuildingsWithRestaurant);
			info.AddValue("m_fAreaOfCooledServerRoom", this.m_fAreaOfCooledServerRoom);
			info.AddValue("m_fAreaOfCooledServiceArea", this.m_fAreaOfCooledServiceArea);
			info.AddValue("m_enumBuildingTypesForSimplifiedCalculation", this.m_enumBuildingTypesForSimplifiedCalculation);
			info.AddValue("m_bSchoolBuildingHasShowers", this.m_bSchoolBuildingHasShowers);
			info.AddValue("m_bIsExistingBuilding", this.m_bIsExistingBuilding);
			info.AddValue("m_GeometryHeatSupplyResidential", this.m_GeometryHeatSupplyResidential);
			info.AddValue("m_GeometryDHWSupplyResidential", this.m_GeometryDHWSupplyResidential);
			info.AddValue("m_bIsElectricalDHWSystemForResidential", this.m_bIsElectricalDHWSystemForResidential);
			info.AddValue("m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy", this.m_bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy);
			info.AddValue("m_enumResidentialBuildingType", this.m_enumResidentialBuildingType);
			info.AddValue("m_fCooledAreaOfResidentialBuilding", this.m_fCooledAreaOfResidentialBuilding);
			info.AddValue("m_enumConsiderationOfCoolingForResidential", this.m_enumConsiderationOfCoolingForResidential);
			// The monthly power object and the mixed-use flag are written without the this
			// qualifier, but they are the same instance fields.
			info.AddValue("m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5", m_PowerFromRenewablesGeneratedInBuildingAccordingEnEVArticle5);
			info.AddValue("m_bReduceNonResidentialFirstForMixedUsedBuildings", m_bReduceNonResidentialFirstForMixedUsedBuildings);
			info.AddValue("m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5", this.m_bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5);
			info.AddValue("m_bRenewalOfCentralHVAC_Everything", this.m_bRenewalOfCentralHVAC_Everything);
			info.AddValue("m_sn_G_FullFloors", this.m_sn_G_FullFloors);
			info.AddValue("m_Supplement2", this.m_Supplement2);
			info.AddValue("m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding", this.m_bSetBuildingGroupForHeatingDistributionInReferenceBuilding);
			info.AddValue("m_bSetNetTypeForHeatingDistributionInReferenceBuilding", this.m_bSetNetTypeForHeatingDistributionInReferenceBuilding);
			info.AddValue("m_enumBuildingGroupForHeatingDistributionInReferenceBuilding", this.m_enumBuildingGroupForHeatingDistributionInReferenceBuilding);
			info.AddValue("m_enumNetTypeForHeatingDistributionInReferenceBuilding", this.m_enumNetTypeForHeatingDistributionInReferenceBuilding);
			info.AddValue("m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension", this.m_bUseAirTightnesOfBuildingForReferenceBuildingOfExtension);
			info.AddValue("m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy", this.m_bDoNotConsiderElectricityForHeatPumpsForRenewableEnergy);
			info.AddValue("m_bUseLocalClimateForPVinKfWMode", this.m_bUseLocalClimateForPVinKfWMode);
            // The GEG reduction flags are written through their properties under unprefixed keys,
            // the same names the deserializer reads under the 49934 gate.
            info.AddValue("bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1", bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1);
            info.AddValue("bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a", bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a);
            info.AddValue("bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b", bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b);
            info.AddValue("bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a", bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a);
            info.AddValue("bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b", bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b);
            info.AddValue("bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9", bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9);
            info.AddValue("bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal", bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal);
            // The QNG version is written as a boxed enum. It is the last key and corresponds to
            // the 49952 gate in the reader.
            info.AddValue("enumVersionQNGDefinition", enumVersionQNGDefinition);
        }
        #endregion
        #endregion
    }
}
