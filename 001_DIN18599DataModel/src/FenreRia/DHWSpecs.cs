namespace FenreRia
{
    using System;
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    [GeneratedCode("Xsd2Code", "3.4.1")]
    [DesignerCategory("code")]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [Serializable]
    [XmlType(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRoot(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    public class DHWSpecs
    {
        private bool areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;

        private bool areDHWContributionFactorsForMultiGeneratorSystemsStandardField;

        private bool areDHWDistributionPipeLengthFromDetailedPlanningField;

        private bool areDHWDistributionPipeLengthStandardField;

        private bool areDHWGeneratorEfficiencyParametersFromProductValuesField;

        private bool areDHWGeneratorEfficiencyParametersStandardField;

        private bool hasDHWDistributionCentralField;

        private bool hasDHWDistributionCirculationField;

        private bool hasDHWDistributionDecentralField;

        private bool hasDHWGenerationBoilerGasOrOilField;

        private bool hasDHWGenerationBoilerWoodField;

        private bool hasDHWGenerationCHPField;

        private bool hasDHWGenerationElectricalField;

        private bool hasDHWGenerationHeatPumpField;

        private bool hasDHWGenerationLocalOrDistrictDHWField;

        private bool hasDHWGenerationOtherField;

        private bool hasDHWGenerationSolarThermalField;

        private bool isDHWCirculationOperatingTimeFromDetailedPlanningField;

        private bool isDHWCirculationOperatingTimeFromStandardField;

        private bool isDHWGeneratorPowerProductValueField;

        private bool isDHWGeneratorPowerStandardField;

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning
        {
            get
            {
                return areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField;
            }
            set
            {
                areDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanningField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWContributionFactorsForMultiGeneratorSystemsStandard
        {
            get
            {
                return areDHWContributionFactorsForMultiGeneratorSystemsStandardField;
            }
            set
            {
                areDHWContributionFactorsForMultiGeneratorSystemsStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWDistributionPipeLengthFromDetailedPlanning
        {
            get
            {
                return areDHWDistributionPipeLengthFromDetailedPlanningField;
            }
            set
            {
                areDHWDistributionPipeLengthFromDetailedPlanningField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWDistributionPipeLengthStandard
        {
            get
            {
                return areDHWDistributionPipeLengthStandardField;
            }
            set
            {
                areDHWDistributionPipeLengthStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWGeneratorEfficiencyParametersFromProductValues
        {
            get
            {
                return areDHWGeneratorEfficiencyParametersFromProductValuesField;
            }
            set
            {
                areDHWGeneratorEfficiencyParametersFromProductValuesField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool AreDHWGeneratorEfficiencyParametersStandard
        {
            get
            {
                return areDHWGeneratorEfficiencyParametersStandardField;
            }
            set
            {
                areDHWGeneratorEfficiencyParametersStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionCentral
        {
            get
            {
                return hasDHWDistributionCentralField;
            }
            set
            {
                hasDHWDistributionCentralField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionCirculation
        {
            get
            {
                return hasDHWDistributionCirculationField;
            }
            set
            {
                hasDHWDistributionCirculationField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWDistributionDecentral
        {
            get
            {
                return hasDHWDistributionDecentralField;
            }
            set
            {
                hasDHWDistributionDecentralField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationBoilerGasOrOil
        {
            get
            {
                return hasDHWGenerationBoilerGasOrOilField;
            }
            set
            {
                hasDHWGenerationBoilerGasOrOilField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationBoilerWood
        {
            get
            {
                return hasDHWGenerationBoilerWoodField;
            }
            set
            {
                hasDHWGenerationBoilerWoodField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationCHP
        {
            get
            {
                return hasDHWGenerationCHPField;
            }
            set
            {
                hasDHWGenerationCHPField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationElectrical
        {
            get
            {
                return hasDHWGenerationElectricalField;
            }
            set
            {
                hasDHWGenerationElectricalField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationHeatPump
        {
            get
            {
                return hasDHWGenerationHeatPumpField;
            }
            set
            {
                hasDHWGenerationHeatPumpField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationLocalOrDistrictDHW
        {
            get
            {
                return hasDHWGenerationLocalOrDistrictDHWField;
            }
            set
            {
                hasDHWGenerationLocalOrDistrictDHWField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationOther
        {
            get
            {
                return hasDHWGenerationOtherField;
            }
            set
            {
                hasDHWGenerationOtherField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool HasDHWGenerationSolarThermal
        {
            get
            {
                return hasDHWGenerationSolarThermalField;
            }
            set
            {
                hasDHWGenerationSolarThermalField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWCirculationOperatingTimeFromDetailedPlanning
        {
            get
            {
                return isDHWCirculationOperatingTimeFromDetailedPlanningField;
            }
            set
            {
                isDHWCirculationOperatingTimeFromDetailedPlanningField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWCirculationOperatingTimeFromStandard
        {
            get
            {
                return isDHWCirculationOperatingTimeFromStandardField;
            }
            set
            {
                isDHWCirculationOperatingTimeFromStandardField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWGeneratorPowerProductValue
        {
            get
            {
                return isDHWGeneratorPowerProductValueField;
            }
            set
            {
                isDHWGeneratorPowerProductValueField = value;
            }
        }

        [XmlElement(Form = XmlSchemaForm.Unqualified)]
        public bool IsDHWGeneratorPowerStandard
        {
            get
            {
                return isDHWGeneratorPowerStandardField;
            }
            set
            {
                isDHWGeneratorPowerStandardField = value;
            }
        }
    }
}
