using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P3AirConditioning
{
    /// <summary>
    /// Part-load case j of the mechanical ventilation of a zone (DIN V 18599-3): the supply and
    /// exhaust air volume flows of the case and its operating hours per month on usage days and
    /// on other days. The calculator fills the resulting monthly mean volume flows of the case.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3PartLoadVolumeFlow : ISerializable, ICloneable
    {
        private int m_SerVersionP3PartLoadVolumeFlow = 10702;

        private float m_fVdot_ZUL_j;
        private float m_fVdot_ABL_j;
        private P0MonthlyValue m_t_v_mech_j_m_nutz = new P0MonthlyValue();
        private P0MonthlyValue m_t_v_mech_j_m_we = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_Vdot_ZUL_nutz = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_Vdot_ZUL_we = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_Vdot_ABL_nutz = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_Vdot_ABL_we = new P0MonthlyValue();

        public P3PartLoadVolumeFlow()
        {
        }

        public P3PartLoadVolumeFlow(P3PartLoadVolumeFlow pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fVdot_ZUL_j = pExistingObject.m_fVdot_ZUL_j;
            m_fVdot_ABL_j = pExistingObject.m_fVdot_ABL_j;
            m_t_v_mech_j_m_nutz = new P0MonthlyValue(pExistingObject.m_t_v_mech_j_m_nutz);
            m_t_v_mech_j_m_we = new P0MonthlyValue(pExistingObject.m_t_v_mech_j_m_we);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P3PartLoadVolumeFlow CloneThis()
        {
            return new P3PartLoadVolumeFlow(this);
        }

        /// <summary>supply air volume flow of the case [m³/h]</summary>
        public float fVdot_ZUL_j { get { return m_fVdot_ZUL_j; } set { m_fVdot_ZUL_j = value; } }
        /// <summary>exhaust air volume flow of the case [m³/h]</summary>
        public float fVdot_ABL_j { get { return m_fVdot_ABL_j; } set { m_fVdot_ABL_j = value; } }
        /// <summary>operating hours of the case per month on usage days [h]</summary>
        public P0MonthlyValue t_v_mech_j_m_nutz { get { return m_t_v_mech_j_m_nutz; } set { m_t_v_mech_j_m_nutz = value; } }
        /// <summary>operating hours of the case per month on other days [h]</summary>
        public P0MonthlyValue t_v_mech_j_m_we { get { return m_t_v_mech_j_m_we; } set { m_t_v_mech_j_m_we = value; } }
        /// <summary>monthly mean supply air volume flow of the case, usage days [m³/h]</summary>
        public P0MonthlyValue Vdot_ZUL_nutz { get { return m_Vdot_ZUL_nutz; } set { m_Vdot_ZUL_nutz = value; } }
        public P0MonthlyValue Vdot_ZUL_we { get { return m_Vdot_ZUL_we; } set { m_Vdot_ZUL_we = value; } }
        public P0MonthlyValue Vdot_ABL_nutz { get { return m_Vdot_ABL_nutz; } set { m_Vdot_ABL_nutz = value; } }
        public P0MonthlyValue Vdot_ABL_we { get { return m_Vdot_ABL_we; } set { m_Vdot_ABL_we = value; } }

        protected P3PartLoadVolumeFlow(SerializationInfo info, StreamingContext context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP3PartLoadVolumeFlow");
            m_fVdot_ZUL_j = info.GetSingle("m_fVdot_ZUL_j");
            m_fVdot_ABL_j = info.GetSingle("m_fVdot_ABL_j");
            m_t_v_mech_j_m_nutz = (P0MonthlyValue)info.GetValue("m_t_v_mech_j_m_nutz", typeof(P0MonthlyValue));
            m_t_v_mech_j_m_we = (P0MonthlyValue)info.GetValue("m_t_v_mech_j_m_we", typeof(P0MonthlyValue));
            m_Vdot_ZUL_nutz = new P0MonthlyValue();
            m_Vdot_ZUL_we = new P0MonthlyValue();
            m_Vdot_ABL_nutz = new P0MonthlyValue();
            m_Vdot_ABL_we = new P0MonthlyValue();
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP3PartLoadVolumeFlow", m_SerVersionP3PartLoadVolumeFlow);
            info.AddValue("m_fVdot_ZUL_j", m_fVdot_ZUL_j);
            info.AddValue("m_fVdot_ABL_j", m_fVdot_ABL_j);
            info.AddValue("m_t_v_mech_j_m_nutz", m_t_v_mech_j_m_nutz);
            info.AddValue("m_t_v_mech_j_m_we", m_t_v_mech_j_m_we);
        }
    }
}
