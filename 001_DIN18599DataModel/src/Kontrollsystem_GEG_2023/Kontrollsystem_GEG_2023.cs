namespace Kontrollsystem_GEG_2023 {
     
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-easy", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="anonyme-GEG-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
}
