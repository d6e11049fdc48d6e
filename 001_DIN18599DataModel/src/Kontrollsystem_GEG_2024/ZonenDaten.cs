namespace Kontrollsystem_GEG_2024 {
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zonen-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG" +
        "-2024_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ZonenDaten {
        
        private string zonenbezeichnungField;
        
        private Nutzungenum nutzungField;
        
        private string anwenderspezifische_Nutzung_BezeichnungField;
        
        private string zonenbesonderheitenField;
        
        private int nettogrundflaecheZoneField;
        
        private decimal mittlerelichteRaumhoeheField;
        
        private Sonnenschutzenum[] sonnenschutzSystemField;
        
        private Lampenartenum[] beleuchtungsSystemField;
        
        private Beleuchtungsartenum beleuchtungsVerteilungField;
        
        private bool praesenzkontrolleKunstlichtField;
        
        private bool tageslichtabhaengigeKontrollsystemeField;
        
        private int endenergiebedarfHeizungField;
        
        private int endenergiebedarfKuehlungField;
        
        private int endenergiebedarfBefeuchtungField;
        
        private int endenergiebedarfTrinkwarmwasserField;
        
        private int endenergiebedarfBeleuchtungField;
        
        private int endenergiebedarfLufttransportField;
        
        private int endenergiebedarfHilfsenergieField;
        
        /// <remarks/>
        public string Zonenbezeichnung {
            get {
                return this.zonenbezeichnungField;
            }
            set {
                this.zonenbezeichnungField = value;
            }
        }
        
        /// <remarks/>
        public Nutzungenum Nutzung {
            get {
                return this.nutzungField;
            }
            set {
                this.nutzungField = value;
            }
        }
        
        /// <remarks/>
        public string Anwenderspezifische_Nutzung_Bezeichnung {
            get {
                return this.anwenderspezifische_Nutzung_BezeichnungField;
            }
            set {
                this.anwenderspezifische_Nutzung_BezeichnungField = value;
            }
        }
        
        /// <remarks/>
        public string Zonenbesonderheiten {
            get {
                return this.zonenbesonderheitenField;
            }
            set {
                this.zonenbesonderheitenField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Nettogrundflaeche-Zone")]
        public int NettogrundflaecheZone {
            get {
                return this.nettogrundflaecheZoneField;
            }
            set {
                this.nettogrundflaecheZoneField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("mittlere-lichte-Raumhoehe")]
        public decimal mittlerelichteRaumhoehe {
            get {
                return this.mittlerelichteRaumhoeheField;
            }
            set {
                this.mittlerelichteRaumhoeheField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Sonnenschutz-System")]
        public Sonnenschutzenum[] SonnenschutzSystem {
            get {
                return this.sonnenschutzSystemField;
            }
            set {
                this.sonnenschutzSystemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-System")]
        public Lampenartenum[] BeleuchtungsSystem {
            get {
                return this.beleuchtungsSystemField;
            }
            set {
                this.beleuchtungsSystemField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-Verteilung")]
        public Beleuchtungsartenum BeleuchtungsVerteilung {
            get {
                return this.beleuchtungsVerteilungField;
            }
            set {
                this.beleuchtungsVerteilungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Praesenzkontrolle-Kunstlicht")]
        public bool PraesenzkontrolleKunstlicht {
            get {
                return this.praesenzkontrolleKunstlichtField;
            }
            set {
                this.praesenzkontrolleKunstlichtField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Tageslichtabhaengige-Kontrollsysteme")]
        public bool TageslichtabhaengigeKontrollsysteme {
            get {
                return this.tageslichtabhaengigeKontrollsystemeField;
            }
            set {
                this.tageslichtabhaengigeKontrollsystemeField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung")]
        public int EndenergiebedarfHeizung {
            get {
                return this.endenergiebedarfHeizungField;
            }
            set {
                this.endenergiebedarfHeizungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung")]
        public int EndenergiebedarfKuehlung {
            get {
                return this.endenergiebedarfKuehlungField;
            }
            set {
                this.endenergiebedarfKuehlungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Befeuchtung")]
        public int EndenergiebedarfBefeuchtung {
            get {
                return this.endenergiebedarfBefeuchtungField;
            }
            set {
                this.endenergiebedarfBefeuchtungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser")]
        public int EndenergiebedarfTrinkwarmwasser {
            get {
                return this.endenergiebedarfTrinkwarmwasserField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung")]
        public int EndenergiebedarfBeleuchtung {
            get {
                return this.endenergiebedarfBeleuchtungField;
            }
            set {
                this.endenergiebedarfBeleuchtungField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lufttransport")]
        public int EndenergiebedarfLufttransport {
            get {
                return this.endenergiebedarfLufttransportField;
            }
            set {
                this.endenergiebedarfLufttransportField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie")]
        public int EndenergiebedarfHilfsenergie {
            get {
                return this.endenergiebedarfHilfsenergieField;
            }
            set {
                this.endenergiebedarfHilfsenergieField = value;
            }
        }
    }
}
