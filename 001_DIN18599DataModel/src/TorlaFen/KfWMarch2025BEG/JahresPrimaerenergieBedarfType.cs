namespace TorlaFen.KfWMarch2025BEG {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public partial class JahresPrimaerenergieBedarfType {
        
        private decimal _berechnungsobjekt;
        
        private decimal _referenzgebaeude;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal berechnungsobjekt {
            get {
                return this._berechnungsobjekt;
            }
            set {
                this._berechnungsobjekt = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal referenzgebaeude {
            get {
                return this._referenzgebaeude;
            }
            set {
                this._referenzgebaeude = value;
            }
        }
    }
}
