namespace AlsaDex {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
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
}
