namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class HeatTransferCoefficients {
        
        private MeanValueOfComponentTypes lowTemperatureZonesField;
        
        private MeanValueOfComponentTypes defaultTempreatureZonesField;
        
        public HeatTransferCoefficients() {
            this.defaultTempreatureZonesField = new MeanValueOfComponentTypes();
            this.lowTemperatureZonesField = new MeanValueOfComponentTypes();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MeanValueOfComponentTypes LowTemperatureZones {
            get {
                return this.lowTemperatureZonesField;
            }
            set {
                this.lowTemperatureZonesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MeanValueOfComponentTypes DefaultTempreatureZones {
            get {
                return this.defaultTempreatureZonesField;
            }
            set {
                this.defaultTempreatureZonesField = value;
            }
        }
    }
}
