namespace CyvaNo {
    using System.Xml.Serialization;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("ListOfElements", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    public class ListOfElements {
        
        private System.Collections.Generic.List<EnvelopeElement> envelopeElementField;
        
        public ListOfElements() {
            this.envelopeElementField = new System.Collections.Generic.List<EnvelopeElement>();
        }
        
        [System.Xml.Serialization.XmlElementAttribute("EnvelopeElement", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [ComVisible(false)]
        public System.Collections.Generic.List<EnvelopeElement> EnvelopeElement {
            get {
                return this.envelopeElementField;
            }
            set {
                this.envelopeElementField = value;
            }
        }
    }
}
