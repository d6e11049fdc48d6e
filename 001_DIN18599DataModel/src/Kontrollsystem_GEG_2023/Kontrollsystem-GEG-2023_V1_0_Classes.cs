namespace Kontrollsystem_GEG_2023 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kuehlzuschlag-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class KuehlzuschlagDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int gebaeudenutzflaechegekuehltField;
        
        private decimal primaerenergiefaktorField;
        
        private int kuehlzuschlagkWhField;

        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudenutzflaeche-gekuehlt")]
        public int Gebaeudenutzflaechegekuehlt {
            get {
                return this.gebaeudenutzflaechegekuehltField;
            }
            set {
                this.gebaeudenutzflaechegekuehltField = value;
            }
        }
        
        public decimal Primaerenergiefaktor {
            get {
                return this.primaerenergiefaktorField;
            }
            set {
                this.primaerenergiefaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlzuschlag-kWh")]
        public int KuehlzuschlagkWh {
            get {
                return this.kuehlzuschlagkWhField;
            }
            set {
                this.kuehlzuschlagkWhField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-4108-4701", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
        
        private Items1ChoiceType[] items1ElementNameField;
        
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
        public Items1ChoiceType[] Items1ElementName {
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
}
