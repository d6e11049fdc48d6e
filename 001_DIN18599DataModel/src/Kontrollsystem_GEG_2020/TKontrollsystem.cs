namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nutzung-Gebaeudekategorie-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class NutzungGebaeudekategorieDaten {
        
        private NutzungGebaeudekategorieenum gebaeudekategorieField;
        
        private int flaechenanteilNutzungField;
        
        private decimal vergleichswertWaermeField;
        
        private decimal vergleichswertStromField;
        
        public NutzungGebaeudekategorieenum Gebaeudekategorie {
            get {
                return this.gebaeudekategorieField;
            }
            set {
                this.gebaeudekategorieField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Flaechenanteil-Nutzung")]
        public int FlaechenanteilNutzung {
            get {
                return this.flaechenanteilNutzungField;
            }
            set {
                this.flaechenanteilNutzungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Waerme")]
        public decimal VergleichswertWaerme {
            get {
                return this.vergleichswertWaermeField;
            }
            set {
                this.vergleichswertWaermeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Strom")]
        public decimal VergleichswertStrom {
            get {
                return this.vergleichswertStromField;
            }
            set {
                this.vergleichswertStromField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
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
