namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Heizung-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagHeizungDaten {
        
        private object[] itemsField;
        
        private ItemsChoiceType1[] itemsElementNameField;
        
        /// <remarks/>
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
        
        /// <remarks/>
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType1 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Leerstandszuschlag-nach-Bekanntmachung")]
        LeerstandszuschlagnachBekanntmachung,
        
        /// <remarks/>
        Zuschlagsfaktor,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("kein-Leerstand")]
        keinLeerstand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("witterungsbereinigter-Endenergieverbrauchsanteil-fuer-Heizung")]
        witterungsbereinigterEndenergieverbrauchsanteilfuerHeizung,
    }
}
