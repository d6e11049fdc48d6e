namespace FenreRia {
    using System.Xml.Serialization;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class LightingSpecs : InputDataSpecifics {
        
        private bool areAreasBenefittingFromDaylightCalcululatedDetailedFromRoomGeometryField;
        
        private bool areAreasBenefittingFromDaylightCalcululatedWithSimplifiedApproachField;
        
        private bool areShadingCorrectionFactorsForLightingFreeEntryField;
        
        private bool areShadingCorrectionFactorsForLightingFromStandardValuesField;
        
        private bool hasLampsFlourescentTubesField;
        
        private bool hasLampsHalogenField;
        
        private bool hasLampsIncandescentField;
        
        private bool hasLampsLEDField;
        
        private bool hasLampsOtherField;
        
        private bool isLightingPowerCalculatedWithDetailedSimulationValuesField;
        
        private bool isLightingPowerCalculatedWithSplitFluxMethodField;
        
        private bool isLightingPowerCalculatedWithTabularApproachField;
        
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class HeatingSpecs : InputDataSpecifics {
        
        private bool areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
        
        private bool areHeatingContributionFactorsForMultiGeneratorSystemsStandardField;
        
        private bool areHeatingDistributionPipeLengthFromDetailedPlanningField;
        
        private bool areHeatingDistributionPipeLengthStandardField;
        
        private bool areHeatingGeneratorEfficiencyParametersFromProductValuesField;
        
        private bool areHeatingGeneratorEfficiencyParametersStandardField;
        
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
        
        private bool isHeatingGeneratorPowerProductValueField;
        
        private bool isHeatingGeneratorPowerStandardField;
        
        private bool isMaxHeatingPowerEstimatedField;
        
        private bool isMaxHeatingPowerFromDetailedPlanningField;
        
        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridHeatingField;
        
        public HeatingSpecs() {
            this.sourcePrimaryEnergyFactorsForGridHeatingField = new PrimaryEnergyFactorsForGrid();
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
        public PrimaryEnergyFactorsForGrid SourcePrimaryEnergyFactorsForGridHeating {
            get {
                return this.sourcePrimaryEnergyFactorsForGridHeatingField;
            }
            set {
                this.sourcePrimaryEnergyFactorsForGridHeatingField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class CoolingSpecs : InputDataSpecifics {
        
        private bool areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField;
        
        private bool areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField;
        
        private bool areCoolingAuxiliaryEnergyFromDetailedPlanningField;
        
        private bool areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
        
        private bool areCoolingContributionFactorsForMultiGeneratorSystemsStandardField;
        
        private bool areCoolingGeneratorEfficiencyParametersFromProductValuesField;
        
        private bool areCoolingGeneratorEfficiencyParametersStandardField;
        
        private bool hasColdGeneratorAbsorptionField;
        
        private bool hasColdGeneratorCompressionField;
        
        private bool hasColdGeneratorFreeCoolingField;
        
        private bool hasColdGeneratorGeothermalField;
        
        private bool hasColdGeneratorLocalOrDistrictCoolingField;
        
        private bool hasColdGeneratorOtherField;
        
        private bool hasCoolingDistributionCentralField;
        
        private bool hasCoolingDistributionDecentralField;
        
        private bool isColdGeneratorWithIndirectCoolingField;
        
        private bool isColdGeneratorWithSorptionField;
        
        private bool isCoolingGeneratorPowerProductValueField;
        
        private bool isCoolingGeneratorPowerStandardField;
        
        private bool isMaxCoolingPowerEstimatedField;
        
        private bool isMaxCoolingPowerFromDetailedPlanningField;
        
        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridCoolingField;
        
        public CoolingSpecs() {
            this.sourcePrimaryEnergyFactorsForGridCoolingField = new PrimaryEnergyFactorsForGrid();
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
