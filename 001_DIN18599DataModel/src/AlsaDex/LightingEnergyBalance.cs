namespace AlsaDex {
    using System.Xml.Serialization;
    using System.Runtime.InteropServices;
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LightingEnergyBalance", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class LightingEnergyBalance {
        
        private float totalConditionedAreaField;
        
        private float totalServicedAreaField;
        
        private BaseEnergyForConditionedAreas energyAbsoluteField;
        
        private BaseEnergyForConditionedAreas energyPerTotalAreaField;
        
        private BaseEnergyForConditionedAreas energyPerConditionedAreaField;
        
        private BaseEnergyForConditionedAreas expenditureNumberField;
        
        public LightingEnergyBalance() {
            this.expenditureNumberField = new BaseEnergyForConditionedAreas();
            this.energyPerConditionedAreaField = new BaseEnergyForConditionedAreas();
            this.energyPerTotalAreaField = new BaseEnergyForConditionedAreas();
            this.energyAbsoluteField = new BaseEnergyForConditionedAreas();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalConditionedArea {
            get {
                return this.totalConditionedAreaField;
            }
            set {
                this.totalConditionedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalServicedArea {
            get {
                return this.totalServicedAreaField;
            }
            set {
                this.totalServicedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyAbsolute {
            get {
                return this.energyAbsoluteField;
            }
            set {
                this.energyAbsoluteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyPerTotalArea {
            get {
                return this.energyPerTotalAreaField;
            }
            set {
                this.energyPerTotalAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas EnergyPerConditionedArea {
            get {
                return this.energyPerConditionedAreaField;
            }
            set {
                this.energyPerConditionedAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public BaseEnergyForConditionedAreas ExpenditureNumber {
            get {
                return this.expenditureNumberField;
            }
            set {
                this.expenditureNumberField = value;
            }
        }
    }
}
