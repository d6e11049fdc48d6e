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
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ZoneGeometry))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(CharacteristicGeometry))]
    public class BaseGeometry
    {

        private string characteristicLengthField;

        private string characteristicWidthField;

        private float floorHeightField;

        private float netFloorAreaField;

        public BaseGeometry()
        {
            this.characteristicLengthField = "k.A.";
            this.characteristicWidthField = "k.A.";
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string CharacteristicLength
        {
            get => this.characteristicLengthField;
            set => this.characteristicLengthField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string CharacteristicWidth
        {
            get => this.characteristicWidthField;
            set => this.characteristicWidthField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FloorHeight
        {
            get => this.floorHeightField;
            set => this.floorHeightField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetFloorArea
        {
            get => this.netFloorAreaField;
            set => this.netFloorAreaField = value;
        }
    }

}
