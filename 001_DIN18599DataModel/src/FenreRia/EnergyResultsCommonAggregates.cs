namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultConversionAggregates))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DeliveredEnergy))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsCommonAggregates {
        
        private EnergyResult energyWithoutEnvironmentalWithoutAuxField;
        
        private EnergyResult energyWithoutEnvironmentalOnlyAuxField;
        
        private EnergyResult energyWithoutEnvironmentalIncludingAuxField;
        
        private enumCalorificValueUsed referenceSystemField;

        public EnergyResultsCommonAggregates() {
            this.energyWithoutEnvironmentalIncludingAuxField = new EnergyResult();
            this.energyWithoutEnvironmentalOnlyAuxField = new EnergyResult();
            this.energyWithoutEnvironmentalWithoutAuxField = new EnergyResult();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalWithoutAux {
            get {
                return this.energyWithoutEnvironmentalWithoutAuxField;
            }
            set {
                this.energyWithoutEnvironmentalWithoutAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalOnlyAux {
            get {
                return this.energyWithoutEnvironmentalOnlyAuxField;
            }
            set {
                this.energyWithoutEnvironmentalOnlyAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalIncludingAux {
            get {
                return this.energyWithoutEnvironmentalIncludingAuxField;
            }
            set {
                this.energyWithoutEnvironmentalIncludingAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCalorificValueUsed ReferenceSystem {
            get {
                return this.referenceSystemField;
            }
            set {
                this.referenceSystemField = value;
            }
        }
    }
}
