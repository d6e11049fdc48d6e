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
    public class CompactnessRatios {
        private float compactnessToNetFloorAreaField;

        private float compactnessToVolumeField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CompactnessToNetFloorArea {
            get { return compactnessToNetFloorAreaField; }
            set { compactnessToNetFloorAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CompactnessToVolume {
            get { return compactnessToVolumeField; }
            set { compactnessToVolumeField = value; }
        }
    }
}
