namespace FenreRia {

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class DeliveredEnergyResultsEPCAssessedObject : EnergyResultsEPC {
        private float electricalEnergyInField;
        private float electricalEnergyProducedField;
        private EnergyResultsForServicesAndByCarriers electricalEnergyDemandField;
        public DeliveredEnergyResultsEPCAssessedObject() {
            this.electricalEnergyDemandField = new EnergyResultsForServicesAndByCarriers();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyIn {
            get {
                return this.electricalEnergyInField;
            }
            set {
                this.electricalEnergyInField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyProduced {
            get {
                return this.electricalEnergyProducedField;
            }
            set {
                this.electricalEnergyProducedField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers ElectricalEnergyDemand {
            get {
                return this.electricalEnergyDemandField;
            }
            set {
                this.electricalEnergyDemandField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class SurveillanceSystemInformation {
        private float areaField;
        private float electricalEnergyDemandRelatedToAreaField;
        private float totalAnnualElectricalEnergyDemandField;
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyDemandRelatedToArea {
            get {
                return this.electricalEnergyDemandRelatedToAreaField;
            }
            set {
                this.electricalEnergyDemandRelatedToAreaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalAnnualElectricalEnergyDemand {
            get {
                return this.totalAnnualElectricalEnergyDemandField;
            }
            set {
                this.totalAnnualElectricalEnergyDemandField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LowVoltageSystem {
        private float annualElectricalEnergyDemandField;
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AnnualElectricalEnergyDemand {
            get {
                return this.annualElectricalEnergyDemandField;
            }
            set {
                this.annualElectricalEnergyDemandField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LowVoltageSystemInformation {
        private int numberOfSystemsField;
        private float totalAnnualElectricalEnergyDemandField;
        private System.Collections.Generic.List<LowVoltageSystem> systemsField;
        public LowVoltageSystemInformation() {
            this.systemsField = new System.Collections.Generic.List<LowVoltageSystem>();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfSystems {
            get {
                return this.numberOfSystemsField;
            }
            set {
                this.numberOfSystemsField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalAnnualElectricalEnergyDemand {
            get {
                return this.totalAnnualElectricalEnergyDemandField;
            }
            set {
                this.totalAnnualElectricalEnergyDemandField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<LowVoltageSystem> Systems {
            get {
                return this.systemsField;
            }
            set {
                this.systemsField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LCADocumentation {
        private int numberOfCarParkingField;
        private int numberOfWorkplacesField;
        private int storeyAboveGroundField;
        private int storeyBelowGroundField;
        private string typeOfBusinessAreaField;
        private DimensionedFloat areaOfTradeField;
        public LCADocumentation() {
            this.areaOfTradeField = new DimensionedFloat();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfCarParking {
            get {
                return this.numberOfCarParkingField;
            }
            set {
                this.numberOfCarParkingField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfWorkplaces {
            get {
                return this.numberOfWorkplacesField;
            }
            set {
                this.numberOfWorkplacesField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int StoreyAboveGround {
            get {
                return this.storeyAboveGroundField;
            }
            set {
                this.storeyAboveGroundField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int StoreyBelowGround {
            get {
                return this.storeyBelowGroundField;
            }
            set {
                this.storeyBelowGroundField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfBusinessArea {
            get {
                return this.typeOfBusinessAreaField;
            }
            set {
                this.typeOfBusinessAreaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat AreaOfTrade {
            get {
                return this.areaOfTradeField;
            }
            set {
                this.areaOfTradeField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class ElevatorUsageCategory {
        private string intensityOfUseField;
        private int numberOfElevatorsField;
        private string typeOfUseField;
        private MeanValueOfRange averageTravelTimeField;
        private MeanValueOfRange averageStandingTimeField;
        private string categoryIdField;
        private int catNumberField;
        public ElevatorUsageCategory() {
            this.averageStandingTimeField = new MeanValueOfRange();
            this.averageTravelTimeField = new MeanValueOfRange();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IntensityOfUse {
            get {
                return this.intensityOfUseField;
            }
            set {
                this.intensityOfUseField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfElevators {
            get {
                return this.numberOfElevatorsField;
            }
            set {
                this.numberOfElevatorsField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfUse {
            get {
                return this.typeOfUseField;
            }
            set {
                this.typeOfUseField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MeanValueOfRange AverageTravelTime {
            get {
                return this.averageTravelTimeField;
            }
            set {
                this.averageTravelTimeField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MeanValueOfRange AverageStandingTime {
            get {
                return this.averageStandingTimeField;
            }
            set {
                this.averageStandingTimeField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="ID")]
        public string categoryId {
            get {
                return this.categoryIdField;
            }
            set {
                this.categoryIdField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public int catNumber {
            get {
                return this.catNumberField;
            }
            set {
                this.catNumberField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class ElevatorDetails {
        private string efficiencyClassField;
        private DimensionedFloat velocityField;
        private DimensionedFloat nominalLoadField;
        private string categoryRefField;
        public ElevatorDetails() {
            this.nominalLoadField = new DimensionedFloat();
            this.velocityField = new DimensionedFloat();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string EfficiencyClass {
            get {
                return this.efficiencyClassField;
            }
            set {
                this.efficiencyClassField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat Velocity {
            get {
                return this.velocityField;
            }
            set {
                this.velocityField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat NominalLoad {
            get {
                return this.nominalLoadField;
            }
            set {
                this.nominalLoadField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="IDREF")]
        public string categoryRef {
            get {
                return this.categoryRefField;
            }
            set {
                this.categoryRefField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class ElevatorInformation {
        private int numberOfElevatorsField;
        private float totalAnnualElectricalEnergyDemandField;
        private System.Collections.Generic.List<ElevatorDetails> elevatorsField;
        private System.Collections.Generic.List<ElevatorUsageCategory> elevatorUsageCategoriesField;
        public ElevatorInformation() {
            this.elevatorUsageCategoriesField = new System.Collections.Generic.List<ElevatorUsageCategory>();
            this.elevatorsField = new System.Collections.Generic.List<ElevatorDetails>();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfElevators {
            get {
                return this.numberOfElevatorsField;
            }
            set {
                this.numberOfElevatorsField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalAnnualElectricalEnergyDemand {
            get {
                return this.totalAnnualElectricalEnergyDemandField;
            }
            set {
                this.totalAnnualElectricalEnergyDemandField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Elevator", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<ElevatorDetails> Elevators {
            get {
                return this.elevatorsField;
            }
            set {
                this.elevatorsField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<ElevatorUsageCategory> ElevatorUsageCategories {
            get {
                return this.elevatorUsageCategoriesField;
            }
            set {
                this.elevatorUsageCategoriesField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class CoolingSpecification {
        private string coolingFluidField;
        private float leckageRateField;
        private float recyclingRateField;
        private string typeOfGeneratorField;
        private DimensionedFloat amountOfFluidField;
        public CoolingSpecification() {
            this.amountOfFluidField = new DimensionedFloat();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CoolingFluid {
            get {
                return this.coolingFluidField;
            }
            set {
                this.coolingFluidField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LeckageRate {
            get {
                return this.leckageRateField;
            }
            set {
                this.leckageRateField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RecyclingRate {
            get {
                return this.recyclingRateField;
            }
            set {
                this.recyclingRateField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfGenerator {
            get {
                return this.typeOfGeneratorField;
            }
            set {
                this.typeOfGeneratorField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat AmountOfFluid {
            get {
                return this.amountOfFluidField;
            }
            set {
                this.amountOfFluidField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class AdditionalLCAInput {
        private string levelOfQNGField;
        private System.Collections.Generic.List<BuildingClass> buildingClassificationField;
        private System.Collections.Generic.List<CoolingSpecification> coolingTechnologyField;
        private DimensionedFloat grossFloorAreaField;
        private DimensionedFloat netBuildingAreaField;
        private DimensionedFloat netBuildingAreaHeatedField;
        private DimensionedFloat planProjectionOfRoofAreaField;
        private ElevatorInformation elevatorInformationField;
        private LCADocumentation lCADocumentationField;
        private LowVoltageSystemInformation lowVoltageSystemInformationField;
        private SurveillanceSystemInformation surveillanceSystemInformationField;
        public AdditionalLCAInput() {
            this.surveillanceSystemInformationField = new SurveillanceSystemInformation();
            this.lowVoltageSystemInformationField = new LowVoltageSystemInformation();
            this.lCADocumentationField = new LCADocumentation();
            this.elevatorInformationField = new ElevatorInformation();
            this.planProjectionOfRoofAreaField = new DimensionedFloat();
            this.netBuildingAreaHeatedField = new DimensionedFloat();
            this.netBuildingAreaField = new DimensionedFloat();
            this.grossFloorAreaField = new DimensionedFloat();
            this.coolingTechnologyField = new System.Collections.Generic.List<CoolingSpecification>();
            this.buildingClassificationField = new System.Collections.Generic.List<BuildingClass>();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LevelOfQNG {
            get {
                return this.levelOfQNGField;
            }
            set {
                this.levelOfQNGField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Class", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<BuildingClass> BuildingClassification {
            get {
                return this.buildingClassificationField;
            }
            set {
                this.buildingClassificationField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("CoolingType", Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<CoolingSpecification> CoolingTechnology {
            get {
                return this.coolingTechnologyField;
            }
            set {
                this.coolingTechnologyField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat GrossFloorArea {
            get {
                return this.grossFloorAreaField;
            }
            set {
                this.grossFloorAreaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat NetBuildingArea {
            get {
                return this.netBuildingAreaField;
            }
            set {
                this.netBuildingAreaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat NetBuildingAreaHeated {
            get {
                return this.netBuildingAreaHeatedField;
            }
            set {
                this.netBuildingAreaHeatedField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat PlanProjectionOfRoofArea {
            get {
                return this.planProjectionOfRoofAreaField;
            }
            set {
                this.planProjectionOfRoofAreaField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ElevatorInformation ElevatorInformation {
            get {
                return this.elevatorInformationField;
            }
            set {
                this.elevatorInformationField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCADocumentation LCADocumentation {
            get {
                return this.lCADocumentationField;
            }
            set {
                this.lCADocumentationField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LowVoltageSystemInformation LowVoltageSystemInformation {
            get {
                return this.lowVoltageSystemInformationField;
            }
            set {
                this.lowVoltageSystemInformationField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SurveillanceSystemInformation SurveillanceSystemInformation {
            get {
                return this.surveillanceSystemInformationField;
            }
            set {
                this.surveillanceSystemInformationField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LCA {
        private AdditionalLCAInput additionalLCAInputField;
        private EnergyResultsLCA energyResultsLCAField;
        private LCAResults lCAResultsField;
        private SustainableBuildingRequirements additionalRequirementsField;
        public LCA() {
            this.additionalRequirementsField = new SustainableBuildingRequirements();
            this.lCAResultsField = new LCAResults();
            this.energyResultsLCAField = new EnergyResultsLCA();
            this.additionalLCAInputField = new AdditionalLCAInput();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AdditionalLCAInput AdditionalLCAInput {
            get {
                return this.additionalLCAInputField;
            }
            set {
                this.additionalLCAInputField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsLCA EnergyResultsLCA {
            get {
                return this.energyResultsLCAField;
            }
            set {
                this.energyResultsLCAField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResults LCAResults {
            get {
                return this.lCAResultsField;
            }
            set {
                this.lCAResultsField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SustainableBuildingRequirements AdditionalRequirements {
            get {
                return this.additionalRequirementsField;
            }
            set {
                this.additionalRequirementsField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class ValuesOfCertificate {
        private bool proofIsMandatoryField;
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ProofIsMandatory {
            get {
                return this.proofIsMandatoryField;
            }
            set {
                this.proofIsMandatoryField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class RequiredBuildingFabric {
        private ValuesOfCertificate h_tr_mn_OpaqueComponentField;
        private ValuesOfCertificate h_tr_mn_Window_RoofWindowField;
        private ValuesOfCertificate h_tr_mn_GlassDouble_CurtainFacadeField;
        private ValuesOfCertificate h_tr_mn_GlassRoof_SkylightDomeField;
        private ValuesOfCertificate h_tr_mn_to_MaxValueField;
        private ValuesOfCertificate h_tr_mn_to_NotionalBuildingField;
        public RequiredBuildingFabric() {
            this.h_tr_mn_to_NotionalBuildingField = new ValuesOfCertificate();
            this.h_tr_mn_to_MaxValueField = new ValuesOfCertificate();
            this.h_tr_mn_GlassRoof_SkylightDomeField = new ValuesOfCertificate();
            this.h_tr_mn_GlassDouble_CurtainFacadeField = new ValuesOfCertificate();
            this.h_tr_mn_Window_RoofWindowField = new ValuesOfCertificate();
            this.h_tr_mn_OpaqueComponentField = new ValuesOfCertificate();
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_OpaqueComponent {
            get {
                return this.h_tr_mn_OpaqueComponentField;
            }
            set {
                this.h_tr_mn_OpaqueComponentField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_Window_RoofWindow {
            get {
                return this.h_tr_mn_Window_RoofWindowField;
            }
            set {
                this.h_tr_mn_Window_RoofWindowField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_GlassDouble_CurtainFacade {
            get {
                return this.h_tr_mn_GlassDouble_CurtainFacadeField;
            }
            set {
                this.h_tr_mn_GlassDouble_CurtainFacadeField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_GlassRoof_SkylightDome {
            get {
                return this.h_tr_mn_GlassRoof_SkylightDomeField;
            }
            set {
                this.h_tr_mn_GlassRoof_SkylightDomeField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_to_MaxValue {
            get {
                return this.h_tr_mn_to_MaxValueField;
            }
            set {
                this.h_tr_mn_to_MaxValueField = value;
            }
        }
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate h_tr_mn_to_NotionalBuilding {
            get {
                return this.h_tr_mn_to_NotionalBuildingField;
            }
            set {
                this.h_tr_mn_to_NotionalBuildingField = value;
            }
        }
    }
}
