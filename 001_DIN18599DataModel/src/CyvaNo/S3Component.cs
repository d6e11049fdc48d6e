namespace CyvaNo {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Layer))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(WindowType))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class S3Component : ConstructionBase {
        
        private List<S3Component> consistsOfField;
        
        private Material materialField;
        
        public S3Component() {
            this.materialField = new Material();
            this.consistsOfField = new List<S3Component>();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<S3Component> consistsOf {
            get {
                return this.consistsOfField;
            }
            set {
                this.consistsOfField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Material Material {
            get {
                return this.materialField;
            }
            set {
                this.materialField = value;
            }
        }
    }
}
