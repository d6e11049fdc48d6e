namespace Kontrollsystem_GEG_2020 {
    using System.Xml.Serialization;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public partial class WohngebaeudeDaten {
        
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
    }
}
