namespace TorlaFen.DataModel.EnEV {
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Altersklasse-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Altersklasseenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("bis 1918")]
        bis1918,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1919...1948")]
        Item19191948,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1949...1957")]
        Item19491957,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1958...1968")]
        Item19581968,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1969...1978")]
        Item19691978,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1979...1982")]
        Item19791982,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1983...1994")]
        Item19831994,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1995...2002")]
        Item19952002,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2003...2007")]
        Item20032007,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2008...2015")]
        Item20082015,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ab 2016")]
        ab2016,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Anlass-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Anlassenum {
        
        /// <remarks/>
        Neubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung")]
        ModernisierungErweiterung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Vermietung-Verkauf")]
        VermietungVerkauf,
        
        /// <remarks/>
        Aushangpflicht,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Ausrichtung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Ausrichtungenum {
        
        /// <remarks/>
        N,
        
        /// <remarks/>
        S,
        
        /// <remarks/>
        O,
        
        /// <remarks/>
        W,
        
        /// <remarks/>
        NO,
        
        /// <remarks/>
        NW,
        
        /// <remarks/>
        SO,
        
        /// <remarks/>
        SW,
        
        /// <remarks/>
        HOR,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Automatisierungsgrad-Technisches-Gebaeudemanagement-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum AutomatisierungsgradTechnischesGebaeudemanagementenum {
        
        /// <remarks/>
        A,
        
        /// <remarks/>
        B,
        
        /// <remarks/>
        C,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Automatisierungsgrad-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Automatisierungsgradenum {
        
        /// <remarks/>
        A,
        
        /// <remarks/>
        B,
        
        /// <remarks/>
        C,
        
        /// <remarks/>
        D,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Beleuchtungsart-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Beleuchtungsartenum {
        
        /// <remarks/>
        direkt,
        
        /// <remarks/>
        indirekt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("direkt-indirekt")]
        direktindirekt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Beleuchtung vorhanden (Zone:Wohnen)")]
        keineBeleuchtungvorhandenZoneWohnen,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bundesland-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Bundeslandenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Baden-Württemberg")]
        BadenWuerttemberg,
        
        /// <remarks/>
        Bayern,
        
        /// <remarks/>
        Berlin,
        
        /// <remarks/>
        Brandenburg,
        
        /// <remarks/>
        Bremen,
        
        /// <remarks/>
        Hamburg,
        
        /// <remarks/>
        Hessen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Mecklenburg-Vorpommern")]
        MecklenburgVorpommern,
        
        /// <remarks/>
        Niedersachsen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nordrhein-Westfalen")]
        NordrheinWestfalen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rheinland-Pfalz")]
        RheinlandPfalz,
        
        /// <remarks/>
        Saarland,
        
        /// <remarks/>
        Sachsen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sachsen-Anhalt")]
        SachsenAnhalt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Schleswig-Holstein")]
        SchleswigHolstein,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Thüringen")]
        Thueringen,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energieeffizienzklasse-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Energieeffizienzklasseenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("A+")]
        APlus,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("A")]
        A,
        
        /// <remarks/>
        B,
        
        /// <remarks/>
        C,
        
        /// <remarks/>
        D,
        
        /// <remarks/>
        E,
        
        /// <remarks/>
        F,
        
        /// <remarks/>
        G,
        
        /// <remarks/>
        H,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-Verbrauch-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum EnergietraegerVerbrauchenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl EL in Liter")]
        HeizoelELinLiter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl EL in kWh Heizwert")]
        HeizoelELinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl EL in kWh Brennwert")]
        HeizoelELinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas H in m³")]
        ErdgasHinm,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas H in kWh Heizwert")]
        ErdgasHinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas H in kWh Brennwert")]
        ErdgasHinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in m³ gasförmig")]
        Fluessiggasinmgasfoermig,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in Liter flüssig")]
        FluessiggasinLiterfluessig,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in kg")]
        Fluessiggasinkg,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in kWh Heizwert")]
        FluessiggasinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in kWh Brennwert")]
        FluessiggasinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Steinkohle in kg")]
        Steinkohleinkg,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Steinkohle in kWh Heizwert")]
        SteinkohleinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Braunkohle in kg")]
        Braunkohleinkg,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Braunkohle in kWh Heizwert")]
        BraunkohleinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas in m³")]
        Biogasinm,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas in kWh Heizwert")]
        BiogasinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas in kWh Brennwert")]
        BiogasinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl in Liter")]
        BiooelinLiter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl in kWh Heizwert")]
        BiooelinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl in kWh Brennwert")]
        BiooelinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Holz in Raummeter")]
        HolzinRaummeter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Holz in kg")]
        Holzinkg,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Holz in kWh Heizwert")]
        HolzinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Holz in kWh Brennwert")]
        HolzinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Holz in Schüttraummeter")]
        HolzinSchuettraummeter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK - fossiler Brennstoff in kWh")]
        NahFernwaermeausKWKfossilerBrennstoffinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK - erneuerbarer Brennstoff in kWh")]
        NahFernwaermeausKWKerneuerbarerBrennstoffinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken - fossiler Brennstoff in kWh")]
        NahFernwaermeausHeizwerkenfossilerBrennstoffinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken - erneuerbarer Brennstoff in kWh")]
        NahFernwaermeausHeizwerkenerneuerbarerBrennstoffinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("allgemeiner Strommix in kWh")]
        allgemeinerStrommixinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen in kWh")]
        AbwaermeausProzesseninkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in kWh")]
        sonstigeinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in kWh Heizwert")]
        sonstigeinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in kWh Brennwert")]
        sonstigeinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in Liter")]
        sonstigeinLiter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in m³")]
        sonstigeinm,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in kg")]
        sonstigeinkg,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in Schüttraummeter")]
        sonstigeinSchuettraummeter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in Raummeter")]
        sonstigeinRaummeter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige in m³ gasförmig")]
        sonstigeinmgasfoermig,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Energietraegerenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl EL")]
        HeizoelEL,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl-Bioöl-Gemisch")]
        HeizoelBiooelGemisch,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl")]
        Biooel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas H")]
        ErdgasH,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas-Biogas-Gemisch")]
        ErdgasBiogasGemisch,
        
        /// <remarks/>
        Biogas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas")]
        Fluessiggas,
        
        /// <remarks/>
        Steinkohle,
        
        /// <remarks/>
        Braunkohle,
        
        /// <remarks/>
        Holz,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, fossiler Brennstoff")]
        NahFernwaermeausKWKfossilerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, erneuerbarer Brennstoff")]
        NahFernwaermeausKWKerneuerbarerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, fossiler Brennstoff")]
        NahFernwaermeausHeizwerkenfossilerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, erneuerbarer Brennstoff")]
        NahFernwaermeausHeizwerkenerneuerbarerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("allgemeiner Strommix")]
        allgemeinerStrommix,
        
        /// <remarks/>
        Solarenergie,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdwärme, Geothermie")]
        ErdwaermeGeothermie,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Umgebungswärme")]
        Umgebungswaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Umgebungskälte")]
        Umgebungskaelte,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen")]
        AbwaermeausProzessen,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudetyp-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Gebaeudetypenum {
        
        /// <remarks/>
        Einfamilienhaus,
        
        /// <remarks/>
        Zweifamilienhaus,
        
        /// <remarks/>
        Mehrfamilienhaus,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wohnteil gemischt genutztes Gebäude")]
        WohnteilgemischtgenutztesGebaeude,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizkreisauslegungstemperatur-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum Heizkreisauslegungstemperaturenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("90/70")]
        Item9070,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("70/55")]
        Item7055,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("55/45")]
        Item5545,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("35/28")]
        Item3528,
        
        /// <remarks/>
        Warmluftheizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("nur Einzelraum-Heizgeräte")]
        nurEinzelraumHeizgeraete,
    }
    
    /// <remarks/>
    [System.Serializable()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xsd")]
    [System.Runtime.InteropServices.ComVisible(true)]
    public enum HeizwaermeerzeugerTyp18599enum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Umstell-/Wechselbrandkessel")]
        StandardHeizkesselalsUmstellWechselbrandkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Feststoffkessel (fossiler und biogener Brennstoff)")]
        StandardHeizkesselalsFeststoffkesselfossilerundbiogenerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gas-Spezial-Heizkessel")]
        StandardHeizkesselalsGasSpezialHeizkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel (fossiler und biogener Brennstoff)")]
        StandardHeizkesselalsGeblaesekesselfossilerundbiogenerBrennstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel mit Brennertausch")]
        StandardHeizkesselalsGeblaesekesselmitBrennertausch,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Pelletkessel")]
        StandardHeizkesselalsPelletkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Hackschnitzelkessel")]
        StandardHeizkesselalsHackschnitzelkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gas-Spezial-Heizkessel")]
        NiedertemperaturHeizkesselalsGasSpezialHeizkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Umlaufwasserheizer")]
        NiedertemperaturHeizkesselalsUmlaufwasserheizer,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Kombikessel KSp")]
        NiedertemperaturHeizkesselalsKombikesselKSp,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Kombikessel DL")]
        NiedertemperaturHeizkesselalsKombikesselDL,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel")]
        NiedertemperaturHeizkesselalsGeblaesekessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel mit Brennertausch")]
        NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Öl/Gas)")]
        BrennwertkesselOelGas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Öl, Gas), verbessert")]
        BrennwertkesselOelGasverbessert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fern-/Nahwärme")]
        FernNahwaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung (Mikro-KWK und KWK)")]
        DezentraleKraftWaermeKopplungMikroKWKundKWK,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Luft/Wasser-Heizungswärmepumpe")]
        ElektrischangetriebeneLuftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Wasser/Wasser-Heizungswärmepumpe")]
        ElektrischangetriebeneWasserWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Sole/Wasser-Heizungswärmepumpe")]
        ElektrischangetriebeneSoleWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Wasser-Heizungswärmepumpe")]
        ElektrischangetriebeneAbluftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Luft/Luft-Heizungswärmepumpe")]
        ElektrischangetriebeneLuftLuftHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasmotorisch angetriebene Luft/Wasser-Heizungswärmepumpe")]
        GasmotorischangetriebeneLuftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasmotorisch angetriebene Luft/Luft-Heizungswärmepumpe")]
        GasmotorischangetriebeneLuftLuftHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sorptions-Gaswärmepumpe")]
        SorptionsGaswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasraumheizer, schornsteingebunden")]
        Gasraumheizerschornsteingebunden,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasraumheizer, Außenwand-Gerät")]
        GasraumheizerAussenwandGeraet,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Ölbefeuerter Einzelofen mit Verdampfungsbrenner")]
        oelbefeuerterEinzelofenmitVerdampfungsbrenner,
        
        /// <remarks/>
        Kachelofen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kohlebefeuerter eisener Ofen")]
        KohlebefeuertereisenerOfen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung – indirekte Abgasabfuhr - Hellstrahler")]
        DezentraleHallenheizungindirekteAbgasabfuhrHellstrahler,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung – direkte Abgasabfuhr - Hellstrahler")]
        DezentraleHallenheizungdirekteAbgasabfuhrHellstrahler,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung - direkte Abgasabfuhr - Dunkelstrahler")]
        DezentraleHallenheizungdirekteAbgasabfuhrDunkelstrahler,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung - direkte Abgasabfuhr - Warmlufterzeuger")]
        DezentraleHallenheizungdirekteAbgasabfuhrWarmlufterzeuger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentral elektrisch beheizte Speicherheizung")]
        DezentralelektrischbeheizteSpeicherheizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale elektrische Direktheizung")]
        DezentraleelektrischeDirektheizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentral elektrisch beheizte Wärmeerzeuger")]
        ZentralelektrischbeheizteWaermeerzeuger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solaranlagen zur Trinkwassererwärmung und Heizungsunterstützung (Solare Kombianlagen) ")]
        SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen,
    }
}
