namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultsLCACommon", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultsLCACommon : SpecialEnergyResults
    {

        private float electricalEnergyDemandField;

        private float electricalEnergyDemandAdditionalServicesField;

        private float electricalEnergyDemandUserServicesField;

        private float electricalEnergyDemandWithoutRenewablesField;

        private float electricalEnergyProducedField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyDemand
        {
            get
            {
                return this.electricalEnergyDemandField;
            }
            set
            {
                this.electricalEnergyDemandField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyDemandAdditionalServices
        {
            get
            {
                return this.electricalEnergyDemandAdditionalServicesField;
            }
            set
            {
                this.electricalEnergyDemandAdditionalServicesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyDemandUserServices
        {
            get
            {
                return this.electricalEnergyDemandUserServicesField;
            }
            set
            {
                this.electricalEnergyDemandUserServicesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyDemandWithoutRenewables
        {
            get
            {
                return this.electricalEnergyDemandWithoutRenewablesField;
            }
            set
            {
                this.electricalEnergyDemandWithoutRenewablesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyProduced
        {
            get
            {
                return this.electricalEnergyProducedField;
            }
            set
            {
                this.electricalEnergyProducedField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("SpecialEnergyResults", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsLCACommon))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsEPC))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DeliveredEnergyResultsEPCAssessedObject))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class SpecialEnergyResults : SpecialEnergyResultsBase
    {

        private float electricalEnergyUsedProducedField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ElectricalEnergyUsedProduced
        {
            get
            {
                return this.electricalEnergyUsedProducedField;
            }
            set
            {
                this.electricalEnergyUsedProducedField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("SpecialEnergyResultsBase", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SpecialEnergyResults))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsLCACommon))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultsEPC))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DeliveredEnergyResultsEPCAssessedObject))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class SpecialEnergyResultsBase
    {

        private EnergyResultsForServicesAndByCarriers otherEnergySourcesField;

        public SpecialEnergyResultsBase()
        {
            this.otherEnergySourcesField = new EnergyResultsForServicesAndByCarriers();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers OtherEnergySources
        {
            get
            {
                return this.otherEnergySourcesField;
            }
            set
            {
                this.otherEnergySourcesField = value;
            }
        }
    }
}
