namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    public partial class EnergieeffizienzBegAngabenType : EnergieeffizienzAngabenType {
        
        private WaermebrueckenansatzBegType _waermebrueckenansatz;
        
        private AnlagenStromerzeugungBegType _anlagenstromerzeugung;
        
        private DeckungsanteileEeType _eedeckungsanteile;
        
        private AnlagenTechnikBegType _anlagentechnik;
        
        public EnergieeffizienzBegAngabenType() {
            this._anlagentechnik = new AnlagenTechnikBegType();
            this._eedeckungsanteile = new DeckungsanteileEeType();
            this._anlagenstromerzeugung = new AnlagenStromerzeugungBegType();
            this._waermebrueckenansatz = new WaermebrueckenansatzBegType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermebrueckenansatzBegType waermebrueckenansatz {
            get {
                return this._waermebrueckenansatz;
            }
            set {
                this._waermebrueckenansatz = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenStromerzeugungBegType anlagenstromerzeugung {
            get {
                return this._anlagenstromerzeugung;
            }
            set {
                this._anlagenstromerzeugung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DeckungsanteileEeType eedeckungsanteile {
            get {
                return this._eedeckungsanteile;
            }
            set {
                this._eedeckungsanteile = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenTechnikBegType anlagentechnik {
            get {
                return this._anlagentechnik;
            }
            set {
                this._anlagentechnik = value;
            }
        }
    }
}
