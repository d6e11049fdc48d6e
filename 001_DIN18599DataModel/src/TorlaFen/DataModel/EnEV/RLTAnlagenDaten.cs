namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="RLT-Anlagen-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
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
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Zuluft")]
        public bool FunktionZuluft {
            get {
                return this.funktionZuluftField;
            }
            set {
                this.funktionZuluftField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Abluft")]
        public bool FunktionAbluft {
            get {
                return this.funktionAbluftField;
            }
            set {
                this.funktionAbluftField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("WRG-Rueckwaermzahl")]
        public int WRGRueckwaermzahl {
            get {
                return this.wRGRueckwaermzahlField;
            }
            set {
                this.wRGRueckwaermzahlField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool WRGRueckwaermzahlSpecified {
            get {
                return this.wRGRueckwaermzahlFieldSpecified;
            }
            set {
                this.wRGRueckwaermzahlFieldSpecified = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Heizregister")]
        public bool FunktionHeizregister {
            get {
                return this.funktionHeizregisterField;
            }
            set {
                this.funktionHeizregisterField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Kuehlregister")]
        public bool FunktionKuehlregister {
            get {
                return this.funktionKuehlregisterField;
            }
            set {
                this.funktionKuehlregisterField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Dampfbefeuchter")]
        public bool FunktionDampfbefeuchter {
            get {
                return this.funktionDampfbefeuchterField;
            }
            set {
                this.funktionDampfbefeuchterField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Funktion-Wasserbefeuchter")]
        public bool FunktionWasserbefeuchter {
            get {
                return this.funktionWasserbefeuchterField;
            }
            set {
                this.funktionWasserbefeuchterField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Befeuchtung")]
        public Energietraegerenum EnergietraegerBefeuchtung {
            get {
                return this.energietraegerBefeuchtungField;
            }
            set {
                this.energietraegerBefeuchtungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergietraegerBefeuchtungSpecified {
            get {
                return this.energietraegerBefeuchtungFieldSpecified;
            }
            set {
                this.energietraegerBefeuchtungFieldSpecified = value;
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
