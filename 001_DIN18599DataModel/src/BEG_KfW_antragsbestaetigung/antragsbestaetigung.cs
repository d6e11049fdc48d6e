namespace BEG_KfW_antragsbestaetigung {
     
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class antragsbestaetigung {
        private InvestitionsobjektType _investitionsobjekt;
        
        private EffizienzhausniveauTyp _effizienzhausniveau;
        
        private basisAngabenType _basisangaben;
        
        private energieeffizienzAngabenType _energieeffizienzangaben;
        
        private antragstellerAngabenType _antragstellerangaben;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InvestitionsobjektType investitionsobjekt {
            get {
                return _investitionsobjekt;
            }
            set {
                _investitionsobjekt = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EffizienzhausniveauTyp effizienzhausniveau {
            get {
                return _effizienzhausniveau;
            }
            set {
                _effizienzhausniveau = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public basisAngabenType basisangaben {
            get {
                return _basisangaben;
            }
            set {
                _basisangaben = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public energieeffizienzAngabenType energieeffizienzangaben {
            get {
                return _energieeffizienzangaben;
            }
            set {
                _energieeffizienzangaben = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public antragstellerAngabenType antragstellerangaben {
            get {
                return _antragstellerangaben;
            }
            set {
                _antragstellerangaben = value;
            }
        }
    }
}
