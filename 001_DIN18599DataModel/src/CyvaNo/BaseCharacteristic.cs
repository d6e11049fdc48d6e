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
    public class BaseCharacteristic
    {

        private float? orientationField;

        private float? r_valueField;

        private float? rho_valueField;

        private float? rse_valueField;

        private float? rsi_valueField;

        private float? u_valueField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? orientation
        {
            get => this.orientationField;
            set => this.orientationField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? r_value
        {
            get => this.r_valueField;
            set => this.r_valueField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? rho_value
        {
            get => this.rho_valueField;
            set => this.rho_valueField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? rse_value
        {
            get => this.rse_valueField;
            set => this.rse_valueField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? rsi_value
        {
            get => this.rsi_valueField;
            set => this.rsi_valueField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = true)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public float? u_value
        {
            get => this.u_valueField;
            set => this.u_valueField = value;
        }
    }

}
