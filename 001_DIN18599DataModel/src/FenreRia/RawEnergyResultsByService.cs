namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("RawEnergyResultsByService", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class RawEnergyResultsByService : EnergyResultsByService
    {

        private string classifiedAsField;

        private string qngIDField;

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string classifiedAs
        {
            get
            {
                return this.classifiedAsField;
            }
            set
            {
                this.classifiedAsField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string qngID
        {
            get
            {
                return this.qngIDField;
            }
            set
            {
                this.qngIDField = value;
            }
        }
    }
}
