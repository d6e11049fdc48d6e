namespace Kontrollsystem_GEG_2024 {
    using System.Xml.Serialization;


    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="GEG-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    [System.Xml.Serialization.XmlRootAttribute("GEG-Energieausweis", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", IsNullable=false)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class GEGDaten {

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
}
