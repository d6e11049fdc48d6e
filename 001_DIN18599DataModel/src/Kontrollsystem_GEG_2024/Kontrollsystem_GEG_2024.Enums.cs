namespace Kontrollsystem_GEG_2024
{
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", IncludeInSchema=false)]
    public enum ItemsChoiceType
    {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", IncludeInSchema=false)]
    public enum Items1ChoiceType
    {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentral-elektrische-Warmwasserbereitung")]
        DezentralelektrischeWarmwasserbereitung,
        
        /// <remarks/>
        Hausuebergabestation,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizungsanlage-Biomasse-Wasserstoff-Wasserstoffderivale")]
        HeizungsanlageBiomasseWasserstoffWasserstoffderivale,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Keine-Pauschale-Erfuellungsoptionen-Anlagentyp")]
        KeinePauschaleErfuellungsoptionenAnlagentyp,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermie-Hybridheizung")]
        SolarthermieHybridheizung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermische-Anlage")]
        SolarthermischeAnlage,
        
        /// <remarks/>
        Stromdirektheizung,
        
        /// <remarks/>
        Waermepumpe,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Waermepumpen-Hybridheizung")]
        WaermepumpenHybridheizung,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd", IncludeInSchema=false)]
    public enum Item1ChoiceType
    {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Energietraeger-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Energietraegerenum
    {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudeteil-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Gebaeudeteilenum
    {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gebaeudetyp-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Gebaeudetypenum
    {
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Beidseitig angebautes Gebäude")]
        BeidseitigangebautesGebaeude,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Einseitig angebautes Gebäude")]
        EinseitigangebautesGebaeude,
        
        /// <remarks/>
        Sonstiges,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Gesetzesgrundlage-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Gesetzesgrundlageenum
    {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("GEG-2024")]
        GEG2024,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizkreisauslegungstemperatur-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Heizkreisauslegungstemperaturenum
    {
        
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
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-18599-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum HeizwaermeerzeugerTyp18599enum
    {
        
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
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Hausübergabestation zum Anschluss an ein Wärmenetz")]
        HausuebergabestationzumAnschlussaneinWaermenetz,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermische Anlage")]
        SolarthermischeAnlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizungsanlage zur Nutzung von Biomasse")]
        HeizungsanlagezurNutzungvonBiomasse,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizungsanlage zur Nutzung von grünem Wasserstoff")]
        HeizungsanlagezurNutzungvongruenemWasserstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Heizungsanlage zur Nutzung von blauem Wasserstoff")]
        HeizungsanlagezurNutzungvonblauemWasserstoff,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmepumpen-Hybridheizung aus elektrisch angetriebenen Wärmepumpe in Kombination mit einer Gasbrennstofffeuerung")]
        WaermepumpenHybridheizungauselektrischangetriebenenWaermepumpeinKombinationmiteinerGasbrennstofffeuerung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmepumpen-Hybridheizung aus elektrisch angetriebenen Wärmepumpe in Kombination mit einer Biomassebrennstofffeuerung")]
        WaermepumpenHybridheizungauselektrischangetriebenenWaermepumpeinKombinationmiteinerBiomassebrennstofffeuerung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmepumpen-Hybridheizung aus elektrisch angetriebenen Wärmepumpe in Kombination mit einer Flüssigbrennstofffeuerung")]
        WaermepumpenHybridheizungauselektrischangetriebenenWaermepumpeinKombinationmiteinerFluessigbrennstofffeuerung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermie-Hybridheizung aus solarthermischen Anlage in Kombination mit einer Gasbrennstofffeuerung")]
        SolarthermieHybridheizungaussolarthermischenAnlageinKombinationmiteinerGasbrennstofffeuerung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermie-Hybridheizung bestehend aus einer solarthermischen Anlage in Kombination mit einer Biomassebrennstofffeuerung")]
        SolarthermieHybridheizungbestehendauseinersolarthermischenAnlageinKombinationmiteinerBiomassebrennstofffeuerung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Solarthermie-Hybridheizung bestehend aus einer solarthermischen Anlage in Kombination mit Flüssigbrennstofffeuerung")]
        SolarthermieHybridheizungbestehendauseinersolarthermischenAnlageinKombinationmitFluessigbrennstofffeuerung,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Heizwaermeerzeuger-Typ-easy-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum HeizwaermeerzeugerTypeasyenum
    {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentrale Biomasse-Heizungsanlage auf Basis von Holzpellets, Hackschnitzeln oder Scheitholz, zentrale Abluftanlage, solarthermische Anlage zur Trinkwarmwasser-Bereitung")]
        ZentraleBiomasseHeizungsanlageaufBasisvonHolzpelletsHackschnitzelnoderScheitholzzentraleAbluftanlagesolarthermischeAnlagezurTrinkwarmwasserBereitung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Zentrale Biomasse-Heizungsanlage auf Basis von Holzpellets, Hackschnitzeln oder Scheitholz, Lüftungsanlage mit Wärmerückgewinnung, solarthermische Anlage zur Trinkwarmwasser-Bereitung")]
        ZentraleBiomasseHeizungsanlageaufBasisvonHolzpelletsHackschnitzelnoderScheitholzLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagezurTrinkwarmwasserBereitung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        FernwaermemitzertifiziertemPrimärenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), solarthermische Anlagen")]
        FernwaermemitzertifiziertemPrimaerenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80solarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme mit zertifiziertem Primärenergiefaktor fp ≤ 0,7, zentrale Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), Photovoltaik-Anlagen")]
        FernwaermemitzertifiziertemPrimaerenergiefaktorfp07zentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80PhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe, dezentrale Trinkwassererwärmung, Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        LuftWasserWaermepumpedezentraleTrinkwassererwaermungLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %)")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), solarthermische Anlagen")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80solarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Luft-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanlage mit Wärmerückgewinnung (Wärmebereitstellungsgrad ≥ 80 %), Photovoltaik-Anlagen")]
        LuftWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungWaermebereitstellungsgrad80PhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage, solarthermische Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagesolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage, Photovoltaik-Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagePhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsanlage mit Wärmerückgewinnung")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsanlage mit Wärmerückgewinnung, solarthermische Anlagen")]
        WasserWasserWaermepumpemitFlächenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wasser-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe,  Lüftungsanlage mit Wärmerückgewinnung, Photovoltaik-Anlagen")]
        WasserWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerückgewinnungPhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlage,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage, solarthermische Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagesolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, zentrale Abluftanlage, Photovoltaik-Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabezentraleAbluftanlagePhotovoltaikAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanlage mit Wärmerückgewinnung")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnung,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanlage mit Wärmerückgewinnung, solarthermische Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungsolarthermischeAnlagen,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sole-Wasser-Wärmepumpe mit Flächenheizsystem zur Wärmeübergabe, Lüftungsanlage mit Wärmerückgewinnung, Photovoltaik-Anlagen")]
        SoleWasserWaermepumpemitFlaechenheizsystemzurWaermeuebergabeLueftungsanlagemitWaermerueckgewinnungPhotovoltaikAnlagen,
    }
}
