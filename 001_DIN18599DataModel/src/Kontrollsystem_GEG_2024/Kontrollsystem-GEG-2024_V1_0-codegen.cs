namespace Kontrollsystem_GEG_2024
{
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Altersklasse-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Altersklasseenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("bis 1918")]
        bis1918,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1919...1948")]
        Item19191948,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1949...1957")]
        Item19491957,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1958...1968")]
        Item19581968,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1969...1978")]
        Item19691978,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1979...1983")]
        Item19791983,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1984...1994")]
        Item19841994,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("1995...2002")]
        Item19952002,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2003...2009")]
        Item20032009,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("2010...2016")]
        Item20102016,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("ab 2017")]
        ab2017,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Anlass-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Anlassenum
    {

        /// <remarks/>
        Neubau,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Modernisierung-Erweiterung")]
        ModernisierungErweiterung,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Vermietung-Verkauf")]
        VermietungVerkauf,

        /// <remarks/>
        Aushangpflicht,

        /// <remarks/>
        Sonstiges,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Art-der-Nutzung-erneuerbaren-Energie-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum ArtderNutzungerneuerbarenEnergieenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("solarthermische Anlagen")]
        solarthermischeAnlagen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Strom aus erneuerbaren Energien")]
        StromauserneuerbarenEnergien,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Geothermie oder Umweltwärme")]
        GeothermieoderUmweltwaerme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("feste Biomasse")]
        festeBiomasse,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("flüssige Biomasse")]
        fluessigeBiomasse,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("gasförmige Biomasse")]
        gasfoermigeBiomasse,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Abwärme")]
        Abwaerme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme")]
        Fernwaerme,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("grüner Wasserstoff")]
        gruenerWasserstoff,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("blauer Wasserstoff")]
        blauerWasserstoff,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kälte aus erneuerbaren Energien")]
        KaelteauserneuerbarenEnergien,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kraft-Wärme-Kopplung hocheff. KWK-Anlage")]
        KraftWaermeKopplunghocheffKWKAnlage,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Kraft-Wärme-Kopplung Brennstoffzellenh.")]
        KraftWaermeKopplungBrennstoffzellenh,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Fernwärme oder Fernkälte")]
        FernwaermeoderFernkaelte,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Ausrichtung-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Ausrichtungenum
    {

        /// <remarks/>
        N,

        /// <remarks/>
        S,

        /// <remarks/>
        O,

        /// <remarks/>
        W,

        /// <remarks/>
        NO,

        /// <remarks/>
        NW,

        /// <remarks/>
        SO,

        /// <remarks/>
        SW,

        /// <remarks/>
        HOR,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Automatisierungsgrad-Technisches-Gebaeudemanagement-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum AutomatisierungsgradTechnischesGebaeudemanagementenum
    {

        /// <remarks/>
        A,

        /// <remarks/>
        B,

        /// <remarks/>
        C,

        /// <remarks/>
        D,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Automatisierungsgrad-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Automatisierungsgradenum
    {

        /// <remarks/>
        A,

        /// <remarks/>
        B,

        /// <remarks/>
        C,

        /// <remarks/>
        D,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Beleuchtungsart-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Beleuchtungsartenum
    {

        /// <remarks/>
        direkt,

        /// <remarks/>
        indirekt,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("direkt-indirekt")]
        direktindirekt,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("keine Bewertung der Beleuchtung vorhanden (Zone:Wohnen)")]
        keineBewertungderBeleuchtungvorhandenZoneWohnen,

        /// <remarks/>
        Fachplanung,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Bundesland-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Bundeslandenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Baden-Württemberg")]
        BadenWuerttemberg,

        /// <remarks/>
        Bayern,

        /// <remarks/>
        Berlin,

        /// <remarks/>
        Brandenburg,

        /// <remarks/>
        Bremen,

        /// <remarks/>
        Hamburg,

        /// <remarks/>
        Hessen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Mecklenburg-Vorpommern")]
        MecklenburgVorpommern,

        /// <remarks/>
        Niedersachsen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Nordrhein-Westfalen")]
        NordrheinWestfalen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Rheinland-Pfalz")]
        RheinlandPfalz,

        /// <remarks/>
        Saarland,

        /// <remarks/>
        Sachsen,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Sachsen-Anhalt")]
        SachsenAnhalt,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Schleswig-Holstein")]
        SchleswigHolstein,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Thüringen")]
        Thueringen,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Energieeffizienzklasse-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum Energieeffizienzklasseenum
    {

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("A+")]
        APlus,

        /// <remarks/>
        A,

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

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.3928.0")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName = "Energietraeger-Verbrauch-enum", Namespace = "https://energieausweis.dibt.de/schema/Kontrollsystem-GEG-2024_V1_0.xsd")]
    public enum EnergietraegerVerbrauchenum
    {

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
        Flüssiggasinkg,

        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("Flüssiggas in kWh Heizwert")]
        FlüssiggasinkWhHeizwert,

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
        [System.Xml.Serialization.XmlEnumAttribute("biogenes Flüssiggas in kWh Heizwert")]
        biogenesFluessiggasinkWhHeizwert,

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
}
