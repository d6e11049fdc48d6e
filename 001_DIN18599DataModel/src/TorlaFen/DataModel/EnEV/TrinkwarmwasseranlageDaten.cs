namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Trinkwarmwasseranlage-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class TrinkwarmwasseranlageDaten {
        
        private object itemField;
        
        private string trinkwarmwassererzeugerBaujahrField;
        
        private int anzahlbaugleicheField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Bauweise-18599", typeof(TrinkwarmwassererzeugerTyp18599enum))]
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Bauweise-4701", typeof(TrinkwarmwassererzeugerTyp4701enum))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Trinkwarmwassererzeuger-Baujahr", DataType="gYear")]
        public string TrinkwarmwassererzeugerBaujahr {
            get {
                return this.trinkwarmwassererzeugerBaujahrField;
            }
            set {
                this.trinkwarmwassererzeugerBaujahrField = value;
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
