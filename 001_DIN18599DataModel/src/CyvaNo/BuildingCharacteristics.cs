namespace CyvaNo {
    using System.Xml.Serialization;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class BuildingCharacteristics {
        
        private bool areACVolumeFlowsFromDetailedPlanningField;
        
        private bool areACVolumeFlowsStandardField;
        
        private bool areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField;
        
        private bool areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField;
        
        private bool areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField;
        
        private bool areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField;
        
        private bool areCoolingAuxiliaryEnergyFromDetailedPlanningField;
        
        private bool areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
        
        private bool areCoolingContributionFactorsForMultiGeneratorSystemsStandardField;
        
        private bool areCoolingGeneratorEfficiencyParametersFromProductValuesField;
        
        private bool areCoolingGeneratorEfficiencyParametersStandardField;
        
        private bool areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
        
        private bool areDHWContributionFactorsForMultiGeneratorSystemsStandardField;
        
        private bool areDHWDistributionPipeLengthFromDetailedPlanningField;
        
        private bool areDHWDistributionPipeLengthStandardField;
        
        private bool areDHWGeneratorEfficiencyParametersFromProductValuesField;
        
        private bool areDHWGeneratorEfficiencyParametersStandardField;
        
        private bool areHeatBridgesFreeEntryField;
        
        private bool areHeatBridgesStandardWithoutProofField;
        
        private bool areHeatBridgesStandardWithProofField;
        
        private bool areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
        
        private bool areHeatingContributionFactorsForMultiGeneratorSystemsStandardField;
        
        private bool areHeatingDistributionPipeLengthFromDetailedPlanningField;
        
        private bool areHeatingDistributionPipeLengthStandardField;
        
        private bool areHeatingGeneratorEfficiencyParametersFromProductValuesField;
        
        private bool areHeatingGeneratorEfficiencyParametersStandardField;
        
        private bool areHeatRecoveryRatesFromDetailedPlanningField;
        
        private bool areHeatRecoveryRatesStandardField;
        
        private bool areShadingCorrectionFactorsForLightingFreeEntryField;
        
        private bool areShadingCorrectionFactorsForLightingFromStandardValuesField;
        
        private bool areSpecificFansPowersFromDetailedPlanningField;
        
        private bool areSpecificFansPowersStandardField;
        
        private bool areTotalEnergyTransmissionGlazingsFreeEntryField;
        
        private bool areTotalEnergyTransmissionGlazingsStandardField;
        
        private bool areUserProfilesAccording18599FromPart10Field;
        
        private bool areUserProfilesAccordingFreeEntryField;
        
        private bool areUserProfilesAccordingModifiedFrom18599Part10Field;
        
        private bool areUValuesCalculatedField;
        
        private bool areUValuesFreeEntryField;
        
        private bool areUValuesFromTypologyField;
        
        private bool hasACConditioningWithCentralCoolingField;
        
        private bool hasACConditioningWithCentralHeatingField;
        
        private bool hasACConditioningWithCentralHumidificationField;
        
        private bool hasACDistributionCentralField;
        
        private bool hasACDistributionDecentralField;
        
        private bool hasACSystemsWithCentralAirCoolingField;
        
        private bool hasACSystemsWithCentralAirHeatingField;
        
        private bool hasACSystemsWithCentralHumidificationField;
        
        private bool hasACSystemsWithExhaustAndSupplyAirField;
        
        private bool hasACSystemsWithHeatPumpField;
        
        private bool hasACSystemsWithHeatRecoveryField;
        
        private bool hasACSystemsWithOnlyExhaustAirField;
        
        private bool hasACSystemsWithOnlySupplyAirField;
        
        private bool hasACSystemsWithRenewablePreHeatingField;
        
        private bool hasColdGeneratorAbsorptionField;
        
        private bool hasColdGeneratorCompressionField;
        
        private bool hasColdGeneratorFreeCoolingField;
        
        private bool hasColdGeneratorGeothermalField;
        
        private bool hasColdGeneratorLocalOrDistrictCoolingField;
        
        private bool hasColdGeneratorOtherField;
        
        private bool hasCoolingDistributionCentralField;
        
        private bool hasCoolingDistributionDecentralField;
        
        private bool hasDHWDistributionCentralField;
        
        private bool hasDHWDistributionCirculationField;
        
        private bool hasDHWDistributionDecentralField;
        
        private bool hasDHWGenerationBoilerGasOrOilField;
        
        private bool hasDHWGenerationBoilerWoodField;
        
        private bool hasDHWGenerationCHPField;
        
        private bool hasDHWGenerationElectricalField;
        
        private bool hasDHWGenerationHeatPumpField;
        
        private bool hasDHWGenerationLocalOrDistrictDHWField;
        
        private bool hasDHWGenerationOtherField;
        
        private bool hasDHWGenerationSolarThermalField;
        
        private bool hasHeatGenerationBoilerGasOrOilField;
        
        private bool hasHeatGenerationBoilerWoodField;
        
        private bool hasHeatGenerationCHPField;
        
        private bool hasHeatGenerationElectricalField;
        
        private bool hasHeatGenerationHallHeatersField;
        
        private bool hasHeatGenerationHeatPumpField;
        
        private bool hasHeatGenerationLocalOrDistrictHeatingField;
        
        private bool hasHeatGenerationOtherField;
        
        private bool hasHeatGenerationSolarThermalField;
        
        private bool hasHeatingDistributionCentralField;
        
        private bool hasHeatingDistributionDecentralField;
        
        private bool hasLampsFlourescentTubesField;
        
        private bool hasLampsHalogenField;
        
        private bool hasLampsIncandescentField;
        
        private bool hasLampsLEDField;
        
        private bool hasLampsOtherField;
        
        private bool hasRenewableGeneratorPVField;
        
        private bool hasRenewableGeneratorWindField;
        
        private float heatBridgesMeanSurchargeField;
        
        private bool isAirTightnessFreeEntryField;
        
        private bool isAirTightnessStandardWithoutProofField;
        
        private bool isAirTightnessStandardWithProofField;
        
        private bool isBuildingMassFromFreeEntryField;
        
        private bool isBuildingMassFromLayersOfConstructionsField;
        
        private bool isBuildingMassStandardField;
        
        private bool isCharacteristicLengthAndWidthApproximationField;
        
        private bool isCharacteristicLengthAndWidthDetailedField;
        
        private bool isCharacteristicLengthAndWidthStandardField;
        
        private bool isColdGeneratorWithIndirectCoolingField;
        
        private bool isColdGeneratorWithSorptionField;
        
        private bool isCoolingGeneratorPowerProductValueField;
        
        private bool isCoolingGeneratorPowerStandardField;
        
        private bool isDetailedEntryOfConstructionElementsField;
        
        private bool isDHWCirculationOperatingTimeFromDetailedPlanningField;
        
        private bool isDHWCirculationOperatingTimeFromStandardField;
        
        private bool isDHWGeneratorPowerProductValueField;
        
        private bool isDHWGeneratorPowerStandardField;
        
        private bool isDHWSolarCollectorAreaStandardField;
        
        private bool isDHWSolarCollectorFreeEntryField;
        
        private bool isHeatFlowToSoilDetailedWithStationaryIndexField;
        
        private bool isHeatFlowToSoilWithTemperatureCorrectionFactorsField;
        
        private bool isHeatingGeneratorPowerProductValueField;
        
        private bool isHeatingGeneratorPowerStandardField;
        
        private bool isHeatingSolarCollectorAreaStandardField;
        
        private bool isHeatingSolarCollectorFreeEntryField;
        
        private bool isLightingPowerCalculatedWithDetailedSimulationValuesField;
        
        private bool isLightingPowerCalculatedWithSplitFluxMethodField;
        
        private bool isLightingPowerCalculatedWithTabularApproachField;
        
        private bool isMaxCoolingPowerEstimatedField;
        
        private bool isMaxCoolingPowerFromDetailedPlanningField;
        
        private bool isMaxHeatingPowerEstimatedField;
        
        private bool isMaxHeatingPowerFromDetailedPlanningField;
        
        private bool isNetVolumeFromNetFloorAreaAndRoomHeightField;
        
        private bool isNetVolumeSimplifiedFromTotalVolumeField;
        
        private bool isSimplifiedEntryOfConstructionElementsField;
        
        private float primaryEnergyFactorsForGridCoolingField;
        
        private float primaryEnergyFactorsForGridHeatingField;
        
        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridHeatingField;
        
        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridCoolingField;
        
        public BuildingCharacteristics() {
            this.sourcePrimaryEnergyFactorsForGridCoolingField = new PrimaryEnergyFactorsForGrid();
            this.sourcePrimaryEnergyFactorsForGridHeatingField = new PrimaryEnergyFactorsForGrid();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreACVolumeFlowsFromDetailedPlanning {
            get {
                return this.areACVolumeFlowsFromDetailedPlanningField;
            }
            set {
                this.areACVolumeFlowsFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreACVolumeFlowsStandard {
            get {
                return this.areACVolumeFlowsStandardField;
            }
            set {
                this.areACVolumeFlowsStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometry {
            get {
                return this.areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField;
            }
            set {
                this.areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproach {
            get {
                return this.areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField;
            }
            set {
                this.areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach {
            get {
                return this.areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField;
            }
            set {
                this.areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach {
            get {
                return this.areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField;
            }
            set {
                this.areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyFromDetailedPlanning {
            get {
                return this.areCoolingAuxiliaryEnergyFromDetailedPlanningField;
            }
            set {
                this.areCoolingAuxiliaryEnergyFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning {
            get {
                return this.areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set {
                this.areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingContributionFactorsForMultiGeneratorSystemsStandard {
            get {
                return this.areCoolingContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set {
                this.areCoolingContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingGeneratorEfficiencyParametersFromProductValues {
            get {
                return this.areCoolingGeneratorEfficiencyParametersFromProductValuesField;
            }
            set {
                this.areCoolingGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingGeneratorEfficiencyParametersStandard {
            get {
                return this.areCoolingGeneratorEfficiencyParametersStandardField;
            }
            set {
                this.areCoolingGeneratorEfficiencyParametersStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning {
            get {
                return this.areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set {
                this.areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWContributionFactorsForMultiGeneratorSystemsStandard {
            get {
                return this.areDHWContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set {
                this.areDHWContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWDistributionPipeLengthFromDetailedPlanning {
            get {
                return this.areDHWDistributionPipeLengthFromDetailedPlanningField;
            }
            set {
                this.areDHWDistributionPipeLengthFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWDistributionPipeLengthStandard {
            get {
                return this.areDHWDistributionPipeLengthStandardField;
            }
            set {
                this.areDHWDistributionPipeLengthStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWGeneratorEfficiencyParametersFromProductValues {
            get {
                return this.areDHWGeneratorEfficiencyParametersFromProductValuesField;
            }
            set {
                this.areDHWGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreDHWGeneratorEfficiencyParametersStandard {
            get {
                return this.areDHWGeneratorEfficiencyParametersStandardField;
            }
            set {
                this.areDHWGeneratorEfficiencyParametersStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatBridgesFreeEntry {
            get {
                return this.areHeatBridgesFreeEntryField;
            }
            set {
                this.areHeatBridgesFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatBridgesStandardWithoutProof {
            get {
                return this.areHeatBridgesStandardWithoutProofField;
            }
            set {
                this.areHeatBridgesStandardWithoutProofField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatBridgesStandardWithProof {
            get {
                return this.areHeatBridgesStandardWithProofField;
            }
            set {
                this.areHeatBridgesStandardWithProofField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning {
            get {
                return this.areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set {
                this.areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingContributionFactorsForMultiGeneratorSystemsStandard {
            get {
                return this.areHeatingContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set {
                this.areHeatingContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingDistributionPipeLengthFromDetailedPlanning {
            get {
                return this.areHeatingDistributionPipeLengthFromDetailedPlanningField;
            }
            set {
                this.areHeatingDistributionPipeLengthFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingDistributionPipeLengthStandard {
            get {
                return this.areHeatingDistributionPipeLengthStandardField;
            }
            set {
                this.areHeatingDistributionPipeLengthStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingGeneratorEfficiencyParametersFromProductValues {
            get {
                return this.areHeatingGeneratorEfficiencyParametersFromProductValuesField;
            }
            set {
                this.areHeatingGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingGeneratorEfficiencyParametersStandard {
            get {
                return this.areHeatingGeneratorEfficiencyParametersStandardField;
            }
            set {
                this.areHeatingGeneratorEfficiencyParametersStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatRecoveryRatesFromDetailedPlanning {
            get {
                return this.areHeatRecoveryRatesFromDetailedPlanningField;
            }
            set {
                this.areHeatRecoveryRatesFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatRecoveryRatesStandard {
            get {
                return this.areHeatRecoveryRatesStandardField;
            }
            set {
                this.areHeatRecoveryRatesStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreShadingCorrectionFactorsForLightingFreeEntry {
            get {
                return this.areShadingCorrectionFactorsForLightingFreeEntryField;
            }
            set {
                this.areShadingCorrectionFactorsForLightingFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreShadingCorrectionFactorsForLightingFromStandardValues {
            get {
                return this.areShadingCorrectionFactorsForLightingFromStandardValuesField;
            }
            set {
                this.areShadingCorrectionFactorsForLightingFromStandardValuesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreSpecificFansPowersFromDetailedPlanning {
            get {
                return this.areSpecificFansPowersFromDetailedPlanningField;
            }
            set {
                this.areSpecificFansPowersFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreSpecificFansPowersStandard {
            get {
                return this.areSpecificFansPowersStandardField;
            }
            set {
                this.areSpecificFansPowersStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreTotalEnergyTransmissionGlazingsFreeEntry {
            get {
                return this.areTotalEnergyTransmissionGlazingsFreeEntryField;
            }
            set {
                this.areTotalEnergyTransmissionGlazingsFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreTotalEnergyTransmissionGlazingsStandard {
            get {
                return this.areTotalEnergyTransmissionGlazingsStandardField;
            }
            set {
                this.areTotalEnergyTransmissionGlazingsStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUserProfilesAccording18599FromPart10 {
            get {
                return this.areUserProfilesAccording18599FromPart10Field;
            }
            set {
                this.areUserProfilesAccording18599FromPart10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUserProfilesAccordingFreeEntry {
            get {
                return this.areUserProfilesAccordingFreeEntryField;
            }
            set {
                this.areUserProfilesAccordingFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUserProfilesAccordingModifiedFrom18599Part10 {
            get {
                return this.areUserProfilesAccordingModifiedFrom18599Part10Field;
            }
            set {
                this.areUserProfilesAccordingModifiedFrom18599Part10Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUValuesCalculated {
            get {
                return this.areUValuesCalculatedField;
            }
            set {
                this.areUValuesCalculatedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUValuesFreeEntry {
            get {
                return this.areUValuesFreeEntryField;
            }
            set {
                this.areUValuesFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreUValuesFromTypology {
            get {
                return this.areUValuesFromTypologyField;
            }
            set {
                this.areUValuesFromTypologyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACConditioningWithCentralCooling {
            get {
                return this.hasACConditioningWithCentralCoolingField;
            }
            set {
                this.hasACConditioningWithCentralCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACConditioningWithCentralHeating {
            get {
                return this.hasACConditioningWithCentralHeatingField;
            }
            set {
                this.hasACConditioningWithCentralHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACConditioningWithCentralHumidification {
            get {
                return this.hasACConditioningWithCentralHumidificationField;
            }
            set {
                this.hasACConditioningWithCentralHumidificationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACDistributionCentral {
            get {
                return this.hasACDistributionCentralField;
            }
            set {
                this.hasACDistributionCentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACDistributionDecentral {
            get {
                return this.hasACDistributionDecentralField;
            }
            set {
                this.hasACDistributionDecentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithCentralAirCooling {
            get {
                return this.hasACSystemsWithCentralAirCoolingField;
            }
            set {
                this.hasACSystemsWithCentralAirCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithCentralAirHeating {
            get {
                return this.hasACSystemsWithCentralAirHeatingField;
            }
            set {
                this.hasACSystemsWithCentralAirHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithCentralHumidification {
            get {
                return this.hasACSystemsWithCentralHumidificationField;
            }
            set {
                this.hasACSystemsWithCentralHumidificationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithExhaustAndSupplyAir {
            get {
                return this.hasACSystemsWithExhaustAndSupplyAirField;
            }
            set {
                this.hasACSystemsWithExhaustAndSupplyAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithHeatPump {
            get {
                return this.hasACSystemsWithHeatPumpField;
            }
            set {
                this.hasACSystemsWithHeatPumpField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithHeatRecovery {
            get {
                return this.hasACSystemsWithHeatRecoveryField;
            }
            set {
                this.hasACSystemsWithHeatRecoveryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithOnlyExhaustAir {
            get {
                return this.hasACSystemsWithOnlyExhaustAirField;
            }
            set {
                this.hasACSystemsWithOnlyExhaustAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithOnlySupplyAir {
            get {
                return this.hasACSystemsWithOnlySupplyAirField;
            }
            set {
                this.hasACSystemsWithOnlySupplyAirField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasACSystemsWithRenewablePreHeating {
            get {
                return this.hasACSystemsWithRenewablePreHeatingField;
            }
            set {
                this.hasACSystemsWithRenewablePreHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorAbsorption {
            get {
                return this.hasColdGeneratorAbsorptionField;
            }
            set {
                this.hasColdGeneratorAbsorptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorCompression {
            get {
                return this.hasColdGeneratorCompressionField;
            }
            set {
                this.hasColdGeneratorCompressionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorFreeCooling {
            get {
                return this.hasColdGeneratorFreeCoolingField;
            }
            set {
                this.hasColdGeneratorFreeCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorGeothermal {
            get {
                return this.hasColdGeneratorGeothermalField;
            }
            set {
                this.hasColdGeneratorGeothermalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorLocalOrDistrictCooling {
            get {
                return this.hasColdGeneratorLocalOrDistrictCoolingField;
            }
            set {
                this.hasColdGeneratorLocalOrDistrictCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorOther {
            get {
                return this.hasColdGeneratorOtherField;
            }
            set {
                this.hasColdGeneratorOtherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasCoolingDistributionCentral {
            get {
                return this.hasCoolingDistributionCentralField;
            }
            set {
                this.hasCoolingDistributionCentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasCoolingDistributionDecentral {
            get {
                return this.hasCoolingDistributionDecentralField;
            }
            set {
                this.hasCoolingDistributionDecentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionCentral {
            get {
                return this.hasDHWDistributionCentralField;
            }
            set {
                this.hasDHWDistributionCentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionCirculation {
            get {
                return this.hasDHWDistributionCirculationField;
            }
            set {
                this.hasDHWDistributionCirculationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionDecentral {
            get {
                return this.hasDHWDistributionDecentralField;
            }
            set {
                this.hasDHWDistributionDecentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationBoilerGasOrOil {
            get {
                return this.hasDHWGenerationBoilerGasOrOilField;
            }
            set {
                this.hasDHWGenerationBoilerGasOrOilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationBoilerWood {
            get {
                return this.hasDHWGenerationBoilerWoodField;
            }
            set {
                this.hasDHWGenerationBoilerWoodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationCHP {
            get {
                return this.hasDHWGenerationCHPField;
            }
            set {
                this.hasDHWGenerationCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationElectrical {
            get {
                return this.hasDHWGenerationElectricalField;
            }
            set {
                this.hasDHWGenerationElectricalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationHeatPump {
            get {
                return this.hasDHWGenerationHeatPumpField;
            }
            set {
                this.hasDHWGenerationHeatPumpField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationLocalOrDistrictDHW {
            get {
                return this.hasDHWGenerationLocalOrDistrictDHWField;
            }
            set {
                this.hasDHWGenerationLocalOrDistrictDHWField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationOther {
            get {
                return this.hasDHWGenerationOtherField;
            }
            set {
                this.hasDHWGenerationOtherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationSolarThermal {
            get {
                return this.hasDHWGenerationSolarThermalField;
            }
            set {
                this.hasDHWGenerationSolarThermalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationBoilerGasOrOil {
            get {
                return this.hasHeatGenerationBoilerGasOrOilField;
            }
            set {
                this.hasHeatGenerationBoilerGasOrOilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationBoilerWood {
            get {
                return this.hasHeatGenerationBoilerWoodField;
            }
            set {
                this.hasHeatGenerationBoilerWoodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationCHP {
            get {
                return this.hasHeatGenerationCHPField;
            }
            set {
                this.hasHeatGenerationCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationElectrical {
            get {
                return this.hasHeatGenerationElectricalField;
            }
            set {
                this.hasHeatGenerationElectricalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationHallHeaters {
            get {
                return this.hasHeatGenerationHallHeatersField;
            }
            set {
                this.hasHeatGenerationHallHeatersField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationHeatPump {
            get {
                return this.hasHeatGenerationHeatPumpField;
            }
            set {
                this.hasHeatGenerationHeatPumpField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationLocalOrDistrictHeating {
            get {
                return this.hasHeatGenerationLocalOrDistrictHeatingField;
            }
            set {
                this.hasHeatGenerationLocalOrDistrictHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationOther {
            get {
                return this.hasHeatGenerationOtherField;
            }
            set {
                this.hasHeatGenerationOtherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationSolarThermal {
            get {
                return this.hasHeatGenerationSolarThermalField;
            }
            set {
                this.hasHeatGenerationSolarThermalField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatingDistributionCentral {
            get {
                return this.hasHeatingDistributionCentralField;
            }
            set {
                this.hasHeatingDistributionCentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatingDistributionDecentral {
            get {
                return this.hasHeatingDistributionDecentralField;
            }
            set {
                this.hasHeatingDistributionDecentralField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsFlourescentTubes {
            get {
                return this.hasLampsFlourescentTubesField;
            }
            set {
                this.hasLampsFlourescentTubesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsHalogen {
            get {
                return this.hasLampsHalogenField;
            }
            set {
                this.hasLampsHalogenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsIncandescent {
            get {
                return this.hasLampsIncandescentField;
            }
            set {
                this.hasLampsIncandescentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsLED {
            get {
                return this.hasLampsLEDField;
            }
            set {
                this.hasLampsLEDField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasLampsOther {
            get {
                return this.hasLampsOtherField;
            }
            set {
                this.hasLampsOtherField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasRenewableGeneratorPV {
            get {
                return this.hasRenewableGeneratorPVField;
            }
            set {
                this.hasRenewableGeneratorPVField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasRenewableGeneratorWind {
            get {
                return this.hasRenewableGeneratorWindField;
            }
            set {
                this.hasRenewableGeneratorWindField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatBridgesMeanSurcharge {
            get {
                return this.heatBridgesMeanSurchargeField;
            }
            set {
                this.heatBridgesMeanSurchargeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsAirTightnessFreeEntry {
            get {
                return this.isAirTightnessFreeEntryField;
            }
            set {
                this.isAirTightnessFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsAirTightnessStandardWithoutProof {
            get {
                return this.isAirTightnessStandardWithoutProofField;
            }
            set {
                this.isAirTightnessStandardWithoutProofField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsAirTightnessStandardWithProof {
            get {
                return this.isAirTightnessStandardWithProofField;
            }
            set {
                this.isAirTightnessStandardWithProofField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsBuildingMassFromFreeEntry {
            get {
                return this.isBuildingMassFromFreeEntryField;
            }
            set {
                this.isBuildingMassFromFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsBuildingMassFromLayersOfConstructions {
            get {
                return this.isBuildingMassFromLayersOfConstructionsField;
            }
            set {
                this.isBuildingMassFromLayersOfConstructionsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsBuildingMassStandard {
            get {
                return this.isBuildingMassStandardField;
            }
            set {
                this.isBuildingMassStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCharacteristicLengthAndWidthApproximation {
            get {
                return this.isCharacteristicLengthAndWidthApproximationField;
            }
            set {
                this.isCharacteristicLengthAndWidthApproximationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCharacteristicLengthAndWidthDetailed {
            get {
                return this.isCharacteristicLengthAndWidthDetailedField;
            }
            set {
                this.isCharacteristicLengthAndWidthDetailedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCharacteristicLengthAndWidthStandard {
            get {
                return this.isCharacteristicLengthAndWidthStandardField;
            }
            set {
                this.isCharacteristicLengthAndWidthStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsColdGeneratorWithIndirectCooling {
            get {
                return this.isColdGeneratorWithIndirectCoolingField;
            }
            set {
                this.isColdGeneratorWithIndirectCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsColdGeneratorWithSorption {
            get {
                return this.isColdGeneratorWithSorptionField;
            }
            set {
                this.isColdGeneratorWithSorptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCoolingGeneratorPowerProductValue {
            get {
                return this.isCoolingGeneratorPowerProductValueField;
            }
            set {
                this.isCoolingGeneratorPowerProductValueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCoolingGeneratorPowerStandard {
            get {
                return this.isCoolingGeneratorPowerStandardField;
            }
            set {
                this.isCoolingGeneratorPowerStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDetailedEntryOfConstructionElements {
            get {
                return this.isDetailedEntryOfConstructionElementsField;
            }
            set {
                this.isDetailedEntryOfConstructionElementsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWCirculationOperatingTimeFromDetailedPlanning {
            get {
                return this.isDHWCirculationOperatingTimeFromDetailedPlanningField;
            }
            set {
                this.isDHWCirculationOperatingTimeFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWCirculationOperatingTimeFromStandard {
            get {
                return this.isDHWCirculationOperatingTimeFromStandardField;
            }
            set {
                this.isDHWCirculationOperatingTimeFromStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWGeneratorPowerProductValue {
            get {
                return this.isDHWGeneratorPowerProductValueField;
            }
            set {
                this.isDHWGeneratorPowerProductValueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWGeneratorPowerStandard {
            get {
                return this.isDHWGeneratorPowerStandardField;
            }
            set {
                this.isDHWGeneratorPowerStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWSolarCollectorAreaStandard {
            get {
                return this.isDHWSolarCollectorAreaStandardField;
            }
            set {
                this.isDHWSolarCollectorAreaStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDHWSolarCollectorFreeEntry {
            get {
                return this.isDHWSolarCollectorFreeEntryField;
            }
            set {
                this.isDHWSolarCollectorFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatFlowToSoilDetailedWithStationaryIndex {
            get {
                return this.isHeatFlowToSoilDetailedWithStationaryIndexField;
            }
            set {
                this.isHeatFlowToSoilDetailedWithStationaryIndexField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatFlowToSoilWithTemperatureCorrectionFactors {
            get {
                return this.isHeatFlowToSoilWithTemperatureCorrectionFactorsField;
            }
            set {
                this.isHeatFlowToSoilWithTemperatureCorrectionFactorsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingGeneratorPowerProductValue {
            get {
                return this.isHeatingGeneratorPowerProductValueField;
            }
            set {
                this.isHeatingGeneratorPowerProductValueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingGeneratorPowerStandard {
            get {
                return this.isHeatingGeneratorPowerStandardField;
            }
            set {
                this.isHeatingGeneratorPowerStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingSolarCollectorAreaStandard {
            get {
                return this.isHeatingSolarCollectorAreaStandardField;
            }
            set {
                this.isHeatingSolarCollectorAreaStandardField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingSolarCollectorFreeEntry {
            get {
                return this.isHeatingSolarCollectorFreeEntryField;
            }
            set {
                this.isHeatingSolarCollectorFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithDetailedSimulationValues {
            get {
                return this.isLightingPowerCalculatedWithDetailedSimulationValuesField;
            }
            set {
                this.isLightingPowerCalculatedWithDetailedSimulationValuesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithSplitFluxMethod {
            get {
                return this.isLightingPowerCalculatedWithSplitFluxMethodField;
            }
            set {
                this.isLightingPowerCalculatedWithSplitFluxMethodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLightingPowerCalculatedWithTabularApproach {
            get {
                return this.isLightingPowerCalculatedWithTabularApproachField;
            }
            set {
                this.isLightingPowerCalculatedWithTabularApproachField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxCoolingPowerEstimated {
            get {
                return this.isMaxCoolingPowerEstimatedField;
            }
            set {
                this.isMaxCoolingPowerEstimatedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxCoolingPowerFromDetailedPlanning {
            get {
                return this.isMaxCoolingPowerFromDetailedPlanningField;
            }
            set {
                this.isMaxCoolingPowerFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxHeatingPowerEstimated {
            get {
                return this.isMaxHeatingPowerEstimatedField;
            }
            set {
                this.isMaxHeatingPowerEstimatedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxHeatingPowerFromDetailedPlanning {
            get {
                return this.isMaxHeatingPowerFromDetailedPlanningField;
            }
            set {
                this.isMaxHeatingPowerFromDetailedPlanningField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsNetVolumeFromNetFloorAreaAndRoomHeight {
            get {
                return this.isNetVolumeFromNetFloorAreaAndRoomHeightField;
            }
            set {
                this.isNetVolumeFromNetFloorAreaAndRoomHeightField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsNetVolumeSimplifiedFromTotalVolume {
            get {
                return this.isNetVolumeSimplifiedFromTotalVolumeField;
            }
            set {
                this.isNetVolumeSimplifiedFromTotalVolumeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsSimplifiedEntryOfConstructionElements {
            get {
                return this.isSimplifiedEntryOfConstructionElementsField;
            }
            set {
                this.isSimplifiedEntryOfConstructionElementsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactorsForGridCooling {
            get {
                return this.primaryEnergyFactorsForGridCoolingField;
            }
            set {
                this.primaryEnergyFactorsForGridCoolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactorsForGridHeating {
            get {
                return this.primaryEnergyFactorsForGridHeatingField;
            }
            set {
                this.primaryEnergyFactorsForGridHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PrimaryEnergyFactorsForGrid SourcePrimaryEnergyFactorsForGridHeating {
            get {
                return this.sourcePrimaryEnergyFactorsForGridHeatingField;
            }
            set {
                this.sourcePrimaryEnergyFactorsForGridHeatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PrimaryEnergyFactorsForGrid SourcePrimaryEnergyFactorsForGridCooling {
            get {
                return this.sourcePrimaryEnergyFactorsForGridCoolingField;
            }
            set {
                this.sourcePrimaryEnergyFactorsForGridCoolingField = value;
            }
        }
    }
}
