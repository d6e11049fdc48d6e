using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// One occupancy level of a user profile (DIN V 18599-10): the occupancy density and the
    /// internal heat gains from people and from the facilities (work aids) at that density.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10PeopleDensityAndInternalGains : ICloneable
    {
        private string m_strName = "";
        /// <summary>occupancy density [m² per person]</summary>
        private float m_fOccupancyDensity;
        /// <summary>internal heat gains from people [Wh/(m²d)]</summary>
        private float m_fq_I_p;
        /// <summary>internal heat gains from the facilities [Wh/(m²d)]</summary>
        private float m_fq_I_fac;
        /// <summary>alternative internal heat gains from the facilities [Wh/(m²d)]</summary>
        private float m_fq_I_fac_Alternative;

        public P10PeopleDensityAndInternalGains()
        {
        }

        public P10PeopleDensityAndInternalGains(string pName, float pOccupancyDensity, float pq_I_p, float pq_I_fac)
        {
            m_strName = pName;
            m_fOccupancyDensity = pOccupancyDensity;
            m_fq_I_p = pq_I_p;
            m_fq_I_fac = pq_I_fac;
        }

        public P10PeopleDensityAndInternalGains(P10PeopleDensityAndInternalGains pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strName = pExistingObject.m_strName;
            m_fOccupancyDensity = pExistingObject.m_fOccupancyDensity;
            m_fq_I_p = pExistingObject.m_fq_I_p;
            m_fq_I_fac = pExistingObject.m_fq_I_fac;
            m_fq_I_fac_Alternative = pExistingObject.m_fq_I_fac_Alternative;
        }

        public object Clone()
        {
            return new P10PeopleDensityAndInternalGains(this);
        }

        public string strName { get { return m_strName; } set { m_strName = value; } }
        public float fOccupancyDensity { get { return m_fOccupancyDensity; } set { m_fOccupancyDensity = value; } }
        public float fq_I_p { get { return m_fq_I_p; } set { m_fq_I_p = value; } }
        public float fq_I_fac { get { return m_fq_I_fac; } set { m_fq_I_fac = value; } }
        public float fq_I_fac_Alternative { get { return m_fq_I_fac_Alternative; } set { m_fq_I_fac_Alternative = value; } }
    }
}
