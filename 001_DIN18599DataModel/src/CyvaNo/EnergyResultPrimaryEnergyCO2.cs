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
    public class EnergyResultPrimaryEnergyCO2 : EnergyResultsCommon {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion ProducedAndUsedThermalEnergies {
            get {
                return this.producedAndUsedThermalEnergiesField;
            }
            set {
                this.producedAndUsedThermalEnergiesField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion producedAndUsedThermalEnergiesField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion ElectricalEnergyDemand {
            get {
                return this.electricalEnergyDemandField;
            }
            set {
                this.electricalEnergyDemandField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion electricalEnergyDemandField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion ElectricalEnergyProduced {
            get {
                return this.electricalEnergyProducedField;
            }
            set {
                this.electricalEnergyProducedField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion electricalEnergyProducedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion ElectricalEnergyUsedProduced {
            get {
                return this.electricalEnergyUsedProducedField;
            }
            set {
                this.electricalEnergyUsedProducedField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion electricalEnergyUsedProducedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion ElectricalEnergyIn {
            get {
                return this.electricalEnergyInField;
            }
            set {
                this.electricalEnergyInField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion electricalEnergyInField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultAbsoluteOrRelatedToAreaConversion OtherEnergySources {
            get {
                return this.otherEnergySourcesField;
            }
            set {
                this.otherEnergySourcesField = value;
            }
        }
        
        private EnergyResultAbsoluteOrRelatedToAreaConversion otherEnergySourcesField;
        
        public EnergyResultPrimaryEnergyCO2() {
            this.OtherEnergySources = new EnergyResultAbsoluteOrRelatedToAreaConversion();
            this.ElectricalEnergyIn = new EnergyResultAbsoluteOrRelatedToAreaConversion();
            this.ElectricalEnergyUsedProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion();
            this.ElectricalEnergyProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion();
            this.ElectricalEnergyDemand = new EnergyResultAbsoluteOrRelatedToAreaConversion();
            this.ProducedAndUsedThermalEnergies = new EnergyResultAbsoluteOrRelatedToAreaConversion();
        }
    }
}
