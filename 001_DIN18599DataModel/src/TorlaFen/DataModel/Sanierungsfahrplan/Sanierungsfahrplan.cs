namespace TorlaFen.DataModel.Sanierungsfahrplan {
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TBauteilArt {
        BA_AW,
        BA_W_ERDE,
        BA_W_UNBEHEIZT,
        BA_W_UNBEHEIZT_DACH,
        BA_BODEN,
        BA_BODEN_UNBEHEIZT,
        BA_BODEN_AUSSENLUFT,
        BA_DACH,
        BA_DACH_ABDICHTUNG,
        BA_DACH_UNBEHEIZT,
        BA_FENSTER,
        BA_DACHFENSTER,
        BA_AUSSENTUER,
        
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TDenkmalArt {
        
        /// <remarks/>
        GA_NORMAL,
        
        /// <remarks/>
        GA_DENKMAL,
        
        /// <remarks/>
        GA_GESCHUETZTES_GEBAEUDE,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TEinbauzustand {
        
        /// <remarks/>
        EZ_FREISTEHEND,
        
        /// <remarks/>
        EZ_EINSEITIG,
        
        /// <remarks/>
        EZ_ZWEISEITIG,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TEnEVVerfahren {
        
        /// <remarks/>
        EV_DIN18599,
        
        /// <remarks/>
        EV_DIN4701,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TEnergietraegerArt {
        
        /// <remarks/>
        EA_FREI,
        
        /// <remarks/>
        EA_STROM_NORMAL,
        
        /// <remarks/>
        EA_STROM_NACHT,
        
        /// <remarks/>
        EA_STROM_WP,
        
        /// <remarks/>
        EA_OEL,
        
        /// <remarks/>
        EA_ERDGAS,
        
        /// <remarks/>
        EA_FERNWAERME,
        
        /// <remarks/>
        EA_KOHLE,
        
        /// <remarks/>
        EA_HOLZ,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TGeschlecht {
        
        /// <remarks/>
        G_Maennlich,
        
        /// <remarks/>
        G_Weiblich,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TImageFormat {
        
        /// <remarks/>
        IF_JPG,
        
        /// <remarks/>
        IF_PNG,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TLueftungsEffKlasse {
        
        /// <remarks/>
        LEK_FREI,
        
        /// <remarks/>
        LEK_UNG_ABL,
        
        /// <remarks/>
        LEK_ZEIT_ABL,
        
        /// <remarks/>
        LEK_BED_ABL,
        
        /// <remarks/>
        LEK_WRG,
        
        /// <remarks/>
        LEK_EFF_WRG,
        
        /// <remarks/>
        LEK_SENS_EFF_WRG,
        
        /// <remarks/>
        LEK_SENS_PH,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TRechtsGrundlage {
        
        /// <remarks/>
        RGL_ENEV2014,
        
        /// <remarks/>
        RGL_GEG2020,
        
        /// <remarks/>
        RGL_GEG2023,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TSanierungsKomponentenArt {
        
        /// <remarks/>
        SK_WAND,
        
        /// <remarks/>
        SK_DACH,
        
        /// <remarks/>
        SK_FENSTER,
        
        /// <remarks/>
        SK_BODEN,
        
        /// <remarks/>
        SK_LUEFTUNG,
        
        /// <remarks/>
        SK_WARMWASSER,
        
        /// <remarks/>
        SK_HEIZUNG,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TWirtschaftlichkeitAuswahl {
        
        /// <remarks/>
        WI_NONE,
        
        /// <remarks/>
        WI_DEFAULT,
        
        /// <remarks/>
        WI_CUSTOM,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum TiSFPKfWEffHaus {
        
        /// <remarks/>
        EH_NONE,
        
        /// <remarks/>
        EH_160,
        
        /// <remarks/>
        EH_115,
        
        /// <remarks/>
        EH_100,
        
        /// <remarks/>
        EH_85,
        
        /// <remarks/>
        EH_70,
        
        /// <remarks/>
        EH_55,
        
        /// <remarks/>
        EH_40,
        
        /// <remarks/>
        EH_160_EE,
        
        /// <remarks/>
        EH_100_EE,
        
        /// <remarks/>
        EH_85_EE,
        
        /// <remarks/>
        EH_70_EE,
        
        /// <remarks/>
        EH_55_EE,
        
        /// <remarks/>
        EH_40_EE,
    }
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    public enum Tluftdichtheitsklasse {
        
        /// <remarks/>
        LDK_1a,
        
        /// <remarks/>
        LDK_1b,
        
        /// <remarks/>
        LDK_2,
        
        /// <remarks/>
        LDK_3,
        
        /// <remarks/>
        LDK_4,
    }
}
