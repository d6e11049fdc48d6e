namespace TorlaFen.KfWMarch2025KFN {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn", IsNullable=false)]
    public class kfn : Antragsbestaetigung {
        
        private InvestitionsobjektKfnType _investitionsobjekt;
        
        private EffizienzhausniveauKfnTyp _effizienzhausniveau;
        
        private energieeffizienzKfnAngabenType _energieeffizienzangaben;
        
        public kfn() {
            this._energieeffizienzangaben = new energieeffizienzKfnAngabenType();
            this._investitionsobjekt = new InvestitionsobjektKfnType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsobjektKfnType investitionsobjekt {
            get {
                return this._investitionsobjekt;
            }
            set {
                this._investitionsobjekt = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EffizienzhausniveauKfnTyp effizienzhausniveau {
            get {
                return this._effizienzhausniveau;
            }
            set {
                this._effizienzhausniveau = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public energieeffizienzKfnAngabenType energieeffizienzangaben {
            get {
                return this._energieeffizienzangaben;
            }
            set {
                this._energieeffizienzangaben = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class InvestitionsobjektKfnType : InvestitionsobjektType {
        
        private GebaeudeKategorieType _gebaeudekategorie;
        
        private InvestitionsVorhabenKfnType _investitionsvorhaben;
        
        private WohneinheitenKfnType _wohneinheiten;
        
        public InvestitionsobjektKfnType() {
            this._wohneinheiten = new WohneinheitenKfnType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public GebaeudeKategorieType gebaeudekategorie {
            get {
                return this._gebaeudekategorie;
            }
            set {
                this._gebaeudekategorie = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsVorhabenKfnType investitionsvorhaben {
            get {
                return this._investitionsvorhaben;
            }
            set {
                this._investitionsvorhaben = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WohneinheitenKfnType wohneinheiten {
            get {
                return this._wohneinheiten;
            }
            set {
                this._wohneinheiten = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class WohneinheitenKfnType : WohneinheitenType {
        
        private long _gesamtanzahlwohnraeume;
        
        private long _gesamtanzahlindividualraeume;
        
        private long _gesamtanzahlwohneinheitenrollstuhl;
        
        private long _wohnflaeche;
        
        private GemischtGebaeudeType _gemischtgebaeudetyp;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlwohnraeume {
            get {
                return this._gesamtanzahlwohnraeume;
            }
            set {
                this._gesamtanzahlwohnraeume = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlindividualraeume {
            get {
                return this._gesamtanzahlindividualraeume;
            }
            set {
                this._gesamtanzahlindividualraeume = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlwohneinheitenrollstuhl {
            get {
                return this._gesamtanzahlwohneinheitenrollstuhl;
            }
            set {
                this._gesamtanzahlwohneinheitenrollstuhl = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long wohnflaeche {
            get {
                return this._wohnflaeche;
            }
            set {
                this._wohnflaeche = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public GemischtGebaeudeType gemischtgebaeudetyp {
            get {
                return this._gemischtgebaeudetyp;
            }
            set {
                this._gemischtgebaeudetyp = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(WohneinheitenKfnType))]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class WohneinheitenType {
        
        private long _gesamtanzahlwohneinheiten;
        
        private long _foerderfaehigewohneinheiten;
        
        private long _foerderfaehigewohnflaeche;
        
        private bool _gemischtgenutztesgebaeude;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlwohneinheiten {
            get {
                return this._gesamtanzahlwohneinheiten;
            }
            set {
                this._gesamtanzahlwohneinheiten = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohneinheiten {
            get {
                return this._foerderfaehigewohneinheiten;
            }
            set {
                this._foerderfaehigewohneinheiten = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohnflaeche {
            get {
                return this._foerderfaehigewohnflaeche;
            }
            set {
                this._foerderfaehigewohnflaeche = value;
            }
        }
        
        /// <remarks/>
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PufferspeicherType {
        
        private long _pufferspeichervolumen;
        
        /// <remarks/>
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WaermepumpeType {
        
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class WarmwasserbereitungType {
        
        private bool _zentral;
        
        private bool _dezentral;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool zentral {
            get {
                return this._zentral;
            }
            set {
                this._zentral = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool dezentral {
            get {
                return this._dezentral;
            }
            set {
                this._dezentral = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class WaermenetzType {
        
        private decimal _primaerenergiefaktor;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal primaerenergiefaktor {
            get {
                return this._primaerenergiefaktor;
            }
            set {
                this._primaerenergiefaktor = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class LueftungsanlageType {
        
        private bool _abluftsystem;
        
        private bool _waermeuebertrager;
        
        private bool _kompaktgeraet;
        
        private bool _andere;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool abluftsystem {
            get {
                return this._abluftsystem;
            }
            set {
                this._abluftsystem = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermeuebertrager {
            get {
                return this._waermeuebertrager;
            }
            set {
                this._waermeuebertrager = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool kompaktgeraet {
            get {
                return this._kompaktgeraet;
            }
            set {
                this._kompaktgeraet = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andere {
            get {
                return this._andere;
            }
            set {
                this._andere = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class AnlagenTechnikKfnType {
        
        private LueftungsanlageType _lueftungsanlage;
        
        private WaermenetzType _waermenetz;
        
        private bool _brennstoffzellen;
        
        private WarmwasserbereitungType _warmwasserbereitung;
        
        private WaermepumpeType _waermepumpe;
        
        private PufferspeicherType _pufferspeicher;
        
        private bool _edirektheizung;
        
        private bool _andereheizung;
        
        public AnlagenTechnikKfnType() {
            this._pufferspeicher = new PufferspeicherType();
            this._waermepumpe = new WaermepumpeType();
            this._warmwasserbereitung = new WarmwasserbereitungType();
            this._waermenetz = new WaermenetzType();
            this._lueftungsanlage = new LueftungsanlageType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LueftungsanlageType lueftungsanlage {
            get {
                return this._lueftungsanlage;
            }
            set {
                this._lueftungsanlage = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermenetzType waermenetz {
            get {
                return this._waermenetz;
            }
            set {
                this._waermenetz = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool brennstoffzellen {
            get {
                return this._brennstoffzellen;
            }
            set {
                this._brennstoffzellen = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WarmwasserbereitungType warmwasserbereitung {
            get {
                return this._warmwasserbereitung;
            }
            set {
                this._warmwasserbereitung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermepumpeType waermepumpe {
            get {
                return this._waermepumpe;
            }
            set {
                this._waermepumpe = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PufferspeicherType pufferspeicher {
            get {
                return this._pufferspeicher;
            }
            set {
                this._pufferspeicher = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool edirektheizung {
            get {
                return this._edirektheizung;
            }
            set {
                this._edirektheizung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andereheizung {
            get {
                return this._andereheizung;
            }
            set {
                this._andereheizung = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WindkraftanlageType {
        
        private decimal _jahresertrag;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal jahresertrag {
            get {
                return this._jahresertrag;
            }
            set {
                this._jahresertrag = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PhotovoltaikanlageType {
        
        private decimal _jahresertrag;
        
        private decimal _flaeche;
        
        private decimal _peakleistung;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal jahresertrag {
            get {
                return this._jahresertrag;
            }
            set {
                this._jahresertrag = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal flaeche {
            get {
                return this._flaeche;
            }
            set {
                this._flaeche = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal peakleistung {
            get {
                return this._peakleistung;
            }
            set {
                this._peakleistung = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class AnlagenStromerzeugungType {
        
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class WaermebrueckenansatzKfnType {
        
        private decimal _item;
        
        private ItemChoiceType _itemElementName;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("differenzierterwert", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlElementAttribute("pauschalerwert", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemElementName")]
        public decimal Item {
            get {
                return this._item;
            }
            set {
                this._item = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemChoiceType ItemElementName {
            get {
                return this._itemElementName;
            }
            set {
                this._itemElementName = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class LebenszyklusanalyseType {
        
        private decimal _gwpbun;
        
        private decimal _gwpherstellung;
        
        private decimal _gwpbetrieb;
        
        private int _nrf;
        
        private int _nrfbeheizt;
        
        private decimal _gwpanteilbunnwg;
        
        private decimal _gwpbunnwg;
        
        private BaustoffType _baustoff;
        
        private DaemmstoffType _daemmstoffaussenwand;
        
        private DaemmstoffType _daemmstoffdach;
        
        private decimal _kostengrenzwert;
        
        private decimal _kostenistwert;
        
        private decimal _kostengruppe300;
        
        private decimal _kostengruppe400;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gwpbun {
            get {
                return this._gwpbun;
            }
            set {
                this._gwpbun = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gwpherstellung {
            get {
                return this._gwpherstellung;
            }
            set {
                this._gwpherstellung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gwpbetrieb {
            get {
                return this._gwpbetrieb;
            }
            set {
                this._gwpbetrieb = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int nrf {
            get {
                return this._nrf;
            }
            set {
                this._nrf = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int nrfbeheizt {
            get {
                return this._nrfbeheizt;
            }
            set {
                this._nrfbeheizt = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gwpanteilbunnwg {
            get {
                return this._gwpanteilbunnwg;
            }
            set {
                this._gwpanteilbunnwg = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gwpbunnwg {
            get {
                return this._gwpbunnwg;
            }
            set {
                this._gwpbunnwg = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaustoffType baustoff {
            get {
                return this._baustoff;
            }
            set {
                this._baustoff = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DaemmstoffType daemmstoffaussenwand {
            get {
                return this._daemmstoffaussenwand;
            }
            set {
                this._daemmstoffaussenwand = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DaemmstoffType daemmstoffdach {
            get {
                return this._daemmstoffdach;
            }
            set {
                this._daemmstoffdach = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal kostengrenzwert {
            get {
                return this._kostengrenzwert;
            }
            set {
                this._kostengrenzwert = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal kostenistwert {
            get {
                return this._kostenistwert;
            }
            set {
                this._kostenistwert = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal kostengruppe300 {
            get {
                return this._kostengruppe300;
            }
            set {
                this._kostengruppe300 = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal kostengruppe400 {
            get {
                return this._kostengruppe400;
            }
            set {
                this._kostengruppe400 = value;
            }
        }
    }
}
