namespace TorlaFen.DataModel.EnEV {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Nichtwohngebaeude-Daten", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class NichtwohngebaeudeDaten : object {
        
        private string hauptnutzungGebaeudekategorieField;
        
        private int nettogrundflaecheField;
        
        private object itemField;

        public NichtwohngebaeudeDaten() {
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Hauptnutzung-Gebaeudekategorie")]
        public string HauptnutzungGebaeudekategorie {
            get {
                return this.hauptnutzungGebaeudekategorieField;
            }
            set {
                this.hauptnutzungGebaeudekategorieField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nettogrundflaeche")]
        public int Nettogrundflaeche {
            get {
                return this.nettogrundflaecheField;
            }
            set {
                this.nettogrundflaecheField = value;
            }
        }
        
        /// <remarks/>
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

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnore]
        public NichtwohngebaeudeBedarfsDaten ItemNichtwohngebaeudeBedarfsDaten {
            get {
                if (this.Item is NichtwohngebaeudeBedarfsDaten) {
                    return this.Item as NichtwohngebaeudeBedarfsDaten;
                }
                return null;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlIgnore]
        public NichtwohngebaeudeVerbrauchsDaten ItemNichtwohngebaeudeVerbrauchsDaten {
            get {
                if (this.Item is NichtwohngebaeudeVerbrauchsDaten) {
                    return this.Item as NichtwohngebaeudeVerbrauchsDaten;
                }
                return null;
            }
        }
    }
}
