namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsEPCZone {
        
        private EnergyResultsForServicesAndByCarriers energyWithoutEnvironmentalOnlyAuxField;
        
        private EnergyResultsForServicesAndByCarriers energyWithoutEnvironmentalWithoutAuxField;

        public EnergyResultsEPCZone() {
            this.energyWithoutEnvironmentalWithoutAuxField = new EnergyResultsForServicesAndByCarriers();
            this.energyWithoutEnvironmentalOnlyAuxField = new EnergyResultsForServicesAndByCarriers();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers EnergyWithoutEnvironmentalOnlyAux {
            get {
                return this.energyWithoutEnvironmentalOnlyAuxField;
            }
            set {
                this.energyWithoutEnvironmentalOnlyAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers EnergyWithoutEnvironmentalWithoutAux {
            get {
                return this.energyWithoutEnvironmentalWithoutAuxField;
            }
            set {
                this.energyWithoutEnvironmentalWithoutAuxField = value;
            }
        }
    }
}
