namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ControlCharacteristics {
        private bool constantField;
        
        private bool coolLoadDependantField;
        
        private bool demandDependantField;
        
        private bool demandDrivenField;
        
        private bool withoutToleranceField;
        
        private bool withToleranceField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Constant {
            get {
                return this.constantField;
            }
            set {
                this.constantField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CoolLoadDependant {
            get {
                return this.coolLoadDependantField;
            }
            set {
                this.coolLoadDependantField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool DemandDependant {
            get {
                return this.demandDependantField;
            }
            set {
                this.demandDependantField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool DemandDriven {
            get {
                return this.demandDrivenField;
            }
            set {
                this.demandDrivenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithoutTolerance {
            get {
                return this.withoutToleranceField;
            }
            set {
                this.withoutToleranceField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithTolerance {
            get {
                return this.withToleranceField;
            }
            set {
                this.withToleranceField = value;
            }
        }
    }
}
