namespace BzA_Aantragsbestaetigung_V6 {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class VerwendungszweckUndZertifizierungType {
        
        private decimal _verwendungszweckkosten;
        private bool _nachhaltigkeitzertifiziert;
        private QualitaetssiegelType _qualitaetssiegel;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verwendungszweckkosten {
            get {
                return this._verwendungszweckkosten;
            }
            set {
                this._verwendungszweckkosten = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool nachhaltigkeitzertifiziert {
            get {
                return this._nachhaltigkeitzertifiziert;
            }
            set {
                this._nachhaltigkeitzertifiziert = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public QualitaetssiegelType qualitaetssiegel {
            get {
                return this._qualitaetssiegel;
            }
            set {
                this._qualitaetssiegel = value;
            }
        }
    }
}
