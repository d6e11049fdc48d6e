namespace AlsaDex
{

    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class BaseEnergyForConditionedAreas
    {

        private float bField;

        private float fField;

        private float f_inField;

        private float f_selfField;

        private float overheadOfSystemField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float b
        {
            get => this.bField;
            set => this.bField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f
        {
            get => this.fField;
            set => this.fField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_in
        {
            get => this.f_inField;
            set => this.f_inField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_self
        {
            get => this.f_selfField;
            set => this.f_selfField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OverheadOfSystem
        {
            get => this.overheadOfSystemField;
            set => this.overheadOfSystemField = value;
        }

    }
}
