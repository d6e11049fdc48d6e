namespace AlsaDex {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=false)]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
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
}
