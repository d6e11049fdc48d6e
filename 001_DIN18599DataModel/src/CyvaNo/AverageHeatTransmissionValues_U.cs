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
    public class AverageHeatTransmissionValues_U
    {

        private bool obligationToProduceProofField;

        private System.Collections.Generic.List<enumReferenceUnitCertificate> referenceUnitField;

        private ValuesForEnergyDemandInCertificate heatedZonesField;

        private ValuesForEnergyDemandInCertificate heatedZones_RelationField;

        private ValuesForEnergyDemandInCertificate lowHeatedZonesField;

        private ValuesForEnergyDemandInCertificate lowHeatedZones_RelationField;

        public AverageHeatTransmissionValues_U()
        {
            this.lowHeatedZones_RelationField = new ValuesForEnergyDemandInCertificate();
            this.lowHeatedZonesField = new ValuesForEnergyDemandInCertificate();
            this.heatedZones_RelationField = new ValuesForEnergyDemandInCertificate();
            this.heatedZonesField = new ValuesForEnergyDemandInCertificate();
            this.referenceUnitField = new System.Collections.Generic.List<enumReferenceUnitCertificate>();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ObligationToProduceProof
        {
            get => this.obligationToProduceProofField;
            set => this.obligationToProduceProofField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute("ReferenceUnit", Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<enumReferenceUnitCertificate> ReferenceUnit
        {
            get => this.referenceUnitField;
            set => this.referenceUnitField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate HeatedZones
        {
            get => this.heatedZonesField;
            set => this.heatedZonesField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate HeatedZones_Relation
        {
            get => this.heatedZones_RelationField;
            set => this.heatedZones_RelationField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate LowHeatedZones
        {
            get => this.lowHeatedZonesField;
            set => this.lowHeatedZonesField = value;
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesForEnergyDemandInCertificate LowHeatedZones_Relation
        {
            get => this.lowHeatedZones_RelationField;
            set => this.lowHeatedZones_RelationField = value;
        }
    }

}
