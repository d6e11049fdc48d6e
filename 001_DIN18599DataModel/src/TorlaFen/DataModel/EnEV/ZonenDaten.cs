namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zonen-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class ZonenDaten
    {
        private string zonenbezeichnungField;
        private decimal nutzungField;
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

        public string Zonenbezeichnung
        {
            get
            {
                return this.zonenbezeichnungField;
            }
            set
            {
                this.zonenbezeichnungField = value;
            }
        }

        public decimal Nutzung
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.nutzungField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.nutzungField = value;
            }
        }

        public string Zonenbesonderheiten
        {
            get
            {
                return this.zonenbesonderheitenField;
            }
            set
            {
                this.zonenbesonderheitenField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Nettogrundflaeche-Zone")]
        public int NettogrundflaecheZone
        {
            get
            {
                return this.nettogrundflaecheZoneField;
            }
            set
            {
                this.nettogrundflaecheZoneField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("mittlere-lichte-Raumhoehe")]
        public decimal mittlerelichteRaumhoehe
        {
            [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            get
            {
                return this.mittlerelichteRaumhoeheField;
            }
            [param: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Currency)]
            set
            {
                this.mittlerelichteRaumhoeheField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Sonnenschutz-System")]
        public Sonnenschutzenum[] SonnenschutzSystem
        {
            get
            {
                return this.sonnenschutzSystemField;
            }
            set
            {
                this.sonnenschutzSystemField = value;
            }
        }

        public Sonnenschutzenum AddSonnenschutzSystem()
        {
            Sonnenschutzenum item = Sonnenschutzenum.nichtrelevant;
            if ((this.SonnenschutzSystem == null)) {
                this.SonnenschutzSystem = new Sonnenschutzenum[0];
            }
            int origLength = this.sonnenschutzSystemField.Length;
            int newLength = (origLength + 1);
            System.Array.Resize(ref this.sonnenschutzSystemField, newLength);
            this.sonnenschutzSystemField[(this.sonnenschutzSystemField.Length - 1)] = item;
            return this.sonnenschutzSystemField[(this.sonnenschutzSystemField.Length - 1)];
        }

        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-System")]
        public Lampenartenum[] BeleuchtungsSystem
        {
            get
            {
                return this.beleuchtungsSystemField;
            }
            set
            {
                this.beleuchtungsSystemField = value;
            }
        }

        public Lampenartenum AddBeleuchtungsSystem()
        {
            Lampenartenum item = Lampenartenum.Gluehlampen;
            if ((this.BeleuchtungsSystem == null)) {
                this.BeleuchtungsSystem = new Lampenartenum[0];
            }
            int origLength = this.beleuchtungsSystemField.Length;
            int newLength = (origLength + 1);
            System.Array.Resize(ref this.beleuchtungsSystemField, newLength);
            this.beleuchtungsSystemField[(this.beleuchtungsSystemField.Length - 1)] = item;
            return this.beleuchtungsSystemField[(this.beleuchtungsSystemField.Length - 1)];
        }

        [System.Xml.Serialization.XmlElementAttribute("Beleuchtungs-Verteilung")]
        public Beleuchtungsartenum BeleuchtungsVerteilung
        {
            get
            {
                return this.beleuchtungsVerteilungField;
            }
            set
            {
                this.beleuchtungsVerteilungField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Praesenzkontrolle-Kunstlicht")]
        public bool PraesenzkontrolleKunstlicht
        {
            get
            {
                return this.praesenzkontrolleKunstlichtField;
            }
            set
            {
                this.praesenzkontrolleKunstlichtField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Tageslichtabhaengige-Kontrollsysteme")]
        public bool TageslichtabhaengigeKontrollsysteme
        {
            get
            {
                return this.tageslichtabhaengigeKontrollsystemeField;
            }
            set
            {
                this.tageslichtabhaengigeKontrollsystemeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung")]
        public int EndenergiebedarfHeizung
        {
            get
            {
                return this.endenergiebedarfHeizungField;
            }
            set
            {
                this.endenergiebedarfHeizungField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung")]
        public int EndenergiebedarfKuehlung
        {
            get
            {
                return this.endenergiebedarfKuehlungField;
            }
            set
            {
                this.endenergiebedarfKuehlungField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Befeuchtung")]
        public int EndenergiebedarfBefeuchtung
        {
            get
            {
                return this.endenergiebedarfBefeuchtungField;
            }
            set
            {
                this.endenergiebedarfBefeuchtungField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser")]
        public int EndenergiebedarfTrinkwarmwasser
        {
            get
            {
                return this.endenergiebedarfTrinkwarmwasserField;
            }
            set
            {
                this.endenergiebedarfTrinkwarmwasserField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung")]
        public int EndenergiebedarfBeleuchtung
        {
            get
            {
                return this.endenergiebedarfBeleuchtungField;
            }
            set
            {
                this.endenergiebedarfBeleuchtungField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lufttransport")]
        public int EndenergiebedarfLufttransport
        {
            get
            {
                return this.endenergiebedarfLufttransportField;
            }
            set
            {
                this.endenergiebedarfLufttransportField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Hilfsenergie")]
        public int EndenergiebedarfHilfsenergie
        {
            get
            {
                return this.endenergiebedarfHilfsenergieField;
            }
            set
            {
                this.endenergiebedarfHilfsenergieField = value;
            }
        }
    }

}
