namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class StatistischeAntragstellerDaten {
        
        private AntragstellerType _antragstellertyp;
        
        private long _anzahlwohnungen;
        
        private WohnungsBestandsStatistikType _wohnungsbestand;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AntragstellerType antragstellertyp {
            get {
                return this._antragstellertyp;
            }
            set {
                this._antragstellertyp = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long anzahlwohnungen {
            get {
                return this._anzahlwohnungen;
            }
            set {
                this._anzahlwohnungen = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WohnungsBestandsStatistikType wohnungsbestand {
            get {
                return this._wohnungsbestand;
            }
            set {
                this._wohnungsbestand = value;
            }
        }
    }
}
