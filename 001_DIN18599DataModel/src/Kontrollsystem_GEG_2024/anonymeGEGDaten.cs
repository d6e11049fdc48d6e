namespace Kontrollsystem_GEG_2024 {
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="anonyme-GEG-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class anonymeGEGDaten {
        
        private string registriernummerField;
        
        private System.DateTime ausstellungsdatumField;
        
        private Bundeslandenum bundeslandField;
        
        private string postleitzahlField;
        
        private Gebaeudeteilenum gebaeudeteilField;
        
        private string baujahrGebaeudeField;
        
        private Altersklasseenum altersklasseGebaeudeField;
        
        private string baujahrWaermeerzeugerField;
        
        private Altersklasseenum altersklasseWaermeerzeugerField;
        
        private string wesentlicheEnergietraegerHeizungField;
        
        private string wesentlicheEnergietraegerWarmwasserField;
        
        private string erneuerbareArtField;
        
        private string erneuerbareVerwendungField;
        
        private bool lueftungsartFensterlueftungField;
        
        private bool lueftungsartSchachtlueftungField;
        
        private bool lueftungsartAnlageoWRGField;
        
        private bool lueftungsartAnlagemWRGField;
        
        private bool kuehlungsartpassiveKuehlungField;
        
        private bool kuehlungsartStromField;
        
        private bool kuehlungsartWaermeField;
        
        private bool kuehlungsartgelieferteKaelteField;
        
        private object[] itemsField;
        
        private ItemsChoiceType[] itemsElementNameField;
        
        private decimal treibhausgasemissionenField;
        
        private Anlassenum ausstellungsanlassField;
        
        private bool datenerhebungAusstellerField;
        
        private bool datenerhebungEigentuemerField;
        
        private object itemField;
        
        private bool empfehlungenmoeglichField;
        
        private bool item1Field;
        private Item1ChoiceType item1ElementNameField;
        
        private Modernisierungszeile[] modernisierungsempfehlungenField;
        
        private string softwareherstellerProgrammVersionField;
        
        private Gesetzesgrundlageenum gesetzesgrundlageField;
        
        private System.DateTime rechtsstandField;
        
        private RechtsstandGrundenum rechtsstandGrundField;

        public string Registriernummer {
            get {
                return this.registriernummerField;
            }
            set {
                this.registriernummerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Ausstellungsdatum {
            get {
                return this.ausstellungsdatumField;
            }
            set {
                this.ausstellungsdatumField = value;
            }
        }
        
        public Bundeslandenum Bundesland {
            get {
                return this.bundeslandField;
            }
            set {
                this.bundeslandField = value;
            }
        }
        
        public string Postleitzahl {
            get {
                return this.postleitzahlField;
            }
            set {
                this.postleitzahlField = value;
            }
        }
        
        public Gebaeudeteilenum Gebaeudeteil {
            get {
                return this.gebaeudeteilField;
            }
            set {
                this.gebaeudeteilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Baujahr-Gebaeude")]
        public string BaujahrGebaeude {
            get {
                return this.baujahrGebaeudeField;
            }
            set {
                this.baujahrGebaeudeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Altersklasse-Gebaeude")]
        public Altersklasseenum AltersklasseGebaeude {
            get {
                return this.altersklasseGebaeudeField;
            }
            set {
                this.altersklasseGebaeudeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Baujahr-Waermeerzeuger")]
        public string BaujahrWaermeerzeuger {
            get {
                return this.baujahrWaermeerzeugerField;
            }
            set {
                this.baujahrWaermeerzeugerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Altersklasse-Waermeerzeuger")]
        public Altersklasseenum AltersklasseWaermeerzeuger {
            get {
                return this.altersklasseWaermeerzeugerField;
            }
            set {
                this.altersklasseWaermeerzeugerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("wesentliche-Energietraeger-Heizung")]
        public string wesentlicheEnergietraegerHeizung {
            get {
                return this.wesentlicheEnergietraegerHeizungField;
            }
            set {
                this.wesentlicheEnergietraegerHeizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("wesentliche-Energietraeger-Warmwasser")]
        public string wesentlicheEnergietraegerWarmwasser {
            get {
                return this.wesentlicheEnergietraegerWarmwasserField;
            }
            set {
                this.wesentlicheEnergietraegerWarmwasserField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Erneuerbare-Art")]
        public string ErneuerbareArt {
            get {
                return this.erneuerbareArtField;
            }
            set {
                this.erneuerbareArtField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Erneuerbare-Verwendung")]
        public string ErneuerbareVerwendung {
            get {
                return this.erneuerbareVerwendungField;
            }
            set {
                this.erneuerbareVerwendungField = value;
            }
        }
        
        private bool nutzungzurErfuellungvonEEneueAnlageField;
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-zur-Erfuellung-von-EE-neue-Anlage")]
        public bool NutzungzurErfuellungvonEEneueAnlage {
            get {
                return this.nutzungzurErfuellungvonEEneueAnlageField;
            }
            set {
                this.nutzungzurErfuellungvonEEneueAnlageField = value;
            }
        }
        
        private bool[] items1Field;
        
        private Items1ChoiceType[] items1ElementNameField;
        
        [System.Xml.Serialization.XmlElementAttribute("Dezentral-elektrische-Warmwasserbereitung", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Hausuebergabestation", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Heizungsanlage-Biomasse-Wasserstoff-Wasserstoffderivale", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Keine-Pauschale-Erfuellungsoptionen-Anlagentyp", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Solarthermie-Hybridheizung", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Solarthermische-Anlage", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Stromdirektheizung", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Waermepumpe", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Waermepumpen-Hybridheizung", typeof(bool))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("Items1ElementName")]
        public bool[] Items1 {
            get {
                return this.items1Field;
            }
            set {
                this.items1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Items1ElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public Items1ChoiceType[] Items1ElementName {
            get {
                return this.items1ElementNameField;
            }
            set {
                this.items1ElementNameField = value;
            }
        }
        
        private bool eEAngabeHeizungField;
        
        [System.Xml.Serialization.XmlElementAttribute("EE-Angabe-Heizung")]
        public bool EEAngabeHeizung {
            get {
                return this.eEAngabeHeizungField;
            }
            set {
                this.eEAngabeHeizungField = value;
            }
        }
        
        private bool eEAngabeWarmwasserField;
        
        [System.Xml.Serialization.XmlElementAttribute("EE-Angabe-Warmwasser")]
        public bool EEAngabeWarmwasser {
            get {
                return this.eEAngabeWarmwasserField;
            }
            set {
                this.eEAngabeWarmwasserField = value;
            }
        }
        
        private bool nutzungbeiBestandsanlagenField;
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-bei-Bestandsanlagen")]
        public bool NutzungbeiBestandsanlagen {
            get {
                return this.nutzungbeiBestandsanlagenField;
            }
            set {
                this.nutzungbeiBestandsanlagenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Fensterlueftung")]
        public bool LueftungsartFensterlueftung {
            get {
                return this.lueftungsartFensterlueftungField;
            }
            set {
                this.lueftungsartFensterlueftungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Schachtlueftung")]
        public bool LueftungsartSchachtlueftung {
            get {
                return this.lueftungsartSchachtlueftungField;
            }
            set {
                this.lueftungsartSchachtlueftungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Anlage-o-WRG")]
        public bool LueftungsartAnlageoWRG {
            get {
                return this.lueftungsartAnlageoWRGField;
            }
            set {
                this.lueftungsartAnlageoWRGField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Lueftungsart-Anlage-m-WRG")]
        public bool LueftungsartAnlagemWRG {
            get {
                return this.lueftungsartAnlagemWRGField;
            }
            set {
                this.lueftungsartAnlagemWRGField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlungsart-passive-Kuehlung")]
        public bool KuehlungsartpassiveKuehlung {
            get {
                return this.kuehlungsartpassiveKuehlungField;
            }
            set {
                this.kuehlungsartpassiveKuehlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlungsart-Strom")]
        public bool KuehlungsartStrom {
            get {
                return this.kuehlungsartStromField;
            }
            set {
                this.kuehlungsartStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlungsart-Waerme")]
        public bool KuehlungsartWaerme {
            get {
                return this.kuehlungsartWaermeField;
            }
            set {
                this.kuehlungsartWaermeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlungsart-gelieferte-Kaelte")]
        public bool KuehlungsartgelieferteKaelte {
            get {
                return this.kuehlungsartgelieferteKaelteField;
            }
            set {
                this.kuehlungsartgelieferteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anlage-groesser-12kW-mitGA", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Anlage-groesser-12kW-ohneGA", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Anlage-groesser-70kW", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-Klimanlagen", typeof(int))]
        [System.Xml.Serialization.XmlElementAttribute("Faelligkeitsdatum-Inspektion", typeof(System.DateTime), DataType="date")]
        [System.Xml.Serialization.XmlElementAttribute("Keine-inspektionspflichtige-Anlage", typeof(bool))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")]
        public object[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ItemsElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemsChoiceType[] ItemsElementName {
            get {
                return this.itemsElementNameField;
            }
            set {
                this.itemsElementNameField = value;
            }
        }
        
        public decimal Treibhausgasemissionen {
            get {
                return this.treibhausgasemissionenField;
            }
            set {
                this.treibhausgasemissionenField = value;
            }
        }
        
        public Anlassenum Ausstellungsanlass {
            get {
                return this.ausstellungsanlassField;
            }
            set {
                this.ausstellungsanlassField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Datenerhebung-Aussteller")]
        public bool DatenerhebungAussteller {
            get {
                return this.datenerhebungAusstellerField;
            }
            set {
                this.datenerhebungAusstellerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Datenerhebung-Eigentuemer")]
        public bool DatenerhebungEigentuemer {
            get {
                return this.datenerhebungEigentuemerField;
            }
            set {
                this.datenerhebungEigentuemerField = value;
            }
        }
        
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
        
        [System.Xml.Serialization.XmlElementAttribute("Empfehlungen-moeglich")]
        public bool Empfehlungenmoeglich {
            get {
                return this.empfehlungenmoeglichField;
            }
            set {
                this.empfehlungenmoeglichField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Keine-Modernisierung-Erweiterung-Vorhaben", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Modernisierung-Erweiterung-anzeigepflichtiges-Vorhaben", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("Modernisierung-Erweiterung-genehmigungspflichtiges-Vorhaben", typeof(bool))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("Item1ElementName")]
        public bool Item1 {
            get {
                return this.item1Field;
            }
            set {
                this.item1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public Item1ChoiceType Item1ElementName {
            get {
                return this.item1ElementNameField;
            }
            set {
                this.item1ElementNameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Modernisierungsempfehlungen")]
        public Modernisierungszeile[] Modernisierungsempfehlungen {
            get {
                return this.modernisierungsempfehlungenField;
            }
            set {
                this.modernisierungsempfehlungenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Softwarehersteller-Programm-Version")]
        public string SoftwareherstellerProgrammVersion {
            get {
                return this.softwareherstellerProgrammVersionField;
            }
            set {
                this.softwareherstellerProgrammVersionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute()]
        public Gesetzesgrundlageenum Gesetzesgrundlage {
            get {
                return this.gesetzesgrundlageField;
            }
            set {
                this.gesetzesgrundlageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="date")]
        public System.DateTime Rechtsstand {
            get {
                return this.rechtsstandField;
            }
            set {
                this.rechtsstandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute("Rechtsstand-Grund")]
        public RechtsstandGrundenum RechtsstandGrund {
            get {
                return this.rechtsstandGrundField;
            }
            set {
                this.rechtsstandGrundField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Trinkwarmwassererzeuger-Typ-18599-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum TrinkwarmwassererzeugerTyp18599enum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Umstell-/Wechselbrandkessel")]
        StandardHeizkesselalsUmstellWechselbrandkessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Feststoffkessel (fossiler und biogener Brennstoff)")]
        StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gas-Spezial-Heizkessel")]
        StandardHeizkesselalsGasSpezialHeizkessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel (fossiler und biogener Brennstoff)")]
        StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel mit Brennertausch")]
        StandardHeizkesselalsGeblaesekesselmitBrennertausch,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Pelletkessel")]
        StandardHeizkesselalsPelletkessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Hackschnitzelkessel")]
        StandardHeizkesselalsHackschnitzelkessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gas-Spezial-Heizkessel")]
        NiedertemperaturHeizkesselalsGasSpezialHeizkessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Umlaufwasserheizer")]
        NiedertemperaturHeizkesselalsUmlaufwasserheizer,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Kombikessel KSp")]
        NiedertemperaturHeizkesselalsKombikesselKSp,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Kombikessel DL")]
        NiedertemperaturHeizkesselalsKombikesselDL,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel")]
        NiedertemperaturHeizkesselalsGeblaesekessel,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel mit Brennertausch")]
        NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Pellet)")]
        BrennwertkesselPellet,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Öl/Gas)")]
        BrennwertkesselOelGas,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Öl, Gas), verbessert")]
        BrennwertkesselOelGasverbessert,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gas-Durchlauferhitzer")]
        GasDurchlauferhitzer,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fern-/Nahwärme")]
        FernNahwaerme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung, motorische Systeme")]
        DezentraleKraftWaermeKopplungmotorischeSysteme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung, Systeme mit Brennstoffzellen")]
        DezentraleKraftWaermeKopplungSystememitBrennstoffzellen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Einzelfeuerstätten, hydraulisch eingebunden")]
        DezentraleEinzelfeuerstaettenhydraulischeingebunden,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Kellerluft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneKellerluftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Luft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneLuftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftTrinkwasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Zuluft-Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftZuluftTrinkwasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Kellerluft/Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneKellerluftTrinkwasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Wasser/Wasser-Wärmepumpe")]
        ElektrischangetriebeneWasserWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Sole/Wasser-Wärmepumpe")]
        ElektrischangetriebeneSoleWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasmotorisch angetriebene Luft/Wasser-Wärmepumpe")]
        GasmotorischangetriebeneLuftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sorptions-Gaswärmepumpe")]
        SorptionsGaswaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Direkt beheizter Trinkwarmwasserspeicher (Gas)")]
        DirektbeheizterTrinkwarmwasserspeicherGas,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektro-Durchlauferhitzer")]
        ElektroDurchlauferhitzer,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch beheizter Trinkwarmwasserspeicher")]
        ElektrischbeheizterTrinkwarmwasserspeicher,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solaranlagen zur Trinkwassererwärmung")]
        SolaranlagenzurTrinkwassererwaermung,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Warmwasserwertermittlung-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Warmwasserwertermittlungenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("direkter Messwert Wärmemenge")]
        direkterMesswertWaermemenge,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale für dezentrale Warmwasserbereitung (Wohngebäude)")]
        PauschalefuerdezentraleWarmwasserbereitungWohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach Heizkostenverordnung (Wohngebäude)")]
        RechenwertnachHeizkostenverordnungWohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach GEG / DIN V 18599 (Nichtwohngebäude)")]
        RechenwertnachGEGDINV18599Nichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach Heizkostenverordnung (Nichtwohngebäude)")]
        RechenwertnachHeizkostenverordnungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale 5 % Warmwasserbereitung (Nichtwohngebäude)")]
        Pauschale5WarmwasserbereitungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale 50 % Warmwasserbereitung (Nichtwohngebäude)")]
        Pauschale50WarmwasserbereitungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("monatsweise Erfassung Wärmeverbrauch Sommer (Nichtwohngebäude)")]
        monatsweiseErfassungWaermeverbrauchSommerNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige Ermittlung des Verbrauchsanteils der Warmwasserbereitung")]
        sonstigeErmittlungdesVerbrauchsanteilsderWarmwasserbereitung,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Warmwasserbereitung enthalten")]
        keineWarmwasserbereitungenthalten,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Wohngebaeude-Anbaugrad-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum WohngebaeudeAnbaugradenum
    {

        /// <remarks/>
        freistehend,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("einseitig angebaut")]
        einseitigangebaut,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("zweiseitig angebaut")]
        zweiseitigangebaut,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", TypeName="Sonnenschutz-enum")]
    public enum Sonnenschutzenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("keine Bewertung des Sonnenschutzes (Zone: Wohnen)")]
        keineBewertungdesSonnenschutzesZoneWohnen,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kein Sonnen- und/oder Blendschutz")]
        KeinSonnenundoderBlendschutz,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz")]
        NurBlendschutz,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sonnen- und/oder Blendschutz, automatisch betrieben")]
        SonnenundoderBlendschutzautomatischbetrieben,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, lichtlenkend")]
        NurBlendschutzlichtlenkend,
    }
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class WohngebaeudeDaten {
        private Gebaeudetypenum gebaeudetypField;
        private int anzahlWohneinheitenField;
        private int gebaeudenutzflaecheField;
        
        private object itemField;
        
        public Gebaeudetypenum Gebaeudetyp {
            get {
                return this.gebaeudetypField;
            }
            set {
                this.gebaeudetypField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-Wohneinheiten")]
        public int AnzahlWohneinheiten {
            get {
                return this.anzahlWohneinheitenField;
            }
            set {
                this.anzahlWohneinheitenField = value;
            }
        }
        
        public int Gebaeudenutzflaeche {
            get {
                return this.gebaeudenutzflaecheField;
            }
            set {
                this.gebaeudenutzflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bedarfswerte-18599", typeof(WohngebaeudeBedarfsDaten18599))]
        [System.Xml.Serialization.XmlElementAttribute("Bedarfswerte-4108-4701", typeof(WohngebaeudeBedarfsDaten41084701))]
        [System.Xml.Serialization.XmlElementAttribute("Bedarfswerte-easy", typeof(WohngebaeudeBedarfsDateneasy))]
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchswerte", typeof(WohngebaeudeVerbrauchsDaten))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-4108-4701", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WohngebaeudeBedarfsDaten41084701 {
        
        private WohngebaeudeAnbaugradenum wohngebaeudeAnbaugradField;
        
        private int bruttovolumenField;
        
        private decimal durchschnittlicheGeschosshoeheField;
        
        private BauteilOpakDaten[] bauteilOpakField;
        
        private BauteilTransparentDaten[] bauteilTransparentField;
        
        private BauteilDachDaten[] bauteilDachField;
        
        private decimal waermebrueckenzuschlagField;
        
        private int transmissionswaermeverlustField;
        
        private Luftdichtheit4701enum luftdichtheitField;
        
        private int lueftungswaermeverlustField;
        
        private int solareWaermegewinneField;
        
        private int interneWaermegewinneField;
        
        private HeizungsanlageDaten[] heizungsanlageField;
        
        private int pufferspeicherNenninhaltField;
        
        private Heizkreisauslegungstemperaturenum heizkreisauslegungstemperaturField;
        
        private bool heizungsanlageinnerhalbHuelleField;
        
        private TrinkwarmwasseranlageDaten[] trinkwarmwasseranlageField;
        
        private int trinkwarmwasserspeicherNenninhaltField;
        
        private bool trinkwarmwasserverteilungZirkulationField;
        
        private bool vereinfachteDatenaufnahmeField;
        
        private decimal spezifischerTransmissionswaermeverlustIstField;
        
        private decimal spezifischerTransmissionswaermeverlustHoechstwertField;
        
        private bool spezifischerTransmissionswaermeverlustHoechstwertFieldSpecified;
        
        private int angerechneterlokalererneuerbarerStromField;
        
        private bool angerechneterlokalererneuerbarerStromFieldSpecified;
        
        private bool innovationsklauselField;
        
        private bool quartiersregelungField;
        
        private decimal primaerenergiebedarfHoechstwertBestandField;
        
        private decimal[] itemsField;
        
        private ItemsChoiceType2[] itemsElementNameField;
        
        private EndenergieEnergietraegerDaten[] energietraegerListeField;
        
        private decimal endenergiebedarfWaermeANField;
        
        private decimal endenergiebedarfHilfsenergieANField;
        
        private decimal endenergiebedarfGesamtField;
        
        private decimal primaerenergiebedarfField;
        
        private Energieeffizienzklasseenum energieeffizienzklasseField;
        
        private ArtderNutzungerneuerbarenEnergieenum artderNutzungerneuerbarenEnergie1Field;
        
        private bool artderNutzungerneuerbarenEnergie1FieldSpecified;
        
        private int deckungsanteil1Field;
        
        private bool deckungsanteil1FieldSpecified;
        
        private int anteilderPflichterfuellung1Field;
        
        private bool anteilderPflichterfuellung1FieldSpecified;
        
        private ArtderNutzungerneuerbarenEnergieenum artderNutzungerneuerbarenEnergie2Field;
        
        private bool artderNutzungerneuerbarenEnergie2FieldSpecified;
        
        private int deckungsanteil2Field;
        
        private bool deckungsanteil2FieldSpecified;
        
        private int anteilderPflichterfuellung2Field;
        
        private bool anteilderPflichterfuellung2FieldSpecified;
        
        private bool verschaerftnachGEG45eingehaltenField;
        
        private bool verschaerftnachGEG45eingehaltenFieldSpecified;
        
        private object[] items1Field;
        
        private Items1ChoiceType1[] items1ElementNameField;
        
        private decimal spezifischerTransmissionswaermeverlustverschaerftField;
        
        private bool spezifischerTransmissionswaermeverlustverschaerftFieldSpecified;
        
        private bool sommerlicherWaermeschutzField;
        
        private bool sommerlicherWaermeschutzFieldSpecified;
        
        private decimal treibhausgasemissionenZusaetzlicheVerbrauchsdatenField;
        
        private bool treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified;
        
        private WohngebaeudeVerbrauchsDaten zusaetzlicheVerbrauchsdatenField;

        [System.Xml.Serialization.XmlElementAttribute("Wohngebaeude-Anbaugrad")]
        public WohngebaeudeAnbaugradenum WohngebaeudeAnbaugrad {
            get {
                return this.wohngebaeudeAnbaugradField;
            }
            set {
                this.wohngebaeudeAnbaugradField = value;
            }
        }
        
        public int Bruttovolumen {
            get {
                return this.bruttovolumenField;
            }
            set {
                this.bruttovolumenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("durchschnittliche-Geschosshoehe")]
        public decimal durchschnittlicheGeschosshoehe {
            get {
                return this.durchschnittlicheGeschosshoeheField;
            }
            set {
                this.durchschnittlicheGeschosshoeheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Opak")]
        public BauteilOpakDaten[] BauteilOpak {
            get {
                return this.bauteilOpakField;
            }
            set {
                this.bauteilOpakField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Transparent")]
        public BauteilTransparentDaten[] BauteilTransparent {
            get {
                return this.bauteilTransparentField;
            }
            set {
                this.bauteilTransparentField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Dach")]
        public BauteilDachDaten[] BauteilDach {
            get {
                return this.bauteilDachField;
            }
            set {
                this.bauteilDachField = value;
            }
        }
        
        public decimal Waermebrueckenzuschlag {
            get {
                return this.waermebrueckenzuschlagField;
            }
            set {
                this.waermebrueckenzuschlagField = value;
            }
        }
        
        public int Transmissionswaermeverlust {
            get {
                return this.transmissionswaermeverlustField;
            }
            set {
                this.transmissionswaermeverlustField = value;
            }
        }
        
        public Luftdichtheit4701enum Luftdichtheit {
            get {
                return this.luftdichtheitField;
            }
            set {
                this.luftdichtheitField = value;
            }
        }
        
        public int Lueftungswaermeverlust {
            get {
                return this.lueftungswaermeverlustField;
            }
            set {
                this.lueftungswaermeverlustField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Solare-Waermegewinne")]
        public int SolareWaermegewinne {
            get {
                return this.solareWaermegewinneField;
            }
            set {
                this.solareWaermegewinneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Interne-Waermegewinne")]
        public int InterneWaermegewinne {
            get {
                return this.interneWaermegewinneField;
            }
            set {
                this.interneWaermegewinneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Heizungsanlage")]
        public HeizungsanlageDaten[] Heizungsanlage {
            get {
                return this.heizungsanlageField;
            }
            set {
                this.heizungsanlageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Pufferspeicher-Nenninhalt")]
        public int PufferspeicherNenninhalt {
            get {
                return this.pufferspeicherNenninhaltField;
            }
            set {
                this.pufferspeicherNenninhaltField = value;
            }
        }
        
        public Heizkreisauslegungstemperaturenum Heizkreisauslegungstemperatur {
            get {
                return this.heizkreisauslegungstemperaturField;
            }
            set {
                this.heizkreisauslegungstemperaturField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Heizungsanlage-innerhalb-Huelle")]
        public bool HeizungsanlageinnerhalbHuelle {
            get {
                return this.heizungsanlageinnerhalbHuelleField;
            }
            set {
                this.heizungsanlageinnerhalbHuelleField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasseranlage")]
        public TrinkwarmwasseranlageDaten[] Trinkwarmwasseranlage {
            get {
                return this.trinkwarmwasseranlageField;
            }
            set {
                this.trinkwarmwasseranlageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserspeicher-Nenninhalt")]
        public int TrinkwarmwasserspeicherNenninhalt {
            get {
                return this.trinkwarmwasserspeicherNenninhaltField;
            }
            set {
                this.trinkwarmwasserspeicherNenninhaltField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserverteilung-Zirkulation")]
        public bool TrinkwarmwasserverteilungZirkulation {
            get {
                return this.trinkwarmwasserverteilungZirkulationField;
            }
            set {
                this.trinkwarmwasserverteilungZirkulationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Vereinfachte-Datenaufnahme")]
        public bool VereinfachteDatenaufnahme {
            get {
                return this.vereinfachteDatenaufnahmeField;
            }
            set {
                this.vereinfachteDatenaufnahmeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermeverlust-Ist")]
        public decimal spezifischerTransmissionswaermeverlustIst {
            get {
                return this.spezifischerTransmissionswaermeverlustIstField;
            }
            set {
                this.spezifischerTransmissionswaermeverlustIstField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermeverlust-Hoechstwert")]
        public decimal spezifischerTransmissionswaermeverlustHoechstwert {
            get {
                return this.spezifischerTransmissionswaermeverlustHoechstwertField;
            }
            set {
                this.spezifischerTransmissionswaermeverlustHoechstwertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermeverlustHoechstwertSpecified {
            get {
                return this.spezifischerTransmissionswaermeverlustHoechstwertFieldSpecified;
            }
            set {
                this.spezifischerTransmissionswaermeverlustHoechstwertFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("angerechneter-lokaler-erneuerbarer-Strom")]
        public int angerechneterlokalererneuerbarerStrom {
            get {
                return this.angerechneterlokalererneuerbarerStromField;
            }
            set {
                this.angerechneterlokalererneuerbarerStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool angerechneterlokalererneuerbarerStromSpecified {
            get {
                return this.angerechneterlokalererneuerbarerStromFieldSpecified;
            }
            set {
                this.angerechneterlokalererneuerbarerStromFieldSpecified = value;
            }
        }
        
        public bool Innovationsklausel {
            get {
                return this.innovationsklauselField;
            }
            set {
                this.innovationsklauselField = value;
            }
        }
        
        public bool Quartiersregelung {
            get {
                return this.quartiersregelungField;
            }
            set {
                this.quartiersregelungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Bestand")]
        public decimal PrimaerenergiebedarfHoechstwertBestand {
            get {
                return this.primaerenergiebedarfHoechstwertBestandField;
            }
            set {
                this.primaerenergiebedarfHoechstwertBestandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hoechstwert-Bestand", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hoechstwert-Neubau", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Neubau", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("Treibhausgasemissionen-Hoechstwert-Bestand", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("Treibhausgasemissionen-Hoechstwert-Neubau", typeof(decimal))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")]
        public decimal[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ItemsElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemsChoiceType2[] ItemsElementName {
            get {
                return this.itemsElementNameField;
            }
            set {
                this.itemsElementNameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Liste")]
        public EndenergieEnergietraegerDaten[] EnergietraegerListe {
            get {
                return this.energietraegerListeField;
            }
            set {
                this.energietraegerListeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Waerme-AN")]
        public decimal EndenergiebedarfWaermeAN {
            get {
                return this.endenergiebedarfWaermeANField;
            }
            set {
                this.endenergiebedarfWaermeANField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie-AN")]
        public decimal EndenergiebedarfHilfsenergieAN {
            get {
                return this.endenergiebedarfHilfsenergieANField;
            }
            set {
                this.endenergiebedarfHilfsenergieANField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Gesamt")]
        public decimal EndenergiebedarfGesamt {
            get {
                return this.endenergiebedarfGesamtField;
            }
            set {
                this.endenergiebedarfGesamtField = value;
            }
        }
        
        public decimal Primaerenergiebedarf {
            get {
                return this.primaerenergiebedarfField;
            }
            set {
                this.primaerenergiebedarfField = value;
            }
        }
        
        public Energieeffizienzklasseenum Energieeffizienzklasse {
            get {
                return this.energieeffizienzklasseField;
            }
            set {
                this.energieeffizienzklasseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-1")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie1 {
            get {
                return this.artderNutzungerneuerbarenEnergie1Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie1Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie1FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-1")]
        public int Deckungsanteil1 {
            get {
                return this.deckungsanteil1Field;
            }
            set {
                this.deckungsanteil1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil1Specified {
            get {
                return this.deckungsanteil1FieldSpecified;
            }
            set {
                this.deckungsanteil1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-1")]
        public int AnteilderPflichterfuellung1 {
            get {
                return this.anteilderPflichterfuellung1Field;
            }
            set {
                this.anteilderPflichterfuellung1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung1Specified {
            get {
                return this.anteilderPflichterfuellung1FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-2")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie2 {
            get {
                return this.artderNutzungerneuerbarenEnergie2Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie2Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie2FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-2")]
        public int Deckungsanteil2 {
            get {
                return this.deckungsanteil2Field;
            }
            set {
                this.deckungsanteil2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil2Specified {
            get {
                return this.deckungsanteil2FieldSpecified;
            }
            set {
                this.deckungsanteil2FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-2")]
        public int AnteilderPflichterfuellung2 {
            get {
                return this.anteilderPflichterfuellung2Field;
            }
            set {
                this.anteilderPflichterfuellung2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung2Specified {
            get {
                return this.anteilderPflichterfuellung2FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung2FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-GEG-45-eingehalten")]
        public bool verschaerftnachGEG45eingehalten {
            get {
                return this.verschaerftnachGEG45eingehaltenField;
            }
            set {
                this.verschaerftnachGEG45eingehaltenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachGEG45eingehaltenSpecified {
            get {
                return this.verschaerftnachGEG45eingehaltenFieldSpecified;
            }
            set {
                this.verschaerftnachGEG45eingehaltenFieldSpecified = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Anforderung-nach-GEG-16-unterschritten", typeof(int))]
        [System.Xml.Serialization.XmlElementAttribute("nicht-verschaerft-nach-GEG-34", typeof(bool))]
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-GEG-34", typeof(int))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("Items1ElementName")]
        public object[] Items1 {
            get {
                return this.items1Field;
            }
            set {
                this.items1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Items1ElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public Items1ChoiceType1[] Items1ElementName {
            get {
                return this.items1ElementNameField;
            }
            set {
                this.items1ElementNameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermeverlust-verschaerft")]
        public decimal spezifischerTransmissionswaermeverlustverschaerft {
            get {
                return this.spezifischerTransmissionswaermeverlustverschaerftField;
            }
            set {
                this.spezifischerTransmissionswaermeverlustverschaerftField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermeverlustverschaerftSpecified {
            get {
                return this.spezifischerTransmissionswaermeverlustverschaerftFieldSpecified;
            }
            set {
                this.spezifischerTransmissionswaermeverlustverschaerftFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Sommerlicher-Waermeschutz")]
        public bool SommerlicherWaermeschutz {
            get {
                return this.sommerlicherWaermeschutzField;
            }
            set {
                this.sommerlicherWaermeschutzField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool SommerlicherWaermeschutzSpecified {
            get {
                return this.sommerlicherWaermeschutzFieldSpecified;
            }
            set {
                this.sommerlicherWaermeschutzFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Treibhausgasemissionen-Zusaetzliche-Verbrauchsdaten")]
        public decimal TreibhausgasemissionenZusaetzlicheVerbrauchsdaten {
            get {
                return this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool TreibhausgasemissionenZusaetzlicheVerbrauchsdatenSpecified {
            get {
                return this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified;
            }
            set {
                this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zusaetzliche-Verbrauchsdaten")]
        public WohngebaeudeVerbrauchsDaten ZusaetzlicheVerbrauchsdaten {
            get {
                return this.zusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.zusaetzlicheVerbrauchsdatenField = value;
            }
        }
    }
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-easy", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class WohngebaeudeBedarfsDateneasy {
        private WohngebaeudeAnbaugradenum wohngebaeudeAnbaugradField;
        private int anzahlGeschosseField;
        private int geschossBruttogeschossflaechenumfangField;
        private int geschossBruttogeschossflaecheField;
        private int dachBruttogeschossflaechenumfangField;
        private int dachBruttogeschossflaecheField;
        private int aufsummierteBruttogeschossflaecheField;
        private decimal mittlereGeschosshoeheField;
        private bool kompaktheitField;
        private bool deckungsgleichheitField;
        private int fensterflaechenanteilNordostNordNordwestField;
        private int fensterflaechenanteilGesamtField;
        private decimal dachtransparenteBauteileFensterflaechenanteilField;
        private decimal spezielleFenstertuerenFlaechenanteilField;
        private decimal aussentuerenFlaechenanteilField;
        private bool keineAnlagezurKuehlungField;
        private bool anforderungWaermebrueckenerfuelltField;
        private bool gebaeudedichtheitField;
        private HeizwaermeerzeugerTypeasyenum heizWarmwassersystemField;
        private bool lueftungsanlagenanforderungenField;
        private WaermeschutzVarianteenum waermeschutzVarianteField;
        private decimal endenergiebedarfField;
        private Energieeffizienzklasseenum energieeffizienzklasseField;
        private decimal primaerenergiebedarfIstWertField;
        private decimal primaerenergiebedarfAnforderungswertField;
        private decimal energetischeQualitaetIstWertField;
        private decimal energetischeQualitaetAnforderungsWertField;
        private bool sommerlicherWaermeschutzField;
        private decimal abminderungSonnenschutzField;
        private ArtderNutzungerneuerbarenEnergieenum artderNutzungerneuerbarenEnergie1Field;
        
        private bool artderNutzungerneuerbarenEnergie1FieldSpecified;
        
        private int deckungsanteil1Field;
        
        private bool deckungsanteil1FieldSpecified;
        
        private int anteilderPflichterfuellung1Field;
        
        private bool anteilderPflichterfuellung1FieldSpecified;
        
        private ArtderNutzungerneuerbarenEnergieenum artderNutzungerneuerbarenEnergie2Field;
        
        private bool artderNutzungerneuerbarenEnergie2FieldSpecified;
        
        private int deckungsanteil2Field;
        
        private bool deckungsanteil2FieldSpecified;
        
        private int anteilderPflichterfuellung2Field;
        
        private bool anteilderPflichterfuellung2FieldSpecified;
        
        [System.Xml.Serialization.XmlElementAttribute("Wohngebaeude-Anbaugrad")]
        public WohngebaeudeAnbaugradenum WohngebaeudeAnbaugrad {
            get {
                return this.wohngebaeudeAnbaugradField;
            }
            set {
                this.wohngebaeudeAnbaugradField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-Geschosse")]
        public int AnzahlGeschosse {
            get {
                return this.anzahlGeschosseField;
            }
            set {
                this.anzahlGeschosseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Geschoss-Bruttogeschossflaechenumfang")]
        public int GeschossBruttogeschossflaechenumfang {
            get {
                return this.geschossBruttogeschossflaechenumfangField;
            }
            set {
                this.geschossBruttogeschossflaechenumfangField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Geschoss-Bruttogeschossflaeche")]
        public int GeschossBruttogeschossflaeche {
            get {
                return this.geschossBruttogeschossflaecheField;
            }
            set {
                this.geschossBruttogeschossflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Dach-Bruttogeschossflaechenumfang")]
        public int DachBruttogeschossflaechenumfang {
            get {
                return this.dachBruttogeschossflaechenumfangField;
            }
            set {
                this.dachBruttogeschossflaechenumfangField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Dach-Bruttogeschossflaeche")]
        public int DachBruttogeschossflaeche {
            get {
                return this.dachBruttogeschossflaecheField;
            }
            set {
                this.dachBruttogeschossflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Aufsummierte-Bruttogeschossflaeche")]
        public int AufsummierteBruttogeschossflaeche {
            get {
                return this.aufsummierteBruttogeschossflaecheField;
            }
            set {
                this.aufsummierteBruttogeschossflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Mittlere-Geschosshoehe")]
        public decimal MittlereGeschosshoehe {
            get {
                return this.mittlereGeschosshoeheField;
            }
            set {
                this.mittlereGeschosshoeheField = value;
            }
        }
        
        public bool Kompaktheit {
            get {
                return this.kompaktheitField;
            }
            set {
                this.kompaktheitField = value;
            }
        }
        
        public bool Deckungsgleichheit {
            get {
                return this.deckungsgleichheitField;
            }
            set {
                this.deckungsgleichheitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Fensterflaechenanteil-Nordost-Nord-Nordwest")]
        public int FensterflaechenanteilNordostNordNordwest {
            get {
                return this.fensterflaechenanteilNordostNordNordwestField;
            }
            set {
                this.fensterflaechenanteilNordostNordNordwestField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Fensterflaechenanteil-Gesamt")]
        public int FensterflaechenanteilGesamt {
            get {
                return this.fensterflaechenanteilGesamtField;
            }
            set {
                this.fensterflaechenanteilGesamtField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Dach-transparente-Bauteile-Fensterflaechenanteil")]
        public decimal DachtransparenteBauteileFensterflaechenanteil {
            get {
                return this.dachtransparenteBauteileFensterflaechenanteilField;
            }
            set {
                this.dachtransparenteBauteileFensterflaechenanteilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Spezielle-Fenstertueren-Flaechenanteil")]
        public decimal SpezielleFenstertuerenFlaechenanteil {
            get {
                return this.spezielleFenstertuerenFlaechenanteilField;
            }
            set {
                this.spezielleFenstertuerenFlaechenanteilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Außentueren-Flaechenanteil")]
        public decimal AussentuerenFlaechenanteil {
            get {
                return this.aussentuerenFlaechenanteilField;
            }
            set {
                this.aussentuerenFlaechenanteilField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Keine-Anlage-zur-Kuehlung")]
        public bool KeineAnlagezurKuehlung {
            get {
                return this.keineAnlagezurKuehlungField;
            }
            set {
                this.keineAnlagezurKuehlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anforderung-Waermebruecken-erfuellt")]
        public bool AnforderungWaermebrueckenerfuellt {
            get {
                return this.anforderungWaermebrueckenerfuelltField;
            }
            set {
                this.anforderungWaermebrueckenerfuelltField = value;
            }
        }
        
        public bool Gebaeudedichtheit {
            get {
                return this.gebaeudedichtheitField;
            }
            set {
                this.gebaeudedichtheitField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Heiz-Warmwassersystem")]
        public HeizwaermeerzeugerTypeasyenum HeizWarmwassersystem {
            get {
                return this.heizWarmwassersystemField;
            }
            set {
                this.heizWarmwassersystemField = value;
            }
        }
        
        public bool Lueftungsanlagenanforderungen {
            get {
                return this.lueftungsanlagenanforderungenField;
            }
            set {
                this.lueftungsanlagenanforderungenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Waermeschutz-Variante")]
        public WaermeschutzVarianteenum WaermeschutzVariante {
            get {
                return this.waermeschutzVarianteField;
            }
            set {
                this.waermeschutzVarianteField = value;
            }
        }
        
        public decimal Endenergiebedarf {
            get {
                return this.endenergiebedarfField;
            }
            set {
                this.endenergiebedarfField = value;
            }
        }
        
        public Energieeffizienzklasseenum Energieeffizienzklasse {
            get {
                return this.energieeffizienzklasseField;
            }
            set {
                this.energieeffizienzklasseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Ist-Wert")]
        public decimal PrimaerenergiebedarfIstWert {
            get {
                return this.primaerenergiebedarfIstWertField;
            }
            set {
                this.primaerenergiebedarfIstWertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Anforderungswert")]
        public decimal PrimaerenergiebedarfAnforderungswert {
            get {
                return this.primaerenergiebedarfAnforderungswertField;
            }
            set {
                this.primaerenergiebedarfAnforderungswertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energetische-Qualitaet-Ist-Wert")]
        public decimal EnergetischeQualitaetIstWert {
            get {
                return this.energetischeQualitaetIstWertField;
            }
            set {
                this.energetischeQualitaetIstWertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energetische-Qualitaet-Anforderungs-Wert")]
        public decimal EnergetischeQualitaetAnforderungsWert {
            get {
                return this.energetischeQualitaetAnforderungsWertField;
            }
            set {
                this.energetischeQualitaetAnforderungsWertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Sommerlicher-Waermeschutz")]
        public bool SommerlicherWaermeschutz {
            get {
                return this.sommerlicherWaermeschutzField;
            }
            set {
                this.sommerlicherWaermeschutzField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Abminderung-Sonnenschutz")]
        public decimal AbminderungSonnenschutz {
            get {
                return this.abminderungSonnenschutzField;
            }
            set {
                this.abminderungSonnenschutzField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-1")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie1 {
            get {
                return this.artderNutzungerneuerbarenEnergie1Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie1Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie1FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-1")]
        public int Deckungsanteil1 {
            get {
                return this.deckungsanteil1Field;
            }
            set {
                this.deckungsanteil1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil1Specified {
            get {
                return this.deckungsanteil1FieldSpecified;
            }
            set {
                this.deckungsanteil1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-1")]
        public int AnteilderPflichterfuellung1 {
            get {
                return this.anteilderPflichterfuellung1Field;
            }
            set {
                this.anteilderPflichterfuellung1Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung1Specified {
            get {
                return this.anteilderPflichterfuellung1FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung1FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-2")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie2 {
            get {
                return this.artderNutzungerneuerbarenEnergie2Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie2Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie2FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-2")]
        public int Deckungsanteil2 {
            get {
                return this.deckungsanteil2Field;
            }
            set {
                this.deckungsanteil2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil2Specified {
            get {
                return this.deckungsanteil2FieldSpecified;
            }
            set {
                this.deckungsanteil2FieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-2")]
        public int AnteilderPflichterfuellung2 {
            get {
                return this.anteilderPflichterfuellung2Field;
            }
            set {
                this.anteilderPflichterfuellung2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung2Specified {
            get {
                return this.anteilderPflichterfuellung2FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung2FieldSpecified = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", TypeName="Luftdichtheit-4701-enum")]
    public enum Luftdichtheit4701enum {
        
        undicht,
        
        normal,
        
        [System.Xml.Serialization.XmlEnumAttribute("geprüft")]
        geprueft,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Waermeschutz-Variante-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum WaermeschutzVarianteenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante A")]
        WaermeschutzVarianteA,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante B")]
        WaermeschutzVarianteB,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante C")]
        WaermeschutzVarianteC,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante D")]
        WaermeschutzVarianteD,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType1 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-16-unterschritten")]
        AnforderungnachGEG16unterschritten,
        
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
}
