namespace Kontrollsystem_GEG_2020 {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudetyp-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudeteil-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum Gebaeudeteilenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Ganzes Gebäude")]
        GanzesGebaeude,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Teil des Wohngebäudes")]
        TeildesWohngebaeudes,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Teil des Nichtwohngebäudes")]
        TeildesNichtwohngebaeudes,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-4701-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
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
        [System.Xml.Serialization.XmlEnumAttribute("Solaranlagen zur Trinkwassererwärmung und Heizungsunterstützung (Solare Kombianlagen)")]
        SolaranlagenzurTrinkwassererwaermungundHeizungsunterstuetzungSolareKombianlagen,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizkreisauslegungstemperatur-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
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
        [System.Xml.Serialization.XmlEnumAttribute("45/35")]
        Item4535,
        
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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum Energietraegerenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl")]
        Heizoel,
        
        /// <remarks/>
        Erdgas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas")]
        Fluessiggas,
        
        /// <remarks/>
        Steinkohle,
        
        /// <remarks/>
        Braunkohle,
        
        /// <remarks/>
        Biogas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas, gebäudenah erzeugt")]
        Biogasgebaeudenaherzeugt,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("biogenes Flüssiggas")]
        biogenesFluessiggas,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl")]
        Biooel,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl, gebäudenah erzeugt")]
        Biooelgebaeudenaherzeugt,
        
        /// <remarks/>
        Holz,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Strom netzbezogen")]
        Stromnetzbezogen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Strom gebäudenah erzeugt (aus Photovoltaik, Windkraft)")]
        StromgebaeudenaherzeugtausPhotovoltaikWindkraft,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Verdrängungsstrommix für KWK")]
        VerdraengungsstrommixfuerKWK,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme (Erdwärme, Geothermie, Solarthermie, Umgebungswärme)")]
        WaermeErdwaermeGeothermieSolarthermieUmgebungswaerme,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälte (Erdkälte, Umgebungskälte)")]
        KaelteErdkaelteUmgebungskaelte,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen (prod)")]
        AbwaermeausProzessenprod,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen (out)")]
        AbwaermeausProzessenout,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme aus KWK, gebäudeintegriert oder gebäudenah")]
        WaermeausKWKgebaeudeintegriertodergebaeudenah,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme aus Verbrennung von Siedlungsabfällen")]
        WaermeausVerbrennungvonSiedlungsabfaellen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, fossiler Brennstoff (Stein-/Braunkohle) bzw. Energieträger")]
        NahFernwaermeausKWKfossilerBrennstoffSteinBraunkohlebzwEnergietraeger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, fossiler Brennstoff (Gasförmige und flüssige Brennstoffe) bzw. Energieträger")]
        NahFernwaermeausKWKfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, erneuerbarer Brennstoff bzw. Energieträger")]
        NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraeger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, fossiler Brennstoff (Stein-/Braunkohle) bzw. Energieträger")]
        NahFernwaermeausHeizwerkenfossilerBrennstoffSteinBraunkohlebzwEnergietraeger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, fossiler Brennstoff (Gasförmige und flüssige Brennstoffe) bzw. Energieträger")]
        NahFernwaermeausHeizwerkenfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraeger,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, erneuerbarer Brennstoff bzw. Energieträger")]
        NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraeger,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-Verbrauch-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum EnergietraegerVerbrauchenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl in Liter")]
        HeizoelinLiter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl in kWh Heizwert")]
        HeizoelinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizöl in kWh Brennwert")]
        HeizoelinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas in m³")]
        Erdgasinm,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas in kWh Heizwert")]
        ErdgasinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Erdgas in kWh Brennwert")]
        ErdgasinkWhBrennwert,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Biogas, gebäudenah erzeugt in m³")]
        Biogasgebaeudenaherzeugtinm,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas, gebäudenah erzeugt in kWh Heizwert")]
        BiogasgebaeudenaherzeugtinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Biogas, gebäudenah erzeugt in kWh Brennwert")]
        BiogasgebaeudenaherzeugtinkWhBrennwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("biogenes Flüssiggas in m³ gasförmig")]
        biogenesFluessiggasinmgasfoermig,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("biogenes Flüssiggas in Liter flüssig")]
        biogenesFluessiggasinLiterfluessig,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("biogenes Flüssiggas in kg")]
        biogenesFluessiggasinkg,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl, gebäudenah erzeugt in Liter")]
        BiooelgebaeudenaherzeugtinLiter,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl, gebäudenah erzeugt in kWh Heizwert")]
        BiooelgebaeudenaherzeugtinkWhHeizwert,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Bioöl, gebäudenah erzeugt in kWh Brennwert")]
        BiooelgebaeudenaherzeugtinkWhBrennwert,
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Strom netzbezogen in kWh")]
        StromnetzbezogeninkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Strom gebäudenah erzeugt (aus Photovoltaik, Windkraft) in kWh")]
        StromgebaeudenaherzeugtausPhotovoltaikWindkraftinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Verdrängungsstrommix für KWK in kWh")]
        VerdraengungsstrommixfuerKWKinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme (Erdwärme, Geothermie, Solarthermie, Umgebungswärme) in kWh")]
        WaermeErdwaermeGeothermieSolarthermieUmgebungswaermeinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälte (Erdkälte, Umgebungskälte) in kWh")]
        KaelteErdkaelteUmgebungskaelteinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen (prod) in kWh")]
        AbwaermeausProzessenprodinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme aus Prozessen (out) in kWh")]
        AbwaermeausProzessenoutinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme aus KWK, gebäudeintegriert oder gebäudenah in kWh")]
        WaermeausKWKgebaeudeintegriertodergebaeudenahinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärme aus Verbrennung von Siedlungsabfällen in kWh")]
        WaermeausVerbrennungvonSiedlungsabfaelleninkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, fossiler Brennstoff (Stein-/Braunkohle) bzw. Energieträger in kWh")]
        NahFernwaermeausKWKfossilerBrennstoffSteinBraunkohlebzwEnergietraegerinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, fossiler Brennstoff (Gasförmige und flüssige Brennstoffe) bzw. Energieträger in kWh")]
        NahFernwaermeausKWKfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraegerinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus KWK, erneuerbarer Brennstoff bzw. Energieträger in kWh")]
        NahFernwaermeausKWKerneuerbarerBrennstoffbzwEnergietraegerinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, fossiler Brennstoff (Stein-/Braunkohle) bzw. Energieträger in kWh")]
        NahFernwaermeausHeizwerkenfossilerBrennstoffSteinBraunkohlebzwEnergietraegerinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, fossiler Brennstoff (Gasförmige und flüssige Brennstoffe) bzw. Energieträger in kWh")]
        NahFernwaermeausHeizwerkenfossilerBrennstoffGasfoermigeundfluessigeBrennstoffebzwEnergietraegerinkWh,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nah-/Fernwärme aus Heizwerken, erneuerbarer Brennstoff bzw. Energieträger in kWh")]
        NahFernwaermeausHeizwerkenerneuerbarerBrennstoffbzwEnergietraegerinkWh,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gesetzesgrundlage-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum Gesetzesgrundlageenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("GEG-2020")]
        GEG2020,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energieeffizienzklasse-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2020_V1_0.xsd")]
    public enum Energieeffizienzklasseenum {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("A+")]
        A,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("A")]
        A1,
        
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
}
