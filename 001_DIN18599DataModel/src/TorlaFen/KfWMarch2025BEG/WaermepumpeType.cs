namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public partial class WaermepumpeType {
        
        private bool _waermepumpeluftelektrischwasser;
        
        private bool _waermepumpeerdwaermeelektrischwasser;
        
        private bool _waermepumpewasserelektrischwasser;
        
        private bool _waermepumpesonstigeelektrischwasser;
        
        private bool _waermepumpeluft;
        
        private bool _waermepumpeandere;
        
        private bool _waermepumpeautomatisierungsschnittstelle;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeluftelektrischwasser {
            get {
                return this._waermepumpeluftelektrischwasser;
            }
            set {
                this._waermepumpeluftelektrischwasser = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeerdwaermeelektrischwasser {
            get {
                return this._waermepumpeerdwaermeelektrischwasser;
            }
            set {
                this._waermepumpeerdwaermeelektrischwasser = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpewasserelektrischwasser {
            get {
                return this._waermepumpewasserelektrischwasser;
            }
            set {
                this._waermepumpewasserelektrischwasser = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpesonstigeelektrischwasser {
            get {
                return this._waermepumpesonstigeelektrischwasser;
            }
            set {
                this._waermepumpesonstigeelektrischwasser = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeluft {
            get {
                return this._waermepumpeluft;
            }
            set {
                this._waermepumpeluft = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeandere {
            get {
                return this._waermepumpeandere;
            }
            set {
                this._waermepumpeandere = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeautomatisierungsschnittstelle {
            get {
                return this._waermepumpeautomatisierungsschnittstelle;
            }
            set {
                this._waermepumpeautomatisierungsschnittstelle = value;
            }
        }
    }
}
