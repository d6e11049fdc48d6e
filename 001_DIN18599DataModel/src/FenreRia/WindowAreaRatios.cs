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
    public class WindowAreaRatios {
        private float areaPerNetFloorAreaField;

        private float areaPerTotalHullAreaField;

        private float areaPerTotalHullAreaToOutsideAirField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerNetFloorArea {
            get { return areaPerNetFloorAreaField; }
            set { areaPerNetFloorAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerTotalHullArea {
            get { return areaPerTotalHullAreaField; }
            set { areaPerTotalHullAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaPerTotalHullAreaToOutsideAir {
            get { return areaPerTotalHullAreaToOutsideAirField; }
            set { areaPerTotalHullAreaToOutsideAirField = value; }
        }
    }
}
