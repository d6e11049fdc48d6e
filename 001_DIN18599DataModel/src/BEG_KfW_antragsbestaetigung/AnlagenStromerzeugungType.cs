namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class AnlagenStromerzeugungType {
        
        private PhotovoltaikanlageType _photovoltaikanlage;
        
        private WindkraftanlageType _windkraftanlage;
        
        private KWKAnlageType _kwkanlage;
        
        private decimal _stromspeicherkapazitaet;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PhotovoltaikanlageType photovoltaikanlage {
            get {
                return this._photovoltaikanlage;
            }
            set {
                this._photovoltaikanlage = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WindkraftanlageType windkraftanlage {
            get {
                return this._windkraftanlage;
            }
            set {
                this._windkraftanlage = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KWKAnlageType kwkanlage {
            get {
                return this._kwkanlage;
            }
            set {
                this._kwkanlage = value;
            }
        }
        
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
