namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    public partial class AnlagenTechnikBegType {
        
        private LueftungsanlageType _lueftungsanlage;
        
        private bool _brennstoffzellen;
        
        private WaermepumpeType _waermepumpe;
        
        private PufferspeicherType _pufferspeicher;
        
        private bool _edirektheizung;
        
        private bool _andereheizung;
        
        public AnlagenTechnikBegType() {
            this._pufferspeicher = new PufferspeicherType();
            this._waermepumpe = new WaermepumpeType();
            this._lueftungsanlage = new LueftungsanlageType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LueftungsanlageType lueftungsanlage {
            get {
                return this._lueftungsanlage;
            }
            set {
                this._lueftungsanlage = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool brennstoffzellen {
            get {
                return this._brennstoffzellen;
            }
            set {
                this._brennstoffzellen = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermepumpeType waermepumpe {
            get {
                return this._waermepumpe;
            }
            set {
                this._waermepumpe = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PufferspeicherType pufferspeicher {
            get {
                return this._pufferspeicher;
            }
            set {
                this._pufferspeicher = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool edirektheizung {
            get {
                return this._edirektheizung;
            }
            set {
                this._edirektheizung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool andereheizung {
            get {
                return this._andereheizung;
            }
            set {
                this._andereheizung = value;
            }
        }
    }
}
