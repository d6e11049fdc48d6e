/*
 * Holds one month of Part 5 operating values as float fields behind get/set properties, and moves
 * them between instances and saved files. The copy constructor, used by Clone and CloneThis, runs
 * the P58OperatingData copy first and then copies each field of this class. ResetMonth clears most
 * values to 0. GetObjectData writes a version number, the base data and named entries. The
 * protected SerializationInfo constructor reads those entries back and uses the stored version to
 * decide which keys it expects. The key strings are the only link between saving and loading, so a
 * key must be changed on both sides together.
 */
using System;
using System.Runtime.Serialization;
using System.Security;
using System.Runtime.InteropServices;



namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// This struct holds the monthly operating data of Part 5.
	/// </summary>
	/// <remarks>
	///		<para>
	///		the data struct contains the monthly input and output data of Part 5
	///		</para>
	/// </remarks>

	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P5OperatingDataMonth : 
		P58OperatingData,
		ICloneable,
		ISerializable

	{
		/// <summary>
		/// Version written with every save under the key "m_SerVersionP5OperatingDataMonth". The
		/// loading constructor compares it against thresholds such as 20010, 30040 and 40045, so it
		/// must be raised whenever a field is added to the saved set.
		/// </summary>
		private int m_SerVersion = 40045;				// Serialization info

		#region Fields
		/// <summary>
		/// Every field is a float that starts at 0. Adding one means touching four places: the copy
		/// constructor, ResetMonth, GetObjectData and the loading constructor.
		/// </summary>
		protected float m_ftheta_e;
		protected float m_ftheta_i;
		protected float m_fQ_x_b;
		protected float m_fQ_h_b;
		protected float m_fQ_h_ac_b;
		protected float m_fQ_h_r_b;
		protected float m_fQ_rv_b;
		protected float m_ft_x;
		protected float m_ft_x_ACUnitSupply;
		protected float m_ft_x_ColdUnitSupply;
		protected float m_ft_rv_mech_mth;
		protected float m_ftheta_V_mech_mth;
		protected float m_fVdot_mech_mth;
		protected float m_fVdot_mech_ABL_mth;
		protected float m_feta_WUET_mth;
		protected float m_fQ_x_outg;
		protected float m_fQ_w_outg;
		protected float m_fQ_rv_outg;
		protected float m_fQdot_d_in;
		protected float m_fQ_h_outg_bu;
		/// <summary>
		/// This field is written on every save but read back only from files of version 40045 or
		/// above.
		/// </summary>
		private float m_fQ_x_outg_total;
		protected float m_ft_w_100;
		protected float m_fbeta_h;
		protected float m_ftheta_HK;
		protected float m_ftheta_HK_h;
		/// <summary>
		/// This field is copied and reset, but it is neither written by GetObjectData nor read on
		/// load, so a loaded object always holds 0 here.
		/// </summary>
		protected float m_fdeltatheta_HK;
		protected float m_ftheta_VL;
		protected float m_ftheta_RL;
		protected float m_ft_h_rL;
		protected float m_fd_h_rB;
		protected float m_ft_h_rL_d;
		protected float m_ff_L_NA;
		protected float m_ff_L_WA;
		protected float m_fn_mech_mean;
		protected float m_ftheta_RL_UESV;
		protected float m_ftheta_HK_UESV;
		protected float m_fQ_w_outg_WST;
		/// <summary>
		/// These three fields are reached only through the StoveDirectNetEnergy, StoveDirectQoutg
		/// and StoveIndirectQoutg properties. They are copied but not serialized, so a loaded
		/// object holds 0 in each of them.
		/// </summary>
		private float m_fNetEnergy;
		private float m_fQoutg;
		private float m_fQoutgInd;
		private float m_fLossesInRVAirCircuit;
		#endregion

		/// <summary>
		/// default constructor
		/// </summary>
		public P5OperatingDataMonth()
		{
		}

		/// <summary>
		/// copy constructor
		/// </summary>
		/// <param name="pSource">object that shall be copied</param>
		public P5OperatingDataMonth(P5OperatingDataMonth pSource):base(pSource)
		{
			// Berechnungsschritt 1
            m_ftheta_e = pSource.m_ftheta_e;
            // The copy constructor copies every field of this class, including the three Stove*
            // values.
            m_ftheta_i = pSource.m_ftheta_i;
            // All fields are value-type floats, so each assignment gives the copy an independent
            // value; later changes to pSource do not reach the copy.
            m_fQ_x_b = pSource.m_fQ_x_b;
            m_fQ_h_b = pSource.m_fQ_h_b;
            m_fQ_h_ac_b = pSource.m_fQ_h_ac_b;
            m_fQ_h_r_b    = pSource.m_fQ_h_r_b;

 			// Berechnungsschritt 2
            m_ft_x   = pSource.m_ft_x;
			m_ft_x_ACUnitSupply = pSource.m_ft_x_ACUnitSupply;
			m_ft_x_ColdUnitSupply = pSource.m_ft_x_ColdUnitSupply;

			// Berechnungsschritt 4
			m_fQ_x_outg = pSource.m_fQ_x_outg;
            m_fQ_w_outg    = pSource.m_fQ_w_outg; 
            m_fQ_h_outg_bu = pSource.m_fQ_h_outg_bu; 

			// Berechnungsschritt 5
			m_fQdot_d_in = pSource.m_fQdot_d_in;

			// Berechnungsschritt 6
            m_ft_w_100    = pSource.m_ft_w_100;
            m_fbeta_h    = pSource.m_fbeta_h;
            m_ftheta_HK    = pSource.m_ftheta_HK;
            m_ftheta_HK_h    = pSource.m_ftheta_HK_h;
            m_fdeltatheta_HK = pSource.m_fdeltatheta_HK;

			// Berechnungsschritt 7
            m_ftheta_VL    = pSource.m_ftheta_VL;
            m_ftheta_RL    = pSource.m_ftheta_RL;
            m_ft_h_rL    = pSource.m_ft_h_rL;
			m_fd_h_rB = pSource.m_fd_h_rB;
            m_ft_h_rL_d    = pSource.m_ft_h_rL_d;
            m_ff_L_NA   = pSource.m_ff_L_NA;  
            m_ff_L_WA   = pSource.m_ff_L_WA;  

			// Berechnungsschritt 8
            m_fQ_rv_b = pSource.m_fQ_rv_b;

			// Berechnungsschritt 9
            m_ft_rv_mech_mth = pSource.m_ft_rv_mech_mth;
            m_ftheta_V_mech_mth = pSource.m_ftheta_V_mech_mth;
            m_fVdot_mech_mth = pSource.m_fVdot_mech_mth;
            m_fVdot_mech_ABL_mth = pSource.m_fVdot_mech_ABL_mth;
            m_feta_WUET_mth    = pSource.m_feta_WUET_mth;

			// Berechnungsschritte 10 und 24
			m_fQ_rv_outg = pSource.m_fQ_rv_outg;

            // This field and the ones below are copied outside the step grouping. They are still
            // part of the full copy, and leaving one out would make the clone carry 0 for it.
            m_fQ_x_outg_total = pSource.m_fQ_x_outg_total;

			m_fn_mech_mean = pSource.m_fn_mech_mean;
			m_ftheta_RL_UESV = pSource.m_ftheta_RL_UESV;
			m_ftheta_HK_UESV = pSource.m_ftheta_HK_UESV;
			m_fQ_w_outg_WST = pSource.m_fQ_w_outg_WST;

			m_fLossesInRVAirCircuit = pSource.m_fLossesInRVAirCircuit;

			m_fNetEnergy = pSource.m_fNetEnergy;
			m_fQoutg = pSource.m_fQoutg;
			m_fQoutgInd = pSource.m_fQoutgInd;
		}

		#region Interface ICloneable
		/// <summary>
		/// Del: Erstellt eine tiefe Kopie einer Instanz dieser Klasse
		/// </summary>
		/// <returns>Eine Kopie der Instanz</returns>
		/// 
		public Object Clone() 
		{
			// Returns the typed copy as object, which is what ICloneable requires. Callers that
			// want a P5OperatingDataMonth without a cast use CloneThis.
			return CloneThis();
		}
		  
		public P5OperatingDataMonth CloneThis()
		{
			// The copy constructor chains to the P58OperatingData copy constructor, so base fields
			// are duplicated before this class's fields.
			return new P5OperatingDataMonth(this);
		}
		#endregion

		//---------------------------------------------------
		#region Monthly value handling
		
		/// <summary>
		/// Sets all monthly values to 0
		/// </summary>
		public void ResetMonth()
		{
			// The order of these assignments does not matter, because each field is set
			// independently of the others.
			m_ft_w_100 = 0.0f;
			m_fQ_w_outg = 0.0f;
            m_fQ_h_outg_bu = 0.0f;
			m_fQdot_d_in = 0.0f;

			m_fQ_x_b = 0.0f;
			m_fQ_h_b = 0.0f;
			m_fQ_h_ac_b = 0.0f;
			m_fQ_h_r_b = 0.0f;
			m_fQ_rv_b = 0.0f;
			m_fQ_x_outg = 0.0f;
			m_fQ_x_outg_total =0.0f;
			m_fQ_rv_outg = 0.0f;

			m_ft_x = 0.0f;
			m_ft_x_ACUnitSupply = 0.0f;
			m_ft_x_ColdUnitSupply = 0.0f;
            m_ft_rv_mech_mth = 0.0f;

            // This is the only value ResetMonth sets to something other than 0, so code reading it
            // right after a reset sees -10.
            m_ftheta_V_mech_mth = -10.0f;
            m_fVdot_mech_mth = 0.0f;
            m_fVdot_mech_ABL_mth = 0.0f;
            m_feta_WUET_mth = 0.0f;

            m_fbeta_h = 0.0f;
            m_ftheta_HK = 0.0f;
            m_ftheta_HK_h = 0.0f;
            m_fdeltatheta_HK = 0.0f;

            m_ftheta_VL = 0.0f;
            m_ftheta_RL = 0.0f;
            m_ft_h_rL = 0.0f;
            m_fd_h_rB = 0.0f;
            m_ft_h_rL_d = 0.0f;
            m_ff_L_NA = 0.0f;
            m_ff_L_WA = 0.0f;
			
			m_fn_mech_mean = 0.0f;

			m_ftheta_RL_UESV = 0.0f;
			m_ftheta_HK_UESV = 0.0f;
            
            m_fQ_w_outg_WST = 0.0f;
			
			// The two theta values from step 1 are cleared as well, so nothing from the previous
			// month remains in them.
			m_ftheta_e = 0.0f;
            m_ftheta_i = 0.0f;

			// The stove net energy is cleared through its property, which writes m_fNetEnergy.
			// StoveDirectQoutg and StoveIndirectQoutg are not touched and keep their previous
			// values.
			StoveDirectNetEnergy = 0.0f;
			m_fLossesInRVAirCircuit = 0.0f;
		}
		#endregion

		//---------------------------------------------------
		#region Accessor-Methoden (Properties)

		public float ftheta_e
		{
			set {m_ftheta_e = value;}
			get {return m_ftheta_e;}
		}
		/// <summary>
		/// Each property reads and writes its backing field directly, with no checks or side
		/// effects, so any float, including negatives or NaN, is stored as given.
		/// </summary>
		public float ftheta_i
		{
			set {m_ftheta_i = value;}
			get {return m_ftheta_i;}
		}

        public float fQ_x_b
        {
            set { m_fQ_x_b = value; }
            get { return m_fQ_x_b; }
        }
        public float fQ_h_b
        {
            set { m_fQ_h_b = value; }
            get { return m_fQ_h_b; }
        }
        public float fQ_h_ac_b
        {
            set { m_fQ_h_ac_b = value; }
            get { return m_fQ_h_ac_b; }
        }
        public float fQ_h_r_b
        {
            set { m_fQ_h_r_b = value; }
            get { return m_fQ_h_r_b; }
        }
        public float fQ_rv_b
        {
            set { m_fQ_rv_b = value; }
            get { return m_fQ_rv_b; }
        }
        public float ft_x
        {
            set { m_ft_x = value; }
            get { return m_ft_x; }
        }

		public float ft_x_ACUnitSupply
		{
			set {m_ft_x_ACUnitSupply = value;}
			get {return m_ft_x_ACUnitSupply;}
		}

		public float ft_x_ColdUnitSupply
		{
			set {m_ft_x_ColdUnitSupply = value;}
			get {return m_ft_x_ColdUnitSupply;}
		}

		public float ft_rv_mech_mth
		{
			set {m_ft_rv_mech_mth = value;}
			get {return m_ft_rv_mech_mth;}
		}

		public float ftheta_V_mech_mth
		{
			set {m_ftheta_V_mech_mth = value;}
			get {return m_ftheta_V_mech_mth;}
		}

		public float fVdot_mech_mth
		{
			set {m_fVdot_mech_mth = value;}
			get {return m_fVdot_mech_mth;}
		}

		public float fVdot_mech_ABL_mth
		{
			set {m_fVdot_mech_ABL_mth = value;}
			get {return m_fVdot_mech_ABL_mth;}
		}
		public float feta_WUET_mth
		{
			set {m_feta_WUET_mth = value;}
			get {return m_feta_WUET_mth;}
		}

		public float fQ_x_outg
		{
			set {m_fQ_x_outg = value;}
			get {return m_fQ_x_outg;}
		}

		public float fQ_w_outg
		{
			set {m_fQ_w_outg = value;}
			get {return m_fQ_w_outg;}
		}

		public float fQ_rv_outg
		{
			set {m_fQ_rv_outg = value;}
			get {return m_fQ_rv_outg;}
		}

        public float fQ_h_outg_bu
        {
            set { m_fQ_h_outg_bu = value; }
            get { return m_fQ_h_outg_bu; }
        }

        /// <summary>
        /// This is the public path to the private m_fQ_x_outg_total. It holds whatever a caller
        /// assigns, as nothing in this class computes it.
        /// </summary>
        public float fQ_x_outg_total
        {
            set { m_fQ_x_outg_total = value; }
            get { return m_fQ_x_outg_total; }
        }


        public float fQdot_d_in
        {
            set { m_fQdot_d_in = value; }
            get { return m_fQdot_d_in; }
        }
        public float ft_w_100
        {
            set { m_ft_w_100 = value; }
            get { return m_ft_w_100; }
        }
        public float fbeta_h
        {
            set { m_fbeta_h = value; }
            get { return m_fbeta_h; }
        }
        public float ftheta_HK
        {
            set { m_ftheta_HK = value; }
            get { return m_ftheta_HK; }
        }
        public float ftheta_HK_h
        {
            set { m_ftheta_HK_h = value; }
            get { return m_ftheta_HK_h; }
        }
        public float fdeltatheta_HK
        {
            set { m_fdeltatheta_HK = value; }
            get { return m_fdeltatheta_HK; }
        }
        public float ftheta_VL
        {
            set { m_ftheta_VL = value; }
            get {return m_ftheta_VL;}
        }
        public float ftheta_RL
        {
            set { m_ftheta_RL = value; }
            get { return m_ftheta_RL; }
        }
        public float ft_h_rL
        {
            set { m_ft_h_rL = value; }
            get { return m_ft_h_rL; }
        }
        
		public float fd_h_rB
		{
			set {m_fd_h_rB = value;}
			get {return m_fd_h_rB;}
		}
        public float ft_h_rL_d
        {
            set { m_ft_h_rL_d = value; }
            get { return m_ft_h_rL_d; }
        }
        public float ff_L_NA
        {
            set { m_ff_L_NA = value; }
            get { return m_ff_L_NA; }
        }
        public float ff_L_WA
        {
            set { m_ff_L_WA = value; }
            get { return m_ff_L_WA; }
        }

		public float fn_mech_mean
		{
			set {m_fn_mech_mean = value;}
			get { return m_fn_mech_mean;}
		}

		public float ftheta_RL_UESV
		{
			set { m_ftheta_RL_UESV = value;}
			get { return m_ftheta_RL_UESV;}
		}

		public float ftheta_HK_UESV
		{
			set { m_ftheta_HK_UESV = value;}
			get { return m_ftheta_HK_UESV;}
		}

		// --------- Stoveff

		public float StoveDirectNetEnergy
		{
			set {m_fNetEnergy = value;}
			get {return m_fNetEnergy;}
		}

		/// <summary>
		/// StoveDirectQoutg and StoveIndirectQoutg wrap m_fQoutg and m_fQoutgInd. Like
		/// StoveDirectNetEnergy, they are not part of the saved set.
		/// </summary>
		public float StoveDirectQoutg
		{
			set {m_fQoutg = value;}
			get {return m_fQoutg;}
		}

		public float StoveIndirectQoutg
		{
			set {m_fQoutgInd = value;}
			get {return m_fQoutgInd;}
		}

		public float fLossesInRVAirCircuit		// [Wh]
		{
			set {m_fLossesInRVAirCircuit = value;}
			get {return m_fLossesInRVAirCircuit;}
		}

		public float fQ_w_outg_WST
		{
			set {m_fQ_w_outg_WST = value;}
			get {return m_fQ_w_outg_WST;}
		}
		#endregion

		//---------------------------------------------------
		#region Dateiablage

		protected P5OperatingDataMonth(SerializationInfo pSource, StreamingContext pContext) : base(pSource, pContext)
		{
			// _serVersion stays 0 when the version key is absent, and 0 selects the oldest-format
			// branches below. The entries are scanned first because GetInt32 throws
			// SerializationException when a key is missing.
			int _serVersion = 0;

			// evtl. vorhandene Serialversion filtern
			SerializationInfoEnumerator enu = pSource.GetEnumerator();    
			while(enu.MoveNext())
			{
				// String.Equals compares ordinally and case-sensitively, so only the exact key
				// written by GetObjectData counts as a version.
				if(enu.Current.Name.Equals("m_SerVersionP5OperatingDataMonth"))		
				{
					// Version
					_serVersion = pSource.GetInt32("m_SerVersionP5OperatingDataMonth");      
					// The scan stops at the first match; keys within one SerializationInfo are
					// unique anyway.
					break;
				}
			}

			// Berechnungsschritt 1
			m_ftheta_e = pSource.GetSingle("m_ftheta_e"); 
			// Steps 1 to 6 are read without a version check. A file lacking any of these plain
			// keys makes the constructor throw.
			m_ftheta_i = pSource.GetSingle("m_ftheta_i"); 
			m_fQ_x_b = pSource.GetSingle("m_fQ_x_b"); 
			m_fQ_h_b = pSource.GetSingle("m_fQ_h_b"); 
			m_fQ_h_ac_b = pSource.GetSingle("m_fQ_h_ac_b"); 
			m_fQ_h_r_b = pSource.GetSingle("m_fQ_h_r_b"); 

 			// Berechnungsschritt 2
			m_ft_x = pSource.GetSingle("m_ft_x"); 
			m_ft_x_ACUnitSupply = pSource.GetSingle("m_ft_x_ACUnitSupply"); 
			m_ft_x_ColdUnitSupply = pSource.GetSingle("m_ft_x_ColdUnitSupply"); 

			// Berechnungsschritt 4
			m_fQ_x_outg = pSource.GetSingle("m_fQ_x_outg"); 
			m_fQ_w_outg = pSource.GetSingle("m_fQ_w_outg"); 

			// Berechnungsschritt 5
			m_fQdot_d_in = pSource.GetSingle("m_fQdot_d_in"); 

			// Berechnungsschritt 6
			m_ft_w_100 = pSource.GetSingle("m_ft_w_100"); 
			
			// A file without a version may store the following nine values under plain keys or
			// under keys prefixed with "P5OperatingDataMonth+". The first missing plain key
			// throws, and the catch then rereads all nine with the prefix. If a prefixed key is
			// missing as well, that exception leaves the constructor.
			if(_serVersion == 0)		// Mehrfacheintrag von P5OperatingDataMonth
			{
				try
				{
					m_fbeta_h = pSource.GetSingle("m_fbeta_h"); 
					m_ftheta_HK = pSource.GetSingle("m_ftheta_HK"); 
					m_ftheta_HK_h = pSource.GetSingle("m_ftheta_HK_h"); 

					m_ftheta_VL = pSource.GetSingle("m_ftheta_VL"); 
					m_ftheta_RL = pSource.GetSingle("m_ftheta_RL"); 
					m_ft_h_rL = pSource.GetSingle("m_ft_h_rL"); 
					m_ft_h_rL_d = pSource.GetSingle("m_ft_h_rL_d"); 
					m_ff_L_NA = pSource.GetSingle("m_ff_L_NA"); 
					m_ff_L_WA = pSource.GetSingle("m_ff_L_WA"); 
				}
				catch
				{
					m_fbeta_h = pSource.GetSingle("P5OperatingDataMonth+m_fbeta_h"); 
					m_ftheta_HK = pSource.GetSingle("P5OperatingDataMonth+m_ftheta_HK"); 
					m_ftheta_HK_h = pSource.GetSingle("P5OperatingDataMonth+m_ftheta_HK_h"); 

					m_ftheta_VL = pSource.GetSingle("P5OperatingDataMonth+m_ftheta_VL"); 
					m_ftheta_RL = pSource.GetSingle("P5OperatingDataMonth+m_ftheta_RL"); 
					m_ft_h_rL = pSource.GetSingle("P5OperatingDataMonth+m_ft_h_rL"); 
					m_ft_h_rL_d = pSource.GetSingle("P5OperatingDataMonth+m_ft_h_rL_d"); 
					m_ff_L_NA = pSource.GetSingle("P5OperatingDataMonth+m_ff_L_NA"); 
					m_ff_L_WA = pSource.GetSingle("P5OperatingDataMonth+m_ff_L_WA"); 
				}
			}
			else
			{
				// Versioned files always use plain keys. The read order differs from the try
				// block, which has no effect because every lookup is by name.
				m_fbeta_h = pSource.GetSingle("m_fbeta_h"); 
				m_ftheta_HK = pSource.GetSingle("m_ftheta_HK"); 
				m_ftheta_HK_h = pSource.GetSingle("m_ftheta_HK_h"); 

				m_ftheta_VL = pSource.GetSingle("m_ftheta_VL"); 
				m_ftheta_RL = pSource.GetSingle("m_ftheta_RL"); 
				m_ft_h_rL = pSource.GetSingle("m_ft_h_rL"); 
				m_ff_L_NA = pSource.GetSingle("m_ff_L_NA"); 
				m_ff_L_WA = pSource.GetSingle("m_ff_L_WA"); 
				m_ft_h_rL_d = pSource.GetSingle("m_ft_h_rL_d"); 			
			}
			// m_fd_h_rB is read for every version, so even an unversioned file must contain it
			// under the plain key.
			m_fd_h_rB = pSource.GetSingle("m_fd_h_rB"); 
			// Example: a file of version 10906 or above reads m_fQ_h_outg_bu, while version 10702
			// or 0 sets it to 0.
			if(_serVersion>= 10906)
			{
				m_fQ_h_outg_bu = pSource.GetSingle("m_fQ_h_outg_bu"); 
			}
			else
				m_fQ_h_outg_bu = 0.0f;

			// --- ab Version 2.0
			if(_serVersion >= 20010)
			{
				// Berechnungsschritt 8
				m_fQ_rv_b = pSource.GetSingle("m_fQ_rv_b"); 

				// Berechnungsschritt 9
				m_ft_rv_mech_mth = pSource.GetSingle("m_ft_rv_mech_mth"); 
				// These values, and m_fQ_rv_outg below, are read only from files of version 20010
				// or above. Older files leave them at their initial 0, which is also true for
				// m_ftheta_V_mech_mth, even though ResetMonth would set it to -10.
				m_ftheta_V_mech_mth = pSource.GetSingle("m_ftheta_V_mech_mth"); 
				m_fVdot_mech_mth = pSource.GetSingle("m_fVdot_mech_mth"); 
				m_fVdot_mech_ABL_mth = pSource.GetSingle("m_fVdot_mech_ABL_mth"); 
				m_feta_WUET_mth = pSource.GetSingle("m_feta_WUET_mth"); 

				// Berechnungsschritte 10 und 24
				m_fQ_rv_outg = pSource.GetSingle("m_fQ_rv_outg"); 
			}
			// Each block from here reads only when the file's version reaches its threshold.
			// Example: a 30040 file reads m_fn_mech_mean but not the two UESV values, which stay
			// 0.
			if(_serVersion >= 30040)
			{
				m_fn_mech_mean = pSource.GetSingle("m_fn_mech_mean");
			}
			if(_serVersion >= 30061)
			{ 
				m_ftheta_RL_UESV = pSource.GetSingle("m_ftheta_RL_UESV");
				m_ftheta_HK_UESV = pSource.GetSingle("m_ftheta_HK_UESV");
			}
			// 40045 equals m_SerVersion, so a file written by the current GetObjectData passes
			// every threshold above.
			if(_serVersion >= 40045)
			{ 
				m_fQ_x_outg_total = pSource.GetSingle("m_fQ_x_outg_total");
			}
			// Files of this class carry version 40045, so m_fQ_w_outg_WST is looked up by its key;
			// older files without it keep 0.
			foreach(SerializationEntry oEntry in pSource)
			{ 
				// This entry is detected by its presence, not by the version, so a file without it
				// keeps 0. The break ends the scan once the value is read.
				if(oEntry.Name == "m_fQ_w_outg_WST")
				{
					m_fQ_w_outg_WST = pSource.GetSingle("m_fQ_w_outg_WST");
					break;
				}
			}
		}

		/// <summary>
		/// Writes the version first, then the base data, then this class's entries. Every key
		/// written here must match a read in the loading constructor, or the value is lost or the
		/// load throws.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Serialisierungsversion
			info.AddValue("m_SerVersionP5OperatingDataMonth",m_SerVersion);

			// base class
			base.GetObjectData(info, context);

			// Berechnungsschritt 1
			info.AddValue("m_ftheta_e",m_ftheta_e); 
			info.AddValue("m_ftheta_i",m_ftheta_i); 
			info.AddValue("m_fQ_x_b",m_fQ_x_b); 
			info.AddValue("m_fQ_h_b",m_fQ_h_b); 
			info.AddValue("m_fQ_h_ac_b",m_fQ_h_ac_b); 
			info.AddValue("m_fQ_h_r_b",m_fQ_h_r_b); 

 			// Berechnungsschritt 2
			info.AddValue("m_ft_x",m_ft_x); 
			info.AddValue("m_ft_x_ACUnitSupply",m_ft_x_ACUnitSupply); 
			info.AddValue("m_ft_x_ColdUnitSupply",m_ft_x_ColdUnitSupply); 

			// Berechnungsschritt 4
			info.AddValue("m_fQ_x_outg",m_fQ_x_outg); 
			info.AddValue("m_fQ_w_outg",m_fQ_w_outg); 
			// m_fQ_rv_outg is written in the step 4 group, but the loader reads it in its 20010
			// block. Since saves carry version 40045, it is always read back.
			info.AddValue("m_fQ_rv_outg",m_fQ_rv_outg); 
			info.AddValue("m_fQ_h_outg_bu",m_fQ_h_outg_bu); 
			info.AddValue("m_fQ_x_outg_total",m_fQ_x_outg_total); 

			// Berechnungsschritt 5
			info.AddValue("m_fQdot_d_in",m_fQdot_d_in); 

			// Berechnungsschritt 6
			info.AddValue("m_ft_w_100",m_ft_w_100); 
			
			// Berechnungsschritt 7
			info.AddValue("m_fbeta_h",m_fbeta_h); 
			info.AddValue("m_ftheta_HK",m_ftheta_HK); 
			info.AddValue("m_ftheta_HK_h",m_ftheta_HK_h); 

			// Berechnungsschritt 10
			info.AddValue("m_ftheta_VL",m_ftheta_VL); 
			info.AddValue("m_ftheta_RL",m_ftheta_RL); 
			info.AddValue("m_ft_h_rL",m_ft_h_rL); 
			info.AddValue("m_fd_h_rB",m_fd_h_rB); 
			info.AddValue("m_ft_h_rL_d",m_ft_h_rL_d); 
			info.AddValue("m_ff_L_NA",m_ff_L_NA); 
			info.AddValue("m_ff_L_WA",m_ff_L_WA); 

			// --- ab Version 2.0
			info.AddValue("m_fQ_rv_b",m_fQ_rv_b); 

			info.AddValue("m_ft_rv_mech_mth",m_ft_rv_mech_mth); 
			info.AddValue("m_ftheta_V_mech_mth",m_ftheta_V_mech_mth); 
			info.AddValue("m_fVdot_mech_mth",m_fVdot_mech_mth); 
			info.AddValue("m_fVdot_mech_ABL_mth",m_fVdot_mech_ABL_mth); 
			info.AddValue("m_feta_WUET_mth",m_feta_WUET_mth); 


			info.AddValue("m_fn_mech_mean",m_fn_mech_mean);            

			info.AddValue("m_ftheta_RL_UESV",m_ftheta_RL_UESV);  
			info.AddValue("m_ftheta_HK_UESV",m_ftheta_HK_UESV);  

			// This key is written without a version change; the loader finds it by scanning for
			// the name.
			info.AddValue("m_fQ_w_outg_WST",m_fQ_w_outg_WST);  
		}
		#endregion
	}
}
