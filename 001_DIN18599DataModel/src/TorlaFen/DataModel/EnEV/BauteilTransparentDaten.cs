namespace TorlaFen.DataModel.EnEV {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Transparent-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class BauteilTransparentDaten {
        
        private string flaechenbezeichnungField;
        
        private int flaecheField;
        
        private decimal uWertField;
        
        private decimal gWertField;
        
        private Ausrichtungenum ausrichtungField;

        /// <remarks/>
        public string Flaechenbezeichnung {
            get {
                return this.flaechenbezeichnungField;
            }
            set {
                this.flaechenbezeichnungField = value;
            }
        }

        /// <remarks/>
        public int Flaeche {
            get {
                return this.flaecheField;
            }
            set {
                this.flaecheField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("U-Wert")]
        public decimal UWert {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.uWertField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.uWertField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("g-Wert")]
        public decimal gWert {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.gWertField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.gWertField = value;
            }
        }
        
        /// <remarks/>
        public Ausrichtungenum Ausrichtung {
            get {
                return this.ausrichtungField;
            }
            set {
                this.ausrichtungField = value;
            }
        }
    }
}
