namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("LCAResults", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class LCAResults
    {

        private LCAModulResult moduleB6Field;

        private LCAResult moduleB1Field;

        private LCAResult totalField;

        private LCAResult moduleA1ToA3Field;

        private LCAResult moduleAToCField;

        private LCAResult moduleC3AndC4Field;

        private LCAResult moduleB4Field;

        private LCAResult moduleD1AndD2Field;

        public LCAResults()
        {
            this.moduleD1AndD2Field = new LCAResult();
            this.moduleB4Field = new LCAResult();
            this.moduleC3AndC4Field = new LCAResult();
            this.moduleAToCField = new LCAResult();
            this.moduleA1ToA3Field = new LCAResult();
            this.totalField = new LCAResult();
            this.moduleB1Field = new LCAResult();
            this.moduleB6Field = new LCAModulResult();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAModulResult ModuleB6
        {
            get
            {
                return this.moduleB6Field;
            }
            set
            {
                this.moduleB6Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleB1
        {
            get
            {
                return this.moduleB1Field;
            }
            set
            {
                this.moduleB1Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult Total
        {
            get
            {
                return this.totalField;
            }
            set
            {
                this.totalField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleA1ToA3
        {
            get
            {
                return this.moduleA1ToA3Field;
            }
            set
            {
                this.moduleA1ToA3Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleAToC
        {
            get
            {
                return this.moduleAToCField;
            }
            set
            {
                this.moduleAToCField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleC3AndC4
        {
            get
            {
                return this.moduleC3AndC4Field;
            }
            set
            {
                this.moduleC3AndC4Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleB4
        {
            get
            {
                return this.moduleB4Field;
            }
            set
            {
                this.moduleB4Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public LCAResult ModuleD1AndD2
        {
            get
            {
                return this.moduleD1AndD2Field;
            }
            set
            {
                this.moduleD1AndD2Field = value;
            }
        }
    }
}
