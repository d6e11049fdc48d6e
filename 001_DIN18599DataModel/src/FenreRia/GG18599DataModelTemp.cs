using System;
using System.CodeDom.Compiler;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#pragma warning disable 1591

namespace FenreRia {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumCalorificValueUsed {
        /// <remarks/>
        LowerCalorificValue,
        /// <remarks/>
        UpperCalorificValue,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumCategoryOfEnergySource {
        /// <remarks/>
        Biogas,
        /// <remarks/>
        Biomass,
        /// <remarks/>
        Biooil,
        /// <remarks/>
        DistrictCooling,
        /// <remarks/>
        DistrictHeating_Cogeneration,
        /// <remarks/>
        DistrictHeating_HeatPlant,
        /// <remarks/>
        Electrical,
        /// <remarks/>
        Environmental,
        /// <remarks/>
        Fuel,
        /// <remarks/>
        Gas,
        /// <remarks/>
        Oil,
        /// <remarks/>
        Renewable,
        /// <remarks/>
        SolidFossilFuel,
        /// <remarks/>
        Undefined,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumCodePrefix {
        /// <remarks/>
        BA,
        /// <remarks/>
        BE,
        /// <remarks/>
        BU,
        /// <remarks/>
        BZ,
        /// <remarks/>
        C,
        /// <remarks/>
        CACce,
        /// <remarks/>
        CACd,
        /// <remarks/>
        CACg,
        /// <remarks/>
        CACs,
        /// <remarks/>
        Cce,
        /// <remarks/>
        Cd,
        /// <remarks/>
        Cg,
        /// <remarks/>
        Cs,
        /// <remarks/>
        DA,
        /// <remarks/>
        DU,
        /// <remarks/>
        DZ,
        /// <remarks/>
        FA,
        /// <remarks/>
        FD,
        /// <remarks/>
        FL,
        /// <remarks/>
        FU,
        /// <remarks/>
        FZ,
        /// <remarks/>
        GF,
        /// <remarks/>
        H,
        /// <remarks/>
        Hce,
        /// <remarks/>
        Hd,
        /// <remarks/>
        Hg,
        /// <remarks/>
        Hs,
        /// <remarks/>
        PF,
        /// <remarks/>
        RCce,
        /// <remarks/>
        RCd,
        /// <remarks/>
        RK,
        /// <remarks/>
        RLT,
        /// <remarks/>
        RV,
        /// <remarks/>
        RVce,
        /// <remarks/>
        RVd,
        /// <remarks/>
        RVg,
        /// <remarks/>
        RVs,
        /// <remarks/>
        TA,
        /// <remarks/>
        TU,
        /// <remarks/>
        TZ,
        /// <remarks/>
        VC,
        /// <remarks/>
        VCce,
        /// <remarks/>
        VCd,
        /// <remarks/>
        VCg,
        /// <remarks/>
        VCs,
        /// <remarks/>
        VH,
        /// <remarks/>
        Vhce,
        /// <remarks/>
        VHd,
        /// <remarks/>
        VHg,
        /// <remarks/>
        VHs,
        /// <remarks/>
        W,
        /// <remarks/>
        WA,
        /// <remarks/>
        Wce,
        /// <remarks/>
        Wd,
        /// <remarks/>
        WE,
        /// <remarks/>
        Wg,
        /// <remarks/>
        Ws,
        /// <remarks/>
        WU,
        /// <remarks/>
        WZ,
        /// <remarks/>
        Z,
        /// <remarks/>
        HACce,
        /// <remarks/>
        HACd,
        /// <remarks/>
        HACs,
        /// <remarks/>
        HACg,
        /// <remarks/>
        L,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumEnergSourceId {
        /// <remarks/>
        Biomass_BioGas,
        /// <remarks/>
        Biomass_BioOil,
        /// <remarks/>
        BrownCoal,
        /// <remarks/>
        CoGen_Fossil,
        /// <remarks/>
        CoGen_Renewable,
        /// <remarks/>
        DistrictCooling,
        /// <remarks/>
        Electrical,
        /// <remarks/>
        Environmental,
        /// <remarks/>
        FeedIn_Cooling,
        /// <remarks/>
        FeedIn_Heat,
        /// <remarks/>
        FeedIn_MicroCHP,
        /// <remarks/>
        FeedIn_PVorWind,
        /// <remarks/>
        FeedIn_WasteHeat,
        /// <remarks/>
        FuelOil,
        /// <remarks/>
        HeatPlant_Fossil,
        /// <remarks/>
        HeatPlant_General,
        /// <remarks/>
        LiquidGas,
        /// <remarks/>
        MineralCoal,
        /// <remarks/>
        NaturalGas,
        /// <remarks/>
        Prod_Environmental_Cooling,
        /// <remarks/>
        Prod_Environmental_Heat,
        /// <remarks/>
        Prod_PVorWind,
        /// <remarks/>
        Prod_WasteHeat,
        /// <remarks/>
        RenewableElectricalProduced,
        /// <remarks/>
        Wood,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumEnergyResultsProcessingContext {
        /// <remarks/>
        dgnb,
        /// <remarks/>
        epbd,
        /// <remarks/>
        geg2020,
        /// <remarks/>
        qng,
        /// <remarks/>
        qng_easy2023,
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumLocationOfComponent {
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("inside thermal envelope")]
        insidethermalenvelope,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("not available")]
        notavailable,
        
        /// <remarks/>
        [System.Xml.Serialization.XmlEnumAttribute("outside thermal envelope")]
        outsidethermalenvelope,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumTypeOfEnergy {
        /// <remarks/>
        NetEnergy,
        /// <remarks/>
        FinalEnergy,
        /// <remarks/>
        PrimaryEnergy,
        /// <remarks/>
        CO2,
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public enum enumTypeOfEnergySource {
        /// <remarks/>
        Exported,
        /// <remarks/>
        In,
        /// <remarks/>
        Produced,
        /// <remarks/>
        Undefined,
    }
}
#pragma warning restore 1591
