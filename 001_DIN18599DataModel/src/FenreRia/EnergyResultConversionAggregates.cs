namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class EnergyResultConversionAggregates : EnergyResultsCommonAggregates {
        
        private EnergyResultConversion producedAndUsedThermalEnergiesField;
        
        private EnergyResultConversion electricalEnergyDemandField;
        
        private EnergyResultConversion electricalEnergyProducedField;
        
        private EnergyResultConversion electricalEnergyUsedProducedField;
        
        private EnergyResultConversion electricalEnergyInField;
        
        private EnergyResultConversion otherEnergySourcesField;
        
        public EnergyResultConversionAggregates() {
            this.otherEnergySourcesField = new EnergyResultConversion();
            this.electricalEnergyInField = new EnergyResultConversion();
            this.electricalEnergyUsedProducedField = new EnergyResultConversion();
            this.electricalEnergyProducedField = new EnergyResultConversion();
            this.electricalEnergyDemandField = new EnergyResultConversion();
            this.producedAndUsedThermalEnergiesField = new EnergyResultConversion();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion ProducedAndUsedThermalEnergies {
            get {
                return this.producedAndUsedThermalEnergiesField;
            }
            set {
                this.producedAndUsedThermalEnergiesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion ElectricalEnergyDemand {
            get {
                return this.electricalEnergyDemandField;
            }
            set {
                this.electricalEnergyDemandField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion ElectricalEnergyProduced {
            get {
                return this.electricalEnergyProducedField;
            }
            set {
                this.electricalEnergyProducedField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion ElectricalEnergyUsedProduced {
            get {
                return this.electricalEnergyUsedProducedField;
            }
            set {
                this.electricalEnergyUsedProducedField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion ElectricalEnergyIn {
            get {
                return this.electricalEnergyInField;
            }
            set {
                this.electricalEnergyInField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultConversion OtherEnergySources {
            get {
                return this.otherEnergySourcesField;
            }
            set {
                this.otherEnergySourcesField = value;
            }
        }
    }
}
