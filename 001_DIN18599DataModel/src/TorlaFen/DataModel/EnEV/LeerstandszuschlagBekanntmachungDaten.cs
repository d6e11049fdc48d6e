namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Bekanntmachung-Daten", Namespace="https://energieausweis.dibt.de/sche" +
        "ma/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagBekanntmachungDaten {
        
        private decimal leerstandsfaktorField;
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int leerstandszuschlagkWhField;
        
        private decimal primaerenergiefaktorField;
        
        /// <remarks/>
        public decimal Leerstandsfaktor {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.leerstandsfaktorField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.leerstandsfaktorField = value;
            }
        }
        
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
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-kWh")]
        public int LeerstandszuschlagkWh {
            get {
                return this.leerstandszuschlagkWhField;
            }
            set {
                this.leerstandszuschlagkWhField = value;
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
    }
}
