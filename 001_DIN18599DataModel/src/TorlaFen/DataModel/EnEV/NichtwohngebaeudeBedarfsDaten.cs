namespace TorlaFen.DataModel.EnEV {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Nichtwohngebaeude-Bedarfs-Daten", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
        private EndenergieEnergietraegerDaten[] energietraegerListeField;
        
        private decimal endenergiebedarfWaermeNGFField;
        
        private decimal endenergiebedarfStromNGFField;
        
        private decimal primaerenergiebedarfNGFField;
        
        private decimal primaerenergiebedarfHoechstwertNeubauField;
        
        private decimal primaerenergiebedarfHoechstwertBestandField;
        
        private bool einZonenModellField;
        
        private bool vereinfachteDatenaufnahmeField;
        
        private bool vereinfachungen185991DField;
        
        private string eEWaermeGNutzung1Field;
        
        private int deckungsanteil1Field;

        private bool deckungsanteil1FieldSpecified;
        private string eEWaermeGNutzung2Field;
        
        private int deckungsanteil2Field;

        private bool deckungsanteil2FieldSpecified;
        private string eEWaermeGNutzung3Field;
        
        private int deckungsanteil3Field;

        private bool deckungsanteil3FieldSpecified;
        private bool verschaerftnachEEWaermeG712eingehaltenField;

        private bool verschaerftnachEEWaermeG712eingehaltenFieldSpecified;
        private int verschaerftnachEEWaermeG8Field;

        private bool verschaerftnachEEWaermeG8FieldSpecified;
        private decimal primaerenergiebedarfHoechstwertverschaerftField;

        private bool primaerenergiebedarfHoechstwertverschaerftFieldSpecified;
        private bool sommerlicherWaermeschutzField;

        private bool sommerlicherWaermeschutzFieldSpecified;
        private NichtwohngebaeudeVerbrauchsDaten zusaetzlicheVerbrauchsdatenField;

        public NichtwohngebaeudeBedarfsDaten() {
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bruttovolumen")]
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
        public BauteilOpakDaten AddBauteilOpak()
        {
            BauteilOpakDaten newItem = new BauteilOpakDaten();
            if (this.BauteilOpak == null)
            {
                this.BauteilOpak = new BauteilOpakDaten[] { };
            }
            int lastIndex = this.bauteilOpakField.Length + 1;
            System.Array.Resize(ref this.bauteilOpakField, lastIndex);
            this.bauteilOpakField[this.bauteilOpakField.Length - 1] = newItem;
            return this.bauteilOpakField[this.bauteilOpakField.Length - 1];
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
        public BauteilTransparentDaten AddBauteilTransparent()
        {
            BauteilTransparentDaten newItem = new BauteilTransparentDaten();
            if (this.BauteilTransparent == null)
            {
                this.BauteilTransparent = new BauteilTransparentDaten[] { };
            }
            int lastIndex = this.bauteilTransparentField.Length + 1;
            System.Array.Resize(ref this.bauteilTransparentField, lastIndex);
            this.bauteilTransparentField[this.bauteilTransparentField.Length - 1] = newItem;
            return this.bauteilTransparentField[this.bauteilTransparentField.Length - 1];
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
        public BauteilDachDaten AddBauteilDach()
        {
            BauteilDachDaten newItem = new BauteilDachDaten();
            if (this.BauteilDach == null)
            {
                this.BauteilDach = new BauteilDachDaten[] { };
            }
            int lastIndex = this.bauteilDachField.Length + 1;
            System.Array.Resize(ref this.bauteilDachField, lastIndex);
            this.bauteilDachField[this.bauteilDachField.Length - 1] = newItem;
            return this.bauteilDachField[this.bauteilDachField.Length - 1];
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermebrueckenzuschlag")]
        public decimal Waermebrueckenzuschlag {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.waermebrueckenzuschlagField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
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
        [System.Xml.Serialization.XmlElementAttribute("Transmissionswaermesenken")]
        public int Transmissionswaermesenken {
            get {
                return this.transmissionswaermesenkenField;
            }
            set {
                this.transmissionswaermesenkenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Luftdichtheit")]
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
        public ZonenDaten AddZone()
        {
            ZonenDaten newItem = new ZonenDaten();
            if (this.Zone == null)
            {
                this.Zone = new ZonenDaten[] { };
            }
            int lastIndex = this.zoneField.Length + 1;
            System.Array.Resize(ref this.zoneField, lastIndex);
            this.zoneField[this.zoneField.Length - 1] = newItem;
            return this.zoneField[this.zoneField.Length - 1];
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
        public HeizungsanlageDaten AddHeizsystem()
        {
            HeizungsanlageDaten newItem = new HeizungsanlageDaten();
            if (this.Heizsystem == null)
            {
                this.Heizsystem = new HeizungsanlageDaten[] { };
            }
            int lastIndex = this.heizsystemField.Length + 1;
            System.Array.Resize(ref this.heizsystemField, lastIndex);
            this.heizsystemField[this.heizsystemField.Length - 1] = newItem;
            return this.heizsystemField[this.heizsystemField.Length - 1];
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
        [System.Xml.Serialization.XmlElementAttribute("Auslegungstemperatur")]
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
        public KaelteanlageDaten AddKaelteanlage()
        {
            KaelteanlageDaten newItem = new KaelteanlageDaten();
            if (this.Kaelteanlage == null)
            {
                this.Kaelteanlage = new KaelteanlageDaten[] { };
            }
            int lastIndex = this.kaelteanlageField.Length + 1;
            System.Array.Resize(ref this.kaelteanlageField, lastIndex);
            this.kaelteanlageField[this.kaelteanlageField.Length - 1] = newItem;
            return this.kaelteanlageField[this.kaelteanlageField.Length - 1];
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
        public RLTAnlagenDaten AddRLTSystem()
        {
            RLTAnlagenDaten newItem = new RLTAnlagenDaten();
            if (this.RLTSystem == null)
            {
                this.RLTSystem = new RLTAnlagenDaten[] { };
            }
            int lastIndex = this.rLTSystemField.Length + 1;
            System.Array.Resize(ref this.rLTSystemField, lastIndex);
            this.rLTSystemField[this.rLTSystemField.Length - 1] = newItem;
            return this.rLTSystemField[this.rLTSystemField.Length - 1];
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Automatisierungsgrad")]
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
        public EndenergieEnergietraegerDaten AddEnergietraegerListe()
        {
            EndenergieEnergietraegerDaten newItem = new EndenergieEnergietraegerDaten();
            if (this.EnergietraegerListe == null)
            {
                this.EnergietraegerListe = new EndenergieEnergietraegerDaten[] { };
            }
            int lastIndex = this.energietraegerListeField.Length + 1;
            System.Array.Resize(ref this.energietraegerListeField, lastIndex);
            this.energietraegerListeField[this.energietraegerListeField.Length - 1] = newItem;
            return this.energietraegerListeField[this.energietraegerListeField.Length - 1];
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Waerme-NGF")]
        public decimal EndenergiebedarfWaermeNGF {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfWaermeNGFField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfWaermeNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Strom-NGF")]
        public decimal EndenergiebedarfStromNGF {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfStromNGFField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfStromNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-NGF")]
        public decimal PrimaerenergiebedarfNGF {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfNGFField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfNGFField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        public decimal PrimaerenergiebedarfHoechstwertNeubau {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfHoechstwertNeubauField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfHoechstwertNeubauField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Bestand")]
        public decimal PrimaerenergiebedarfHoechstwertBestand {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfHoechstwertBestandField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfHoechstwertBestandField = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-1")]
        public string EEWaermeGNutzung1 {
            get {
                return this.eEWaermeGNutzung1Field;
            }
            set {
                this.eEWaermeGNutzung1Field = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-2")]
        public string EEWaermeGNutzung2 {
            get {
                return this.eEWaermeGNutzung2Field;
            }
            set {
                this.eEWaermeGNutzung2Field = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-3")]
        public string EEWaermeGNutzung3 {
            get {
                return this.eEWaermeGNutzung3Field;
            }
            set {
                this.eEWaermeGNutzung3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-3")]
        public int Deckungsanteil3 {
            get {
                return this.deckungsanteil3Field;
            }
            set {
                this.deckungsanteil3Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil3Specified {
            get {
                return this.deckungsanteil3FieldSpecified;
            }
            set {
                this.deckungsanteil3FieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-7-1-2-eingehalten")]
        public bool verschaerftnachEEWaermeG712eingehalten {
            get {
                return this.verschaerftnachEEWaermeG712eingehaltenField;
            }
            set {
                this.verschaerftnachEEWaermeG712eingehaltenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG712eingehaltenSpecified {
            get {
                return this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified;
            }
            set {
                this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-8")]
        public int verschaerftnachEEWaermeG8 {
            get {
                return this.verschaerftnachEEWaermeG8Field;
            }
            set {
                this.verschaerftnachEEWaermeG8Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG8Specified {
            get {
                return this.verschaerftnachEEWaermeG8FieldSpecified;
            }
            set {
                this.verschaerftnachEEWaermeG8FieldSpecified = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElement("Primaerenergiebedarf-Hoechstwert-verschaerft")]
        public decimal PrimaerenergiebedarfHoechstwertverschaerft {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfHoechstwertverschaerftField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfHoechstwertverschaerftField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnore()]
        public bool PrimaerenergiebedarfHoechstwertverschaerftSpecified {
            get {
                return this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified;
            }
            set {
                this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified = value;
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
        [System.Xml.Serialization.XmlElementAttribute("Zusaetzliche-Verbrauchsdaten")]
        public NichtwohngebaeudeVerbrauchsDaten ZusaetzlicheVerbrauchsdaten {
            get {
                return this.zusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.zusaetzlicheVerbrauchsdatenField = value;
            }
        }

        /// <remarks/>
        public void AddZusaetzlicheVerbrauchsdatenObject() {
            if (this.ZusaetzlicheVerbrauchsdaten == null)
            {
                this.ZusaetzlicheVerbrauchsdaten = new NichtwohngebaeudeVerbrauchsDaten();
            }
        }

    }
}
