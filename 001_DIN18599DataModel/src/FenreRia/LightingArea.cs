namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class LightingArea : Designation {
        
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
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AutomaticLightControl {
            get {
                return this.automaticLightControlField;
            }
            set {
                this.automaticLightControlField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int FullOperationTime {
            get {
                return this.fullOperationTimeField;
            }
            set {
                this.fullOperationTimeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LightsAndBallasts {
            get {
                return this.lightsAndBallastsField;
            }
            set {
                this.lightsAndBallastsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SolarProtectionSolution {
            get {
                return this.solarProtectionSolutionField;
            }
            set {
                this.solarProtectionSolutionField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TypeOfLighting {
            get {
                return this.typeOfLightingField;
            }
            set {
                this.typeOfLightingField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DaylightCharacteristic DaylightCharacteristic {
            get {
                return this.daylightCharacteristicField;
            }
            set {
                this.daylightCharacteristicField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Designation ContainingZone {
            get {
                return this.containingZoneField;
            }
            set {
                this.containingZoneField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LightingCharacteristics Characteristics {
            get {
                return this.characteristicsField;
            }
            set {
                this.characteristicsField = value;
            }
        }
        
        /// <remarks/>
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
}
