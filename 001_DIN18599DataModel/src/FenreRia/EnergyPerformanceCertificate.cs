namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class EnergyPerformanceCertificate {
        
        private System.DateTime dateOfIssueField;
        
        private string legalBasisField;
        
        private string legalBasisYearOfIssueField;
        
        private float referenceFactorPrimaryEnergyField;
        
        private string registrationNumberField;
        
        private System.Collections.Generic.List<EnergyResultEPCZone> comparisonOfEnergyResultsByZoneField;
        
        private EnergyResultsEPCAssessedObject energyResultsAssessedObjectField;
        
        private EnergyResultsEPCNotionalBuilding energyResultsNotionalBuildingField;
        
        private HeatTransferCoefficients heatTransferCoefficientsMaximumField;
        
        private HeatTransferCoefficients heatTransferCoefficientsMaximumFactorField;
        
        private MeanTransmissionHeatGain meanTransmissionHeatGainField;
        
        private ReasonForIssuing reasonForIssuingField;
        
        private RequiredBuildingFabric requiredBuildingFabricField;
        
        private ValuesOfCertificate requiredPrimaryEnergyField;
        
        private ValuesOfCertificate requiredEmissionField;
        
        private ValuesOfCertificate requiredDeliveredEnergyField;

        public EnergyPerformanceCertificate() {
            this.requiredDeliveredEnergyField = new ValuesOfCertificate();
            this.requiredEmissionField = new ValuesOfCertificate();
            this.requiredPrimaryEnergyField = new ValuesOfCertificate();
            this.requiredBuildingFabricField = new RequiredBuildingFabric();
            this.reasonForIssuingField = new ReasonForIssuing();
            this.meanTransmissionHeatGainField = new MeanTransmissionHeatGain();
            this.heatTransferCoefficientsMaximumFactorField = new HeatTransferCoefficients();
            this.heatTransferCoefficientsMaximumField = new HeatTransferCoefficients();
            this.energyResultsNotionalBuildingField = new EnergyResultsEPCNotionalBuilding();
            this.energyResultsAssessedObjectField = new EnergyResultsEPCAssessedObject();
            this.comparisonOfEnergyResultsByZoneField = new System.Collections.Generic.List<EnergyResultEPCZone>();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public System.DateTime DateOfIssue {
            get {
                return this.dateOfIssueField;
            }
            set {
                this.dateOfIssueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LegalBasis {
            get {
                return this.legalBasisField;
            }
            set {
                this.legalBasisField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string LegalBasisYearOfIssue {
            get {
                return this.legalBasisYearOfIssueField;
            }
            set {
                this.legalBasisYearOfIssueField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ReferenceFactorPrimaryEnergy {
            get {
                return this.referenceFactorPrimaryEnergyField;
            }
            set {
                this.referenceFactorPrimaryEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string RegistrationNumber {
            get {
                return this.registrationNumberField;
            }
            set {
                this.registrationNumberField = value;
            }
        }
        
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false, Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public System.Collections.Generic.List<EnergyResultEPCZone> ComparisonOfEnergyResultsByZone {
            get {
                return this.comparisonOfEnergyResultsByZoneField;
            }
            set {
                this.comparisonOfEnergyResultsByZoneField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsEPCAssessedObject EnergyResultsAssessedObject {
            get {
                return this.energyResultsAssessedObjectField;
            }
            set {
                this.energyResultsAssessedObjectField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EnergyResultsEPCNotionalBuilding EnergyResultsNotionalBuilding {
            get {
                return this.energyResultsNotionalBuildingField;
            }
            set {
                this.energyResultsNotionalBuildingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatTransferCoefficients HeatTransferCoefficientsMaximum {
            get {
                return this.heatTransferCoefficientsMaximumField;
            }
            set {
                this.heatTransferCoefficientsMaximumField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HeatTransferCoefficients HeatTransferCoefficientsMaximumFactor {
            get {
                return this.heatTransferCoefficientsMaximumFactorField;
            }
            set {
                this.heatTransferCoefficientsMaximumFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MeanTransmissionHeatGain MeanTransmissionHeatGain {
            get {
                return this.meanTransmissionHeatGainField;
            }
            set {
                this.meanTransmissionHeatGainField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ReasonForIssuing ReasonForIssuing {
            get {
                return this.reasonForIssuingField;
            }
            set {
                this.reasonForIssuingField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RequiredBuildingFabric RequiredBuildingFabric {
            get {
                return this.requiredBuildingFabricField;
            }
            set {
                this.requiredBuildingFabricField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate RequiredPrimaryEnergy {
            get {
                return this.requiredPrimaryEnergyField;
            }
            set {
                this.requiredPrimaryEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate RequiredEmission {
            get {
                return this.requiredEmissionField;
            }
            set {
                this.requiredEmissionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ValuesOfCertificate RequiredDeliveredEnergy {
            get {
                return this.requiredDeliveredEnergyField;
            }
            set {
                this.requiredDeliveredEnergyField = value;
            }
        }
    }
}
