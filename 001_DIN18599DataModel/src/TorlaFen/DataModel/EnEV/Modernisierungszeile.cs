namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class Modernisierungszeile {
        
        private int nummerField;
        
        private ModernisierungTeilenum bauteilAnlagenteilField;
        
        private string massnahmenbeschreibungField;
        
        private ModernisierungKombienum modernisierungskombinationField;
        
        private string amortisationField;
        
        private string spezifischeKostenField;
        
        /// <remarks/>
        public int Nummer {
            get {
                return this.nummerField;
            }
            set {
                this.nummerField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Bauteil-Anlagenteil")]
        public ModernisierungTeilenum BauteilAnlagenteil {
            get {
                return this.bauteilAnlagenteilField;
            }
            set {
                this.bauteilAnlagenteilField = value;
            }
        }
        
        /// <remarks/>
        public string Massnahmenbeschreibung {
            get {
                return this.massnahmenbeschreibungField;
            }
            set {
                this.massnahmenbeschreibungField = value;
            }
        }
        
        /// <remarks/>
        public ModernisierungKombienum Modernisierungskombination {
            get {
                return this.modernisierungskombinationField;
            }
            set {
                this.modernisierungskombinationField = value;
            }
        }
        
        /// <remarks/>
        public string Amortisation {
            get {
                return this.amortisationField;
            }
            set {
                this.amortisationField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("spezifische-Kosten")]
        public string spezifischeKosten {
            get {
                return this.spezifischeKostenField;
            }
            set {
                this.spezifischeKostenField = value;
            }
        }
    }
}
