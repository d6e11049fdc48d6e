namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public partial class LueftungsanlageType {
        
        private bool _abluftsystem;
        
        private bool _waermeuebertrager;
        
        private bool _kompaktgeraet;
        
        private bool _andere;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool abluftsystem {
            get {
                return this._abluftsystem;
            }
            set {
                this._abluftsystem = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool waermeuebertrager {
            get {
                return this._waermeuebertrager;
            }
            set {
                this._waermeuebertrager = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool kompaktgeraet {
            get {
                return this._kompaktgeraet;
            }
            set {
                this._kompaktgeraet = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andere {
            get {
                return this._andere;
            }
            set {
                this._andere = value;
            }
        }
    }
}
