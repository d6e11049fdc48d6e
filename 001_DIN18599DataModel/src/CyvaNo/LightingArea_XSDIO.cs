namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingArea", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingArea : Designation {
        
        private string automaticLightControlField;
        
        private int fullOperationTimeField;
        
        private string lightsAndBallastsField;
        
        private string solarProtectionSolutionField;
        
        private string typeOfLightingField;
        
        private DaylightCharacteristic daylightCharacteristicField;
        
        private Designation containingZoneField;
        
        private LightingCharacteristics characteristicsField;
        
        private LightingGeometry geometryField;
        
        public LightingArea() {
            this.geometryField = new LightingGeometry();
            this.characteristicsField = new LightingCharacteristics();
            this.containingZoneField = new Designation();
            this.daylightCharacteristicField = new DaylightCharacteristic();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AutomaticLightControl {
            get {
                return this.automaticLightControlField;
            }
            set {
                this.automaticLightControlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int FullOperationTime {
            get {
                return this.fullOperationTimeField;
            }
            set {
                this.fullOperationTimeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LightsAndBallasts {
            get {
                return this.lightsAndBallastsField;
            }
            set {
                this.lightsAndBallastsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SolarProtectionSolution {
            get {
                return this.solarProtectionSolutionField;
            }
            set {
                this.solarProtectionSolutionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfLighting {
            get {
                return this.typeOfLightingField;
            }
            set {
                this.typeOfLightingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DaylightCharacteristic DaylightCharacteristic {
            get {
                return this.daylightCharacteristicField;
            }
            set {
                this.daylightCharacteristicField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Designation ContainingZone {
            get {
                return this.containingZoneField;
            }
            set {
                this.containingZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingCharacteristics Characteristics {
            get {
                return this.characteristicsField;
            }
            set {
                this.characteristicsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingGeometry Geometry {
            get {
                return this.geometryField;
            }
            set {
                this.geometryField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingAreas", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingAreas {
        
        private System.Collections.Generic.List<LightingArea> lightingAreaField;
        
        public LightingAreas() {
            this.lightingAreaField = new System.Collections.Generic.List<LightingArea>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("LightingArea", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<LightingArea> LightingArea {
            get {
                return this.lightingAreaField;
            }
            set {
                this.lightingAreaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingCharacteristics", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingCharacteristics : BaseBoundaryCondition {
        
        private float ratedElectricalEfficiencyField;
        
        private float ratedElectricalEfficiencyCharacteristicValueField;
        
        private float ratedElectricalEfficiencyPerAreaField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiency {
            get {
                return this.ratedElectricalEfficiencyField;
            }
            set {
                this.ratedElectricalEfficiencyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiencyCharacteristicValue {
            get {
                return this.ratedElectricalEfficiencyCharacteristicValueField;
            }
            set {
                this.ratedElectricalEfficiencyCharacteristicValueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiencyPerArea {
            get {
                return this.ratedElectricalEfficiencyPerAreaField;
            }
            set {
                this.ratedElectricalEfficiencyPerAreaField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingEnergyBalance", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingEnergyBalance {
        
        private float totalConditionedAreaField;
        
        private float totalServicedAreaField;
        
        private BaseEnergyForConditionedAreas energyAbsoluteField;
        
        private BaseEnergyForConditionedAreas energyPerTotalAreaField;
        
        private BaseEnergyForConditionedAreas energyPerConditionedAreaField;
        
        private BaseEnergyForConditionedAreas expenditureNumberField;
        
        public LightingEnergyBalance() {
            this.expenditureNumberField = new BaseEnergyForConditionedAreas();
            this.energyPerConditionedAreaField = new BaseEnergyForConditionedAreas();
            this.energyPerTotalAreaField = new BaseEnergyForConditionedAreas();
            this.energyAbsoluteField = new BaseEnergyForConditionedAreas();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalConditionedArea {
            get {
                return this.totalConditionedAreaField;
            }
            set {
                this.totalConditionedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalServicedArea {
            get {
                return this.totalServicedAreaField;
            }
            set {
                this.totalServicedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyAbsolute {
            get {
                return this.energyAbsoluteField;
            }
            set {
                this.energyAbsoluteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyPerTotalArea {
            get {
                return this.energyPerTotalAreaField;
            }
            set {
                this.energyPerTotalAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyPerConditionedArea {
            get {
                return this.energyPerConditionedAreaField;
            }
            set {
                this.energyPerConditionedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas ExpenditureNumber {
            get {
                return this.expenditureNumberField;
            }
            set {
                this.expenditureNumberField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingGeometry", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingGeometry {
        
        private float areaField;
        
        private float daylightSuppliedAreaField;
        
        private float daylightSuppliedAreaShareField;
        
        private float shareOfZoneField;
        
        private string windowArrangementField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DaylightSuppliedArea {
            get {
                return this.daylightSuppliedAreaField;
            }
            set {
                this.daylightSuppliedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DaylightSuppliedAreaShare {
            get {
                return this.daylightSuppliedAreaShareField;
            }
            set {
                this.daylightSuppliedAreaShareField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfZone {
            get {
                return this.shareOfZoneField;
            }
            set {
                this.shareOfZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WindowArrangement {
            get {
                return this.windowArrangementField;
            }
            set {
                this.windowArrangementField = value;
            }
        }
    }
}
