namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class MeanValueOfComponentTypes {
        
        private float glassDoubleAndCurtainFacadeField;
        
        private float glassRoofsAndSkylightDomeField;
        
        private float opaqueComponentsField;
        
        private float wallAndRoofWindowsField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GlassDoubleAndCurtainFacade {
            get {
                return this.glassDoubleAndCurtainFacadeField;
            }
            set {
                this.glassDoubleAndCurtainFacadeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GlassRoofsAndSkylightDome {
            get {
                return this.glassRoofsAndSkylightDomeField;
            }
            set {
                this.glassRoofsAndSkylightDomeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OpaqueComponents {
            get {
                return this.opaqueComponentsField;
            }
            set {
                this.opaqueComponentsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float WallAndRoofWindows {
            get {
                return this.wallAndRoofWindowsField;
            }
            set {
                this.wallAndRoofWindowsField = value;
            }
        }
    }
}
