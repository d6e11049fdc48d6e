/*
 * Holds the inputs and monthly results of one photovoltaic generator. Several inputs come as a
 * working value plus a given value, where -1 means not given. Shading and the given production are
 * monthly values, and the given production is null while the production is to be calculated. The
 * copy constructor, the deserialization constructor and GetObjectData each list the same fields,
 * so a new input must be added in all three, under one key name if it is saved. E_sol and
 * Q_f_prod_PV are results and start empty after a copy or a load.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.LCA;

namespace DIN18599DataModel.P9Renewable
{
    /// <summary>
    /// Photovoltaic generator (DIN V 18599-9): orientation and incline, module type, technology and ventilation, area and peak power (calculated or given as design values), performance factor, degradation and shading. The calculator fills the solar irradiation E_sol and the production Q_f_prod_PV; a given production Q_f_prod_PV_design is used instead when set.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9RenewableGeneratorPV : P9RenewableGenerator, ISerializable, ICloneable
    {
        /// <summary>
        /// Goes through the copy constructor, which decides what a clone shares with its source and
        /// what it copies.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P9RenewableGeneratorPV(this);
        }

        /// <summary>
        /// Hides the inherited Clone. A call through a variable typed as a base class reaches the
        /// hidden method, while a call through ICloneable reaches this one because the class lists
        /// ICloneable again.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P9RenewableGeneratorPV CloneThis()
        {
            return new P9RenewableGeneratorPV(this);
        }

        private int m_SerVersionP9RenewableGeneratorPV = 10702;

        /// <summary>orientation (P0Enums.Orientations)</summary>
        private Int16 m_enumOrientation = 0;
        /// <summary>incline of the modules [°]</summary>
        private float m_fIncline = 0;
        /// <summary>kind of modules</summary>
        private Int16 m_enumPVType = 0;
        /// <summary>technology of the modules</summary>
        private Int16 m_enumTechnology = 0;
        /// <summary>ventilation of the modules</summary>
        private Int16 m_enumVentilation = 0;
        /// <summary>year of construction</summary>
        private Int16 m_sGeneratorAge = (Int16)DateTime.Now.Year;
        /// <summary>module area [m²]</summary>
        private float m_fA = 0;
        /// <summary>module area given [m²]; -1 when not given</summary>
        private float m_fA_design = -1;
        /// <summary>peak power [kW]</summary>
        private float m_fP_pk = 0;
        /// <summary>peak power given [kW]; -1 when not given</summary>
        private float m_fP_pk_design = -1;
        /// <summary>peak power coefficient [kW/m²]</summary>
        private float m_fK_pk = 0;
        /// <summary>performance factor</summary>
        private float m_ff_perf = 0;
        /// <summary>performance factor given; -1 when not given</summary>
        private float m_ff_perf_design = -1;
        /// <summary>remaining share of the power after 25 years</summary>
        private float m_fDegradationAfter25Years = 0;
        /// <summary>remaining share given; -1 when not given</summary>
        private float m_fDegradationAfter25Years_design = -1;
        /// <summary>monthly share of the irradiation lost by shading</summary>
        private P0MonthlyValue m_Shading = new P0MonthlyValue();
        /// <summary>production given per month [kWh]; null when calculated</summary>
        private P0MonthlyValue m_Q_f_prod_PV_design = null;
        /// <summary>life cycle data of the generator</summary>
        private LCACalculationData m_theLCACalculationData = null;
        /// <summary>solar irradiation on the modules per month [kWh/m²]</summary>
        [NonSerialized]
        private P0MonthlyValue m_E_sol = new P0MonthlyValue();
        /// <summary>electricity produced per month [kWh]</summary>
        [NonSerialized]
        private P0MonthlyValue m_Q_f_prod_PV = new P0MonthlyValue();

        /// <summary>
        /// Plain values are copied one by one. Shading and the given production become new
        /// P0MonthlyValue objects, and the life cycle data are copied through CloneThis, so editing
        /// the copy leaves the source unchanged. When the source has no shading, the copy keeps its
        /// own empty monthly value; when the source has no given production, the copy's stays null.
        /// E_sol and Q_f_prod_PV are not copied.
        /// </summary>
        public P9RenewableGeneratorPV(P9RenewableGeneratorPV pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumOrientation = pExistingObject.m_enumOrientation;
            m_fIncline = pExistingObject.m_fIncline;
            m_enumPVType = pExistingObject.m_enumPVType;
            m_enumTechnology = pExistingObject.m_enumTechnology;
            m_enumVentilation = pExistingObject.m_enumVentilation;
            // The copy takes the source's year instead of the current year set by the field
            // initializer.
            m_sGeneratorAge = pExistingObject.m_sGeneratorAge;
            m_fA = pExistingObject.m_fA;
            m_fA_design = pExistingObject.m_fA_design;
            m_fP_pk = pExistingObject.m_fP_pk;
            m_fP_pk_design = pExistingObject.m_fP_pk_design;
            m_fK_pk = pExistingObject.m_fK_pk;
            m_ff_perf = pExistingObject.m_ff_perf;
            m_ff_perf_design = pExistingObject.m_ff_perf_design;
            m_fDegradationAfter25Years = pExistingObject.m_fDegradationAfter25Years;
            m_fDegradationAfter25Years_design = pExistingObject.m_fDegradationAfter25Years_design;
            if (pExistingObject.m_Shading != null)
                m_Shading = new P0MonthlyValue(pExistingObject.m_Shading);
            if (pExistingObject.m_Q_f_prod_PV_design != null)
                m_Q_f_prod_PV_design = new P0MonthlyValue(pExistingObject.m_Q_f_prod_PV_design);
            if (pExistingObject.m_theLCACalculationData != null)
                m_theLCACalculationData = pExistingObject.m_theLCACalculationData.CloneThis();
        }

        public P9RenewableGeneratorPV() : base()
        {
        }

        /// <summary>
        /// The new generator starts with the field initializers: -1 for every given value, 0 for
        /// the working values and the current year as sGeneratorAge.
        /// </summary>
        internal P9RenewableGeneratorPV(string pID, string pName) : base(pID, pName)
        {
        }
        /// <summary>
        /// These setters store the value as passed: they check no range and recalculate no other
        /// field.
        /// </summary>
        public Int16 enumOrientation { get { return m_enumOrientation; } set { m_enumOrientation = value; } }
        public float fIncline { get { return m_fIncline; } set { m_fIncline = value; } }
        public Int16 enumPVType { get { return m_enumPVType; } set { m_enumPVType = value; } }
        public Int16 enumTechnology { get { return m_enumTechnology; } set { m_enumTechnology = value; } }
        public Int16 enumVentilation { get { return m_enumVentilation; } set { m_enumVentilation = value; } }
        public Int16 sGeneratorAge { get { return m_sGeneratorAge; } set { m_sGeneratorAge = value; } }
        public float fA { get { return m_fA; } set { m_fA = value; } }
        /// <summary>
        /// Writing -1 marks the area as not given again.
        /// </summary>
        public float fA_design { get { return m_fA_design; } set { m_fA_design = value; } }
        public float fP_pk { get { return m_fP_pk; } set { m_fP_pk = value; } }
        public float fP_pk_design { get { return m_fP_pk_design; } set { m_fP_pk_design = value; } }
        public float fK_pk { get { return m_fK_pk; } set { m_fK_pk = value; } }
        public float ff_perf { get { return m_ff_perf; } set { m_ff_perf = value; } }
        public float ff_perf_design { get { return m_ff_perf_design; } set { m_ff_perf_design = value; } }
        public float fDegradationAfter25Years { get { return m_fDegradationAfter25Years; } set { m_fDegradationAfter25Years = value; } }
        public float fDegradationAfter25Years_design { get { return m_fDegradationAfter25Years_design; } set { m_fDegradationAfter25Years_design = value; } }
        public P0MonthlyValue Shading { get { return m_Shading; } set { m_Shading = value; } }
        /// <summary>
        /// Setting this back to null makes the production calculated again.
        /// </summary>
        public P0MonthlyValue Q_f_prod_PV_design { get { return m_Q_f_prod_PV_design; } set { m_Q_f_prod_PV_design = value; } }
        public LCACalculationData theLCACalculationData { get { return m_theLCACalculationData; } set { m_theLCACalculationData = value; } }
        /// <summary>
        /// The getters return the stored object itself, so a caller writing into it changes this
        /// generator's results directly.
        /// </summary>
        public P0MonthlyValue E_sol { get { return m_E_sol; } set { m_E_sol = value; } }
        public P0MonthlyValue Q_f_prod_PV { get { return m_Q_f_prod_PV; } set { m_Q_f_prod_PV = value; } }
        /// <summary>peak power of the generator [kW] (the same value as fP_pk)</summary>
        public float PPk { get { return m_fP_pk; } }

        /// <summary>
        /// Reads every saved input by the key that GetObjectData writes. The saved year overwrites
        /// the current year from the initializer. Objects saved as null, such as a missing given
        /// production or missing life cycle data, come back as null. The two results are created
        /// new and empty.
        /// </summary>
        protected P9RenewableGeneratorPV(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9RenewableGeneratorPV");
            m_enumOrientation = info.GetInt16("m_enumOrientation");
            m_fIncline = info.GetSingle("m_fIncline");
            m_enumPVType = info.GetInt16("m_enumPVType");
            m_enumTechnology = info.GetInt16("m_enumTechnology");
            m_enumVentilation = info.GetInt16("m_enumVentilation");
            m_sGeneratorAge = info.GetInt16("m_sGeneratorAge");
            m_fA = info.GetSingle("m_fA");
            m_fA_design = info.GetSingle("m_fA_design");
            m_fP_pk = info.GetSingle("m_fP_pk");
            m_fP_pk_design = info.GetSingle("m_fP_pk_design");
            m_fK_pk = info.GetSingle("m_fK_pk");
            m_ff_perf = info.GetSingle("m_ff_perf");
            m_ff_perf_design = info.GetSingle("m_ff_perf_design");
            m_fDegradationAfter25Years = info.GetSingle("m_fDegradationAfter25Years");
            m_fDegradationAfter25Years_design = info.GetSingle("m_fDegradationAfter25Years_design");
            m_Shading = (P0MonthlyValue)info.GetValue("m_Shading", typeof(P0MonthlyValue));
            m_Q_f_prod_PV_design = (P0MonthlyValue)info.GetValue("m_Q_f_prod_PV_design", typeof(P0MonthlyValue));
            m_theLCACalculationData = (LCACalculationData)info.GetValue("m_theLCACalculationData", typeof(LCACalculationData));
            m_E_sol = new P0MonthlyValue();
            m_Q_f_prod_PV = new P0MonthlyValue();
        }

        /// <summary>
        /// Writes the version key, then the base values, then all inputs; E_sol and Q_f_prod_PV are
        /// left out because they are results. Shading, the given production and the life cycle data
        /// are written as objects, so their own serialization runs as part of this one.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9RenewableGeneratorPV", m_SerVersionP9RenewableGeneratorPV);
            base.GetObjectData(info, context);
            info.AddValue("m_enumOrientation", m_enumOrientation);
            info.AddValue("m_fIncline", m_fIncline);
            info.AddValue("m_enumPVType", m_enumPVType);
            info.AddValue("m_enumTechnology", m_enumTechnology);
            info.AddValue("m_enumVentilation", m_enumVentilation);
            info.AddValue("m_sGeneratorAge", m_sGeneratorAge);
            info.AddValue("m_fA", m_fA);
            info.AddValue("m_fA_design", m_fA_design);
            info.AddValue("m_fP_pk", m_fP_pk);
            info.AddValue("m_fP_pk_design", m_fP_pk_design);
            info.AddValue("m_fK_pk", m_fK_pk);
            info.AddValue("m_ff_perf", m_ff_perf);
            info.AddValue("m_ff_perf_design", m_ff_perf_design);
            info.AddValue("m_fDegradationAfter25Years", m_fDegradationAfter25Years);
            info.AddValue("m_fDegradationAfter25Years_design", m_fDegradationAfter25Years_design);
            info.AddValue("m_Shading", m_Shading);
            info.AddValue("m_Q_f_prod_PV_design", m_Q_f_prod_PV_design);
            info.AddValue("m_theLCACalculationData", m_theLCACalculationData);
        }
    }
}
