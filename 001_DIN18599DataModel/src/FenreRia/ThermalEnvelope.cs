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
    public partial class ThermalEnvelope {
        
        private bool notExistingField;
        
        private bool outsideOfThermalEnvelopeField;
        
        private bool withinAndOutsideOfThermalEnvelopeField;
        
        private bool withinThermalEnvelopeField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NotExisting {
            get {
                return this.notExistingField;
            }
            set {
                this.notExistingField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OutsideOfThermalEnvelope {
            get {
                return this.outsideOfThermalEnvelopeField;
            }
            set {
                this.outsideOfThermalEnvelopeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithinAndOutsideOfThermalEnvelope {
            get {
                return this.withinAndOutsideOfThermalEnvelopeField;
            }
            set {
                this.withinAndOutsideOfThermalEnvelopeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithinThermalEnvelope {
            get {
                return this.withinThermalEnvelopeField;
            }
            set {
                this.withinThermalEnvelopeField = value;
            }
        }
    }
}
