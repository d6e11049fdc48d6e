namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kuehlzuschlag-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versi" +
        "onsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class KuehlzuschlagDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int gebaeudenutzflaechegekuehltField;
        
        private decimal primaerenergiefaktorField;
        
        private int kuehlzuschlagkWhField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Gebaeudenutzflaeche-gekuehlt")]
        public int Gebaeudenutzflaechegekuehlt {
            get {
                return this.gebaeudenutzflaechegekuehltField;
            }
            set {
                this.gebaeudenutzflaechegekuehltField = value;
            }
        }
        
        /// <remarks/>
        public decimal Primaerenergiefaktor {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.primaerenergiefaktorField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.primaerenergiefaktorField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Kuehlzuschlag-kWh")]
        public int KuehlzuschlagkWh {
            get {
                return this.kuehlzuschlagkWhField;
            }
            set {
                this.kuehlzuschlagkWhField = value;
            }
        }
    }
}
