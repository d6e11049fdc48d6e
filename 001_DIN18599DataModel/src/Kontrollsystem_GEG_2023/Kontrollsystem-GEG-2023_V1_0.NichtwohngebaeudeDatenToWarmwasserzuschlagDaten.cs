namespace Kontrollsystem_GEG_2023 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
}

namespace Kontrollsystem_GEG_2023 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-18599", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
        
        private ItemsChoiceType3[] itemsElementNameField;
        
        private EndenergieEnergietraegerDaten[] energietraegerListeField;
        
        private decimal endenergiebedarfWaermeANField;
        
        private decimal endenergiebedarfHilfsenergieANField;
        
        private decimal endenergiebedarfGesamtField;
        
        private decimal primaerenergiebedarfANField;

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
        public ItemsChoiceType3[] ItemsElementName {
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
}

namespace Kontrollsystem_GEG_2023 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
}

namespace Kontrollsystem_GEG_2023 {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Warmwasserzuschlag-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
}
