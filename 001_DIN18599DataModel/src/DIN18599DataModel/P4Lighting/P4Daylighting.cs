using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.InteropServices;
using System.Linq;


namespace DIN18599DataModel.P4Lighting
{
    /// <summary>
    /// Daylight input for one zone: the daylight mode, the correction fD_RB, and the mean daylight
    /// factor.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P4Daylighting : P0BaseClass, ISerializable, System.ICloneable
    {
		// serialization version description
		// 20100: DIN 18599:2009-07


		/// <summary>
		/// integer variable to set the daylight mode in the horizontal dimension (i.e. horizontal daylight area)
		/// </summary>
        protected short m_enumDaylightMode;
		/// <summary>
		/// daylight factor correction,  is used instead of k_1, k_2, k_3
		/// fD_RB: dimensionsless daylight factor correction
		/// </summary>
		protected float m_fD_RB = -1.0f;

		/// <summary>
		/// average daylight factor of the surface calculated from the daylight
		/// area or daylight volume definitions.
		/// fD_mean_j: default value = -1.0f, in DIN 18599:2007, this variable has been named abar
		/// </summary>
		protected float m_fD_mean_j = -1.0f;



		public override P0BaseClass CloneLeaf()
        {
            return new P4Daylighting(this);
        }

        #region ICloneable Members

        public new object Clone()
        {
            return new P4Daylighting(this);
        }

        public P4Daylighting CloneThis()
        {
            return new P4Daylighting(this);
        }

		#endregion

		// serialization version description
		// 20100: DIN 18599:2009-07
		protected int m_SerVersion = 20100;

		/// <summary>
		/// copy constructor
		/// </summary>
		public P4Daylighting( P4Daylighting pExistingObject ) : base((P0BaseClass)pExistingObject)
		{
			// A null source leaves the defaults, where both floats are -1.
			if (pExistingObject==null) 
			{
				return;
			}

			m_enumDaylightMode = pExistingObject.m_enumDaylightMode ;
			m_fD_RB = pExistingObject.m_fD_RB ;
			m_fD_mean_j = pExistingObject.m_fD_mean_j;
		}



        public P4Daylighting()
            : base()
		{
		}

		public P4Daylighting( string pID, string pName ) : base(  )
		{
			m_strObjectID = pID;
			m_strName		= pName		 ;
		}

		/// <summary>
        /// integer variable to set the daylight mode in the horizontal dimension (i.e. horizontal daylight area)
        /// 
        /// "Tageslichtnutzung"
        /// 0 : "Tageslicht aktiv"
        /// 1 : "Tageslicht inaktiv" (d. h. Kunstlichtannahme 100%)
        /// 2 : "Tageslicht mit Simulationsrechnung" (DIN 5034 Teil 4 ohne Reflektierung, Lichtbänder etc.)
		/// </summary>
		public short  enumDaylightMode{ get { return  m_enumDaylightMode; } set { m_enumDaylightMode = value; } }
        
		/// <summary>
		/// see m_fD_RB definition in the data member description list
		/// </summary>
		public float fD_RB{ get { return  m_fD_RB; } set { m_fD_RB = value; } }

		/// <summary>
		/// see m_fD_mean_j
		/// </summary>
		public float fD_mean_j{ get { return  m_fD_mean_j; } set { m_fD_mean_j = value; } }
		/// <summary>
		/// deserialization constructor
		/// </summary>
        protected P4Daylighting(SerializationInfo info, StreamingContext context)
            : base(info, context)
		{
			// The version defaults to 0 so that files without the version key take the old-format
			// path.
			m_SerVersion = 0;

			//~ katalog-version wird eingelesen, (ist ggf. noch nicht vorhanden)

			SerializationInfoEnumerator enumerator = info.GetEnumerator();
			while (enumerator.MoveNext())
			{
				if(enumerator.Current.Name.Equals("m_SerVersionP4Daylighting"))
				{
					m_SerVersion = info.GetInt32("m_SerVersionP4Daylighting");
					break;
				}
			}

			m_enumDaylightMode		= info.GetInt16("m_enumDaylightMode");
			m_fD_RB = info.GetSingle("m_fD_RB");

			// Files older than 20100 have no fD_mean_j entry. They load as the -1
			// default a new object gets, so a check for -1 will catch them.
			if(m_SerVersion <	20100)
			{
				m_fD_mean_j = -1.0f;
			}
			else
			{
				m_fD_mean_j = info.GetSingle("m_fD_mean_j");
			}


			// up to date
			m_SerVersion			 = 20100;
		}

		/// <summary>
		/// serialize object
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The version is written before the base data and all fields are always written, so
			// the reader's >= 20100 branch finds fD_mean_j.
			info.AddValue("m_SerVersionP4Daylighting", m_SerVersion);
			base.GetObjectData (info, context);
			
			// save all members variable in the temporary serialization context
			info.AddValue("m_enumDaylightMode", m_enumDaylightMode);
			info.AddValue("m_fD_RB", m_fD_RB);
			info.AddValue("m_fD_mean_j", m_fD_mean_j);
		}
	}
}
