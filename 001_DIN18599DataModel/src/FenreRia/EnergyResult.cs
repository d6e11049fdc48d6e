namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResult {
        
        private EnergyResultWithShareAndEnergyCarriers absoluteField;
        
        private EnergyResultWithShareAndEnergyCarriers relatedToAreaField;

        public EnergyResult() {
            this.relatedToAreaField = new EnergyResultWithShareAndEnergyCarriers();
            this.absoluteField = new EnergyResultWithShareAndEnergyCarriers();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultWithShareAndEnergyCarriers Absolute {
            get {
                return this.absoluteField;
            }
            set {
                this.absoluteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultWithShareAndEnergyCarriers RelatedToArea {
            get {
                return this.relatedToAreaField;
            }
            set {
                this.relatedToAreaField = value;
            }
        }
    }
}
