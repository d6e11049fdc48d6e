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
    public class BalancingOfCoolingEnergyQuantities
    {

        private float endEnergySuppliedFromOutsideField;

        private float lossesOfCoolingGenerationField;

        private float recoolingField;

        private float remainingCoolingToSystemField;

        private float totalGeneratorUsefulCoolingOutputField;

        private float utilizedRegenerativeEnergyField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float EndEnergySuppliedFromOutside
        {
            get => this.endEnergySuppliedFromOutsideField;
            set => this.endEnergySuppliedFromOutsideField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LossesOfCoolingGeneration
        {
            get => this.lossesOfCoolingGenerationField;
            set => this.lossesOfCoolingGenerationField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Recooling
        {
            get => this.recoolingField;
            set => this.recoolingField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RemainingCoolingToSystem
        {
            get => this.remainingCoolingToSystemField;
            set => this.remainingCoolingToSystemField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalGeneratorUsefulCoolingOutput
        {
            get => this.totalGeneratorUsefulCoolingOutputField;
            set => this.totalGeneratorUsefulCoolingOutputField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UtilizedRegenerativeEnergy
        {
            get => this.utilizedRegenerativeEnergyField;
            set => this.utilizedRegenerativeEnergyField = value;
        }
    }

}
