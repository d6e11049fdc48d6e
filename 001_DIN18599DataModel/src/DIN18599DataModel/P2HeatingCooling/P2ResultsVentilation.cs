/*
 * Holds ventilation results as four float parts, keyed inf, win, mech and z, whose sum AddUp
 * stores in the inherited fValue; copying and serialization chain to the results base class.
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
	public class P2ResultsVentilation : P0ResultsBaseClass, ISerializable, ICloneable
	{
		#region ClassRegion1


        public P2ResultsVentilation()
        {
        }
        public object Clone()
        {
            return this.CloneThis();
		}		
		
		public P2ResultsVentilation CloneThis()
		{
            return new P2ResultsVentilation( this );
		}

        public P2ResultsVentilation(P2ResultsVentilation pSource)
            : base(pSource)
        {
            m_fQ_V_inf = pSource.m_fQ_V_inf;
            m_fQ_V_win = pSource.m_fQ_V_win;
            m_fQ_V_mech = pSource.m_fQ_V_mech;
            m_fQ_V_z = pSource.m_fQ_V_z;
        }
		#endregion

		#region SerializationSupport
		int m_SerVersionP2ResultsVentilation = 10702;
		#endregion

		#region Members
        private float m_fQ_V_inf;
        private float m_fQ_V_win;
        private float m_fQ_V_mech;
		private float m_fQ_V_z;
        #endregion


		#region Properties

		
        public float fQ_V_z
		{
			get { return m_fQ_V_z; }
			set { m_fQ_V_z = value; }
		}

        public float fQ_V_mech
        {
            get { return m_fQ_V_mech; }
            set { m_fQ_V_mech = value; }
        }
        public float fQ_V_win
        {
            get { return m_fQ_V_win; }
            set { m_fQ_V_win = value; }
        }
        public float fQ_V_inf
        {
            get { return m_fQ_V_inf; }
            set { m_fQ_V_inf = value; }
        }
		/// <summary>
		/// Zeroes the four parts and the inherited fValue, so AddUp right after Reset yields 0.
		/// </summary>
		public override void Reset()
		{
            this.fValue = 0F;
            this.m_fQ_V_inf = 0F;
            this.m_fQ_V_win = 0F;
            this.m_fQ_V_mech = 0F;
            this.m_fQ_V_z = 0F;
		}

		/// <summary>
		/// Overwrites fValue with the sum of the four parts, e.g. 100 + 50 + 0 + 20 = 170. Setting
		/// a part through its property leaves fValue stale until this runs.
		/// </summary>
		public override void AddUp()
		{
            this.fValue = this.m_fQ_V_inf + this.m_fQ_V_win + this.m_fQ_V_mech + this.m_fQ_V_z;
		}
		#endregion


		/// <summary>
		/// Reads the four parts after the base data without checking a version key. A missing key
		/// throws SerializationException, and the loaded object reports version 10702.
		/// </summary>
		protected P2ResultsVentilation( SerializationInfo info, StreamingContext context )
            : base(info, context)
		{
            m_fQ_V_inf = info.GetSingle("m_fQ_V_inf");
            m_fQ_V_win = info.GetSingle("m_fQ_V_win");
            m_fQ_V_mech = info.GetSingle("m_fQ_V_mech");
            m_fQ_V_z = info.GetSingle("m_fQ_V_z");


            m_SerVersionP2ResultsVentilation = 10702;
		}

        /// <summary>
        /// Hides the base method with new, yet serialization reaches this one because the class
        /// re-lists ISerializable. It adds its version key, then the base data, then the four
        /// parts.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP2ResultsVentilation", m_SerVersionP2ResultsVentilation);
            base.GetObjectData(info, context);

            info.AddValue("m_fQ_V_inf", this.m_fQ_V_inf);
            info.AddValue("m_fQ_V_win", this.m_fQ_V_win);
            info.AddValue("m_fQ_V_mech", this.m_fQ_V_mech);
            info.AddValue("m_fQ_V_z", this.m_fQ_V_z);
		}
	}
}
