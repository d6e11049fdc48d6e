using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    /// <summary>
    /// Design state of outdoor or extract air for the dimensioning of AC units (DIN V 18599-3,
    /// tables A.13 and A.14): temperature, water content and enthalpy.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class DesignDimensionValuesAC : ICloneable
    {
        /// <summary>air temperature [°C]</summary>
        private float m_ftheta;
        /// <summary>water content [g/kg]</summary>
        private float m_fx;
        /// <summary>enthalpy [kJ/kg]</summary>
        private float m_fh;

        public DesignDimensionValuesAC()
        {
        }

        public DesignDimensionValuesAC(float ptheta, float px, float ph)
        {
            m_ftheta = ptheta;
            m_fx = px;
            m_fh = ph;
        }

        public DesignDimensionValuesAC(DesignDimensionValuesAC pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_ftheta = pExistingObject.m_ftheta;
            m_fx = pExistingObject.m_fx;
            m_fh = pExistingObject.m_fh;
        }

        public object Clone()
        {
            return new DesignDimensionValuesAC(this);
        }

        public float ftheta { get { return m_ftheta; } set { m_ftheta = value; } }
        public float fx { get { return m_fx; } set { m_fx = value; } }
        public float fh { get { return m_fh; } set { m_fh = value; } }
    }
}
