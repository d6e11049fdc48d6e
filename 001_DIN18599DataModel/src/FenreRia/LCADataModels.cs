namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingFabricSpecs : InputDataSpecifics {
        
        private bool areHeatBridgesFreeEntryField;
        
        private bool areHeatBridgesStandardWithoutProofField;
        
        private bool areHeatBridgesStandardWithProofField;
        
        private bool areTotalEnergyTransmissionGlazingsFreeEntryField;
        
        private bool areTotalEnergyTransmissionGlazingsStandardField;
        
        private bool areUValuesCalculatedField;
        
        private bool areUValuesFreeEntryField;
        
        private bool areUValuesFromTypologyField;
        
        private bool isAirTightnessFreeEntryField;
        
        private bool isAirTightnessStandardWithoutProofField;
        
        private bool isAirTightnessStandardWithProofField;
        
        private bool isCharacteristicLengthAndWidthApproximationField;
        
        private bool isCharacteristicLengthAndWidthDetailedField;
        
        private bool isCharacteristicLengthAndWidthStandardField;
        
        private bool isDetailedEntryOfConstructionElementsField;
        
        private bool isHeatFlowToSoilDetailedWithStationaryIndexField;
        
        private bool isHeatFlowToSoilWithTemperatureCorrectionFactorsField;
        
        private bool isNetVolumeFromNetFloorAreaAndRoomHeightField;
        
        private bool isNetVolumeSimplifiedFromTotalVolumeField;
        
        private bool isSimplifiedEntryOfConstructionElementsField;
        
        private bool isThermalMassFromFreeEntryField;
        
        private bool isThermalMassFromLayersOfConstructionsField;
        
        private bool isThermalMassStandardField;
        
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
        public bool IsDetailedEntryOfConstructionElements {
            get {
                return this.isDetailedEntryOfConstructionElementsField;
            }
            set {
                this.isDetailedEntryOfConstructionElementsField = value;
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
        public bool IsNetVolumeFromNetFloorAreaAndRoomHeight {
            get {
                return this.isNetVolumeFromNetFloorAreaAndRoomHeightField;
            }
            set {
                this.isNetVolumeFromNetFloorAreaAndRoomHeightField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsNetVolumeSimplifiedFromTotalVolume
        {
            get
            {
                return this.isNetVolumeSimplifiedFromTotalVolumeField;
            }
            set
            {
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
        public bool IsThermalMassFromFreeEntry {
            get {
                return this.isThermalMassFromFreeEntryField;
            }
            set {
                this.isThermalMassFromFreeEntryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsThermalMassFromLayersOfConstructions {
            get {
                return this.isThermalMassFromLayersOfConstructionsField;
            }
            set {
                this.isThermalMassFromLayersOfConstructionsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsThermalMassStandard {
            get {
                return this.isThermalMassStandardField;
            }
            set {
                this.isThermalMassStandardField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ACSpecs : InputDataSpecifics {
        
        private bool areACVolumeFlowsFromDetailedPlanningField;
        
        private bool areACVolumeFlowsStandardField;
        
        private bool areSpecificFansPowersFromDetailedPlanningField;
        
        private bool areSpecificFansPowersStandardField;
        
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

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreACVolumeFlowsFromDetailedPlanning
        {
            get
            {
                return this.areACVolumeFlowsFromDetailedPlanningField;
            }
            set
            {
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingCharacteristics {
        
        private ACSpecs acField;
        
        private BuildingFabricSpecs buildingFabricSpecsField;
        
        private CoolingSpecs coolingField;
        
        private DHWSpecs dHWField;
        
        private HeatingSpecs heatingField;
        
        private LightingSpecs lightingField;
        
        private RenewableSpecs renewableField;

        public BuildingCharacteristics()
        {
            this.renewableField = new RenewableSpecs();
            this.lightingField = new LightingSpecs();
            this.heatingField = new HeatingSpecs();
            this.dHWField = new DHWSpecs();
            this.coolingField = new CoolingSpecs();
            this.buildingFabricSpecsField = new BuildingFabricSpecs();
            this.acField = new ACSpecs();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ACSpecs AC
        {
            get
            {
                return this.acField;
            }
            set
            {
                this.acField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BuildingFabricSpecs BuildingFabricSpecs {
            get {
                return this.buildingFabricSpecsField;
            }
            set {
                this.buildingFabricSpecsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CoolingSpecs Cooling {
            get {
                return this.coolingField;
            }
            set {
                this.coolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DHWSpecs DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatingSpecs Heating {
            get {
                return this.heatingField;
            }
            set {
                this.heatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingSpecs Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RenewableSpecs Renewable {
            get {
                return this.renewableField;
            }
            set {
                this.renewableField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class FreshAirCharacteristics {
        
        private float flowPerAirVolumeField;
        
        private float flowPerAreaField;
        
        private float meanVolumeFlowMininumField;
        
        private float meanWindowAirExchangeField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FlowPerAirVolume {
            get {
                return this.flowPerAirVolumeField;
            }
            set {
                this.flowPerAirVolumeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FlowPerArea {
            get {
                return this.flowPerAreaField;
            }
            set {
                this.flowPerAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanVolumeFlowMininum {
            get {
                return this.meanVolumeFlowMininumField;
            }
            set {
                this.meanVolumeFlowMininumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanWindowAirExchange {
            get {
                return this.meanWindowAirExchangeField;
            }
            set {
                this.meanWindowAirExchangeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class UsageWeightedAverages {
        
        private SuppliedDHWDemand dHWField;
        
        private UsageWeightedAverageValues hoursOfUsageField;
        
        private UsageWeightedAverageValues requiredTemperatureField;
        
        private UsageWeightedAverageValues airExchangeField;
        
        private UsageWeightedAverageValues lightingField;
        
        private UsageWeightedAverageValues internalLoadsField;

        public UsageWeightedAverages()
        {
            this.internalLoadsField = new UsageWeightedAverageValues();
            this.lightingField = new UsageWeightedAverageValues();
            this.airExchangeField = new UsageWeightedAverageValues();
            this.requiredTemperatureField = new UsageWeightedAverageValues();
            this.hoursOfUsageField = new UsageWeightedAverageValues();
            this.dHWField = new SuppliedDHWDemand();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SuppliedDHWDemand DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues HoursOfUsage {
            get {
                return this.hoursOfUsageField;
            }
            set {
                this.hoursOfUsageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues RequiredTemperature {
            get {
                return this.requiredTemperatureField;
            }
            set {
                this.requiredTemperatureField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues AirExchange {
            get {
                return this.airExchangeField;
            }
            set {
                this.airExchangeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues InternalLoads {
            get {
                return this.internalLoadsField;
            }
            set {
                this.internalLoadsField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypeOfBuildingUse {
        
        private bool mixedNonResidentialPartField;
        
        private bool mixedResidentialAndNonResidentialPartField;
        
        private bool mixedResidentialPartField;
        
        private bool nonResidentialField;
        
        private bool residentialField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedNonResidentialPart {
            get {
                return this.mixedNonResidentialPartField;
            }
            set {
                this.mixedNonResidentialPartField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedResidentialAndNonResidentialPart {
            get {
                return this.mixedResidentialAndNonResidentialPartField;
            }
            set {
                this.mixedResidentialAndNonResidentialPartField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedResidentialPart {
            get {
                return this.mixedResidentialPartField;
            }
            set {
                this.mixedResidentialPartField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NonResidential {
            get {
                return this.nonResidentialField;
            }
            set {
                this.nonResidentialField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Residential {
            get {
                return this.residentialField;
            }
            set {
                this.residentialField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ModelType {
        
        private bool multiZoneField;
        
        private bool singleZoneField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MultiZone {
            get {
                return this.multiZoneField;
            }
            set {
                this.multiZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool SingleZone {
            get {
                return this.singleZoneField;
            }
            set {
                this.singleZoneField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class NetworkConnectionCharacteristic {
        
        private string networkOperatorField;
        
        private UtilityEnergy utilityEnergyField;
        
        private string qngIDField;

        public NetworkConnectionCharacteristic()
        {
            this.utilityEnergyField = new UtilityEnergy();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string NetworkOperator {
            get {
                return this.networkOperatorField;
            }
            set {
                this.networkOperatorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UtilityEnergy UtilityEnergy {
            get {
                return this.utilityEnergyField;
            }
            set {
                this.utilityEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID {
            get {
                return this.qngIDField;
            }
            set {
                this.qngIDField = value;
            }
        }
    }
}
