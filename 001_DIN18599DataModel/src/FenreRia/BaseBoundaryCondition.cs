namespace FenreRia {
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UserProfile))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UsageWeightedAverageValues))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingCharacteristics))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public partial class BaseBoundaryCondition {
        
        private float lightingMaintenanceValueField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LightingMaintenanceValue {
            get {
                return this.lightingMaintenanceValueField;
            }
            set {
                this.lightingMaintenanceValueField = value;
            }
        }
    }
}
