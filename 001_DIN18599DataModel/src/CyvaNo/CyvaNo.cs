#pragma warning disable 1591

namespace CyvaNo {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Supplement3Project))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectVariant))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectSoftware))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LifecylcleBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Material))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(S3Component))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Layer))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(WindowType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Building))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergySource))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsConversion))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultConversionSharesAndListOfEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithShares))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithSharesAndListOfEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Code))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnvelopeElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseElementCollection))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementCollection))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AdressData))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class BaseObject : CoreObject {
        
        private string additionalInfoField;

        private string classifiedAsField;

        private string descriptionField;

        private string fullNameField;

        private string nameField;

        private System.Collections.Generic.List<BaseObject> localeField;

        private string localeIDField;

        private string referenceIDField;

        public BaseObject() {
            this.localeField = new System.Collections.Generic.List<BaseObject>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string additionalInfo {
            get {
                return this.additionalInfoField;
            }
            set {
                this.additionalInfoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string classifiedAs {
            get {
                return this.classifiedAsField;
            }
            set {
                this.classifiedAsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FullName {
            get {
                return this.fullNameField;
            }
            set {
                this.fullNameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("locale", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<BaseObject> locale {
            get {
                return this.localeField;
            }
            set {
                this.localeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string localeID {
            get {
                return this.localeIDField;
            }
            set {
                this.localeIDField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string ReferenceID {
            get {
                return this.referenceIDField;
            }
            set {
                this.referenceIDField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class BaseQuantities {
        
        private DimensionedFloat thicknessField;

        private DimensionedFloat widthField;

        public BaseQuantities() {
            this.widthField = new DimensionedFloat();
            this.thicknessField = new DimensionedFloat();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat thickness {
            get {
                return this.thicknessField;
            }
            set {
                this.thicknessField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat width {
            get {
                return this.widthField;
            }
            set {
                this.widthField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class BatteryStorage {
        
        private float batteryEfficiencyField;

        private string descriptionField;

        private float effectiveStorageCapacityField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float BatteryEfficiency {
            get {
                return this.batteryEfficiencyField;
            }
            set {
                this.batteryEfficiencyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float EffectiveStorageCapacity {
            get {
                return this.effectiveStorageCapacityField;
            }
            set {
                this.effectiveStorageCapacityField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class BuildingAutomation : InformationCategory {
        
        private string facilityManagementField;

        private TechnicalUnitSpecifcAutomationClassification emissionAndControlField;

        private TechnicalUnitSpecifcAutomationClassification distributionAndControlField;

        private TechnicalUnitSpecifcAutomationClassification generationStorageAndControlField;

        public BuildingAutomation() {
            this.generationStorageAndControlField = new TechnicalUnitSpecifcAutomationClassification();
            this.distributionAndControlField = new TechnicalUnitSpecifcAutomationClassification();
            this.emissionAndControlField = new TechnicalUnitSpecifcAutomationClassification();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FacilityManagement {
            get {
                return this.facilityManagementField;
            }
            set {
                this.facilityManagementField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TechnicalUnitSpecifcAutomationClassification EmissionAndControl {
            get {
                return this.emissionAndControlField;
            }
            set {
                this.emissionAndControlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TechnicalUnitSpecifcAutomationClassification DistributionAndControl {
            get {
                return this.distributionAndControlField;
            }
            set {
                this.distributionAndControlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TechnicalUnitSpecifcAutomationClassification GenerationStorageAndControl {
            get {
                return this.generationStorageAndControlField;
            }
            set {
                this.generationStorageAndControlField = value;
            }
        }
    }
}

#pragma warning restore 1591
