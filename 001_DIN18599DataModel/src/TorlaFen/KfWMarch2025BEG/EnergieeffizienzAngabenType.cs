namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergieeffizienzBegAngabenType))]
    public partial class EnergieeffizienzAngabenType {
        
        private JahresPrimaerenergieBedarfType _jahresprimaerenergiebedarf;
        
        private TransmissionsWaermeverlustType _transmissionswaermeverlust;
        
        private EinsparungType _einsparungen;
        
        private SolarthermischeAnlageType _solarthermischeanlage;
        
        public EnergieeffizienzAngabenType() {
            this._solarthermischeanlage = new SolarthermischeAnlageType();
            this._einsparungen = new EinsparungType();
            this._transmissionswaermeverlust = new TransmissionsWaermeverlustType();
            this._jahresprimaerenergiebedarf = new JahresPrimaerenergieBedarfType();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public JahresPrimaerenergieBedarfType jahresprimaerenergiebedarf {
            get {
                return this._jahresprimaerenergiebedarf;
            }
            set {
                this._jahresprimaerenergiebedarf = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TransmissionsWaermeverlustType transmissionswaermeverlust {
            get {
                return this._transmissionswaermeverlust;
            }
            set {
                this._transmissionswaermeverlust = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EinsparungType einsparungen {
            get {
                return this._einsparungen;
            }
            set {
                this._einsparungen = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SolarthermischeAnlageType solarthermischeanlage {
            get {
                return this._solarthermischeanlage;
            }
            set {
                this._solarthermischeanlage = value;
            }
        }
    }
}
