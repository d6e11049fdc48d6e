using System;

namespace DIN18599DataModel.DIN18599Utilities
{
    /// <summary>
    /// One strip of a Tristrip: the vertices of the triangle strip in drawing order.
    /// </summary>
    [Serializable(), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), System.Runtime.InteropServices.ComVisible(true)]
    public class VertexList
    {
        private Vector[] m_Vertices = new Vector[0];

        public VertexList()
        {
        }

        /// <summary>
        /// Deep copy: each vertex is copied. A null source leaves an empty list.
        /// </summary>
        public VertexList(VertexList pExistingObject)
        {
            if (pExistingObject == null || pExistingObject.m_Vertices == null)
                return;
            m_Vertices = new Vector[pExistingObject.m_Vertices.Length];
            for (int i = 0; i < m_Vertices.Length; i++)
            {
                m_Vertices[i] = pExistingObject.m_Vertices[i] == null ? null : pExistingObject.m_Vertices[i].CloneThis();
            }
        }

        public Vector[] Vertices
        {
            get { return m_Vertices; }
            set { m_Vertices = value; }
        }
    }
}
