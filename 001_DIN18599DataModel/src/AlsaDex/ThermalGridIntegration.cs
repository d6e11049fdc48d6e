namespace AlsaDex {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    /// <summary>
    /// Connections of the building to heating and cooling networks (district heating / district cooling)
    /// </summary>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalGridIntegration {

        private List<NetworkConnectionCharacteristic> heatingNetworkConnectionField;

        private List<NetworkConnectionCharacteristic> coolingNetworkConnectionField;

        public ThermalGridIntegration() {
            this.coolingNetworkConnectionField = new List<NetworkConnectionCharacteristic>();
            this.heatingNetworkConnectionField = new List<NetworkConnectionCharacteristic>();
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<NetworkConnectionCharacteristic> HeatingNetworkConnection {
            get {
                return this.heatingNetworkConnectionField;
            }
            set {
                this.heatingNetworkConnectionField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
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
