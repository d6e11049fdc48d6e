namespace FenreRia
{
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute("EnergyResultsLCA", Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class EnergyResultsLCA
    {

        private EnergyResultsLCACommon resultsAssessedObjectField;

        private EnergyResultsLCACommon resultsNotionalBuildingField;

        private enumEnergyResultsProcessingContext resultProcessingContextField;

        public EnergyResultsLCA()
        {
            this.resultsNotionalBuildingField = new EnergyResultsLCACommon();
            this.resultsAssessedObjectField = new EnergyResultsLCACommon();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsLCACommon ResultsAssessedObject
        {
            get
            {
                return this.resultsAssessedObjectField;
            }
            set
            {
                this.resultsAssessedObjectField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsLCACommon ResultsNotionalBuilding
        {
            get
            {
                return this.resultsNotionalBuildingField;
            }
            set
            {
                this.resultsNotionalBuildingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumEnergyResultsProcessingContext ResultProcessingContext
        {
            get
            {
                return this.resultProcessingContextField;
            }
            set
            {
                this.resultProcessingContextField = value;
            }
        }
    }
}
