namespace TorlaFen.KfWMarch2025KFN {
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum Anrede {
        
        /// <remarks/>
        FRAU,
        
        /// <remarks/>
        HERR,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum AntragstellerType {
        
        /// <remarks/>
        BAUTRAEGER,
        
        /// <remarks/>
        CONTRACTOR,
        
        /// <remarks/>
        HAUSEIGENTUEMER,
        
        /// <remarks/>
        MIETER,
        
        /// <remarks/>
        VERMIETER_EIGENTUMSWOHNUNGEN,
        
        /// <remarks/>
        VERMIETER_OHNE_ETW,
        
        /// <remarks/>
        WOHNEIGENTUEMERGEMEINSCHAFT,
        
        /// <remarks/>
        WOHNHEIMBETREIBER,
        
        /// <remarks/>
        WOHNUNGSEIGENTUEMER,
        
        /// <remarks/>
        KOMMUNALES_UNTERNEHMEN,
        
        /// <remarks/>
        KOMMUNALE_GK_GV_ZV,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum BauartType {
        
        /// <remarks/>
        LEICHT,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("NICHT LEICHT")]
        NICHTLEICHT,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum BaustoffType {
        
        /// <remarks/>
        HOLZ,
        
        /// <remarks/>
        BETON,
        
        /// <remarks/>
        MAUERSTEINE,
        
        /// <remarks/>
        KALKSANDSTEIN,
        
        /// <remarks/>
        PORENBETON,
        
        /// <remarks/>
        GROBKERAMIK_ZIEGEL,
        
        /// <remarks/>
        LEHMZIEGEL,
        
        /// <remarks/>
        SONSTIGES,
        
        /// <remarks/>
        KEINE,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum BerechnungsArtType {
        
        /// <remarks/>
        DIN18599,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum DaemmstoffType {
        
        /// <remarks/>
        MINERALISCH,
        
        /// <remarks/>
        NACHWACHSEND,
        
        /// <remarks/>
        SYNTHETISCH,
        
        /// <remarks/>
        SONSTIGES,
        
        /// <remarks/>
        KEINE,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum EffizienzhausniveauKfnTyp {
        
        /// <remarks/>
        KF_WG,
        
        /// <remarks/>
        KF_WG_QNG,
        
        /// <remarks/>
        KNN_WG,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum GebaeudeKategorieType {
        
        /// <remarks/>
        EINFAMILIENHAUS,
        
        /// <remarks/>
        ZWEIFAMILIENHAUS,
        
        /// <remarks/>
        MEHRFAMILIENHAUS,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum GebaudetypType {
        
        /// <remarks/>
        FREISTEHEND,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("EINSEITIG ANGEBAUT")]
        EINSEITIGANGEBAUT,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ANDERS GEBAUT")]
        ANDERSGEBAUT,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum GemischtGebaeudeType {
        
        /// <remarks/>
        WOHNGEBAEUDE,
        
        /// <remarks/>
        NICHTWOHNGEBAEUDE,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum HeizkreistemperaturType {
        
        /// <remarks/>
        FUSSBODEN_WAND_35_28,
        
        /// <remarks/>
        HEIZKOERPER_55,
        
        /// <remarks/>
        HEIZKOERPER_70,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum InvestitionsVorhabenKfnType {
        
        /// <remarks/>
        NEUBAU,
        
        /// <remarks/>
        KAUF,
        
        /// <remarks/>
        ERW_UNBEH_RAEUME,
        
        /// <remarks/>
        UMWIDMUNG_UNBEH_GEB,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum KollektorenArtType {
        
        /// <remarks/>
        FLACHKOLLEKTOREN,
        
        /// <remarks/>
        ROEHRENKOLLEKTOREN,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum QualitaetssiegelType {
        
        /// <remarks/>
        QNG_PLUS,
        
        /// <remarks/>
        QNG_PREMIUM,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum WohnungsBestandsStatistikType {
        
        /// <remarks/>
        UEBER_100,
        
        /// <remarks/>
        VON_16_BIS_99,
        
        /// <remarks/>
        UNTER_15,
    }
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/kfn", IncludeInSchema=false)]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum ItemChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":differenzierterwert")]
        differenzierterwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":pauschalerwert")]
        pauschalerwert,
    }
}
