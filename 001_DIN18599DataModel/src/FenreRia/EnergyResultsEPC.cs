namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultsEPC", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DeliveredEnergyResultsEPCAssessedObject))]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultsEPC : SpecialEnergyResults
    {

        private float q_del_totField;

        private EnergyResultsForServicesAndByCarriers energyWithoutEnvironmentalWithoutAuxField;

        private EnergyResultsForServicesAndByCarriers energyWithoutEnvironmentalOnlyAuxField;

        public EnergyResultsEPC()
        {
            this.energyWithoutEnvironmentalOnlyAuxField = new EnergyResultsForServicesAndByCarriers();
            this.energyWithoutEnvironmentalWithoutAuxField = new EnergyResultsForServicesAndByCarriers();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Q_del_tot
        {
            get
            {
                return this.q_del_totField;
            }
            set
            {
                this.q_del_totField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers EnergyWithoutEnvironmentalWithoutAux
        {
            get
            {
                return this.energyWithoutEnvironmentalWithoutAuxField;
            }
            set
            {
                this.energyWithoutEnvironmentalWithoutAuxField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsForServicesAndByCarriers EnergyWithoutEnvironmentalOnlyAux
        {
            get
            {
                return this.energyWithoutEnvironmentalOnlyAuxField;
            }
            set
            {
                this.energyWithoutEnvironmentalOnlyAuxField = value;
            }
        }
    }
}
