using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Xml.Schema;
using System.Xml.Serialization;

namespace TorlaFen.KfWMarch2025BEG
{
    /// <summary>
    /// Base type of the BEG application confirmation
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public abstract class Antragsbestaetigung
    {
        private VerwendungszweckUndZertifizierungType _verwendungszweckundzertifizierung;
        private BasisAngabenType _basisangaben;
        private AntragstellerAngabenType _antragstellerangaben;

        public Antragsbestaetigung()
        {
            this._antragstellerangaben = new AntragstellerAngabenType();
            this._basisangaben = new BasisAngabenType();
            this._verwendungszweckundzertifizierung = new VerwendungszweckUndZertifizierungType();
        }

        /// <summary>
        /// Intended Uses
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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

        /// <summary>
        /// General information
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public BasisAngabenType basisangaben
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


        /// <summary>
        /// Applicant's personal data and statistics
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public AntragstellerAngabenType antragstellerangaben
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



    /// <summary>
    ///  "Intended Uses" part of the BEG file
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class VerwendungszweckUndZertifizierungType
    {
        private decimal _verwendungszweckkosten;
        private bool _nachhaltigkeitzertifiziert;
        private QualitaetssiegelType _qualitaetssiegel;

        /// <summary>
        /// Intended Costs
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal verwendungszweckkosten
        {
            get
            {
                return this._verwendungszweckkosten;
            }
            set
            {
                this._verwendungszweckkosten = value;
            }
        }

        /// <summary>
        /// Sustainability Certification
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool nachhaltigkeitzertifiziert
        {
            get
            {
                return this._nachhaltigkeitzertifiziert;
            }
            set
            {
                this._nachhaltigkeitzertifiziert = value;
            }
        }

        /// <summary>
        /// Quality Seal
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public QualitaetssiegelType qualitaetssiegel
        {
            get
            {
                return this._qualitaetssiegel;
            }
            set
            {
                this._qualitaetssiegel = value;
            }
        }
    }


    /// <summary>
    /// The "General information" part
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class BasisAngabenType
    {
        private BerechnungsArtType _berechnungsart;
        private BauartType _bauart;
        private GebaudetypType _gebauedetyp;
        private string _softwareprodukt;
        private decimal _gebaeudevolumen;
        private decimal _gebaeudenutzflaeche;
        private decimal _umfassungsflaeche;
        private decimal _fensterflaeche;
        private decimal _aussentuerflaeche;

        /// <summary>
        /// Berechnungsart
        /// </summary>        
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public BerechnungsArtType berechnungsart
        {
            get
            {
                return this._berechnungsart;
            }
            set
            {
                this._berechnungsart = value;
            }
        }

        /// <summary>
        ///Bauart
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public BauartType bauart
        {
            get
            {
                return this._bauart;
            }
            set
            {
                this._bauart = value;
            }
        }

        /// <summary>
        /// Types of Building
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public GebaudetypType gebauedetyp
        {
            get
            {
                return this._gebauedetyp;
            }
            set
            {
                this._gebauedetyp = value;
            }
        }

        /// <summary>
        /// Software Product Name
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public string softwareprodukt
        {
            get
            {
                return this._softwareprodukt;
            }
            set
            {
                this._softwareprodukt = value;
            }
        }

        /// <summary>
        /// Volume
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal gebaeudevolumen
        {
            get
            {
                return this._gebaeudevolumen;
            }
            set
            {
                this._gebaeudevolumen = value;
            }
        }

        /// <summary>
        /// Building usable floor area
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal gebaeudenutzflaeche
        {
            get
            {
                return this._gebaeudenutzflaeche;
            }
            set
            {
                this._gebaeudenutzflaeche = value;
            }
        }

        /// <summary>
        /// Envelope area
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal umfassungsflaeche
        {
            get
            {
                return this._umfassungsflaeche;
            }
            set
            {
                this._umfassungsflaeche = value;
            }
        }

        /// <summary>
        /// Window Area
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal fensterflaeche
        {
            get
            {
                return this._fensterflaeche;
            }
            set
            {
                this._fensterflaeche = value;
            }
        }

        /// <summary>
        /// Exterior door area
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public decimal aussentuerflaeche
        {
            get
            {
                return this._aussentuerflaeche;
            }
            set
            {
                this._aussentuerflaeche = value;
            }
        }
    }



    /// <summary>
    /// Information on the applicant
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class AntragstellerAngabenType
    {
        private Anrede _anrede;
        private PersonenDatenType _personendaten;
        private StatistischeAntragstellerDaten _statistischedaten;

        public AntragstellerAngabenType()
        {
            this._statistischedaten = new StatistischeAntragstellerDaten();
            this._personendaten = new PersonenDatenType();
        }

        /// <summary>
        /// Salutation
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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


        /// <summary>
        /// Personal Information
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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


        /// <summary>
        /// Statistical information
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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







    /// <summary>
    /// Statistical information about the applicant
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class StatistischeAntragstellerDaten
    {
        private AntragstellerType _antragstellertyp;
        private long _anzahlwohnungen;
        private WohnungsBestandsStatistikType _wohnungsbestand;

        /// <summary>
        /// Type of applicant
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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

        /// <summary>
        /// Number of units  
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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


        /// <summary>
        /// Housing stock statistics
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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


    /// <summary>
    /// Applicant's name
    /// </summary>
    [GeneratedCode("System.Xml", "4.8.9037.0")]
    [Serializable]
    [DebuggerStepThrough]
    [DesignerCategory("code")]
    [XmlType(Namespace = "http://www.kfw.de/bestaetigungkreditantrag/external")]
    public class PersonenDatenType
    {
        private string _vorname;
        private string _name;

        /// <summary>
        /// First Name
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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


        /// <summary>
        /// Last Name
        /// </summary>
        [XmlElement(Form = XmlSchemaForm.Unqualified)]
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

}
