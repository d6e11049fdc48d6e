namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class LightingCharacteristics : BaseBoundaryCondition {
        
        private float ratedElectricalEfficiencyField;
        
        private float ratedElectricalEfficiencyCharacteristicValueField;
        
        private float ratedElectricalEfficiencyPerAreaField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiency {
            get {
                return this.ratedElectricalEfficiencyField;
            }
            set {
                this.ratedElectricalEfficiencyField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiencyCharacteristicValue {
            get {
                return this.ratedElectricalEfficiencyCharacteristicValueField;
            }
            set {
                this.ratedElectricalEfficiencyCharacteristicValueField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RatedElectricalEfficiencyPerArea {
            get {
                return this.ratedElectricalEfficiencyPerAreaField;
            }
            set {
                this.ratedElectricalEfficiencyPerAreaField = value;
            }
        }
    }
}
