namespace CyvaNo {
    using System.Xml.Serialization;
    
    
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseObject))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Supplement3Project))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectVariant))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectSoftware))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LifecylcleBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Material))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(S3Component))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Layer))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ConstructionType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(WindowType))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Building))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergySource))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsConversion))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultConversionSharesAndListOfEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithShares))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithSharesAndListOfEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Code))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnvelopeElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseElementCollection))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementCollection))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AdressData))]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class CoreObject {
        
        private string hrefField;
        
        private string objIDField;
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="IDREF")]
        public string href {
            get {
                return this.hrefField;
            }
            set {
                this.hrefField = value;
            }
        }
        
        [System.Xml.Serialization.XmlAttributeAttribute(DataType="ID")]
        public string objID {
            get {
                return this.objIDField;
            }
            set {
                this.objIDField = value;
            }
        }
    }
}
