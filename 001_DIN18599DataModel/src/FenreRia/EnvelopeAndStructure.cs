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
    public partial class EnvelopeAndStructure : EnvelopeAndStructureBase {
        
        private string remarksField;
        
        private HeatTransferCoefficients heatTransferCoefficientsField;
        
        private ThermalEnvelope thermalHullStairCasesField;
        
        private ThermalEnvelope thermalHullBasementField;
        
        private ThermalEnvelope thermalHullAtticField;
        
        public EnvelopeAndStructure() {
            this.thermalHullAtticField = new ThermalEnvelope();
            this.thermalHullBasementField = new ThermalEnvelope();
            this.thermalHullStairCasesField = new ThermalEnvelope();
            this.heatTransferCoefficientsField = new HeatTransferCoefficients();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Remarks {
            get {
                return this.remarksField;
            }
            set {
                this.remarksField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatTransferCoefficients HeatTransferCoefficients {
            get {
                return this.heatTransferCoefficientsField;
            }
            set {
                this.heatTransferCoefficientsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullStairCases {
            get {
                return this.thermalHullStairCasesField;
            }
            set {
                this.thermalHullStairCasesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullBasement {
            get {
                return this.thermalHullBasementField;
            }
            set {
                this.thermalHullBasementField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalEnvelope ThermalHullAttic {
            get {
                return this.thermalHullAtticField;
            }
            set {
                this.thermalHullAtticField = value;
            }
        }
    }
}
