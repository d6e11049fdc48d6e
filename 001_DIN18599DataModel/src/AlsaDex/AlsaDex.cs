namespace AlsaDex {
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class BuildingGeometry : CharacteristicGeometry {
        
        private int numberOfFullFloorsField;
        
        private int numberOfZonesNotThermallyConditionedField;
        
        private int numberOfZonesThermallyConditionedField;
        
        private CharacteristicGeometry lowRoomHeightZonesGeometryField;
        
        private ConditionedAreaQuantities thermalConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreasField;
        
        private ConditionedAreaQuantities notConditionedAreaSharesField;
        
        private ConditionedAreaQuantities totalAreasField;
        
        private ConditionedAreaQuantities totalAreaSharesField;
        
        private ConditionedAreaQuantities thermalConditionedAreaSharesField;
        
        private ResidentialQuantity residentialField;
        
        public BuildingGeometry() {
            this.residentialField = new ResidentialQuantity();
            this.thermalConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreaSharesField = new ConditionedAreaQuantities();
            this.totalAreasField = new ConditionedAreaQuantities();
            this.notConditionedAreaSharesField = new ConditionedAreaQuantities();
            this.notConditionedAreasField = new ConditionedAreaQuantities();
            this.thermalConditionedAreasField = new ConditionedAreaQuantities();
            this.lowRoomHeightZonesGeometryField = new CharacteristicGeometry();
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfFullFloors {
            get {
                return this.numberOfFullFloorsField;
            }
            set {
                this.numberOfFullFloorsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesNotThermallyConditioned {
            get {
                return this.numberOfZonesNotThermallyConditionedField;
            }
            set {
                this.numberOfZonesNotThermallyConditionedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfZonesThermallyConditioned {
            get {
                return this.numberOfZonesThermallyConditionedField;
            }
            set {
                this.numberOfZonesThermallyConditionedField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CharacteristicGeometry LowRoomHeightZonesGeometry {
            get {
                return this.lowRoomHeightZonesGeometryField;
            }
            set {
                this.lowRoomHeightZonesGeometryField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreas {
            get {
                return this.thermalConditionedAreasField;
            }
            set {
                this.thermalConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreas {
            get {
                return this.notConditionedAreasField;
            }
            set {
                this.notConditionedAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities NotConditionedAreaShares {
            get {
                return this.notConditionedAreaSharesField;
            }
            set {
                this.notConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreas {
            get {
                return this.totalAreasField;
            }
            set {
                this.totalAreasField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities TotalAreaShares {
            get {
                return this.totalAreaSharesField;
            }
            set {
                this.totalAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ConditionedAreaQuantities ThermalConditionedAreaShares {
            get {
                return this.thermalConditionedAreaSharesField;
            }
            set {
                this.thermalConditionedAreaSharesField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ResidentialQuantity Residential {
            get {
                return this.residentialField;
            }
            set {
                this.residentialField = value;
            }
        }
        
        public float CurrentReferenceArea {
            get {
                BuildingGeometry thisType = this;
                ReferenceArea[] areaList = new ReferenceArea[] {
                        thisType.ThermalConditionedAreas,
                        thisType.NotConditionedAreas,
                        thisType.TotalAreas,
                        thisType.Residential.NetFloorAreaFromLivingArea,
                        thisType.Residential.NetFloorAreaFromOtherQuantity};
                foreach(ReferenceArea item in areaList) {
                    if((item.IsReferenceArea)) {
                        return item.Area;
                    }
                }
                return 0;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SuppliedDHWDemand))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultEPCZone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Designation))]
    public class Code : BaseObject {
        
        private int indexField;
        
        private enumCodePrefix prefixField;
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public string strCode {
            get {
                return this.Prefix.ToString() + this.Index;
            }
            set {
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int Index {
            get {
                return this.indexField;
            }
            set {
                this.indexField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public enumCodePrefix Prefix {
            get {
                return this.prefixField;
            }
            set {
                this.prefixField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Zone))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationUnit))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SystemPart))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Storage))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Generation))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Distribution))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ControlAndEmission))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SuppliedDHWDemand))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LightingArea))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ElementBase))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TransparentElement))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(OpaqueElement))]
    public class Designation : Code {
        
        public Designation Link() {
            return new Designation() {
                    Index = this.Index,
                    Name = this.Name,
                    Prefix = this.Prefix};
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultConversionAndEnergyCarriers))]
    public class EnergyResultsConversion : SimpleCoreObject {
        
        private float hsHiField;
        
        private float co2FactorField;
        
        private float primaryEnergyFactorField;
        
        private float deliveredEnergyField;
        
        private float primaryEnergyOrCO2Field;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HsHi {
            get {
                return this.hsHiField;
            }
            set {
                this.hsHiField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Factor {
            get {
                return this.co2FactorField;
            }
            set {
                this.co2FactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor {
            get {
                return this.primaryEnergyFactorField;
            }
            set {
                this.primaryEnergyFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float DeliveredEnergy {
            get {
                return this.deliveredEnergyField;
            }
            set {
                this.deliveredEnergyField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyOrCO2 {
            get {
                return this.primaryEnergyOrCO2Field;
            }
            set {
                this.primaryEnergyOrCO2Field = value;
            }
        }
        
        public void AddAndMultiply(EnergyResultsConversion pAbsoluteValues, float pFactor) {
            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            this.DeliveredEnergy = (pAbsoluteValues.DeliveredEnergy * pFactor);
            this.PrimaryEnergyOrCO2 = (pAbsoluteValues.PrimaryEnergyOrCO2 * pFactor);
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(EnergyResultWithShareAndEnergyCarriers))]
    public class EnergyResultsWithShares : EnergyResultsByService {
        
        private float hsHiField;
        
        private float co2FactorField;
        
        private float primaryEnergyFactorField;
        
        private float heatingOnlyACField;
        
        private float coolingOnlyACField;

        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HsHi {
            get {
                return this.hsHiField;
            }
            set {
                this.hsHiField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CO2Factor {
            get {
                return this.co2FactorField;
            }
            set {
                this.co2FactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float PrimaryEnergyFactor {
            get {
                return this.primaryEnergyFactorField;
            }
            set {
                this.primaryEnergyFactorField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float HeatingOnlyAC {
            get {
                return this.heatingOnlyACField;
            }
            set {
                this.heatingOnlyACField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float CoolingOnlyAC {
            get {
                return this.coolingOnlyACField;
            }
            set {
                this.coolingOnlyACField = value;
            }
        }
        
        public void AddAndMultiply(EnergyResultsWithShares pAbsoluteValues, float pFactor) {
            this.Name = pAbsoluteValues.Name;
            this.HsHi = pAbsoluteValues.HsHi;
            this.CO2Factor = pAbsoluteValues.CO2Factor;
            this.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            this.Total = (pAbsoluteValues.Total * pFactor);
            this.HeatingTotal = (pAbsoluteValues.HeatingTotal * pFactor);
            this.HeatingOnlyAC = (pAbsoluteValues.HeatingOnlyAC * pFactor);
            this.CoolingTotal = (pAbsoluteValues.CoolingTotal * pFactor);
            this.CoolingOnlyAC = (pAbsoluteValues.CoolingOnlyAC * pFactor);
            this.DHW = (pAbsoluteValues.DHW * pFactor);
            this.Lighting = (pAbsoluteValues.Lighting * pFactor);
            this.Humidification = (pAbsoluteValues.Humidification * pFactor);
            this.Ventilation = (pAbsoluteValues.Ventilation * pFactor);
        }
        
        public void ResetValues() {
            this.HsHi = 0;
            this.CO2Factor = 0;
            this.PrimaryEnergyFactor = 0;
            this.Total = 0;
            this.HeatingTotal = 0;
            this.HeatingOnlyAC = 0;
            this.CoolingTotal = 0;
            this.CoolingOnlyAC = 0;
            this.DHW = 0;
            this.Lighting = 0;
            this.Humidification = 0;
            this.Ventilation = 0;
        }
        
        public void CalculateWeightedTotals(float pFactor, EnergyResultsWithShares pSingleValues = null) {
            bool existing = (pSingleValues != null);
            this.Total = ((existing ? this.Total + pSingleValues.Total : this.Total) * pFactor);
            this.HeatingTotal = ((existing ? this.HeatingTotal + pSingleValues.HeatingTotal : this.HeatingTotal) * pFactor);
            this.HeatingOnlyAC = ((existing ? this.HeatingOnlyAC + pSingleValues.HeatingOnlyAC : this.HeatingOnlyAC) * pFactor);
            this.CoolingTotal = ((existing ? this.CoolingTotal + pSingleValues.CoolingTotal : this.CoolingTotal) * pFactor);
            this.CoolingOnlyAC = ((existing ? this.CoolingOnlyAC + pSingleValues.CoolingOnlyAC : this.CoolingOnlyAC) * pFactor);
            this.DHW = ((existing ? this.DHW + pSingleValues.DHW : this.DHW) * pFactor);
            this.Lighting = ((existing ? this.Lighting + pSingleValues.Lighting : this.Lighting) * pFactor);
            this.Humidification = ((existing ? this.Humidification + pSingleValues.Humidification : this.Humidification) * pFactor);
            this.Ventilation = ((existing ? this.Ventilation + pSingleValues.Ventilation : this.Ventilation) * pFactor);
            if (existing) {
                this.CO2Factor = pSingleValues.CO2Factor;
                this.PrimaryEnergyFactor = pSingleValues.PrimaryEnergyFactor;
            }
        }
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    public class ControlVariablesForChapterVisibilities {
        
        private bool blnIs_Residential;
        
        private bool blnIs_NonResidential;
        
        private bool blnIs_Heated;
        
        private bool blnIs_Heated_Static;
        
        private bool blnIs_HeatedByAC;
        
        private bool blnIs_HeatedByAC_Res;
        
        private bool blnIs_HeatedByAC_NonRes;
        
        private bool blnIs_Cooled;
        
        private bool blnIs_Cooled_Static;
        
        private bool blnIs_CooledByAC;
        
        private bool blnIs_CooledByAC_Res;
        
        private bool blnIs_CooledByAC_NonRes;
        
        private bool blnIs_MechanicallyVentilated;
        
        private bool blnHas_Humdification;
        
        private bool blnHas_DHW;
        
        private bool blnHas_Lighting;
        
        private bool blnHas_DistrictHeatingOrCooling;
        
        private bool blnHas_Renewables;
        
        private bool blnHas_Renewables_PV;
        
        private bool blnHas_Renewables_Wind;
        
        private bool blnHas_Renewables_CHP;
        
        private bool blnHas_EPC;
        
        public ControlVariablesForChapterVisibilities() {
        }
        
        public bool IsResidential {
            get {
                return this.blnIs_Residential;
            }
            set {
                this.blnIs_Residential = value;
            }
        }
        
        public bool IsNonResidential {
            get {
                return this.blnIs_NonResidential;
            }
            set {
                this.blnIs_NonResidential = value;
            }
        }
        
        public bool IsHeated {
            get {
                return this.blnIs_Heated;
            }
            set {
                this.blnIs_Heated = value;
            }
        }
        
        public bool IsHeatedStatic {
            get {
                return this.blnIs_Heated_Static;
            }
            set {
                this.blnIs_Heated_Static = value;
            }
        }
        
        public bool IsHeatedByAC {
            get {
                return this.blnIs_HeatedByAC;
            }
            set {
                this.blnIs_HeatedByAC = value;
            }
        }
        
        public bool IsHeatedByAC_Res {
            get {
                return this.blnIs_HeatedByAC_Res;
            }
            set {
                this.blnIs_HeatedByAC_Res = value;
            }
        }
        
        public bool IsHeatedByAC_NonRes {
            get {
                return this.blnIs_HeatedByAC_NonRes;
            }
            set {
                this.blnIs_HeatedByAC_NonRes = value;
            }
        }
        
        public bool IsCooled {
            get {
                return this.blnIs_Cooled;
            }
            set {
                this.blnIs_Cooled = value;
            }
        }
        
        public bool IsCooledStatic {
            get {
                return this.blnIs_Cooled_Static;
            }
            set {
                this.blnIs_Cooled_Static = value;
            }
        }
        
        public bool IsCooledByAC {
            get {
                return this.blnIs_CooledByAC;
            }
            set {
                this.blnIs_CooledByAC = value;
            }
        }
        
        public bool IsCooledByAC_Res {
            get {
                return this.blnIs_CooledByAC_Res;
            }
            set {
                this.blnIs_CooledByAC_Res = value;
            }
        }
        
        public bool IsCooledByAC_NonRes {
            get {
                return this.blnIs_CooledByAC_NonRes;
            }
            set {
                this.blnIs_CooledByAC_NonRes = value;
            }
        }
        
        public bool IsMechanicallyVentilated {
            get {
                return this.blnIs_MechanicallyVentilated;
            }
            set {
                this.blnIs_MechanicallyVentilated = value;
            }
        }
        
        public bool HasHumdification {
            get {
                return this.blnHas_Humdification;
            }
            set {
                this.blnHas_Humdification = value;
            }
        }
        
        public bool HasDHW {
            get {
                return this.blnHas_DHW;
            }
            set {
                this.blnHas_DHW = value;
            }
        }
        
        public bool HasLighting {
            get {
                return this.blnHas_Lighting;
            }
            set {
                this.blnHas_Lighting = value;
            }
        }
        
        public bool HasDistrictHeatingOrCooling {
            get {
                return this.blnHas_DistrictHeatingOrCooling;
            }
            set {
                this.blnHas_DistrictHeatingOrCooling = value;
            }
        }
        
        public bool HasRenewables {
            get {
                return this.blnHas_Renewables;
            }
            set {
                this.blnHas_Renewables = value;
            }
        }
        
        public bool HasRenewables_PV {
            get {
                return this.blnHas_Renewables_PV;
            }
            set {
                this.blnHas_Renewables_PV = value;
            }
        }
        
        public bool HasRenewables_Wind {
            get {
                return this.blnHas_Renewables_Wind;
            }
            set {
                this.blnHas_Renewables_Wind = value;
            }
        }
        
        public bool HasRenewables_CHP {
            get {
                return this.blnHas_Renewables_CHP;
            }
            set {
                this.blnHas_Renewables_CHP = value;
            }
        }
        
        public bool HasEPC {
            get {
                return this.blnHas_EPC;
            }
            set {
                this.blnHas_EPC = value;
            }
        }
    }
}
