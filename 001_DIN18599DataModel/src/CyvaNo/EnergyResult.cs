namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResult {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsWithSharesAndListOfEnergyCarriers Absolute {
            get {
                return this.absoluteField;
            }
            set {
                this.absoluteField = value;
            }
        }
        
        private EnergyResultsWithSharesAndListOfEnergyCarriers absoluteField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsWithSharesAndListOfEnergyCarriers RelatedToArea {
            get {
                return this.relatedToAreaField;
            }
            set {
                this.relatedToAreaField = value;
            }
        }
        
        private EnergyResultsWithSharesAndListOfEnergyCarriers relatedToAreaField;
        
        public EnergyResult() {
            this.RelatedToArea = new EnergyResultsWithSharesAndListOfEnergyCarriers();
            this.Absolute = new EnergyResultsWithSharesAndListOfEnergyCarriers();
        }
    }
}
