namespace CyvaNo {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UsageWeightedAverageValues))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class UsageBoundaryCondition : BaseBoundaryCondition {

        private float airChangeRate_WindowsField;

        private float annualPeriodOfUsageField;

        private float dailyHoursOfUsageField;

        private float dHWDemandField;

        private string dHWReferenceValueField;

        private float heatInputFromPersonsAndTechnicalDevicesField;

        private float minimumOutsideAirExchangeField;

        private float minimumOutsideAirVolumeFlowField;

        private float minimumOutsideAirVolumeFlowRelatedToAreaField;

        private float roomSetTemperatureCoolingField;

        private float roomSetTemperatureHeatingField;

        private HeatDemandDHW heatDemandDHWField;

        public UsageBoundaryCondition() {
            this.heatDemandDHWField = new HeatDemandDHW();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AirChangeRate_Windows {
            get {
                return this.airChangeRate_WindowsField;
            }
            set {
                this.airChangeRate_WindowsField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AnnualPeriodOfUsage {
            get {
                return this.annualPeriodOfUsageField;
            }
            set {
                this.annualPeriodOfUsageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DailyHoursOfUsage {
            get {
                return this.dailyHoursOfUsageField;
            }
            set {
                this.dailyHoursOfUsageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DHWDemand {
            get {
                return this.dHWDemandField;
            }
            set {
                this.dHWDemandField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DHWReferenceValue {
            get {
                return this.dHWReferenceValueField;
            }
            set {
                this.dHWReferenceValueField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatInputFromPersonsAndTechnicalDevices {
            get {
                return this.heatInputFromPersonsAndTechnicalDevicesField;
            }
            set {
                this.heatInputFromPersonsAndTechnicalDevicesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirExchange {
            get {
                return this.minimumOutsideAirExchangeField;
            }
            set {
                this.minimumOutsideAirExchangeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirVolumeFlow {
            get {
                return this.minimumOutsideAirVolumeFlowField;
            }
            set {
                this.minimumOutsideAirVolumeFlowField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirVolumeFlowRelatedToArea {
            get {
                return this.minimumOutsideAirVolumeFlowRelatedToAreaField;
            }
            set {
                this.minimumOutsideAirVolumeFlowRelatedToAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RoomSetTemperatureCooling {
            get {
                return this.roomSetTemperatureCoolingField;
            }
            set {
                this.roomSetTemperatureCoolingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RoomSetTemperatureHeating {
            get {
                return this.roomSetTemperatureHeatingField;
            }
            set {
                this.roomSetTemperatureHeatingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatDemandDHW HeatDemandDHW {
            get {
                return this.heatDemandDHWField;
            }
            set {
                this.heatDemandDHWField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class UsageWeightedAverages {

        private UsageWeightedAverageValues hoursOfUsageField;

        private UsageWeightedAverageValues requiredTemperatureField;

        private UsageWeightedAverageValues airExchangeField;

        private UsageWeightedAverageValues dHWField;

        private UsageWeightedAverageValues lightingField;

        private UsageWeightedAverageValues internalLoadsField;

        public UsageWeightedAverages() {
            this.internalLoadsField = new UsageWeightedAverageValues();
            this.lightingField = new UsageWeightedAverageValues();
            this.dHWField = new UsageWeightedAverageValues();
            this.airExchangeField = new UsageWeightedAverageValues();
            this.requiredTemperatureField = new UsageWeightedAverageValues();
            this.hoursOfUsageField = new UsageWeightedAverageValues();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues HoursOfUsage {
            get {
                return this.hoursOfUsageField;
            }
            set {
                this.hoursOfUsageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues RequiredTemperature {
            get {
                return this.requiredTemperatureField;
            }
            set {
                this.requiredTemperatureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues AirExchange {
            get {
                return this.airExchangeField;
            }
            set {
                this.airExchangeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverageValues Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class UsageWeightedAverageValues : UsageBoundaryCondition {

        private float areaField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class UtilityEnergy {

        private float cO2EquivalentField;

        private float primaryEnergyFactorField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Equivalent {
            get {
                return this.cO2EquivalentField;
            }
            set {
                this.cO2EquivalentField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor {
            get {
                return this.primaryEnergyFactorField;
            }
            set {
                this.primaryEnergyFactorField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class Utilization : InformationCategory {

        private ModelType modelTypeField;

        private TypeOfBuildingUse typeOfBuildingUseField;

        private UsageWeightedAverages usageWeightedAveragesField;

        public Utilization() {
            this.usageWeightedAveragesField = new UsageWeightedAverages();
            this.typeOfBuildingUseField = new TypeOfBuildingUse();
            this.modelTypeField = new ModelType();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ModelType ModelType {
            get {
                return this.modelTypeField;
            }
            set {
                this.modelTypeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TypeOfBuildingUse TypeOfBuildingUse {
            get {
                return this.typeOfBuildingUseField;
            }
            set {
                this.typeOfBuildingUseField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UsageWeightedAverages UsageWeightedAverages {
            get {
                return this.usageWeightedAveragesField;
            }
            set {
                this.usageWeightedAveragesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class Value {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class ValuesForEndEnergyInCertificate {

        private float buildingParameterField;

        private float deviationField;

        private float referenceBuildingField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float BuildingParameter {
            get {
                return this.buildingParameterField;
            }
            set {
                this.buildingParameterField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Deviation {
            get {
                return this.deviationField;
            }
            set {
                this.deviationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ReferenceBuilding {
            get {
                return this.referenceBuildingField;
            }
            set {
                this.referenceBuildingField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class ValuesForEnergyDemandInCertificate {

        private float buildingToBeCertifiedField;

        private float maximumValueField;

        private bool obligationToProduceProofField;

        private float referenceBuildingField;

        private float requestedValueField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float BuildingToBeCertified {
            get {
                return this.buildingToBeCertifiedField;
            }
            set {
                this.buildingToBeCertifiedField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MaximumValue {
            get {
                return this.maximumValueField;
            }
            set {
                this.maximumValueField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ObligationToProduceProof {
            get {
                return this.obligationToProduceProofField;
            }
            set {
                this.obligationToProduceProofField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ReferenceBuilding {
            get {
                return this.referenceBuildingField;
            }
            set {
                this.referenceBuildingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RequestedValue {
            get {
                return this.requestedValueField;
            }
            set {
                this.requestedValueField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class VentilationSystem : InformationCategory {

        private int meanFullOperatingTimeField;

        private FreshAirCharacteristics freshAirField;

        private MechanicalVentilationCharacteristics supplyAirField;

        private MechanicalVentilationCharacteristics exhaustAirField;

        private System.Collections.Generic.List<VentilationUnit> unitsField;

        public VentilationSystem() {
            this.unitsField = new System.Collections.Generic.List<VentilationUnit>();
            this.exhaustAirField = new MechanicalVentilationCharacteristics();
            this.supplyAirField = new MechanicalVentilationCharacteristics();
            this.freshAirField = new FreshAirCharacteristics();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int MeanFullOperatingTime {
            get {
                return this.meanFullOperatingTimeField;
            }
            set {
                this.meanFullOperatingTimeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FreshAirCharacteristics FreshAir {
            get {
                return this.freshAirField;
            }
            set {
                this.freshAirField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics SupplyAir {
            get {
                return this.supplyAirField;
            }
            set {
                this.supplyAirField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics ExhaustAir {
            get {
                return this.exhaustAirField;
            }
            set {
                this.exhaustAirField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<VentilationUnit> Units {
            get {
                return this.unitsField;
            }
            set {
                this.unitsField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class VentilationUnit : Designation {

        private bool isCoolingField;

        private bool isHeatingField;

        private bool isSteamMoistenerField;

        private bool isWaterMoistenerField;

        private ControlCharacteristics controlCharacteristicsField;

        private Designation containingZoneField;

        private FunctionCharacteristics functionCharacteristicsField;

        private MechanicalVentilationCharacteristics supplyField;

        private MechanicalVentilationCharacteristics exhaustField;

        public VentilationUnit() {
            this.exhaustField = new MechanicalVentilationCharacteristics();
            this.supplyField = new MechanicalVentilationCharacteristics();
            this.functionCharacteristicsField = new FunctionCharacteristics();
            this.containingZoneField = new Designation();
            this.controlCharacteristicsField = new ControlCharacteristics();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCooling {
            get {
                return this.isCoolingField;
            }
            set {
                this.isCoolingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeating {
            get {
                return this.isHeatingField;
            }
            set {
                this.isHeatingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsSteamMoistener {
            get {
                return this.isSteamMoistenerField;
            }
            set {
                this.isSteamMoistenerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsWaterMoistener {
            get {
                return this.isWaterMoistenerField;
            }
            set {
                this.isWaterMoistenerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ControlCharacteristics ControlCharacteristics {
            get {
                return this.controlCharacteristicsField;
            }
            set {
                this.controlCharacteristicsField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Designation ContainingZone {
            get {
                return this.containingZoneField;
            }
            set {
                this.containingZoneField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FunctionCharacteristics FunctionCharacteristics {
            get {
                return this.functionCharacteristicsField;
            }
            set {
                this.functionCharacteristicsField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics Supply {
            get {
                return this.supplyField;
            }
            set {
                this.supplyField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics Exhaust {
            get {
                return this.exhaustField;
            }
            set {
                this.exhaustField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WindowAreaRatios {

        private float areaPerNetFloorAreaField;

        private float areaPerTotalHullAreaField;

        private float areaPerTotalHullAreaToOutsideAirField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerNetFloorArea {
            get {
                return this.areaPerNetFloorAreaField;
            }
            set {
                this.areaPerNetFloorAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerTotalHullArea {
            get {
                return this.areaPerTotalHullAreaField;
            }
            set {
                this.areaPerTotalHullAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerTotalHullAreaToOutsideAir {
            get {
                return this.areaPerTotalHullAreaToOutsideAirField;
            }
            set {
                this.areaPerTotalHullAreaToOutsideAirField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WindowType : ConstructionType {
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WindowTypes {

        private System.Collections.Generic.List<WindowType> windowTypeField;

        public WindowTypes() {
            this.windowTypeField = new System.Collections.Generic.List<WindowType>();
        }

        [System.Xml.Serialization.XmlElementAttribute("WindowType", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<WindowType> WindowType {
            get {
                return this.windowTypeField;
            }
            set {
                this.windowTypeField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class ZoneCharateristics {

        private bool hasDHWField;

        private bool hasLightingField;

        private bool hasVentilationField;

        private bool isCooledField;

        private bool isDefaultTemperatureField;

        private bool isHeatedField;

        private bool isLowTemperatureField;

        private bool notConditionedField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasDHW {
            get {
                return this.hasDHWField;
            }
            set {
                this.hasDHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasLighting {
            get {
                return this.hasLightingField;
            }
            set {
                this.hasLightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasVentilation {
            get {
                return this.hasVentilationField;
            }
            set {
                this.hasVentilationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCooled {
            get {
                return this.isCooledField;
            }
            set {
                this.isCooledField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDefaultTemperature {
            get {
                return this.isDefaultTemperatureField;
            }
            set {
                this.isDefaultTemperatureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeated {
            get {
                return this.isHeatedField;
            }
            set {
                this.isHeatedField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLowTemperature {
            get {
                return this.isLowTemperatureField;
            }
            set {
                this.isLowTemperatureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool notConditioned {
            get {
                return this.notConditionedField;
            }
            set {
                this.notConditionedField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class ZoneGeometry : BaseGeometry {

        private float livingAreaField;

        private float meanStoreyHeightField;

        private float roomHeightField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LivingArea {
            get {
                return this.livingAreaField;
            }
            set {
                this.livingAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanStoreyHeight {
            get {
                return this.meanStoreyHeightField;
            }
            set {
                this.meanStoreyHeightField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RoomHeight {
            get {
                return this.roomHeightField;
            }
            set {
                this.roomHeightField = value;
            }
        }
    }
}
