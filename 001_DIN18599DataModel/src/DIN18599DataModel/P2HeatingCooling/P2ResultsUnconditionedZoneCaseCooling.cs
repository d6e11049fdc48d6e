/*
 * Stores the cooling-case results of an unconditioned zone: an array of monthly temperature
 * objects, two extra temperature objects for July and September, six scalars and two monthly value
 * sets. The default constructor fills twelve monthly slots and then calls Reset, which zeroes the
 * scalars and renews the two monthly value sets but leaves the temperature objects alone. The copy
 * constructor duplicates every member. Serialization writes all members under fixed keys, and the
 * stored version decides whether the two monthly value sets are read back.
 */
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// Summary description for P2ResultsUnconditionedZoneCaseCooling.</summary>
    [Serializable]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
    System.Runtime.InteropServices.ComVisible(true)]
    public class P2ResultsUnconditionedZoneCaseCooling : ISerializable, ICloneable
    {
        #region Member Variables
        /// <summary>
        /// Separate version line from the P2 result classes; 20001 added n_ue and H_V_ue.
        /// </summary>
        private int mVersion = 20001;

        #region serializable members
        /// <summary>
        /// Reset clears these six scalars, and the copy constructor and serialization carry them
        /// one by one. m_fSumH has no property, so outside this class only copying and
        /// deserialization set it.
        /// </summary>
        private float m_fH_T_ue;
        private float m_fH_T_us;
        private float m_fLs;
        private float m_fH_T_iu;
        private float m_fH_V_iu;
        private float m_fSumH;

        /// <summary>
        /// Created here and replaced by Reset, copied by the copy constructor and serialized from
        /// version 20001 on; older streams give them back empty.
        /// </summary>
        private P0MonthlyValue m_n_ue = new P0MonthlyValue();
        private P0MonthlyValue m_H_V_ue = new P0MonthlyValue();
        #endregion

        /// <summary>
        /// GetObjectData writes these explicitly, so [NonSerialized] does not keep them out of the
        /// stream. The array starts with twelve null slots, which the default constructor fills.
        /// </summary>
        [NonSerialized]
        private P2TemperatureUnheatedZone[] m_theta_u_c = new P2TemperatureUnheatedZone[12];
        [NonSerialized]
        private P2TemperatureUnheatedZone m_theta_u_c_Max_CoolingPower_July = new P2TemperatureUnheatedZone();
        [NonSerialized]
        private P2TemperatureUnheatedZone m_theta_u_c_Max_CoolingPower_September = new P2TemperatureUnheatedZone();
        #endregion
        #region Constructors and Finalizers

        /// <summary>
        /// A null argument returns at once and leaves the field-initializer state: a twelve-slot
        /// array of nulls, fresh July and September objects, zero scalars and empty monthly value
        /// sets. Otherwise the array is sized to the source's length and each element is copied, so
        /// a clone never shares a temperature object with its source.
        /// </summary>
        public P2ResultsUnconditionedZoneCaseCooling(P2ResultsUnconditionedZoneCaseCooling pExistingObject)
        {
            if (pExistingObject == null)
                return;

            m_theta_u_c = new P2TemperatureUnheatedZone[pExistingObject.m_theta_u_c.Length];
            for (int i = 0; i < pExistingObject.m_theta_u_c.Length; i++)
                m_theta_u_c[i] = new P2TemperatureUnheatedZone(pExistingObject.m_theta_u_c[i]);
            m_theta_u_c_Max_CoolingPower_July = new P2TemperatureUnheatedZone(pExistingObject.m_theta_u_c_Max_CoolingPower_July);
            m_theta_u_c_Max_CoolingPower_September = new P2TemperatureUnheatedZone(pExistingObject.m_theta_u_c_Max_CoolingPower_September);
            m_fH_T_ue = pExistingObject.m_fH_T_ue;
            m_fH_T_us = pExistingObject.m_fH_T_us;
            m_fLs = pExistingObject.m_fLs;
            m_fH_T_iu = pExistingObject.m_fH_T_iu;
            m_fH_V_iu = pExistingObject.m_fH_V_iu;
            m_fSumH = pExistingObject.m_fSumH;
            m_n_ue = new P0MonthlyValue(pExistingObject.m_n_ue);
            m_H_V_ue = new P0MonthlyValue(pExistingObject.m_H_V_ue);
        }
        public Object Clone()
        {
            return CloneThis();
        }
        public P2ResultsUnconditionedZoneCaseCooling CloneThis()
        {
            return new P2ResultsUnconditionedZoneCaseCooling(this);
        }
        /// <summary>
        /// The loop bound of 12 matches the length of the array built by the field initializer. The
        /// July and September objects from the initializers are created anew before Reset runs.
        /// </summary>
        public P2ResultsUnconditionedZoneCaseCooling()
        {
            for (short i = 0; i < 12; i++)
            {
                m_theta_u_c[i] = new P2TemperatureUnheatedZone();
            }
            m_theta_u_c_Max_CoolingPower_July = new P2TemperatureUnheatedZone();
            m_theta_u_c_Max_CoolingPower_September = new P2TemperatureUnheatedZone();
            Reset();
        }

        ~P2ResultsUnconditionedZoneCaseCooling()
        {
        }
        #endregion
        #region Getter/Setter

        /// <summary>
        /// The setter accepts an array of any length, and the copy constructor then follows that
        /// length.
        /// </summary>
        public P2TemperatureUnheatedZone[] theta_u_c
        {
            get { return m_theta_u_c; }
            set { m_theta_u_c = value; }
        }
        public P2TemperatureUnheatedZone theta_u_c_Max_CoolingPower_July
        {
            get { return m_theta_u_c_Max_CoolingPower_July; }
            set { m_theta_u_c_Max_CoolingPower_July = value; }
        }
        public P2TemperatureUnheatedZone theta_u_c_Max_CoolingPower_September
        {
            get { return m_theta_u_c_Max_CoolingPower_September; }
            set { m_theta_u_c_Max_CoolingPower_September = value; }
        }
        public float fH_T_ue
        {
            get { return m_fH_T_ue; }
            set { m_fH_T_ue = value; }
        }
        public float fH_T_us
        {
            get { return m_fH_T_us; }
            set { m_fH_T_us = value; }
        }
        public float fLs
        {
            get { return m_fLs; }
            set { m_fLs = value; }
        }
        public P0MonthlyValue n_ue
        {
            get { return m_n_ue; }
            set { m_n_ue = value; }
        }
        public P0MonthlyValue H_V_ue
        {
            get { return m_H_V_ue; }
            set { m_H_V_ue = value; }
        }
        public float fH_T_iu
        {
            get { return m_fH_T_iu; }
            set { m_fH_T_iu = value; }
        }
        public float fH_V_iu
        {
            get { return m_fH_V_iu; }
            set { m_fH_V_iu = value; }
        }

        #endregion
        #region Methods and Operators

        /// <summary>
        /// resets all members of this class to zero.
        /// </summary>
        public void Reset()
        {
            m_fH_T_ue = 0.0f;
            m_fH_T_us = 0.0f;
            m_fLs = 0.0f;
            // The two monthly value sets are replaced rather than cleared, so references taken
            // earlier through n_ue or H_V_ue keep the old values. The temperature objects are not
            // touched.
            m_n_ue = new P0MonthlyValue();
            m_H_V_ue = new P0MonthlyValue();
            m_fH_T_iu = 0.0f;
            m_fH_T_iu = 0.0f;
            m_fH_V_iu = 0.0f;
            m_fSumH = 0.0f;
        }
        #endregion
        #region Serialization

        protected P2ResultsUnconditionedZoneCaseCooling(SerializationInfo info, StreamingContext context)
        {
            // The version is read first. Without this key GetInt32 throws, so the key name must
            // stay the same as in GetObjectData.
            int iVersion = info.GetInt32("m_SerVersionP2ResultsUnconditionedZoneCaseCooling");
            m_theta_u_c = (P2TemperatureUnheatedZone[])info.GetValue("m_theta_u_c", typeof(P2TemperatureUnheatedZone[]));
            m_theta_u_c_Max_CoolingPower_July = (P2TemperatureUnheatedZone)info.GetValue("m_theta_u_c_Max_CoolingPower_July", typeof(P2TemperatureUnheatedZone));
            m_theta_u_c_Max_CoolingPower_September = (P2TemperatureUnheatedZone)info.GetValue("m_theta_u_c_Max_CoolingPower_September", typeof(P2TemperatureUnheatedZone));
            m_fH_T_ue = info.GetSingle("m_fH_T_ue");
            m_fH_T_us = info.GetSingle("m_fH_T_us");
            m_fLs = info.GetSingle("m_fLs");
            m_fH_T_iu = info.GetSingle("m_fH_T_iu");
            m_fH_V_iu = info.GetSingle("m_fH_V_iu");
            m_fSumH = info.GetSingle("m_fSumH");
            // Streams older than 20001 have no m_n_ue or m_H_V_ue entries, so reading them there
            // would throw.
            if (iVersion >= 20001)
            {
                m_n_ue = (P0MonthlyValue)info.GetValue("m_n_ue", typeof(P0MonthlyValue));
                m_H_V_ue = (P0MonthlyValue)info.GetValue("m_H_V_ue", typeof(P0MonthlyValue));
            }
            // Set to 20001 whatever version was read, so writing the object again stores the
            // current layout with both monthly value sets.
            mVersion = 20001;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Every member is written, including m_fSumH and the two monthly value sets, under the
            // keys that the serialization constructor looks up.
            info.AddValue("m_SerVersionP2ResultsUnconditionedZoneCaseCooling", mVersion);
            info.AddValue("m_theta_u_c", m_theta_u_c);
            info.AddValue("m_theta_u_c_Max_CoolingPower_July", m_theta_u_c_Max_CoolingPower_July);
            info.AddValue("m_theta_u_c_Max_CoolingPower_September", m_theta_u_c_Max_CoolingPower_September);
            info.AddValue("m_fH_T_ue", m_fH_T_ue);
            info.AddValue("m_fH_T_us", m_fH_T_us);
            info.AddValue("m_fLs", m_fLs);
            info.AddValue("m_fH_T_iu", m_fH_T_iu);
            info.AddValue("m_fH_V_iu", m_fH_V_iu);
            info.AddValue("m_fSumH", m_fSumH);
            info.AddValue("m_n_ue", m_n_ue);
            info.AddValue("m_H_V_ue", m_H_V_ue);
        }
        #endregion
    }
}
