namespace TorlaFen.DataModel.EnEV {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Endenergie-Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EndenergieEnergietraegerDaten {
        
        private Energietraegerenum energietraegerbezeichnungField;
        
        private decimal primaerenergiefaktorField;
        
        private decimal endenergiebedarfHeizungspezifischField;
        
        private decimal endenergiebedarfKuehlungBefeuchtungspezifischField;
        
        private decimal endenergiebedarfTrinkwarmwasserspezifischField;
        
        private decimal endenergiebedarfBeleuchtungspezifischField;
        
        private decimal endenergiebedarfLueftungspezifischField;
        
        private decimal endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;

        /// <remarks/>
        public Energietraegerenum Energietraegerbezeichnung {
            get {
                return this.energietraegerbezeichnungField;
            }
            set {
                this.energietraegerbezeichnungField = value;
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
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung-spezifisch")]
        public decimal EndenergiebedarfHeizungspezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfHeizungspezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfHeizungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung-Befeuchtung-spezifisch")]
        public decimal EndenergiebedarfKuehlungBefeuchtungspezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfKuehlungBefeuchtungspezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfKuehlungBefeuchtungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser-spezifisch")]
        public decimal EndenergiebedarfTrinkwarmwasserspezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfTrinkwarmwasserspezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfTrinkwarmwasserspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung-spezifisch")]
        public decimal EndenergiebedarfBeleuchtungspezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfBeleuchtungspezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfBeleuchtungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lueftung-spezifisch")]
        public decimal EndenergiebedarfLueftungspezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfLueftungspezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfLueftungspezifischField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Energietraeger-Gesamtgebaeude-spezifisch")]
        public decimal EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get {
                return this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set {
                this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField = value;
            }
        }
    }
}
