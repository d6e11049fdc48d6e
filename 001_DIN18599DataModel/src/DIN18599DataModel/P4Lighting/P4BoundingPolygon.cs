using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Floor polygon of a lighting domain in the XY plane (polygonal mode of DIN V 18599-4): the
    /// corners in order around the polygon.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4BoundingPolygon : ICloneable
    {
        private List<float> m_X = new List<float>();
        private List<float> m_Y = new List<float>();

        public P4BoundingPolygon()
        {
        }

        public P4BoundingPolygon(P4BoundingPolygon pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_X = new List<float>(pExistingObject.m_X);
            m_Y = new List<float>(pExistingObject.m_Y);
        }

        public object Clone()
        {
            return new P4BoundingPolygon(this);
        }

        /// <summary>Appends a corner.</summary>
        public void Add(float pX, float pY)
        {
            m_X.Add(pX);
            m_Y.Add(pY);
        }

        public int PointCount
        {
            get { return m_X.Count; }
        }

        public float GetX(int pIndex)
        {
            return m_X[pIndex];
        }

        public float GetY(int pIndex)
        {
            return m_Y[pIndex];
        }

        /// <summary>
        /// Enclosed area (shoelace formula), independent of the direction of the corners. Fewer than
        /// three corners enclose nothing. Example: the rectangle 0/0, 4/0, 4/3, 0/3 gives 12.
        /// </summary>
        public float Area()
        {
            if (m_X.Count < 3)
                return 0f;
            double dSum = 0;
            for (int i = 0; i < m_X.Count; i++)
            {
                int j = (i + 1) % m_X.Count;
                dSum += (double)m_X[i] * m_Y[j] - (double)m_X[j] * m_Y[i];
            }
            return (float)Math.Abs(dSum / 2);
        }
    }
}
