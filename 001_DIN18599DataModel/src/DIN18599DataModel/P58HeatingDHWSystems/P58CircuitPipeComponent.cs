using System;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// This class implements the standard kernel class <see cref="P58CircuitPipeComponent"/>.
	/// </summary>
	[Serializable]
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class P58CircuitPipeComponent : P0ComponentHVAC, System.Runtime.Serialization.ISerializable, ICloneable
	{
		#region Private Members
		/// <summary>
		/// Serialized object ID
		/// </summary>
		private int m_iSerVersion=40011;
		/// <summary>
		/// Generel data of certain circuit pipe base
		/// </summary>
		private string m_strPipeID;
		/// <summary>
		/// Piped is recirculated hot water pipe, heating pipe, cold water conduit, boiler pipe
		/// </summary>
		private short m_enumPipeType;
		/// <summary>
		/// Thermal transmittance lambda is according EN ISO 10456, table 2
		/// </summary>
		private bool m_bU_Standard = true;
		/// <summary>
		/// Pipe Insulation According EN 12828 Table A2
		/// </summary>
		private float m_fU;
		/// <summary>
		/// Thermal transmittance lambda is according EN ISO 10456, table 2
		/// </summary>
		private bool m_bL_Standard = true;
		/// <summary>
		/// Layer thickness considering the consideration methodology
		/// </summary>
		private float m_fL;
		/// <summary>
		/// Adopt geometry and columns data from distribution
		/// </summary>
		private bool m_bAdoptGeometry = true;
		/// <summary>
		/// Geometrical Data
		/// </summary>
		private P0Geometry m_Geometry = new P0Geometry();
		/// <summary>
		/// Position Installation
		/// </summary>
		private short m_enumPositionType;
		/// <summary>
		/// Shared Installation
		/// </summary>
		private bool m_bSharedInstallation;
		/// <summary>
		/// Ambient temperature data
		/// </summary>
		private P0AmbientTemperature m_AmbientTemperature;
		/// <summary>
		/// Decentral DHW system type
		/// </summary>
		private short m_enumDHWDecentralType;
		/// <summary>
		/// Number of decentral dhw systems is standard
		/// </summary>
		private bool m_bn_decentral_Standard = true;
		/// <summary>
		/// Number of decentral dhw systems
		/// </summary>
		private short m_sn_decentral;
		/// <summary>
		/// Measured mean dhw temperature is according to DIN 4708-2
		/// </summary>
		private float m_ftheta_w_m;
		/// <summary>
		/// Measured mean dhw temperature for circulation pump off is according to DIN 4708-2
		/// </summary>
		private float m_ftheta_w_m_circOff;
		/// <summary>
		/// Measured mean dhw temperature for circulation pump on is according to DIN 4708-2
		/// </summary>
		private float m_ftheta_w_m_circOn;
		/// <summary>
		/// Apply the standard calculation of &#947;=45&deg;C
		/// </summary>
		private bool m_bL_StandardCalculate4107;

		/// <summary>
		/// Energy output
		/// </summary>
		[NonSerialized]
		private P58ResultsComponent m_ResultsEnergy = new P58ResultsComponent();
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
			return new P58CircuitPipeComponent(this);
		}
		#endregion
		#region Construction and Destruction
		/// <summary>
		/// This constructor creates an empty object of this class.
		/// </summary>
		public P58CircuitPipeComponent()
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
		/// <param name="oBuilding">Building object at which the new object instance is
		/// locally registered.</param>
		internal P58CircuitPipeComponent(string strNewObjectID, string strCreatorID, DIN18599Building oBuilding)
		{
			m_strObjectID = strNewObjectID;
			m_strName = strCreatorID;
			// The building must be registered before the ambient temperature is built, because
			// that constructor is handed the member RegisterBuilding sets.
			RegisterBuilding(oBuilding);

			m_AmbientTemperature = new P0AmbientTemperature(m_Building, strObjectID, true);
			// Only this constructor applies SetDefaults. The other constructors keep the field
			// initializers or the copied or loaded values.
			SetDefaults();
		}
		/// <summary>
		/// This constructor derives a new object instance from 
		/// <paramref name="pSource"/>.
		/// </summary>
		/// <param name="pSource">Existing instance to derive new instance
		/// from.</param>
		public P58CircuitPipeComponent(P58CircuitPipeComponent pSource) : base(pSource)
		{
			// pSource is dereferenced without a null check, so it must not be null. Copying the
			// pipe ID does not raise the pipe's reference count, so the copy's reference is not
			// counted.
			m_strPipeID = pSource.m_strPipeID;
			m_enumPipeType = pSource.m_enumPipeType;
			m_bU_Standard = pSource.m_bU_Standard;
			m_fU = pSource.m_fU;
			m_bL_Standard = pSource.m_bL_Standard;
			m_fL = pSource.m_fL;
			m_bAdoptGeometry = pSource.m_bAdoptGeometry;
			// Geometry and ambient temperature are copied into new instances, so editing the clone
			// does not change the source.
			m_Geometry = new P0Geometry(pSource.m_Geometry);
			m_enumPositionType = pSource.m_enumPositionType;
			m_bSharedInstallation = pSource.m_bSharedInstallation;
			m_AmbientTemperature = new P0AmbientTemperature(pSource.m_AmbientTemperature);
			m_enumDHWDecentralType = pSource.m_enumDHWDecentralType;
			m_bn_decentral_Standard = pSource.m_bn_decentral_Standard;
			m_sn_decentral = pSource.m_sn_decentral;
			m_ftheta_w_m = pSource.m_ftheta_w_m;
			m_ftheta_w_m_circOff = pSource.m_ftheta_w_m_circOff;
			m_ftheta_w_m_circOn = pSource.m_ftheta_w_m_circOn;
			// Energy results are not copied. The clone keeps the new P58ResultsComponent from the
			// field initializer.
			m_bL_StandardCalculate4107 = pSource.m_bL_StandardCalculate4107;
		}
		#endregion
		#region Cloning Operations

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
		public P58CircuitPipeComponent CloneThis()
		{
			return new P58CircuitPipeComponent(this);
		}
		#endregion
		#region Internal Implementation
		/// <summary>
		/// This member function releases the reference to the assigned pipe.
		/// </summary>
		internal void ReleasePipe()
		{
			// Assigning null through Pipe lowers the referenced pipe's count and stores an empty
			// ID.
			if(strPipeID!=null && Pipe != null) {
				Pipe=null;
			}
		}
		/// <summary>
		/// This member function sets the default values of a new object.
		/// </summary>
		private void SetDefaults()
		{
			// These short codes become the stored pipe type and installation position for a newly
			// created component.
			m_enumPipeType=0;
			m_enumPositionType=1;
			m_bSharedInstallation=false;
			m_enumDHWDecentralType = 0;
		}
		/// <summary>
		/// This member function resets the energy result class.
		/// </summary>
		public void Reset()
		{
			// m_AmbientTemperature is only set by the internal, copy and deserialization
			// constructors. After the parameterless constructor it is null, and Reset and AddUp
			// would throw. The measured temperatures are cleared together with the results.
			m_AmbientTemperature.Reset();

			// circulation
			m_ftheta_w_m = 0;
			m_ftheta_w_m_circOff = 0;
			m_ftheta_w_m_circOn = 0;
			m_ResultsEnergy.Reset();
		}

		/// <summary>
		/// This member function accumulates all the results.
		/// </summary>
		public void AddUp()
		{
			m_AmbientTemperature.AddUp();
			m_ResultsEnergy.AddUp();
		}
		/// <summary>
		/// This member function registers the building this object belongs to.
		/// </summary>
		/// <param name="oBuilding">Building at which context this object is registered.</param>
		internal void RegisterBuilding(DIN18599Building oBuilding)
		{
			m_Building = oBuilding;
		}
		#endregion
		#region Public Data Access
		/// <summary>
		/// Return object reference according to object ID.
		/// </summary>
		[System.Xml.Serialization.XmlIgnore]
		public DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipe Pipe
		{
			// Returns whatever Building.GetHeatingCircuitPipe yields for the stored ID, including
			// for an empty ID.
			get { return Building.GetHeatingCircuitPipe(m_strPipeID); }
			set {
				// The old pipe is released before the new one is counted, so assigning the same
				// pipe again leaves its count unchanged, for example 1 to 0 and back to 1.
				if(m_strPipeID != "" && m_strPipeID != null) {
					P58CircuitPipe oPipe = Building.GetHeatingCircuitPipe(m_strPipeID);
					if(oPipe != null) {
						oPipe.iReferenceCount--;
					}
				}

				if(value == null) {
					// Clearing stores an empty string rather than null.
					m_strPipeID = "";
				}
				else {
					m_strPipeID = value.strObjectID;
					// The count is raised on the passed object itself, and its strObjectID becomes
					// the stored reference.
					value.iReferenceCount++;
				}
			}
		}
		/// <summary>
		/// Object ID target for reference. Primarly intended for import/export
		/// functions.
		/// </summary>
		public string strPipeID
		{
			get { return m_strPipeID;}
			set {
				// Unlike the Pipe setter, only null is skipped here, so an empty ID is still
				// looked up.
				if(m_strPipeID != null) {
					P58CircuitPipe oOldPipe = Building.GetHeatingCircuitPipe(m_strPipeID);
					if(oOldPipe != null) {
						oOldPipe.iReferenceCount--;
					}
				}

				if(value == null || value == "") {
					m_strPipeID = "";
				}
				else {
					m_strPipeID = value;
					// An ID with no matching pipe is still stored, but no count is raised for it.
					P58CircuitPipe oPipe = Building.GetHeatingCircuitPipe(strPipeID);
					if(oPipe != null) {
						oPipe.iReferenceCount++;
					}
				}
			}
		}
		/// <summary>
		/// Energy output provided to results in column demandHeat.
		/// </summary>
		public P58ResultsComponent ResultsEnergy
		{
			get { return m_ResultsEnergy; }
			set { m_ResultsEnergy = value; }
		}
		/// <summary>
		/// Piped is recirculated hot water pipe, heating pipe, cold water conduit, boiler pipe
		/// </summary>
        public short enumPipeType
		{
			get { return m_enumPipeType; } 
			set { m_enumPipeType = value; }
		}

		/// <summary>
		/// Piped is recirculated hot water pipe, heating pipe, cold water conduit, boiler pipe
		/// </summary>
        public HdPipeType enPipeType
		{
			// The cast is not range-checked, so stored codes outside HdPipeType pass through
			// unchanged.
			get { return (HdPipeType)m_enumPipeType; }
			set { m_enumPipeType = (short)value; }
		}

		/// <summary>
		/// Standard Value for Thermal conductivity of the pipe insulation
		/// </summary>
        public bool bU_Standard
		{
			get { return m_bU_Standard; }
			set { m_bU_Standard = value; }
		}

		/// <summary>
		/// Thermal conductivity of the pipe insulation
		/// </summary>
		public float fU
		{
			get { return m_fU; }
			set { m_fU = value; } 
		}

		/// <summary>
		/// Standard value for thermal conductivity of the pipe insulation
		/// </summary>
        public bool bL_Standard
		{
			get { return m_bL_Standard; }
			set { m_bL_Standard = value; }
		}

		/// <summary>
		/// Thermal conductivity of the pipe insulation
		/// </summary>
		public float fL
		{
			get { return m_fL; } 
			set { m_fL = value; }
		}

		/// <summary>
		/// Adopt geometry data from distribution
		/// </summary>
        public bool bAdoptGeometry
		{
			get { return m_bAdoptGeometry; }
			set { m_bAdoptGeometry = value; }
		}

		/// <summary>
		/// Geometry data
		/// </summary>
		public P0Geometry Geometry
		{
			get { return m_Geometry; }
			set { m_Geometry = value; }
		}

		/// <summary>
		/// Position of installation
		/// </summary>
        public short enumPositionType
		{
			get { return m_enumPositionType; }
			set { m_enumPositionType = value; }
		}

		/// <summary>
		/// Shared installation
		/// </summary>
        public bool bSharedInstallation
		{
			get { return m_bSharedInstallation; }
			set { m_bSharedInstallation = value; }
		}

		/// <summary>
		/// Ambient temperatures
		/// </summary>
		public P0AmbientTemperature AmbientTemperature
		{
			get { return m_AmbientTemperature; }
			set { m_AmbientTemperature = value; }
		}

		/// <summary>
		///  Decentral dhw systems type
		/// </summary>
		public short enumDHWDecentralType
		{
			get { return m_enumDHWDecentralType; }
			set { m_enumDHWDecentralType = value; }
		}

		/// <summary>
		/// Number of decentral dhw systems is standard
		/// </summary>
		public bool bn_decentral_Standard
		{
			get { return m_bn_decentral_Standard; }
			set { m_bn_decentral_Standard = value; }
		}

		/// <summary>
		/// Number of decentral dhw systems
		/// </summary>
		public short sn_decentral
		{
			get { return m_sn_decentral; }
			set { m_sn_decentral = value; }
		}

		/// <summary>
		/// Measured mean dhw circulation temperature
		/// </summary>
		public float ftheta_w_m
		{
			get { return m_ftheta_w_m; }
			set { m_ftheta_w_m = value; }
		}

		/// <summary>
		/// Measured mean dhw temperature for circulation pump off
		/// </summary>
		public float ftheta_w_m_circOff
		{
			get { return m_ftheta_w_m_circOff; }
			set { m_ftheta_w_m_circOff = value; }
		}

		/// <summary>
		/// Measured mean dhw temperature for circulation pump on
		/// </summary>
		public float ftheta_w_m_circOn
		{
			get { return m_ftheta_w_m_circOn; }
			set { m_ftheta_w_m_circOn = value; }
		}

		/// <summary>
		/// Standard calculation 45&deg; of ambient temperature for heat losses
		/// </summary>
		public bool bL_StandardCalculate4107
		{
			get { return m_bL_StandardCalculate4107; }
			set { m_bL_StandardCalculate4107 = value; }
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
		protected P58CircuitPipeComponent(System.Runtime.Serialization.SerializationInfo info,
		System.Runtime.Serialization.StreamingContext context) : base(info, context)
		{
			// All keys up to m_ftheta_w_m_circOn are read without a guard, so a stream lacking any
			// of them throws.
			int iVersion = info.GetInt32("m_SerVersionP58CircuitPipeComponent");
			m_strPipeID = info.GetString("m_strPipeID");
			m_enumPipeType = info.GetInt16("m_enumPipeType");
			m_bU_Standard = info.GetBoolean("m_bU_Standard");
			m_fU = info.GetSingle("m_fU");
			m_bL_Standard = info.GetBoolean("m_bL_Standard");
			m_fL = info.GetSingle("m_fL");
			m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");
			// The energy results are not part of the stream. The field initializer still runs in
			// this constructor and supplies an empty instance.
			m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
			m_enumPositionType = info.GetInt16("m_enumPositionType");
			m_bSharedInstallation = info.GetBoolean("m_bSharedInstallation");
			m_AmbientTemperature = (P0AmbientTemperature)info.GetValue("m_AmbientTemperature", typeof(P0AmbientTemperature));
			m_enumDHWDecentralType = info.GetInt16("m_enumDHWDecentralType");
			m_bn_decentral_Standard = info.GetBoolean("m_bn_decentral_Standard");
			m_sn_decentral = info.GetInt16("m_sn_decentral");
			m_ftheta_w_m = info.GetSingle("m_ftheta_w_m");
			m_ftheta_w_m_circOff = info.GetSingle("m_ftheta_w_m_circOff");
			m_ftheta_w_m_circOn = info.GetSingle("m_ftheta_w_m_circOn");

			// Streams written before version 40011 lack this key, so the flag stays false.
			if(iVersion >= 40011) {
				// Fix the ignored elements in versions before 4.01.1.0.
				m_bL_StandardCalculate4107 = info.GetBoolean("m_bL_StandardCalculate4107");
			}
		}

		/// <summary>
		/// This member function performs my serialization.
		/// </summary>
		/// <param name="info">Target object of serialization.</param>
		/// <param name="context">Further serialization context.</param>
		public void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
			System.Runtime.Serialization.StreamingContext context) {

			// The version written is always the class constant 40011, because no code path changes
			// m_iSerVersion.
			info.AddValue("m_SerVersionP58CircuitPipeComponent", m_iSerVersion);
			base.GetObjectData(info, context);
			info.AddValue("m_strPipeID", m_strPipeID);
			info.AddValue("m_enumPipeType", m_enumPipeType);
			info.AddValue("m_bU_Standard", m_bU_Standard);
			info.AddValue("m_fU", m_fU);
			info.AddValue("m_bL_Standard", m_bL_Standard);
			info.AddValue("m_fL", m_fL);
			info.AddValue("m_bAdoptGeometry", m_bAdoptGeometry);
			info.AddValue("m_Geometry", m_Geometry);
			info.AddValue("m_enumPositionType", m_enumPositionType);
			info.AddValue("m_bSharedInstallation", m_bSharedInstallation);
			info.AddValue("m_AmbientTemperature", m_AmbientTemperature);
			info.AddValue("m_enumDHWDecentralType", m_enumDHWDecentralType);
			info.AddValue("m_bn_decentral_Standard", m_bn_decentral_Standard);
			info.AddValue("m_sn_decentral", m_sn_decentral);
			info.AddValue("m_ftheta_w_m", m_ftheta_w_m);
			info.AddValue("m_ftheta_w_m_circOff", m_ftheta_w_m_circOff);
			info.AddValue("m_ftheta_w_m_circOn", m_ftheta_w_m_circOn);
			// This key is always written, so a file saved here satisfies the version 40011 branch
			// of the loader.
			info.AddValue("m_bL_StandardCalculate4107", m_bL_StandardCalculate4107);
		}
		#endregion
	}
}
