namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LCAResult", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LCAModulResult))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LCAResult
    {

        private DimensionedFloat gWPField;

        private DimensionedFloat pENRTField;

        public LCAResult()
        {
            this.pENRTField = new DimensionedFloat();
            this.gWPField = new DimensionedFloat();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat GWP
        {
            get
            {
                return this.gWPField;
            }
            set
            {
                this.gWPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DimensionedFloat PENRT
        {
            get
            {
                return this.pENRTField;
            }
            set
            {
                this.pENRTField = value;
            }
        }
    }
}
