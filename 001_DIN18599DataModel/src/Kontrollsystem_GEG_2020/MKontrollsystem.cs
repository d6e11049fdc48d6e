namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class EnergietraegerDaten {
        
        private object itemField;
        
        private decimal untererHeizwertField;
        
        private decimal primaerenergiefaktorField;
        
        private int emissionsfaktorField;
        
        private ZeitraumDaten[] zeitraumField;
        
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Verbrauch", typeof(EnergietraegerVerbrauchenum))]
        [System.Xml.Serialization.XmlElementAttribute("Sonstiger-Energietraeger-Verbrauch", typeof(string))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Unterer-Heizwert")]
        public decimal UntererHeizwert {
            get {
                return this.untererHeizwertField;
            }
            set {
                this.untererHeizwertField = value;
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
        
        public int Emissionsfaktor {
            get {
                return this.emissionsfaktorField;
            }
            set {
                this.emissionsfaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum")]
        public ZeitraumDaten[] Zeitraum {
            get {
                return this.zeitraumField;
            }
            set {
                this.zeitraumField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class ZeitraumDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int verbrauchteMengeField;
        
        private int energieverbrauchField;
        
        private int energieverbrauchsanteilWarmwasserzentralField;
        
        private Warmwasserwertermittlungenum warmwasserwertermittlungField;
        
        private int energieverbrauchsanteilthermischerzeugteKaelteField;
        
        private bool energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified;
        
        private int energieverbrauchsanteilHeizungField;
        
        private decimal klimafaktorField;
        
        private int verbrauchswertkWhStromField;
        
        private bool verbrauchswertkWhStromFieldSpecified;
        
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
        
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchte-Menge")]
        public int VerbrauchteMenge {
            get {
                return this.verbrauchteMengeField;
            }
            set {
                this.verbrauchteMengeField = value;
            }
        }
        
        public int Energieverbrauch {
            get {
                return this.energieverbrauchField;
            }
            set {
                this.energieverbrauchField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-Warmwasser-zentral")]
        public int EnergieverbrauchsanteilWarmwasserzentral {
            get {
                return this.energieverbrauchsanteilWarmwasserzentralField;
            }
            set {
                this.energieverbrauchsanteilWarmwasserzentralField = value;
            }
        }
        
        public Warmwasserwertermittlungenum Warmwasserwertermittlung {
            get {
                return this.warmwasserwertermittlungField;
            }
            set {
                this.warmwasserwertermittlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-thermisch-erzeugte-Kaelte")]
        public int EnergieverbrauchsanteilthermischerzeugteKaelte {
            get {
                return this.energieverbrauchsanteilthermischerzeugteKaelteField;
            }
            set {
                this.energieverbrauchsanteilthermischerzeugteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergieverbrauchsanteilthermischerzeugteKaelteSpecified {
            get {
                return this.energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified;
            }
            set {
                this.energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-Heizung")]
        public int EnergieverbrauchsanteilHeizung {
            get {
                return this.energieverbrauchsanteilHeizungField;
            }
            set {
                this.energieverbrauchsanteilHeizungField = value;
            }
        }
        
        public decimal Klimafaktor {
            get {
                return this.klimafaktorField;
            }
            set {
                this.klimafaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchswert-kWh-Strom")]
        public int VerbrauchswertkWhStrom {
            get {
                return this.verbrauchswertkWhStromField;
            }
            set {
                this.verbrauchswertkWhStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VerbrauchswertkWhStromSpecified {
            get {
                return this.verbrauchswertkWhStromFieldSpecified;
            }
            set {
                this.verbrauchswertkWhStromFieldSpecified = value;
            }
        }
    }
}
