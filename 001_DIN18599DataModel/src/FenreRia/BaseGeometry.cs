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
    [XmlIncludeAttribute(typeof(ZoneGeometry))]
    [XmlIncludeAttribute(typeof(CharacteristicGeometry))]
    [XmlIncludeAttribute(typeof(BuildingGeometry))]
    public class BaseGeometry {
        public BaseGeometry() {
            windowAreaSharesField = new WindowAreaRatios();
            compactnessField = new CompactnessRatios();
            characteristicLengthField = "k.A.";
            characteristicWidthField = "k.A.";
        }

        private float buildingVolumeField;

        private string characteristicLengthField;

        private string characteristicWidthField;

        private float floorHeightField;

        private float netFloorAreaField;

        private float thermalHullAreaField;

        private float volumeField;

        private CompactnessRatios compactnessField;

        private WindowAreaRatios windowAreaSharesField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float BuildingVolume {
            get { return buildingVolumeField; }
            set { buildingVolumeField = value; }
        }

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string CharacteristicLength {
            get { return characteristicLengthField; }
            set { characteristicLengthField = value; }
        }

        [XmlElement(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string CharacteristicWidth {
            get { return characteristicWidthField; }
            set { characteristicWidthField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FloorHeight {
            get { return floorHeightField; }
            set { floorHeightField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetFloorArea {
            get { return netFloorAreaField; }
            set { netFloorAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ThermalHullArea {
            get { return thermalHullAreaField; }
            set { thermalHullAreaField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Volume {
            get { return volumeField; }
            set { volumeField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CompactnessRatios Compactness {
            get { return compactnessField; }
            set { compactnessField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public WindowAreaRatios WindowAreaShares {
            get { return windowAreaSharesField; }
            set { windowAreaSharesField = value; }
        }
    }
}
