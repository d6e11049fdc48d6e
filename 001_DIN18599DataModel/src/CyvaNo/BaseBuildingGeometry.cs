namespace CyvaNo
{

    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BuildingGeometry))]
    public class BaseBuildingGeometry
    {

        private float areaFromVolumeOnlyResidentialField;

        private float livingAreaTotalField;

        private float netFloorAreaOnlyNotThermallyConditionedField;

        private float netFloorAreaOnlyThermallyConditionedField;

        private float netFloorAreaTotalField;

        private int numberOfLivingUnitsField;

        private int numberOfZonesNotThermallyConditionedField;

        private int numberOfZonesThermallyConditionedField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaFromVolumeOnlyResidential
        {
            get => this.areaFromVolumeOnlyResidentialField;
            set => this.areaFromVolumeOnlyResidentialField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LivingAreaTotal
        {
            get => this.livingAreaTotalField;
            set => this.livingAreaTotalField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetFloorAreaOnlyNotThermallyConditioned
        {
            get => this.netFloorAreaOnlyNotThermallyConditionedField;
            set => this.netFloorAreaOnlyNotThermallyConditionedField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetFloorAreaOnlyThermallyConditioned
        {
            get => this.netFloorAreaOnlyThermallyConditionedField;
            set => this.netFloorAreaOnlyThermallyConditionedField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float NetFloorAreaTotal
        {
            get => this.netFloorAreaTotalField;
            set => this.netFloorAreaTotalField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfLivingUnits
        {
            get => this.numberOfLivingUnitsField;
            set => this.numberOfLivingUnitsField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesNotThermallyConditioned
        {
            get => this.numberOfZonesNotThermallyConditionedField;
            set => this.numberOfZonesNotThermallyConditionedField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesThermallyConditioned
        {
            get => this.numberOfZonesThermallyConditionedField;
            set => this.numberOfZonesThermallyConditionedField = value;
        }
    }

}
