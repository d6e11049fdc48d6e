namespace Kontrollsystem_GEG_2023 {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Heizwaermeerzeuger-Typ-easy-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum HeizwaermeerzeugerTypeasyenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentrale Biomasse-Heizungsanlage auf Basis von Holzpellets, Hackschnitzeln ode" +
            "r Scheitholz, zentrale Abluftanlage, solarthermische Anlage zur Trinkwarmwasser" +
            "-Bereitung")]
        ZentraleBiomasseHeizungsanlageaufBasisvonHolzpelletsHackschnitzelnoderScheitholzzentraleAbluftanlagesolarthermischeAnlagezurTrinkwarmwasserBereitung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentrale Biomasse-Heizungsanlage auf Basis von Holzpellets, Hackschnitzeln ode" +
            "r Scheitholz, Lüftungsanlage mit Wärmerückgewinnung, solarthermische Anlage zur " +
            "Trinkwarmwasser-Bereitung")]
        ZentraleBiomasseHeizungsanlageaufBasisvonHolzpelletsHackschnitzelnoderScheitholzLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagezurTrinkwarmwasserBereitung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsa" +
            "nlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        FernwaermemitzertifiziertemPrimärenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsa" +
            "nlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), solarthermische " +
            "Anlagen")]
        FernwaermemitzertifiziertemPrimaerenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80solarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsa" +
            "nlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), Photovoltaik-An" +
            "lagen")]
        FernwaermemitzertifiziertemPrimaerenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80PhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, dezentrale Trinkwassererwärmung, Lüftungsanlage mit" +
            " Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        LuftWasserWaermepumpedezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Lüf" +
            "tungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanla" +
            "ge mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), solarthermische Anl" +
            "agen")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80solarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanla" +
            "ge mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), Photovoltaik-Anlage" +
            "n")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80PhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Ab" +
            "luftanlage")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Ab" +
            "luftanlage, solarthermische Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagesolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Ab" +
            "luftanlage, Photovoltaik-Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagePhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsan" +
            "lage mit Wärmerückgewinnung")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsan" +
            "lage mit Wärmerückgewinnung, solarthermische Anlagen")]
        WasserWasserWaermepumpemitFlächenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsan" +
            "lage mit Wärmerückgewinnung, Photovoltaik-Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerückgewinnungPhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abl" +
            "uftanlage")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abl" +
            "uftanlage, solarthermische Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagesolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abl" +
            "uftanlage, Photovoltaik-Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagePhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanla" +
            "ge mit Wärmerückgewinnung")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanla" +
            "ge mit Wärmerückgewinnung, solarthermische Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanla" +
            "ge mit Wärmerückgewinnung, Photovoltaik-Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungPhotovoltaikAnlagen,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Heizwaermeerzeuger-Typ-18599-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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
        [System.Xml.Serialization.XmlEnumAttribute("Brennwertkessel (Pellet)")]
        BrennwertkesselPellet,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale KWK-Systeme, motorische Systeme")]
        DezentraleKWKSystememotorischeSysteme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale KWK-Systeme, Systeme mit Brennstoffzellen")]
        DezentraleKWKSystemeSystememitBrennstoffzellen,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Gasmotorisch angetriebene Luft/Wasser-Heizungswärmepumpe")]
        GasmotorischangetriebeneLuftWasserHeizungswaermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Außenluft/Raumluft-Heizungswärmepumpe")]
        ElektrischangetriebeneAussenluftRaumluftHeizungswaermepumpe,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Einzelfeuerstätten")]
        DezentraleEinzelfeuerstaetten,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Einzelfeuerstätten, hydraulisch eingebunden")]
        DezentraleEinzelfeuerstaettenhydraulischeingebunden,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Ölbefeuerter Einzelofen mit Verdampfungsbrenner")]
        OelbefeuerterEinzelofenmitVerdampfungsbrenner,
        
        /// <remarks/>
        Kachelofen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kohlebefeuerter eisener Ofen")]
        KohlebefeuertereisenerOfen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung - indirekte Abgasabfuhr - Hellstrahler")]
        DezentraleHallenheizungindirekteAbgasabfuhrHellstrahler,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Hallenheizung - direkte Abgasabfuhr - Hellstrahler")]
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
        [System.Xml.Serialization.XmlEnumAttribute("Solaranlagen zur Trinkwassererwärmung und Heizungsunterstützung (Solare Kombianl" +
            "agen)")]
        SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Heizwaermeerzeuger-Typ-4701-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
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

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum Item1ChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Keine-Modernisierung-Erweiterung-Vorhaben")]
        KeineModernisierungErweiterungVorhaben,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung-anzeigepflichtiges-Vorhaben")]
        ModernisierungErweiterunganzeigepflichtigesVorhaben,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung-genehmigungspflichtiges-Vorhaben")]
        ModernisierungErweiterunggenehmigungspflichtigesVorhaben,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-12kW-mitGA")]
        Anlagegroesser12kWmitGA,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-12kW-ohneGA")]
        Anlagegroesser12kWohneGA,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anlage-groesser-70kW")]
        Anlagegroesser70kW,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anzahl-Klimanlagen")]
        AnzahlKlimanlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Faelligkeitsdatum-Inspektion")]
        FaelligkeitsdatumInspektion,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Keine-inspektionspflichtige-Anlage")]
        KeineinspektionspflichtigeAnlage,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType2 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-19-unterschritten")]
        AnforderungnachGEG19unterschritten,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-16-unterschritten")]
        AnforderungnachGEG16unterschritten,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType1 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Anforderung-nach-GEG-16-unterschritten")]
        AnforderungnachGEG16unterschritten,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("nicht-verschaerft-nach-GEG-34")]
        nichtverschaerftnachGEG34,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("verschaerft-nach-GEG-34")]
        verschaerftnachGEG34,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType1 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Leerstandszuschlag-nach-Bekanntmachung")]
        LeerstandszuschlagnachBekanntmachung,
        
        /// <remarks/>
        Zuschlagsfaktor,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("kein-Leerstand")]
        keinLeerstand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("witterungsbereinigter-Endenergieverbrauchsanteil-fuer-Heizung")]
        witterungsbereinigterEndenergieverbrauchsanteilfuerHeizung,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType2 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType3 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType4 {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Bestand")]
        EndenergiebedarfHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Endenergiebedarf-Hoechstwert-Neubau")]
        EndenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Primaerenergiebedarf-Hoechstwert-Neubau")]
        PrimaerenergiebedarfHoechstwertNeubau,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Bestand")]
        TreibhausgasemissionenHoechstwertBestand,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Treibhausgasemissionen-Hoechstwert-Neubau")]
        TreibhausgasemissionenHoechstwertNeubau,
    }
}
