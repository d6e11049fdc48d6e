using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Xml.Serialization;

namespace FenreRia {
    [Serializable()]
    [GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)] 
    [System.Runtime.InteropServices.ComVisible(true)]
    [XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [XmlIncludeAttribute(typeof(BuildingGeometry))]
    public class CharacteristicGeometry : BaseGeometry {
        public CharacteristicGeometry() {
            numberOfFloorsField = "k.A.";
        }

        private string numberOfFloorsField;

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string NumberOfFloors {
            get { return numberOfFloorsField; }
            set { numberOfFloorsField = value; }
        }
    }
}
