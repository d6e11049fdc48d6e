#pragma warning disable 1591

namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumCodePrefix {
        
        BA,
        
        BE,
        
        BU,
        
        BZ,
        
        C,
        
        CACce,
        
        CACd,
        
        CACg,
        
        CACs,
        
        Cce,
        
        Cd,
        
        Cg,
        
        Cs,
        
        DA,
        
        DU,
        
        DZ,
        
        FA,
        
        FD,
        
        FL,
        
        FU,
        
        FZ,
        
        GF,
        
        H,
        
        Hce,
        
        Hd,
        
        Hg,
        
        Hs,
        
        PF,
        
        RCce,
        
        RCd,
        
        RK,
        
        RLT,
        
        RV,
        
        RVce,
        
        RVd,
        
        RVg,
        
        RVs,
        
        TA,
        
        TU,
        
        TZ,
        
        VC,
        
        VCce,
        
        VCd,
        
        VCg,
        
        VCs,
        
        VH,
        
        Vhce,
        
        VHd,
        
        VHg,
        
        VHs,
        
        W,
        
        WA,
        
        Wce,
        
        Wd,
        
        WE,
        
        Wg,
        
        Ws,
        
        WU,
        
        WZ,
        
        Z,
        
        HACce,
        
        HACd,
        
        HACs,
        
        HACg,
        
        L,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumEnergSourceId {
        
        Biomass_BioGas,
        
        Biomass_BioOil,
        
        BrownCoal,
        
        CoGen_Fossil,
        
        CoGen_Renewable,
        
        DistrictCooling,
        
        Electrical,
        
        Environmental,
        
        FeedIn_Cooling,
        
        FeedIn_Heat,
        
        FeedIn_MicroCHP,
        
        FeedIn_PVorWind,
        
        FeedIn_WasteHeat,
        
        FuelOil,
        
        HeatPlant_Fossil,
        
        HeatPlant_General,
        
        LiquidGas,
        
        MineralCoal,
        
        NaturalGas,
        
        Prod_Environmental_Cooling,
        
        Prod_Environmental_Heat,
        
        Prod_PVorWind,
        
        Prod_WasteHeat,
        
        RenewableElectricalProduced,
        
        Wood,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumLocationOfComponent {
        
        [System.Xml.Serialization.XmlEnumAttribute("ausserhalb der thermischen Huelle")]
        ausserhalbderthermischenHuelle,
        
        [System.Xml.Serialization.XmlEnumAttribute("innerhalb der thermischen Huelle")]
        innerhalbderthermischenHuelle,
        
        [System.Xml.Serialization.XmlEnumAttribute("nicht vorhanden")]
        nichtvorhanden,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumReasonForIssuingEnergyCertificate {
        
        NewBuilding_BuildingApplication,
        
        NewBuilding_EnergyCertificate,
        
        ExistingBuilding_BuildingApplication,
        
        ExistingBuilding_EnergyCertificate,
        
        ProofOfFunding,
        
        OtherReasons,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumReferenceUnitCertificate {
        
        KiloWattHourPerSquareMeterAndYear,
        
        Percent,
        
        KiloGramPerSquareMeterAndYear,
        
        WattPerSquareMeterAndKelvin,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumTypeOfEnergy {
        
        NetEnergy,
        
        FinalEnergy,
        
        PrimaryEnergy,
        
        CO2,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumTypeOfEnergySource {
        
        Exported,
        
        In,
        
        Produced,
        
        Undefined,
    }
}

#pragma warning restore 1591
