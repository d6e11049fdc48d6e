namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-thermisch-erzeugte-Kaelte-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class LeerstandszuschlagthermischerzeugteKaelteDaten {
        
        private object itemField;
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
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
