namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    public partial class AnlagenStromerzeugungBegType : AnlagenStromerzeugungType {
        
        private KWKAnlageType _kwkanlage;
        
        public AnlagenStromerzeugungBegType() {
            this._kwkanlage = new KWKAnlageType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KWKAnlageType kwkanlage {
            get {
                return this._kwkanlage;
            }
            set {
                this._kwkanlage = value;
            }
        }
    }
}
