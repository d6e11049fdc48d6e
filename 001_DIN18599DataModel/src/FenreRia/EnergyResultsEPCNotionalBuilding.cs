namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsEPCNotionalBuilding {
        
        private float cO2Field;
        
        private EnergyResultsEPC deliveredEnergyField;
        
        private Q_P_max q_P_maxField;

        public EnergyResultsEPCNotionalBuilding() {
            this.q_P_maxField = new Q_P_max();
            this.deliveredEnergyField = new EnergyResultsEPC();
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
        public EnergyResultsEPC DeliveredEnergy {
            get {
                return this.deliveredEnergyField;
            }
            set {
                this.deliveredEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Q_P_max Q_P_max {
            get {
                return this.q_P_maxField;
            }
            set {
                this.q_P_maxField = value;
            }
        }
    }
}
