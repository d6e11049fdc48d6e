using System;
using System.Xml.Serialization;
using System.Xml.Schema;
using System.ComponentModel;
using Microsoft.Win32;
namespace AlsaDex {
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class CoolingSpecs : InputDataSpecifics {

        private bool areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField;

        private bool areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField;

        private bool areCoolingAuxiliaryEnergyFromDetailedPlanningField;

        private bool areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;

        private bool areCoolingContributionFactorsForMultiGeneratorSystemsStandardField;

        private bool areCoolingGeneratorEfficiencyParametersFromProductValuesField;

        private bool areCoolingGeneratorEfficiencyParametersStandardField;

        private bool hasColdGeneratorAbsorptionField;

        private bool hasColdGeneratorCompressionField;

        private bool hasColdGeneratorFreeCoolingField;

        private bool hasColdGeneratorGeothermalField;

        private bool hasColdGeneratorLocalOrDistrictCoolingField;

        private bool hasColdGeneratorOtherField;

        private bool hasCoolingDistributionCentralField;

        private bool hasCoolingDistributionDecentralField;

        private bool isColdGeneratorWithIndirectCoolingField;

        private bool isColdGeneratorWithSorptionField;

        private bool isCoolingGeneratorPowerProductValueField;

        private bool isCoolingGeneratorPowerStandardField;

        private bool isMaxCoolingPowerEstimatedField;

        private bool isMaxCoolingPowerFromDetailedPlanningField;

        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridCoolingField;

        public CoolingSpecs() {
            this.sourcePrimaryEnergyFactorsForGridCoolingField = new PrimaryEnergyFactorsForGrid();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach {
            get {
                return this.areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField;
            }
            set {
                this.areCoolingAuxiliaryEnergyCalculatedWithDetailedApproachField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach {
            get {
                return this.areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField;
            }
            set {
                this.areCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproachField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingAuxiliaryEnergyFromDetailedPlanning {
            get {
                return this.areCoolingAuxiliaryEnergyFromDetailedPlanningField;
            }
            set {
                this.areCoolingAuxiliaryEnergyFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning {
            get {
                return this.areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set {
                this.areCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingContributionFactorsForMultiGeneratorSystemsStandard {
            get {
                return this.areCoolingContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set {
                this.areCoolingContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingGeneratorEfficiencyParametersFromProductValues {
            get {
                return this.areCoolingGeneratorEfficiencyParametersFromProductValuesField;
            }
            set {
                this.areCoolingGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreCoolingGeneratorEfficiencyParametersStandard {
            get {
                return this.areCoolingGeneratorEfficiencyParametersStandardField;
            }
            set {
                this.areCoolingGeneratorEfficiencyParametersStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorAbsorption {
            get {
                return this.hasColdGeneratorAbsorptionField;
            }
            set {
                this.hasColdGeneratorAbsorptionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorCompression {
            get {
                return this.hasColdGeneratorCompressionField;
            }
            set {
                this.hasColdGeneratorCompressionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorFreeCooling {
            get {
                return this.hasColdGeneratorFreeCoolingField;
            }
            set {
                this.hasColdGeneratorFreeCoolingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorGeothermal {
            get {
                return this.hasColdGeneratorGeothermalField;
            }
            set {
                this.hasColdGeneratorGeothermalField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorLocalOrDistrictCooling {
            get {
                return this.hasColdGeneratorLocalOrDistrictCoolingField;
            }
            set {
                this.hasColdGeneratorLocalOrDistrictCoolingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasColdGeneratorOther {
            get {
                return this.hasColdGeneratorOtherField;
            }
            set {
                this.hasColdGeneratorOtherField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasCoolingDistributionCentral {
            get {
                return this.hasCoolingDistributionCentralField;
            }
            set {
                this.hasCoolingDistributionCentralField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasCoolingDistributionDecentral {
            get {
                return this.hasCoolingDistributionDecentralField;
            }
            set {
                this.hasCoolingDistributionDecentralField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsColdGeneratorWithIndirectCooling {
            get {
                return this.isColdGeneratorWithIndirectCoolingField;
            }
            set {
                this.isColdGeneratorWithIndirectCoolingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsColdGeneratorWithSorption {
            get {
                return this.isColdGeneratorWithSorptionField;
            }
            set {
                this.isColdGeneratorWithSorptionField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCoolingGeneratorPowerProductValue {
            get {
                return this.isCoolingGeneratorPowerProductValueField;
            }
            set {
                this.isCoolingGeneratorPowerProductValueField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCoolingGeneratorPowerStandard {
            get {
                return this.isCoolingGeneratorPowerStandardField;
            }
            set {
                this.isCoolingGeneratorPowerStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxCoolingPowerEstimated {
            get {
                return this.isMaxCoolingPowerEstimatedField;
            }
            set {
                this.isMaxCoolingPowerEstimatedField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxCoolingPowerFromDetailedPlanning {
            get {
                return this.isMaxCoolingPowerFromDetailedPlanningField;
            }
            set {
                this.isMaxCoolingPowerFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PrimaryEnergyFactorsForGrid SourcePrimaryEnergyFactorsForGridCooling {
            get {
                return this.sourcePrimaryEnergyFactorsForGridCoolingField;
            }
            set {
                this.sourcePrimaryEnergyFactorsForGridCoolingField = value;
            }
        }
    }
}
