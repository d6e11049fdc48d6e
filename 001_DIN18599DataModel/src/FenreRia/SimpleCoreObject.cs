namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("SimpleCoreObject", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsConversion))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultConversionAndEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsByService))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithShares))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultWithShareAndEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RawEnergyResultsByService))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsForServicesAndByCarriers))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class SimpleCoreObject
    {

        private string nameField;

        private string referenceIDField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Name
        {
            get
            {
                return this.nameField;
            }
            set
            {
                this.nameField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string referenceID
        {
            get
            {
                return this.referenceIDField;
            }
            set
            {
                this.referenceIDField = value;
            }
        }
    }
}
