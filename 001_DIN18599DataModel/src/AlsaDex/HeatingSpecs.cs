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
    public class HeatingSpecs : InputDataSpecifics {

        private bool areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;

        private bool areHeatingContributionFactorsForMultiGeneratorSystemsStandardField;

        private bool areHeatingDistributionPipeLengthFromDetailedPlanningField;

        private bool areHeatingDistributionPipeLengthStandardField;

        private bool areHeatingGeneratorEfficiencyParametersFromProductValuesField;

        private bool areHeatingGeneratorEfficiencyParametersStandardField;

        private bool hasHeatGenerationBoilerGasOrOilField;

        private bool hasHeatGenerationBoilerWoodField;

        private bool hasHeatGenerationCHPField;

        private bool hasHeatGenerationElectricalField;

        private bool hasHeatGenerationHallHeatersField;

        private bool hasHeatGenerationHeatPumpField;

        private bool hasHeatGenerationLocalOrDistrictHeatingField;

        private bool hasHeatGenerationOtherField;

        private bool hasHeatGenerationSolarThermalField;

        private bool hasHeatingDistributionCentralField;

        private bool hasHeatingDistributionDecentralField;

        private bool isHeatingGeneratorPowerProductValueField;

        private bool isHeatingGeneratorPowerStandardField;

        private bool isMaxHeatingPowerEstimatedField;

        private bool isMaxHeatingPowerFromDetailedPlanningField;

        private PrimaryEnergyFactorsForGrid sourcePrimaryEnergyFactorsForGridHeatingField;

        public HeatingSpecs() {
            this.sourcePrimaryEnergyFactorsForGridHeatingField = new PrimaryEnergyFactorsForGrid();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning {
            get {
                return this.areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set {
                this.areHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingContributionFactorsForMultiGeneratorSystemsStandard {
            get {
                return this.areHeatingContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set {
                this.areHeatingContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingDistributionPipeLengthFromDetailedPlanning {
            get {
                return this.areHeatingDistributionPipeLengthFromDetailedPlanningField;
            }
            set {
                this.areHeatingDistributionPipeLengthFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingDistributionPipeLengthStandard {
            get {
                return this.areHeatingDistributionPipeLengthStandardField;
            }
            set {
                this.areHeatingDistributionPipeLengthStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingGeneratorEfficiencyParametersFromProductValues {
            get {
                return this.areHeatingGeneratorEfficiencyParametersFromProductValuesField;
            }
            set {
                this.areHeatingGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool AreHeatingGeneratorEfficiencyParametersStandard {
            get {
                return this.areHeatingGeneratorEfficiencyParametersStandardField;
            }
            set {
                this.areHeatingGeneratorEfficiencyParametersStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationBoilerGasOrOil {
            get {
                return this.hasHeatGenerationBoilerGasOrOilField;
            }
            set {
                this.hasHeatGenerationBoilerGasOrOilField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationBoilerWood {
            get {
                return this.hasHeatGenerationBoilerWoodField;
            }
            set {
                this.hasHeatGenerationBoilerWoodField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationCHP {
            get {
                return this.hasHeatGenerationCHPField;
            }
            set {
                this.hasHeatGenerationCHPField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationElectrical {
            get {
                return this.hasHeatGenerationElectricalField;
            }
            set {
                this.hasHeatGenerationElectricalField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationHallHeaters {
            get {
                return this.hasHeatGenerationHallHeatersField;
            }
            set {
                this.hasHeatGenerationHallHeatersField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationHeatPump {
            get {
                return this.hasHeatGenerationHeatPumpField;
            }
            set {
                this.hasHeatGenerationHeatPumpField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationLocalOrDistrictHeating {
            get {
                return this.hasHeatGenerationLocalOrDistrictHeatingField;
            }
            set {
                this.hasHeatGenerationLocalOrDistrictHeatingField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationOther {
            get {
                return this.hasHeatGenerationOtherField;
            }
            set {
                this.hasHeatGenerationOtherField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatGenerationSolarThermal {
            get {
                return this.hasHeatGenerationSolarThermalField;
            }
            set {
                this.hasHeatGenerationSolarThermalField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatingDistributionCentral {
            get {
                return this.hasHeatingDistributionCentralField;
            }
            set {
                this.hasHeatingDistributionCentralField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatingDistributionDecentral {
            get {
                return this.hasHeatingDistributionDecentralField;
            }
            set {
                this.hasHeatingDistributionDecentralField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingGeneratorPowerProductValue {
            get {
                return this.isHeatingGeneratorPowerProductValueField;
            }
            set {
                this.isHeatingGeneratorPowerProductValueField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatingGeneratorPowerStandard {
            get {
                return this.isHeatingGeneratorPowerStandardField;
            }
            set {
                this.isHeatingGeneratorPowerStandardField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxHeatingPowerEstimated {
            get {
                return this.isMaxHeatingPowerEstimatedField;
            }
            set {
                this.isMaxHeatingPowerEstimatedField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMaxHeatingPowerFromDetailedPlanning {
            get {
                return this.isMaxHeatingPowerFromDetailedPlanningField;
            }
            set {
                this.isMaxHeatingPowerFromDetailedPlanningField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public PrimaryEnergyFactorsForGrid SourcePrimaryEnergyFactorsForGridHeating {
            get {
                return this.sourcePrimaryEnergyFactorsForGridHeatingField;
            }
            set {
                this.sourcePrimaryEnergyFactorsForGridHeatingField = value;
            }
        }
    }
}
