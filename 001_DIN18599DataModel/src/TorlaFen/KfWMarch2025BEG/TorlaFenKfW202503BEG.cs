namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg", IsNullable=false)]
    public class beg : Antragsbestaetigung {
        
        private InvestitionsobjektBegType _investitionsobjekt;
        
        private EffizienzhausniveauBegTyp _effizienzhausniveau;
        
        private EnergieeffizienzBegAngabenType _energieeffizienzangaben;
        
        public beg() {
            this._energieeffizienzangaben = new EnergieeffizienzBegAngabenType();
            this._investitionsobjekt = new InvestitionsobjektBegType();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsobjektBegType investitionsobjekt {
            get {
                return this._investitionsobjekt;
            }
            set {
                this._investitionsobjekt = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EffizienzhausniveauBegTyp effizienzhausniveau {
            get {
                return this._effizienzhausniveau;
            }
            set {
                this._effizienzhausniveau = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergieeffizienzBegAngabenType energieeffizienzangaben {
            get {
                return this._energieeffizienzangaben;
            }
            set {
                this._energieeffizienzangaben = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    public class InvestitionsobjektBegType : InvestitionsobjektType {
        
        private InvestitionsVorhabenBegType _investitionsvorhaben;
        
        private WohneinheitenType _wohneinheiten;
        
        public InvestitionsobjektBegType() {
            this._wohneinheiten = new WohneinheitenType();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsVorhabenBegType investitionsvorhaben {
            get {
                return this._investitionsvorhaben;
            }
            set {
                this._investitionsvorhaben = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WohneinheitenType wohneinheiten {
            get {
                return this._wohneinheiten;
            }
            set {
                this._wohneinheiten = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WohneinheitenType {
        
        private long _gesamtanzahlwohneinheiten;
        
        private long _foerderfaehigewohneinheiten;
        
        private long _foerderfaehigewohnflaeche;
        
        private bool _gemischtgenutztesgebaeude;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlwohneinheiten {
            get {
                return this._gesamtanzahlwohneinheiten;
            }
            set {
                this._gesamtanzahlwohneinheiten = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohneinheiten {
            get {
                return this._foerderfaehigewohneinheiten;
            }
            set {
                this._foerderfaehigewohneinheiten = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohnflaeche {
            get {
                return this._foerderfaehigewohnflaeche;
            }
            set {
                this._foerderfaehigewohnflaeche = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool gemischtgenutztesgebaeude {
            get {
                return this._gemischtgenutztesgebaeude;
            }
            set {
                this._gemischtgenutztesgebaeude = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PufferspeicherType {
        
        private long _pufferspeichervolumen;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long pufferspeichervolumen {
            get {
                return this._pufferspeichervolumen;
            }
            set {
                this._pufferspeichervolumen = value;
            }
        }
    }
}
