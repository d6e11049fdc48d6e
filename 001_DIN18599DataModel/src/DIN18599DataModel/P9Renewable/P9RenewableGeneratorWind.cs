using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P9Renewable
{
    /// <summary>
    /// Wind turbine (DIN V 18599-9): rotor area and hub height, and optionally a measured wind speed series with its measuring height or a given production. The calculator fills the wind speeds at hub height, the wind speed bins and the production Q_f_prod_WEA.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9RenewableGeneratorWind : P9RenewableGenerator, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P9RenewableGeneratorWind(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P9RenewableGeneratorWind CloneThis()
        {
            return new P9RenewableGeneratorWind(this);
        }

        private int m_SerVersionP9RenewableGeneratorWind = 10702;

        /// <summary>rotor area [m²]</summary>
        private float m_fA_Rotor = 0;
        /// <summary>hub height [m]</summary>
        private float m_fHubHeight = 0;
        /// <summary>measuring height of the given wind speeds [m]</summary>
        private float m_fReferenceHeight = 0;
        /// <summary>wind speed given per month [m/s]; null when the climate is used</summary>
        private P0MonthlyValue m_WindSpeed_design = null;
        /// <summary>production given per month [kWh]; null when calculated</summary>
        private P0MonthlyValue m_Q_f_prod_WEA_design = null;
        /// <summary>wind speed used per month [m/s]</summary>
        [NonSerialized]
        private P0MonthlyValue m_WindSpeed = new P0MonthlyValue();
        /// <summary>electricity produced per month [kWh]</summary>
        [NonSerialized]
        private P0MonthlyValue m_Q_f_prod_WEA = new P0MonthlyValue();
        /// <summary>P9WindSpeedBin objects of the calculation</summary>
        [NonSerialized]
        private ArrayList m_WindSpeedBins = new ArrayList();
        /// <summary>sum of the bin powers [kW]</summary>
        [NonSerialized]
        private float m_fP_WEA = 0;

        public P9RenewableGeneratorWind(P9RenewableGeneratorWind pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fA_Rotor = pExistingObject.m_fA_Rotor;
            m_fHubHeight = pExistingObject.m_fHubHeight;
            m_fReferenceHeight = pExistingObject.m_fReferenceHeight;
            if (pExistingObject.m_WindSpeed_design != null)
                m_WindSpeed_design = new P0MonthlyValue(pExistingObject.m_WindSpeed_design);
            if (pExistingObject.m_Q_f_prod_WEA_design != null)
                m_Q_f_prod_WEA_design = new P0MonthlyValue(pExistingObject.m_Q_f_prod_WEA_design);
        }

        public P9RenewableGeneratorWind() : base()
        {
        }
        public float fA_Rotor { get { return m_fA_Rotor; } set { m_fA_Rotor = value; } }
        public float fHubHeight { get { return m_fHubHeight; } set { m_fHubHeight = value; } }
        public float fReferenceHeight { get { return m_fReferenceHeight; } set { m_fReferenceHeight = value; } }
        public P0MonthlyValue WindSpeed_design { get { return m_WindSpeed_design; } set { m_WindSpeed_design = value; } }
        public P0MonthlyValue Q_f_prod_WEA_design { get { return m_Q_f_prod_WEA_design; } set { m_Q_f_prod_WEA_design = value; } }
        public P0MonthlyValue WindSpeed { get { return m_WindSpeed; } set { m_WindSpeed = value; } }
        public P0MonthlyValue Q_f_prod_WEA { get { return m_Q_f_prod_WEA; } set { m_Q_f_prod_WEA = value; } }
        public ArrayList WindSpeedBins { get { return m_WindSpeedBins; } set { m_WindSpeedBins = value; } }
        public float fP_WEA { get { return m_fP_WEA; } set { m_fP_WEA = value; } }

        protected P9RenewableGeneratorWind(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9RenewableGeneratorWind");
            m_fA_Rotor = info.GetSingle("m_fA_Rotor");
            m_fHubHeight = info.GetSingle("m_fHubHeight");
            m_fReferenceHeight = info.GetSingle("m_fReferenceHeight");
            m_WindSpeed_design = (P0MonthlyValue)info.GetValue("m_WindSpeed_design", typeof(P0MonthlyValue));
            m_Q_f_prod_WEA_design = (P0MonthlyValue)info.GetValue("m_Q_f_prod_WEA_design", typeof(P0MonthlyValue));
            m_WindSpeed = new P0MonthlyValue();
            m_Q_f_prod_WEA = new P0MonthlyValue();
            m_WindSpeedBins = new ArrayList();
            m_fP_WEA = 0;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9RenewableGeneratorWind", m_SerVersionP9RenewableGeneratorWind);
            base.GetObjectData(info, context);
            info.AddValue("m_fA_Rotor", m_fA_Rotor);
            info.AddValue("m_fHubHeight", m_fHubHeight);
            info.AddValue("m_fReferenceHeight", m_fReferenceHeight);
            info.AddValue("m_WindSpeed_design", m_WindSpeed_design);
            info.AddValue("m_Q_f_prod_WEA_design", m_Q_f_prod_WEA_design);
        }
    }
}
