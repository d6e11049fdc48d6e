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
    public class ResultsByEnergySource {
        
        private List<EnergySource> energySourceField;
        
        public ResultsByEnergySource() {
            this.energySourceField = new List<EnergySource>();
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute("EnergySource", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public List<EnergySource> EnergySource {
            get {
                return this.energySourceField;
            }
            set {
                this.energySourceField = value;
            }
        }
    }
}
