namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class SolarthermischeAnlageType {
        
        private TrinkwasserbereitungType _trinkwasserbereitung;
        
        private HeizungsunterstuetzungsType _heizungsunterstuetzung;
        
        private KollektorenType _kollektoren;
        
        private decimal _waermeabgabe;
        
        private HeizkreistemperaturType _heizkreistemperatur;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TrinkwasserbereitungType trinkwasserbereitung {
            get {
                return this._trinkwasserbereitung;
            }
            set {
                this._trinkwasserbereitung = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeizungsunterstuetzungsType heizungsunterstuetzung {
            get {
                return this._heizungsunterstuetzung;
            }
            set {
                this._heizungsunterstuetzung = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KollektorenType kollektoren {
            get {
                return this._kollektoren;
            }
            set {
                this._kollektoren = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal waermeabgabe {
            get {
                return this._waermeabgabe;
            }
            set {
                this._waermeabgabe = value;
            }
        }
        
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
