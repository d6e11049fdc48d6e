namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class antragstellerAngabenType {
        
        private Anrede _anrede;
        
        private PersonenDatenType _personendaten;
        
        private StatistischeAntragstellerDaten _statistischedaten;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Anrede anrede {
            get {
                return this._anrede;
            }
            set {
                this._anrede = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PersonenDatenType personendaten {
            get {
                return this._personendaten;
            }
            set {
                this._personendaten = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public StatistischeAntragstellerDaten statistischedaten {
            get {
                return this._statistischedaten;
            }
            set {
                this._statistischedaten = value;
            }
        }
    }
}
