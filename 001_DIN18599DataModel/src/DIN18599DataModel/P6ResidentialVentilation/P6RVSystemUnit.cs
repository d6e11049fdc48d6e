/*
 * Holds the inputs of a residential ventilation unit (heat recovery, frost protection, fans,
 * control, electric preheating) together with calculated values that are not saved. The copy
 * constructor copies every input field and deep-copies the LCA data, while operating data, results
 * and calculated values start fresh in the copy. Reset clears all calculated values before a
 * calculation, and AddUp turns the monthly values into annual figures after it. Serialization
 * writes a version entry, then the base data, then one named entry per input, and the
 * deserializing constructor reads the same names back in the same form.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.LCA;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Residential ventilation unit of DIN V 18599-6 (building.UnitRV): the ventilation device with
    /// its heat recovery (eta_WRG and the reductions for frost protection, heat losses and air
    /// tightness), the fans, the control and the electric preheating for frost prevention. The
    /// P3 temperature calculation derives the monthly effective heat recovery feta_WUET_mth from
    /// it; the P58 generation calculator (CalculateRVSystem) fills the monthly auxiliary energies
    /// of fans (fQ_Vent_aux), control (fQ_Reg_aux) and preheating (fQ_Vorw_aux).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6RVSystemUnit : P58GenerationUnit, ISerializable, ICloneable
    {
        /// <summary>
        /// Written under the key m_SerVersionP6RVSystemUnit. The deserializing constructor sets it
        /// back to this number after loading, so an object that is saved again always carries
        /// 10702, whatever number the stream held.
        /// </summary>
        private int m_SerVersionP6RVSystemUnit = 10702;

        /// <summary>
        /// Operating data of the unit: the mechanical air flows and run times per month and the RV
        /// configuration (P58CalculatorOperatingData fills it).
        /// </summary>
        private P5OperatingData m_OperatingData = new P5OperatingData();
        /// <summary>
        /// Results are not saved; after loading they are produced again by the calculation.
        /// </summary>
        [NonSerialized]
        private P5ResultsEnergyHeat m_ResultsEnergy = new P5ResultsEnergyHeat();
        /// <summary>
        /// Unlike the operating data and the results, the LCA data is both serialized and
        /// deep-copied (through CloneThis) when the unit is copied.
        /// </summary>
        private LCACalculationData m_theLCACalculationData = new LCACalculationData();

        // inputs: heat recovery
        private bool m_bRVHeatExchanger;
        private float m_feta_WRG;
        /// <summary>
        /// Starts true, so a new unit uses the standard heat recovery rate until the flag is
        /// cleared; m_feta_WRG starts at 0.
        /// </summary>
        private bool m_beta_WRG_Standard = true;
        private bool m_bImprovedStandardBoundary;
        private bool m_bSystemAgeUpTo1999;
        /// <summary>
        /// These short fields hold codes of P6Enums types, stored as plain numbers; no range check
        /// is made here or on load, so any short value is accepted.
        /// </summary>
        private short m_enumDefrostingOperation;
        private short m_enumSwitchOffSupplyFan;
        private short m_enumHeatLossVentilationUnit;
        private short m_enumAirTightnessVentilationUnit;
        private short m_enumRVOperatingMode;
        /// <summary>
        /// Design extract air temperature in °C; values up to 0.0001 mean "not given", then the
        /// P6 default (theP6MethodParameters.Defaults.ftheta_ex) is used.
        /// </summary>
        private float m_ftheta_ex_design;
        /// <summary>
        /// Saved as a short and cast back on load, so files keep the numeric code: renumbering the
        /// members of RVPreheatingType would change the meaning of stored units.
        /// </summary>
        private P6Enums.RVPreheatingType m_enPreheatingType = P6Enums.RVPreheatingType.None;

        // inputs: fans, control, preheating
        private short m_enumFanType;
        /// <summary>
        /// A short, so a year such as 1998 fits; bSystemAgeUpTo1999 is a separate input and is not
        /// kept in step with this value here.
        /// </summary>
        private short m_sSystemAge;
        private bool m_bCalculateAuxiliaryEnergyFans = true;
        private bool m_bCalculateAuxiliaryEnergyControl;
        private bool m_bElectricalPreheating;
        private bool m_bp_el_Vent_Standard = true;
        private float m_fp_el_Vent;
        private bool m_bf_z_Standard = true;
        /// <summary>
        /// Starts at 1.0 together with m_bf_z_Standard true; the copy constructor and serialization
        /// carry the value even while the standard flag is set.
        /// </summary>
        private float m_ff_z = 1.0f;
        private float m_fP_el_Reg;
        private float m_ftheta_ActivationFrostPrevention;

        // calculated values (not saved)
        [NonSerialized]
        private float m_ff_v_WUET_Frost;
        [NonSerialized]
        private float m_ff_v_WUET_Waerme;
        [NonSerialized]
        private float m_ff_v_WUET_Dicht;
        [NonSerialized]
        private float m_ff_EWUET;
        /// <summary>
        /// These monthly values are created here and again by their property getters whenever a
        /// setter has stored null, so Reset and AddUp, which go through the properties, never meet
        /// a null instance.
        /// </summary>
        [NonSerialized]
        private P0MonthlyValue m_feta_WUET_mth = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_fQ_Vent_aux = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_fQ_Reg_aux = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_fQ_Vorw_aux = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_fF_Gt_Vorw = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_ff_gr_exch = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_ff_sol_pan = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_ff_sup_decr = new P0MonthlyValue();

        public override P0BaseClass CloneLeaf()
        {
            // Returns the copy as P0BaseClass, so generic code can clone a unit through the base
            // type, as P6HeatGeneratorHeatPump does for its bin data.
            return new P6RVSystemUnit(this);
        }

        /// <summary>
        /// Declared with new, so it hides rather than overrides: a call through a base-class
        /// reference runs the base Clone, not this one. The same holds for CloneThis, Reset, AddUp
        /// and GetObjectData.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P6RVSystemUnit CloneThis()
        {
            return new P6RVSystemUnit(this);
        }

        #region Constructors

        /// <summary>
        /// Copies the inputs; operating data and results start new in the copy, as in
        /// P5HeatGenerationUnit.
        /// </summary>
        public P6RVSystemUnit(P6RVSystemUnit pExistingObject)
            : base(pExistingObject)
        {
            // With a null template the object keeps only what the base copy constructor set plus
            // the field defaults of this class.
            if (pExistingObject == null)
                return;
            // If the template has no LCA data, the copy keeps its own fresh instance instead of
            // null.
            if (pExistingObject.m_theLCACalculationData != null)
                m_theLCACalculationData = pExistingObject.m_theLCACalculationData.CloneThis();
            m_bRVHeatExchanger = pExistingObject.m_bRVHeatExchanger;
            m_feta_WRG = pExistingObject.m_feta_WRG;
            m_beta_WRG_Standard = pExistingObject.m_beta_WRG_Standard;
            m_bImprovedStandardBoundary = pExistingObject.m_bImprovedStandardBoundary;
            m_bSystemAgeUpTo1999 = pExistingObject.m_bSystemAgeUpTo1999;
            m_enumDefrostingOperation = pExistingObject.m_enumDefrostingOperation;
            m_enumSwitchOffSupplyFan = pExistingObject.m_enumSwitchOffSupplyFan;
            m_enumHeatLossVentilationUnit = pExistingObject.m_enumHeatLossVentilationUnit;
            m_enumAirTightnessVentilationUnit = pExistingObject.m_enumAirTightnessVentilationUnit;
            m_enumRVOperatingMode = pExistingObject.m_enumRVOperatingMode;
            m_ftheta_ex_design = pExistingObject.m_ftheta_ex_design;
            m_enPreheatingType = pExistingObject.m_enPreheatingType;
            m_enumFanType = pExistingObject.m_enumFanType;
            m_sSystemAge = pExistingObject.m_sSystemAge;
            m_bCalculateAuxiliaryEnergyFans = pExistingObject.m_bCalculateAuxiliaryEnergyFans;
            m_bCalculateAuxiliaryEnergyControl = pExistingObject.m_bCalculateAuxiliaryEnergyControl;
            m_bElectricalPreheating = pExistingObject.m_bElectricalPreheating;
            m_bp_el_Vent_Standard = pExistingObject.m_bp_el_Vent_Standard;
            m_fp_el_Vent = pExistingObject.m_fp_el_Vent;
            m_bf_z_Standard = pExistingObject.m_bf_z_Standard;
            m_ff_z = pExistingObject.m_ff_z;
            m_fP_el_Reg = pExistingObject.m_fP_el_Reg;
            m_ftheta_ActivationFrostPrevention = pExistingObject.m_ftheta_ActivationFrostPrevention;
        }

        public P6RVSystemUnit()
        {
        }

        ~P6RVSystemUnit()
        {
        }

        /// <summary>
        /// Created by DIN18599Building.NewUnitRV, which then tags the unit type RV.
        /// </summary>
        internal P6RVSystemUnit(string pID, string pName, DIN18599Building pParentBuilding)
        {
            // The parameterless base constructor has already run; ID, name and owning building are
            // then set directly on the inherited fields.
            m_strObjectID = pID;
            m_strName = pName;
            m_Building = pParentBuilding;
            // The unit type RV is set here, so the object is tagged even when this constructor is
            // used without NewUnitRV.
            enUnitType = P58Enums.HeatingDHW.RV;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears operating data, results and all calculated values, so a new calculation starts
        /// from zero; the inputs stay.
        /// </summary>
        public new void Reset()
        {
            // Base data is cleared first, then the operating data; the unit's own results and
            // values follow.
            base.Reset();
            m_OperatingData.Reset();
            // The results field may have been set to null through the ResultsEnergy setter, so it
            // is recreated here before Reset is called on it.
            if (m_ResultsEnergy == null)
                m_ResultsEnergy = new P5ResultsEnergyHeat();
            m_ResultsEnergy.Reset();
            // The scalar reduction factors go back to 0, which is also their value in a new,
            // copied or loaded unit.
            m_ff_v_WUET_Frost = 0.0f;
            m_ff_v_WUET_Waerme = 0.0f;
            m_ff_v_WUET_Dicht = 0.0f;
            m_ff_EWUET = 0.0f;
            // Calls go through the properties, so any monthly value that was set to null is
            // recreated empty first.
            feta_WUET_mth.Reset();
            fQ_Vent_aux.Reset();
            fQ_Reg_aux.Reset();
            fQ_Vorw_aux.Reset();
            fF_Gt_Vorw.Reset();
            ff_gr_exch.Reset();
            ff_sol_pan.Reset();
            ff_sup_decr.Reset();
        }

        /// <summary>
        /// Forms the annual sums of the auxiliary energies and the annual mean of the effective
        /// heat recovery after the base totals.
        /// </summary>
        public new void AddUp()
        {
            // Call only after the calculation has filled the monthly values. Auxiliary energies
            // are summed, while the heat recovery rate is averaged: twelve months of 10 kWh fan
            // energy give 120 kWh, but twelve months of 0.8 give 0.8, not 9.6. fF_Gt_Vorw,
            // ff_gr_exch, ff_sol_pan and ff_sup_decr get no annual figure here.
            base.AddUp();
            fQ_Vent_aux.AddUp();
            fQ_Reg_aux.AddUp();
            fQ_Vorw_aux.AddUp();
            feta_WUET_mth.AddUpAverage();
        }

        #endregion //Methods

        #region Properties

        /// <summary>
        /// Saved with the unit, but not copied by the copy constructor, where it starts as a new
        /// instance.
        /// </summary>
        public P5OperatingData OperatingData
        {
            get { return m_OperatingData; }
            set { m_OperatingData = value; }
        }

        /// <summary>
        /// Recreated on demand because the field is NonSerialized and the setter accepts null.
        /// </summary>
        public P5ResultsEnergyHeat ResultsEnergy
        {
            get
            {
                if (m_ResultsEnergy == null)
                    m_ResultsEnergy = new P5ResultsEnergyHeat();
                return m_ResultsEnergy;
            }
            set { m_ResultsEnergy = value; }
        }

        /// <summary>
        /// Unlike the results, this getter does not recreate a missing instance; after loading it
        /// holds whatever the stream stored.
        /// </summary>
        public LCACalculationData theLCACalculationData
        {
            get { return m_theLCACalculationData; }
            set { m_theLCACalculationData = value; }
        }

        /// <summary>True: the unit has a heat exchanger for heat recovery.</summary>
        public bool bRVHeatExchanger
        {
            get { return m_bRVHeatExchanger; }
            set { m_bRVHeatExchanger = value; }
        }

        /// <summary>Heat recovery rate eta_WRG (0..1); replaced by the standard value when beta_WRG_Standard.</summary>
        public float feta_WRG
        {
            // The range 0..1 is not checked here; any float is stored and saved.
            get { return m_feta_WRG; }
            set { m_feta_WRG = value; }
        }

        public bool beta_WRG_Standard
        {
            get { return m_beta_WRG_Standard; }
            set { m_beta_WRG_Standard = value; }
        }

        public bool bImprovedStandardBoundary
        {
            get { return m_bImprovedStandardBoundary; }
            set { m_bImprovedStandardBoundary = value; }
        }

        public bool bSystemAgeUpTo1999
        {
            get { return m_bSystemAgeUpTo1999; }
            set { m_bSystemAgeUpTo1999 = value; }
        }

        /// <summary>Defrosting operation (P6Enums.RVDefrostingOperation codes).</summary>
        public short enumDefrostingOperation
        {
            get { return m_enumDefrostingOperation; }
            set { m_enumDefrostingOperation = value; }
        }

        /// <summary>Switch-off of the supply fan for frost protection (P6Enums.RVSwitchOffSupplyFan codes).</summary>
        public short enumSwitchOffSupplyFan
        {
            get { return m_enumSwitchOffSupplyFan; }
            set { m_enumSwitchOffSupplyFan = value; }
        }

        /// <summary>Heat losses of the ventilation unit (P6Enums.RVHeatLossVentilationUnit codes).</summary>
        public short enumHeatLossVentilationUnit
        {
            get { return m_enumHeatLossVentilationUnit; }
            set { m_enumHeatLossVentilationUnit = value; }
        }

        /// <summary>Air tightness of the ventilation unit (P6Enums.RVAirTightnessVentilationUnit codes).</summary>
        public short enumAirTightnessVentilationUnit
        {
            get { return m_enumAirTightnessVentilationUnit; }
            set { m_enumAirTightnessVentilationUnit = value; }
        }

        /// <summary>Operating period (P6Enums.RVOperatingMode codes): heating season only or all year.</summary>
        public short enumRVOperatingMode
        {
            get { return m_enumRVOperatingMode; }
            set { m_enumRVOperatingMode = value; }
        }

        /// <summary>
        /// Example: 0 (the value of a new unit) and -5 are both at most 0.0001, so the P6 default
        /// is used for either; 20 is taken as 20 °C.
        /// </summary>
        public float ftheta_ex_design
        {
            get { return m_ftheta_ex_design; }
            set { m_ftheta_ex_design = value; }
        }

        public P6Enums.RVPreheatingType enPreheatingType
        {
            get { return m_enPreheatingType; }
            set { m_enPreheatingType = value; }
        }

        /// <summary>Fan type (P6Enums.RVFanType codes: AC or DC).</summary>
        public short enumFanType
        {
            get { return m_enumFanType; }
            set { m_enumFanType = value; }
        }

        /// <summary>Year of construction of the unit.</summary>
        public short sSystemAge
        {
            get { return m_sSystemAge; }
            set { m_sSystemAge = value; }
        }

        public bool bCalculateAuxiliaryEnergyFans
        {
            get { return m_bCalculateAuxiliaryEnergyFans; }
            set { m_bCalculateAuxiliaryEnergyFans = value; }
        }

        public bool bCalculateAuxiliaryEnergyControl
        {
            get { return m_bCalculateAuxiliaryEnergyControl; }
            set { m_bCalculateAuxiliaryEnergyControl = value; }
        }

        public bool bElectricalPreheating
        {
            get { return m_bElectricalPreheating; }
            set { m_bElectricalPreheating = value; }
        }

        public bool bp_el_Vent_Standard
        {
            get { return m_bp_el_Vent_Standard; }
            set { m_bp_el_Vent_Standard = value; }
        }

        /// <summary>Specific electric power of the fans in Wh/m³.</summary>
        public float fp_el_Vent
        {
            get { return m_fp_el_Vent; }
            set { m_fp_el_Vent = value; }
        }

        public bool bf_z_Standard
        {
            get { return m_bf_z_Standard; }
            set { m_bf_z_Standard = value; }
        }

        /// <summary>Surcharge factor f_z of the fan energy.</summary>
        public float ff_z
        {
            get { return m_ff_z; }
            set { m_ff_z = value; }
        }

        /// <summary>Electric power of the control in W.</summary>
        public float fP_el_Reg
        {
            get { return m_fP_el_Reg; }
            set { m_fP_el_Reg = value; }
        }

        /// <summary>Outdoor temperature in °C below which the electric preheating prevents frost.</summary>
        public float ftheta_ActivationFrostPrevention
        {
            get { return m_ftheta_ActivationFrostPrevention; }
            set { m_ftheta_ActivationFrostPrevention = value; }
        }

        /// <summary>
        /// The reductions of heat recovery for frost protection, heat losses and air tightness,
        /// which the calculation sets; Reset puts them back to 0.
        /// </summary>
        public float ff_v_WUET_Frost
        {
            get { return m_ff_v_WUET_Frost; }
            set { m_ff_v_WUET_Frost = value; }
        }

        public float ff_v_WUET_Waerme
        {
            get { return m_ff_v_WUET_Waerme; }
            set { m_ff_v_WUET_Waerme = value; }
        }

        public float ff_v_WUET_Dicht
        {
            get { return m_ff_v_WUET_Dicht; }
            set { m_ff_v_WUET_Dicht = value; }
        }

        /// <summary>Surcharge of the fan energy for defrosting.</summary>
        public float ff_EWUET
        {
            get { return m_ff_EWUET; }
            set { m_ff_EWUET = value; }
        }

        /// <summary>Monthly effective heat recovery rate.</summary>
        public P0MonthlyValue feta_WUET_mth
        {
            get
            {
                if (m_feta_WUET_mth == null)
                    m_feta_WUET_mth = new P0MonthlyValue();
                return m_feta_WUET_mth;
            }
            set { m_feta_WUET_mth = value; }
        }

        /// <summary>Monthly auxiliary energy of the fans in kWh.</summary>
        public P0MonthlyValue fQ_Vent_aux
        {
            get
            {
                if (m_fQ_Vent_aux == null)
                    m_fQ_Vent_aux = new P0MonthlyValue();
                return m_fQ_Vent_aux;
            }
            set { m_fQ_Vent_aux = value; }
        }

        /// <summary>Monthly auxiliary energy of the control in kWh.</summary>
        public P0MonthlyValue fQ_Reg_aux
        {
            get
            {
                if (m_fQ_Reg_aux == null)
                    m_fQ_Reg_aux = new P0MonthlyValue();
                return m_fQ_Reg_aux;
            }
            set { m_fQ_Reg_aux = value; }
        }

        /// <summary>Monthly electric energy of the frost preheating in kWh.</summary>
        public P0MonthlyValue fQ_Vorw_aux
        {
            get
            {
                if (m_fQ_Vorw_aux == null)
                    m_fQ_Vorw_aux = new P0MonthlyValue();
                return m_fQ_Vorw_aux;
            }
            set { m_fQ_Vorw_aux = value; }
        }

        /// <summary>Monthly degree hours below the frost prevention temperature in Kh.</summary>
        public P0MonthlyValue fF_Gt_Vorw
        {
            get
            {
                if (m_fF_Gt_Vorw == null)
                    m_fF_Gt_Vorw = new P0MonthlyValue();
                return m_fF_Gt_Vorw;
            }
            set { m_fF_Gt_Vorw = value; }
        }

        /// <summary>Monthly fan surcharge for a ground coupled heat exchanger.</summary>
        public P0MonthlyValue ff_gr_exch
        {
            get
            {
                if (m_ff_gr_exch == null)
                    m_ff_gr_exch = new P0MonthlyValue();
                return m_ff_gr_exch;
            }
            set { m_ff_gr_exch = value; }
        }

        /// <summary>Monthly fan surcharge for solar air preheating.</summary>
        public P0MonthlyValue ff_sol_pan
        {
            get
            {
                if (m_ff_sol_pan == null)
                    m_ff_sol_pan = new P0MonthlyValue();
                return m_ff_sol_pan;
            }
            set { m_ff_sol_pan = value; }
        }

        /// <summary>Monthly fan reduction for switching off the supply fan.</summary>
        public P0MonthlyValue ff_sup_decr
        {
            get
            {
                if (m_ff_sup_decr == null)
                    m_ff_sup_decr = new P0MonthlyValue();
                return m_ff_sup_decr;
            }
            set { m_ff_sup_decr = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6RVSystemUnit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // GetInt32 throws a SerializationException if the key is missing. The value only stays
            // in this local; every field below is read unconditionally, so each key must be
            // present in the stream.
            int iSerVersion = info.GetInt32("m_SerVersionP6RVSystemUnit");
            // Operating data is restored from the stream, whereas the results and the
            // NonSerialized monthly values come from their initializers.
            m_OperatingData = (P5OperatingData)info.GetValue("m_OperatingData", typeof(P5OperatingData));
            m_theLCACalculationData = (LCACalculationData)info.GetValue("m_theLCACalculationData", typeof(LCACalculationData));
            m_bRVHeatExchanger = info.GetBoolean("m_bRVHeatExchanger");
            m_feta_WRG = info.GetSingle("m_feta_WRG");
            m_beta_WRG_Standard = info.GetBoolean("m_beta_WRG_Standard");
            m_bImprovedStandardBoundary = info.GetBoolean("m_bImprovedStandardBoundary");
            m_bSystemAgeUpTo1999 = info.GetBoolean("m_bSystemAgeUpTo1999");
            m_enumDefrostingOperation = info.GetInt16("m_enumDefrostingOperation");
            m_enumSwitchOffSupplyFan = info.GetInt16("m_enumSwitchOffSupplyFan");
            m_enumHeatLossVentilationUnit = info.GetInt16("m_enumHeatLossVentilationUnit");
            m_enumAirTightnessVentilationUnit = info.GetInt16("m_enumAirTightnessVentilationUnit");
            m_enumRVOperatingMode = info.GetInt16("m_enumRVOperatingMode");
            m_ftheta_ex_design = info.GetSingle("m_ftheta_ex_design");
            // Read as Int16 and cast, matching the short that GetObjectData writes; a code with no
            // named member still loads, as a plain numeric enum value.
            m_enPreheatingType = (P6Enums.RVPreheatingType)info.GetInt16("m_enPreheatingType");
            m_enumFanType = info.GetInt16("m_enumFanType");
            m_sSystemAge = info.GetInt16("m_sSystemAge");
            m_bCalculateAuxiliaryEnergyFans = info.GetBoolean("m_bCalculateAuxiliaryEnergyFans");
            m_bCalculateAuxiliaryEnergyControl = info.GetBoolean("m_bCalculateAuxiliaryEnergyControl");
            m_bElectricalPreheating = info.GetBoolean("m_bElectricalPreheating");
            m_bp_el_Vent_Standard = info.GetBoolean("m_bp_el_Vent_Standard");
            m_fp_el_Vent = info.GetSingle("m_fp_el_Vent");
            m_bf_z_Standard = info.GetBoolean("m_bf_z_Standard");
            m_ff_z = info.GetSingle("m_ff_z");
            m_fP_el_Reg = info.GetSingle("m_fP_el_Reg");
            m_ftheta_ActivationFrostPrevention = info.GetSingle("m_ftheta_ActivationFrostPrevention");
            // Resets the version to the current number after all fields were read.
            m_SerVersionP6RVSystemUnit = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Key names here must match the names read by the deserializing constructor; the order
            // of AddValue calls does not matter, because SerializationInfo looks values up by
            // name.
            info.AddValue("m_SerVersionP6RVSystemUnit", m_SerVersionP6RVSystemUnit);
            // Because ISerializable is listed again on this class, this new method takes the
            // interface slot, and the formatter calls it; it hands the inherited fields to the
            // base method here.
            base.GetObjectData(info, context);
            info.AddValue("m_OperatingData", m_OperatingData);
            info.AddValue("m_theLCACalculationData", m_theLCACalculationData);
            info.AddValue("m_bRVHeatExchanger", m_bRVHeatExchanger);
            info.AddValue("m_feta_WRG", m_feta_WRG);
            info.AddValue("m_beta_WRG_Standard", m_beta_WRG_Standard);
            info.AddValue("m_bImprovedStandardBoundary", m_bImprovedStandardBoundary);
            info.AddValue("m_bSystemAgeUpTo1999", m_bSystemAgeUpTo1999);
            info.AddValue("m_enumDefrostingOperation", m_enumDefrostingOperation);
            info.AddValue("m_enumSwitchOffSupplyFan", m_enumSwitchOffSupplyFan);
            info.AddValue("m_enumHeatLossVentilationUnit", m_enumHeatLossVentilationUnit);
            info.AddValue("m_enumAirTightnessVentilationUnit", m_enumAirTightnessVentilationUnit);
            info.AddValue("m_enumRVOperatingMode", m_enumRVOperatingMode);
            info.AddValue("m_ftheta_ex_design", m_ftheta_ex_design);
            // Cast to short so that the GetInt16 call on load reads back the same number.
            info.AddValue("m_enPreheatingType", (short)m_enPreheatingType);
            info.AddValue("m_enumFanType", m_enumFanType);
            info.AddValue("m_sSystemAge", m_sSystemAge);
            info.AddValue("m_bCalculateAuxiliaryEnergyFans", m_bCalculateAuxiliaryEnergyFans);
            info.AddValue("m_bCalculateAuxiliaryEnergyControl", m_bCalculateAuxiliaryEnergyControl);
            info.AddValue("m_bElectricalPreheating", m_bElectricalPreheating);
            info.AddValue("m_bp_el_Vent_Standard", m_bp_el_Vent_Standard);
            info.AddValue("m_fp_el_Vent", m_fp_el_Vent);
            info.AddValue("m_bf_z_Standard", m_bf_z_Standard);
            info.AddValue("m_ff_z", m_ff_z);
            info.AddValue("m_fP_el_Reg", m_fP_el_Reg);
            info.AddValue("m_ftheta_ActivationFrostPrevention", m_ftheta_ActivationFrostPrevention);
        }

        #endregion //Serialization
    }
}
