namespace Kontrollsystem_GEG_2020 {
    using System.Xml.Serialization;
    
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-easy-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum HeizwaermeerzeugerTypeasyenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Kessel für feste Biomasse, Pufferspeicher und zentrale Trinkwassererwärmung mit mech. " +
            "Lüftungsanlage mit Wärmerückgewinnung")]
        KesselfuerfesteBiomassePufferspeicherundzentraleTrinkwassererwaermungmitmechLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kessel für feste Biomasse, Pufferspeicher und zentrale Trinkwassererwärmung")]
        KesselfuerfesteBiomassePufferspeicherundzentraleTrinkwassererwaermung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertgerät zur Verfeuerung von Erdgas oder leichtem Heizöl, Solaranlage zur zentrale" +
            "n Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgewinnung")]
        BrennwertgeraetzurVerfeuerungvonErdgasoderleichtemHeizoelSolaranlagezurzentralenTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertgerät zur Verfeuerung von Erdgas oder leichtem Heizöl, Solaranlage zur zentrale" +
            "n Trinkwassererwärmung und Heizungsunterstützung (Kombianlage), Pufferspeicher, Lüf" +
            "tungsanlage mit Wärmerückgewinnung")]
        BrennwertgeraetzurVerfeuerungvonErdgasoderleichtemHeizoelSolaranlagezurzentralenTrinkwassererwaermungundHeizungsunterstuetzungKombianlagePufferspeicherLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärmeversorgung oder lokale Kraft-Wärme-Kopplung, zentrale Trinkwassererwärmung" +
            "")]
        NahFernwaermeversorgungoderlokaleKraftWaermeKopplungzentraleTrinkwassererwaermung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärmeversorgung oder lokale Kraft-Wärme-Kopplung, zentrale Trinkwassererwärmung" +
            ", Lüftungsanlage mit Wärmerückgewinnung")]
        NahFernwaermeversorgungoderlokaleKraftWaermeKopplungzentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgewinn" +
            "ung")]
        LuftWasserWaermepumpezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung")]
        LuftWasserWaermepumpezentraleTrinkwassererwaermung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, dezentrale Trinkwassererwärmung")]
        LuftWasserWaermepumpedezentraleTrinkwassererwaermung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, dezentrale Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgew" +
            "innung")]
        LuftWasserWaermepumpedezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgew" +
            "innung")]
        WasserWasserWaermepumpezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung")]
        WasserWasserWaermepumpezentraleTrinkwassererwaermung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgewin" +
            "nung")]
        SoleWasserWaermepumpezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe, zentrale Trinkwassererwärmung")]
        SoleWasserWaermepumpezentraleTrinkwassererwaermung,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum Item1ChoiceType {
        
        [System.Xml.Serialization.XmlEnumAttribute("Keine-Modernisierung-Erweiterung-Vorhaben")]
        KeineModernisierungErweiterungVorhaben,
        
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung-anzeigepflichtiges-Vorhaben")]
        ModernisierungErweiterunganzeigepflichtigesVorhaben,
        
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung-genehmigungspflichtiges-Vorhaben")]
        ModernisierungErweiterunggenehmigungspflichtigesVorhaben,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType {
        
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-16-unterschritten")]
        AnforderungnachGEG16unterschritten,
        
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType1 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-16-unterschritten")]
        AnforderungnachGEG16unterschritten,
        
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType2 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-19-unterschritten")]
        AnforderungnachGEG19unterschritten,
        
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType {
        
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-12kW-mitGA")]
        Anlagegroesser12kWmitGA,
        
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-12kW-ohneGA")]
        Anlagegroesser12kWohneGA,
        
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-70kW")]
        Anlagegroesser70kW,
        
        [System.Xml.Serialization.XmlEnumAttribute("Anzahl-Klimanlagen")]
        AnzahlKlimanlagen,
        
        [System.Xml.Serialization.XmlEnumAttribute("Faelligkeitsdatum-Inspektion")]
        FaelligkeitsdatumInspektion,
        
        [System.Xml.Serialization.XmlEnumAttribute("Keine-inspektionspflichtige-Anlage")]
        KeineinspektionspflichtigeAnlage,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType1 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Leerstandszuschlag-nach-Bekanntmachung")]
        LeerstandszuschlagnachBekanntmachung,
        
        Zuschlagsfaktor,
        
        [System.Xml.Serialization.XmlEnumAttribute("kein-Leerstand")]
        keinLeerstand,
        
        [System.Xml.Serialization.XmlEnumAttribute("witterungsbereinigter-Endenergieverbrauchsanteil-fuer-Heizung")]
        witterungsbereinigterEndenergieverbrauchsanteilfuerHeizung,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType2 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType3 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType4 {
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelte-Temperaturniveau-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsys" +
        "tem-GEG-2020_V1_0.xsd")]
    public enum KaelteTemperaturniveauenum {
        
        direktverdampfend,
        
        [System.Xml.Serialization.XmlEnumAttribute("6/12 oder kälter")]
        Item612oderkaelter,
        
        [System.Xml.Serialization.XmlEnumAttribute("über 6/12")]
        ueber612,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteerzeuger-Regelung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsys" +
        "tem-GEG-2020_V1_0.xsd")]
    public enum KaelteerzeugerRegelungenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("ein-aus")]
        einaus,
        
        [System.Xml.Serialization.XmlEnumAttribute("Heißgasbypass oder ähnliches")]
        Heissgasbypassoderaehnliches,
        
        [System.Xml.Serialization.XmlEnumAttribute("mehrstufig schaltend")]
        mehrstufigschaltend,
        
        invertergeregelt,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Kaelteerzeuger-Typ-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsyste" +
        "m-GEG-2020_V1_0.xsd")]
    public enum KaelteerzeugerTypenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Kolben- und Scrollverdichteranlagen")]
        KolbenundScrollverdichteranlagen,
        
        Schraubenverdichteranlagen,
        
        Turboverdichteranlagen,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sorptionskältemaschine")]
        Sorptionskaeltemaschine,
        
        Sonstiges,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Lampenart-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_" +
        "V1_0.xsd")]
    public enum Lampenartenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Glühlampen und Halogenglühlampe")]
        GluehlampenundHalogengluehlampe,
        
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-stabförmig-KVG/VVG")]
        LeuchtstofflampenstabfoermigKVGVVG,
        
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-stabförmig-EVG")]
        LeuchtstofflampenstabfoermigEVG,
        
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-T5-stabförmig-EVG-effiziente Reflektoren")]
        LeuchtstofflampenT5stabfoermigEVGeffizienteReflektoren,
        
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-kompakt-externes VG-alle VG")]
        LeuchtstofflampenkompaktexternesVGalleVG,
        
        [System.Xml.Serialization.XmlEnumAttribute("Leuchtstofflampen-kompakt-integriertes EVG")]
        LeuchtstofflampenkompaktintegriertesEVG,
        
        [System.Xml.Serialization.XmlEnumAttribute("Hochdruckentladungslampen-alle VG")]
        HochdruckentladungslampenalleVG,
        
        [System.Xml.Serialization.XmlEnumAttribute("LED-Leuchten")]
        LEDLeuchten,
        
        [System.Xml.Serialization.XmlEnumAttribute("LED-Ersatzlampen (stab- und kolbenförmig)")]
        LEDErsatzlampenstabundkolbenfoermig,
        
        [System.Xml.Serialization.XmlEnumAttribute("keine Bewertung der Beleuchtung (Zone: Wohnen)")]
        keineBewertungderBeleuchtungZoneWohnen,
        
        Fachplanung,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Luftdichtheit-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrol" +
        "lsystem-GEG-2020_V1_0.xsd")]
    public enum Luftdichtheit18599enum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie I")]
        GebaeudekategorieI,
        
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie II")]
        GebaeudekategorieII,
        
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie III")]
        GebaeudekategorieIII,
        
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudekategorie IV")]
        GebaeudekategorieIV,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Luftdichtheit-4701-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsys" +
        "tem-GEG-2020_V1_0.xsd")]
    public enum Luftdichtheit4701enum {
        
        undicht,
        
        normal,
        
        [System.Xml.Serialization.XmlEnumAttribute("geprüft")]
        geprueft,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Medium-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2" +
        "020_V1_0.xsd")]
    public enum Mediumenum {
        
        Aussenluft,
        
        Raumluft,
        
        Erdreich,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Modernisierung-Kombi-enum", Namespace="https://energieausweis.dibt.de/schema/Kontroll" +
        "system-GEG-2020_V1_0.xsd")]
    public enum ModernisierungKombienum {
        
        [System.Xml.Serialization.XmlEnumAttribute("in Zusammenhang mit größerer Modernisierung")]
        inZusammenhangmitgroessererModernisierung,
        
        [System.Xml.Serialization.XmlEnumAttribute("als Einzelmaßnahme")]
        alsEinzelmassnahme,
    }
    
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Modernisierung-Teil-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsyst" +
        "em-GEG-2020_V1_0.xsd")]
    public enum ModernisierungTeilenum {
        
        Dach,
        
        [System.Xml.Serialization.XmlEnumAttribute("oberste Geschossdecke")]
        obersteGeschossdecke,
        
        Abseiten,
        
        Gauben,
        
        Dachfenster,
        
        [System.Xml.Serialization.XmlEnumAttribute("Außenwand gg. Außenluft")]
        AussenwandggAussenluft,
        
        Fenster,
        
        [System.Xml.Serialization.XmlEnumAttribute("Rollläden und -kästen")]
        Rolllaedenundkaesten,
        
        [System.Xml.Serialization.XmlEnumAttribute("Eingangstür")]
        Eingangstuer,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nebentür")]
        Nebentuer,
        
        Kellerdecke,
        
        [System.Xml.Serialization.XmlEnumAttribute("Boden gg. Außenluft")]
        BodenggAussenluft,
        
        [System.Xml.Serialization.XmlEnumAttribute("Außenwand gg. Erdreich")]
        AussenwandggErdreich,
        
        [System.Xml.Serialization.XmlEnumAttribute("Boden gegen Erdreich")]
        BodengegenErdreich,
        
        Luftundichtigkeiten,
        
        Heizung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeerzeuger")]
        Waermeerzeuger,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeverteilung / -abgabe")]
        Waermeverteilungabgabe,
        
        Warmwasserbereitung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Lüftung")]
        Lueftung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Lüftungskonzept")]
        Lueftungskonzept,
        
        [System.Xml.Serialization.XmlEnumAttribute("Lüftungsanlage")]
        Lueftungsanlage,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luftverteilung / -abgabe")]
        Luftverteilungabgabe,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kühlung")]
        Kuehlung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kälteerzeugung")]
        Kaelteerzeugung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kälteverteilung / -abgabe")]
        Kaelteverteilungabgabe,
        
        [System.Xml.Serialization.XmlEnumAttribute("Be-/Entfeuchtung")]
        BeEntfeuchtung,
        
        Beleuchtung,
        
        Anlagenregelung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Gebäudeautomation")]
        Gebaeudeautomation,
        
        Sonstiges,
    }
}
