namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsEPCAssessedObject {
        
        private float cO2Field;
        
        private float q_PField;
        
        private DeliveredEnergyResultsEPCAssessedObject deliveredEnergyField;

        public EnergyResultsEPCAssessedObject() {
            this.deliveredEnergyField = new DeliveredEnergyResultsEPCAssessedObject();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2 {
            get {
                return this.cO2Field;
            }
            set {
                this.cO2Field = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Q_P {
            get {
                return this.q_PField;
            }
            set {
                this.q_PField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DeliveredEnergyResultsEPCAssessedObject DeliveredEnergy {
            get {
                return this.deliveredEnergyField;
            }
            set {
                this.deliveredEnergyField = value;
            }
        }
    }
}
