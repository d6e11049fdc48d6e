namespace Kontrollsystem_GEG_2020
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Endenergie-Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class EndenergieEnergietraegerDaten {
        
        private Energietraegerenum energietraegerbezeichnungField;
        
        private decimal primaerenergiefaktorField;
        
        private decimal endenergiebedarfHeizungspezifischField;
        
        private decimal endenergiebedarfKuehlungBefeuchtungspezifischField;
        
        private decimal endenergiebedarfTrinkwarmwasserspezifischField;
        
        private decimal endenergiebedarfBeleuchtungspezifischField;
        
        private decimal endenergiebedarfLueftungspezifischField;
        
        private decimal endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;
        
        public Energietraegerenum Energietraegerbezeichnung {
            get {
                return this.energietraegerbezeichnungField;
            }
            set {
                this.energietraegerbezeichnungField = value;
            }
        }
        
        public decimal Primaerenergiefaktor {
            get {
                return this.primaerenergiefaktorField;
            }
            set {
                this.primaerenergiefaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Heizung-spezifisch")]
        public decimal EndenergiebedarfHeizungspezifisch {
            get {
                return this.endenergiebedarfHeizungspezifischField;
            }
            set {
                this.endenergiebedarfHeizungspezifischField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Kuehlung-Befeuchtung-spezifisch")]
        public decimal EndenergiebedarfKuehlungBefeuchtungspezifisch {
            get {
                return this.endenergiebedarfKuehlungBefeuchtungspezifischField;
            }
            set {
                this.endenergiebedarfKuehlungBefeuchtungspezifischField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Trinkwarmwasser-spezifisch")]
        public decimal EndenergiebedarfTrinkwarmwasserspezifisch {
            get {
                return this.endenergiebedarfTrinkwarmwasserspezifischField;
            }
            set {
                this.endenergiebedarfTrinkwarmwasserspezifischField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Beleuchtung-spezifisch")]
        public decimal EndenergiebedarfBeleuchtungspezifisch {
            get {
                return this.endenergiebedarfBeleuchtungspezifischField;
            }
            set {
                this.endenergiebedarfBeleuchtungspezifischField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Lueftung-spezifisch")]
        public decimal EndenergiebedarfLueftungspezifisch {
            get {
                return this.endenergiebedarfLueftungspezifischField;
            }
            set {
                this.endenergiebedarfLueftungspezifischField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergiebedarf-Energietraeger-Gesamtgebaeude-spezifisch")]
        public decimal EndenergiebedarfEnergietraegerGesamtgebaeudespezifisch {
            get {
                return this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField;
            }
            set {
                this.endenergiebedarfEnergietraegerGesamtgebaeudespezifischField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public class NichtwohngebaeudeVerbrauchsDaten {
        
        private EnergietraegerDaten[] energietraegerField;
        
        private bool warmwasserenthaltenField;
        
        private bool kuehlungenthaltenField;
        
        private NichtwohngebaeudeVerbrauchsDatenStromDaten stromDatenField;
        
        private LeerstandszuschlagHeizungDaten leerstandszuschlagHeizungField;
        
        private LeerstandszuschlagWarmwasserDaten leerstandszuschlagWarmwasserField;
        
        private LeerstandszuschlagthermischerzeugteKaelteDaten leerstandszuschlagthermischerzeugteKaelteField;
        
        private LeerstandszuschlagStromDaten leerstandszuschlagStromField;
        
        private NutzungGebaeudekategorieDaten[] nutzungGebaeudekategorieField;
        
        private decimal endenergieverbrauchWaermeField;
        
        private decimal endenergieverbrauchStromField;
        
        private decimal endenergieverbrauchWaermeVergleichswertField;
        
        private decimal endenergieverbrauchStromVergleichswertField;
        
        private decimal primaerenergieverbrauchField;
        
        [System.Xml.Serialization.XmlElementAttribute("Energietraeger")]
        public EnergietraegerDaten[] Energietraeger {
            get {
                return this.energietraegerField;
            }
            set {
                this.energietraegerField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Warmwasser-enthalten")]
        public bool Warmwasserenthalten {
            get {
                return this.warmwasserenthaltenField;
            }
            set {
                this.warmwasserenthaltenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Kuehlung-enthalten")]
        public bool Kuehlungenthalten {
            get {
                return this.kuehlungenthaltenField;
            }
            set {
                this.kuehlungenthaltenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Strom-Daten")]
        public NichtwohngebaeudeVerbrauchsDatenStromDaten StromDaten {
            get {
                return this.stromDatenField;
            }
            set {
                this.stromDatenField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Heizung")]
        public LeerstandszuschlagHeizungDaten LeerstandszuschlagHeizung {
            get {
                return this.leerstandszuschlagHeizungField;
            }
            set {
                this.leerstandszuschlagHeizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Warmwasser")]
        public LeerstandszuschlagWarmwasserDaten LeerstandszuschlagWarmwasser {
            get {
                return this.leerstandszuschlagWarmwasserField;
            }
            set {
                this.leerstandszuschlagWarmwasserField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-thermisch-erzeugte-Kaelte")]
        public LeerstandszuschlagthermischerzeugteKaelteDaten LeerstandszuschlagthermischerzeugteKaelte {
            get {
                return this.leerstandszuschlagthermischerzeugteKaelteField;
            }
            set {
                this.leerstandszuschlagthermischerzeugteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-Strom")]
        public LeerstandszuschlagStromDaten LeerstandszuschlagStrom {
            get {
                return this.leerstandszuschlagStromField;
            }
            set {
                this.leerstandszuschlagStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Nutzung-Gebaeudekategorie")]
        public NutzungGebaeudekategorieDaten[] NutzungGebaeudekategorie {
            get {
                return this.nutzungGebaeudekategorieField;
            }
            set {
                this.nutzungGebaeudekategorieField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Waerme")]
        public decimal EndenergieverbrauchWaerme {
            get {
                return this.endenergieverbrauchWaermeField;
            }
            set {
                this.endenergieverbrauchWaermeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Strom")]
        public decimal EndenergieverbrauchStrom {
            get {
                return this.endenergieverbrauchStromField;
            }
            set {
                this.endenergieverbrauchStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Waerme-Vergleichswert")]
        public decimal EndenergieverbrauchWaermeVergleichswert {
            get {
                return this.endenergieverbrauchWaermeVergleichswertField;
            }
            set {
                this.endenergieverbrauchWaermeVergleichswertField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Endenergieverbrauch-Strom-Vergleichswert")]
        public decimal EndenergieverbrauchStromVergleichswert {
            get {
                return this.endenergieverbrauchStromVergleichswertField;
            }
            set {
                this.endenergieverbrauchStromVergleichswertField = value;
            }
        }
        
        public decimal Primaerenergieverbrauch {
            get {
                return this.primaerenergieverbrauchField;
            }
            set {
                this.primaerenergieverbrauchField = value;
            }
        }
    }
}
