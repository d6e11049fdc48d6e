namespace BEG_KfW_antragsbestaetigung {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public partial class DeckungsanteileEeType {
        
        private decimal _solarthermie;
        
        private decimal _eigenerzeugungstrom;
        
        private decimal _geothermie;
        
        private decimal _umweltwaerme;
        
        private decimal _abwaermeabwasser;
        
        private decimal _verfeuerungfesterbiomasse;
        
        private decimal _verfeuerunggasfoermigebiomasse;
        
        private decimal _fernwaerme;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal solarthermie {
            get {
                return this._solarthermie;
            }
            set {
                this._solarthermie = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal eigenerzeugungstrom {
            get {
                return this._eigenerzeugungstrom;
            }
            set {
                this._eigenerzeugungstrom = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal geothermie {
            get {
                return this._geothermie;
            }
            set {
                this._geothermie = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal umweltwaerme {
            get {
                return this._umweltwaerme;
            }
            set {
                this._umweltwaerme = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal abwaermeabwasser {
            get {
                return this._abwaermeabwasser;
            }
            set {
                this._abwaermeabwasser = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerungfesterbiomasse {
            get {
                return this._verfeuerungfesterbiomasse;
            }
            set {
                this._verfeuerungfesterbiomasse = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerunggasfoermigebiomasse {
            get {
                return this._verfeuerunggasfoermigebiomasse;
            }
            set {
                this._verfeuerunggasfoermigebiomasse = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal fernwaerme {
            get {
                return this._fernwaerme;
            }
            set {
                this._fernwaerme = value;
            }
        }
    }
}
