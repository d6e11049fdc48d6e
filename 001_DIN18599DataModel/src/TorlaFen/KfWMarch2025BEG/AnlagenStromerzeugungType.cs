namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AnlagenStromerzeugungBegType))]
    public partial class AnlagenStromerzeugungType {
        
        private PhotovoltaikanlageType _photovoltaikanlage;
        
        private WindkraftanlageType _windkraftanlage;
        
        private decimal _stromspeicherkapazitaet;
        
        public AnlagenStromerzeugungType() {
            this._windkraftanlage = new WindkraftanlageType();
            this._photovoltaikanlage = new PhotovoltaikanlageType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PhotovoltaikanlageType photovoltaikanlage {
            get {
                return this._photovoltaikanlage;
            }
            set {
                this._photovoltaikanlage = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WindkraftanlageType windkraftanlage {
            get {
                return this._windkraftanlage;
            }
            set {
                this._windkraftanlage = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal stromspeicherkapazitaet {
            get {
                return this._stromspeicherkapazitaet;
            }
            set {
                this._stromspeicherkapazitaet = value;
            }
        }
    }
}
