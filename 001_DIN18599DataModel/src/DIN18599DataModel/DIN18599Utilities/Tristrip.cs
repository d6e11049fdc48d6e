/*
 * Holds a strip count and an array of VertexList strips, with copying through Clone and binary
 * serialization under a version field. Clone and CloneThis both go through the copy constructor,
 * which builds a new strip array. Deserialization accepts records with or without the version
 * entry and reads the field names that match. The count and the array length are set
 * independently, and nothing here keeps them equal.
 */
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.DIN18599Utilities
{
    [Serializable(), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), System.Runtime.InteropServices.ComVisible(true)]
    public class Tristrip : ICloneable, ISerializable
    {

        #region "ICloneable Members"
 
            public object Clone()
            {

                return (this.CloneThis());
            }
        #endregion

        #region "metode CloneThis"
        public Tristrip CloneThis()
        {
            return new Tristrip(this);

        }
        #endregion

        #region "constructor fuer clone"
        /// <summary>
        /// A null source leaves the field initializers' values in place, so m_NofStrips is 0 and
        /// m_Strip stays null rather than empty. Otherwise a new array is made, and each slot gets
        /// a VertexList built from the source's strip, so the two arrays are separate objects.
        /// </summary>
        public Tristrip(Tristrip pExistingObject)
        {
            if (pExistingObject == null)
                return;

            m_NofStrips = pExistingObject.m_NofStrips;
            if (pExistingObject.Strip != null)
            {
                m_Strip = new VertexList[pExistingObject.Strip.Length];
                for (int i = 0; i < pExistingObject.Strip.Length; i++)
                {
                    m_Strip[i] = new VertexList(pExistingObject.Strip[i]);
                }
            }
        }
        #endregion

        int m_SerVersionTristrip = 10702;

        /// <summary>
        /// Starts with an empty strip array, not null, unlike the copy constructor when it is given
        /// null.
        /// </summary>
        public Tristrip()
        {
            m_NofStrips = 0;
            m_Strip = new VertexList[0];
        }
        /// <summary>
        /// strips of one polygone
        /// </summary>
        private int m_NofStrips = 0;
        /// <summary>
        /// array of strips
        /// </summary>
        private VertexList[] m_Strip = null;

        public int NofStrips
        {
            get { return (m_NofStrips); }
            set { m_NofStrips = value; }
        }

        public VertexList[] Strip
        {
            get { return (m_Strip); }
            set { m_Strip = value; }
        }

        #region " Serialisierung und Instanzierung mit Deserialize"

        /// <summary>
        /// Records without the m_SerVersionTristrip entry are read under the names NofStrips and
        /// Strip. Records that have the entry use the m_-prefixed names that GetObjectData writes.
        /// </summary>
        protected Tristrip(SerializationInfo info, StreamingContext context)
        {
            m_SerVersionTristrip = 0;
            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionTristrip"))
                {
                    m_SerVersionTristrip = info.GetInt32("m_SerVersionTristrip");
                    break;
                }
            }
            if (m_SerVersionTristrip == 0)
            {
                m_NofStrips = info.GetInt32("NofStrips");
                m_Strip = (VertexList[])info.GetValue("Strip", typeof(VertexList[]));

            }
            else
            {
                m_NofStrips = info.GetInt32("m_NofStrips");
                m_Strip = (VertexList[])info.GetValue("m_Strip", typeof(VertexList[]));
            }

            // Resets to the current version, so a later GetObjectData writes the current format
            // whatever format was read.
            m_SerVersionTristrip = 10702;
        }

        /// <summary>
        /// Writes the m_-prefixed keys together with the version entry. The deserializing
        /// constructor relies on that entry to choose those names.
        /// </summary>
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionTristrip", m_SerVersionTristrip);
            info.AddValue("m_NofStrips", m_NofStrips);
            info.AddValue("m_Strip", m_Strip);
        }

        #endregion
    }
}
