namespace Kontrollsystem_GEG_2020 {
    
    
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Altersklasse-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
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
        [System.Xml.Serialization.XmlEnumAttribute("1979...1983")]
        Item19791983,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1984...1994")]
        Item19841994,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1995...2002")]
        Item19952002,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2003...2009")]
        Item20032009,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2010...2016")]
        Item20102016,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ab 2017")]
        ab2017,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Anlass-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Art-der-Nutzung-erneuerbaren-Energie-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    public enum ArtderNutzungerneuerbarenEnergieenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("solarthermische Anlagen")]
        solarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Strom aus erneuerbaren Energien")]
        StromauserneuerbarenEnergien,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Geothermie oder Umweltwärme")]
        GeothermieoderUmweltwaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("feste Biomasse")]
        festeBiomasse,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("flüssige Biomasse")]
        fluessigeBiomasse,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("gasförmige Biomasse")]
        gasfoermigeBiomasse,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälte aus erneuerbaren Energien")]
        KaelteauserneuerbarenEnergien,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme")]
        Abwaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kraft-Wärme-Kopplung hocheff. KWK-Anlage")]
        KraftWaermeKopplunghocheffKWKAnlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kraft-Wärme-Kopplung Brennstoffzellenh.")]
        KraftWaermeKopplungBrennstoffzellenh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme oder Fernkälte")]
        FernwaermeoderFernkaelte,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Maßnahmen zur Einsparung von Energie")]
        MassnahmenzurEinsparungvonEnergie,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Ausrichtung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Automatisierungsgrad-Technisches-Gebaeudemanagement-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    public enum AutomatisierungsgradTechnischesGebaeudemanagementenum {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Automatisierungsgrad-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Beleuchtungsart-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    public enum Beleuchtungsartenum {
        
        /// <remarks/>
        direkt,
        
        /// <remarks/>
        indirekt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("direkt-indirekt")]
        direktindirekt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Bewertung der Beleuchtung vorhanden (Zone:Wohnen)")]
        keineBewertungderBeleuchtungvorhandenZoneWohnen,
        
        /// <remarks/>
        Fachplanung,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Bundesland-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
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
}
