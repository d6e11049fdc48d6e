/*
 * Stores three float results, a, gamma and tau, on top of the shared results base class, with
 * copying and custom serialization that chain to the base.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
	[Serializable ]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P2ResultsUtilisationFactor : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region ClassRegion1


        public P2ResultsUtilisationFactor()
        {
        }
        public object Clone()
        {
            return this.CloneThis();
		}		
		
		public P2ResultsUtilisationFactor CloneThis()
		{
            return new P2ResultsUtilisationFactor( this );
		}

        public P2ResultsUtilisationFactor(P2ResultsUtilisationFactor pSource)
            : base(pSource)
        {
            m_fa = pSource.m_fa;
            m_fgamma = pSource.m_fgamma;
            m_ftau = pSource.m_ftau;
        }
		#endregion

		#region SerializationSupport
		int m_SerVersionP2ResultsUtilisationFactor = 10702;
		#endregion

		#region Members
		private float m_fa;
		private float m_fgamma;
		private float m_ftau;
		#endregion


		#region Properties

		public float fa
		{
			get { return m_fa; }
			set { m_fa = value; }
		}

		public float fgamma
		{
			get { return m_fgamma; }
			set { m_fgamma = value; }
		}

		/// <summary>
		/// Both overrides are empty: Reset leaves fa, fgamma and ftau as they are, and AddUp
		/// derives nothing from them.
		/// </summary>
		public override void Reset()
		{
		}

		public override void AddUp()
		{
		}


		public float ftau
		{
			get { return m_ftau; }
			set { m_ftau = value; }
		}

		#endregion


		/// <summary>
		/// The version key is not read. A missing m_fa, m_fgamma or m_ftau key makes GetSingle
		/// throw SerializationException. The loaded object reports version 10702.
		/// </summary>
		protected P2ResultsUtilisationFactor( SerializationInfo info, StreamingContext context )
            : base(info, context)
		{
            m_fa = info.GetSingle("m_fa");
            m_fgamma = info.GetSingle("m_fgamma");
            m_ftau = info.GetSingle("m_ftau");

            m_SerVersionP2ResultsUtilisationFactor = 10702;
		}

        /// <summary>
        /// Declared new rather than override, but because this class lists ISerializable itself,
        /// the formatter calls this method. It writes the version key, then the base data through
        /// base.GetObjectData, then the three values.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2ResultsUtilisationFactor", m_SerVersionP2ResultsUtilisationFactor);
            base.GetObjectData(info, context);
			
            info.AddValue("m_fa", this.m_fa);
            info.AddValue("m_fgamma", this.m_fgamma);
            info.AddValue("m_ftau", this.m_ftau);
		}	
	}
}
