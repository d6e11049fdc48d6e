namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnvelopeAndStructure))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class EnvelopeAndStructureBase {
        
        private float airTightnessPerArea_q_50Field;
        
        private float airTightnessPerVolume_n_50Field;
        
        private float meanTransmissionHeatGainField;
        
        private float thermalBridgesMeanSurchargeField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AirTightnessPerArea_q_50 {
            get {
                return this.airTightnessPerArea_q_50Field;
            }
            set {
                this.airTightnessPerArea_q_50Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AirTightnessPerVolume_n_50 {
            get {
                return this.airTightnessPerVolume_n_50Field;
            }
            set {
                this.airTightnessPerVolume_n_50Field = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanTransmissionHeatGain {
            get {
                return this.meanTransmissionHeatGainField;
            }
            set {
                this.meanTransmissionHeatGainField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ThermalBridgesMeanSurcharge {
            get {
                return this.thermalBridgesMeanSurchargeField;
            }
            set {
                this.thermalBridgesMeanSurchargeField = value;
            }
        }
    }
}
