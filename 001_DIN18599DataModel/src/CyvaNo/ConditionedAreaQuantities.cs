namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ConditionedAreaQuantities {
        
        private float coolingField;
        
        private float dHWField;
        
        private float heatingField;
        
        private bool isReferenceAreaField;
        
        private bool isThermalConditionedField;
        
        private float lightingField;
        
        private float mechanicalVentilationField;
        
        private float netAreaField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Cooling {
            get {
                return this.coolingField;
            }
            set {
                this.coolingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Heating {
            get {
                return this.heatingField;
            }
            set {
                this.heatingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsReferenceArea {
            get {
                return this.isReferenceAreaField;
            }
            set {
                this.isReferenceAreaField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsThermalConditioned {
            get {
                return this.isThermalConditionedField;
            }
            set {
                this.isThermalConditionedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MechanicalVentilation {
            get {
                return this.mechanicalVentilationField;
            }
            set {
                this.mechanicalVentilationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetArea {
            get {
                return this.netAreaField;
            }
            set {
                this.netAreaField = value;
            }
        }
    }
}
