namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class NichtwohngebaeudeVerbrauchsDatenStromDaten {
        
        private bool stromverbrauchenthaeltZusatzheizungField;
        
        private bool stromverbrauchenthaeltWarmwasserField;
        
        private bool stromverbrauchenthaeltLueftungField;
        
        private bool stromverbrauchenthaeltBeleuchtungField;
        
        private bool stromverbrauchenthaeltKuehlungField;
        
        private bool stromverbrauchenthaeltSonstigesField;
        
        private ZeitraumStromDaten[] zeitraumStromField;
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Zusatzheizung")]
        public bool StromverbrauchenthaeltZusatzheizung {
            get {
                return this.stromverbrauchenthaeltZusatzheizungField;
            }
            set {
                this.stromverbrauchenthaeltZusatzheizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Warmwasser")]
        public bool StromverbrauchenthaeltWarmwasser {
            get {
                return this.stromverbrauchenthaeltWarmwasserField;
            }
            set {
                this.stromverbrauchenthaeltWarmwasserField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Lueftung")]
        public bool StromverbrauchenthaeltLueftung {
            get {
                return this.stromverbrauchenthaeltLueftungField;
            }
            set {
                this.stromverbrauchenthaeltLueftungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Beleuchtung")]
        public bool StromverbrauchenthaeltBeleuchtung {
            get {
                return this.stromverbrauchenthaeltBeleuchtungField;
            }
            set {
                this.stromverbrauchenthaeltBeleuchtungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Kuehlung")]
        public bool StromverbrauchenthaeltKuehlung {
            get {
                return this.stromverbrauchenthaeltKuehlungField;
            }
            set {
                this.stromverbrauchenthaeltKuehlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Sonstiges")]
        public bool StromverbrauchenthaeltSonstiges {
            get {
                return this.stromverbrauchenthaeltSonstigesField;
            }
            set {
                this.stromverbrauchenthaeltSonstigesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum-Strom")]
        public ZeitraumStromDaten[] ZeitraumStrom {
            get {
                return this.zeitraumStromField;
            }
            set {
                this.zeitraumStromField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Strom-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class ZeitraumStromDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int energieverbrauchStromField;
        
        private int energieverbrauchsanteilelektrischerzeugteKaelteField;
        
        private bool energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified;
        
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
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauch-Strom")]
        public int EnergieverbrauchStrom {
            get {
                return this.energieverbrauchStromField;
            }
            set {
                this.energieverbrauchStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-elektrisch-erzeugte-Kaelte")]
        public int EnergieverbrauchsanteilelektrischerzeugteKaelte {
            get {
                return this.energieverbrauchsanteilelektrischerzeugteKaelteField;
            }
            set {
                this.energieverbrauchsanteilelektrischerzeugteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergieverbrauchsanteilelektrischerzeugteKaelteSpecified {
            get {
                return this.energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified;
            }
            set {
                this.energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Heizung-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class LeerstandszuschlagHeizungDaten {
        
        private object[] itemsField;
        
        private ItemsChoiceType1[] itemsElementNameField;
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("Zuschlagsfaktor", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
        [System.Xml.Serialization.XmlElementAttribute("witterungsbereinigter-Endenergieverbrauchsanteil-fuer-Heizung", typeof(decimal))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")]
        public object[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ItemsElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemsChoiceType1[] ItemsElementName {
            get {
                return this.itemsElementNameField;
            }
            set {
                this.itemsElementNameField = value;
            }
        }
    }
}
