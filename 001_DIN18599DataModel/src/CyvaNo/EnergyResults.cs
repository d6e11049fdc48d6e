namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyResults {
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DeliveredEnergy DeliveredEnergy {
            get {
                return this.deliveredEnergyField;
            }
            set {
                this.deliveredEnergyField = value;
            }
        }
        
        private DeliveredEnergy deliveredEnergyField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResult EnergyNeed {
            get {
                return this.energyNeedField;
            }
            set {
                this.energyNeedField = value;
            }
        }
        
        private EnergyResult energyNeedField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultPrimaryEnergyCO2 PrimaryEnergy {
            get {
                return this.primaryEnergyField;
            }
            set {
                this.primaryEnergyField = value;
            }
        }
        
        private EnergyResultPrimaryEnergyCO2 primaryEnergyField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultPrimaryEnergyCO2 CO2 {
            get {
                return this.cO2Field;
            }
            set {
                this.cO2Field = value;
            }
        }
        
        private EnergyResultPrimaryEnergyCO2 cO2Field;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<EnergySource> ResultsByEnergySource {
            get {
                return this.resultsByEnergySourceField;
            }
            set {
                this.resultsByEnergySourceField = value;
            }
        }

        private System.Collections.Generic.List<EnergySource> resultsByEnergySourceField;
        
        public EnergyResults() {
            this.resultsByEnergySourceField = new System.Collections.Generic.List<EnergySource>();
            this.CO2 = new EnergyResultPrimaryEnergyCO2();
            this.PrimaryEnergy = new EnergyResultPrimaryEnergyCO2();
            this.EnergyNeed = new EnergyResult();
            this.DeliveredEnergy = new DeliveredEnergy();
        }
    }
}
