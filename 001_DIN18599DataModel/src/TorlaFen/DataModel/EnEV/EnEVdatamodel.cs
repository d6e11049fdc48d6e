namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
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

        /// <summary>
        /// Returns <see cref="Item"/> only if <see cref="WohngebaeudeBedarfsDaten18599"/>, else null
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public WohngebaeudeBedarfsDaten18599 ItemWohngebaeudeBedarfsDaten18599 {
            get {
                return Item is WohngebaeudeBedarfsDaten18599 ? Item as WohngebaeudeBedarfsDaten18599 : null;
            }
        }

        /// <summary>
        /// Returns <see cref="Item"/> only if <see cref="WohngebaeudeBedarfsDaten41084701"/>, else null
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public WohngebaeudeBedarfsDaten41084701 ItemWohngebaeudeBedarfsDaten41084701 {
            get {
                return Item is WohngebaeudeBedarfsDaten41084701 ? Item as WohngebaeudeBedarfsDaten41084701 : null;
            }
        }

        /// <summary>
        /// Returns <see cref="Item"/> only if <see cref="WohngebaeudeVerbrauchsDaten"/>, else null
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public WohngebaeudeVerbrauchsDaten ItemWohngebaeudeVerbrauchsDaten {
            get {
                return Item is WohngebaeudeVerbrauchsDaten ? Item as WohngebaeudeVerbrauchsDaten : null;
            }
        }

        /// <summary>
        /// Returns <see cref="Item"/> only if <see cref="WohngebaeudeBedarfsDateneasy"/>, else null
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public WohngebaeudeBedarfsDateneasy ItemWohngebaeudeBedarfsDateneasy {
            get {
                return Item is WohngebaeudeBedarfsDateneasy ? Item as WohngebaeudeBedarfsDateneasy : null;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-4108-4701", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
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
        private decimal endenergiebedarfWaermeANField;
        private decimal endenergiebedarfHilfsenergieANField;
        private decimal primaerenergiebedarfField;
        private decimal primaerenergiebedarfHoechstwertNeubauField;
        private decimal primaerenergiebedarfHoechstwertBestandField;
        private bool primaerenergiebedarfHoechstwertBestandFieldSpecified;
        private Energieeffizienzklasseenum energieeffizienzklasseField;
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
        private decimal spezifischerTransmissionswaermeverlustverschaerftField;
        private bool spezifischerTransmissionswaermeverlustverschaerftFieldSpecified;
        private bool sommerlicherWaermeschutzField;
        private bool sommerlicherWaermeschutzFieldSpecified;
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
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.durchschnittlicheGeschosshoeheField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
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

        /// <summary>
        /// Add new BauteilOpak and return it
        /// </summary>
        public BauteilOpakDaten AddBauteilOpak() {
            BauteilOpakDaten aO = new BauteilOpakDaten();
            if (this.BauteilOpak == null) { this.BauteilOpak = new BauteilOpakDaten[0]; }
            int c = this.bauteilOpakField.Length+1;
            System.Array.Resize(ref this.bauteilOpakField, c);
            this.bauteilOpakField[this.bauteilOpakField.Length - 1] = aO;
            return this.bauteilOpakField[this.bauteilOpakField.Length - 1];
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

        /// <summary>
        /// Add new BauteilTransparent and return it
        /// </summary>
        public BauteilTransparentDaten AddBauteilTransparent() {
            BauteilTransparentDaten aO = new BauteilTransparentDaten();
            if (this.BauteilTransparent == null) { this.BauteilTransparent = new BauteilTransparentDaten[0]; }
            int c = this.bauteilTransparentField.Length+1;
            System.Array.Resize(ref this.bauteilTransparentField, c);
            this.bauteilTransparentField[this.bauteilTransparentField.Length - 1] = aO;
            return this.bauteilTransparentField[this.bauteilTransparentField.Length - 1];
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

        /// <summary>
        /// Add new BauteilDach and return it
        /// </summary>
        public BauteilDachDaten AddBauteilDach() {
            BauteilDachDaten aO = new BauteilDachDaten();
            if (this.BauteilDach == null) { this.BauteilDach = new BauteilDachDaten[0]; }
            int c = this.bauteilDachField.Length+1;
            System.Array.Resize(ref this.bauteilDachField, c);
            this.bauteilDachField[this.bauteilDachField.Length - 1] = aO;
            return this.bauteilDachField[this.bauteilDachField.Length - 1];
        }
        public decimal Waermebrueckenzuschlag {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.waermebrueckenzuschlagField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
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

        /// <summary>
        /// Add new Heizungsanlage and return it
        /// </summary>
        public HeizungsanlageDaten AddHeizungsanlage() {
            HeizungsanlageDaten aO = new HeizungsanlageDaten();
            if (this.Heizungsanlage == null) { this.Heizungsanlage = new HeizungsanlageDaten[0]; }
            int c = this.heizungsanlageField.Length+1;
            System.Array.Resize(ref this.heizungsanlageField, c);
            this.heizungsanlageField[this.heizungsanlageField.Length - 1] = aO;
            return this.heizungsanlageField[this.heizungsanlageField.Length - 1];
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

        /// <summary>
        /// Add new Trinkwarmwasseranlage and return it
        /// </summary>
        public TrinkwarmwasseranlageDaten AddTrinkwarmwasseranlage() {
            TrinkwarmwasseranlageDaten aO = new TrinkwarmwasseranlageDaten();
            if (this.Trinkwarmwasseranlage == null) { this.Trinkwarmwasseranlage = new TrinkwarmwasseranlageDaten[0]; }
            int c = this.trinkwarmwasseranlageField.Length+1;
            System.Array.Resize(ref this.trinkwarmwasseranlageField, c);
            this.trinkwarmwasseranlageField[this.trinkwarmwasseranlageField.Length - 1] = aO;
            return this.trinkwarmwasseranlageField[this.trinkwarmwasseranlageField.Length - 1];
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
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.spezifischerTransmissionswaermeverlustIstField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.spezifischerTransmissionswaermeverlustIstField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermeverlust-Hoechstwert")]
        public decimal spezifischerTransmissionswaermeverlustHoechstwert {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.spezifischerTransmissionswaermeverlustHoechstwertField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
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
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Waerme-AN")]
        public decimal EndenergiebedarfWaermeAN {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfWaermeANField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfWaermeANField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie-AN")]
        public decimal EndenergiebedarfHilfsenergieAN {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfHilfsenergieANField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfHilfsenergieANField = value;
            }
        }
        public decimal Primaerenergiebedarf {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        public decimal PrimaerenergiebedarfHoechstwertNeubau {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfHoechstwertNeubauField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfHoechstwertNeubauField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-Bestand")]
        public decimal PrimaerenergiebedarfHoechstwertBestand {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiebedarfHoechstwertBestandField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiebedarfHoechstwertBestandField = value;
            }
        }
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool PrimaerenergiebedarfHoechstwertBestandSpecified {
            get {
                return this.primaerenergiebedarfHoechstwertBestandFieldSpecified;
            }
            set {
                this.primaerenergiebedarfHoechstwertBestandFieldSpecified = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-1")]
        public string EEWaermeGNutzung1 {
            get {
                return this.eEWaermeGNutzung1Field;
            }
            set {
                this.eEWaermeGNutzung1Field = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-2")]
        public string EEWaermeGNutzung2 {
            get {
                return this.eEWaermeGNutzung2Field;
            }
            set {
                this.eEWaermeGNutzung2Field = value;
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
        [System.Xml.Serialization.XmlElementAttribute("EEWaermeG-Nutzung-3")]
        public string EEWaermeGNutzung3 {
            get {
                return this.eEWaermeGNutzung3Field;
            }
            set {
                this.eEWaermeGNutzung3Field = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Deckungsanteil-3")]
        public int Deckungsanteil3 {
            get {
                return this.deckungsanteil3Field;
            }
            set {
                this.deckungsanteil3Field = value;
            }
        }
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool Deckungsanteil3Specified {
            get {
                return this.deckungsanteil3FieldSpecified;
            }
            set {
                this.deckungsanteil3FieldSpecified = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-7-1-2-eingehalten")]
        public bool verschaerftnachEEWaermeG712eingehalten {
            get {
                return this.verschaerftnachEEWaermeG712eingehaltenField;
            }
            set {
                this.verschaerftnachEEWaermeG712eingehaltenField = value;
            }
        }
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG712eingehaltenSpecified {
            get {
                return this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified;
            }
            set {
                this.verschaerftnachEEWaermeG712eingehaltenFieldSpecified = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("verschaerft-nach-EEWaermeG-8")]
        public int verschaerftnachEEWaermeG8 {
            get {
                return this.verschaerftnachEEWaermeG8Field;
            }
            set {
                this.verschaerftnachEEWaermeG8Field = value;
            }
        }
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool verschaerftnachEEWaermeG8Specified {
            get {
                return this.verschaerftnachEEWaermeG8FieldSpecified;
            }
            set {
                this.verschaerftnachEEWaermeG8FieldSpecified = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Hoechstwert-verschaerft")]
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
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool PrimaerenergiebedarfHoechstwertverschaerftSpecified {
            get {
                return this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified;
            }
            set {
                this.primaerenergiebedarfHoechstwertverschaerftFieldSpecified = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("spezifischer-Transmissionswaermeverlust-verschaerft")]
        public decimal spezifischerTransmissionswaermeverlustverschaerft {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.spezifischerTransmissionswaermeverlustverschaerftField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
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
        [System.Xml.Serialization.XmlElementAttribute("Zusaetzliche-Verbrauchsdaten")]
        public WohngebaeudeVerbrauchsDaten ZusaetzlicheVerbrauchsdaten {
            get {
                return this.zusaetzlicheVerbrauchsdatenField;
            }
            set {
                this.zusaetzlicheVerbrauchsdatenField = value;
            }
        }

        /// <summary>
        /// Add new ZusaetzlicheVerbrauchsdaten object
        /// </summary>
        public void AddZusaetzlicheVerbrauchsdatenObject() {
            if (this.ZusaetzlicheVerbrauchsdaten == null) { this.ZusaetzlicheVerbrauchsdaten = new WohngebaeudeVerbrauchsDaten(); }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class ZeitraumDaten {
        private System.DateTime startdatumField;
        private System.DateTime enddatumField;
        private int verbrauchteMengeField;
        private int energieverbrauchField;
        private int energieverbrauchsanteilWarmwasserzentralField;
        private Warmwasserwertermittlungenum warmwasserwertermittlungField;
        private decimal klimafaktorField;
        private int verbrauchswertkWhStromField;
        private bool verbrauchswertkWhStromFieldSpecified;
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
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchte-Menge")]
        public int VerbrauchteMenge {
            get {
                return this.verbrauchteMengeField;
            }
            set {
                this.verbrauchteMengeField = value;
            }
        }
        public int Energieverbrauch {
            get {
                return this.energieverbrauchField;
            }
            set {
                this.energieverbrauchField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-Warmwasser-zentral")]
        public int EnergieverbrauchsanteilWarmwasserzentral {
            get {
                return this.energieverbrauchsanteilWarmwasserzentralField;
            }
            set {
                this.energieverbrauchsanteilWarmwasserzentralField = value;
            }
        }
        public Warmwasserwertermittlungenum Warmwasserwertermittlung {
            get {
                return this.warmwasserwertermittlungField;
            }
            set {
                this.warmwasserwertermittlungField = value;
            }
        }
        public decimal Klimafaktor {
            [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.klimafaktorField;
            }
            [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.klimafaktorField = value;
            }
        }
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchswert-kWh-Strom")]
        public int VerbrauchswertkWhStrom {
            get {
                return this.verbrauchswertkWhStromField;
            }
            set {
                this.verbrauchswertkWhStromField = value;
            }
        }
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VerbrauchswertkWhStromSpecified {
            get {
                return this.verbrauchswertkWhStromFieldSpecified;
            }
            set {
                this.verbrauchswertkWhStromFieldSpecified = value;
            }
        }
    }
}
