/*
 * Holds one pump of a heating or hot-water distribution: a link by ID to a shared pump object, the
 * dimensioning inputs with their Standard flags, and the scalar and monthly values a calculation
 * writes back. The link is reference counted. Assigning Pump lowers the count of the pump that was
 * linked and raises the count of the new one, and ReleasePump drops the link through that same
 * setter. Reset zeroes the calculated values so a new run starts from zero while the inputs stay.
 * Copy construction carries inputs and calculated scalars, serialization carries only the inputs,
 * and both start the monthly values and energy results empty.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using System.Collections;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Pump placed in a distribution (DIN V 18599-5/-8): refers to a pump object (strPumpID) and holds
    /// the inputs of the pump's dimensioning (control, pressure losses, geometry of the net, each
    /// with its Standard flag) and the values the distribution calculator derives from them: design
    /// flow, hydraulic power, expenditure factors and the monthly hydraulic and auxiliary energy.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58CircuitPumpComponent : P0ComponentHVAC, ISerializable, ICloneable
    {
        /// <summary>
        /// Written first by GetObjectData; the serialization constructor never reads it back and
        /// sets it to 10702 again whatever was saved.
        /// </summary>
        private int m_SerVersionP58CircuitPumpComponent = 10702;

        /// <summary>
        /// An empty string means no pump is linked; the Pump setter treats empty and null alike
        /// before it touches any reference count.
        /// </summary>
        protected string m_strPumpID = "";
        protected short m_enumPumpControl;
        protected bool m_bIntermittendOperation;
        protected bool m_bOverflowValve;
        protected bool m_bHydraulicBalance = true;
        protected bool m_bWaterContentLess150mL;
        protected float m_fEEI;
        protected bool m_bAdoptGeometry = true;
        /// <summary>
        /// Each component holds its own geometry object; the copy constructor builds a new
        /// P0Geometry from the source's instead of sharing the instance.
        /// </summary>
        protected P0Geometry m_Geometry = new P0Geometry();
        /// <summary>
        /// Six flags, each declared ahead of a float with a matching name, start true here, while
        /// their floats start at 0.
        /// </summary>
        protected bool m_bL_max_Standard = true;
        protected float m_fL_max;
        protected bool m_bf_P_A_Standard = true;
        protected float m_ff_P_A;
        protected bool m_bdeltap_WE_Standard = true;
        protected float m_fdeltap_WE;
        protected bool m_bdeltap_App_Standard = true;
        protected float m_fdeltap_App;
        protected bool m_bdelta_p_WMZ_Standard = true;
        protected float m_fdelta_p_WMZ;
        protected bool m_bdelta_p_Stranga = true;
        protected float m_fdelta_p_Stranga;
        /// <summary>
        /// Starts at -1 so an untouched component reads as not given; Reset leaves it alone, and it
        /// is copied and serialized like the inputs above it.
        /// </summary>
        protected float m_fVdot_min_design = -1.0f;
        /// <summary>
        /// From here to m_fC2 the values are calculated. Reset zeroes all of them and the copy
        /// constructor copies them, but serialization neither writes nor reads them, so after
        /// loading they are 0 until the next calculation.
        /// </summary>
        protected float m_fVdot_A;
        protected float m_fVdot_min;
        protected float m_fRatioVdot_Z;
        protected float m_fMassFlowRateRatio;
        protected float m_fl_d;
        protected float m_fdeltap;
        protected float m_fdeltap_FBH;
        protected float m_fdeltap_RVTH;
        protected float m_fP_hydr;
        protected float m_fP_ref;
        protected float m_fP_Pump;
        protected float m_ff_e;
        protected float m_ff_Sch;
        protected float m_ff_Abgl;
        protected float m_fC1;
        protected float m_fC2;
        /// <summary>
        /// Neither monthly series is copied by the copy constructor or stored by GetObjectData; a
        /// clone or a loaded object gets fresh instances from these initializers or from the
        /// serialization constructor.
        /// </summary>
        protected P0MonthlyValue m_fW_Z_d_hydr = new P0MonthlyValue();
        protected P0MonthlyValue m_fe_Z_d_aux = new P0MonthlyValue();
        /// <summary>
        /// GetObjectData skips the results as well, and the serialization constructor creates an
        /// empty P58ResultsComponent, so ResultsEnergy is not null right after loading.
        /// </summary>
        [NonSerialized]
        protected P58ResultsComponent m_ResultsEnergy = new P58ResultsComponent();

        /// <summary>
        /// Overrides the base virtual, so code that clones through P0BaseClass gets a
        /// P58CircuitPumpComponent with this class's fields copied and not just the inherited ones.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P58CircuitPumpComponent(this);
        }

        /// <summary>
        /// Hides the base Clone; because the class lists ICloneable again, calls made through the
        /// ICloneable interface also land on this method.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P58CircuitPumpComponent CloneThis()
        {
            return new P58CircuitPumpComponent(this);
        }

        #region Constructors

        /// <summary>
        /// With a null source the base constructor still runs, and this object keeps its
        /// initializer defaults. Otherwise the clone takes the same strPumpID without raising the
        /// linked pump's reference count.
        /// </summary>
        public P58CircuitPumpComponent(P58CircuitPumpComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            // Strings are immutable, so sharing the ID string with the source is enough for an
            // independent copy.
            m_strPumpID = pExistingObject.m_strPumpID;
            m_enumPumpControl = pExistingObject.m_enumPumpControl;
            m_bIntermittendOperation = pExistingObject.m_bIntermittendOperation;
            m_bOverflowValve = pExistingObject.m_bOverflowValve;
            m_bHydraulicBalance = pExistingObject.m_bHydraulicBalance;
            m_bWaterContentLess150mL = pExistingObject.m_bWaterContentLess150mL;
            m_fEEI = pExistingObject.m_fEEI;
            m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;
            // If the source has no geometry, the clone keeps the empty P0Geometry from its own
            // field initializer rather than ending up with null.
            if (pExistingObject.m_Geometry != null) m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
            m_bL_max_Standard = pExistingObject.m_bL_max_Standard;
            m_fL_max = pExistingObject.m_fL_max;
            m_bf_P_A_Standard = pExistingObject.m_bf_P_A_Standard;
            m_ff_P_A = pExistingObject.m_ff_P_A;
            m_bdeltap_WE_Standard = pExistingObject.m_bdeltap_WE_Standard;
            m_fdeltap_WE = pExistingObject.m_fdeltap_WE;
            m_bdeltap_App_Standard = pExistingObject.m_bdeltap_App_Standard;
            m_fdeltap_App = pExistingObject.m_fdeltap_App;
            m_bdelta_p_WMZ_Standard = pExistingObject.m_bdelta_p_WMZ_Standard;
            m_fdelta_p_WMZ = pExistingObject.m_fdelta_p_WMZ;
            m_bdelta_p_Stranga = pExistingObject.m_bdelta_p_Stranga;
            m_fdelta_p_Stranga = pExistingObject.m_fdelta_p_Stranga;
            m_fVdot_min_design = pExistingObject.m_fVdot_min_design;
            m_fVdot_A = pExistingObject.m_fVdot_A;
            m_fVdot_min = pExistingObject.m_fVdot_min;
            m_fRatioVdot_Z = pExistingObject.m_fRatioVdot_Z;
            m_fMassFlowRateRatio = pExistingObject.m_fMassFlowRateRatio;
            m_fl_d = pExistingObject.m_fl_d;
            m_fdeltap = pExistingObject.m_fdeltap;
            m_fdeltap_FBH = pExistingObject.m_fdeltap_FBH;
            m_fdeltap_RVTH = pExistingObject.m_fdeltap_RVTH;
            m_fP_hydr = pExistingObject.m_fP_hydr;
            m_fP_ref = pExistingObject.m_fP_ref;
            m_fP_Pump = pExistingObject.m_fP_Pump;
            m_ff_e = pExistingObject.m_ff_e;
            m_ff_Sch = pExistingObject.m_ff_Sch;
            m_ff_Abgl = pExistingObject.m_ff_Abgl;
            m_fC1 = pExistingObject.m_fC1;
            m_fC2 = pExistingObject.m_fC2;
        }

        public P58CircuitPumpComponent()
        {
        }

        /// <summary>
        /// Sets only ID, name and building on the base fields. Everything else keeps its
        /// initializer value, so fVdot_min_design is -1, the six flags are true and no pump is
        /// linked.
        /// </summary>
        internal P58CircuitPumpComponent(string pID, string pName, DIN18599Building pBuilding)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_Building = pBuilding;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the values the distribution calculator derives (flows, pressures, powers,
        /// factors and the monthly auxiliary energy); the inputs and the design values stay.
        /// </summary>
        public void Reset()
        {
            // Zeroing every calculated value means a later run that skips a step leaves 0 there
            // instead of a figure from the previous run.
            m_fVdot_A = 0.0f;
            m_fVdot_min = 0.0f;
            m_fRatioVdot_Z = 0.0f;
            m_fMassFlowRateRatio = 0.0f;
            m_fl_d = 0.0f;
            m_fdeltap = 0.0f;
            m_fdeltap_FBH = 0.0f;
            m_fdeltap_RVTH = 0.0f;
            m_fP_hydr = 0.0f;
            m_fP_ref = 0.0f;
            m_fP_Pump = 0.0f;
            m_ff_e = 0.0f;
            m_ff_Sch = 0.0f;
            m_ff_Abgl = 0.0f;
            m_fC1 = 0.0f;
            m_fC2 = 0.0f;
            // The monthly objects are reset in place rather than replaced, so a reference obtained
            // earlier through fW_Z_d_hydr or fe_Z_d_aux sees the cleared values.
            m_fW_Z_d_hydr.Reset();
            m_fe_Z_d_aux.Reset();
            m_ResultsEnergy.Reset();
        }

        /// <summary>
        /// Gives up the reference to the pump object.
        /// </summary>
        internal void ReleasePump()
        {
            // Pump looks the ID up in the building, so an ID whose pump is no longer found leaves
            // the ID and all counts as they are. Otherwise, setting null lowers that pump's count
            // by one and clears the ID.
            if (m_strPumpID != null && Pump != null)
                Pump = null;
        }

        #endregion //Methods

        #region Links

        /// <summary>
        /// The pump object is looked up in the building on every read; the old pump loses one
        /// reference before the new one gains one.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public P58CircuitPump Pump
        {
            // Each read is a fresh lookup by ID in the building; code that needs the pump several
            // times can hold the returned object instead of reading the property again.
            get { return Building.GetHeatingCircuitPump(m_strPumpID); }
            set
            {
                // Example: pump A has count 2 and is linked here. Assigning B lowers A to 1 and
                // raises B by one. Assigning A again instead lowers A to 1 and raises it back to
                // 2, so re-assigning the same pump leaves its count unchanged.
                if (m_strPumpID != "" && m_strPumpID != null)
                {
                    P58CircuitPump oOld = Building.GetHeatingCircuitPump(m_strPumpID);
                    // An ID that no longer resolves to a pump is simply overwritten below, with no
                    // count lowered.
                    if (oOld != null)
                        oOld.iReferenceCount--;
                }
                if (value == null)
                {
                    // Stored as empty, matching the field's initial value, so the checks in this
                    // setter and in ReleasePump see no link afterwards.
                    m_strPumpID = "";
                    return;
                }
                m_strPumpID = value.strObjectID;
                value.iReferenceCount++;
            }
        }

        #endregion //Links

        #region Properties

        /// <summary>
        /// Raw access: setting the ID here changes the link without touching any reference count,
        /// unlike assigning through Pump.
        /// </summary>
        public string strPumpID
        {
            get { return m_strPumpID; }
            set { m_strPumpID = value; }
        }

        /// <summary>Kind of pump control (DIN V 18599-5, Table 38).</summary>
        public short enumPumpControl
        {
            get { return m_enumPumpControl; }
            set { m_enumPumpControl = value; }
        }

        public bool bIntermittendOperation
        {
            get { return m_bIntermittendOperation; }
            set { m_bIntermittendOperation = value; }
        }

        public bool bOverflowValve
        {
            get { return m_bOverflowValve; }
            set { m_bOverflowValve = value; }
        }

        public bool bHydraulicBalance
        {
            get { return m_bHydraulicBalance; }
            set { m_bHydraulicBalance = value; }
        }

        public bool bWaterContentLess150mL
        {
            get { return m_bWaterContentLess150mL; }
            set { m_bWaterContentLess150mL = value; }
        }

        /// <summary>Energy efficiency index of the pump.</summary>
        public float fEEI
        {
            get { return m_fEEI; }
            set { m_fEEI = value; }
        }

        public bool bAdoptGeometry
        {
            get { return m_bAdoptGeometry; }
            set { m_bAdoptGeometry = value; }
        }

        public P0Geometry Geometry
        {
            get { return m_Geometry; }
            set { m_Geometry = value; }
        }

        public bool bL_max_Standard
        {
            get { return m_bL_max_Standard; }
            set { m_bL_max_Standard = value; }
        }

        public float fL_max
        {
            get { return m_fL_max; }
            set { m_fL_max = value; }
        }

        public bool bf_P_A_Standard
        {
            get { return m_bf_P_A_Standard; }
            set { m_bf_P_A_Standard = value; }
        }

        public float ff_P_A
        {
            get { return m_ff_P_A; }
            set { m_ff_P_A = value; }
        }

        public bool bdeltap_WE_Standard
        {
            get { return m_bdeltap_WE_Standard; }
            set { m_bdeltap_WE_Standard = value; }
        }

        public float fdeltap_WE
        {
            get { return m_fdeltap_WE; }
            set { m_fdeltap_WE = value; }
        }

        public bool bdeltap_App_Standard
        {
            get { return m_bdeltap_App_Standard; }
            set { m_bdeltap_App_Standard = value; }
        }

        public float fdeltap_App
        {
            get { return m_fdeltap_App; }
            set { m_fdeltap_App = value; }
        }

        public bool bdelta_p_WMZ_Standard
        {
            get { return m_bdelta_p_WMZ_Standard; }
            set { m_bdelta_p_WMZ_Standard = value; }
        }

        public float fdelta_p_WMZ
        {
            get { return m_fdelta_p_WMZ; }
            set { m_fdelta_p_WMZ = value; }
        }

        public bool bdelta_p_Stranga
        {
            get { return m_bdelta_p_Stranga; }
            set { m_bdelta_p_Stranga = value; }
        }

        public float fdelta_p_Stranga
        {
            get { return m_fdelta_p_Stranga; }
            set { m_fdelta_p_Stranga = value; }
        }

        /// <summary>Design minimum flow; negative means not given.</summary>
        public float fVdot_min_design
        {
            get { return m_fVdot_min_design; }
            set { m_fVdot_min_design = value; }
        }

        /// <summary>Design flow in m³/h.</summary>
        public float fVdot_A
        {
            get { return m_fVdot_A; }
            set { m_fVdot_A = value; }
        }

        public float fVdot_min
        {
            get { return m_fVdot_min; }
            set { m_fVdot_min = value; }
        }

        public float fRatioVdot_Z
        {
            get { return m_fRatioVdot_Z; }
            set { m_fRatioVdot_Z = value; }
        }

        public float fMassFlowRateRatio
        {
            get { return m_fMassFlowRateRatio; }
            set { m_fMassFlowRateRatio = value; }
        }

        public float fl_d
        {
            get { return m_fl_d; }
            set { m_fl_d = value; }
        }

        public float fdeltap
        {
            get { return m_fdeltap; }
            set { m_fdeltap = value; }
        }

        public float fdeltap_FBH
        {
            get { return m_fdeltap_FBH; }
            set { m_fdeltap_FBH = value; }
        }

        public float fdeltap_RVTH
        {
            get { return m_fdeltap_RVTH; }
            set { m_fdeltap_RVTH = value; }
        }

        /// <summary>Hydraulic power in W.</summary>
        public float fP_hydr
        {
            get { return m_fP_hydr; }
            set { m_fP_hydr = value; }
        }

        public float fP_ref
        {
            get { return m_fP_ref; }
            set { m_fP_ref = value; }
        }

        public float fP_Pump
        {
            get { return m_fP_Pump; }
            set { m_fP_Pump = value; }
        }

        public float ff_e
        {
            get { return m_ff_e; }
            set { m_ff_e = value; }
        }

        public float ff_Sch
        {
            get { return m_ff_Sch; }
            set { m_ff_Sch = value; }
        }

        public float ff_Abgl
        {
            get { return m_ff_Abgl; }
            set { m_ff_Abgl = value; }
        }

        public float fC1
        {
            get { return m_fC1; }
            set { m_fC1 = value; }
        }

        public float fC2
        {
            get { return m_fC2; }
            set { m_fC2 = value; }
        }

        /// <summary>Monthly hydraulic energy in kWh.</summary>
        public P0MonthlyValue fW_Z_d_hydr
        {
            get { return m_fW_Z_d_hydr; }
            set { m_fW_Z_d_hydr = value; }
        }

        /// <summary>Monthly expenditure factor of the pump.</summary>
        public P0MonthlyValue fe_Z_d_aux
        {
            get { return m_fe_Z_d_aux; }
            set { m_fe_Z_d_aux = value; }
        }

        /// <summary>Monthly auxiliary energy of the pump; results are not saved.</summary>
        public P58ResultsComponent ResultsEnergy
        {
            get { return m_ResultsEnergy; }
            set { m_ResultsEnergy = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// The base constructor has already restored the inherited fields, and this body reads only
        /// the inputs. Each name must match the one GetObjectData writes, because SerializationInfo
        /// throws when a requested name is missing.
        /// </summary>
        protected P58CircuitPumpComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_strPumpID = info.GetString("m_strPumpID");
            m_enumPumpControl = info.GetInt16("m_enumPumpControl");
            m_bIntermittendOperation = info.GetBoolean("m_bIntermittendOperation");
            m_bOverflowValve = info.GetBoolean("m_bOverflowValve");
            m_bHydraulicBalance = info.GetBoolean("m_bHydraulicBalance");
            m_bWaterContentLess150mL = info.GetBoolean("m_bWaterContentLess150mL");
            m_fEEI = info.GetSingle("m_fEEI");
            m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");
            m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
            m_bL_max_Standard = info.GetBoolean("m_bL_max_Standard");
            m_fL_max = info.GetSingle("m_fL_max");
            m_bf_P_A_Standard = info.GetBoolean("m_bf_P_A_Standard");
            m_ff_P_A = info.GetSingle("m_ff_P_A");
            m_bdeltap_WE_Standard = info.GetBoolean("m_bdeltap_WE_Standard");
            m_fdeltap_WE = info.GetSingle("m_fdeltap_WE");
            m_bdeltap_App_Standard = info.GetBoolean("m_bdeltap_App_Standard");
            m_fdeltap_App = info.GetSingle("m_fdeltap_App");
            m_bdelta_p_WMZ_Standard = info.GetBoolean("m_bdelta_p_WMZ_Standard");
            m_fdelta_p_WMZ = info.GetSingle("m_fdelta_p_WMZ");
            m_bdelta_p_Stranga = info.GetBoolean("m_bdelta_p_Stranga");
            m_fdelta_p_Stranga = info.GetSingle("m_fdelta_p_Stranga");
            // The design minimum flow is restored with the inputs, so a saved -1 comes back as not
            // given.
            m_fVdot_min_design = info.GetSingle("m_fVdot_min_design");
            // Calculated values are not stored, so the monthly series and results start empty
            // here, just as they do for a newly created component.
            m_fW_Z_d_hydr = new P0MonthlyValue();
            m_fe_Z_d_aux = new P0MonthlyValue();
            m_ResultsEnergy = new P58ResultsComponent();
            // The saved version number is never consulted; the field is simply set to the current
            // value.
            m_SerVersionP58CircuitPumpComponent = 10702;
        }

        /// <summary>
        /// Hides the base method, but because the class lists ISerializable itself, a formatter
        /// calls this one, which in turn calls the base to write the inherited fields. Entries are
        /// found by name, so writing the version ahead of the base entries needs no fixed position.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58CircuitPumpComponent", m_SerVersionP58CircuitPumpComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_strPumpID", m_strPumpID);
            info.AddValue("m_enumPumpControl", m_enumPumpControl);
            info.AddValue("m_bIntermittendOperation", m_bIntermittendOperation);
            info.AddValue("m_bOverflowValve", m_bOverflowValve);
            info.AddValue("m_bHydraulicBalance", m_bHydraulicBalance);
            info.AddValue("m_bWaterContentLess150mL", m_bWaterContentLess150mL);
            info.AddValue("m_fEEI", m_fEEI);
            info.AddValue("m_bAdoptGeometry", m_bAdoptGeometry);
            info.AddValue("m_Geometry", m_Geometry);
            info.AddValue("m_bL_max_Standard", m_bL_max_Standard);
            info.AddValue("m_fL_max", m_fL_max);
            info.AddValue("m_bf_P_A_Standard", m_bf_P_A_Standard);
            info.AddValue("m_ff_P_A", m_ff_P_A);
            info.AddValue("m_bdeltap_WE_Standard", m_bdeltap_WE_Standard);
            info.AddValue("m_fdeltap_WE", m_fdeltap_WE);
            info.AddValue("m_bdeltap_App_Standard", m_bdeltap_App_Standard);
            info.AddValue("m_fdeltap_App", m_fdeltap_App);
            info.AddValue("m_bdelta_p_WMZ_Standard", m_bdelta_p_WMZ_Standard);
            info.AddValue("m_fdelta_p_WMZ", m_fdelta_p_WMZ);
            info.AddValue("m_bdelta_p_Stranga", m_bdelta_p_Stranga);
            info.AddValue("m_fdelta_p_Stranga", m_fdelta_p_Stranga);
            info.AddValue("m_fVdot_min_design", m_fVdot_min_design);
        }

        #endregion //Serialization
    }
}
