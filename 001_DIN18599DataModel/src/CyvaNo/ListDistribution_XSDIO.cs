namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListDistribution", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListDistribution {
        
        private System.Collections.Generic.List<Distribution> distributionField;
        
        public ListDistribution() {
            this.distributionField = new System.Collections.Generic.List<Distribution>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Distribution", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<Distribution> Distribution {
            get {
                return this.distributionField;
            }
            set {
                this.distributionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListDistributionNonRes", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListDistributionNonRes {
        
        private System.Collections.Generic.List<Distribution> distributionField;
        
        public ListDistributionNonRes() {
            this.distributionField = new System.Collections.Generic.List<Distribution>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Distribution", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<Distribution> Distribution {
            get {
                return this.distributionField;
            }
            set {
                this.distributionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListDistributionRes", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListDistributionRes {
        
        private System.Collections.Generic.List<Distribution> distributionField;
        
        public ListDistributionRes() {
            this.distributionField = new System.Collections.Generic.List<Distribution>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Distribution", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<Distribution> Distribution {
            get {
                return this.distributionField;
            }
            set {
                this.distributionField = value;
            }
        }
    }
}
