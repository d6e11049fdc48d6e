namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Bekanntmachung-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class LeerstandszuschlagBekanntmachungDaten {
        
        private decimal leerstandsfaktorField;
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int leerstandszuschlagkWhField;
        
        private decimal primaerenergiefaktorField;
        
        public decimal Leerstandsfaktor {
            get {
                return this.leerstandsfaktorField;
            }
            set {
                this.leerstandsfaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-kWh")]
        public int LeerstandszuschlagkWh {
            get {
                return this.leerstandszuschlagkWhField;
            }
            set {
                this.leerstandszuschlagkWhField = value;
            }
        }
        
        public decimal Primaerenergiefaktor {
            get {
                return this.primaerenergiefaktorField;
            }
            set {
                this.primaerenergiefaktorField = value;
            }
        }
    }
}
