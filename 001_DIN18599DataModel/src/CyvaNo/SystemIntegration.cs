namespace CyvaNo {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class SystemIntegration : InformationCategory {
        
        private List<NetworkConnectionCharacteristic> heatingNetworkConnectionField;
        
        private List<NetworkConnectionCharacteristic> coolingNetworkConnectionField;
        
        public SystemIntegration() {
            this.coolingNetworkConnectionField = new List<NetworkConnectionCharacteristic>();
            this.heatingNetworkConnectionField = new List<NetworkConnectionCharacteristic>();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("HeatingNetworkConnection", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<NetworkConnectionCharacteristic> HeatingNetworkConnection {
            get {
                return this.heatingNetworkConnectionField;
            }
            set {
                this.heatingNetworkConnectionField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("CoolingNetworkConnection", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<NetworkConnectionCharacteristic> CoolingNetworkConnection {
            get {
                return this.coolingNetworkConnectionField;
            }
            set {
                this.coolingNetworkConnectionField = value;
            }
        }
    }
}
