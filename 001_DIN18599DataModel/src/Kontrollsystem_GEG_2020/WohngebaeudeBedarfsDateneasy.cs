namespace Kontrollsystem_GEG_2020 {
    using System.Xml.Serialization;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Bedarfs-Daten-easy", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public partial class WohngebaeudeBedarfsDateneasy {
        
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
}
