using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Xml.Serialization;

namespace FenreRia {
    [Serializable()]
    [GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)] 
    [System.Runtime.InteropServices.ComVisible(true)]
    [XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class VentilationUnit : Designation {
        public VentilationUnit() {
            exhaustField = new MechanicalVentilationCharacteristics();
            supplyField = new MechanicalVentilationCharacteristics();
            functionCharacteristicsField = new FunctionCharacteristics();
            containingZoneField = new Designation();
            controlCharacteristicsField = new ControlCharacteristics();
        }

        private bool isCoolingField;

        private bool isHeatingField;

        private bool isSteamMoistenerField;

        private bool isWaterMoistenerField;

        private ControlCharacteristics controlCharacteristicsField;

        private Designation containingZoneField;

        private FunctionCharacteristics functionCharacteristicsField;

        private MechanicalVentilationCharacteristics supplyField;

        private MechanicalVentilationCharacteristics exhaustField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsCooling {
            get { return isCoolingField; }
            set { isCoolingField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeating {
            get { return isHeatingField; }
            set { isHeatingField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsSteamMoistener {
            get { return isSteamMoistenerField; }
            set { isSteamMoistenerField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsWaterMoistener {
            get { return isWaterMoistenerField; }
            set { isWaterMoistenerField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ControlCharacteristics ControlCharacteristics {
            get { return controlCharacteristicsField; }
            set { controlCharacteristicsField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public Designation ContainingZone {
            get { return containingZoneField; }
            set { containingZoneField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public FunctionCharacteristics FunctionCharacteristics {
            get { return functionCharacteristicsField; }
            set { functionCharacteristicsField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics Supply {
            get { return supplyField; }
            set { supplyField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public MechanicalVentilationCharacteristics Exhaust {
            get { return exhaustField; }
            set { exhaustField = value; }
        }
    }
    
    [Serializable()]
    [GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)] 
    [System.Runtime.InteropServices.ComVisible(true)]
    [XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class ControlCharacteristics {
        private bool constantField;

        private bool coolLoadDependantField;

        private bool demandDependantField;

        private bool demandDrivenField;

        private bool withoutToleranceField;

        private bool withToleranceField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool Constant {
            get { return constantField; }
            set { constantField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool CoolLoadDependant {
            get { return coolLoadDependantField; }
            set { coolLoadDependantField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool DemandDependant {
            get { return demandDependantField; }
            set { demandDependantField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool DemandDriven {
            get { return demandDrivenField; }
            set { demandDrivenField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithoutTolerance {
            get { return withoutToleranceField; }
            set { withoutToleranceField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool WithTolerance {
            get { return withToleranceField; }
            set { withToleranceField = value; }
        }
    }
    
    [Serializable()]
    [GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)] 
    [System.Runtime.InteropServices.ComVisible(true)]
    [XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class FunctionCharacteristics {
        public FunctionCharacteristics() {
            annualValueField = "k.A.";
            monthlyValueFromField = "k.A.";
            monthlyValueToField = "k.A.";
        }

        private string annualValueField;

        private string exhaustAirFilterClassField;

        private bool geoThermalHeatExchangerField;

        private bool hasHeatRecoveryField;

        private bool hasMoisterRecoveryField;

        private string heatRecoveryClassField;

        private float heatRecoveryCoefficientField;

        private float heatRecoveryEfficiencyField;

        private bool isAnnualValueField;

        private bool isHeatRecoveryField;

        private bool isMoisterRecoveryField;

        private bool isMonthlyValueField;

        private string monthlyValueFromField;

        private string monthlyValueToField;

        private string operatingModeField;

        private bool solarAirCollectorField;

        private string supplyAirFilterClassField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string AnnualValue {
            get { return annualValueField; }
            set { annualValueField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ExhaustAirFilterClass {
            get { return exhaustAirFilterClassField; }
            set { exhaustAirFilterClassField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool GeoThermalHeatExchanger {
            get { return geoThermalHeatExchangerField; }
            set { geoThermalHeatExchangerField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasHeatRecovery {
            get { return hasHeatRecoveryField; }
            set { hasHeatRecoveryField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool HasMoisterRecovery {
            get { return hasMoisterRecoveryField; }
            set { hasMoisterRecoveryField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string HeatRecoveryClass {
            get { return heatRecoveryClassField; }
            set { heatRecoveryClassField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatRecoveryCoefficient {
            get { return heatRecoveryCoefficientField; }
            set { heatRecoveryCoefficientField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatRecoveryEfficiency {
            get { return heatRecoveryEfficiencyField; }
            set { heatRecoveryEfficiencyField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsAnnualValue {
            get { return isAnnualValueField; }
            set { isAnnualValueField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsHeatRecovery {
            get { return isHeatRecoveryField; }
            set { isHeatRecoveryField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMoisterRecovery {
            get { return isMoisterRecoveryField; }
            set { isMoisterRecoveryField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool IsMonthlyValue {
            get { return isMonthlyValueField; }
            set { isMonthlyValueField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string MonthlyValueFrom {
            get { return monthlyValueFromField; }
            set { monthlyValueFromField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        [System.ComponentModel.DefaultValueAttribute("k.A.")]
        public string MonthlyValueTo {
            get { return monthlyValueToField; }
            set { monthlyValueToField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string OperatingMode {
            get { return operatingModeField; }
            set { operatingModeField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public bool SolarAirCollector {
            get { return solarAirCollectorField; }
            set { solarAirCollectorField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string SupplyAirFilterClass {
            get { return supplyAirFilterClassField; }
            set { supplyAirFilterClassField = value; }
        }
    }
    
    [Serializable()]
    [GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)] 
    [System.Runtime.InteropServices.ComVisible(true)]
    [XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class MechanicalVentilationCharacteristics {
        private float designVolumeFlowField;

        private float fanPowerField;

        private float fanPowerPerFlowField;

        private string filterClassField;

        private float totalEfficiencyField;

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DesignVolumeFlow {
            get { return designVolumeFlowField; }
            set { designVolumeFlowField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FanPower {
            get { return fanPowerField; }
            set { fanPowerField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float FanPowerPerFlow {
            get { return fanPowerPerFlowField; }
            set { fanPowerPerFlowField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string FilterClass {
            get { return filterClassField; }
            set { filterClassField = value; }
        }

        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalEfficiency {
            get { return totalEfficiencyField; }
            set { totalEfficiencyField = value; }
        }
    }
}
