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
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnvelopeElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BaseElementCollection))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementCollection))]
    public class BaseElement : Designation
    {

        private float areaField;

        private string inclinationField;

        private string orientiationField;

        private float uValueField;

        private string typeOfElementField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area
        {
            get => this.areaField;
            set => this.areaField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Inclination
        {
            get => this.inclinationField;
            set => this.inclinationField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Orientiation
        {
            get => this.orientiationField;
            set => this.orientiationField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UValue
        {
            get => this.uValueField;
            set => this.uValueField = value;
        }

        [System.Xml.Serialization.XmlAttributeAttribute(DataType = "IDREF")]
        public string TypeOfElement
        {
            get => this.typeOfElementField;
            set => this.typeOfElementField = value;
        }
    }

}
