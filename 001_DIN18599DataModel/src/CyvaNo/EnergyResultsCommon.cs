namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultPrimaryEnergyCO2))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DeliveredEnergy))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResultsCommon {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalWithoutAux {
            get {
                return this.energyWithoutEnvironmentalWithoutAuxField;
            }
            set {
                this.energyWithoutEnvironmentalWithoutAuxField = value;
            }
        }
        
        private EnergyResult energyWithoutEnvironmentalWithoutAuxField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalOnlyAux {
            get {
                return this.energyWithoutEnvironmentalOnlyAuxField;
            }
            set {
                this.energyWithoutEnvironmentalOnlyAuxField = value;
            }
        }
        
        private EnergyResult energyWithoutEnvironmentalOnlyAuxField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyWithoutEnvironmentalIncludingAux {
            get {
                return this.energyWithoutEnvironmentalIncludingAuxField;
            }
            set {
                this.energyWithoutEnvironmentalIncludingAuxField = value;
            }
        }
        
        private EnergyResult energyWithoutEnvironmentalIncludingAuxField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCalorificValueUsed ReferenceSystem {
            get {
                return this.referenceSystemField;
            }
            set {
                this.referenceSystemField = value;
            }
        }
        
        private enumCalorificValueUsed referenceSystemField;
        
        public EnergyResultsCommon() {
            this.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult();
            this.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult();
            this.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult();
        }
    }
}
