namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    public partial class DeckungsanteileEeType {
        
        private decimal _solarthermie;
        
        private decimal _eigenerzeugungstrom;
        
        private decimal _geothermie;
        
        private decimal _umweltwaerme;
        
        private decimal _abwaermeabwasser;
        
        private decimal _verfeuerungfesterbiomasse;
        
        private decimal _verfeuerunggasfoermigebiomasse;
        
        private decimal _waermerueckgewinnung;
        
        private decimal _wasserstoff;
        
        private decimal _fernwaerme;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal solarthermie {
            get {
                return this._solarthermie;
            }
            set {
                this._solarthermie = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal eigenerzeugungstrom {
            get {
                return this._eigenerzeugungstrom;
            }
            set {
                this._eigenerzeugungstrom = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal geothermie {
            get {
                return this._geothermie;
            }
            set {
                this._geothermie = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal umweltwaerme {
            get {
                return this._umweltwaerme;
            }
            set {
                this._umweltwaerme = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal abwaermeabwasser {
            get {
                return this._abwaermeabwasser;
            }
            set {
                this._abwaermeabwasser = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerungfesterbiomasse {
            get {
                return this._verfeuerungfesterbiomasse;
            }
            set {
                this._verfeuerungfesterbiomasse = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal verfeuerunggasfoermigebiomasse {
            get {
                return this._verfeuerunggasfoermigebiomasse;
            }
            set {
                this._verfeuerunggasfoermigebiomasse = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal waermerueckgewinnung {
            get {
                return this._waermerueckgewinnung;
            }
            set {
                this._waermerueckgewinnung = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal wasserstoff {
            get {
                return this._wasserstoff;
            }
            set {
                this._wasserstoff = value;
            }
        }
        
        /// <remarks/>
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
