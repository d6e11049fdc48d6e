namespace BzA_Aantragsbestaetigung_V6 {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("HeizkreistemperaturType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum HeizkreistemperaturType {
        
        /// <remarks/>
        FUSSBODEN_WAND_35_28,
        
        /// <remarks/>
        HEIZKOERPER_55,
        
        /// <remarks/>
        HEIZKOERPER_70,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("KollektorenArtType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum KollektorenArtType {
        
        /// <remarks/>
        FLACHKOLLEKTOREN,
        
        /// <remarks/>
        ROEHRENKOLLEKTOREN,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("AntragstellerType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("GebaudetypType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("EffizienzhausniveauTyp", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum EffizienzhausniveauTyp {

        /// <remarks/>
        Denkmal,

        /// <remarks/>
        Denkmal_EE,

        /// <remarks/>
        EH_100,

        /// <remarks/>
        EH_100_EE,

        /// <remarks/>
        EH_85,

        /// <remarks/>
        EH_85_EE,

        /// <remarks/>
        EH_70,

        /// <remarks/>
        EH_70_EE,

        /// <remarks/>
        EH_70_WPB_EE,

        /// <remarks/>
        EH_55,

        /// <remarks/>
        EH_55_EE,

        /// <remarks/>
        EH_55_NH,

        /// <remarks/>
        EH_40,

        /// <remarks/>
        EH_40_EE,

        /// <remarks/>
        EH_40_NH,

        /// <remarks/>
        EH_40_Plus,

        /// <remarks/>
        EH_55_WPB,

        /// <remarks/>
        EH_55_WPB_EE,

        /// <remarks/>
        EH_40_WPB,

        /// <remarks/>
        EH_40_WPB_EE,

        /// <remarks/>
        KF_WG,

        /// <remarks/>
        KF_WG_QNG,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("BauartType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum BauartType {
        
        /// <remarks/>
        LEICHT,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("NICHT LEICHT")]
        NICHTLEICHT,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("BerechnungsArtType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum BerechnungsArtType {
        
        /// <remarks/>
        DIN4108_4701,
        
        /// <remarks/>
        DIN18599,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("WohnungsBestandsStatistikType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum WohnungsBestandsStatistikType {
        
        /// <remarks/>
        UEBER_100,
        
        /// <remarks/>
        VON_16_BIS_99,
        
        /// <remarks/>
        UNTER_15,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("Anrede", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum Anrede {
        
        /// <remarks/>
        FRAU,
        
        /// <remarks/>
        HERR,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("ItemChoiceType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external", IncludeInSchema=false)]
    public enum ItemChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":differenzierterwert")]
        differenzierterwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":pauschalerwert")]
        pauschalerwert,
    }

    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("InvestitionsVorhabenType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum InvestitionsVorhabenType {
        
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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("GebaeudeKategorieType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum GebaeudeKategorieType {
        
        /// <remarks/>
        EINFAMILIENHAUS,
        
        /// <remarks/>
        ZWEIFAMILIENHAUS,
        
        /// <remarks/>
        MEHRFAMILIENHAUS,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("QualitaetssiegelType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum QualitaetssiegelType {
        
        /// <remarks/>
        QNG_PLUS,
        
        /// <remarks/>
        QNG_PREMIUM,
    }
}
