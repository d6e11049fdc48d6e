namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class DeliveredEnergy : EnergyResultsCommonAggregates {
        
        private EnergyResult producedAndUsedThermalEnergiesField;
        
        private EnergyResult electricalEnergyDemandField;
        
        private EnergyResult electricalEnergyProducedField;
        
        private EnergyResult electricalEnergyUsedProducedField;
        
        private EnergyResult otherEnergySourcesField;
        
        private EnergyResult energyIncludingEnvironmentalWithoutAuxField;
        
        private EnergyResult energyIncludingEnvironmentalOnlyAuxField;
        
        private EnergyResult energyIncludingEnvironmentalIncludingAuxField;
        
        private EnergyResult electricalEnergyInField;

        public DeliveredEnergy() {
            this.electricalEnergyInField = new EnergyResult();
            this.energyIncludingEnvironmentalIncludingAuxField = new EnergyResult();
            this.energyIncludingEnvironmentalOnlyAuxField = new EnergyResult();
            this.energyIncludingEnvironmentalWithoutAuxField = new EnergyResult();
            this.otherEnergySourcesField = new EnergyResult();
            this.electricalEnergyUsedProducedField = new EnergyResult();
            this.electricalEnergyProducedField = new EnergyResult();
            this.electricalEnergyDemandField = new EnergyResult();
            this.producedAndUsedThermalEnergiesField = new EnergyResult();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ProducedAndUsedThermalEnergies {
            get {
                return this.producedAndUsedThermalEnergiesField;
            }
            set {
                this.producedAndUsedThermalEnergiesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ElectricalEnergyDemand {
            get {
                return this.electricalEnergyDemandField;
            }
            set {
                this.electricalEnergyDemandField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ElectricalEnergyProduced {
            get {
                return this.electricalEnergyProducedField;
            }
            set {
                this.electricalEnergyProducedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ElectricalEnergyUsedProduced {
            get {
                return this.electricalEnergyUsedProducedField;
            }
            set {
                this.electricalEnergyUsedProducedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult OtherEnergySources {
            get {
                return this.otherEnergySourcesField;
            }
            set {
                this.otherEnergySourcesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyIncludingEnvironmentalWithoutAux {
            get {
                return this.energyIncludingEnvironmentalWithoutAuxField;
            }
            set {
                this.energyIncludingEnvironmentalWithoutAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyIncludingEnvironmentalOnlyAux {
            get {
                return this.energyIncludingEnvironmentalOnlyAuxField;
            }
            set {
                this.energyIncludingEnvironmentalOnlyAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyIncludingEnvironmentalIncludingAux {
            get {
                return this.energyIncludingEnvironmentalIncludingAuxField;
            }
            set {
                this.energyIncludingEnvironmentalIncludingAuxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ElectricalEnergyIn {
            get {
                return this.electricalEnergyInField;
            }
            set {
                this.electricalEnergyInField = value;
            }
        }
    }
}
