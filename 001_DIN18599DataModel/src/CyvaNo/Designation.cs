using System;
using System.Xml.Serialization;

namespace CyvaNo {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [XmlInclude(typeof(Zone))]
    [XmlInclude(typeof(VentilationUnit))]
    [XmlInclude(typeof(SystemPart))]
    [XmlInclude(typeof(Storage))]
    [XmlInclude(typeof(Generation))]
    [XmlInclude(typeof(Distribution))]
    [XmlInclude(typeof(ControlAndEmission))]
    [XmlInclude(typeof(LightingArea))]
    [XmlInclude(typeof(BaseElement))]
    [XmlInclude(typeof(EnvelopeElement))]
    [XmlInclude(typeof(BaseElementCollection))]
    [XmlInclude(typeof(ElementCollection))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.norlerel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class Designation : Code {
        
        private string objectIDField;

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ObjectID {
            get {
                return this.objectIDField;
            }
            set {
                this.objectIDField = value;
            }
        }

        public Designation Link()
        {
            Designation lResult = new Designation();
            lResult.Index = this.Index;
            lResult.Name = this.Name;
            lResult.Prefix = this.Prefix;

            return lResult;
        }
    }
}
