namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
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
}
