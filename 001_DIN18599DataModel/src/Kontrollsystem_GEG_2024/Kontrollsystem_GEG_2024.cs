namespace Kontrollsystem_GEG_2024 {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Bedarfs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class NichtwohngebaeudeBedarfsDaten {
        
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
        
        private ItemsChoiceType3[] itemsElementNameField;
        
        private EndenergieEnergietraegerDaten[] energietraegerListeField;
        
        private decimal endenergiebedarfWaermeNGFField;
        
        private decimal endenergiebedarfStromNGFField;
        
        private decimal endenergiebedarfGesamtNGFField;
        
        private decimal primaerenergiebedarfNGFField;
        
        private bool einZonenModellField;
        
        private bool vereinfachteDatenaufnahmeField;
        
        private bool vereinfachungen185991DField;
        
        private bool anteilanWaermeenergiebedarfBerechnungField;
        
        private bool weitereEintraegeundErlaeuterungeninderAnlageField;
        
        private AngabenerneuerbareEnergien65EERegelDaten[] angabenerneuerbareEnergien65EERegelField;
        
        private AngabenerneuerbareEnergienDaten[] angabenerneuerbareEnergienkeine65EERegelField;
        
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
        public ItemsChoiceType3[] ItemsElementName {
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
        [System.Xml.Serialization.XmlElementAttribute("Anteil-an-Waermeenergiebedarf-Berechnung")]
        public bool AnteilanWaermeenergiebedarfBerechnung {
            get {
                return this.anteilanWaermeenergiebedarfBerechnungField;
            }
            set {
                this.anteilanWaermeenergiebedarfBerechnungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Weitere-Eintraege-und-Erlaeuterungen-in-der-Anlage")]
        public bool WeitereEintraegeundErlaeuterungeninderAnlage {
            get {
                return this.weitereEintraegeundErlaeuterungeninderAnlageField;
            }
            set {
                this.weitereEintraegeundErlaeuterungeninderAnlageField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Angaben-erneuerbare-Energien-65EE-Regel")]
        public AngabenerneuerbareEnergien65EERegelDaten[] AngabenerneuerbareEnergien65EERegel {
            get {
                return this.angabenerneuerbareEnergien65EERegelField;
            }
            set {
                this.angabenerneuerbareEnergien65EERegelField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Angaben-erneuerbare-Energien-keine-65EE-Regel")]
        public AngabenerneuerbareEnergienDaten[] AngabenerneuerbareEnergienkeine65EERegel {
            get {
                return this.angabenerneuerbareEnergienkeine65EERegelField;
            }
            set {
                this.angabenerneuerbareEnergienkeine65EERegelField = value;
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Opak-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class BauteilOpakDaten {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Transparent-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class BauteilTransparentDaten {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Dach-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class BauteilDachDaten {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizungsanlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class HeizungsanlageDaten {
        
        private HeizwaermeerzeugerTyp18599enum waermeerzeugerBauweise18599Field;
        
        private int nennleistungField;
        
        private string waermeerzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        private Energietraegerenum energietraegerField;
        
        private decimal primaerenergiefaktorField;
        
        private int emissionsfaktorField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Bauweise-18599")]
        public HeizwaermeerzeugerTyp18599enum WaermeerzeugerBauweise18599 {
            get {
                return this.waermeerzeugerBauweise18599Field;
            }
            set {
                this.waermeerzeugerBauweise18599Field = value;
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Trinkwarmwasseranlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class TrinkwarmwasseranlageDaten {
        
        private TrinkwarmwassererzeugerTyp18599enum trinkwarmwassererzeugerBauweise18599Field;
        
        private string trinkwarmwassererzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Bauweise-18599")]
        public TrinkwarmwassererzeugerTyp18599enum TrinkwarmwassererzeugerBauweise18599 {
            get {
                return this.trinkwarmwassererzeugerBauweise18599Field;
            }
            set {
                this.trinkwarmwassererzeugerBauweise18599Field = value;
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Endenergie-Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class EndenergieEnergietraegerDaten {
        
        private Energietraegerenum energietraegerbezeichnungField;
        
        private decimal primaerenergiefaktorField;
        
        private decimal endenergiebedarfHeizungspezifischField;
        
        private decimal endenergiebedarfKuehlungBefeuchtungspezifischField;
        
        private decimal endenergiebedarfTrinkwarmwasserspezifischField;
        
        private decimal endenergiebedarfBeleuchtungspezifischField;
        
        private decimal endenergiebedarfLueftungspezifischField;
        
        private decimal endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;
        
        /// <remarks/>
        public Energietraegerenum Energietraegerbezeichnung {
            get {
                return this.energietraegerbezeichnungField;
            }
            set {
                this.energietraegerbezeichnungField = value;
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
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung-spezifisch")]
        public decimal EndenergiebedarfHeizungspezifisch {
            get {
                return this.endenergiebedarfHeizungspezifischField;
            }
            set {
                this.endenergiebedarfHeizungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung-Befeuchtung-spezifisch")]
        public decimal EndenergiebedarfKuehlungBefeuchtungspezifisch {
            get {
                return this.endenergiebedarfKuehlungBefeuchtungspezifischField;
            }
            set {
                this.endenergiebedarfKuehlungBefeuchtungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser-spezifisch")]
        public decimal EndenergiebedarfTrinkwarmwasserspezifisch {
            get {
                return this.endenergiebedarfTrinkwarmwasserspezifischField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung-spezifisch")]
        public decimal EndenergiebedarfBeleuchtungspezifisch {
            get {
                return this.endenergiebedarfBeleuchtungspezifischField;
            }
            set {
                this.endenergiebedarfBeleuchtungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lueftung-spezifisch")]
        public decimal EndenergiebedarfLueftungspezifisch {
            get {
                return this.endenergiebedarfLueftungspezifischField;
            }
            set {
                this.endenergiebedarfLueftungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Energietraeger-Gesamtgebaeude-spezifisch")]
        public decimal EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch {
            get {
                return this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;
            }
            set {
                this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField = value;
            }
        }
    }
}
