namespace FenreRia {
    using System.Xml.Serialization;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlInclude(typeof(UsageWeightedAverageValues))]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class UserProfile : BaseBoundaryCondition {

        private float airChangeRate_WindowsField;

        private float annualPeriodOfUsageField;

        private float dailyHoursOfUsageField;

        private float heatInputFromPersonsAndTechnicalDevicesField;

        private float minimumOutsideAirExchangeField;

        private float minimumOutsideAirVolumeFlowField;

        private float minimumOutsideAirVolumeFlowRelatedToAreaField;

        private float roomSetTemperatureCoolingField;

        private float roomSetTemperatureHeatingField;

        private UserProfileSpecification userProfileSpecificationField;
        
        public UserProfile() {
            this.userProfileSpecificationField = new UserProfileSpecification();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AirChangeRate_Windows {
            get {
                return this.airChangeRate_WindowsField;
            }
            set {
                this.airChangeRate_WindowsField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AnnualPeriodOfUsage {
            get {
                return this.annualPeriodOfUsageField;
            }
            set {
                this.annualPeriodOfUsageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DailyHoursOfUsage {
            get {
                return this.dailyHoursOfUsageField;
            }
            set {
                this.dailyHoursOfUsageField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatInputFromPersonsAndTechnicalDevices {
            get {
                return this.heatInputFromPersonsAndTechnicalDevicesField;
            }
            set {
                this.heatInputFromPersonsAndTechnicalDevicesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirExchange {
            get {
                return this.minimumOutsideAirExchangeField;
            }
            set {
                this.minimumOutsideAirExchangeField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirVolumeFlow {
            get {
                return this.minimumOutsideAirVolumeFlowField;
            }
            set {
                this.minimumOutsideAirVolumeFlowField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MinimumOutsideAirVolumeFlowRelatedToArea {
            get {
                return this.minimumOutsideAirVolumeFlowRelatedToAreaField;
            }
            set {
                this.minimumOutsideAirVolumeFlowRelatedToAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RoomSetTemperatureCooling {
            get {
                return this.roomSetTemperatureCoolingField;
            }
            set {
                this.roomSetTemperatureCoolingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float RoomSetTemperatureHeating {
            get {
                return this.roomSetTemperatureHeatingField;
            }
            set {
                this.roomSetTemperatureHeatingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public UserProfileSpecification UserProfileSpecification {
            get {
                return this.userProfileSpecificationField;
            }
            set {
                this.userProfileSpecificationField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class UsageWeightedAverageValues : UserProfile {

        private float areaField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class LightingGeometry {

        private float areaField;

        private float daylightSuppliedAreaField;

        private float daylightSuppliedAreaShareField;

        private float shareOfZoneField;

        private string windowArrangementField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DaylightSuppliedArea {
            get {
                return this.daylightSuppliedAreaField;
            }
            set {
                this.daylightSuppliedAreaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DaylightSuppliedAreaShare {
            get {
                return this.daylightSuppliedAreaShareField;
            }
            set {
                this.daylightSuppliedAreaShareField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ShareOfZone {
            get {
                return this.shareOfZoneField;
            }
            set {
                this.shareOfZoneField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string WindowArrangement {
            get {
                return this.windowArrangementField;
            }
            set {
                this.windowArrangementField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class RawElements {

        private System.Collections.Generic.List<OpaqueElement> opaqueElementsField;

        private System.Collections.Generic.List<TransparentElement> transparentElementsField;

        public RawElements() {
            this.transparentElementsField = new System.Collections.Generic.List<TransparentElement>();
            this.opaqueElementsField = new System.Collections.Generic.List<OpaqueElement>();
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Element", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<OpaqueElement> OpaqueElements {
            get {
                return this.opaqueElementsField;
            }
            set {
                this.opaqueElementsField = value;
            }
        }

        [System.Xml.Serialization.XmlArrayAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Element", Form = System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable = false)]
        [System.Runtime.InteropServices.ComVisible(false)]
        public System.Collections.Generic.List<TransparentElement> TransparentElements {
            get {
                return this.transparentElementsField;
            }
            set {
                this.transparentElementsField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class OpaqueElement : ElementBase {

        private float areaToGroundField;

        private float slabMeasurementField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AreaToGround {
            get {
                return this.areaToGroundField;
            }
            set {
                this.areaToGroundField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float SlabMeasurement {
            get {
                return this.slabMeasurementField;
            }
            set {
                this.slabMeasurementField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlInclude(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlInclude(typeof(OpaqueElement))]
    public class ElementBase : Designation {

        private float areaField;

        private float exposedPerimeterField;

        private string inclinationField;

        private string orientiationField;

        private float temperatureCorrectionFactorField;

        private float uValueField;

        private string typeOfElementField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Area {
            get {
                return this.areaField;
            }
            set {
                this.areaField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ExposedPerimeter {
            get {
                return this.exposedPerimeterField;
            }
            set {
                this.exposedPerimeterField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Inclination {
            get {
                return this.inclinationField;
            }
            set {
                this.inclinationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Orientiation {
            get {
                return this.orientiationField;
            }
            set {
                this.orientiationField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TemperatureCorrectionFactor {
            get {
                return this.temperatureCorrectionFactorField;
            }
            set {
                this.temperatureCorrectionFactorField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float UValue {
            get {
                return this.uValueField;
            }
            set {
                this.uValueField = value;
            }
        }

        [System.Xml.Serialization.XmlAttributeAttribute()]
        public string typeOfElement {
            get {
                return this.typeOfElementField;
            }
            set {
                this.typeOfElementField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class TransparentElement : ElementBase {

        private float taud65Field;

        private float totalSolarTransmissionField;

        private float totalSolarTransmissionSummerField;

        private float totalSolarTransmissionWinterField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float taud65 {
            get {
                return this.taud65Field;
            }
            set {
                this.taud65Field = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmission {
            get {
                return this.totalSolarTransmissionField;
            }
            set {
                this.totalSolarTransmissionField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmissionSummer {
            get {
                return this.totalSolarTransmissionSummerField;
            }
            set {
                this.totalSolarTransmissionSummerField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalSolarTransmissionWinter {
            get {
                return this.totalSolarTransmissionWinterField;
            }
            set {
                this.totalSolarTransmissionWinterField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlInclude(typeof(ThermalDemand))]
    public class ThermalDemandCharacteristics {

        private KeyBalanceSheetData heatingPeriodField;

        private KeyBalanceSheetData coolingPeriodField;

        private ThermalDemandQuantities coolingDemandPerYearField;

        private ThermalDemandQuantities heatingDemandPerYearField;

        public ThermalDemandCharacteristics() {
            this.heatingDemandPerYearField = new ThermalDemandQuantities();
            this.coolingDemandPerYearField = new ThermalDemandQuantities();
            this.coolingPeriodField = new KeyBalanceSheetData();
            this.heatingPeriodField = new KeyBalanceSheetData();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KeyBalanceSheetData HeatingPeriod {
            get {
                return this.heatingPeriodField;
            }
            set {
                this.heatingPeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public KeyBalanceSheetData CoolingPeriod {
            get {
                return this.coolingPeriodField;
            }
            set {
                this.coolingPeriodField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandQuantities CoolingDemandPerYear {
            get {
                return this.coolingDemandPerYearField;
            }
            set {
                this.coolingDemandPerYearField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalDemandQuantities HeatingDemandPerYear {
            get {
                return this.heatingDemandPerYearField;
            }
            set {
                this.heatingDemandPerYearField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class KeyBalanceSheetData {

        private int lenghtOfPeriodField;

        private float meanInternalTemperatureField;

        private float meanTotalAirChangeInPeriodField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int LenghtOfPeriod {
            get {
                return this.lenghtOfPeriodField;
            }
            set {
                this.lenghtOfPeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanInternalTemperature {
            get {
                return this.meanInternalTemperatureField;
            }
            set {
                this.meanInternalTemperatureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float MeanTotalAirChangeInPeriod {
            get {
                return this.meanTotalAirChangeInPeriodField;
            }
            set {
                this.meanTotalAirChangeInPeriodField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class ThermalDemandQuantities {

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

        public ThermalDemandQuantities() {
            this.thermalLoadField = new ThermalLoad();
            this.allocationToInternalSourcesField = new InternalThermalSources();
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Amount {
            get {
                return this.amountField;
            }
            set {
                this.amountField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AmountPerNonUsagePeriod {
            get {
                return this.amountPerNonUsagePeriodField;
            }
            set {
                this.amountPerNonUsagePeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AmountPerUsagePeriod {
            get {
                return this.amountPerUsagePeriodField;
            }
            set {
                this.amountPerUsagePeriodField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ExternalUtilizationFactor {
            get {
                return this.externalUtilizationFactorField;
            }
            set {
                this.externalUtilizationFactorField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float InternalSources {
            get {
                return this.internalSourcesField;
            }
            set {
                this.internalSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OtherSinks {
            get {
                return this.otherSinksField;
            }
            set {
                this.otherSinksField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float OtherSources {
            get {
                return this.otherSourcesField;
            }
            set {
                this.otherSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float SolarSources {
            get {
                return this.solarSourcesField;
            }
            set {
                this.solarSourcesField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TransmissionSinks {
            get {
                return this.transmissionSinksField;
            }
            set {
                this.transmissionSinksField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float VentilationSinks {
            get {
                return this.ventilationSinksField;
            }
            set {
                this.ventilationSinksField = value;
            }
        }


        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public InternalThermalSources AllocationToInternalSources {
            get {
                return this.allocationToInternalSourcesField;
            }
            set {
                this.allocationToInternalSourcesField = value;
            }
        }


        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ThermalLoad ThermalLoad {
            get {
                return this.thermalLoadField;
            }
            set {
                this.thermalLoadField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class InternalThermalSources {

        private float dHWField;

        private float heatingField;

        private float lightingField;

        private float othersField;

        private float personsAndDevicesField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DHW {
            get {
                return this.dHWField;
            }
            set {
                this.dHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Heating {
            get {
                return this.heatingField;
            }
            set {
                this.heatingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Lighting {
            get {
                return this.lightingField;
            }
            set {
                this.lightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float Others {
            get {
                return this.othersField;
            }
            set {
                this.othersField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PersonsAndDevices {
            get {
                return this.personsAndDevicesField;
            }
            set {
                this.personsAndDevicesField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class ThermalLoad {

        private float absoluteLoadField;

        private float loadPerAreaField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float AbsoluteLoad {
            get {
                return this.absoluteLoadField;
            }
            set {
                this.absoluteLoadField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float LoadPerArea {
            get {
                return this.loadPerAreaField;
            }
            set {
                this.loadPerAreaField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class ThermalDemand : ThermalDemandCharacteristics {

        private string remarksField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string Remarks {
            get {
                return this.remarksField;
            }
            set {
                this.remarksField = value;
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3", IsNullable = true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace = "http://www.18599siegel.de/schema/Beiblatt3")]
    public class ZoneCharateristics {

        private bool hasDHWField;

        private bool hasLightingField;

        private bool hasVentilationField;

        private bool isCooledField;

        private bool isDefaultTemperatureField;

        private bool isHeatedField;

        private bool isLowTemperatureField;

        private bool notConditionedField;

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasDHW {
            get {
                return this.hasDHWField;
            }
            set {
                this.hasDHWField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasLighting {
            get {
                return this.hasLightingField;
            }
            set {
                this.hasLightingField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool hasVentilation {
            get {
                return this.hasVentilationField;
            }
            set {
                this.hasVentilationField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCooled {
            get {
                return this.isCooledField;
            }
            set {
                this.isCooledField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsDefaultTemperature {
            get {
                return this.isDefaultTemperatureField;
            }
            set {
                this.isDefaultTemperatureField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeated {
            get {
                return this.isHeatedField;
            }
            set {
                this.isHeatedField = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsLowTemperature {
            get {
                return this.isLowTemperatureField;
            }
            set {
                this.isLowTemperatureField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool notConditioned {
            get {
                return this.notConditionedField;
            }
            set {
                this.notConditionedField = value;
            }
        }
    }
}
