namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultsByService", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsWithShares))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultWithShareAndEnergyCarriers))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RawEnergyResultsByService))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsForServicesAndByCarriers))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultsByService : SimpleCoreObject
    {

        private float coolingTotalField;

        private float dHWField;

        private float heatingTotalField;

        private float humidificationField;

        private float lightingField;

        private float totalField;

        private float ventilationField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CoolingTotal
        {
            get
            {
                return this.coolingTotalField;
            }
            set
            {
                this.coolingTotalField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DHW
        {
            get
            {
                return this.dHWField;
            }
            set
            {
                this.dHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatingTotal
        {
            get
            {
                return this.heatingTotalField;
            }
            set
            {
                this.heatingTotalField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Humidification
        {
            get
            {
                return this.humidificationField;
            }
            set
            {
                this.humidificationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Lighting
        {
            get
            {
                return this.lightingField;
            }
            set
            {
                this.lightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Total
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
        public float Ventilation
        {
            get
            {
                return this.ventilationField;
            }
            set
            {
                this.ventilationField = value;
            }
        }
    }
}
