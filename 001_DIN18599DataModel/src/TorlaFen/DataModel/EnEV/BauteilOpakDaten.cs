namespace TorlaFen.DataModel.EnEV {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bauteil-Opak-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class BauteilOpakDaten {
        
        private string flaechenbezeichnungField;
        
        private int flaecheField;
        
        private decimal uWertField;
        
        private Ausrichtungenum ausrichtungField;
        
        private Mediumenum grenztAnField;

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
        public Ausrichtungenum Ausrichtung {
            get {
                return this.ausrichtungField;
            }
            set {
                this.ausrichtungField = value;
            }
        }
        
        /// <remarks/>
        public Mediumenum grenztAn {
            get {
                return this.grenztAnField;
            }
            set {
                this.grenztAnField = value;
            }
        }
    }
}
