namespace Kontrollsystem_GEG_2020 {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Bedarfs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class NichtwohngebaeudeBedarfsDaten {
        
        private int bruttovolumenField;
        
        private BauteilOpakDaten[] bauteilOpakField;
        
        private BauteilTransparentDaten[] bauteilTransparentField;
        
        private BauteilDachDaten[] bauteilDachField;
        
        private decimal waermebrueckenzuschlagField;
        
        private bool mittlereWaermedurchgangskoeffizientenField;
        
        private bool mittlereWaermedurchgangskoeffizientenFieldSpecified;
        
        private int transmissionswaermesenkenField;
        
        private Luftdichtheit18599enum luftdichtheitField;
        
        private ZonenDaten[] zoneField;
        
        private HeizungsanlageDaten[] heizsystemField;
        
        private int pufferspeicherNenninhaltField;
        
        private Heizkreisauslegungstemperaturenum auslegungstemperaturField;
        
        private bool heizsysteminnerhalbHuelleField;
        
        private TrinkwarmwasseranlageDaten[] warmwasserbereitungssystemField;
        
        private int trinkwarmwasserspeicherNenninhaltField;
        
        private bool trinkwarmwasserverteilungZirkulationField;
        
        private KaelteanlageDaten[] kaelteanlageField;
        
        private int deckungsanteilRLTKuehlungField;
        
        private int deckungsanteilDirekteRaumkuehlungField;
        
        private RLTAnlagenDaten[] rLTSystemField;
        
        private Automatisierungsgradenum automatisierungsgradField;
        
        private AutomatisierungsgradTechnischesGebaeudemanagementenum automatisierungsgradTechnischesGebaeudemanagementField;
        
        private int angerechneterlokalererneuerbarerStromField;
        
        private bool angerechneterlokalererneuerbarerStromFieldSpecified;
        
        private bool innovationsklauselField;
        
        private bool quartiersregelungField;
        
        private decimal primaerenergiebedarfHoechstwertBestandField;
        
        private decimal[] itemsField;
        
        private ItemsChoiceType4[] itemsElementNameField;
        
        private EndenergieEnergietraegerDaten[] energietraegerListeField;
        
        private decimal endenergiebedarfWaermeNGFField;
        
        private decimal endenergiebedarfStromNGFField;
        
        private decimal endenergiebedarfGesamtNGFField;
        
        private decimal primaerenergiebedarfNGFField;
        
        private bool einZonenModellField;
        
        private bool vereinfachteDatenaufnahmeField;
        
        private bool vereinfachungen185991DField;
        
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
        
        private Items1ChoiceType2[] items1ElementNameField;
        
        private bool anforderungnachGEG52RenovierungeingehaltenField;
        
        private bool anforderungnachGEG52RenovierungeingehaltenFieldSpecified;
        
        private bool sommerlicherWaermeschutzField;
        
        private bool sommerlicherWaermeschutzFieldSpecified;
        
        private decimal treibhausgasemissionenZusaetzlicheVerbrauchsdatenField;
        
        private bool treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified;
        
        private NichtwohngebaeudeVerbrauchsDaten zusaetzlicheVerbrauchsdatenField;
        
        /// <remarks/>
        public int Bruttovolumen {
            get {
                return this.bruttovolumenField;
            }
            set {
                this.bruttovolumenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Opak")]
        public BauteilOpakDaten[] BauteilOpak {
            get {
                return this.bauteilOpakField;
            }
            set {
                this.bauteilOpakField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Transparent")]
        public BauteilTransparentDaten[] BauteilTransparent {
            get {
                return this.bauteilTransparentField;
            }
            set {
                this.bauteilTransparentField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Dach")]
        public BauteilDachDaten[] BauteilDach {
            get {
                return this.bauteilDachField;
            }
            set {
                this.bauteilDachField = value;
            }
        }

        /// <remarks/>
        public decimal Waermebrueckenzuschlag {
            get {
                return this.waermebrueckenzuschlagField;
            }
            set {
                this.waermebrueckenzuschlagField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("mittlere-Waermedurchgangskoeffizienten")]
        public bool mittlereWaermedurchgangskoeffizienten {
            get {
                return this.mittlereWaermedurchgangskoeffizientenField;
            }
            set {
                this.mittlereWaermedurchgangskoeffizientenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool mittlereWaermedurchgangskoeffizientenSpecified {
            get {
                return this.mittlereWaermedurchgangskoeffizientenFieldSpecified;
            }
            set {
                this.mittlereWaermedurchgangskoeffizientenFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public int Transmissionswaermesenken {
            get {
                return this.transmissionswaermesenkenField;
            }
            set {
                this.transmissionswaermesenkenField = value;
            }
        }
        
        /// <remarks/>
        public Luftdichtheit18599enum Luftdichtheit {
            get {
                return this.luftdichtheitField;
            }
            set {
                this.luftdichtheitField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Zone")]
        public ZonenDaten[] Zone {
            get {
                return this.zoneField;
            }
            set {
                this.zoneField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem")]
        public HeizungsanlageDaten[] Heizsystem {
            get {
                return this.heizsystemField;
            }
            set {
                this.heizsystemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Pufferspeicher-Nenninhalt")]
        public int PufferspeicherNenninhalt {
            get {
                return this.pufferspeicherNenninhaltField;
            }
            set {
                this.pufferspeicherNenninhaltField = value;
            }
        }
        
        /// <remarks/>
        public Heizkreisauslegungstemperaturenum Auslegungstemperatur {
            get {
                return this.auslegungstemperaturField;
            }
            set {
                this.auslegungstemperaturField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Heizsystem-innerhalb-Huelle")]
        public bool HeizsysteminnerhalbHuelle {
            get {
                return this.heizsysteminnerhalbHuelleField;
            }
            set {
                this.heizsysteminnerhalbHuelleField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Warmwasserbereitungssystem")]
        public TrinkwarmwasseranlageDaten[] Warmwasserbereitungssystem {
            get {
                return this.warmwasserbereitungssystemField;
            }
            set {
                this.warmwasserbereitungssystemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserspeicher-Nenninhalt")]
        public int TrinkwarmwasserspeicherNenninhalt {
            get {
                return this.trinkwarmwasserspeicherNenninhaltField;
            }
            set {
                this.trinkwarmwasserspeicherNenninhaltField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwasserverteilung-Zirkulation")]
        public bool TrinkwarmwasserverteilungZirkulation {
            get {
                return this.trinkwarmwasserverteilungZirkulationField;
            }
            set {
                this.trinkwarmwasserverteilungZirkulationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kaelteanlage")]
        public KaelteanlageDaten[] Kaelteanlage {
            get {
                return this.kaelteanlageField;
            }
            set {
                this.kaelteanlageField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-RLT-Kuehlung")]
        public int DeckungsanteilRLTKuehlung {
            get {
                return this.deckungsanteilRLTKuehlungField;
            }
            set {
                this.deckungsanteilRLTKuehlungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-Direkte-Raumkuehlung")]
        public int DeckungsanteilDirekteRaumkuehlung {
            get {
                return this.deckungsanteilDirekteRaumkuehlungField;
            }
            set {
                this.deckungsanteilDirekteRaumkuehlungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("RLT-System")]
        public RLTAnlagenDaten[] RLTSystem {
            get {
                return this.rLTSystemField;
            }
            set {
                this.rLTSystemField = value;
            }
        }
        
        /// <remarks/>
        public Automatisierungsgradenum Automatisierungsgrad {
            get {
                return this.automatisierungsgradField;
            }
            set {
                this.automatisierungsgradField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Automatisierungsgrad-Technisches-Gebaeudemanagement")]
        public AutomatisierungsgradTechnischesGebaeudemanagementenum AutomatisierungsgradTechnischesGebaeudemanagement {
            get {
                return this.automatisierungsgradTechnischesGebaeudemanagementField;
            }
            set {
                this.automatisierungsgradTechnischesGebaeudemanagementField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("angerechneter-lokaler-erneuerbarer-Strom")]
        public int angerechneterlokalererneuerbarerStrom {
            get {
                return this.angerechneterlokalererneuerbarerStromField;
            }
            set {
                this.angerechneterlokalererneuerbarerStromField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool angerechneterlokalererneuerbarerStromSpecified {
            get {
                return this.angerechneterlokalererneuerbarerStromFieldSpecified;
            }
            set {
                this.angerechneterlokalererneuerbarerStromFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        public bool Innovationsklausel {
            get {
                return this.innovationsklauselField;
            }
            set {
                this.innovationsklauselField = value;
            }
        }
        
        /// <remarks/>
        public bool Quartiersregelung {
            get {
                return this.quartiersregelungField;
            }
            set {
                this.quartiersregelungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Bestand")]
        public decimal PrimaerenergiebedarfHoechstwertBestand {
            get {
                return this.primaerenergiebedarfHoechstwertBestandField;
            }
            set {
                this.primaerenergiebedarfHoechstwertBestandField = value;
            }
        }
        
        /// <remarks/>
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
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("ItemsElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemsChoiceType4[] ItemsElementName {
            get {
                return this.itemsElementNameField;
            }
            set {
                this.itemsElementNameField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Liste")]
        public EndenergieEnergietraegerDaten[] EnergietraegerListe {
            get {
                return this.energietraegerListeField;
            }
            set {
                this.energietraegerListeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Waerme-NGF")]
        public decimal EndenergiebedarfWaermeNGF {
            get {
                return this.endenergiebedarfWaermeNGFField;
            }
            set {
                this.endenergiebedarfWaermeNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Strom-NGF")]
        public decimal EndenergiebedarfStromNGF {
            get {
                return this.endenergiebedarfStromNGFField;
            }
            set {
                this.endenergiebedarfStromNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Gesamt-NGF")]
        public decimal EndenergiebedarfGesamtNGF {
            get {
                return this.endenergiebedarfGesamtNGFField;
            }
            set {
                this.endenergiebedarfGesamtNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-NGF")]
        public decimal PrimaerenergiebedarfNGF {
            get {
                return this.primaerenergiebedarfNGFField;
            }
            set {
                this.primaerenergiebedarfNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Ein-Zonen-Modell")]
        public bool EinZonenModell {
            get {
                return this.einZonenModellField;
            }
            set {
                this.einZonenModellField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vereinfachte-Datenaufnahme")]
        public bool VereinfachteDatenaufnahme {
            get {
                return this.vereinfachteDatenaufnahmeField;
            }
            set {
                this.vereinfachteDatenaufnahmeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Vereinfachungen-18599-1-D")]
        public bool Vereinfachungen185991D {
            get {
                return this.vereinfachungen185991DField;
            }
            set {
                this.vereinfachungen185991DField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-1")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie1 {
            get {
                return this.artderNutzungerneuerbarenEnergie1Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie1Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie1FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie1FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-1")]
        public int Deckungsanteil1 {
            get {
                return this.deckungsanteil1Field;
            }
            set {
                this.deckungsanteil1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil1Specified {
            get {
                return this.deckungsanteil1FieldSpecified;
            }
            set {
                this.deckungsanteil1FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-1")]
        public int AnteilderPflichterfuellung1 {
            get {
                return this.anteilderPflichterfuellung1Field;
            }
            set {
                this.anteilderPflichterfuellung1Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung1Specified {
            get {
                return this.anteilderPflichterfuellung1FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung1FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Art-der-Nutzung-erneuerbaren-Energie-2")]
        public ArtderNutzungerneuerbarenEnergieenum ArtderNutzungerneuerbarenEnergie2 {
            get {
                return this.artderNutzungerneuerbarenEnergie2Field;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool ArtderNutzungerneuerbarenEnergie2Specified {
            get {
                return this.artderNutzungerneuerbarenEnergie2FieldSpecified;
            }
            set {
                this.artderNutzungerneuerbarenEnergie2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-2")]
        public int Deckungsanteil2 {
            get {
                return this.deckungsanteil2Field;
            }
            set {
                this.deckungsanteil2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil2Specified {
            get {
                return this.deckungsanteil2FieldSpecified;
            }
            set {
                this.deckungsanteil2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anteil-der-Pflichterfuellung-2")]
        public int AnteilderPflichterfuellung2 {
            get {
                return this.anteilderPflichterfuellung2Field;
            }
            set {
                this.anteilderPflichterfuellung2Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnteilderPflichterfuellung2Specified {
            get {
                return this.anteilderPflichterfuellung2FieldSpecified;
            }
            set {
                this.anteilderPflichterfuellung2FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-GEG-45-eingehalten")]
        public bool verschaerftnachGEG45eingehalten {
            get {
                return this.verschaerftnachGEG45eingehaltenField;
            }
            set {
                this.verschaerftnachGEG45eingehaltenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachGEG45eingehaltenSpecified {
            get {
                return this.verschaerftnachGEG45eingehaltenFieldSpecified;
            }
            set {
                this.verschaerftnachGEG45eingehaltenFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anforderung-nach-GEG-19-unterschritten", typeof(int))]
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
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Items1ElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public Items1ChoiceType2[] Items1ElementName {
            get {
                return this.items1ElementNameField;
            }
            set {
                this.items1ElementNameField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anforderung-nach-GEG-52-Renovierung-eingehalten")]
        public bool AnforderungnachGEG52Renovierungeingehalten {
            get {
                return this.anforderungnachGEG52RenovierungeingehaltenField;
            }
            set {
                this.anforderungnachGEG52RenovierungeingehaltenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool AnforderungnachGEG52RenovierungeingehaltenSpecified {
            get {
                return this.anforderungnachGEG52RenovierungeingehaltenFieldSpecified;
            }
            set {
                this.anforderungnachGEG52RenovierungeingehaltenFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Sommerlicher-Waermeschutz")]
        public bool SommerlicherWaermeschutz {
            get {
                return this.sommerlicherWaermeschutzField;
            }
            set {
                this.sommerlicherWaermeschutzField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool SommerlicherWaermeschutzSpecified {
            get {
                return this.sommerlicherWaermeschutzFieldSpecified;
            }
            set {
                this.sommerlicherWaermeschutzFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Treibhausgasemissionen-Zusaetzliche-Verbrauchsdaten")]
        public decimal TreibhausgasemissionenZusaetzlicheVerbrauchsdaten {
            get {
                return this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool TreibhausgasemissionenZusaetzlicheVerbrauchsdatenSpecified {
            get {
                return this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified;
            }
            set {
                this.treibhausgasemissionenZusaetzlicheVerbrauchsdatenFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Zusaetzliche-Verbrauchsdaten")]
        public NichtwohngebaeudeVerbrauchsDaten ZusaetzlicheVerbrauchsdaten {
            get {
                return this.zusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.zusaetzlicheVerbrauchsdatenField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Opak-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class BauteilOpakDaten {
        
        private string flaechenbezeichnungField;
        
        private int flaecheField;
        
        private decimal uWertField;
        
        private Ausrichtungenum ausrichtungField;
        
        private Mediumenum grenztAnField;
        
        private bool glasdachLichtbandLichtkuppelField;
        
        private bool vorhangfassadeField;
        
        /// <remarks/>
        public string Flaechenbezeichnung {
            get {
                return this.flaechenbezeichnungField;
            }
            set {
                this.flaechenbezeichnungField = value;
            }
        }
        
        /// <remarks/>
        public int Flaeche {
            get {
                return this.flaecheField;
            }
            set {
                this.flaecheField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("U-Wert")]
        public decimal UWert {
            get {
                return this.uWertField;
            }
            set {
                this.uWertField = value;
            }
        }
        
        /// <remarks/>
        public Ausrichtungenum Ausrichtung {
            get {
                return this.ausrichtungField;
            }
            set {
                this.ausrichtungField = value;
            }
        }
        
        /// <remarks/>
        public Mediumenum grenztAn {
            get {
                return this.grenztAnField;
            }
            set {
                this.grenztAnField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Glasdach-Lichtband-Lichtkuppel")]
        public bool GlasdachLichtbandLichtkuppel {
            get {
                return this.glasdachLichtbandLichtkuppelField;
            }
            set {
                this.glasdachLichtbandLichtkuppelField = value;
            }
        }
        
        /// <remarks/>
        public bool Vorhangfassade {
            get {
                return this.vorhangfassadeField;
            }
            set {
                this.vorhangfassadeField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Transparent-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class BauteilTransparentDaten {
        
        private string flaechenbezeichnungField;
        
        private int flaecheField;
        
        private decimal uWertField;
        
        private decimal gWertField;
        
        private Ausrichtungenum ausrichtungField;
        
        private bool glasdachLichtbandLichtkuppelField;
        
        private bool vorhangfassadeField;
        
        /// <remarks/>
        public string Flaechenbezeichnung {
            get {
                return this.flaechenbezeichnungField;
            }
            set {
                this.flaechenbezeichnungField = value;
            }
        }
        
        /// <remarks/>
        public int Flaeche {
            get {
                return this.flaecheField;
            }
            set {
                this.flaecheField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("U-Wert")]
        public decimal UWert {
            get {
                return this.uWertField;
            }
            set {
                this.uWertField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("g-Wert")]
        public decimal gWert {
            get {
                return this.gWertField;
            }
            set {
                this.gWertField = value;
            }
        }
        
        /// <remarks/>
        public Ausrichtungenum Ausrichtung {
            get {
                return this.ausrichtungField;
            }
            set {
                this.ausrichtungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Glasdach-Lichtband-Lichtkuppel")]
        public bool GlasdachLichtbandLichtkuppel {
            get {
                return this.glasdachLichtbandLichtkuppelField;
            }
            set {
                this.glasdachLichtbandLichtkuppelField = value;
            }
        }
        
        /// <remarks/>
        public bool Vorhangfassade {
            get {
                return this.vorhangfassadeField;
            }
            set {
                this.vorhangfassadeField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Dach-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class BauteilDachDaten {
        
        private string flaechenbezeichnungField;
        
        private int flaecheField;
        
        private decimal uWertField;
        
        /// <remarks/>
        public string Flaechenbezeichnung {
            get {
                return this.flaechenbezeichnungField;
            }
            set {
                this.flaechenbezeichnungField = value;
            }
        }
        
        /// <remarks/>
        public int Flaeche {
            get {
                return this.flaecheField;
            }
            set {
                this.flaecheField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("U-Wert")]
        public decimal UWert {
            get {
                return this.uWertField;
            }
            set {
                this.uWertField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizungsanlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class HeizungsanlageDaten {
        
        private object itemField;
        
        private int nennleistungField;
        
        private string waermeerzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        private Energietraegerenum energietraegerField;
        
        private decimal primaerenergiefaktorField;
        
        private int emissionsfaktorField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Bauweise-18599", typeof(HeizwaermeerzeugerTyp18599enum))]
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Bauweise-4701", typeof(HeizwaermeerzeugerTyp4701enum))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        public int Nennleistung {
            get {
                return this.nennleistungField;
            }
            set {
                this.nennleistungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Baujahr", DataType="gYear")]
        public string WaermeerzeugerBaujahr {
            get {
                return this.waermeerzeugerBaujahrField;
            }
            set {
                this.waermeerzeugerBaujahrField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-baugleiche")]
        public int Anzahlbaugleiche {
            get {
                return this.anzahlbaugleicheField;
            }
            set {
                this.anzahlbaugleicheField = value;
            }
        }
        
        /// <remarks/>
        public Energietraegerenum Energietraeger {
            get {
                return this.energietraegerField;
            }
            set {
                this.energietraegerField = value;
            }
        }
        
        /// <remarks/>
        public decimal Primaerenergiefaktor {
            get {
                return this.primaerenergiefaktorField;
            }
            set {
                this.primaerenergiefaktorField = value;
            }
        }
        
        /// <remarks/>
        public int Emissionsfaktor {
            get {
                return this.emissionsfaktorField;
            }
            set {
                this.emissionsfaktorField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Trinkwarmwasseranlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class TrinkwarmwasseranlageDaten {
        
        private object itemField;
        
        private string trinkwarmwassererzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Bauweise-18599", typeof(TrinkwarmwassererzeugerTyp18599enum))]
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Bauweise-4701", typeof(TrinkwarmwassererzeugerTyp4701enum))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Baujahr", DataType="gYear")]
        public string TrinkwarmwassererzeugerBaujahr {
            get {
                return this.trinkwarmwassererzeugerBaujahrField;
            }
            set {
                this.trinkwarmwassererzeugerBaujahrField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-baugleiche")]
        public int Anzahlbaugleiche {
            get {
                return this.anzahlbaugleicheField;
            }
            set {
                this.anzahlbaugleicheField = value;
            }
        }
    }
}
