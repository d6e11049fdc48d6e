namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class energieeffizienzAngabenType {
        
        private JahresPrimaerenergieBedarfType _jahresprimaerenergiebedarf;
        
        private TransmissionsWaermeverlustType _transmissionswaermeverlust;
        
        private EinsparungType _einsparungen;
        
        private WaermebrueckenansatzType _waermebrueckenansatz;
        
        private SolarthermischeAnlageType _solarthermischeanlage;
        
        private AnlagenStromerzeugungType _anlagenstromerzeugung;
        
        private DeckungsanteileEeType _eedeckungsanteile;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public JahresPrimaerenergieBedarfType jahresprimaerenergiebedarf {
            get {
                return this._jahresprimaerenergiebedarf;
            }
            set {
                this._jahresprimaerenergiebedarf = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TransmissionsWaermeverlustType transmissionswaermeverlust {
            get {
                return this._transmissionswaermeverlust;
            }
            set {
                this._transmissionswaermeverlust = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EinsparungType einsparungen {
            get {
                return this._einsparungen;
            }
            set {
                this._einsparungen = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WaermebrueckenansatzType waermebrueckenansatz {
            get {
                return this._waermebrueckenansatz;
            }
            set {
                this._waermebrueckenansatz = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public SolarthermischeAnlageType solarthermischeanlage {
            get {
                return this._solarthermischeanlage;
            }
            set {
                this._solarthermischeanlage = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnlagenStromerzeugungType anlagenstromerzeugung {
            get {
                return this._anlagenstromerzeugung;
            }
            set {
                this._anlagenstromerzeugung = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DeckungsanteileEeType eedeckungsanteile {
            get {
                return this._eedeckungsanteile;
            }
            set {
                this._eedeckungsanteile = value;
            }
        }
    }
}
