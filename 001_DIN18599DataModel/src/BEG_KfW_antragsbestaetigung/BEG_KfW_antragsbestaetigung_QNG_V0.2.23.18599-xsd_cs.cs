namespace BEG_KfW_antragsbestaetigung
{
    using System.Xml.Serialization;
    
    
    #pragma warning disable 1591
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("KollektorenArtType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum KollektorenArtType {
        
        /// <remarks/>
        FLACHKOLLEKTOREN,
        
        /// <remarks/>
        ROEHRENKOLLEKTOREN,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("GebaudetypType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum GebaudetypType {
        
        /// <remarks/>
        FREISTEHEND,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("EINSEITIG ANGEBAUT")]
        [System.Runtime.Serialization.EnumMemberAttribute(Value="EINSEITIG ANGEBAUT")]
        EINSEITIGANGEBAUT,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ANDERS GEBAUT")]
        [System.Runtime.Serialization.EnumMemberAttribute(Value="ANDERS GEBAUT")]
        ANDERSGEBAUT,
    }

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("BauartType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum BauartType {
        
        /// <remarks/>
        LEICHT,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("NICHT LEICHT")]
        [System.Runtime.Serialization.EnumMemberAttribute(Value="NICHT LEICHT")]
        NICHTLEICHT,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("BerechnungsArtType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum BerechnungsArtType {
        
        /// <remarks/>
        DIN4108_4701,
        
        /// <remarks/>
        DIN18599,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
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
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("Anrede", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external")]
    public enum Anrede {
        
        /// <remarks/>
        FRAU,
        
        /// <remarks/>
        HERR,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute("ItemChoiceType", Namespace="http://www.kfw.de/bestaetigungkreditantrag/external", IncludeInSchema=false)]
    public enum ItemChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":differenzierterwert")]
        [System.Runtime.Serialization.EnumMemberAttribute(Value=":differenzierterwert")]
        differenzierterwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute(":pauschalerwert")]
        [System.Runtime.Serialization.EnumMemberAttribute(Value=":pauschalerwert")]
        pauschalerwert,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "5.2.0.0")]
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
    }
    
    #pragma warning restore 1591
}
