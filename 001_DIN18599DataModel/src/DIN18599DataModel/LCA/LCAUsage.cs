using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// One usage of a non-residential building: its building class and its area; the QNG
    /// reference values and base amounts are summed per usage (rate × fArea × 50 years).
    /// </summary>
    [Serializable()]            // for remoting and file serialization
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class LCAUsage
    {
        private LCAEnums.LCAClass m_enumClass;
        private float m_fArea = 0.0f;

        public LCAUsage()
        {
        }

        public LCAUsage(LCAUsage pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            this.m_enumClass = pExistingObject.m_enumClass;
            this.m_fArea = pExistingObject.m_fArea;
        }

        public LCAEnums.LCAClass enumClass
        {
            get { return m_enumClass; }
            set { m_enumClass = value; }
        }
        public float fArea
        {
            get { return m_fArea; }
            set { m_fArea = value; }
        }
    }
}
