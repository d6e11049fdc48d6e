namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class MeanTransmissionHeatGain {
        
        private float h_env_tr_mn_maxField;
        
        private float h_env_tr_mn_refField;
        
        private float maximumFactorField;
        
        private float referenceFactorField;
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float h_env_tr_mn_max {
            get {
                return this.h_env_tr_mn_maxField;
            }
            set {
                this.h_env_tr_mn_maxField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float h_env_tr_mn_ref {
            get {
                return this.h_env_tr_mn_refField;
            }
            set {
                this.h_env_tr_mn_refField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MaximumFactor {
            get {
                return this.maximumFactorField;
            }
            set {
                this.maximumFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ReferenceFactor {
            get {
                return this.referenceFactorField;
            }
            set {
                this.referenceFactorField = value;
            }
        }
    }
}
