namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteanlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versio" +
        "nsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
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
        
        [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.R4)]
        private decimal primaerenergiefaktorField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Bauweise")]
        public KaelteerzeugerTypenum KaelteerzeugerBauweise {
            get {
                return this.kaelteerzeugerBauweiseField;
            }
            set {
                this.kaelteerzeugerBauweiseField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Regelung")]
        public KaelteerzeugerRegelungenum KaelteerzeugerRegelung {
            get {
                return this.kaelteerzeugerRegelungField;
            }
            set {
                this.kaelteerzeugerRegelungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Rueckkuehlung-Bauweise")]
        public Rueckkuehlungenum RueckkuehlungBauweise {
            get {
                return this.rueckkuehlungBauweiseField;
            }
            set {
                this.rueckkuehlungBauweiseField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kaelteverteilung-Primaerkreis-Temperatur")]
        public KaelteTemperaturniveauenum KaelteverteilungPrimaerkreisTemperatur {
            get {
                return this.kaelteverteilungPrimaerkreisTemperaturField;
            }
            set {
                this.kaelteverteilungPrimaerkreisTemperaturField = value;
            }
        }
        
        /// <remarks/>
        public int Nennkaelteleistung {
            get {
                return this.nennkaelteleistungField;
            }
            set {
                this.nennkaelteleistungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kaelteerzeuger-Baujahr", DataType="gYear")]
        public string KaelteerzeugerBaujahr {
            get {
                return this.kaelteerzeugerBaujahrField;
            }
            set {
                this.kaelteerzeugerBaujahrField = value;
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
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiefaktorField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiefaktorField = value;
            }
        }
    }
}
