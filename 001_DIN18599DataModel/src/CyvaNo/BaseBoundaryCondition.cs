namespace CyvaNo
{

    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UsageBoundaryCondition))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UsageWeightedAverageValues))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingCharacteristics))]
    public class BaseBoundaryCondition
    {

        private float lightingMaintenanceValueField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LightingMaintenanceValue
        {
            get {
                return this.lightingMaintenanceValueField;
            }
            set {
                this.lightingMaintenanceValueField = value;
            }
        }
    }
}
