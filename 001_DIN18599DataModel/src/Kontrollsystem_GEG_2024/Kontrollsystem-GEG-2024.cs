namespace Kontrollsystem_GEG_2024 {

    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class NichtwohngebaeudeDaten {
        
        private NutzungGebaeudekategorieenum hauptnutzungGebaeudekategorieField;
        
        private string hauptnutzungGebaeudekategorieSonstigesBeschreibungField;
        
        private int nettogrundflaecheField;
        
        private object itemField;
        
        [System.Xml.Serialization.XmlElementAttribute("Hauptnutzung-Gebaeudekategorie")]
        public NutzungGebaeudekategorieenum HauptnutzungGebaeudekategorie {
            get {
                return this.hauptnutzungGebaeudekategorieField;
            }
            set {
                this.hauptnutzungGebaeudekategorieField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Hauptnutzung-Gebaeudekategorie-Sonstiges-Beschreibung")]
        public string HauptnutzungGebaeudekategorieSonstigesBeschreibung {
            get {
                return this.hauptnutzungGebaeudekategorieSonstigesBeschreibungField;
            }
            set {
                this.hauptnutzungGebaeudekategorieSonstigesBeschreibungField = value;
            }
        }
        
        public int Nettogrundflaeche {
            get {
                return this.nettogrundflaecheField;
            }
            set {
                this.nettogrundflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bedarfswerte-NWG", typeof(NichtwohngebaeudeBedarfsDaten))]
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchswerte-NWG", typeof(NichtwohngebaeudeVerbrauchsDaten))]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-18599", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WohngebaeudeBedarfsDaten18599 {
        
        private WohngebaeudeAnbaugradenum wohngebaeudeAnbaugradField;
        
        private int bruttovolumenField;
        
        private decimal durchschnittlicheGeschosshoeheField;
        
        private BauteilOpakDaten[] bauteilOpakField;
        
        private BauteilTransparentDaten[] bauteilTransparentField;
        
        private BauteilDachDaten[] bauteilDachField;
        
        private decimal waermebrueckenzuschlagField;
        
        private int transmissionswaermesenkenField;
        
        private Luftdichtheit18599enum luftdichtheitField;
        
        private int lueftungswaermesenkenField;
        
        private int waermequellendurchsolareEinstrahlungField;
        
        private int interneWaermequellenField;
        
        private HeizungsanlageDaten[] heizsystemField;
        
        private int pufferspeicherNenninhaltField;
        
        private Heizkreisauslegungstemperaturenum auslegungstemperaturField;
        
        private bool heizsysteminnerhalbHuelleField;
        
        private TrinkwarmwasseranlageDaten[] warmwasserbereitungssystemField;
        
        private int trinkwarmwasserspeicherNenninhaltField;
        
        private bool trinkwarmwasserverteilungZirkulationField;
        
        private bool vereinfachteDatenaufnahmeField;
        
        private decimal spezifischerTransmissionswaermetransferkoeffizientIstField;
        
        private decimal spezifischerTransmissionswaermetransferkoeffizientHoechstwertField;
        
        private bool spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified;
        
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
        
        private decimal primaerenergiebedarfANField;
        
        private Energieeffizienzklasseenum energieeffizienzklasseField;
        
        private bool anteilanWaermeenergiebedarfBerechnungField;
        
        private bool weitereEintraegeundErlaeuterungeninderAnlageField;
        
        private AngabenerneuerbareEnergien65EERegelDaten[] angabenerneuerbareEnergien65EERegelField;
        
        private AngabenerneuerbareEnergienDaten[] angabenerneuerbareEnergienkeine65EERegelField;
        
        private decimal spezifischerTransmissionswaermetransferkoeffizientverschaerftField;
        
        private bool spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified;
        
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
        
        public int Transmissionswaermesenken {
            get {
                return this.transmissionswaermesenkenField;
            }
            set {
                this.transmissionswaermesenkenField = value;
            }
        }
        
        public Luftdichtheit18599enum Luftdichtheit {
            get {
                return this.luftdichtheitField;
            }
            set {
                this.luftdichtheitField = value;
            }
        }
        
        public int Lueftungswaermesenken {
            get {
                return this.lueftungswaermesenkenField;
            }
            set {
                this.lueftungswaermesenkenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Waermequellen-durch-solare-Einstrahlung")]
        public int WaermequellendurchsolareEinstrahlung {
            get {
                return this.waermequellendurchsolareEinstrahlungField;
            }
            set {
                this.waermequellendurchsolareEinstrahlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Interne-Waermequellen")]
        public int InterneWaermequellen {
            get {
                return this.interneWaermequellenField;
            }
            set {
                this.interneWaermequellenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem")]
        public HeizungsanlageDaten[] Heizsystem {
            get {
                return this.heizsystemField;
            }
            set {
                this.heizsystemField = value;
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
        
        public Heizkreisauslegungstemperaturenum Auslegungstemperatur {
            get {
                return this.auslegungstemperaturField;
            }
            set {
                this.auslegungstemperaturField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem-innerhalb-Huelle")]
        public bool HeizsysteminnerhalbHuelle {
            get {
                return this.heizsysteminnerhalbHuelleField;
            }
            set {
                this.heizsysteminnerhalbHuelleField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Warmwasserbereitungssystem")]
        public TrinkwarmwasseranlageDaten[] Warmwasserbereitungssystem {
            get {
                return this.warmwasserbereitungssystemField;
            }
            set {
                this.warmwasserbereitungssystemField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-Ist")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientIst {
            get {
                return this.spezifischerTransmissionswaermetransferkoeffizientIstField;
            }
            set {
                this.spezifischerTransmissionswaermetransferkoeffizientIstField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-Hoechstwert")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientHoechstwert {
            get {
                return this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertField;
            }
            set {
                this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermetransferkoeffizientHoechstwertSpecified {
            get {
                return this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified;
            }
            set {
                this.spezifischerTransmissionswaermetransferkoeffizientHoechstwertFieldSpecified = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-AN")]
        public decimal PrimaerenergiebedarfAN {
            get {
                return this.primaerenergiebedarfANField;
            }
            set {
                this.primaerenergiebedarfANField = value;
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
        
        [System.Xml.Serialization.XmlElementAttribute("Anteil-an-Waermeenergiebedarf-Berechnung")]
        public bool AnteilanWaermeenergiebedarfBerechnung {
            get {
                return this.anteilanWaermeenergiebedarfBerechnungField;
            }
            set {
                this.anteilanWaermeenergiebedarfBerechnungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Weitere-Eintraege-und-Erlaeuterungen-in-der-Anlage")]
        public bool WeitereEintraegeundErlaeuterungeninderAnlage {
            get {
                return this.weitereEintraegeundErlaeuterungeninderAnlageField;
            }
            set {
                this.weitereEintraegeundErlaeuterungeninderAnlageField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Angaben-erneuerbare-Energien-65EE-Regel")]
        public AngabenerneuerbareEnergien65EERegelDaten[] AngabenerneuerbareEnergien65EERegel {
            get {
                return this.angabenerneuerbareEnergien65EERegelField;
            }
            set {
                this.angabenerneuerbareEnergien65EERegelField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Angaben-erneuerbare-Energien-keine-65EE-Regel")]
        public AngabenerneuerbareEnergienDaten[] AngabenerneuerbareEnergienkeine65EERegel {
            get {
                return this.angabenerneuerbareEnergienkeine65EERegelField;
            }
            set {
                this.angabenerneuerbareEnergienkeine65EERegelField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermetransferkoeffizient-verschaerft")]
        public decimal spezifischerTransmissionswaermetransferkoeffizientverschaerft {
            get {
                return this.spezifischerTransmissionswaermetransferkoeffizientverschaerftField;
            }
            set {
                this.spezifischerTransmissionswaermetransferkoeffizientverschaerftField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool spezifischerTransmissionswaermetransferkoeffizientverschaerftSpecified {
            get {
                return this.spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified;
            }
            set {
                this.spezifischerTransmissionswaermetransferkoeffizientverschaerftFieldSpecified = value;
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WohngebaeudeVerbrauchsDaten {
        
        private bool flaechenermittlungANausWohnflaecheField;
        
        private int wohnflaecheField;
        
        private bool wohnflaecheFieldSpecified;
        
        private bool kellerbeheiztField;
        
        private bool kellerbeheiztFieldSpecified;
        
        private EnergietraegerDaten[] energietraegerField;
        
        private LeerstandszuschlagHeizungDaten leerstandszuschlagHeizungField;
        
        private LeerstandszuschlagWarmwasserDaten leerstandszuschlagWarmwasserField;
        
        private WarmwasserzuschlagDaten warmwasserzuschlagField;
        
        private KuehlzuschlagDaten kuehlzuschlagField;
        
        private decimal mittlererEndenergieverbrauchField;
        
        private decimal mittlererPrimaerenergieverbrauchField;
        
        private Energieeffizienzklasseenum energieeffizienzklasseField;
        
        [System.Xml.Serialization.XmlElementAttribute("Flaechenermittlung-AN-aus-Wohnflaeche")]
        public bool FlaechenermittlungANausWohnflaeche {
            get {
                return this.flaechenermittlungANausWohnflaecheField;
            }
            set {
                this.flaechenermittlungANausWohnflaecheField = value;
            }
        }
        
        public int Wohnflaeche {
            get {
                return this.wohnflaecheField;
            }
            set {
                this.wohnflaecheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WohnflaecheSpecified {
            get {
                return this.wohnflaecheFieldSpecified;
            }
            set {
                this.wohnflaecheFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Keller-beheizt")]
        public bool Kellerbeheizt {
            get {
                return this.kellerbeheiztField;
            }
            set {
                this.kellerbeheiztField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool KellerbeheiztSpecified {
            get {
                return this.kellerbeheiztFieldSpecified;
            }
            set {
                this.kellerbeheiztFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger")]
        public EnergietraegerDaten[] Energietraeger {
            get {
                return this.energietraegerField;
            }
            set {
                this.energietraegerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Heizung")]
        public LeerstandszuschlagHeizungDaten LeerstandszuschlagHeizung {
            get {
                return this.leerstandszuschlagHeizungField;
            }
            set {
                this.leerstandszuschlagHeizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Warmwasser")]
        public LeerstandszuschlagWarmwasserDaten LeerstandszuschlagWarmwasser {
            get {
                return this.leerstandszuschlagWarmwasserField;
            }
            set {
                this.leerstandszuschlagWarmwasserField = value;
            }
        }
        
        public WarmwasserzuschlagDaten Warmwasserzuschlag {
            get {
                return this.warmwasserzuschlagField;
            }
            set {
                this.warmwasserzuschlagField = value;
            }
        }
        
        public KuehlzuschlagDaten Kuehlzuschlag {
            get {
                return this.kuehlzuschlagField;
            }
            set {
                this.kuehlzuschlagField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Mittlerer-Endenergieverbrauch")]
        public decimal MittlererEndenergieverbrauch {
            get {
                return this.mittlererEndenergieverbrauchField;
            }
            set {
                this.mittlererEndenergieverbrauchField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Mittlerer-Primaerenergieverbrauch")]
        public decimal MittlererPrimaerenergieverbrauch {
            get {
                return this.mittlererPrimaerenergieverbrauchField;
            }
            set {
                this.mittlererPrimaerenergieverbrauchField = value;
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
        
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Warmwasserzuschlag-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class WarmwasserzuschlagDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private decimal primaerenergiefaktorField;
        
        private int warmwasserzuschlagkWhField;
        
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
        
        public decimal Primaerenergiefaktor {
            get {
                return this.primaerenergiefaktorField;
            }
            set {
                this.primaerenergiefaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Warmwasserzuschlag-kWh")]
        public int WarmwasserzuschlagkWh {
            get {
                return this.warmwasserzuschlagkWhField;
            }
            set {
                this.warmwasserzuschlagkWhField = value;
            }
        }
        
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kuehlzuschlag-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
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
}
