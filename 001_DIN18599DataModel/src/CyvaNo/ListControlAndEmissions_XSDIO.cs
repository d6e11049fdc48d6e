namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListControlAndEmission", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListControlAndEmission {
        
        private System.Collections.Generic.List<ControlAndEmission> controlAndEmissionField;
        
        public ListControlAndEmission() {
            this.controlAndEmissionField = new System.Collections.Generic.List<ControlAndEmission>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ControlAndEmission", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<ControlAndEmission> ControlAndEmission {
            get {
                return this.controlAndEmissionField;
            }
            set {
                this.controlAndEmissionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListControlAndEmissionNonRes", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListControlAndEmissionNonRes {
        
        private System.Collections.Generic.List<ControlAndEmission> controlAndEmissionField;
        
        public ListControlAndEmissionNonRes() {
            this.controlAndEmissionField = new System.Collections.Generic.List<ControlAndEmission>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ControlAndEmission", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<ControlAndEmission> ControlAndEmission {
            get {
                return this.controlAndEmissionField;
            }
            set {
                this.controlAndEmissionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListControlAndEmissionRes", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListControlAndEmissionRes {
        
        private System.Collections.Generic.List<ControlAndEmission> controlAndEmissionField;
        
        public ListControlAndEmissionRes() {
            this.controlAndEmissionField = new System.Collections.Generic.List<ControlAndEmission>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ControlAndEmission", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<ControlAndEmission> ControlAndEmission {
            get {
                return this.controlAndEmissionField;
            }
            set {
                this.controlAndEmissionField = value;
            }
        }
    }
}
