using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// Result holder for an unconditioned zone in the heating case, with one temperature object per
	/// month plus one for the maximum-power case. Clone, copy constructor and serialization must be
	/// kept in step when a field is added.
	/// </summary>
	[Serializable ]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P2ResultsUnconditionedZoneCaseHeating : ISerializable, ICloneable
	{
		#region ClassRegion1
	
        public object Clone()
        {
            return this.CloneThis();
		}		
		
		/// <summary>
		/// Deep copy through the copy constructor, so the monthly temperature objects are not
		/// shared with the source.
		/// </summary>
		public P2ResultsUnconditionedZoneCaseHeating CloneThis()
		{
            return new P2ResultsUnconditionedZoneCaseHeating( this );
		}
		#endregion

		#region SerializationSupport
		/// <summary>
		/// Written under the key "m_SerVersionP2ResultsUnconditionedZoneCaseHeating" even though
		/// the field name differs, so readers must look up that key.
		/// </summary>
		int m_SerVersionP2ResultsUnconditionedZoneMonthYear = 20001;
		#endregion

		#region Members
		/// <summary>Object holding the monthly results for the unconditionned zone temperatures in the case of heating (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        [NonSerialized]
        private P2TemperatureUnheatedZone[] m_theta_u_h = new P2TemperatureUnheatedZone[12];
        /// <summary>Object holding the monthly results for the unconditionned zone temperatures in the case of heating and Max.Power-limitation (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        [NonSerialized]
        private P2TemperatureUnheatedZone m_theta_u_h_MaxHeatingPower = new P2TemperatureUnheatedZone();

		/// <summary>monthly value</summary>
		private float m_fH_T_ue;
		/// <summary>monthly value</summary>
		private float m_fH_T_us;
		/// <summary>monthly value</summary>
		private float m_fLs;
		/// <summary>mandatory value, but NOT according to DIN 18599-2</summary>
        private P0MonthlyValue m_n_ue = new P0MonthlyValue();
		/// <summary>mandatory value, but NOT according to DIN 18599-2</summary>
		private P0MonthlyValue m_H_V_ue = new P0MonthlyValue();
		/// <summary>auxiliary (see User's Manual)</summary>
		private float m_fH_T_iu;
		/// <summary>auxiliary (see User's Manual)</summary>
		private float m_fH_V_iu;
		/// <summary>here only qualitatively a steady state difference state is applied maintained at MINIMUM for a whole year, no need for saving the time series</summary>
		private float m_fSumH;
		#endregion
		
		#region ClassRegion2
		
        /// <summary>
        /// Copy constructor. A null source returns at once and leaves the field initialisers in
        /// place: twelve null month slots, a fresh max-power temperature object, and null-free n_ue
        /// and H_V_ue, but all floats at zero.
        /// </summary>
        public P2ResultsUnconditionedZoneCaseHeating( P2ResultsUnconditionedZoneCaseHeating pExistingObject )
		{
            if (pExistingObject == null)
                return;

            // The array is sized from the source rather than fixed at 12, so a source whose
            // theta_u_h was replaced through the setter keeps its own length; a null array here
            // throws.
            this.m_theta_u_h = new P2TemperatureUnheatedZone[pExistingObject.m_theta_u_h.Length];

            for (int j = 0; j < pExistingObject.m_theta_u_h.Length; j++)
            {
                this.m_theta_u_h[j] = new P2TemperatureUnheatedZone(pExistingObject.m_theta_u_h[j]);
            }

            this.m_theta_u_h_MaxHeatingPower = new P2TemperatureUnheatedZone(pExistingObject.m_theta_u_h_MaxHeatingPower);

            this.m_n_ue = new P0MonthlyValue(pExistingObject.m_n_ue);
            this.m_H_V_ue = new P0MonthlyValue(pExistingObject.m_H_V_ue);
            this.m_fH_T_ue = pExistingObject.m_fH_T_ue;
            this.m_fH_T_us = pExistingObject.m_fH_T_us;
            this.m_fLs = pExistingObject.m_fLs;

            this.m_fH_T_iu = pExistingObject.m_fH_T_iu;
            this.m_fH_V_iu = pExistingObject.m_fH_V_iu;
            this.m_fSumH = pExistingObject.m_fSumH;
        }
		
		/// <summary>
		/// The field initialiser already allocated the 12 slots; this loop fills each month so
		/// callers can index theta_u_h[0..11] without null checks.
		/// </summary>
		public P2ResultsUnconditionedZoneCaseHeating()
		{ 
			for (short i=0; i<12; i++) 
				this.m_theta_u_h[i] = new P2TemperatureUnheatedZone();

            this.m_theta_u_h_MaxHeatingPower = new P2TemperatureUnheatedZone();

            // Reset runs last and replaces n_ue and H_V_ue with new objects, so anything set
            // before it would be lost.
            this.Reset();
		}

        ~P2ResultsUnconditionedZoneCaseHeating()
		{

		}
		#endregion
		
		#region Properties

		/// <summary>Object holding the monthly results for the unconditionned zone temperatures in the case of heating (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        public P2TemperatureUnheatedZone[] theta_u_h
        {
            get { return m_theta_u_h; }
            set { m_theta_u_h = value; }
        }
		
		/// <summary>Object holding the monthly results for the unconditionned zone temperatures in the case of heating and Max.Power-limitation (das ist das kalkulatorische, NICHT das regelungstechnische theta_uc)</summary>
        public P2TemperatureUnheatedZone theta_u_h_MaxHeatingPower
        {
            get { return m_theta_u_h_MaxHeatingPower; }
            set { m_theta_u_h_MaxHeatingPower = value; }
        }

		/// <summary>monthly value</summary>
		public float fH_T_ue
		{
			get { return m_fH_T_ue; }
			set { m_fH_T_ue = value; }
		}
		
		/// <summary>monthly value</summary>
		public float fH_T_us
		{
			get { return m_fH_T_us; }
			set { m_fH_T_us = value; }
		}

        /// <summary>monthly value</summary>
		public float fLs
		{
			get { return m_fLs; }
			set { m_fLs = value; }
		}

        /// <summary>monthly value</summary>
        public P0MonthlyValue n_ue 
		{
            get { return m_n_ue; }
            set { m_n_ue = value; }
		}

		/// <summary>mandatory value, but NOT according to DIN 18599-2 </summary>
        public P0MonthlyValue H_V_ue
		{
            get { return m_H_V_ue; }
            set { m_H_V_ue = value; }
		}

		/// <summary>auxiliary (see User's Manual)</summary>
		public float fH_T_iu
		{
			get { return m_fH_T_iu; }
			set { m_fH_T_iu = value; }
		}

		/// <summary>auxiliary (see User's Manual)</summary>
		public float fH_V_iu
		{
			get { return m_fH_V_iu; }
			set { m_fH_V_iu = value; }
		}
		#endregion
		
		#region Methods
		/// <summary>
		/// Zeroes the scalar results and swaps in new monthly objects for n_ue and H_V_ue; the
		/// temperature objects are left untouched.
		/// </summary>
		public void Reset()
		{
			m_fH_T_ue = m_fH_T_us = 0.0f;
			m_fLs = 0.0f;
            m_n_ue = new P0MonthlyValue();
            m_H_V_ue = new P0MonthlyValue();
			m_fH_T_iu = m_fH_V_iu = 0.0f;
			m_fSumH = 0.0f;
		}
		#endregion

		#region De/Serialization
		/// <summary>
		/// Reads every key unconditionally, so a stream missing any of them throws; n_ue and H_V_ue
		/// are stored from version 20001 on and come back empty from older streams.
		/// </summary>
		protected P2ResultsUnconditionedZoneCaseHeating( SerializationInfo info, StreamingContext context )
		{
            int iVersion = info.GetInt32("m_SerVersionP2ResultsUnconditionedZoneCaseHeating");
            m_theta_u_h = (P2TemperatureUnheatedZone[])info.GetValue("m_theta_u_h", typeof(P2TemperatureUnheatedZone[]));
			m_theta_u_h_MaxHeatingPower = (P2TemperatureUnheatedZone)info.GetValue("m_theta_u_h_MaxHeatingPower", typeof(P2TemperatureUnheatedZone));

			m_fH_T_ue = info.GetSingle("m_fH_T_ue");
			m_fH_T_us = info.GetSingle("m_fH_T_us");
            m_fLs = info.GetSingle("m_fLs");

			m_fH_T_iu = info.GetSingle("m_fH_T_iu");
			m_fH_V_iu = info.GetSingle("m_fH_V_iu");
            m_fSumH = info.GetSingle("m_fSumH");
            if (iVersion >= 20001)
            {
                m_n_ue = (P0MonthlyValue)info.GetValue("m_n_ue", typeof(P0MonthlyValue));
                m_H_V_ue = (P0MonthlyValue)info.GetValue("m_H_V_ue", typeof(P0MonthlyValue));
            }

            // The object always reports the current version after loading.
            m_SerVersionP2ResultsUnconditionedZoneMonthYear = 20001;
		}

		/// <summary>
		/// Key names must match the deserialization constructor exactly, since it looks values up
		/// by name.
		/// </summary>
		public void GetObjectData( SerializationInfo info, StreamingContext context )
		{
            info.AddValue("m_SerVersionP2ResultsUnconditionedZoneCaseHeating", m_SerVersionP2ResultsUnconditionedZoneMonthYear);

            info.AddValue("m_theta_u_h", this.m_theta_u_h);
            info.AddValue("m_theta_u_h_MaxHeatingPower", this.m_theta_u_h_MaxHeatingPower);

			info.AddValue("m_fH_T_ue", this.m_fH_T_ue);
			info.AddValue("m_fH_T_us", this.m_fH_T_us);
            info.AddValue("m_fLs", this.m_fLs);

			info.AddValue("m_fH_T_iu", this.m_fH_T_iu);
			info.AddValue("m_fH_V_iu", this.m_fH_V_iu);
            info.AddValue("m_fSumH", this.m_fSumH);
            info.AddValue("m_n_ue", this.m_n_ue);
            info.AddValue("m_H_V_ue", this.m_H_V_ue);
		}
		#endregion	
	}
}
