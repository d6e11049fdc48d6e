namespace CyvaNo {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class SystemPart : Designation {
        
        private BalancingOfGeneratedEnergy balancingOfGeneratedEnergyField;
        
        private CharacteristicGeometry suppliedAreaGeometryField;
        
        private HVACEnergyResults energyResultsField;
        
        private Integration integrationField;
        
        private Specification specificationField;
        
        private SystemInfo systemInfoField;
        
        private TechnicalCharacteristic technicalCharacteristicField;
        
        public SystemPart() {
            this.technicalCharacteristicField = new TechnicalCharacteristic();
            this.systemInfoField = new SystemInfo();
            this.specificationField = new Specification();
            this.integrationField = new Integration();
            this.energyResultsField = new HVACEnergyResults();
            this.suppliedAreaGeometryField = new CharacteristicGeometry();
            this.balancingOfGeneratedEnergyField = new BalancingOfGeneratedEnergy();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BalancingOfGeneratedEnergy BalancingOfGeneratedEnergy {
            get {
                return this.balancingOfGeneratedEnergyField;
            }
            set {
                this.balancingOfGeneratedEnergyField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CharacteristicGeometry SuppliedAreaGeometry {
            get {
                return this.suppliedAreaGeometryField;
            }
            set {
                this.suppliedAreaGeometryField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyResults EnergyResults {
            get {
                return this.energyResultsField;
            }
            set {
                this.energyResultsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Integration Integration {
            get {
                return this.integrationField;
            }
            set {
                this.integrationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Specification Specification {
            get {
                return this.specificationField;
            }
            set {
                this.specificationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SystemInfo SystemInfo {
            get {
                return this.systemInfoField;
            }
            set {
                this.systemInfoField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TechnicalCharacteristic TechnicalCharacteristic {
            get {
                return this.technicalCharacteristicField;
            }
            set {
                this.technicalCharacteristicField = value;
            }
        }
    }
}
