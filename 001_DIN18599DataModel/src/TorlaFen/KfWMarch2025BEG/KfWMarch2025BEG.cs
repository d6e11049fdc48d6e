namespace TorlaFen.KfWMarch2025BEG {
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum EffizienzhausniveauBegTyp {
        
        /// <remarks/>
        Denkmal,
        
        /// <remarks/>
        Denkmal_EE,
        
        /// <remarks/>
        Denkmal_NH,
        
        /// <remarks/>
        EH_85,
        
        /// <remarks/>
        EH_85_EE,
        
        /// <remarks/>
        EH_85_NH,
        
        /// <remarks/>
        EH_70,
        
        /// <remarks/>
        EH_70_EE,
        
        /// <remarks/>
        EH_70_WPB_EE,
        
        /// <remarks/>
        EH_70_NH,
        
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
        EH_55_WPB_NH,
        
        /// <remarks/>
        EH_40_WPB,
        
        /// <remarks/>
        EH_40_WPB_EE,
        
        /// <remarks/>
        EH_40_WPB_NH,
    }
    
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum BerechnungsArtType {
        
        /// <remarks/>
        DIN18599,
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg", IncludeInSchema=false)]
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
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.kfw.de/bestaetigungkreditantrag/external/beg")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0")]
    public enum InvestitionsVorhabenBegType {
        
        /// <remarks/>
        SANIERUNG_WOHNGEBAEUDE,
        
        /// <remarks/>
        SANIERUNG_DENKMAL,
        
        /// <remarks/>
        SANIERUNG_SONSTIGE,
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
    public enum HeizkreistemperaturType {
        
        /// <remarks/>
        FUSSBODEN_WAND_35_28,
        
        /// <remarks/>
        HEIZKOERPER_55,
        
        /// <remarks/>
        HEIZKOERPER_70,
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
}
