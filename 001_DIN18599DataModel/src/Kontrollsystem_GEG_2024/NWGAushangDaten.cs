namespace Kontrollsystem_GEG_2024 {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="NWG-Aushang-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GE" +
        "G-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class NWGAushangDaten {
        
        private decimal nutzenergiebedarfHeizungDiagrammField;
        
        private decimal nutzenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal nutzenergiebedarfBeleuchtungDiagrammField;
        
        private decimal nutzenergiebedarfLueftungDiagrammField;
        
        private decimal nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        private decimal endenergiebedarfHeizungDiagrammField;
        
        private decimal endenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal endenergiebedarfBeleuchtungDiagrammField;
        
        private decimal endenergiebedarfLueftungDiagrammField;
        
        private decimal endenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        private decimal primaerenergiebedarfHeizungDiagrammField;
        
        private decimal primaerenergiebedarfTrinkwarmwasserDiagrammField;
        
        private decimal primaerenergiebedarfBeleuchtungDiagrammField;
        
        private decimal primaerenergiebedarfLueftungDiagrammField;
        
        private decimal primaerenergiebedarfKuehlungBefeuchtungDiagrammField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Heizung-Diagramm")]
        public decimal NutzenergiebedarfHeizungDiagramm {
            get {
                return this.nutzenergiebedarfHeizungDiagrammField;
            }
            set {
                this.nutzenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal NutzenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.nutzenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.nutzenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Beleuchtung-Diagramm")]
        public decimal NutzenergiebedarfBeleuchtungDiagramm {
            get {
                return this.nutzenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.nutzenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Lueftung-Diagramm")]
        public decimal NutzenergiebedarfLueftungDiagramm {
            get {
                return this.nutzenergiebedarfLueftungDiagrammField;
            }
            set {
                this.nutzenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nutzenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal NutzenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.nutzenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung-Diagramm")]
        public decimal EndenergiebedarfHeizungDiagramm {
            get {
                return this.endenergiebedarfHeizungDiagrammField;
            }
            set {
                this.endenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal EndenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.endenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung-Diagramm")]
        public decimal EndenergiebedarfBeleuchtungDiagramm {
            get {
                return this.endenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.endenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lueftung-Diagramm")]
        public decimal EndenergiebedarfLueftungDiagramm {
            get {
                return this.endenergiebedarfLueftungDiagrammField;
            }
            set {
                this.endenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal EndenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.endenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.endenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Heizung-Diagramm")]
        public decimal PrimaerenergiebedarfHeizungDiagramm {
            get {
                return this.primaerenergiebedarfHeizungDiagrammField;
            }
            set {
                this.primaerenergiebedarfHeizungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Trinkwarmwasser-Diagramm")]
        public decimal PrimaerenergiebedarfTrinkwarmwasserDiagramm {
            get {
                return this.primaerenergiebedarfTrinkwarmwasserDiagrammField;
            }
            set {
                this.primaerenergiebedarfTrinkwarmwasserDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Beleuchtung-Diagramm")]
        public decimal PrimaerenergiebedarfBeleuchtungDiagramm {
            get {
                return this.primaerenergiebedarfBeleuchtungDiagrammField;
            }
            set {
                this.primaerenergiebedarfBeleuchtungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Lueftung-Diagramm")]
        public decimal PrimaerenergiebedarfLueftungDiagramm {
            get {
                return this.primaerenergiebedarfLueftungDiagrammField;
            }
            set {
                this.primaerenergiebedarfLueftungDiagrammField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Primaerenergiebedarf-Kuehlung-Befeuchtung-Diagramm")]
        public decimal PrimaerenergiebedarfKuehlungBefeuchtungDiagramm {
            get {
                return this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField;
            }
            set {
                this.primaerenergiebedarfKuehlungBefeuchtungDiagrammField = value;
            }
        }
    }
}
