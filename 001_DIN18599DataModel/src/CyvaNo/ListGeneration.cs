namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListGeneration", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListGeneration {
        
        private System.Collections.Generic.List<Generation> generationField;
        
        public ListGeneration() {
            this.generationField = new System.Collections.Generic.List<Generation>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Generation", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<Generation> Generation {
            get {
                return this.generationField;
            }
            set {
                this.generationField = value;
            }
        }
    }
}
