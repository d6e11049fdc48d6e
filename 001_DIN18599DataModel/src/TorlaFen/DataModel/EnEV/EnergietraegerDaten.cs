namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016" +
        "-06-30.xsd")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergietraegerDaten {
        
        private object itemField;
        
        private decimal untererHeizwertField;
        
        private decimal primaerenergiefaktorField;
        
        private ZeitraumDaten[] zeitraumField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger-Verbrauch", typeof(EnergietraegerVerbrauchenum))]
        [System.Xml.Serialization.XmlElementAttribute("Sonstiger-Energietraeger-Verbrauch", typeof(string))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public EnergietraegerVerbrauchenum ItemEnergietraegerVerbrauchenum {
            get {
                if ((this.Item is EnergietraegerVerbrauchenum)) {
                    return ((EnergietraegerVerbrauchenum)(this.Item));
                }
                else {
                    return default(EnergietraegerVerbrauchenum);
                }
            }
            set {
                this.Item = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public string Itemstring {
            get {
                if ((this.Item is string)) {
                    return ((string)(this.Item));
                }
                else {
                    return default(string);
                }
            }
            set {
                this.Item = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Unterer-Heizwert")]
        public decimal UntererHeizwert {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.untererHeizwertField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.untererHeizwertField = value;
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
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum")]
        public ZeitraumDaten[] Zeitraum {
            get {
                return this.zeitraumField;
            }
            set {
                this.zeitraumField = value;
            }
        }

        /// <remarks/>
        public ZeitraumDaten AddZeitraum() {
            ZeitraumDaten add = new ZeitraumDaten();
            if ((this.Zeitraum == null)) {
                this.Zeitraum = new ZeitraumDaten[0];
            }

            int oldLength = this.zeitraumField.Length;
            int newLength = (oldLength + 1);
            System.Array.Resize(ref this.zeitraumField, newLength);
            this.zeitraumField[(this.zeitraumField.Length - 1)] = add;
            return this.zeitraumField[(this.zeitraumField.Length - 1)];
        }
    }
}
