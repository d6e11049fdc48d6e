/*
 * Models a 3D float vector with a cached length, plus static arithmetic in VectorOps. Vector
 * supports cloning through an internal copy constructor and binary serialization of all four
 * fields under a version entry. VectorOps returns a new Vector for every vector result. Reading
 * Length refreshes an operand's cached length.
 */
using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.DIN18599Utilities
{
    /// <summary>
    /// Summary description for Vector.
    /// </summary>
    [Serializable(), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual), System.Runtime.InteropServices.ComVisible(true)]
    public class Vector : ICloneable, ISerializable
    {
        /// <summary>
        /// Version written by GetObjectData. The deserializing constructor always ends by setting
        /// it back to this value.
        /// </summary>
        int m_SerVersionVector = 10702;

        #region "private variablen "
        private float m_X;
		private float m_Y;
		private float m_Z;
		/// <summary>
		/// Cached length, reliable only right after the Length getter has refreshed it.
		/// </summary>
		private float m_Length;
		#endregion

        #region " Constructors"
        public Vector()
		{		
			m_X = m_Y = m_Z = 0.0f;
		}
		public Vector (float X, float Y, float Z)
		{
			m_X = X;
			m_Y = Y;
			m_Z = Z;
		}
        #endregion
        #region "ICloneable Members"
            public object Clone()
            {
                return (this.CloneThis());
            }
        #endregion

        #region "metode CloneThis"
            public Vector CloneThis()
            {
                return new Vector(this);
     
            }
        #endregion


        #region "internal constructor fuer clone"
            /// <summary>
            /// Copies the cached length as well as the coordinates. A null source gives a zero
            /// vector.
            /// </summary>
            internal Vector(Vector pExistingObject)
            {
                if (pExistingObject == null)
                    return;

                m_X = pExistingObject.m_X;
                m_Y = pExistingObject.m_Y;
                m_Z = pExistingObject.m_Z;                
                m_Length = pExistingObject.m_Length;

            }
        #endregion

        public float X
		{
			get	{	return(m_X);	}
			set	{	m_X = value; }
		}
		
		public float Y
		{
			get	{	return(m_Y);	}
			set	{	m_Y = value; }
		}
		
		public float Z
		{
			get	{	return(m_Z);	}
			set	{	m_Z = value; }
		}
		/// <summary>
		/// Each read recomputes the length from X, Y and Z and overwrites the cache. A value given
		/// to the setter therefore lasts only until the next read. Example: (3,4,0) gives 5.
		/// </summary>
		public float Length
		{
			get	
			{
				m_Length = (float)(Math.Sqrt(Math.Pow(m_X,2) + Math.Pow(m_Y,2) + Math.Pow(m_Z,2)));
				return(m_Length);	
			}

			set	{	m_Length = value; }
		}
		public override string ToString()
		{
			string Info;
			Info = "Vector Coordinates:\t";

			Info += this.X.ToString();
			Info += ";";
			Info += this.Y.ToString();
			Info += ";";
			Info += this.Z.ToString();

			return Info;
		}



        #region " Serialisierung und Instanzierung mit Deserialize"

        /// <summary>
        /// The version entry is looked for but does not change which keys are read, so m_X, m_Y,
        /// m_Z and m_Length must all be present. The version is then reset to the current number
        /// for re-serialization.
        /// </summary>
        protected Vector(SerializationInfo info, StreamingContext context)
        {
            m_SerVersionVector = 0;
            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionVector"))
                {
                    m_SerVersionVector = info.GetInt32("m_SerVersionVector");
                    break;
                }
            }
           
            m_X = (float)info.GetSingle("m_X");
            m_Y = (float)info.GetSingle("m_Y");
            m_Z = (float)info.GetSingle("m_Z");
            m_Length = (float)info.GetSingle("m_Length");
          
            m_SerVersionVector = 10702;
        }

        public void GetObjectData(SerializationInfo info, 
                                            StreamingContext context)
        {
            info.AddValue("m_SerVersionVector", m_SerVersionVector);
            info.AddValue("m_X", m_X);
            info.AddValue("m_Y", m_Y);
            info.AddValue("m_Z", m_Z);
            info.AddValue("m_Length", m_Length);
       

        }

        #endregion
    }
	public class VectorOps
	{
		public VectorOps()
		{

		}

		/// <summary>
		/// Returns the cosine of the angle between a and b, not the raw dot product: the sum of
		/// products is divided by both lengths. Example: (1,0,0) and (1,1,0) give 1 / 1.414, about
		/// 0.707.
		/// </summary>
		public static float Dot (Vector a, Vector b)
		{
			return (1/(a.Length*b.Length) * (a.X*b.X+a.Y*b.Y+a.Z*b.Z));
		}

		/// <summary>
		/// Componentwise sum into a new Vector; the operands are not null-checked here.
		/// </summary>
		public static Vector Add (Vector a, Vector b)
		{
			Vector c = new Vector();
			c.X = a.X + b.X;
			c.Y = a.Y + b.Y;
			c.Z = a.Z + b.Z;

			return c;
		}

		/// <summary>
		/// Right-handed cross product; a null operand gives null. Example: (1,0,0) x (0,1,0) is
		/// (0,0,1).
		/// </summary>
		public static Vector Cross (Vector a, Vector b)
		{
			Vector c = new Vector();

			if (a!= null && b!= null)
			{
				c.X = a.Y*b.Z - a.Z*b.Y;
				c.Y = a.Z*b.X - a.X*b.Z;
				c.Z = a.X*b.Y - a.Y*b.X;
				return c;
			}
			else
				return null;
		}

		/// <summary>
		/// Componentwise difference a minus b, returned as a new Vector.
		/// </summary>
		public static Vector Subtract (Vector a, Vector b)
		{
			Vector c = new Vector();
			c.X = a.X - b.X;
			c.Y = a.Y - b.Y;
			c.Z = a.Z - b.Z;

			return c;
		}

        /// <summary>
        /// Divides each coordinate by a's length, which is recomputed on every read, so any
        /// non-zero input gives a result of length 1. Null input gives null.
        /// </summary>
        public static Vector Normalize(Vector a)
        {
            Vector b = new Vector();
            if (a != null)
            {
                b.X = a.X / a.Length;
                b.Y = a.Y / a.Length;
                b.Z = a.Z / a.Length;
                return b;
            }
            return null;
        }
	}
}
