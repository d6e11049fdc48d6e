namespace TorlaFen.DataModel.EnEV {
    
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Warmwasserwertermittlung-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xs" +
        "d")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    public enum Warmwasserwertermittlungenum {
        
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
        [System.Xml.Serialization.XmlEnumAttribute("Rechenwert nach EnEV / DIN V 18599 (Nichtwohngebäude)")]
        RechenwertnachEnEVDINV18599Nichtwohngebaeude,
        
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
    
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Xml.Serialization.XmlTypeAttribute(TypeName="Wohngebaeude-Anbaugrad-enum", Namespace="https://energieausweis.dibt.de/schema/Kontrollsystem_Versionsstand_2016-06-30.xs" +
        "d")]
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.6.1055.0")]
    public enum WohngebaeudeAnbaugradenum {
        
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
