using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml;
using System.Xml.Serialization;

namespace BzA_Aantragsbestaetigung_V6
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external", IsNullable = false)]
    public class antragsbestaetigung
    {

        private InvestitionsobjektType _investitionsobjekt;

        private EffizienzhausniveauTyp _effizienzhausniveau;

        private VerwendungszweckUndZertifizierungType _verwendungszweckundzertifizierung;

        private basisAngabenType _basisangaben;

        private energieeffizienzAngabenType _energieeffizienzangaben;

        private antragstellerAngabenType _antragstellerangaben;

        public antragsbestaetigung()
        {
            this._antragstellerangaben = new antragstellerAngabenType();
            this._energieeffizienzangaben = new energieeffizienzAngabenType();
            this._basisangaben = new basisAngabenType();
            this._verwendungszweckundzertifizierung = new VerwendungszweckUndZertifizierungType();
            this._investitionsobjekt = new InvestitionsobjektType();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsobjektType investitionsobjekt
        {
            get
            {
                return this._investitionsobjekt;
            }
            set
            {
                this._investitionsobjekt = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EffizienzhausniveauTyp effizienzhausniveau
        {
            get
            {
                return this._effizienzhausniveau;
            }
            set
            {
                this._effizienzhausniveau = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public VerwendungszweckUndZertifizierungType verwendungszweckundzertifizierung
        {
            get
            {
                return this._verwendungszweckundzertifizierung;
            }
            set
            {
                this._verwendungszweckundzertifizierung = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public basisAngabenType basisangaben
        {
            get
            {
                return this._basisangaben;
            }
            set
            {
                this._basisangaben = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public energieeffizienzAngabenType energieeffizienzangaben
        {
            get
            {
                return this._energieeffizienzangaben;
            }
            set
            {
                this._energieeffizienzangaben = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public antragstellerAngabenType antragstellerangaben
        {
            get
            {
                return this._antragstellerangaben;
            }
            set
            {
                this._antragstellerangaben = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class InvestitionsobjektType
    {

        private string _strasseundhausnummer;

        private string _strasse;

        private string _hausnummer;

        private string _plz;

        private string _ort;

        private GebaeudeKategorieType _gebaeudekategorie;

        private InvestitionsVorhabenType _investitionsvorhaben;

        private WohneinheitenType _wohneinheiten;

        public InvestitionsobjektType()
        {
            this._wohneinheiten = new WohneinheitenType();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string strasseundhausnummer
        {
            get
            {
                return this._strasseundhausnummer;
            }
            set
            {
                this._strasseundhausnummer = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string strasse
        {
            get
            {
                return this._strasse;
            }
            set
            {
                this._strasse = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string hausnummer
        {
            get
            {
                return this._hausnummer;
            }
            set
            {
                this._hausnummer = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string plz
        {
            get
            {
                return this._plz;
            }
            set
            {
                this._plz = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ort
        {
            get
            {
                return this._ort;
            }
            set
            {
                this._ort = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public GebaeudeKategorieType gebaeudekategorie
        {
            get
            {
                return this._gebaeudekategorie;
            }
            set
            {
                this._gebaeudekategorie = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsVorhabenType investitionsvorhaben
        {
            get
            {
                return this._investitionsvorhaben;
            }
            set
            {
                this._investitionsvorhaben = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WohneinheitenType wohneinheiten
        {
            get
            {
                return this._wohneinheiten;
            }
            set
            {
                this._wohneinheiten = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WohneinheitenType
    {

        private long _gesamtanzahlwohneinheiten;

        private long _foerderfaehigewohneinheiten;

        private long _foerderfaehigewohnflaeche;

        private bool _gemischtgenutztesgebaeude;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long gesamtanzahlwohneinheiten
        {
            get
            {
                return this._gesamtanzahlwohneinheiten;
            }
            set
            {
                this._gesamtanzahlwohneinheiten = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohneinheiten
        {
            get
            {
                return this._foerderfaehigewohneinheiten;
            }
            set
            {
                this._foerderfaehigewohneinheiten = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long foerderfaehigewohnflaeche
        {
            get
            {
                return this._foerderfaehigewohnflaeche;
            }
            set
            {
                this._foerderfaehigewohnflaeche = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool gemischtgenutztesgebaeude
        {
            get
            {
                return this._gemischtgenutztesgebaeude;
            }
            set
            {
                this._gemischtgenutztesgebaeude = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class StatistischeAntragstellerDaten
    {

        private AntragstellerType _antragstellertyp;

        private long _anzahlwohnungen;

        private WohnungsBestandsStatistikType _wohnungsbestand;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AntragstellerType antragstellertyp
        {
            get
            {
                return this._antragstellertyp;
            }
            set
            {
                this._antragstellertyp = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long anzahlwohnungen
        {
            get
            {
                return this._anzahlwohnungen;
            }
            set
            {
                this._anzahlwohnungen = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WohnungsBestandsStatistikType wohnungsbestand
        {
            get
            {
                return this._wohnungsbestand;
            }
            set
            {
                this._wohnungsbestand = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PersonenDatenType
    {

        private string _vorname;

        private string _name;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string vorname
        {
            get
            {
                return this._vorname;
            }
            set
            {
                this._vorname = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string name
        {
            get
            {
                return this._name;
            }
            set
            {
                this._name = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class antragstellerAngabenType
    {

        private Anrede _anrede;

        private PersonenDatenType _personendaten;

        private StatistischeAntragstellerDaten _statistischedaten;

        public antragstellerAngabenType()
        {
            this._statistischedaten = new StatistischeAntragstellerDaten();
            this._personendaten = new PersonenDatenType();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Anrede anrede
        {
            get
            {
                return this._anrede;
            }
            set
            {
                this._anrede = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PersonenDatenType personendaten
        {
            get
            {
                return this._personendaten;
            }
            set
            {
                this._personendaten = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public StatistischeAntragstellerDaten statistischedaten
        {
            get
            {
                return this._statistischedaten;
            }
            set
            {
                this._statistischedaten = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class DeckungsanteileEeType
    {

        private decimal _solarthermie;

        private decimal _eigenerzeugungstrom;

        private decimal _geothermie;

        private decimal _umweltwaerme;

        private decimal _abwaermeabwasser;

        private decimal _verfeuerungfesterbiomasse;

        private decimal _verfeuerunggasfoermigebiomasse;

        private decimal _waermerueckgewinnung;

        private decimal _wasserstoff;

        private decimal _fernwaerme;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal solarthermie
        {
            get
            {
                return this._solarthermie;
            }
            set
            {
                this._solarthermie = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal eigenerzeugungstrom
        {
            get
            {
                return this._eigenerzeugungstrom;
            }
            set
            {
                this._eigenerzeugungstrom = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal geothermie
        {
            get
            {
                return this._geothermie;
            }
            set
            {
                this._geothermie = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal umweltwaerme
        {
            get
            {
                return this._umweltwaerme;
            }
            set
            {
                this._umweltwaerme = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal abwaermeabwasser
        {
            get
            {
                return this._abwaermeabwasser;
            }
            set
            {
                this._abwaermeabwasser = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerungfesterbiomasse
        {
            get
            {
                return this._verfeuerungfesterbiomasse;
            }
            set
            {
                this._verfeuerungfesterbiomasse = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerunggasfoermigebiomasse
        {
            get
            {
                return this._verfeuerunggasfoermigebiomasse;
            }
            set
            {
                this._verfeuerunggasfoermigebiomasse = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal waermerueckgewinnung
        {
            get
            {
                return this._waermerueckgewinnung;
            }
            set
            {
                this._waermerueckgewinnung = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal wasserstoff
        {
            get
            {
                return this._wasserstoff;
            }
            set
            {
                this._wasserstoff = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal fernwaerme
        {
            get
            {
                return this._fernwaerme;
            }
            set
            {
                this._fernwaerme = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PufferspeicherType
    {

        private long _pufferspeichervolumen;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public long pufferspeichervolumen
        {
            get
            {
                return this._pufferspeichervolumen;
            }
            set
            {
                this._pufferspeichervolumen = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WaermepumpeType
    {

        private bool _waermepumpeluftelektrischwasser;

        private bool _waermepumpeerdwaermeelektrischwasser;

        private bool _waermepumpewasserelektrischwasser;

        private bool _waermepumpesonstigeelektrischwasser;

        private bool _waermepumpeluft;

        private bool _waermepumpeandere;

        private bool _waermepumpeautomatisierungsschnittstelle;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeluftelektrischwasser
        {
            get
            {
                return this._waermepumpeluftelektrischwasser;
            }
            set
            {
                this._waermepumpeluftelektrischwasser = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeerdwaermeelektrischwasser
        {
            get
            {
                return this._waermepumpeerdwaermeelektrischwasser;
            }
            set
            {
                this._waermepumpeerdwaermeelektrischwasser = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpewasserelektrischwasser
        {
            get
            {
                return this._waermepumpewasserelektrischwasser;
            }
            set
            {
                this._waermepumpewasserelektrischwasser = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpesonstigeelektrischwasser
        {
            get
            {
                return this._waermepumpesonstigeelektrischwasser;
            }
            set
            {
                this._waermepumpesonstigeelektrischwasser = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeluft
        {
            get
            {
                return this._waermepumpeluft;
            }
            set
            {
                this._waermepumpeluft = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeandere
        {
            get
            {
                return this._waermepumpeandere;
            }
            set
            {
                this._waermepumpeandere = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermepumpeautomatisierungsschnittstelle
        {
            get
            {
                return this._waermepumpeautomatisierungsschnittstelle;
            }
            set
            {
                this._waermepumpeautomatisierungsschnittstelle = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WarmwasserbereitungType
    {

        private bool _zentral;

        private bool _dezentral;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool zentral
        {
            get
            {
                return this._zentral;
            }
            set
            {
                this._zentral = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool dezentral
        {
            get
            {
                return this._dezentral;
            }
            set
            {
                this._dezentral = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WaermenetzType
    {

        private decimal _primaerenergiefaktor;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal primaerenergiefaktor
        {
            get
            {
                return this._primaerenergiefaktor;
            }
            set
            {
                this._primaerenergiefaktor = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class LueftungsanlageType
    {

        private bool _abluftsystem;

        private bool _waermeuebertrager;

        private bool _kompaktgeraet;

        private bool _andere;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool abluftsystem
        {
            get
            {
                return this._abluftsystem;
            }
            set
            {
                this._abluftsystem = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermeuebertrager
        {
            get
            {
                return this._waermeuebertrager;
            }
            set
            {
                this._waermeuebertrager = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool kompaktgeraet
        {
            get
            {
                return this._kompaktgeraet;
            }
            set
            {
                this._kompaktgeraet = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andere
        {
            get
            {
                return this._andere;
            }
            set
            {
                this._andere = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class AnlagenTechnikType
    {

        private LueftungsanlageType _lueftungsanlage;

        private WaermenetzType _waermenetz;

        private bool _brennstoffzellen;

        private WarmwasserbereitungType _warmwasserbereitung;

        private WaermepumpeType _waermepumpe;

        private PufferspeicherType _pufferspeicher;

        private bool _edirektheizung;

        private bool _andereheizung;

        public AnlagenTechnikType()
        {
            this._pufferspeicher = new PufferspeicherType();
            this._waermepumpe = new WaermepumpeType();
            this._warmwasserbereitung = new WarmwasserbereitungType();
            this._waermenetz = new WaermenetzType();
            this._lueftungsanlage = new LueftungsanlageType();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LueftungsanlageType lueftungsanlage
        {
            get
            {
                return this._lueftungsanlage;
            }
            set
            {
                this._lueftungsanlage = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermenetzType waermenetz
        {
            get
            {
                return this._waermenetz;
            }
            set
            {
                this._waermenetz = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool brennstoffzellen
        {
            get
            {
                return this._brennstoffzellen;
            }
            set
            {
                this._brennstoffzellen = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WarmwasserbereitungType warmwasserbereitung
        {
            get
            {
                return this._warmwasserbereitung;
            }
            set
            {
                this._warmwasserbereitung = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermepumpeType waermepumpe
        {
            get
            {
                return this._waermepumpe;
            }
            set
            {
                this._waermepumpe = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PufferspeicherType pufferspeicher
        {
            get
            {
                return this._pufferspeicher;
            }
            set
            {
                this._pufferspeicher = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool edirektheizung
        {
            get
            {
                return this._edirektheizung;
            }
            set
            {
                this._edirektheizung = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andereheizung
        {
            get
            {
                return this._andereheizung;
            }
            set
            {
                this._andereheizung = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class KWKAnlageType
    {

        private decimal _jahresertrag;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal jahresertrag
        {
            get
            {
                return this._jahresertrag;
            }
            set
            {
                this._jahresertrag = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class WindkraftanlageType
    {

        private decimal _jahresertrag;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal jahresertrag
        {
            get
            {
                return this._jahresertrag;
            }
            set
            {
                this._jahresertrag = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PhotovoltaikanlageType
    {

        private bool _simulation;

        private decimal _jahresertrag;

        private decimal _flaeche;

        private decimal _peakleistung;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool simulation
        {
            get
            {
                return this._simulation;
            }
            set
            {
                this._simulation = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal jahresertrag
        {
            get
            {
                return this._jahresertrag;
            }
            set
            {
                this._jahresertrag = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal flaeche
        {
            get
            {
                return this._flaeche;
            }
            set
            {
                this._flaeche = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal peakleistung
        {
            get
            {
                return this._peakleistung;
            }
            set
            {
                this._peakleistung = value;
            }
        }
    }
}
