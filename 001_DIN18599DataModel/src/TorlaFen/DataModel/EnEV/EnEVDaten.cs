namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="EnEV-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016" +
        "-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlRootAttribute("EnEV-Energieausweis", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-0" +
        "6-30.xsd", IsNullable=false)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnEVDaten {
        
        private GebaeudebezDaten gebaeudebezogeneDatenField;
        
        private anonymeEnEVDaten energieausweisDatenField;
        
        private Signature pruefsummeField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudebezogene-Daten")]
        public GebaeudebezDaten GebaeudebezogeneDaten {
            get {
                return this.gebaeudebezogeneDatenField;
            }
            set {
                this.gebaeudebezogeneDatenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Energieausweis-Daten")]
        public anonymeEnEVDaten EnergieausweisDaten {
            get {
                return this.energieausweisDatenField;
            }
            set {
                this.energieausweisDatenField = value;
            }
        }
        
        /// <remarks/>
        public Signature Pruefsumme {
            get {
                return this.pruefsummeField;
            }
            set {
                this.pruefsummeField = value;
            }
        }
    }
}
