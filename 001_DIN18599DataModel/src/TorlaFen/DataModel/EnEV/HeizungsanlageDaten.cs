namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizungsanlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Vers" +
        "ionsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class HeizungsanlageDaten {
        
        private object itemField;
        
        private int nennleistungField;
        
        private string waermeerzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        private Energietraegerenum energietraegerField;
        
        private decimal primaerenergiefaktorField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Bauweise-18599", typeof(HeizwaermeerzeugerTyp18599enum))]
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Bauweise-4701", typeof(HeizwaermeerzeugerTyp4701enum))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        public int Nennleistung {
            get {
                return this.nennleistungField;
            }
            set {
                this.nennleistungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Waermeerzeuger-Baujahr", DataType="gYear")]
        public string WaermeerzeugerBaujahr {
            get {
                return this.waermeerzeugerBaujahrField;
            }
            set {
                this.waermeerzeugerBaujahrField = value;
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
