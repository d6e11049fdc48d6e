namespace Kontrollsystem_GEG_2020 {
    using System.Xml.Serialization;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="anonyme-GEG-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public partial class anonymeGEGDaten {
        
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
