namespace TorlaFen.DataModel.EnEV {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="anonyme-EnEV-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class anonymeEnEVDaten {
        
        private string registriernummerField;
        
        private System.DateTime ausstellungsdatumField;
        
        private Bundeslandenum bundeslandField;
        
        private string postleitzahlField;

        private string gebaeudeteilField;

        private string baujahrGebaeudeField;

        private Altersklasseenum altersklasseGebaeudeField;

        private string baujahrWaermeerzeugerField;

        private Altersklasseenum altersklasseWaermeerzeugerField;

        private string wesentlicheEnergietraegerField;

        private string erneuerbareArtField;
        
        private string erneuerbareVerwendungField;
        
        private bool lueftungsartFensterlueftungField;
        
        private bool lueftungsartSchachtlueftungField;
        
        private bool lueftungsartAnlageoWRGField;
        
        private bool lueftungsartAnlagemWRGField;
        
        private bool anlagezurKuehlungField;
        
        private Anlassenum ausstellungsanlassField;
        
        private bool datenerhebungAusstellerField;
        
        private bool datenerhebungEigentuemerField;
        
        private object itemField;
        
        private bool empfehlungenmoeglichField;

        private Modernisierungszeile[] modernisierungsempfehlungenField;

        private bool extrablattModernisierungField;

        private string softwareherstellerProgrammVersionField;

        private string enEVVersionField;
        
        private System.DateTime rechtsstandField;

        /// <remarks/>
        public string Registriernummer {
            get {
                return this.registriernummerField;
            }
            set {
                this.registriernummerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Ausstellungsdatum {
            get {
                return this.ausstellungsdatumField;
            }
            set {
                this.ausstellungsdatumField = value;
            }
        }

        /// <remarks/>
        public Bundeslandenum Bundesland {
            get {
                return this.bundeslandField;
            }
            set {
                this.bundeslandField = value;
            }
        }

        /// <remarks/>
        public string Postleitzahl {
            get {
                return this.postleitzahlField;
            }
            set {
                this.postleitzahlField = value;
            }
        }
        
        /// <remarks/>
        public string Gebaeudeteil {
            get {
                return this.gebaeudeteilField;
            }
            set {
                this.gebaeudeteilField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Baujahr-Gebaeude")]
        public string BaujahrGebaeude {
            get {
                return this.baujahrGebaeudeField;
            }
            set {
                this.baujahrGebaeudeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Altersklasse-Gebaeude")]
        public Altersklasseenum AltersklasseGebaeude {
            get {
                return this.altersklasseGebaeudeField;
            }
            set {
                this.altersklasseGebaeudeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Baujahr-Waermeerzeuger")]
        public string BaujahrWaermeerzeuger {
            get {
                return this.baujahrWaermeerzeugerField;
            }
            set {
                this.baujahrWaermeerzeugerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Altersklasse-Waermeerzeuger")]
        public Altersklasseenum AltersklasseWaermeerzeuger {
            get {
                return this.altersklasseWaermeerzeugerField;
            }
            set {
                this.altersklasseWaermeerzeugerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("wesentliche-Energietraeger")]
        public string wesentlicheEnergietraeger {
            get {
                return this.wesentlicheEnergietraegerField;
            }
            set {
                this.wesentlicheEnergietraegerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Erneuerbare-Art")]
        public string ErneuerbareArt {
            get {
                return this.erneuerbareArtField;
            }
            set {
                this.erneuerbareArtField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Erneuerbare-Verwendung")]
        public string ErneuerbareVerwendung {
            get {
                return this.erneuerbareVerwendungField;
            }
            set {
                this.erneuerbareVerwendungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Fensterlueftung")]
        public bool LueftungsartFensterlueftung {
            get {
                return this.lueftungsartFensterlueftungField;
            }
            set {
                this.lueftungsartFensterlueftungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Schachtlueftung")]
        public bool LueftungsartSchachtlueftung {
            get {
                return this.lueftungsartSchachtlueftungField;
            }
            set {
                this.lueftungsartSchachtlueftungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Anlage-o-WRG")]
        public bool LueftungsartAnlageoWRG {
            get {
                return this.lueftungsartAnlageoWRGField;
            }
            set {
                this.lueftungsartAnlageoWRGField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Anlage-m-WRG")]
        public bool LueftungsartAnlagemWRG {
            get {
                return this.lueftungsartAnlagemWRGField;
            }
            set {
                this.lueftungsartAnlagemWRGField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anlage-zur-Kuehlung")]
        public bool AnlagezurKuehlung {
            get {
                return this.anlagezurKuehlungField;
            }
            set {
                this.anlagezurKuehlungField = value;
            }
        }
        
        /// <remarks/>
        public Anlassenum Ausstellungsanlass {
            get {
                return this.ausstellungsanlassField;
            }
            set {
                this.ausstellungsanlassField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Datenerhebung-Aussteller")]
        public bool DatenerhebungAussteller {
            get {
                return this.datenerhebungAusstellerField;
            }
            set {
                this.datenerhebungAusstellerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Datenerhebung-Eigentuemer")]
        public bool DatenerhebungEigentuemer {
            get {
                return this.datenerhebungEigentuemerField;
            }
            set {
                this.datenerhebungEigentuemerField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nichtwohngebaeude", typeof(NichtwohngebaeudeDaten))]
        [System.Xml.Serialization.XmlElementAttribute("Wohngebaeude", typeof(WohngebaeudeDaten))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public NichtwohngebaeudeDaten ItemNichtwohngebaeudeDaten {
            get {
                if ((this.Item is NichtwohngebaeudeDaten)) {
                    return ((NichtwohngebaeudeDaten)(this.Item));
                }
                else {
                    return null;
                }
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public WohngebaeudeDaten ItemWohngebaeudeDaten {
            get {
                if ((this.Item is WohngebaeudeDaten)) {
                    return ((WohngebaeudeDaten)(this.Item));
                }
                else {
                    return null;
                }
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Empfehlungen-moeglich")]
        public bool Empfehlungenmoeglich {
            get {
                return this.empfehlungenmoeglichField;
            }
            set {
                this.empfehlungenmoeglichField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Modernisierungsempfehlungen")]
        public Modernisierungszeile[] Modernisierungsempfehlungen {
            get {
                return this.modernisierungsempfehlungenField;
            }
            set {
                this.modernisierungsempfehlungenField = value;
            }
        }
     
        public Modernisierungszeile AddModernisierungsempfehlung() {
            Modernisierungszeile tmp = new Modernisierungszeile();
            if (this.Modernisierungsempfehlungen == null) {
                this.Modernisierungsempfehlungen = (new Modernisierungszeile[0]);
            }
            int oldLen = (this.modernisierungsempfehlungenField.Length + 1);
            System.Array.Resize(ref this.modernisierungsempfehlungenField, oldLen);
            this.modernisierungsempfehlungenField[(this.modernisierungsempfehlungenField.Length - 1)] = tmp;
            return this.modernisierungsempfehlungenField[(this.modernisierungsempfehlungenField.Length - 1)];
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Extrablatt-Modernisierung")]
        public bool ExtrablattModernisierung {
            get {
                return this.extrablattModernisierungField;
            }
            set {
                this.extrablattModernisierungField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Softwarehersteller-Programm-Version")]
        public string SoftwareherstellerProgrammVersion {
            get {
                return this.softwareherstellerProgrammVersionField;
            }
            set {
                this.softwareherstellerProgrammVersionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute("EnEV-Version", DataType="gYear")]
        public string EnEVVersion {
            get {
                return this.enEVVersionField;
            }
            set {
                this.enEVVersionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime Rechtsstand {
            get {
                return this.rechtsstandField;
            }
            set {
                this.rechtsstandField = value;
            }
        }
    }
}
