namespace FenreRia
{
    using System;
    using System.CodeDom.Compiler;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    [DesignerCategory("code")]
    [ComVisible(true)]
    [GeneratedCode("Xsd2Code", "3.4.1")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class OpaqueElements : ElementCollectionBase
    {
        private List<OpaqueElement> listOfElementsField;

        public OpaqueElements()
        {
            listOfElementsField = new List<OpaqueElement>();
        }

        [XmlArrayItem("Element", Form = XmlSchemaForm.Unqualified, IsNullable = false)]
        [ComVisible(false)]
        [XmlArray(Form = XmlSchemaForm.Unqualified)]
        public List<OpaqueElement> ListOfElements
        {
            get
            {
                return listOfElementsField;
            }
            set
            {
                listOfElementsField = value;
            }
        }
    }
}
