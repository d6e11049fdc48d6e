namespace Kontrollsystem_GEG_2023 {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="GEG-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Xml.Serialization.XmlRootAttribute("GEG-Energieausweis", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IsNullable=false)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class GEGDaten {
        
        private GebaeudebezDaten gebaeudebezogeneDatenField;
        
        private anonymeGEGDaten energieausweisDatenField;
        
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudebezogene-Daten")]
        public GebaeudebezDaten GebaeudebezogeneDaten {
            get {
                return this.gebaeudebezogeneDatenField;
            }
            set {
                this.gebaeudebezogeneDatenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieausweis-Daten")]
        public anonymeGEGDaten EnergieausweisDaten {
            get {
                return this.energieausweisDatenField;
            }
            set {
                this.energieausweisDatenField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudebez-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class GebaeudebezDaten {
        
        private string projektbezeichnungAusstellerField;
        
        private string gebaeudeadresseStrasseNrField;
        
        private string gebaeudeadressePostleitzahlField;
        
        private string gebaeudeadresseOrtField;
        
        private string ausstellervornameField;
        
        private string ausstellernameField;
        
        private string ausstellerBezeichnungField;
        
        private string ausstellerStrasseNrField;
        
        private string ausstellerPLZField;
        
        private string ausstellerOrtField;
        
        private bool zusatzinfosbeigefuegtField;
        
        private string angabenerhaeltlichField;
        
        private string ergaenzdendeErlaeuterungenField;
        
        private NWGAushangDaten nWGDiagrammDatenField;
        
        [System.Xml.Serialization.XmlElementAttribute("Projektbezeichnung-Aussteller")]
        public string ProjektbezeichnungAussteller {
            get {
                return this.projektbezeichnungAusstellerField;
            }
            set {
                this.projektbezeichnungAusstellerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudeadresse-Strasse-Nr")]
        public string GebaeudeadresseStrasseNr {
            get {
                return this.gebaeudeadresseStrasseNrField;
            }
            set {
                this.gebaeudeadresseStrasseNrField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudeadresse-Postleitzahl")]
        public string GebaeudeadressePostleitzahl {
            get {
                return this.gebaeudeadressePostleitzahlField;
            }
            set {
                this.gebaeudeadressePostleitzahlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudeadresse-Ort")]
        public string GebaeudeadresseOrt {
            get {
                return this.gebaeudeadresseOrtField;
            }
            set {
                this.gebaeudeadresseOrtField = value;
            }
        }
        
        public string Ausstellervorname {
            get {
                return this.ausstellervornameField;
            }
            set {
                this.ausstellervornameField = value;
            }
        }
        
        public string Ausstellername {
            get {
                return this.ausstellernameField;
            }
            set {
                this.ausstellernameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Aussteller-Bezeichnung")]
        public string AusstellerBezeichnung {
            get {
                return this.ausstellerBezeichnungField;
            }
            set {
                this.ausstellerBezeichnungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Aussteller-Strasse-Nr")]
        public string AusstellerStrasseNr {
            get {
                return this.ausstellerStrasseNrField;
            }
            set {
                this.ausstellerStrasseNrField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Aussteller-PLZ")]
        public string AusstellerPLZ {
            get {
                return this.ausstellerPLZField;
            }
            set {
                this.ausstellerPLZField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Aussteller-Ort")]
        public string AusstellerOrt {
            get {
                return this.ausstellerOrtField;
            }
            set {
                this.ausstellerOrtField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zusatzinfos-beigefuegt")]
        public bool Zusatzinfosbeigefuegt {
            get {
                return this.zusatzinfosbeigefuegtField;
            }
            set {
                this.zusatzinfosbeigefuegtField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Angaben-erhaeltlich")]
        public string Angabenerhaeltlich {
            get {
                return this.angabenerhaeltlichField;
            }
            set {
                this.angabenerhaeltlichField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Ergaenzdende-Erlaeuterungen")]
        public string ErgaenzdendeErlaeuterungen {
            get {
                return this.ergaenzdendeErlaeuterungenField;
            }
            set {
                this.ergaenzdendeErlaeuterungenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("NWG-Diagramm-Daten")]
        public NWGAushangDaten NWGDiagrammDaten {
            get {
                return this.nWGDiagrammDatenField;
            }
            set {
                this.nWGDiagrammDatenField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="NWG-Aushang-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class NWGAushangDaten {
        
        private decimal nutzenergiebedarfHeizungDiagrammField;
        
        private decimal nutzenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal nutzenergiebedarfBeleuchtungDiagrammField;
        
        private decimal nutzenergiebedarfLueftungDiagrammField;
        
        private decimal nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        private decimal endenergiebedarfHeizungDiagrammField;
        
        private decimal endenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal endenergiebedarfBeleuchtungDiagrammField;
        
        private decimal endenergiebedarfLueftungDiagrammField;
        
        private decimal endenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        private decimal primaerenergiebedarfHeizungDiagrammField;
        
        private decimal primaerenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal primaerenergiebedarfBeleuchtungDiagrammField;
        
        private decimal primaerenergiebedarfLueftungDiagrammField;
        
        private decimal primaerenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Heizung-Diagramm")]
        public decimal NutzenergiebedarfHeizungDiagramm {
            get {
                return this.nutzenergiebedarfHeizungDiagrammField;
            }
            set {
                this.nutzenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal NutzenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.nutzenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.nutzenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Beleuchtung-Diagramm")]
        public decimal NutzenergiebedarfBeleuchtungDiagramm {
            get {
                return this.nutzenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.nutzenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Lueftung-Diagramm")]
        public decimal NutzenergiebedarfLueftungDiagramm {
            get {
                return this.nutzenergiebedarfLueftungDiagrammField;
            }
            set {
                this.nutzenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal NutzenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung-Diagramm")]
        public decimal EndenergiebedarfHeizungDiagramm {
            get {
                return this.endenergiebedarfHeizungDiagrammField;
            }
            set {
                this.endenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal EndenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.endenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung-Diagramm")]
        public decimal EndenergiebedarfBeleuchtungDiagramm {
            get {
                return this.endenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.endenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lueftung-Diagramm")]
        public decimal EndenergiebedarfLueftungDiagramm {
            get {
                return this.endenergiebedarfLueftungDiagrammField;
            }
            set {
                this.endenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal EndenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.endenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.endenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Heizung-Diagramm")]
        public decimal PrimaerenergiebedarfHeizungDiagramm {
            get {
                return this.primaerenergiebedarfHeizungDiagrammField;
            }
            set {
                this.primaerenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal PrimaerenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.primaerenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.primaerenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Beleuchtung-Diagramm")]
        public decimal PrimaerenergiebedarfBeleuchtungDiagramm {
            get {
                return this.primaerenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.primaerenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Lueftung-Diagramm")]
        public decimal PrimaerenergiebedarfLueftungDiagramm {
            get {
                return this.primaerenergiebedarfLueftungDiagrammField;
            }
            set {
                this.primaerenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal PrimaerenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class Modernisierungszeile {
        
        private int nummerField;
        
        private ModernisierungTeilenum bauteilAnlagenteilField;
        
        private string massnahmenbeschreibungField;
        
        private ModernisierungKombienum modernisierungskombinationField;
        
        private string amortisationField;
        
        private string spezifischeKostenField;
        
        public int Nummer {
            get {
                return this.nummerField;
            }
            set {
                this.nummerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Anlagenteil")]
        public ModernisierungTeilenum BauteilAnlagenteil {
            get {
                return this.bauteilAnlagenteilField;
            }
            set {
                this.bauteilAnlagenteilField = value;
            }
        }
        
        public string Massnahmenbeschreibung {
            get {
                return this.massnahmenbeschreibungField;
            }
            set {
                this.massnahmenbeschreibungField = value;
            }
        }
        
        public ModernisierungKombienum Modernisierungskombination {
            get {
                return this.modernisierungskombinationField;
            }
            set {
                this.modernisierungskombinationField = value;
            }
        }
        
        public string Amortisation {
            get {
                return this.amortisationField;
            }
            set {
                this.amortisationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("spezifische-Kosten")]
        public string spezifischeKosten {
            get {
                return this.spezifischeKostenField;
            }
            set {
                this.spezifischeKostenField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="RLT-Anlagen-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class RLTAnlagenDaten {
        
        private bool funktionZuluftField;
        
        private bool funktionAbluftField;
        
        private int wRGRueckwaermzahlField;
        
        private bool wRGRueckwaermzahlFieldSpecified;
        
        private bool funktionHeizregisterField;
        
        private bool funktionKuehlregisterField;
        
        private bool funktionDampfbefeuchterField;
        
        private bool funktionWasserbefeuchterField;
        
        private Energietraegerenum energietraegerBefeuchtungField;
        
        private bool energietraegerBefeuchtungFieldSpecified;
        
        private int anzahlbaugleicheField;
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Zuluft")]
        public bool FunktionZuluft {
            get {
                return this.funktionZuluftField;
            }
            set {
                this.funktionZuluftField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Abluft")]
        public bool FunktionAbluft {
            get {
                return this.funktionAbluftField;
            }
            set {
                this.funktionAbluftField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("WRG-Rueckwaermzahl")]
        public int WRGRueckwaermzahl {
            get {
                return this.wRGRueckwaermzahlField;
            }
            set {
                this.wRGRueckwaermzahlField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WRGRueckwaermzahlSpecified {
            get {
                return this.wRGRueckwaermzahlFieldSpecified;
            }
            set {
                this.wRGRueckwaermzahlFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Heizregister")]
        public bool FunktionHeizregister {
            get {
                return this.funktionHeizregisterField;
            }
            set {
                this.funktionHeizregisterField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Kuehlregister")]
        public bool FunktionKuehlregister {
            get {
                return this.funktionKuehlregisterField;
            }
            set {
                this.funktionKuehlregisterField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Dampfbefeuchter")]
        public bool FunktionDampfbefeuchter {
            get {
                return this.funktionDampfbefeuchterField;
            }
            set {
                this.funktionDampfbefeuchterField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Wasserbefeuchter")]
        public bool FunktionWasserbefeuchter {
            get {
                return this.funktionWasserbefeuchterField;
            }
            set {
                this.funktionWasserbefeuchterField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Befeuchtung")]
        public Energietraegerenum EnergietraegerBefeuchtung {
            get {
                return this.energietraegerBefeuchtungField;
            }
            set {
                this.energietraegerBefeuchtungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergietraegerBefeuchtungSpecified {
            get {
                return this.energietraegerBefeuchtungFieldSpecified;
            }
            set {
                this.energietraegerBefeuchtungFieldSpecified = value;
            }
        }
        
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteanlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class KaelteanlageDaten {
        
        private KaelteerzeugerTypenum kaelteerzeugerBauweiseField;
        
        private KaelteerzeugerRegelungenum kaelteerzeugerRegelungField;
        
        private Rueckkuehlungenum rueckkuehlungBauweiseField;
        
        private KaelteTemperaturniveauenum kaelteverteilungPrimaerkreisTemperaturField;
        
        private int nennkaelteleistungField;
        
        private string kaelteerzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        private Energietraegerenum energietraegerField;
        
        private decimal primaerenergiefaktorField;
        
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Bauweise")]
        public KaelteerzeugerTypenum KaelteerzeugerBauweise {
            get {
                return this.kaelteerzeugerBauweiseField;
            }
            set {
                this.kaelteerzeugerBauweiseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Regelung")]
        public KaelteerzeugerRegelungenum KaelteerzeugerRegelung {
            get {
                return this.kaelteerzeugerRegelungField;
            }
            set {
                this.kaelteerzeugerRegelungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Rueckkuehlung-Bauweise")]
        public Rueckkuehlungenum RueckkuehlungBauweise {
            get {
                return this.rueckkuehlungBauweiseField;
            }
            set {
                this.rueckkuehlungBauweiseField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kaelteverteilung-Primaerkreis-Temperatur")]
        public KaelteTemperaturniveauenum KaelteverteilungPrimaerkreisTemperatur {
            get {
                return this.kaelteverteilungPrimaerkreisTemperaturField;
            }
            set {
                this.kaelteverteilungPrimaerkreisTemperaturField = value;
            }
        }
        
        public int Nennkaelteleistung {
            get {
                return this.nennkaelteleistungField;
            }
            set {
                this.nennkaelteleistungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Baujahr", DataType="gYear")]
        public string KaelteerzeugerBaujahr {
            get {
                return this.kaelteerzeugerBaujahrField;
            }
            set {
                this.kaelteerzeugerBaujahrField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Anzahl-baugleiche")]
        public int Anzahlbaugleiche {
            get {
                return this.anzahlbaugleicheField;
            }
            set {
                this.anzahlbaugleicheField = value;
            }
        }
        
        public Energietraegerenum Energietraeger {
            get {
                return this.energietraegerField;
            }
            set {
                this.energietraegerField = value;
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zonen-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ZonenDaten {
        
        private string zonenbezeichnungField;
        
        private Nutzungenum nutzungField;
        
        private string anwenderspezifische_Nutzung_BezeichnungField;
        
        private string zonenbesonderheitenField;
        
        private int nettogrundflaecheZoneField;
        
        private decimal mittlerelichteRaumhoeheField;
        
        private Sonnenschutzenum[] sonnenschutzSystemField;
        
        private Lampenartenum[] beleuchtungsSystemField;
        
        private Beleuchtungsartenum beleuchtungsVerteilungField;
        
        private bool praesenzkontrolleKunstlichtField;
        
        private bool tageslichtabhaengigeKontrollsystemeField;
        
        private int endenergiebedarfHeizungField;
        
        private int endenergiebedarfKuehlungField;
        
        private int endenergiebedarfBefeuchtungField;
        
        private int endenergiebedarfTrinkwarmwasserField;
        
        private int endenergiebedarfBeleuchtungField;
        
        private int endenergiebedarfLufttransportField;
        
        private int endenergiebedarfHilfsenergieField;
        
        public string Zonenbezeichnung {
            get {
                return this.zonenbezeichnungField;
            }
            set {
                this.zonenbezeichnungField = value;
            }
        }
        
        public Nutzungenum Nutzung {
            get {
                return this.nutzungField;
            }
            set {
                this.nutzungField = value;
            }
        }
        
        public string Anwenderspezifische_Nutzung_Bezeichnung {
            get {
                return this.anwenderspezifische_Nutzung_BezeichnungField;
            }
            set {
                this.anwenderspezifische_Nutzung_BezeichnungField = value;
            }
        }
        
        public string Zonenbesonderheiten {
            get {
                return this.zonenbesonderheitenField;
            }
            set {
                this.zonenbesonderheitenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nettogrundflaeche-Zone")]
        public int NettogrundflaecheZone {
            get {
                return this.nettogrundflaecheZoneField;
            }
            set {
                this.nettogrundflaecheZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("mittlere-lichte-Raumhoehe")]
        public decimal mittlerelichteRaumhoehe {
            get {
                return this.mittlerelichteRaumhoeheField;
            }
            set {
                this.mittlerelichteRaumhoeheField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Sonnenschutz-System")]
        public Sonnenschutzenum[] SonnenschutzSystem {
            get {
                return this.sonnenschutzSystemField;
            }
            set {
                this.sonnenschutzSystemField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-System")]
        public Lampenartenum[] BeleuchtungsSystem {
            get {
                return this.beleuchtungsSystemField;
            }
            set {
                this.beleuchtungsSystemField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-Verteilung")]
        public Beleuchtungsartenum BeleuchtungsVerteilung {
            get {
                return this.beleuchtungsVerteilungField;
            }
            set {
                this.beleuchtungsVerteilungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Praesenzkontrolle-Kunstlicht")]
        public bool PraesenzkontrolleKunstlicht {
            get {
                return this.praesenzkontrolleKunstlichtField;
            }
            set {
                this.praesenzkontrolleKunstlichtField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Tageslichtabhaengige-Kontrollsysteme")]
        public bool TageslichtabhaengigeKontrollsysteme {
            get {
                return this.tageslichtabhaengigeKontrollsystemeField;
            }
            set {
                this.tageslichtabhaengigeKontrollsystemeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung")]
        public int EndenergiebedarfHeizung {
            get {
                return this.endenergiebedarfHeizungField;
            }
            set {
                this.endenergiebedarfHeizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung")]
        public int EndenergiebedarfKuehlung {
            get {
                return this.endenergiebedarfKuehlungField;
            }
            set {
                this.endenergiebedarfKuehlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Befeuchtung")]
        public int EndenergiebedarfBefeuchtung {
            get {
                return this.endenergiebedarfBefeuchtungField;
            }
            set {
                this.endenergiebedarfBefeuchtungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser")]
        public int EndenergiebedarfTrinkwarmwasser {
            get {
                return this.endenergiebedarfTrinkwarmwasserField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung")]
        public int EndenergiebedarfBeleuchtung {
            get {
                return this.endenergiebedarfBeleuchtungField;
            }
            set {
                this.endenergiebedarfBeleuchtungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lufttransport")]
        public int EndenergiebedarfLufttransport {
            get {
                return this.endenergiebedarfLufttransportField;
            }
            set {
                this.endenergiebedarfLufttransportField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie")]
        public int EndenergiebedarfHilfsenergie {
            get {
                return this.endenergiebedarfHilfsenergieField;
            }
            set {
                this.endenergiebedarfHilfsenergieField = value;
            }
        }
    }
}
