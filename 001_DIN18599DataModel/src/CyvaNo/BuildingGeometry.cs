namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingGeometry : BaseBuildingGeometry {
        
        private ConditionedAreaQuantities thermalConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreaSharesField;
        
        private ConditionedAreaQuantities totalAreasField;
        
        private ConditionedAreaQuantities totalAreaSharesField;
        
        private ConditionedAreaQuantities thermalConditionedAreaSharesField;
        
        private ConditionedAreaQuantities livingAreaField;
        
        private ConditionedAreaQuantities calculatedAreaField;
        
        public BuildingGeometry() {
            this.calculatedAreaField = new ConditionedAreaQuantities();
            this.livingAreaField = new ConditionedAreaQuantities();
            this.thermalConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreasField = new ConditionedAreaQuantities();
            this.notConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.notConditionedAreasField = new ConditionedAreaQuantities();
            this.thermalConditionedAreasField = new ConditionedAreaQuantities();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreas {
            get {
                return this.thermalConditionedAreasField;
            }
            set {
                this.thermalConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreas {
            get {
                return this.notConditionedAreasField;
            }
            set {
                this.notConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreaShares {
            get {
                return this.notConditionedAreaSharesField;
            }
            set {
                this.notConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreas {
            get {
                return this.totalAreasField;
            }
            set {
                this.totalAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreaShares {
            get {
                return this.totalAreaSharesField;
            }
            set {
                this.totalAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreaShares {
            get {
                return this.thermalConditionedAreaSharesField;
            }
            set {
                this.thermalConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities LivingArea {
            get {
                return this.livingAreaField;
            }
            set {
                this.livingAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities CalculatedArea {
            get {
                return this.calculatedAreaField;
            }
            set {
                this.calculatedAreaField = value;
            }
        }
    }
}
