namespace CyvaNo {
    using System.Xml.Serialization;
    using System.Collections.Generic;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ConstructionTypes {
        
        private System.Collections.Generic.List<ConstructionType> constructionTypeField;
        
        public ConstructionTypes() {
            this.constructionTypeField = new System.Collections.Generic.List<ConstructionType>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ConstructionType", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ConstructionType> ConstructionType {
            get {
                return this.constructionTypeField;
            }
            set {
                this.constructionTypeField = value;
            }
        }
    }
}
