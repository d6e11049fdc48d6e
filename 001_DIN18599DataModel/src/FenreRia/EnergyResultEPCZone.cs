namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultEPCZone : Code {
        
        private EnergyResultsEPCZone deliveredEnergyAssessedObjectField;
        
        private EnergyResultsEPCZone deliveredEnergyNotionalBuildingField;

        public EnergyResultEPCZone() {
            this.deliveredEnergyNotionalBuildingField = new EnergyResultsEPCZone();
            this.deliveredEnergyAssessedObjectField = new EnergyResultsEPCZone();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsEPCZone DeliveredEnergyAssessedObject {
            get {
                return this.deliveredEnergyAssessedObjectField;
            }
            set {
                this.deliveredEnergyAssessedObjectField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsEPCZone DeliveredEnergyNotionalBuilding {
            get {
                return this.deliveredEnergyNotionalBuildingField;
            }
            set {
                this.deliveredEnergyNotionalBuildingField = value;
            }
        }
    }
}
