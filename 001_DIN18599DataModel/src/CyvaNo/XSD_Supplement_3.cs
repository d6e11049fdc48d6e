namespace CyvaNo
{
    using System.Xml.Serialization;
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("TechnicalSystem", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(HVACSystem))]
    public class TechnicalSystem : InformationCategory
    {

        private System.Collections.Generic.List<Storage> listStorageField = new System.Collections.Generic.List<Storage>();

        private System.Collections.Generic.List<Generation> listGenerationField = new System.Collections.Generic.List<Generation>();

        private System.Collections.Generic.List<Distribution> listDistributionResField = new System.Collections.Generic.List<Distribution>();

        private System.Collections.Generic.List<Distribution> listDistributionNonResField = new System.Collections.Generic.List<Distribution>();

        private System.Collections.Generic.List<Distribution> listDistributionField = new System.Collections.Generic.List<Distribution>();

        private System.Collections.Generic.List<ControlAndEmission> listControlAndEmissionResField = new System.Collections.Generic.List<ControlAndEmission>();

        private System.Collections.Generic.List<ControlAndEmission> listControlAndEmissionNonResField = new System.Collections.Generic.List<ControlAndEmission>();

        private System.Collections.Generic.List<ControlAndEmission> listControlAndEmissionField = new System.Collections.Generic.List<ControlAndEmission>();

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<Storage> ListStorage
        {
            get
            {
                return this.listStorageField;
            }
            set
            {
                this.listStorageField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<Generation> ListGeneration
        {
            get
            {
                return this.listGenerationField;
            }
            set
            {
                this.listGenerationField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<Distribution> ListDistributionRes
        {
            get
            {
                return this.listDistributionResField;
            }
            set
            {
                this.listDistributionResField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<Distribution> ListDistributionNonRes
        {
            get
            {
                return this.listDistributionNonResField;
            }
            set
            {
                this.listDistributionNonResField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<Distribution> ListDistribution
        {
            get
            {
                return this.listDistributionField;
            }
            set
            {
                this.listDistributionField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ControlAndEmission> ListControlAndEmissionRes
        {
            get
            {
                return this.listControlAndEmissionResField;
            }
            set
            {
                this.listControlAndEmissionResField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ControlAndEmission> ListControlAndEmissionNonRes
        {
            get
            {
                return this.listControlAndEmissionNonResField;
            }
            set
            {
                this.listControlAndEmissionNonResField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable=false)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<ControlAndEmission> ListControlAndEmission
        {
            get
            {
                return this.listControlAndEmissionField;
            }
            set
            {
                this.listControlAndEmissionField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("TechnicalUnitSpecifcAutomationClassification", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TechnicalUnitSpecifcAutomationClassification
    {

        private string airConditioningField;

        private string coolingField;

        private string dHWField;

        private string domesticVentilationField;

        private string heatingField;

        private string lightingField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string AirConditioning
        {
            get
            {
                return this.airConditioningField;
            }
            set
            {
                this.airConditioningField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Cooling
        {
            get
            {
                return this.coolingField;
            }
            set
            {
                this.coolingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DHW
        {
            get
            {
                return this.dHWField;
            }
            set
            {
                this.dHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string DomesticVentilation
        {
            get
            {
                return this.domesticVentilationField;
            }
            set
            {
                this.domesticVentilationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Heating
        {
            get
            {
                return this.heatingField;
            }
            set
            {
                this.heatingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Lighting
        {
            get
            {
                return this.lightingField;
            }
            set
            {
                this.lightingField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("ThermalDemand", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalDemand : InformationCategory
    {

        private ThermalDemandCharacteristics characteristicsField;

        public ThermalDemand()
        {
            this.characteristicsField = new ThermalDemandCharacteristics();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandCharacteristics Characteristics
        {
            get
            {
                return this.characteristicsField;
            }
            set
            {
                this.characteristicsField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("ThermalDemandCharacteristics", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalDemandCharacteristics
    {

        private KeyBalanceSheetData heatingPeriodField;

        private KeyBalanceSheetData coolingPeriodField;

        private ThermalDemandQuantities coolingDemandPerYearField;

        private ThermalDemandQuantities heatingDemandPerYearField;

        public ThermalDemandCharacteristics()
        {
            this.heatingDemandPerYearField = new ThermalDemandQuantities();
            this.coolingDemandPerYearField = new ThermalDemandQuantities();
            this.coolingPeriodField = new KeyBalanceSheetData();
            this.heatingPeriodField = new KeyBalanceSheetData();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KeyBalanceSheetData HeatingPeriod
        {
            get
            {
                return this.heatingPeriodField;
            }
            set
            {
                this.heatingPeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KeyBalanceSheetData CoolingPeriod
        {
            get
            {
                return this.coolingPeriodField;
            }
            set
            {
                this.coolingPeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandQuantities CoolingDemandPerYear
        {
            get
            {
                return this.coolingDemandPerYearField;
            }
            set
            {
                this.coolingDemandPerYearField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandQuantities HeatingDemandPerYear
        {
            get
            {
                return this.heatingDemandPerYearField;
            }
            set
            {
                this.heatingDemandPerYearField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("ThermalDemandQuantities", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalDemandQuantities
    {

        private float amountField;

        private float amountPerNonUsagePeriodField;

        private float amountPerUsagePeriodField;

        private float externalUtilizationFactorField;

        private float internalSourcesField;

        private float otherSinksField;

        private float otherSourcesField;

        private float solarSourcesField;

        private float transmissionSinksField;

        private float ventilationSinksField;

        private InternalThermalSources allocationToInternalSourcesField;

        private ThermalLoad thermalLoadField;

        public ThermalDemandQuantities()
        {
            this.thermalLoadField = new ThermalLoad();
            this.allocationToInternalSourcesField = new InternalThermalSources();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Amount
        {
            get
            {
                return this.amountField;
            }
            set
            {
                this.amountField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AmountPerNonUsagePeriod
        {
            get
            {
                return this.amountPerNonUsagePeriodField;
            }
            set
            {
                this.amountPerNonUsagePeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AmountPerUsagePeriod
        {
            get
            {
                return this.amountPerUsagePeriodField;
            }
            set
            {
                this.amountPerUsagePeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ExternalUtilizationFactor
        {
            get
            {
                return this.externalUtilizationFactorField;
            }
            set
            {
                this.externalUtilizationFactorField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float InternalSources
        {
            get
            {
                return this.internalSourcesField;
            }
            set
            {
                this.internalSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OtherSinks
        {
            get
            {
                return this.otherSinksField;
            }
            set
            {
                this.otherSinksField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OtherSources
        {
            get
            {
                return this.otherSourcesField;
            }
            set
            {
                this.otherSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float SolarSources
        {
            get
            {
                return this.solarSourcesField;
            }
            set
            {
                this.solarSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TransmissionSinks
        {
            get
            {
                return this.transmissionSinksField;
            }
            set
            {
                this.transmissionSinksField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float VentilationSinks
        {
            get
            {
                return this.ventilationSinksField;
            }
            set
            {
                this.ventilationSinksField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InternalThermalSources AllocationToInternalSources
        {
            get
            {
                return this.allocationToInternalSourcesField;
            }
            set
            {
                this.allocationToInternalSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalLoad ThermalLoad
        {
            get
            {
                return this.thermalLoadField;
            }
            set
            {
                this.thermalLoadField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("ThermalEnvelope", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalEnvelope
    {

        private bool notExistingField;

        private bool outsideOfThermalEnvelopeField;

        private bool withinAndOutsideOfThermalEnvelopeField;

        private bool withinThermalEnvelopeField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NotExisting
        {
            get
            {
                return this.notExistingField;
            }
            set
            {
                this.notExistingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OutsideOfThermalEnvelope
        {
            get
            {
                return this.outsideOfThermalEnvelopeField;
            }
            set
            {
                this.outsideOfThermalEnvelopeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithinAndOutsideOfThermalEnvelope
        {
            get
            {
                return this.withinAndOutsideOfThermalEnvelopeField;
            }
            set
            {
                this.withinAndOutsideOfThermalEnvelopeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithinThermalEnvelope
        {
            get
            {
                return this.withinThermalEnvelopeField;
            }
            set
            {
                this.withinThermalEnvelopeField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("ThermalLoad", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ThermalLoad
    {

        private float absoluteLoadField;

        private float loadPerAreaField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AbsoluteLoad
        {
            get
            {
                return this.absoluteLoadField;
            }
            set
            {
                this.absoluteLoadField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LoadPerArea
        {
            get
            {
                return this.loadPerAreaField;
            }
            set
            {
                this.loadPerAreaField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("TypeOfBuildingUse", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypeOfBuildingUse
    {

        private bool mixedNonResidentialPartField;

        private bool mixedResidentialAndNonResidentialPartField;

        private bool mixedResidentialPartField;

        private bool nonResidentialField;

        private bool residentialField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedNonResidentialPart
        {
            get
            {
                return this.mixedNonResidentialPartField;
            }
            set
            {
                this.mixedNonResidentialPartField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedResidentialAndNonResidentialPart
        {
            get
            {
                return this.mixedResidentialAndNonResidentialPartField;
            }
            set
            {
                this.mixedResidentialAndNonResidentialPartField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MixedResidentialPart
        {
            get
            {
                return this.mixedResidentialPartField;
            }
            set
            {
                this.mixedResidentialPartField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NonResidential
        {
            get
            {
                return this.nonResidentialField;
            }
            set
            {
                this.nonResidentialField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Residential
        {
            get
            {
                return this.residentialField;
            }
            set
            {
                this.residentialField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("TypeOfProject", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypeOfProject
    {

        private bool energyAdviceField;

        private bool ePCField;

        private bool existingBuildingField;

        private bool extensionField;

        private string freeTextField;

        private bool newBuildingField;

        private bool otherField;

        private bool proofForFundingField;

        private bool upgradingField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool EnergyAdvice
        {
            get
            {
                return this.energyAdviceField;
            }
            set
            {
                this.energyAdviceField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool EPC
        {
            get
            {
                return this.ePCField;
            }
            set
            {
                this.ePCField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ExistingBuilding
        {
            get
            {
                return this.existingBuildingField;
            }
            set
            {
                this.existingBuildingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Extension
        {
            get
            {
                return this.extensionField;
            }
            set
            {
                this.extensionField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FreeText
        {
            get
            {
                return this.freeTextField;
            }
            set
            {
                this.freeTextField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool NewBuilding
        {
            get
            {
                return this.newBuildingField;
            }
            set
            {
                this.newBuildingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Other
        {
            get
            {
                return this.otherField;
            }
            set
            {
                this.otherField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool ProofForFunding
        {
            get
            {
                return this.proofForFundingField;
            }
            set
            {
                this.proofForFundingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Upgrading
        {
            get
            {
                return this.upgradingField;
            }
            set
            {
                this.upgradingField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("TypesOfCHP", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class TypesOfCHP
    {

        private bool fuelCellField;

        private bool microCHPField;

        private bool otherCHPField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool FuelCell
        {
            get
            {
                return this.fuelCellField;
            }
            set
            {
                this.fuelCellField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool MicroCHP
        {
            get
            {
                return this.microCHPField;
            }
            set
            {
                this.microCHPField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool OtherCHP
        {
            get
            {
                return this.otherCHPField;
            }
            set
            {
                this.otherCHPField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Xml.Serialization.XmlRootAttribute("Units", Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class Units
    {

        private System.Collections.Generic.List<VentilationUnit> ventilationUnitField = new System.Collections.Generic.List<VentilationUnit>();

        [System.Xml.Serialization.XmlElementAttribute("VentilationUnit", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Runtime.InteropServices.ComVisibleAttribute(false)]
        public System.Collections.Generic.List<VentilationUnit> VentilationUnit
        {
            get
            {
                return this.ventilationUnitField;
            }
            set
            {
                this.ventilationUnitField = value;
            }
        }
    }
}
