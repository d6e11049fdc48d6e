namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public partial class SolarthermischeAnlageType {
        
        private TrinkwasserbereitungType _trinkwasserbereitung;
        
        private HeizungsunterstuetzungsType _heizungsunterstuetzung;
        
        private KollektorenType _kollektoren;
        
        private decimal _waermeabgabe;
        
        private HeizkreistemperaturType _heizkreistemperatur;
        
        public SolarthermischeAnlageType() {
            this._kollektoren = new KollektorenType();
            this._heizungsunterstuetzung = new HeizungsunterstuetzungsType();
            this._trinkwasserbereitung = new TrinkwasserbereitungType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TrinkwasserbereitungType trinkwasserbereitung {
            get {
                return this._trinkwasserbereitung;
            }
            set {
                this._trinkwasserbereitung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeizungsunterstuetzungsType heizungsunterstuetzung {
            get {
                return this._heizungsunterstuetzung;
            }
            set {
                this._heizungsunterstuetzung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KollektorenType kollektoren {
            get {
                return this._kollektoren;
            }
            set {
                this._kollektoren = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal waermeabgabe {
            get {
                return this._waermeabgabe;
            }
            set {
                this._waermeabgabe = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeizkreistemperaturType heizkreistemperatur {
            get {
                return this._heizkreistemperatur;
            }
            set {
                this._heizkreistemperatur = value;
            }
        }
    }
}
