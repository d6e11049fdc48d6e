namespace BzA_Aantragsbestaetigung_V6 {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class energieeffizienzAngabenType {
        
        private LebenszyklusanalyseType _lebenszyklusanalyse;
        private JahresPrimaerenergieBedarfType _jahresprimaerenergiebedarf;
        private TransmissionsWaermeverlustType _transmissionswaermeverlust;
        private EinsparungType _einsparungen;
        private WaermebrueckenansatzType _waermebrueckenansatz;
        private SolarthermischeAnlageType _solarthermischeanlage;
        private AnlagenStromerzeugungType _anlagenstromerzeugung;
        private AnlagenTechnikType _anlagentechnik;
        private DeckungsanteileEeType _eedeckungsanteile;
        
        public energieeffizienzAngabenType() {
            this._eedeckungsanteile = new DeckungsanteileEeType();
            this._anlagentechnik = new AnlagenTechnikType();
            this._anlagenstromerzeugung = new AnlagenStromerzeugungType();
            this._solarthermischeanlage = new SolarthermischeAnlageType();
            this._waermebrueckenansatz = new WaermebrueckenansatzType();
            this._einsparungen = new EinsparungType();
            this._transmissionswaermeverlust = new TransmissionsWaermeverlustType();
            this._jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType();
            this._lebenszyklusanalyse = new LebenszyklusanalyseType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LebenszyklusanalyseType lebenszyklusanalyse {
            get {
                return this._lebenszyklusanalyse;
            }
            set {
                this._lebenszyklusanalyse = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public JahresPrimaerenergieBedarfType jahresprimaerenergiebedarf {
            get {
                return this._jahresprimaerenergiebedarf;
            }
            set {
                this._jahresprimaerenergiebedarf = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TransmissionsWaermeverlustType transmissionswaermeverlust {
            get {
                return this._transmissionswaermeverlust;
            }
            set {
                this._transmissionswaermeverlust = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EinsparungType einsparungen {
            get {
                return this._einsparungen;
            }
            set {
                this._einsparungen = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermebrueckenansatzType waermebrueckenansatz {
            get {
                return this._waermebrueckenansatz;
            }
            set {
                this._waermebrueckenansatz = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SolarthermischeAnlageType solarthermischeanlage {
            get {
                return this._solarthermischeanlage;
            }
            set {
                this._solarthermischeanlage = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenStromerzeugungType anlagenstromerzeugung {
            get {
                return this._anlagenstromerzeugung;
            }
            set {
                this._anlagenstromerzeugung = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenTechnikType anlagentechnik {
            get {
                return this._anlagentechnik;
            }
            set {
                this._anlagentechnik = value;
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
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class LebenszyklusanalyseType {
        
        private decimal _gwpbun;
        private decimal _gwpherstellung;
        private decimal _gwpbetrieb;
        private string _nrf;
        private string _nrfbeheizt;
        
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
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="integer")]
        public string nrf {
            get {
                return this._nrf;
            }
            set {
                this._nrf = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="integer")]
        public string nrfbeheizt {
            get {
                return this._nrfbeheizt;
            }
            set {
                this._nrfbeheizt = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class JahresPrimaerenergieBedarfType {
        
        private decimal _berechnungsobjekt;
        private decimal _referenzgebaeude;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal berechnungsobjekt {
            get {
                return this._berechnungsobjekt;
            }
            set {
                this._berechnungsobjekt = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal referenzgebaeude {
            get {
                return this._referenzgebaeude;
            }
            set {
                this._referenzgebaeude = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class TransmissionsWaermeverlustType {
        
        private decimal _berechnungsobjekt;
        private decimal _referenzgebaeude;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal berechnungsobjekt {
            get {
                return this._berechnungsobjekt;
            }
            set {
                this._berechnungsobjekt = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal referenzgebaeude {
            get {
                return this._referenzgebaeude;
            }
            set {
                this._referenzgebaeude = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class EinsparungType {
        
        private decimal _endenergie;
        private decimal _primaerenergie;
        private decimal _co2;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal endenergie {
            get {
                return this._endenergie;
            }
            set {
                this._endenergie = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal primaerenergie {
            get {
                return this._primaerenergie;
            }
            set {
                this._primaerenergie = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal co2 {
            get {
                return this._co2;
            }
            set {
                this._co2 = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WaermebrueckenansatzType {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class SolarthermischeAnlageType {
        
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

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class TrinkwasserbereitungType {
        
        private decimal _deckungsanteil;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal deckungsanteil {
            get {
                return this._deckungsanteil;
            }
            set {
                this._deckungsanteil = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class HeizungsunterstuetzungsType {
        
        private bool _simulation;
        private decimal _deckungsanteil;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool simulation {
            get {
                return this._simulation;
            }
            set {
                this._simulation = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal deckungsanteil {
            get {
                return this._deckungsanteil;
            }
            set {
                this._deckungsanteil = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class KollektorenType {
        
        private KollektorenArtType _kollektorenart;
        private decimal _kollektorengroesse;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KollektorenArtType kollektorenart {
            get {
                return this._kollektorenart;
            }
            set {
                this._kollektorenart = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal kollektorengroesse {
            get {
                return this._kollektorengroesse;
            }
            set {
                this._kollektorengroesse = value;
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
        private KWKAnlageType _kwkanlage;
        private decimal _stromspeicherkapazitaet;
        
        public AnlagenStromerzeugungType() {
            this._kwkanlage = new KWKAnlageType();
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
        public KWKAnlageType kwkanlage {
            get {
                return this._kwkanlage;
            }
            set {
                this._kwkanlage = value;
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
