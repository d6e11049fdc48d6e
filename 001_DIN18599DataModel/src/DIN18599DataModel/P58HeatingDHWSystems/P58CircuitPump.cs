using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// This class implements the standard kernel class <see cref="P58CircuitPump"/>.
	/// </summary>
	[Serializable]
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class P58CircuitPump : P0ComponentHVAC, System.Runtime.Serialization.ISerializable, ICloneable
	{
		#region Private Members
		/// <summary>
		/// Serialized object ID
		/// </summary>
		private int m_iSerVersion=30047;
		/// <summary>
		/// P_Pump According to Euro Pump Class C, certification EEGW
		/// </summary>
		private float m_fP_Pump;
		/// <summary>
		/// Pressure drop about the head end heat exchanger
		/// </summary>
		private float m_fdelta_p_WE;
		/// <summary>
		/// Pump dimensioning situation
		/// </summary>
		private short m_enumDimensioningPump;
		/// <summary>
		/// Standard value of pump power
		/// </summary>
		private bool m_bP_Pump_Standard = true;
		/// <summary>
		/// Standard thermal losses of flow temperature
		/// </summary>
		private bool m_bdeltatheta_z_Standard = true;
		/// <summary>
		/// Thermal losses of flow temperature
		/// </summary>
		private float m_fdeltatheta_z;
		/// <summary>
		/// Utilization factor for efficiency of pump
		/// </summary>
		private float m_fb;
		#endregion
		#region Cloning Operations
		/// <summary>
		/// This virtual member function provides an interface to clone the data
		/// class with deriving the exact data class type.
		/// </summary>
		/// <returns><see cref="P0BaseClass"/> object reference that points to
		/// the cloned class.</returns>
		public override P0BaseClass CloneLeaf()
		{
			return new P58CircuitPump(this);
		}
		/// <summary>
		/// This member function provides a hook for generic cloning
		/// applications.
		/// </summary>
		/// <returns>Cloned object of this class.</returns>
		public object Clone()
		{
			return CloneThis();
		}
		/// <summary>
		/// This member function clones an object of this class and returns
		/// this new object in a typed way.
		/// </summary>
		/// <returns>Cloned object of this class.</returns>
		public P58CircuitPump CloneThis()
		{
			return new P58CircuitPump(this);
		}
		#endregion
		#region Construction and Destruction
		/// <summary>
		/// This constructor derives a new object instance from 
		/// <paramref name="pExistingObject"/>.
		/// </summary>
		/// <param name="pExistingObject">Existing instance to derive new instance
		/// from.</param>
		public P58CircuitPump(P58CircuitPump pExistingObject) : base(pExistingObject)
		{
			// ... with compatible runtime type.
			if(pExistingObject == null) {
				// A null source keeps the initializer values, so both standard flags stay true and
				// every number stays 0.
				return;
			}

			// Copy members.
			this.m_fP_Pump = pExistingObject.m_fP_Pump;
			m_fdelta_p_WE = pExistingObject.m_fdelta_p_WE;
			m_enumDimensioningPump = pExistingObject.m_enumDimensioningPump;
			m_bdeltatheta_z_Standard = pExistingObject.m_bdeltatheta_z_Standard;
			m_fdeltatheta_z = pExistingObject.m_fdeltatheta_z;
			m_fb = pExistingObject.m_fb;
			m_bP_Pump_Standard = pExistingObject.m_bP_Pump_Standard;
		}
		/// <summary>
		/// This constructor creates an empty object of this class.
		/// </summary>
		public P58CircuitPump()
		{

		}
		/// <summary>
		/// This destructor provides a hook for proper destruction of this
		/// class.
		/// </summary>
		~P58CircuitPump()
		{

		}

		/// <summary>
		/// This internal constructor creates a new data and component
		/// instance of this class.
		/// </summary>
		/// <param name="strNewObjectID">Object ID to be used for this new object in
		/// hexadecimal form.</param>
		/// <param name="strCreatorID">Object ID of component that refers on this new instance
		/// at time of creation.</param>
		internal P58CircuitPump(string strNewObjectID, string strCreatorID)
		{
			m_strObjectID = strNewObjectID;
			m_strName = strCreatorID;
			// Only this constructor applies SetDefaults. The copy and deserialization constructors
			// keep the copied or loaded values.
			SetDefaults();
		}

		/// <summary>
		/// This member function indicates whether this object can be deleted over the
		/// user interface.
		/// </summary>
		/// <returns>Indication whether the data record can be deleted or not.</returns>
		public bool CanBeDeleted()
		{
			// A pump cannot be deleted through the user interface while any reference count is
			// held on it.
			if(iReferenceCount > 0) {
				return false;
			}
			else {
				return true;
			}
		}

		/// <summary>
		/// This member function sets the default values of a new object.
		/// </summary>
		private void SetDefaults()
		{
			m_enumDimensioningPump = 0;
		}

		/// <summary>
		/// This member function resets the energy result class.
		/// </summary>
		public void Reset()
		{
			// Only the utilization factor is a per-run value. All other pump inputs survive a
			// reset.
			m_fb = 0;
		}
		#endregion
		#region Public Data Access
        /// <summary>
        /// Standard Value of pump according Euro Pump Class C, Certification EEGW
        /// </summary>
        public bool bP_Pump_Standard
        {
            get { return m_bP_Pump_Standard; }
            set { m_bP_Pump_Standard = value; }
        }

        /// <summary>
		/// P_Pump According to Euro Pump Class C, certification EEGW
		/// </summary>
		public float fP_Pump
		{
			get { return m_fP_Pump; }
			set { m_fP_Pump = value; }
		}
		/// <summary>
		/// Pressure drop about the head end heat exchanger
		/// </summary>
		public float fdelta_p_WE
		{
			get { return m_fdelta_p_WE; } 
			set { m_fdelta_p_WE = value; }
		}

		/// <summary>
		/// Pump dimensioning situation
		/// </summary>
		public short enumDimensioningPump
		{
			get { return m_enumDimensioningPump; }
			set { m_enumDimensioningPump = value; }
		}

		/// <summary>
		/// Standard Value of Thermal losses of flow temperature
		/// </summary>
		public bool bdeltatheta_z_Standard
		{
			get { return m_bdeltatheta_z_Standard; }
			set { m_bdeltatheta_z_Standard = value; }
		}

		/// <summary>
		/// Thermal losses of flow temperature
		/// </summary>
		public float fdeltatheta_z
		{
			get { return m_fdeltatheta_z; }
			set { m_fdeltatheta_z = value; }
		}

		/// <summary>
		/// Utilization factor for efficiency of pump
		/// </summary>
		public float fb
		{
			get { return m_fb; }
			set { m_fb = value; }
		}
		#endregion
		#region Serialization and Deserialization

		/// <summary>
		/// This constructor provides an implementation required by the interface
		/// <see cref="System.Runtime.Serialization.ISerializable"/> to permit
		/// deserialization.
		/// </summary>
		/// <param name="info">Target object of serialization.</param>
		/// <param name="context">Further serialization context.</param>
		protected P58CircuitPump(System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
			// Starting at 0 makes a stream without a version key count as older than every version
			// check below.
			m_iSerVersion = 0;
			System.Runtime.Serialization.SerializationInfoEnumerator oIter = info.GetEnumerator();
			// The entries are scanned first because GetInt32 throws SerializationException when
			// the key is missing.
			while(oIter.MoveNext()) {
				if(oIter.Current.Name.Equals("m_SerVersionP58CircuitPump")) {
					m_iSerVersion = info.GetInt32("m_SerVersionP58CircuitPump");
					break;
				}
			}

			this.m_fP_Pump = info.GetSingle("m_fP_Pump");
			m_fdelta_p_WE = info.GetSingle("m_fdelta_p_WE");
			m_enumDimensioningPump = info.GetInt16("m_enumDimensioningPump");
			m_bdeltatheta_z_Standard = info.GetBoolean("m_bdeltatheta_z_Standard");
			m_fdeltatheta_z = info.GetSingle("m_fdeltatheta_z");
			m_fb = info.GetSingle("m_fb");
			// Streams older than 20017 lack this key, so m_bP_Pump_Standard keeps its initializer
			// value true.
			if(m_iSerVersion >= 20017) {
				m_bP_Pump_Standard = info.GetBoolean("m_bP_Pump_Standard");
			}
			// After loading, the object reports the current version, so re-saving writes 30047
			// together with every key.
			m_iSerVersion = 30047;
		}

		/// <summary>
		/// This member function performs my serialization.
		/// </summary>
		/// <param name="info">Target object of serialization.</param>
		/// <param name="context">Further serialization context.</param>
		public void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context) {

			info.AddValue("m_SerVersionP58CircuitPump", m_iSerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_fP_Pump", this.m_fP_Pump);
			info.AddValue("m_fdelta_p_WE", m_fdelta_p_WE);
			info.AddValue("m_enumDimensioningPump", m_enumDimensioningPump);
			info.AddValue("m_bdeltatheta_z_Standard", m_bdeltatheta_z_Standard);
			info.AddValue("m_fdeltatheta_z", m_fdeltatheta_z);
			info.AddValue("m_fb", m_fb);
			// This key is always written, so old data that is saved again gains it and passes the
			// 20017 check on the next load.
			info.AddValue("m_bP_Pump_Standard", m_bP_Pump_Standard);
		}
		#endregion
	}
}
