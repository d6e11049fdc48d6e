namespace Kontrollsystem_GEG_2023 {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Endenergie-Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nichtwohngebaeude-Verbrauchs-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergietraegerDaten {
        
        private object itemField;
        
        private decimal untererHeizwertField;
        
        private decimal primaerenergiefaktorField;
        
        private int emissionsfaktorField;
        
        private ZeitraumDaten[] zeitraumField;
        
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
        
        [System.Xml.Serialization.XmlElementAttribute("Unterer-Heizwert")]
        public decimal UntererHeizwert {
            get {
                return this.untererHeizwertField;
            }
            set {
                this.untererHeizwertField = value;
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
        
        public int Emissionsfaktor {
            get {
                return this.emissionsfaktorField;
            }
            set {
                this.emissionsfaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum")]
        public ZeitraumDaten[] Zeitraum {
            get {
                return this.zeitraumField;
            }
            set {
                this.zeitraumField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ZeitraumDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int verbrauchteMengeField;
        
        private int energieverbrauchField;
        
        private int energieverbrauchsanteilWarmwasserzentralField;
        
        private Warmwasserwertermittlungenum warmwasserwertermittlungField;
        
        private int energieverbrauchsanteilthermischerzeugteKaelteField;
        
        private bool energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified;
        
        private int energieverbrauchsanteilHeizungField;
        
        private decimal klimafaktorField;
        
        private int verbrauchswertkWhStromField;
        
        private bool verbrauchswertkWhStromFieldSpecified;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchte-Menge")]
        public int VerbrauchteMenge {
            get {
                return this.verbrauchteMengeField;
            }
            set {
                this.verbrauchteMengeField = value;
            }
        }
        
        public int Energieverbrauch {
            get {
                return this.energieverbrauchField;
            }
            set {
                this.energieverbrauchField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-Warmwasser-zentral")]
        public int EnergieverbrauchsanteilWarmwasserzentral {
            get {
                return this.energieverbrauchsanteilWarmwasserzentralField;
            }
            set {
                this.energieverbrauchsanteilWarmwasserzentralField = value;
            }
        }
        
        public Warmwasserwertermittlungenum Warmwasserwertermittlung {
            get {
                return this.warmwasserwertermittlungField;
            }
            set {
                this.warmwasserwertermittlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-thermisch-erzeugte-Kaelte")]
        public int EnergieverbrauchsanteilthermischerzeugteKaelte {
            get {
                return this.energieverbrauchsanteilthermischerzeugteKaelteField;
            }
            set {
                this.energieverbrauchsanteilthermischerzeugteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergieverbrauchsanteilthermischerzeugteKaelteSpecified {
            get {
                return this.energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified;
            }
            set {
                this.energieverbrauchsanteilthermischerzeugteKaelteFieldSpecified = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-Heizung")]
        public int EnergieverbrauchsanteilHeizung {
            get {
                return this.energieverbrauchsanteilHeizungField;
            }
            set {
                this.energieverbrauchsanteilHeizungField = value;
            }
        }
        
        public decimal Klimafaktor {
            get {
                return this.klimafaktorField;
            }
            set {
                this.klimafaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Verbrauchswert-kWh-Strom")]
        public int VerbrauchswertkWhStrom {
            get {
                return this.verbrauchswertkWhStromField;
            }
            set {
                this.verbrauchswertkWhStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool VerbrauchswertkWhStromSpecified {
            get {
                return this.verbrauchswertkWhStromFieldSpecified;
            }
            set {
                this.verbrauchswertkWhStromFieldSpecified = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true, Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class NichtwohngebaeudeVerbrauchsDatenStromDaten {
        
        private bool stromverbrauchenthaeltZusatzheizungField;
        
        private bool stromverbrauchenthaeltWarmwasserField;
        
        private bool stromverbrauchenthaeltLueftungField;
        
        private bool stromverbrauchenthaeltBeleuchtungField;
        
        private bool stromverbrauchenthaeltKuehlungField;
        
        private bool stromverbrauchenthaeltSonstigesField;
        
        private ZeitraumStromDaten[] zeitraumStromField;
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Zusatzheizung")]
        public bool StromverbrauchenthaeltZusatzheizung {
            get {
                return this.stromverbrauchenthaeltZusatzheizungField;
            }
            set {
                this.stromverbrauchenthaeltZusatzheizungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Warmwasser")]
        public bool StromverbrauchenthaeltWarmwasser {
            get {
                return this.stromverbrauchenthaeltWarmwasserField;
            }
            set {
                this.stromverbrauchenthaeltWarmwasserField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Lueftung")]
        public bool StromverbrauchenthaeltLueftung {
            get {
                return this.stromverbrauchenthaeltLueftungField;
            }
            set {
                this.stromverbrauchenthaeltLueftungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Beleuchtung")]
        public bool StromverbrauchenthaeltBeleuchtung {
            get {
                return this.stromverbrauchenthaeltBeleuchtungField;
            }
            set {
                this.stromverbrauchenthaeltBeleuchtungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Kuehlung")]
        public bool StromverbrauchenthaeltKuehlung {
            get {
                return this.stromverbrauchenthaeltKuehlungField;
            }
            set {
                this.stromverbrauchenthaeltKuehlungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Stromverbrauch-enthaelt-Sonstiges")]
        public bool StromverbrauchenthaeltSonstiges {
            get {
                return this.stromverbrauchenthaeltSonstigesField;
            }
            set {
                this.stromverbrauchenthaeltSonstigesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Zeitraum-Strom")]
        public ZeitraumStromDaten[] ZeitraumStrom {
            get {
                return this.zeitraumStromField;
            }
            set {
                this.zeitraumStromField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Zeitraum-Strom-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ZeitraumStromDaten {
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int energieverbrauchStromField;
        
        private int energieverbrauchsanteilelektrischerzeugteKaelteField;
        
        private bool energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified;
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauch-Strom")]
        public int EnergieverbrauchStrom {
            get {
                return this.energieverbrauchStromField;
            }
            set {
                this.energieverbrauchStromField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Energieverbrauchsanteil-elektrisch-erzeugte-Kaelte")]
        public int EnergieverbrauchsanteilelektrischerzeugteKaelte {
            get {
                return this.energieverbrauchsanteilelektrischerzeugteKaelteField;
            }
            set {
                this.energieverbrauchsanteilelektrischerzeugteKaelteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool EnergieverbrauchsanteilelektrischerzeugteKaelteSpecified {
            get {
                return this.energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified;
            }
            set {
                this.energieverbrauchsanteilelektrischerzeugteKaelteFieldSpecified = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Heizung-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagHeizungDaten {
        
        private object[] itemsField;
        
        private ItemsChoiceType1[] itemsElementNameField;

        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("Zuschlagsfaktor", typeof(decimal))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
        [System.Xml.Serialization.XmlElementAttribute("witterungsbereinigter-Endenergieverbrauchsanteil-fuer-Heizung", typeof(decimal))]
        [System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")]
        public object[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("ItemsElementName")]
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public ItemsChoiceType1[] ItemsElementName {
            get {
                return this.itemsElementNameField;
            }
            set {
                this.itemsElementNameField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Bekanntmachung-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagBekanntmachungDaten {
        
        private decimal leerstandsfaktorField;
        
        private System.DateTime startdatumField;
        
        private System.DateTime enddatumField;
        
        private int leerstandszuschlagkWhField;
        
        private decimal primaerenergiefaktorField;
        
        public decimal Leerstandsfaktor {
            get {
                return this.leerstandsfaktorField;
            }
            set {
                this.leerstandsfaktorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Startdatum {
            get {
                return this.startdatumField;
            }
            set {
                this.startdatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime Enddatum {
            get {
                return this.enddatumField;
            }
            set {
                this.enddatumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-kWh")]
        public int LeerstandszuschlagkWh {
            get {
                return this.leerstandszuschlagkWhField;
            }
            set {
                this.leerstandszuschlagkWhField = value;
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
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Warmwasser-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagWarmwasserDaten {
        
        private bool keineNutzungvonWWField;
        
        private object itemField;
        
        [System.Xml.Serialization.XmlElementAttribute("keine-Nutzung-von-WW")]
        public bool keineNutzungvonWW {
            get {
                return this.keineNutzungvonWWField;
            }
            set {
                this.keineNutzungvonWWField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-thermisch-erzeugte-Kaelte-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagthermischerzeugteKaelteDaten {
        
        private object itemField;
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Leerstandszuschlag-Strom-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class LeerstandszuschlagStromDaten {
        
        private object itemField;
        
        [System.Xml.Serialization.XmlElementAttribute("Leerstandszuschlag-nach-Bekanntmachung", typeof(LeerstandszuschlagBekanntmachungDaten))]
        [System.Xml.Serialization.XmlElementAttribute("kein-Leerstand", typeof(string))]
        public object Item {
            get {
                return this.itemField;
            }
            set {
                this.itemField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Nutzung-Gebaeudekategorie-Daten", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class NutzungGebaeudekategorieDaten {
        
        private NutzungGebaeudekategorieenum gebaeudekategorieField;
        
        private int flaechenanteilNutzungField;
        
        private decimal vergleichswertWaermeField;
        
        private decimal vergleichswertStromField;
        
        public NutzungGebaeudekategorieenum Gebaeudekategorie {
            get {
                return this.gebaeudekategorieField;
            }
            set {
                this.gebaeudekategorieField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Flaechenanteil-Nutzung")]
        public int FlaechenanteilNutzung {
            get {
                return this.flaechenanteilNutzungField;
            }
            set {
                this.flaechenanteilNutzungField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Waerme")]
        public decimal VergleichswertWaerme {
            get {
                return this.vergleichswertWaermeField;
            }
            set {
                this.vergleichswertWaermeField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute("Vergleichswert-Strom")]
        public decimal VergleichswertStrom {
            get {
                return this.vergleichswertStromField;
            }
            set {
                this.vergleichswertStromField = value;
            }
        }
    }
}
