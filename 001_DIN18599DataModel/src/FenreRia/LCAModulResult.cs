namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LCAModulResult", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LCAModulResult : LCAResult
    {

        private LCAResult submodule1Field;

        private LCAResult submodule2Field;

        private LCAResult submodule3Field;

        public LCAModulResult()
        {
            this.submodule3Field = new LCAResult();
            this.submodule2Field = new LCAResult();
            this.submodule1Field = new LCAResult();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult Submodule1
        {
            get
            {
                return this.submodule1Field;
            }
            set
            {
                this.submodule1Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult Submodule2
        {
            get
            {
                return this.submodule2Field;
            }
            set
            {
                this.submodule2Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult Submodule3
        {
            get
            {
                return this.submodule3Field;
            }
            set
            {
                this.submodule3Field = value;
            }
        }
    }
}
