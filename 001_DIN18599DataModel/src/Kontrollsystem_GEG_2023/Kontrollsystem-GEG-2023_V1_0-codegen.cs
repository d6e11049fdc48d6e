namespace Kontrollsystem_GEG_2023
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Trinkwarmwassererzeuger-Typ-18599-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum TrinkwarmwassererzeugerTyp18599enum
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
        [System.Xml.Serialization.XmlEnumAttribute("Gas-Durchlauferhitzer")]
        GasDurchlauferhitzer,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fern-/Nahwärme")]
        FernNahwaerme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung, motorische Systeme")]
        DezentraleKraftWaermeKopplungmotorischeSysteme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Kraft-Wärme-Kopplung, Systeme mit Brennstoffzellen")]
        DezentraleKraftWaermeKopplungSystememitBrennstoffzellen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Dezentrale Einzelfeuerstätten, hydraulisch eingebunden")]
        DezentraleEinzelfeuerstaettenhydraulischeingebunden,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Kellerluft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneKellerluftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Luft/Wasser-Wärmepumpe")]
        ElektrischangetriebeneLuftWasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftTrinkwasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Abluft/Zuluft-Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneAbluftZuluftTrinkwasserWaermepumpe,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Elektrisch angetriebene Kellerluft/Trinkwasser-Wärmepumpe")]
        ElektrischangetriebeneKellerluftTrinkwasserWaermepumpe,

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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Trinkwarmwassererzeuger-Typ-4701-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum TrinkwarmwassererzeugerTyp4701enum
    {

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
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Waermeschutz-Variante-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum WaermeschutzVarianteenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante A")]
        WaermeschutzVarianteA,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante B")]
        WaermeschutzVarianteB,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante C")]
        WaermeschutzVarianteC,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Wärmeschutz-Variante D")]
        WaermeschutzVarianteD,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Warmwasserwertermittlung-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum Warmwasserwertermittlungenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("direkter Messwert Wärmemenge")]
        direkterMesswertWaermemenge,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale für dezentrale Warmwasserbereitung (Wohngebäude)")]
        PauschalefuerdezentraleWarmwasserbereitungWohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach Heizkostenverordnung (Wohngebäude)")]
        RechenwertnachHeizkostenverordnungWohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach GEG / DIN V 18599 (Nichtwohngebäude)")]
        RechenwertnachGEGDINV18599Nichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach Heizkostenverordnung (Nichtwohngebäude)")]
        RechenwertnachHeizkostenverordnungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale 5 % Warmwasserbereitung (Nichtwohngebäude)")]
        Pauschale5WarmwasserbereitungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Pauschale 50 % Warmwasserbereitung (Nichtwohngebäude)")]
        Pauschale50WarmwasserbereitungNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("monatsweise Erfassung Wärmeverbrauch Sommer (Nichtwohngebäude)")]
        monatsweiseErfassungWaermeverbrauchSommerNichtwohngebaeude,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("sonstige Ermittlung des Verbrauchsanteils der Warmwasserbereitung")]
        sonstigeErmittlungdesVerbrauchsanteilsderWarmwasserbereitung,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Warmwasserbereitung enthalten")]
        keineWarmwasserbereitungenthalten,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Wohngebaeude-Anbaugrad-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd")]
    public enum WohngebaeudeAnbaugradenum
    {

        /// <remarks/>
        freistehend,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("einseitig angebaut")]
        einseitigangebaut,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("zweiseitig angebaut")]
        zweiseitigangebaut,
    }
}
