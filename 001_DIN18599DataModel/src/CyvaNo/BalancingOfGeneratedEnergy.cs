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
    public class BalancingOfGeneratedEnergy
    {

        private float energyOutputField;

        private float finalEnergyInField;

        private float generatorLossField;

        private float producedEnergyField;

        private float recoolingField;

        private float totalFinalEnergyField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float EnergyOutput
        {
            get => this.energyOutputField;
            set => this.energyOutputField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FinalEnergyIn
        {
            get => this.finalEnergyInField;
            set => this.finalEnergyInField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float GeneratorLoss
        {
            get => this.generatorLossField;
            set => this.generatorLossField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ProducedEnergy
        {
            get => this.producedEnergyField;
            set => this.producedEnergyField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Recooling
        {
            get => this.recoolingField;
            set => this.recoolingField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalFinalEnergy
        {
            get => this.totalFinalEnergyField;
            set => this.totalFinalEnergyField = value;
        }
    }

}
