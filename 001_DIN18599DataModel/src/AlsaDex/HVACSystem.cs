namespace AlsaDex {
    using System.Xml.Serialization;
    using System.Runtime.InteropServices;
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(VentilationSystem))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Utilization))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TechnicalSystem))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(HVACSystem))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Lighting))]
    public class InformationCategory {
        
        private string remarksField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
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
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class HVACSystem : TechnicalSystem {
        
        private HVACEnergyBalanceAtBuildingLevel energyBalanceField;

        private HVACEnergyBalanceAtBuildingLevel energyBalanceAirNonResField;

        private HVACEnergyBalanceAtBuildingLevel energyBalanceWaterForACNonResField;

        private HVACEnergyBalanceAtBuildingLevel energyBalanceAirResField;

        private HVACEnergyBalanceAtBuildingLevel energyBalanceWaterForACResField;


        #region Berechnete Werte



        public void CalculateValuesAndValidateValues(bool bRecursive = true)
        {
            if (bRecursive == true)
            {
                if (EnergyBalance != null) { EnergyBalance.CalculateValuesAndValidateValues(); }
                if (EnergyBalanceAirNonRes != null) { EnergyBalanceAirNonRes.CalculateValuesAndValidateValues(); }
                if (EnergyBalanceAirRes != null) { EnergyBalanceAirRes.CalculateValuesAndValidateValues(); }
                if (EnergyBalanceWaterForACNonRes != null) { EnergyBalanceWaterForACNonRes.CalculateValuesAndValidateValues(); }
                if (EnergyBalanceWaterForACRes != null) { EnergyBalanceWaterForACRes.CalculateValuesAndValidateValues(); }
            }

            if (EnergyBalance != null)
            {
                this.EnergyBalance.NumberOfEmissionsSystems = (ListControlAndEmission != null ? ListControlAndEmission.Count : 0)
                                                             + (ListControlAndEmissionNonRes != null ? ListControlAndEmissionNonRes.Count : 0)
                                                             + (ListControlAndEmissionRes != null ? ListControlAndEmissionRes.Count : 0);
                this.EnergyBalance.NumberOfDistributionSystem = (ListDistribution != null ? ListDistribution.Count : 0)
                                                             + (ListDistributionNonRes != null ? ListDistributionNonRes.Count : 0)
                                                             + (ListDistributionRes != null ? ListDistributionRes.Count : 0);
                this.EnergyBalance.NumberOfStorageSystem = (ListStorage != null ? ListStorage.Count : 0);
                this.EnergyBalance.NumberOfGenerationSystem = (ListGeneration != null ? ListGeneration.Count : 0);
            }
        }

        #endregion

        public HVACSystem()
        {
            this.energyBalanceWaterForACResField = new HVACEnergyBalanceAtBuildingLevel();
            this.energyBalanceAirResField = new HVACEnergyBalanceAtBuildingLevel();
            this.energyBalanceWaterForACNonResField = new HVACEnergyBalanceAtBuildingLevel();
            this.energyBalanceAirNonResField = new HVACEnergyBalanceAtBuildingLevel();
            this.energyBalanceField = new HVACEnergyBalanceAtBuildingLevel();
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyBalanceAtBuildingLevel EnergyBalance {
            get {
                return this.energyBalanceField;
            }
            set {
                this.energyBalanceField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyBalanceAtBuildingLevel EnergyBalanceAirNonRes
        {
            get
            {
                return this.energyBalanceAirNonResField;
            }
            set
            {
                this.energyBalanceAirNonResField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyBalanceAtBuildingLevel EnergyBalanceWaterForACNonRes
        {
            get
            {
                return this.energyBalanceWaterForACNonResField;
            }
            set
            {
                this.energyBalanceWaterForACNonResField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyBalanceAtBuildingLevel EnergyBalanceAirRes
        {
            get
            {
                return this.energyBalanceAirResField;
            }
            set
            {
                this.energyBalanceAirResField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form = System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyBalanceAtBuildingLevel EnergyBalanceWaterForACRes
        {
            get
            {
                return this.energyBalanceWaterForACResField;
            }
            set
            {
                this.energyBalanceWaterForACResField = value;
            }
        }
    }
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class HVACEnergyBalanceAtBuildingLevel {
        
        private int numberOfDistributionSystemField;
        
        private int numberOfEmissionsSystemsField;
        
        private int numberOfGenerationSystemField;
        
        private int numberOfServicedZonesField;
        
        private int numberOfStorageSystemField;
        
        private int numberOfSystemsField;
        
        private float totalConditionedAreaField;
        
        private float totalServicedAreaField;
        
        private HVACEnergyForConditionedAreas energyPerTotalAreaField;
        
        private HVACEnergyForConditionedAreas energyAbsoluteField;
        
        private HVACEnergyForConditionedAreas energyPerConditionedAreaField;
        
        private HVACEnergyForConditionedAreas expenditureNumberField;


        #region Berechnete Werte
        public void CalculateValuesAndValidateValues(bool bRecursive = true)
        {
            // Einheit [kWh/(m²a)]

            Calculate_Divide_by_DivideValue(EnergyAbsolute, this.EnergyPerTotalArea = new HVACEnergyForConditionedAreas(), (float)this.TotalConditionedArea);
            Calculate_Divide_by_DivideValue(EnergyAbsolute, this.EnergyPerConditionedArea = new HVACEnergyForConditionedAreas(), (float)this.TotalServicedArea);

            // Einheit []

            Calculate_Expenditure_for_system_componente(EnergyAbsolute, ExpenditureNumber);
        }


        #endregion




        /// <summary>
        /// Helper function for all equal calculations
        /// </summary>
        private void Calculate_Divide_by_DivideValue(HVACEnergyForConditionedAreas EnergyAbsolute, HVACEnergyForConditionedAreas EnergyPerArea, float DivideValue)
        {
            if (EnergyPerArea == null) { return; }
            if (DivideValue < 0.001f) { return; }

            EnergyPerArea.b = EnergyAbsolute.b / DivideValue;
            EnergyPerArea.ce = EnergyAbsolute.ce / DivideValue;
            EnergyPerArea.d = EnergyAbsolute.d / DivideValue;
            EnergyPerArea.s = EnergyAbsolute.s / DivideValue;
            EnergyPerArea.g = EnergyAbsolute.g / DivideValue;
            EnergyPerArea.f = EnergyAbsolute.f / DivideValue;
            EnergyPerArea.f_in = EnergyAbsolute.f_in / DivideValue;
            EnergyPerArea.f_out = EnergyAbsolute.f_out / DivideValue;
            EnergyPerArea.f_prod = EnergyAbsolute.f_prod / DivideValue;
            EnergyPerArea.f_self = EnergyAbsolute.f_self / DivideValue;
            EnergyPerArea.outg = EnergyAbsolute.outg / DivideValue;
        }


        /// <summary>
        /// Calculates the expenditure number
        /// </summary>
        private void Calculate_Expenditure_for_system_componente(HVACEnergyForConditionedAreas EnergyAbsolute, HVACEnergyForConditionedAreas ExpenditureNumber)
        {
            if (EnergyAbsolute == null) { return; }
            if (ExpenditureNumber == null) { return; }
            if (EnergyAbsolute.b < 0.001f) { return; }

            ExpenditureNumber.ce = (EnergyAbsolute.b + EnergyAbsolute.ce) / EnergyAbsolute.b;
            ExpenditureNumber.d = (EnergyAbsolute.b + EnergyAbsolute.ce + EnergyAbsolute.d) / (EnergyAbsolute.b + EnergyAbsolute.ce);
            ExpenditureNumber.s = (EnergyAbsolute.b + EnergyAbsolute.ce + EnergyAbsolute.d + EnergyAbsolute.s) / (EnergyAbsolute.b + EnergyAbsolute.ce + EnergyAbsolute.d);
            if (EnergyAbsolute.outg < 0.001f) { return; }

            ExpenditureNumber.g = (EnergyAbsolute.outg + EnergyAbsolute.g) / EnergyAbsolute.outg;
            ExpenditureNumber.f_in = EnergyAbsolute.f_in / EnergyAbsolute.outg;
            ExpenditureNumber.f_prod = EnergyAbsolute.f_prod / EnergyAbsolute.outg;

        }

        public HVACEnergyBalanceAtBuildingLevel()
        {
            this.expenditureNumberField = new HVACEnergyForConditionedAreas();
            this.energyPerConditionedAreaField = new HVACEnergyForConditionedAreas();
            this.energyAbsoluteField = new HVACEnergyForConditionedAreas();
            this.energyPerTotalAreaField = new HVACEnergyForConditionedAreas();
        }

        /// <summary>
        /// L1002:Number of distribution systems
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfDistributionSystem {
            get {
                return this.numberOfDistributionSystemField;
            }
            set {
                this.numberOfDistributionSystemField = value;
            }
        }
        
        /// <summary>
        /// L1002:Number of emissions system
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfEmissionsSystems {
            get {
                return this.numberOfEmissionsSystemsField;
            }
            set {
                this.numberOfEmissionsSystemsField = value;
            }
        }
        
        /// <summary>
        /// L1002:Number of generation systems
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfGenerationSystem {
            get {
                return this.numberOfGenerationSystemField;
            }
            set {
                this.numberOfGenerationSystemField = value;
            }
        }
        
        /// <summary>
        /// L1002:Number of serviced zones
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfServicedZones {
            get {
                return this.numberOfServicedZonesField;
            }
            set {
                this.numberOfServicedZonesField = value;
            }
        }
        
        /// <summary>
        /// L1002:Number of storage system
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfStorageSystem {
            get {
                return this.numberOfStorageSystemField;
            }
            set {
                this.numberOfStorageSystemField = value;
            }
        }
        
        /// <summary>
        /// Number of systems
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public int NumberOfSystems {
            get {
                return this.numberOfSystemsField;
            }
            set {
                this.numberOfSystemsField = value;
            }
        }
        
        /// <summary>
        /// L1002:total conditioned area
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalConditionedArea {
            get {
                return this.totalConditionedAreaField;
            }
            set {
                this.totalConditionedAreaField = value;
            }
        }
        
        /// <summary>
        /// L1002:total serviced area
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float TotalServicedArea {
            get {
                return this.totalServicedAreaField;
            }
            set {
                this.totalServicedAreaField = value;
            }
        }
        
        /// <summary>
        /// L1002:Energy amd losses per equalilated conditioned area
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyForConditionedAreas EnergyPerTotalArea {
            get {
                return this.energyPerTotalAreaField;
            }
            set {
                this.energyPerTotalAreaField = value;
            }
        }
        
        /// <summary>
        /// L1002:absolute Energy amd losses all areas of one system
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyForConditionedAreas EnergyAbsolute {
            get {
                return this.energyAbsoluteField;
            }
            set {
                this.energyAbsoluteField = value;
            }
        }
        
        /// <summary>
        /// L1002:Energy amd losses per serviced conditioned
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyForConditionedAreas EnergyPerConditionedArea {
            get {
                return this.energyPerConditionedAreaField;
            }
            set {
                this.energyPerConditionedAreaField = value;
            }
        }
        
        /// <summary>
        /// L1002:expenditure number
        /// </summary>
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public HVACEnergyForConditionedAreas ExpenditureNumber {
            get {
                return this.expenditureNumberField;
            }
            set {
                this.expenditureNumberField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Xsd2Code", "3.4.1")]
    [System.SerializableAttribute()]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisibleAttribute(true)]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3")]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="http://www.18599siegel.de/schema/Beiblatt3", IsNullable=true)]
    public class HVACEnergyForConditionedAreas {
        
        private float bField;
        
        private float ceField;
        
        private float dField;
        
        private float fField;
        
        private float f_inField;
        
        private float f_outField;
        
        private float f_prodField;
        
        private float f_selfField;
        
        private float gField;
        
        private float outgField;
        
        private float sField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float b {
            get {
                return this.bField;
            }
            set {
                this.bField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float ce {
            get {
                return this.ceField;
            }
            set {
                this.ceField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float d {
            get {
                return this.dField;
            }
            set {
                this.dField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f {
            get {
                return this.fField;
            }
            set {
                this.fField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_in {
            get {
                return this.f_inField;
            }
            set {
                this.f_inField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_out {
            get {
                return this.f_outField;
            }
            set {
                this.f_outField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_prod {
            get {
                return this.f_prodField;
            }
            set {
                this.f_prodField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float f_self {
            get {
                return this.f_selfField;
            }
            set {
                this.f_selfField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float g {
            get {
                return this.gField;
            }
            set {
                this.gField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float outg {
            get {
                return this.outgField;
            }
            set {
                this.outgField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public float s {
            get {
                return this.sField;
            }
            set {
                this.sField = value;
            }
        }
    }
}
