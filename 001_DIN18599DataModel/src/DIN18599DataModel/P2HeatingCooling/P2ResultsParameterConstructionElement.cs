/*
 * Holds the input parameters of construction elements and fenestration systems, and the result
 * objects of the heat balance for heating and cooling. The two parameter classes are plain
 * property bags, and the fenestration class adds glazing values and four effective-transmittance
 * objects to the base set. The result classes form a tree: P2ResultsSinksAndSources owns one
 * P2ResultsSources and one P2ResultsSinks, and each of those owns transmission, ventilation, solar
 * and internal parts. Sinks, Sources, SolarRadiation and Transmission compute their total in AddUp
 * by summing their parts into the inherited fValue. AddUp only reads the children's current
 * fValue, so totals must be built from the leaves upward. The copy constructors create new child
 * objects rather than sharing the source's, and the ISerializable classes write their children
 * under fixed keys that their serialization constructor reads back by name.
 */
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Serialization;


namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// Exposed to COM with an automatically generated dual interface, so every public property
    /// below becomes part of that interface, and reordering or renaming public members changes what
    /// COM clients see.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsParameterConstructionElement
    {
        #region Properties
        public bool bConsiderThisCEForFurtherIterations
        { get; set; }
        public float fA_net
        { get; set; }
        public float fA_tot
        { get; set; }
        public float fU
        { get; set; }
        public float fU_Ref
        { get; set; }
        public float fU_Max
        { get; set; }
        public float fDeltaU_wb
        { get; set; }
        public float fFx
        { get; set; }
        public float fAlpha
        { get; set; }
        public float fR_se
        { get; set; }
        public float fepsilon
        { get; set; }
        public float fF_w
        { get; set; }
        public float fg_TI
        { get; set; }
        public float fR_e
        { get; set; }
        public float fF_F
        { get; set; }
        /// <summary>
        /// ff_neig is the only numeric parameter with a non-zero default, starting at 1.0f, while
        /// every other float here starts at 0 until it is set.
        /// </summary>
        public float ff_neig
        { get; set; } = 1.0f;
        public bool bHasSolarGains
        { get; set; }
        public bool bConsistencyCheckDone
        { get; set; }
        public bool bPassThroughForReferenceBuilding
        { get; set; }
        /// <summary>
        /// XmlSerializer writes each list entry as an element named LCACalculationData.
        /// ComVisible(false) keeps this generic list out of the COM interface, because COM cannot
        /// expose List&lt;T&gt;. The list is created empty, so entries can be added at once unless
        /// the setter replaces it with null.
        /// </summary>
        [XmlArrayItem("LCACalculationData")]
        [System.Runtime.InteropServices.ComVisible(false)]
        public List<DIN18599DataModel.LCA.LCACalculationData> theLCACalculationData
        { get; set; } = new List<DIN18599DataModel.LCA.LCACalculationData>();
        #endregion

    }

    /// <summary>
    /// Inherits every construction-element parameter, so a fenestration system can be stored and
    /// passed wherever a P2ResultsParameterConstructionElement is expected.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsParameterFenestrationSystem : P2ResultsParameterConstructionElement
    {
        #region Vars
        private float m_fg;
        private float m_fg_Ref;
        private float m_ftau_D_65_SNA;
        private float m_ftau_D_65_SNA_Ref;
        /// <summary>
        /// Unlike the four private fields above, these are protected, so derived classes can write
        /// the backing fields directly without going through the properties.
        /// </summary>
        protected float m_ftau_eff_D65_SNA;
        protected float m_fI_V;
        /// <summary>
        /// fg_tot and fF_V start at -1.0f rather than 0, and a reader gets that value back as long
        /// as neither property has been set.
        /// </summary>
        protected float m_fg_tot = -1.0f;
        protected float m_fF_V = -1.0f;
        /// <summary>
        /// Each instance creates its own four transmittance objects, one for each winter/summer and
        /// heating/cooling pair, so the getters return a usable object without a null check until a
        /// setter replaces it.
        /// </summary>
        protected P2EffectiveTotalEnergyTransmittance m_g_eff_winter_heating = new P2EffectiveTotalEnergyTransmittance();
        protected P2EffectiveTotalEnergyTransmittance m_g_eff_summer_heating = new P2EffectiveTotalEnergyTransmittance();
        protected P2EffectiveTotalEnergyTransmittance m_g_eff_winter_cooling = new P2EffectiveTotalEnergyTransmittance();
        protected P2EffectiveTotalEnergyTransmittance m_g_eff_summer_cooling = new P2EffectiveTotalEnergyTransmittance();

        #endregion
        #region Constructor

        public P2ResultsParameterFenestrationSystem() : base()
        {
        }
        #endregion
        #region Getter/Setter
        public float fg
        { get => m_fg; set => m_fg = value; }
        public float fg_Ref
        { get => m_fg_Ref; set => m_fg_Ref = value; }
        public float ftau_D_65_SNA
        { get => m_ftau_D_65_SNA; set => m_ftau_D_65_SNA = value; }
        public float ftau_D_65_SNA_Ref
        { get => m_ftau_D_65_SNA_Ref; set => m_ftau_D_65_SNA_Ref = value; }
        public float ftau_eff_D65_SNA
        { get => m_ftau_eff_D65_SNA; set => m_ftau_eff_D65_SNA = value; }
        public float fg_tot
        { get => m_fg_tot; set => m_fg_tot = value; }
        public float fF_V
        { get => m_fF_V; set => m_fF_V = value; }
        public P2EffectiveTotalEnergyTransmittance g_eff_winter_heating
        {
            get { return m_g_eff_winter_heating; }
            set { m_g_eff_winter_heating = value; }
        }
        public P2EffectiveTotalEnergyTransmittance g_eff_summer_heating
        {
            get { return m_g_eff_summer_heating; }
            set { m_g_eff_summer_heating = value; }
        }
        public P2EffectiveTotalEnergyTransmittance g_eff_winter_cooling
        {
            get { return m_g_eff_winter_cooling; }
            set { m_g_eff_winter_cooling = value; }
        }
        public P2EffectiveTotalEnergyTransmittance g_eff_summer_cooling
        {
            get { return m_g_eff_summer_cooling; }
            set { m_g_eff_summer_cooling = value; }
        }
        public float fI_V
        { get => m_fI_V; set => m_fI_V = value; }
        #endregion
    }

    #region P2ResultsSinks
    /// <summary>
    /// Represents the sinks of [Wh] or [Wh/d] in the calculation boundary for heat, 
    /// i.e. the thermal energy the zone cannot keep by itself. This is the sum of
    /// transmission energy
    /// ventilation energy
    /// solar energy
    /// internal energy
    /// [Wh] or [Wh/d]
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsSinks : P0ResultsBaseClass, ISerializable, ICloneable
    {
        #region Member Variables

        /// <summary>
        /// A plain float that AddUp adds to the total alongside the four sub-results. The copy
        /// constructor and serialization carry it as well.
        /// </summary>
        private float m_fdelta_Q_C_sink = 0.0f;
        /// <summary>
        /// Written as the first entry by GetObjectData. The serialization constructor does not read
        /// it back and simply sets the same constant again.
        /// </summary>
        private int mVersion = 10702;

        /// <summary>
        /// [NonSerialized] does not keep these out of the stream. Because the class implements
        /// ISerializable, the formatter stores exactly what GetObjectData adds, and that method
        /// adds all four sub-results by key.
        /// </summary>
        [NonSerialized]
        private P2ResultsTransmission m_Q_T = new P2ResultsTransmission();

        [NonSerialized]
        private P2ResultsVentilation m_Q_V = new P2ResultsVentilation();

        [NonSerialized]
        private P2ResultsInternalSinks m_Q_I_sink = new P2ResultsInternalSinks();

        [NonSerialized]
        private P2ResultsSolarRadiation m_Q_S = new P2ResultsSolarRadiation();

        #endregion
        #region Constructors and Finalizers

        public P2ResultsSinks()
        {
        }
        #endregion
        #region Clone

        /// <summary>
        /// ICloneable entry point that returns the same deep copy as CloneThis, typed as Object.
        /// </summary>
        public Object Clone()
        {
            return CloneThis();
        }
        public P2ResultsSinks CloneThis()
        {
            return new P2ResultsSinks(this);
        }
        /// <summary>
        /// Builds new sub-result objects from the source's, so changing a clone's Q_T never alters
        /// the original. pSource must not be null, because its fields are read directly.
        /// </summary>
        public P2ResultsSinks(P2ResultsSinks pSource) : base(pSource)
        {
            m_Q_T = new P2ResultsTransmission(pSource.m_Q_T);
            m_Q_V = new P2ResultsVentilation(pSource.m_Q_V);
            m_Q_I_sink = new P2ResultsInternalSinks(pSource.m_Q_I_sink);
            m_Q_S = new P2ResultsSolarRadiation(pSource.m_Q_S);
            m_fdelta_Q_C_sink = pSource.m_fdelta_Q_C_sink;
        }

        #endregion
        #region Public Methods and Operators

        /// <summary>
        /// The setters store the given object as is, so an assigned sub-result is shared with the
        /// caller. Assigning null makes AddUp throw when it reads that child's fValue.
        /// </summary>
        public P2ResultsTransmission Q_T { get => m_Q_T; set => m_Q_T = value; }
        public P2ResultsVentilation Q_V { get => m_Q_V; set => m_Q_V = value; }
        public P2ResultsInternalSinks Q_I_sink { get => m_Q_I_sink; set => m_Q_I_sink = value; }
        public P2ResultsSolarRadiation Q_S { get => m_Q_S; set => m_Q_S = value; }
        public float fdelta_Q_C_sink { get => m_fdelta_Q_C_sink; set => m_fdelta_Q_C_sink = value; }

        /// <summary>
        /// Clears nothing: the sub-results, fdelta_Q_C_sink and fValue all keep their current
        /// values.
        /// </summary>
        public override void Reset()
        {
            // Nothing to do here
        }
        /// <summary>
        /// Sums the fValue of the four sub-results plus fdelta_Q_C_sink without calling their
        /// AddUp, so each sub-result must already hold its total. For example, Q_T 120, Q_V 80,
        /// Q_I_sink 10, Q_S 5 and a delta of 2 give an fValue of 217.
        /// </summary>
        public override void AddUp()
        {
            fValue = m_Q_T.fValue + m_Q_V.fValue + m_Q_I_sink.fValue + m_Q_S.fValue + m_fdelta_Q_C_sink;
        }

        #endregion

        #region Serialization

        /// <summary>
        /// Reads entries under the same keys that GetObjectData writes. GetValue and GetSingle
        /// throw on a missing key, so renaming a key breaks reading streams already written.
        /// </summary>
        protected P2ResultsSinks(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            m_Q_T = (P2ResultsTransmission)info.GetValue("m_Q_T", typeof(P2ResultsTransmission));
            m_Q_V = (P2ResultsVentilation)info.GetValue("m_Q_V", typeof(P2ResultsVentilation));
            m_Q_I_sink = (P2ResultsInternalSinks)info.GetValue("m_Q_I_sink", typeof(P2ResultsInternalSinks));
            m_Q_S = (P2ResultsSolarRadiation)info.GetValue("m_Q_S", typeof(P2ResultsSolarRadiation));
            m_fdelta_Q_C_sink = info.GetSingle("m_fdelta_Q_C_sink");
            mVersion = 10702;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version entry comes first under a key carrying the class name, then the
            // base-class entries, then this class's own values.
            info.AddValue("m_SerVersionP2ResultsSinks", mVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_Q_T", m_Q_T);
            info.AddValue("m_Q_V", m_Q_V);
            info.AddValue("m_Q_I_sink", m_Q_I_sink);
            info.AddValue("m_Q_S", m_Q_S);
            info.AddValue("m_fdelta_Q_C_sink", m_fdelta_Q_C_sink);
        }


        #endregion
    }
    #endregion

    #region P2ResultsSinksAndSources
    /// <summary>
    /// Represents the used thermal energy (positive) or the used cold energy of
    /// [Wh] or [Wh/d]. That is the thermal/cold energy used in the calculation
    /// boundary for heat. 
    /// [Wh] or [Wh/d]
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsSinksAndSources : P0ResultsBaseClass, ISerializable, ICloneable
    {
        #region Member Variables
        /// <summary>
        /// The two type codes are kept as raw short values, and neither the constructor nor the
        /// properties check the range of the values they are given.
        /// </summary>
        private short m_enumTypeNetEnergy;
        private short m_enumTypeOperating;
        private float m_ftheta_i;
        private short m_sMonth;
        private float m_fdelta_Q_C_b;

        private int mVersion = 10702;
        /// <summary>
        /// As in P2ResultsSinks, GetObjectData writes these four children explicitly, so they are
        /// serialized despite the attribute.
        /// </summary>
        [NonSerialized]
        private P2ResultsUtilisationFactor m_eta = new P2ResultsUtilisationFactor();

        [NonSerialized]
        private P2ResultsSources m_Q_source = new P2ResultsSources();

        [NonSerialized]
        private P2ResultsSinks m_Q_sink = new P2ResultsSinks();

        [NonSerialized]
        private P2HeatTransferCoefficientVentilation m_H_V = new P2HeatTransferCoefficientVentilation();
        #endregion

        #region Constructors and Finalizers

        /// <summary>
        /// Calls Reset, which replaces the four child objects built by the field initializers with
        /// new empty ones. The month, the type codes and the floats stay at 0.
        /// </summary>
        public P2ResultsSinksAndSources()
        {
            Reset();
        }



        /// <summary>
        /// Reset only renews the four children, so the month and type codes stored first survive
        /// it.
        /// </summary>
        public P2ResultsSinksAndSources(short pMonth, short pTypeNetEnergy, short pTypeOperating)
        {
            m_sMonth = pMonth;
            m_enumTypeNetEnergy = pTypeNetEnergy;
            m_enumTypeOperating = pTypeOperating;
            Reset();
        }
        #endregion
        #region Clone

        public Object Clone()
        {
            return CloneThis();
        }
        public P2ResultsSinksAndSources CloneThis()
        {
            return new P2ResultsSinksAndSources(this);
        }
        /// <summary>
        /// Copies the five scalars and builds new copies of all four children, including H_V, so
        /// the clone shares no result object with its source.
        /// </summary>
        public P2ResultsSinksAndSources(P2ResultsSinksAndSources pSource) : base(pSource)
        {
            m_enumTypeNetEnergy = pSource.m_enumTypeNetEnergy;
            m_enumTypeOperating = pSource.m_enumTypeOperating;
            m_ftheta_i = pSource.m_ftheta_i;
            m_sMonth = pSource.m_sMonth;
            m_fdelta_Q_C_b = pSource.m_fdelta_Q_C_b;

            m_eta = new P2ResultsUtilisationFactor(pSource.m_eta);
            m_Q_source = new P2ResultsSources(pSource.m_Q_source);
            m_Q_sink = new P2ResultsSinks(pSource.m_Q_sink);
            m_H_V = new P2HeatTransferCoefficientVentilation(pSource.m_H_V);
        }
        #endregion
        #region Methods and Operators
        public short enumTypeNetEnergy { get => m_enumTypeNetEnergy; set => m_enumTypeNetEnergy = value; }
        public short enumTypeOperating { get => m_enumTypeOperating; set => m_enumTypeOperating = value; }
        public P2ResultsUtilisationFactor eta { get => m_eta; set => m_eta = value; }
        public P2ResultsSources Q_source { get => m_Q_source; set => m_Q_source = value; }
        public P2ResultsSinks Q_sink { get => m_Q_sink; set => m_Q_sink = value; }
        /// <summary>
        /// [Wh/d]
        /// </summary>
        public float fdelta_Q_C_b { get => m_fdelta_Q_C_b; set => m_fdelta_Q_C_b = value; }
        public float ftheta_i { get => m_ftheta_i; set => m_ftheta_i = value; }

        /// <summary>
        /// Replaces the four children with new objects instead of clearing them. References
        /// obtained earlier through eta, Q_source, Q_sink or H_V therefore keep their old values.
        /// ftheta_i, sMonth, fdelta_Q_C_b and the type codes are left untouched.
        /// </summary>
        public override void Reset()
        {
            m_eta = new P2ResultsUtilisationFactor();
            m_Q_source = new P2ResultsSources();
            m_Q_sink = new P2ResultsSinks();
            m_H_V = new P2HeatTransferCoefficientVentilation();
        }
        /// <summary>
        /// Computes nothing: fValue is not derived from Q_source or Q_sink here, and their own
        /// AddUp is not triggered.
        /// </summary>
        public override void AddUp()
        {

        }
        public short sMonth { get => m_sMonth; set => m_sMonth = value; }
        public P2HeatTransferCoefficientVentilation H_V { get => m_H_V; set => m_H_V = value; }
        #endregion
        #region Serialization
        /// <summary>
        /// Reads the same nine keys that GetObjectData writes, in a different order. This works
        /// because SerializationInfo looks entries up by name. The version entry is not read.
        /// </summary>
        protected P2ResultsSinksAndSources(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            // Read back as Int16 to match the short values that AddValue stored.
            m_enumTypeNetEnergy = info.GetInt16("m_enumTypeNetEnergy");
            m_enumTypeOperating = info.GetInt16("m_enumTypeOperating");
            m_eta = (P2ResultsUtilisationFactor)info.GetValue("m_eta", typeof(P2ResultsUtilisationFactor));
            m_Q_source = (P2ResultsSources)info.GetValue("m_Q_source", typeof(P2ResultsSources));
            m_Q_sink = (P2ResultsSinks)info.GetValue("m_Q_sink", typeof(P2ResultsSinks));
            m_ftheta_i = info.GetSingle("m_ftheta_i");
            m_sMonth = info.GetInt16("m_sMonth");
            m_H_V = (P2HeatTransferCoefficientVentilation)info.GetValue("m_H_V", typeof(P2HeatTransferCoefficientVentilation));
            m_fdelta_Q_C_b = info.GetSingle("m_fdelta_Q_C_b");
            mVersion = 10702;
        }
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2ResultsSinksAndSources", mVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_enumTypeNetEnergy", m_enumTypeNetEnergy);
            info.AddValue("m_enumTypeOperating", m_enumTypeOperating);
            info.AddValue("m_eta", m_eta);
            info.AddValue("m_Q_source", m_Q_source);
            info.AddValue("m_Q_sink", m_Q_sink);
            info.AddValue("m_ftheta_i", m_ftheta_i);
            info.AddValue("m_sMonth", m_sMonth);
            info.AddValue("m_H_V", m_H_V);
            info.AddValue("m_fdelta_Q_C_b", m_fdelta_Q_C_b);
        }
        #endregion

    }
    #endregion

    /// <summary>
    /// Represents the solar radiation positive to increase temperature in the zone or negative to 
    /// transport heat out of the zone [Wh] oder [Wh/d]. 
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsSolarRadiation : P0ResultsBaseClass, ISerializable, ICloneable
    {
        #region Member Variables

        private int mVersion = 10702;
        /// <summary>
        /// The three solar components that AddUp adds together. Reset and the copy constructor
        /// handle each of them by name.
        /// </summary>
        private float m_fQ_s_tr = 0.0f;
        private float m_fQ_s_op = 0.0f;
        private float m_fQ_s_op_TI = 0.0f;
        #endregion

        #region Constructors and Finalizers

        public P2ResultsSolarRadiation()
        {
        }
        #endregion
        #region Clone

        public Object Clone()
        {
            return CloneThis();
        }
        public P2ResultsSolarRadiation CloneThis()
        {
            return new P2ResultsSolarRadiation(this);
        }
        /// <summary>
        /// Copies the three components after the base-class copy. Nothing is shared, because all
        /// three are plain floats.
        /// </summary>
        public P2ResultsSolarRadiation(P2ResultsSolarRadiation pSource) : base(pSource)
        {
            m_fQ_s_tr = pSource.m_fQ_s_tr;
            m_fQ_s_op = pSource.m_fQ_s_op;
            m_fQ_s_op_TI = pSource.m_fQ_s_op_TI;
        }
        #endregion
        #region Methods and Operators

        public float fQ_s_tr { get => m_fQ_s_tr; set => m_fQ_s_tr = value; }
        public float fQ_s_op { get => m_fQ_s_op; set => m_fQ_s_op = value; }
        public float fQ_s_op_TI { get => m_fQ_s_op_TI; set => m_fQ_s_op_TI = value; }

        /// <summary>
        /// implements the virtual function of the base class.
        /// resets all members of this class to zero.
        /// </summary>
        public override void Reset()
        {
            // fValue is cleared together with the components, so the total does not keep an old
            // sum until the next AddUp.
            fValue = 0.0f;
            m_fQ_s_tr = 0.0f;
            m_fQ_s_op = 0.0f;
            m_fQ_s_op_TI = 0.0f;
        }
        public override void AddUp()
        {
            // For example, 300 + 40 + 10 gives 350. Nothing is clamped, so negative components,
            // which the class summary allows for heat leaving the zone, lower the total.
            fValue = m_fQ_s_tr + m_fQ_s_op + m_fQ_s_op_TI;
        }
        #endregion
        #region Serialization
        /// <summary>
        /// GetSingle throws if a stream lacks any of the three component keys.
        /// </summary>
        protected P2ResultsSolarRadiation(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            m_fQ_s_tr = info.GetSingle("m_fQ_s_tr");
            m_fQ_s_op = info.GetSingle("m_fQ_s_op");
            m_fQ_s_op_TI = info.GetSingle("m_fQ_s_op_TI");

            mVersion = 10702;
        }
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Version first, then base-class entries, then the three components under the keys
            // that the serialization constructor expects.
            info.AddValue("m_SerVersionP2ResultsSolarRadiation", mVersion);
            base.GetObjectData(info, context);
            info.AddValue("m_fQ_s_tr", m_fQ_s_tr);
            info.AddValue("m_fQ_s_op", m_fQ_s_op);
            info.AddValue("m_fQ_s_op_TI", m_fQ_s_op_TI);
        }
        #endregion
    }

    #region P2ResultsSources
    /// <summary>
    /// Represents the sources of [Wh] or [Wh/d] in the calculation boundary for heat. 
    /// This is the sum of
    /// solar energy
    /// transmission energy
    /// ventilation energy
    /// internal energy
    /// [Wh] or [Wh/d]
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsSources : P0ResultsBaseClass, ISerializable, ICloneable
    {
        #region Member Variables

        private int mVersion = 10702;

        /// <summary>
        /// As in P2ResultsSinks, GetObjectData adds these by name, so they are written despite
        /// [NonSerialized].
        /// </summary>
        [NonSerialized]
        private P2ResultsSolarRadiation m_Q_S = new P2ResultsSolarRadiation();

        [NonSerialized]
        private P2ResultsTransmission m_Q_T = new P2ResultsTransmission();

        [NonSerialized]
        private P2ResultsVentilation m_Q_V = new P2ResultsVentilation();

        [NonSerialized]
        private P2ResultsInternalSources m_Q_I_source = new P2ResultsInternalSources();





        #endregion

        #region Constructors and Finalizers

        public P2ResultsSources()
        {
        }
        #endregion

        #region Clone

        public Object Clone()
        {
            return CloneThis();
        }
        public P2ResultsSources CloneThis()
        {
            return new P2ResultsSources(this);
        }
 
        /// <summary>
        /// Creates new copies of all four children, so AddUp on a clone and on its source work on
        /// separate objects.
        /// </summary>
        public P2ResultsSources(P2ResultsSources pSource) : base(pSource)
        {
            m_Q_S = new P2ResultsSolarRadiation(pSource.m_Q_S);
            m_Q_T = new P2ResultsTransmission(pSource.m_Q_T);
            m_Q_V = new P2ResultsVentilation(pSource.m_Q_V);
            m_Q_I_source = new P2ResultsInternalSources(pSource.m_Q_I_source);
        }
        #endregion

        #region Methods and Operators

        public P2ResultsSolarRadiation Q_S { get => m_Q_S; set => m_Q_S = value; }
        public P2ResultsTransmission Q_T { get => m_Q_T; set => m_Q_T = value; }
        public P2ResultsVentilation Q_V { get => m_Q_V; set => m_Q_V = value; }
        public P2ResultsInternalSources Q_I_source { get => m_Q_I_source; set => m_Q_I_source = value; }

        /// <summary>
        /// Clears nothing, just like P2ResultsSinks.Reset; the children and fValue keep their
        /// values.
        /// </summary>
        public override void Reset()
        {
            // do nothing.
        }

        public override void AddUp()
        {
            // Reads the four children's current fValue. For example, Q_S 50, Q_T 20, Q_V 0 and
            // Q_I_source 130 give 200. A child whose AddUp has not run contributes whatever fValue
            // it holds, which is 0 for a new P2ResultsSolarRadiation or P2ResultsTransmission.
            fValue = m_Q_S.fValue + m_Q_T.fValue + m_Q_V.fValue + m_Q_I_source.fValue;
        }
        #endregion

        #region Serialization

        /// <summary>
        /// Looks up the four children by the keys that GetObjectData writes. The version entry is
        /// ignored and mVersion is reset to the constant.
        /// </summary>
        protected P2ResultsSources(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            m_Q_S = (P2ResultsSolarRadiation)info.GetValue("m_Q_S", typeof(P2ResultsSolarRadiation));
            m_Q_T = (P2ResultsTransmission)info.GetValue("m_Q_T", typeof(P2ResultsTransmission));
            m_Q_V = (P2ResultsVentilation)info.GetValue("m_Q_V", typeof(P2ResultsVentilation));
            m_Q_I_source = (P2ResultsInternalSources)info.GetValue("m_Q_I_source", typeof(P2ResultsInternalSources));
            mVersion = 10702;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2ResultsSources", mVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_Q_S", m_Q_S);
            info.AddValue("m_Q_T", m_Q_T);
            info.AddValue("m_Q_V", m_Q_V);
            info.AddValue("m_Q_I_source", m_Q_I_source);
        }

        #endregion
    }
    #endregion

    /// <summary>
    /// Represents the transmission energy for the zone. The directions are
    /// Heat out of zone : 	Heat into zone
    /// [Wh] or [Wh/d]
    /// </summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsTransmission : P0ResultsBaseClass, ICloneable
    {
        #region Member Variables
        /// <summary>
        /// The five transmission components. Reset zeroes each of them, the copy constructor copies
        /// each, and AddUp adds them all.
        /// </summary>
        private float m_fQ_T_e = 0.0f;
        private float m_fQ_T_u = 0.0f;
        private float m_fQ_T_z = 0.0f;
        private float m_fQ_T_s = 0.0f;
        private float m_fQ_T_WB = 0.0f;
        #endregion

        #region Constructors and Finalizers

        public P2ResultsTransmission()
        {
        }
        #endregion

        #region Clone

        public Object Clone()
        {
            return CloneThis();
        }

        public P2ResultsTransmission CloneThis()
        {
            return new P2ResultsTransmission(this);
        }
        public P2ResultsTransmission(P2ResultsTransmission pSource) : base(pSource)
        {
            m_fQ_T_e = pSource.m_fQ_T_e;
            m_fQ_T_u = pSource.m_fQ_T_u;
            m_fQ_T_z = pSource.m_fQ_T_z;
            m_fQ_T_s = pSource.m_fQ_T_s;
            m_fQ_T_WB = pSource.m_fQ_T_WB;
        }
        #endregion
        #region Methods and Operators

        public float fQ_T_e { get => m_fQ_T_e; set => m_fQ_T_e = value; }
        public float fQ_T_u { get => m_fQ_T_u; set => m_fQ_T_u = value; }
        public float fQ_T_z { get => m_fQ_T_z; set => m_fQ_T_z = value; }
        public float fQ_T_s { get => m_fQ_T_s; set => m_fQ_T_s = value; }
        public float fQ_T_WB { get => m_fQ_T_WB; set => m_fQ_T_WB = value; }

        /// <summary>
        /// resets all members of this class to zero.
        /// </summary>
        public override void Reset()
        {
            // fValue is zeroed together with the components, so a stale total cannot survive until
            // the next AddUp.
            fValue = 0.0f;
            m_fQ_T_e = 0.0f;
            m_fQ_T_u = 0.0f;
            m_fQ_T_z = 0.0f;
            m_fQ_T_s = 0.0f;
            m_fQ_T_WB = 0.0f;
        }

        public override void AddUp()
        {
            // For example, Q_T_e 500, Q_T_u 100, Q_T_z 0, Q_T_s 60 and Q_T_WB 40 sum to 700.
            fValue = m_fQ_T_e + m_fQ_T_u + m_fQ_T_z + m_fQ_T_s + m_fQ_T_WB;
        }
        #endregion
    }

    }
