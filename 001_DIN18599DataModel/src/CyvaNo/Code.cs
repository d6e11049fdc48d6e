using System;
using System.Runtime.InteropServices;
using System.Xml.Serialization;

#pragma warning disable CA1416
#pragma warning disable CS1591// Ok since all infos are there in the comments and not the class documenation

namespace CyvaNo
{

    [Serializable()]
    [XmlInclude(typeof(Designation))]
    [XmlInclude(typeof(Zone))]
    [XmlInclude(typeof(VentilationUnit))]
    [XmlInclude(typeof(SystemPart))]
    [XmlInclude(typeof(Storage))]
    [XmlInclude(typeof(Generation))]
    [XmlInclude(typeof(Distribution))]
    [XmlInclude(typeof(ControlAndEmission))]
    [XmlInclude(typeof(LightingArea))]
    [XmlInclude(typeof(BaseElement))]
    [XmlInclude(typeof(EnvelopeElement))]
    [XmlInclude(typeof(BaseElementCollection))]
    [XmlInclude(typeof(ElementCollection))]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.ComponentModel.DesignerCategoryAttribute("code")]

    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisibleAttribute(true)]
    // NOTE: This is a class Template and mostly not used in xml Serialization but it is used for code transfers to other languages and will appear in XML data! 
    // NOTE: This class adds Codes but it does not take over the payload code
    public class Code : BaseObject
    {
        private int indexField;

        private enumCodePrefix prefixField;

        /// <summary>
        /// NOTE: this is only the code part of the class instance (prefix followed by index)
        /// </summary>
        [XmlIgnore()]
        public string strCode { get { return Prefix.ToString() + this.Index; } set { } }//Only for easy Data transfer to PhoenixCom and Word. To String Conversion already in programmed, inmulation of toString.
        /// <summary>
        /// INDEX
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int Index
        {
            get
            {
                return this.indexField;
            }
            set
            {
                this.indexField = value;
            }
        }

        /// <summary>
        /// PREFIX
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCodePrefix Prefix
        {
            get
            {
                return this.prefixField;
            }
            set
            {
                this.prefixField = value;
            }
        }
    }
}
