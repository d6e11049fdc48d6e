namespace TorlaFen.KfWMarch2025KFN {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class KollektorenType {
        
        private KollektorenArtType _kollektorenart;
        
        private decimal _kollektorengroesse;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KollektorenArtType kollektorenart {
            get {
                return this._kollektorenart;
            }
            set {
                this._kollektorenart = value;
            }
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class HeizungsunterstuetzungsType {
        
        private decimal _deckungsanteil;
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class TrinkwasserbereitungType {
        
        private decimal _deckungsanteil;
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class EinsparungType {
        
        private decimal _endenergie;
        
        private decimal _primaerenergie;
        
        private decimal _co2;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal endenergie {
            get {
                return this._endenergie;
            }
            set {
                this._endenergie = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal primaerenergie {
            get {
                return this._primaerenergie;
            }
            set {
                this._primaerenergie = value;
            }
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class TransmissionsWaermeverlustType {
        
        private decimal _berechnungsobjekt;
        
        private decimal _referenzgebaeude;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal berechnungsobjekt {
            get {
                return this._berechnungsobjekt;
            }
            set {
                this._berechnungsobjekt = value;
            }
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class JahresPrimaerenergieBedarfType {
        
        private decimal _berechnungsobjekt;
        
        private decimal _referenzgebaeude;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal berechnungsobjekt {
            get {
                return this._berechnungsobjekt;
            }
            set {
                this._berechnungsobjekt = value;
            }
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(energieeffizienzKfnAngabenType))]
    public class EnergieeffizienzAngabenType {
        
        private JahresPrimaerenergieBedarfType _jahresprimaerenergiebedarf;
        
        private TransmissionsWaermeverlustType _transmissionswaermeverlust;
        
        private EinsparungType _einsparungen;
        
        private SolarthermischeAnlageType _solarthermischeanlage;
        
        public EnergieeffizienzAngabenType() {
            this._solarthermischeanlage = new SolarthermischeAnlageType();
            this._einsparungen = new EinsparungType();
            this._transmissionswaermeverlust = new TransmissionsWaermeverlustType();
            this._jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public JahresPrimaerenergieBedarfType jahresprimaerenergiebedarf {
            get {
                return this._jahresprimaerenergiebedarf;
            }
            set {
                this._jahresprimaerenergiebedarf = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TransmissionsWaermeverlustType transmissionswaermeverlust {
            get {
                return this._transmissionswaermeverlust;
            }
            set {
                this._transmissionswaermeverlust = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EinsparungType einsparungen {
            get {
                return this._einsparungen;
            }
            set {
                this._einsparungen = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SolarthermischeAnlageType solarthermischeanlage {
            get {
                return this._solarthermischeanlage;
            }
            set {
                this._solarthermischeanlage = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    public class energieeffizienzKfnAngabenType : EnergieeffizienzAngabenType {
        
        private LebenszyklusanalyseType _lebenszyklusanalyse;
        
        private WaermebrueckenansatzKfnType _waermebrueckenansatz;
        
        private AnlagenStromerzeugungType _anlagenstromerzeugung;
        
        private AnlagenTechnikKfnType _anlagentechnik;
        
        public energieeffizienzKfnAngabenType() {
            this._anlagentechnik = new AnlagenTechnikKfnType();
            this._anlagenstromerzeugung = new AnlagenStromerzeugungType();
            this._waermebrueckenansatz = new WaermebrueckenansatzKfnType();
            this._lebenszyklusanalyse = new LebenszyklusanalyseType();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LebenszyklusanalyseType lebenszyklusanalyse {
            get {
                return this._lebenszyklusanalyse;
            }
            set {
                this._lebenszyklusanalyse = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermebrueckenansatzKfnType waermebrueckenansatz {
            get {
                return this._waermebrueckenansatz;
            }
            set {
                this._waermebrueckenansatz = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenStromerzeugungType anlagenstromerzeugung {
            get {
                return this._anlagenstromerzeugung;
            }
            set {
                this._anlagenstromerzeugung = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenTechnikKfnType anlagentechnik {
            get {
                return this._anlagentechnik;
            }
            set {
                this._anlagentechnik = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(InvestitionsobjektKfnType))]
    public abstract class InvestitionsobjektType {
        
        private string _strasseundhausnummer;
        
        private string _strasse;
        
        private string _hausnummer;
        
        private string _plz;
        
        private string _ort;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string strasseundhausnummer {
            get {
                return this._strasseundhausnummer;
            }
            set {
                this._strasseundhausnummer = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string strasse {
            get {
                return this._strasse;
            }
            set {
                this._strasse = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string hausnummer {
            get {
                return this._hausnummer;
            }
            set {
                this._hausnummer = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string plz {
            get {
                return this._plz;
            }
            set {
                this._plz = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ort {
            get {
                return this._ort;
            }
            set {
                this._ort = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class StatistischeAntragstellerDaten {
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PersonenDatenType {
        
        private string _vorname;
        
        private string _name;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string vorname {
            get {
                return this._vorname;
            }
            set {
                this._vorname = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string name {
            get {
                return this._name;
            }
            set {
                this._name = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class AntragstellerAngabenType {
        
        private Anrede _anrede;
        
        private PersonenDatenType _personendaten;
        
        private StatistischeAntragstellerDaten _statistischedaten;
        
        public AntragstellerAngabenType() {
            this._statistischedaten = new StatistischeAntragstellerDaten();
            this._personendaten = new PersonenDatenType();
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class BasisAngabenType {
        
        private BerechnungsArtType _berechnungsart;
        
        private BauartType _bauart;
        
        private GebaudetypType _gebauedetyp;
        
        private string _softwareprodukt;
        
        private decimal _gebaeudevolumen;
        
        private decimal _gebaeudenutzflaeche;
        
        private decimal _umfassungsflaeche;
        
        private decimal _fensterflaeche;
        
        private decimal _aussentuerflaeche;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BerechnungsArtType berechnungsart {
            get {
                return this._berechnungsart;
            }
            set {
                this._berechnungsart = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BauartType bauart {
            get {
                return this._bauart;
            }
            set {
                this._bauart = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public GebaudetypType gebauedetyp {
            get {
                return this._gebauedetyp;
            }
            set {
                this._gebauedetyp = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string softwareprodukt {
            get {
                return this._softwareprodukt;
            }
            set {
                this._softwareprodukt = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gebaeudevolumen {
            get {
                return this._gebaeudevolumen;
            }
            set {
                this._gebaeudevolumen = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal gebaeudenutzflaeche {
            get {
                return this._gebaeudenutzflaeche;
            }
            set {
                this._gebaeudenutzflaeche = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal umfassungsflaeche {
            get {
                return this._umfassungsflaeche;
            }
            set {
                this._umfassungsflaeche = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal fensterflaeche {
            get {
                return this._fensterflaeche;
            }
            set {
                this._fensterflaeche = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal aussentuerflaeche {
            get {
                return this._aussentuerflaeche;
            }
            set {
                this._aussentuerflaeche = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class VerwendungszweckUndZertifizierungType {
        
        private decimal _verwendungszweckkosten;
        
        private bool _nachhaltigkeitzertifiziert;
        
        private QualitaetssiegelType _qualitaetssiegel;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verwendungszweckkosten {
            get {
                return this._verwendungszweckkosten;
            }
            set {
                this._verwendungszweckkosten = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool nachhaltigkeitzertifiziert {
            get {
                return this._nachhaltigkeitzertifiziert;
            }
            set {
                this._nachhaltigkeitzertifiziert = value;
            }
        }
        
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public abstract class Antragsbestaetigung {
        
        private VerwendungszweckUndZertifizierungType _verwendungszweckundzertifizierung;
        
        private BasisAngabenType _basisangaben;
        
        private AntragstellerAngabenType _antragstellerangaben;
        
        public Antragsbestaetigung() {
            this._antragstellerangaben = new AntragstellerAngabenType();
            this._basisangaben = new BasisAngabenType();
            this._verwendungszweckundzertifizierung = new VerwendungszweckUndZertifizierungType();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public VerwendungszweckUndZertifizierungType verwendungszweckundzertifizierung {
            get {
                return this._verwendungszweckundzertifizierung;
            }
            set {
                this._verwendungszweckundzertifizierung = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BasisAngabenType basisangaben {
            get {
                return this._basisangaben;
            }
            set {
                this._basisangaben = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AntragstellerAngabenType antragstellerangaben {
            get {
                return this._antragstellerangaben;
            }
            set {
                this._antragstellerangaben = value;
            }
        }
    }
}
