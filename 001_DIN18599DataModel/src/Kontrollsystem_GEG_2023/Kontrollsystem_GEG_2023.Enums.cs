namespace Kontrollsystem_GEG_2023 {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Rechtsstand-Grund-enum")]
    public enum RechtsstandGrundenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Bauantrag bei genehmigungspflichtigen Vorhaben (Ausstellungsanlässe Neubau und Mo" +
            "dernisierung)")]
        BauantragbeigenehmigungspflichtigenVorhabenAusstellungsanlaesseNeubauundModernisierung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Bauanzeige bei anzeigepflichtigen Vorhaben (Ausstellungsanlässe Neubau und Modern" +
            "isierung)")]
        BauanzeigebeianzeigepflichtigenVorhabenAusstellungsanlaesseNeubauundModernisierung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Baubeginn (Ausstellungsanlass Modernisierung)")]
        BaubeginnAusstellungsanlassModernisierung,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wunsch des Bauherrn neues Recht anzuwenden (gemäß GEG § 111 Absatz 3)")]
        WunschdesBauherrnneuesRechtanzuwendengemaessGEG111Absatz3,
        
        [System.Xml.Serialization.XmlEnumAttribute("Ausweisausstellung (bei Verbrauchsausweisen und alle anderen Fälle)")]
        AusweisausstellungbeiVerbrauchsausweisenundalleanderenFaelle,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Modernisierung-Teil-enum")]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Modernisierung-Kombi-enum")]
    public enum ModernisierungKombienum {
        
        [System.Xml.Serialization.XmlEnumAttribute("in Zusammenhang mit größerer Modernisierung")]
        inZusammenhangmitgroessererModernisierung,
        
        [System.Xml.Serialization.XmlEnumAttribute("als Einzelmaßnahme")]
        alsEinzelmassnahme,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Kaelteerzeuger-Typ-enum")]
    public enum KaelteerzeugerTypenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Kolben- und Scrollverdichteranlagen")]
        KolbenundScrollverdichteranlagen,
        
        Schraubenverdichteranlagen,
        
        Turboverdichteranlagen,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sorptionskältemaschine")]
        Sorptionskaeltemaschine,
        
        Sonstiges,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Kaelteerzeuger-Regelung-enum")]
    public enum KaelteerzeugerRegelungenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("ein-aus")]
        einaus,
        
        [System.Xml.Serialization.XmlEnumAttribute("Heißgasbypass oder ähnliches")]
        Heissgasbypassoderaehnliches,
        
        [System.Xml.Serialization.XmlEnumAttribute("mehrstufig schaltend")]
        mehrstufigschaltend,
        
        invertergeregelt,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Rueckkuehlung-enum")]
    public enum Rueckkuehlungenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("Luftgekühlt-Kompaktbauweise")]
        LuftgekuehltKompaktbauweise,
        
        [System.Xml.Serialization.XmlEnumAttribute("Luftgekühlt-Splitbauweise")]
        LuftgekuehltSplitbauweise,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wassergekühlt-Verdunstungskühler")]
        WassergekuehltVerdunstungskuehler,
        
        [System.Xml.Serialization.XmlEnumAttribute("Wassergekühlt-Trockenkühler")]
        WassergekuehltTrockenkuehler,
        
        Sonstiges,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Kaelte-Temperaturniveau-enum")]
    public enum KaelteTemperaturniveauenum {
        
        direktverdampfend,
        
        [System.Xml.Serialization.XmlEnumAttribute("6/12 oder kälter")]
        Item612oderkaelter,
        
        [System.Xml.Serialization.XmlEnumAttribute("über 6/12")]
        ueber612,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Nutzung-Gebaeudekategorie-enum")]
    public enum NutzungGebaeudekategorieenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("1:Verwaltungsgebäude (allgemein)")]
        Item1Verwaltungsgebaeudeallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("2:Parlaments- und Gerichtsgebäude")]
        Item2ParlamentsundGerichtsgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("3:Ministerien u. Ämter u. Behörden")]
        Item3MinisterienuAemteruBehoerden,
        
        [System.Xml.Serialization.XmlEnumAttribute("4:Polizeidienstgebäude")]
        Item4Polizeidienstgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("5:Gebäude für öffentliche Bereitschaftsdienste")]
        Item5GebaeudefueroeffentlicheBereitschaftsdienste,
        
        [System.Xml.Serialization.XmlEnumAttribute("6:Feuerwehrdienstgebäude")]
        Item6Feuerwehrdienstgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("7:Bürogebäude")]
        Item7Buerogebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("8:Bürogebäude - überwiegend Großraumbüros")]
        Item8BuerogebaeudeueberwiegendGrossraumbueros,
        
        [System.Xml.Serialization.XmlEnumAttribute("9:Bankgebäude")]
        Item9Bankgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("10:Hochschule und Forschung (allgemein)")]
        Item10HochschuleundForschungallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("11:Gebäude für Lehre")]
        Item11GebaeudefuerLehre,
        
        [System.Xml.Serialization.XmlEnumAttribute("12:Institute für Lehre und Forschung")]
        Item12InstitutefuerLehreundForschung,
        
        [System.Xml.Serialization.XmlEnumAttribute("13:Gebäude für Forschung ohne Lehre")]
        Item13GebaeudefuerForschungohneLehre,
        
        [System.Xml.Serialization.XmlEnumAttribute("14:Laborgebäude")]
        Item14Laborgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("15:Gesundheitswesen (allgemein)")]
        Item15Gesundheitswesenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("16:Krankenhäuser (ohne Forschung und Lehre)")]
        Item16KrankenhaeuserohneForschungundLehre,
        
        [System.Xml.Serialization.XmlEnumAttribute("17:Krankenhäuser (ohne Forschung und Lehre) und teilstationäre Versorgung")]
        Item17KrankenhaeuserohneForschungundLehreundteilstationaereVersorgung,
        
        [System.Xml.Serialization.XmlEnumAttribute("18:Medizinische Einrichtungen für nicht stationäre Versorgung")]
        Item18MedizinischeEinrichtungenfuernichtstationaereVersorgung,
        
        [System.Xml.Serialization.XmlEnumAttribute("19:Gebäude für Reha, Kur und Genesung")]
        Item19GebaeudefuerRehaKurundGenesung,
        
        [System.Xml.Serialization.XmlEnumAttribute("20:Bildungseinrichtungen (allgemein)")]
        Item20Bildungseinrichtungenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("21:Schulen")]
        Item21Schulen,
        
        [System.Xml.Serialization.XmlEnumAttribute("22:Kinderbetreuungseinrichtungen")]
        Item22Kinderbetreuungseinrichtungen,
        
        [System.Xml.Serialization.XmlEnumAttribute("23:Kultureinrichtungen (allgemein)")]
        Item23Kultureinrichtungenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("24:Bibliotheken / Archive")]
        Item24BibliothekenArchive,
        
        [System.Xml.Serialization.XmlEnumAttribute("25:Ausstellungsgebäude")]
        Item25Ausstellungsgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("26:Veranstaltungsgebäude")]
        Item26Veranstaltungsgebaeude,
        
        [System.Xml.Serialization.XmlEnumAttribute("27:Gemeinschafts- / Gemeindehäuser")]
        Item27GemeinschaftsGemeindehaeuser,
        
        [System.Xml.Serialization.XmlEnumAttribute("28:Opern / Theater")]
        Item28OpernTheater,
        
        [System.Xml.Serialization.XmlEnumAttribute("29:Sporteinrichtungen (allgemein)")]
        Item29Sporteinrichtungenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("30:Sporthallen")]
        Item30Sporthallen,
        
        [System.Xml.Serialization.XmlEnumAttribute("31:Fitnessstudios")]
        Item31Fitnessstudios,
        
        [System.Xml.Serialization.XmlEnumAttribute("32:Schwimmhallen")]
        Item32Schwimmhallen,
        
        [System.Xml.Serialization.XmlEnumAttribute("33:Gebäude für Sportaußenanlagen")]
        Item33GebaeudefuerSportaussenanlagen,
        
        [System.Xml.Serialization.XmlEnumAttribute("34:Verpflegungseinrichtungen (allgemein)")]
        Item34Verpflegungseinrichtungenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("35:Beherbergungsstätten (allgemein)")]
        Item35Beherbergungsstaettenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("36:Hotels / Pensionen")]
        Item36HotelsPensionen,
        
        [System.Xml.Serialization.XmlEnumAttribute("37:Jugendherbergen u. Ferienhäuser")]
        Item37JugendherbergenuFerienhaeuser,
        
        [System.Xml.Serialization.XmlEnumAttribute("38:Gaststätten")]
        Item38Gaststaetten,
        
        [System.Xml.Serialization.XmlEnumAttribute("39:Mensen u. Kantinen")]
        Item39MensenuKantinen,
        
        [System.Xml.Serialization.XmlEnumAttribute("40:Gewerbliche und industrielle Gebäude (allgemein)")]
        Item40GewerblicheundindustrielleGebaeudeallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("41:Gewerbliche und industrielle Gebäude - schwere Arbeit, stehende Tätigkeit")]
        Item41GewerblicheundindustrielleGebaeudeschwereArbeitstehendeTaetigkeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("42:Gewerbliche und industrielle Gebäude - Mischung aus leichter u. schwerer Arbei" +
            "t")]
        Item42GewerblicheundindustrielleGebaeudeMischungausleichteruschwererArbeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("43:Gewerbliche und industrielle Gebäude - leichte Arbeit, überwiegend sitzende " +
            "Tätigkeit")]
        Item43GewerblicheundindustrielleGebaeudeleichteArbeitueberwiegendsitzendeTaetigkeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("44:Gebäude für Lagerung")]
        Item44GebaeudefuerLagerung,
        
        [System.Xml.Serialization.XmlEnumAttribute("45:Verkaufsstätten (allgemein)")]
        Item45Verkaufsstaettenallgemein,
        
        [System.Xml.Serialization.XmlEnumAttribute("46:Kaufhäuser")]
        Item46Kaufhaeuser,
        
        [System.Xml.Serialization.XmlEnumAttribute("47:Kaufhauszentren / Einkaufszentren")]
        Item47KaufhauszentrenEinkaufszentren,
        
        [System.Xml.Serialization.XmlEnumAttribute("48:Märkte")]
        Item48Maerkte,
        
        [System.Xml.Serialization.XmlEnumAttribute("49:Märkte mit sehr hohem Anteil von Kühlung für Lebensmittel")]
        Item49MaerktemitsehrhohemAnteilvonKuehlungfuerLebensmittel,
        
        [System.Xml.Serialization.XmlEnumAttribute("50:Läden")]
        Item50Laeden,
        
        [System.Xml.Serialization.XmlEnumAttribute("51:Läden mit sehr hohem Anteil von Kühlung für Lebensmittel")]
        Item51LaedenmitsehrhohemAnteilvonKuehlungfuerLebensmittel,
        
        [System.Xml.Serialization.XmlEnumAttribute("52:Fernmeldetechnik")]
        Item52Fernmeldetechnik,
        
        [System.Xml.Serialization.XmlEnumAttribute("53:Sonstiges")]
        Item53Sonstiges,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Nutzung-enum")]
    public enum Nutzungenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("1:Einzelbüro")]
        Item1Einzelbuero,
        
        [System.Xml.Serialization.XmlEnumAttribute("2:Gruppenbüro (zwei bis sechs Arbeitsplätze)")]
        Item2GruppenbuerozweibissechsArbeitsplaetze,
        
        [System.Xml.Serialization.XmlEnumAttribute("3:Großraumbüro (ab sieben Arbeitsplätze)")]
        Item3GrossraumbueroabsiebenArbeitsplaetze,
        
        [System.Xml.Serialization.XmlEnumAttribute("4:Besprechung, Sitzung, Seminar")]
        Item4BesprechungSitzungSeminar,
        
        [System.Xml.Serialization.XmlEnumAttribute("5:Schalterhalle")]
        Item5Schalterhalle,
        
        [System.Xml.Serialization.XmlEnumAttribute("6:Einzelhandel / Kaufhaus")]
        Item6EinzelhandelKaufhaus,
        
        [System.Xml.Serialization.XmlEnumAttribute("7:Einzelhandel / Kaufhaus (Leb.-Abteilung mit Kühlprodukten)")]
        Item7EinzelhandelKaufhausLebAbteilungmitKuehlprodukten,
        
        [System.Xml.Serialization.XmlEnumAttribute("8:Klassenzimmer (Schule), Gruppenraum (Kindergarten)")]
        Item8KlassenzimmerSchuleGruppenraumKindergarten,
        
        [System.Xml.Serialization.XmlEnumAttribute("9:Hörsaal, Auditorium")]
        Item9HoersaalAuditorium,
        
        [System.Xml.Serialization.XmlEnumAttribute("10:Bettenzimmer")]
        Item10Bettenzimmer,
        
        [System.Xml.Serialization.XmlEnumAttribute("11:Hotelzimmer")]
        Item11Hotelzimmer,
        
        [System.Xml.Serialization.XmlEnumAttribute("12:Kantine")]
        Item12Kantine,
        
        [System.Xml.Serialization.XmlEnumAttribute("13:Restaurant")]
        Item13Restaurant,
        
        [System.Xml.Serialization.XmlEnumAttribute("14:Küchen in Nichtwohngebäuden")]
        Item14KuecheninNichtwohngebaeuden,
        
        [System.Xml.Serialization.XmlEnumAttribute("15:Küche - Vorbereitung, Lager")]
        Item15KuecheVorbereitungLager,
        
        [System.Xml.Serialization.XmlEnumAttribute("16:WC und Sanitärräume in Nichtwohngebäuden")]
        Item16WCundSanitaerraeumeinNichtwohngebaeuden,
        
        [System.Xml.Serialization.XmlEnumAttribute("17:sonstige Aufenthaltsräume")]
        Item17sonstigeAufenthaltsraeume,
        
        [System.Xml.Serialization.XmlEnumAttribute("18:Nebenflächen ohne Aufenthaltsräume")]
        Item18NebenflaechenohneAufenthaltsraeume,
        
        [System.Xml.Serialization.XmlEnumAttribute("19:Verkehrsflächen")]
        Item19Verkehrsflaechen,
        
        [System.Xml.Serialization.XmlEnumAttribute("20:Lager, Technik, Archiv")]
        Item20LagerTechnikArchiv,
        
        [System.Xml.Serialization.XmlEnumAttribute("21:Rechenzentrum")]
        Item21Rechenzentrum,
        
        [System.Xml.Serialization.XmlEnumAttribute("22.1:Gewerbliche und industrielle Hallen - schwere Arbeit")]
        Item221GewerblicheundindustrielleHallenschwereArbeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("22.2:Gewerbliche und industrielle Hallen - mittelschwere Arbeit")]
        Item222GewerblicheundindustrielleHallenmittelschwereArbeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("22.3:Gewerbliche und industrielle Hallen - leichte Arbeit")]
        Item223GewerblicheundindustrielleHallenleichteArbeit,
        
        [System.Xml.Serialization.XmlEnumAttribute("23:Zuschauerbereich")]
        Item23Zuschauerbereich,
        
        [System.Xml.Serialization.XmlEnumAttribute("24:Theater - Foyer")]
        Item24TheaterFoyer,
        
        [System.Xml.Serialization.XmlEnumAttribute("25:Bühne")]
        Item25Buehne,
        
        [System.Xml.Serialization.XmlEnumAttribute("26:Messe / Kongress")]
        Item26MesseKongress,
        
        [System.Xml.Serialization.XmlEnumAttribute("27:Ausstellungsräume und Museum")]
        Item27AusstellungsraeumeundMuseum,
        
        [System.Xml.Serialization.XmlEnumAttribute("28:Bibliothek - Lesesaal")]
        Item28BibliothekLesesaal,
        
        [System.Xml.Serialization.XmlEnumAttribute("29:Bibliothek - Freihandbereich")]
        Item29BibliothekFreihandbereich,
        
        [System.Xml.Serialization.XmlEnumAttribute("30:Bibliothek - Magazin und Depot")]
        Item30BibliothekMagazinundDepot,
        
        [System.Xml.Serialization.XmlEnumAttribute("31:Turnhalle")]
        Item31Turnhalle,
        
        [System.Xml.Serialization.XmlEnumAttribute("32:Parkhäuser (Büro- und Privatnutzung)")]
        Item32ParkhaeuserBueroundPrivatnutzung,
        
        [System.Xml.Serialization.XmlEnumAttribute("33:Parkhäuser (öffentliche Nutzung)")]
        Item33ParkhaeuseroeffentlicheNutzung,
        
        [System.Xml.Serialization.XmlEnumAttribute("34:Saunabereich")]
        Item34Saunabereich,
        
        [System.Xml.Serialization.XmlEnumAttribute("35:Fitnessraum")]
        Item35Fitnessraum,
        
        [System.Xml.Serialization.XmlEnumAttribute("36:Labor")]
        Item36Labor,
        
        [System.Xml.Serialization.XmlEnumAttribute("37:Untersuchungs- und Behandlungsräume")]
        Item37UntersuchungsundBehandlungsraeume,
        
        [System.Xml.Serialization.XmlEnumAttribute("38:Spezialpflegebereiche")]
        Item38Spezialpflegebereiche,
        
        [System.Xml.Serialization.XmlEnumAttribute("39:Flure des allgemeinen Pflegebereichs")]
        Item39FluredesallgemeinenPflegebereichs,
        
        [System.Xml.Serialization.XmlEnumAttribute("40:Arztpraxen und Therapeutische Praxen")]
        Item40ArztpraxenundTherapeutischePraxen,
        
        [System.Xml.Serialization.XmlEnumAttribute("41:Lagerhallen, Logistikhallen")]
        Item41LagerhallenLogistikhallen,
        
        [System.Xml.Serialization.XmlEnumAttribute("42:Wohnen (EFH)")]
        Item42WohnenEFH,
        
        [System.Xml.Serialization.XmlEnumAttribute("43:Wohnen (MFH)")]
        Item43WohnenMFH,
        
        [System.Xml.Serialization.XmlEnumAttribute("44:Anwenderspezifische Nutzung")]
        Item44AnwenderspezifischeNutzung,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Luftdichtheit-18599-enum")]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Luftdichtheit-4701-enum")]
    public enum Luftdichtheit4701enum {
        
        undicht,
        
        normal,
        
        [System.Xml.Serialization.XmlEnumAttribute("geprüft")]
        geprueft,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Lampenart-enum")]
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

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Medium-enum")]
    public enum Mediumenum {
        
        Aussenluft,
        
        Raumluft,
        
        Erdreich,
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2023_V1_0.xsd", TypeName="Sonnenschutz-enum")]
    public enum Sonnenschutzenum {
        
        [System.Xml.Serialization.XmlEnumAttribute("keine Bewertung des Sonnenschutzes (Zone: Wohnen)")]
        keineBewertungdesSonnenschutzesZoneWohnen,
        
        [System.Xml.Serialization.XmlEnumAttribute("Kein Sonnen- und/oder Blendschutz")]
        KeinSonnenundoderBlendschutz,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz")]
        NurBlendschutz,
        
        [System.Xml.Serialization.XmlEnumAttribute("Sonnen- und/oder Blendschutz, automatisch betrieben")]
        SonnenundoderBlendschutzautomatischbetrieben,
        
        [System.Xml.Serialization.XmlEnumAttribute("Nur Blendschutz, lichtlenkend")]
        NurBlendschutzlichtlenkend,
    }
}
