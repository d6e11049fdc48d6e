namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class CHPUnitInBuilding {
        
        private float cHPShareInCombinedGenerationField;
        
        private float electricalPowerOfCHPField;
        
        private float thermalPowerOfCHPField;
        
        private float totalEfficiencyOfCHPField;
        
        private TypesOfCHP typeOfCHPField;
        
        private UtilityEnergy heatProductionField;
        
        public CHPUnitInBuilding() {
            this.heatProductionField = new UtilityEnergy();
            this.typeOfCHPField = new TypesOfCHP();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CHPShareInCombinedGeneration {
            get {
                return this.cHPShareInCombinedGenerationField;
            }
            set {
                this.cHPShareInCombinedGenerationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalPowerOfCHP {
            get {
                return this.electricalPowerOfCHPField;
            }
            set {
                this.electricalPowerOfCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ThermalPowerOfCHP {
            get {
                return this.thermalPowerOfCHPField;
            }
            set {
                this.thermalPowerOfCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalEfficiencyOfCHP {
            get {
                return this.totalEfficiencyOfCHPField;
            }
            set {
                this.totalEfficiencyOfCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TypesOfCHP TypeOfCHP {
            get {
                return this.typeOfCHPField;
            }
            set {
                this.typeOfCHPField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UtilityEnergy HeatProduction {
            get {
                return this.heatProductionField;
            }
            set {
                this.heatProductionField = value;
            }
        }
    }
}
