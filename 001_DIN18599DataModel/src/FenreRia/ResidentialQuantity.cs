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
    public class ResidentialQuantity {
        public ResidentialQuantity() {
            netFloorAreaFromOtherQuantityField = new ReferenceArea();
            netFloorAreaFromLivingAreaField = new ReferenceArea();
        }

        private float livingAreaFromVolumeField;

        private float livingAreaTotalField;

        private int numberOfLivingUnitsField;

        private ReferenceArea netFloorAreaFromLivingAreaField;

        private ReferenceArea netFloorAreaFromOtherQuantityField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LivingAreaFromVolume {
            get { return livingAreaFromVolumeField; }
            set { livingAreaFromVolumeField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LivingAreaTotal {
            get { return livingAreaTotalField; }
            set { livingAreaTotalField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfLivingUnits {
            get { return numberOfLivingUnitsField; }
            set { numberOfLivingUnitsField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ReferenceArea NetFloorAreaFromLivingArea {
            get { return netFloorAreaFromLivingAreaField; }
            set { netFloorAreaFromLivingAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ReferenceArea NetFloorAreaFromOtherQuantity {
            get { return netFloorAreaFromOtherQuantityField; }
            set { netFloorAreaFromOtherQuantityField = value; }
        }
    }
}
