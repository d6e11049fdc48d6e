namespace TorlaFen.DataModel.EnEV {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Medium-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Mediumenum {
        
        /// <remarks/>
        Aussenluft,
        
        /// <remarks/>
        Raumluft,
        
        /// <remarks/>
        Erdreich,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelte-Temperaturniveau-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum KaelteTemperaturniveauenum {
        
        /// <remarks/>
        direktverdampfend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("6/12 oder kälter")]
        Item612oderkaelter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("über 6/12 bis 8/14")]
        ueber612bis814,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("über 8/14")]
        ueber814,
        
        /// <remarks/>
        bedarfsgeregelt,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Trinkwarmwassererzeuger-Typ-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum TrinkwarmwassererzeugerTyp18599enum {
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Luft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneLuftWasserWaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Wasser/Wasser-Wärmepumpe")]
        ElektrischangetriebeneWasserWasserWaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Sole/Wasser-Wärmepumpe")]
        ElektrischangetriebeneSoleWasserWaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftWasserWaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasmotorisch angetriebene Luft/Wasser-Wärmepumpe")]
        GasmotorischangetriebeneLuftWasserWaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sorptions-Gaswärmepumpe")]
        SorptionsGaswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Direkt beheizter Trinkwarmwasserspeicher (Gas)")]
        DirektbeheizterTrinkwarmwasserspeicherGas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektro-Durchlauferhitzer")]
        ElektroDurchlauferhitzer,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch beheizter Trinkwarmwasserspeicher")]
        ElektrischbeheizterTrinkwarmwasserspeicher,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solaranlagen zur Trinkwassererwärmung")]
        SolaranlagenzurTrinkwassererwaermung,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Luftdichtheit-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Luftdichtheit18599enum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie I")]
        GebaeudekategorieI,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie II")]
        GebaeudekategorieII,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie III")]
        GebaeudekategorieIII,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie IV")]
        GebaeudekategorieIV,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Modernisierung-Teil-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum ModernisierungTeilenum {
        
        /// <remarks/>
        Dach,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("oberste Geschossdecke")]
        obersteGeschossdecke,
        
        /// <remarks/>
        Abseiten,
        
        /// <remarks/>
        Gauben,
        
        /// <remarks/>
        Dachfenster,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Außenwand gg. Außenluft")]
        AussenwandggAussenluft,
        
        /// <remarks/>
        Fenster,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rollläden und -kästen")]
        Rolllaedenundkaesten,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Eingangstür")]
        Eingangstuer,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nebentür")]
        Nebentuer,
        
        /// <remarks/>
        Kellerdecke,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Boden gg. Außenluft")]
        BodenggAussenluft,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Außenwand gg. Erdreich")]
        AussenwandggErdreich,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Boden gegen Erdreich")]
        BodengegenErdreich,
        
        /// <remarks/>
        Luftundichtigkeiten,
        
        /// <remarks/>
        Heizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeerzeuger")]
        Waermeerzeuger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeverteilung / -abgabe")]
        Waermeverteilungabgabe,
        
        /// <remarks/>
        Warmwasserbereitung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Lüftung")]
        Lueftung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Lüftungskonzept")]
        Lueftungskonzept,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Lüftungsanlage")]
        Lueftungsanlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luftverteilung / -abgabe")]
        Luftverteilungabgabe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kühlung")]
        Kuehlung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälteerzeugung")]
        Kaelteerzeugung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälteverteilung / -abgabe")]
        Kaelteverteilungabgabe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Be-/Entfeuchtung")]
        BeEntfeuchtung,
        
        /// <remarks/>
        Beleuchtung,
        
        /// <remarks/>
        Anlagenregelung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudeautomation")]
        Gebaeudeautomation,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteerzeuger-Typ-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum KaelteerzeugerTypenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kolben- und Scrollverdichteranlagen")]
        KolbenundScrollverdichteranlagen,
        
        /// <remarks/>
        Schraubenverdichteranlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Schrauben- und Turboverdichteranlagen")]
        SchraubenundTurboverdichteranlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Absorptionskältemaschine")]
        Absorptionskaeltemaschine,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteerzeuger-Regelung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum KaelteerzeugerRegelungenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ein-aus")]
        einaus,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heißgasbypass oder ähnliches")]
        Heissgasbypassoderaehnliches,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("mehrstufig schaltend")]
        mehrstufigschaltend,
        
        /// <remarks/>
        invertergeregelt,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Lampenart-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Lampenartenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Glühlampen")]
        Gluehlampen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-stabförmig-KVG/VVG")]
        LeuchtstofflampenstabfoermigKVGVVG,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-stabförmig-EVG")]
        LeuchtstofflampenstabfoermigEVG,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-kompakt-externes VG-alle VG")]
        LeuchtstofflampenkompaktexternesVGalleVG,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Hochdruckentladungslampen-alle VG")]
        HochdruckentladungslampenalleVG,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("LED-Systeme")]
        LEDSysteme,
        
        /// <remarks/>
        Sonstiges,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Beleuchtung vorhanden (Zone:Wohnen)")]
        keineBeleuchtungvorhandenZoneWohnen,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Luftdichtheit-4701-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Luftdichtheit4701enum {
        
        /// <remarks/>
        undicht,
        
        /// <remarks/>
        normal,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("geprüft")]
        geprueft,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Modernisierung-Kombi-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum ModernisierungKombienum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("in Zusammenhang mit größerer Modernisierung")]
        inZusammenhangmitgroessererModernisierung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("als Einzelmaßnahme")]
        alsEinzelmassnahme,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Rueckkuehlung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Rueckkuehlungenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luftgekühlt-Kompaktbauweise")]
        LuftgekuehltKompaktbauweise,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luftgekühlt-Splitbauweise")]
        LuftgekuehltSplitbauweise,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wassergekühlt-Nasskühler")]
        WassergekuehltNasskuehler,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wassergekühlt-Trockenkühler")]
        WassergekuehltTrockenkuehler,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Waermeschutz-Variante-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum WaermeschutzVarianteenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H11")]
        WaermeschutzVarianteH11,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H12")]
        WaermeschutzVarianteH12,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H13")]
        WaermeschutzVarianteH13,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H21")]
        WaermeschutzVarianteH21,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H22")]
        WaermeschutzVarianteH22,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H23")]
        WaermeschutzVarianteH23,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H31")]
        WaermeschutzVarianteH31,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H32")]
        WaermeschutzVarianteH32,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H33")]
        WaermeschutzVarianteH33,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H41")]
        WaermeschutzVarianteH41,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H42")]
        WaermeschutzVarianteH42,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H43")]
        WaermeschutzVarianteH43,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H51")]
        WaermeschutzVarianteH51,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H52")]
        WaermeschutzVarianteH52,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante H53")]
        WaermeschutzVarianteH53,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Sonnenschutz-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum Sonnenschutzenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("nicht relevant")]
        nichtrelevant,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kein Sonnen- und/oder Blendschutz")]
        KeinSonnenundoderBlendschutz,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, außenliegend")]
        NurBlendschutzaussenliegend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, innenliegend")]
        NurBlendschutzinnenliegend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Automatisch betrieben, außenliegend")]
        Automatischbetriebenaussenliegend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Automatisch betrieben, innenliegend")]
        Automatischbetriebeninnenliegend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, lichtlenkend, außenliegend")]
        NurBlendschutzlichtlenkendaussenliegend,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, lichtlenkend, innenliegend")]
        NurBlendschutzlichtlenkendinnenliegend,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Trinkwarmwassererzeuger-Typ-4701-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum TrinkwarmwassererzeugerTyp4701enum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("über Heizungsanlage beheizter Speicher")]
        ueberHeizungsanlagebeheizterSpeicher,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektro-Speicher")]
        ElektroSpeicher,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Direkt beheizter Trinkwarmwasserspeicher (Gas)")]
        DirektbeheizterTrinkwarmwasserspeicherGas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektro-Durchlauferhitzer")]
        ElektroDurchlauferhitzer,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solare Trinkwarmwasserbereitung")]
        SolareTrinkwarmwasserbereitung,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-easy-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum HeizwaermeerzeugerTypeasyenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kessel für feste Biomasse, nach Anlage 1 Nummer 1")]
        KesselfuerfesteBiomassenachAnlage1Nummer1,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kessel für feste Biomasse mit RLT-Anlage und WRG, nach Anlage 1 Nummer 2")]
        KesselfuerfesteBiomassemitRLTAnlageundWRGnachAnlage1Nummer2,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertgerät mit Solaranlage nach EEWärmeG mit RLT-Anlage und WRG, nach Anlage 1 Nu" +
            "mmer 3")]
        BrennwertgeraetmitSolaranlagenachEEWaermeGmitRLTAnlageundWRGnachAnlage1Nummer3,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme, nach Anlage 1 Nummer 4a")]
        NahFernwaermenachAnlage1Nummer4a,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Lokale Kraft-Wärme-Kopplung, nach Anlage 1 Nummer 4b")]
        LokaleKraftWaermeKopplungnachAnlage1Nummer4b,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme mit RLT-Anlage und WRG, nach Anlage 1 Nummer 5a")]
        NahFernwaermemitRLTAnlageundWRGnachAnlage1Nummer5a,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Lokale Kraft-Wärme-Kopplung mit RLT-Anlage und WRG, nach Anlage 1 Nummer 5b")]
        LokaleKraftWaermeKopplungmitRLTAnlageundWRGnachAnlage1Nummer5b,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, nach Anlage 1 Nummer 6")]
        LuftWasserWaermepumpenachAnlage1Nummer6,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit RLT-Anlage und WRG, nach Anlage 1 Nummer 7")]
        LuftWasserWaermepumpemitRLTAnlageundWRGnachAnlage1Nummer7,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit dezentraler WWB, nach Anlage 1 Nummer 8")]
        LuftWasserWaermepumpemitdezentralerWWBnachAnlage1Nummer8,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit dezentraler WWB, RLT-Anlage und WRG, nach Anlage 1 Nummer 9" +
            "")]
        LuftWasserWaermepumpemitdezentralerWWBRLTAnlageundWRGnachAnlage1Nummer9,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe, nach Anlage 1 Nummer 10")]
        WasserWasserWaermepumpenachAnlage1Nummer10,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit RLT-Anlage und WRG, nach Anlage 1 Nummer 11")]
        WasserWasserWaermepumpemitRLTAnlageundWRGnachAnlage1Nummer11,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe, nach Anlage 1 Nummer 12")]
        SoleWasserWaermepumpenachAnlage1Nummer12,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit RLT-Anlage und WRG, nach Anlage 1 Nummer 13")]
        SoleWasserWaermepumpemitRLTAnlageundWRGnachAnlage1Nummer13,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-4701-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-" +
        "06-30.xsd")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum HeizwaermeerzeugerTyp4701enum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Umstell-/Wechselbrandkessel")]
        UmstellWechselbrandkessel,
        
        /// <remarks/>
        Feststoffkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gas-Spezial-Heizkessel")]
        StandardHeizkesselalsGasSpezialHeizkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel")]
        StandardHeizkesselalsGeblaesekessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel als Gebläsekessel mit Brennertausch")]
        StandardHeizkesselalsGeblaesekesselmitBrennertausch,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Standard-Heizkessel (ab 1995)")]
        StandardHeizkesselab1995,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gas-Spezial-Heizkessel")]
        NiedertemperaturHeizkesselalsGasSpezialHeizkessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Umlaufwasserheizer")]
        NiedertemperaturHeizkesselalsUmlaufwasserheizer,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel")]
        NiedertemperaturHeizkesselalsGeblaesekessel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel als Gebläsekessel mit Brennertausch")]
        NiedertemperaturHeizkesselalsGeblaesekesselmitBrennertausch,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Niedertemperatur-Heizkessel (ab 1995)")]
        NiedertemperaturHeizkesselab1995,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (bis 1994)")]
        Brennwertkesselbis1994,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (ab 1995)")]
        Brennwertkesselab1995,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel-verbessert")]
        Brennwertkesselverbessert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biomasse-Wärmeerzeuger")]
        BiomasseWaermeerzeuger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fern-/Nahwärme")]
        FernNahwaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung")]
        DezentraleKraftWaermeKopplung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch betriebene Luft/Wasser-Heizungswärmepumpe")]
        ElektrischbetriebeneLuftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("easy_Elektro-Wärmepumpe-Luft-TWW-dezentral")]
        easy_ElektroWaermepumpeLuftTWWdezentral,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch betriebene Wasser/Wasser-Heizungswärmepumpe")]
        ElektrischbetriebeneWasserWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch betriebene Sole/Wasser-Heizungswärmepumpe")]
        ElektrischbetriebeneSoleWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch betriebene Abluft/Wasser-Heizungswärmepumpe")]
        ElektrischbetriebeneAbluftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasraumheizer, schornsteingebunden")]
        Gasraumheizerschornsteingebunden,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Gasraumheizer, Außenwand-Gerät")]
        GasraumheizerAussenwandGeraet,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Ölbefeuerter Einzelofen")]
        OelbefeuerterEinzelofen,
        
        /// <remarks/>
        Kachelofen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kohlebefeuerter eisener Ofen")]
        KohlebefeuertereisenerOfen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Elektro-Speicherheizung")]
        DezentraleElektroSpeicherheizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrales elektrisches Direktheizgerät")]
        DezentraleselektrischesDirektheizgeraet,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentral elektrisch beheizte Wärmeerzeuger")]
        ZentralelektrischbeheizteWaermeerzeuger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solare Heizungsunterstützung")]
        SolareHeizungsunterstuetzung,
        
        /// <remarks/>
        Sonstiges,
    }
}
