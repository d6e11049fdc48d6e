namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class DeliveredEnergy : EnergyResultsCommon {
        private EnergyResult producedAndUsedThermalEnergiesField;
        
        private EnergyResult electricalEnergyDemandField;
        
        private EnergyResult electricalEnergyEnergyProducedField;
        
        private EnergyResult electricalEnergyEnergyUsedProducedField;
        
        private EnergyResult otherEnergySourcesField;
        
        private EnergyResult energyIncludingEnvironmentalWithoutAuxField;
        
        private EnergyResult energyIncludingEnvironmentalOnlyAuxField;
        
        private EnergyResult energyIncludingEnvironmentalIncludingAuxField;
        
        private EnergyResult electricalEnergyEnergyInField;
        
        public DeliveredEnergy() {
            this.electricalEnergyEnergyInField = new EnergyResult();
            this.energyIncludingEnvironmentalIncludingAuxField = new EnergyResult();
            this.energyIncludingEnvironmentalOnlyAuxField = new EnergyResult();
            this.energyIncludingEnvironmentalWithoutAuxField = new EnergyResult();
            this.otherEnergySourcesField = new EnergyResult();
            this.electricalEnergyEnergyUsedProducedField = new EnergyResult();
            this.electricalEnergyEnergyProducedField = new EnergyResult();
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
        public EnergyResult ElectricalEnergyEnergyProduced {
            get {
                return this.electricalEnergyEnergyProducedField;
            }
            set {
                this.electricalEnergyEnergyProducedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult ElectricalEnergyEnergyUsedProduced {
            get {
                return this.electricalEnergyEnergyUsedProducedField;
            }
            set {
                this.electricalEnergyEnergyUsedProducedField = value;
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
        public EnergyResult ElectricalEnergyEnergyIn {
            get {
                return this.electricalEnergyEnergyInField;
            }
            set {
                this.electricalEnergyEnergyInField = value;
            }
        }
    }
}
