/*
 * Models a storage as it is used in a building's heating or hot-water system. It links to a
 * P58Storage by id, and the lookup goes through the building. Several values have a "Standard"
 * flag beside them, and the component also holds geometry, ambient temperature, monthly series,
 * calculated factors and a unit type. The Storage and strStorageID setters lower the reference
 * count of the previously linked storage and raise it for the new one, which is what
 * P58Storage.CanBeDeleted checks. CleanUp unlinks the storage. The internal constructor sets the
 * building before it creates the ambient temperature, and Reset and AddUp then pass through to the
 * ambient temperature and results objects. Serialization is versioned; the current version is
 * 40099.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	[Serializable()]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P58StorageComponent : P0ComponentHVAC, ISerializable, ICloneable
	{

		#region section of private memebers

		/// <summary>
		/// Written on save. The reading constructor sets it back to 40099 after loading.
		/// </summary>
		private	int		ObjectVersionInCurrentProgram = 40099;
		/// <summary>
		/// Id of the linked P58Storage, resolved through Building.GetHeatStorage. The setters use
		/// "" for no link; the field is null only before any assignment.
		/// </summary>
		private string m_strStorageID;
		/// <summary>
		/// Each "Standard" flag defaults to true and sits next to the value it belongs to.
		/// </summary>
		private bool m_bq_B_s_Standard				= true;
		private float m_fq_B_s;
		private bool m_bUA_sb_s_Standard				= true;
		private float m_fUA_sb_s;
		private bool m_bV_s_Standard				= true;
		private float m_fV_s;
		private bool m_bV_s_sol_Standard				= true;
		private float m_fV_s_sol;
		private bool m_bV_s_aux_Standard				= true;
		private float m_fV_s_aux;
		private bool m_bP_Pumpe_Standard				= true;
		private float m_fP_Pumpe;
		private short m_enumPositioningType;
		private bool m_bAdoptGeometry				= true;
		private P0Geometry m_Geometry			= new P0Geometry();
		private bool m_bStorageGeneratorSameRoom				= true;
		/// <summary>
		/// Stays null unless the internal constructor, the copy constructor or deserialization
		/// fills it. Reset and AddUp need it to be set.
		/// </summary>
		private DIN18599DataModel.P0GeneralModel.P0AmbientTemperature m_AmbientTemperature;
		private float m_ff_Verbindung;
		private short m_sn_s;
		private float m_fV_s_max;
		private float m_ff_N;
		private float m_ftheta_k;
		private float m_ftheta_w_m;
		private float m_feta_s;
		private P0MonthlyValue m_ft_P		= new P0MonthlyValue();
		private bool m_bCombinedStorageUsedForSolarOnly;
		private P0MonthlyValue m_ftheta_h_s		= new P0MonthlyValue();
		/// <summary>
		/// GetObjectData does not write this field. Copied and deserialized instances both get a
		/// new results object from this initializer.
		/// </summary>
		[NonSerialized]
		private P58ResultsComponent m_ResultsEnergy		= new P58ResultsComponent();
		protected P58Enums.HeatingDHW m_enUnitType= P58Enums.HeatingDHW.NotDefined;
			
		public override P0BaseClass CloneLeaf()
		{
			return (P58StorageComponent) new P58StorageComponent(this); 
		}

		public object Clone()
		{
			return CloneThis();
		}
		public P58StorageComponent CloneThis()
		{
			return  (P58StorageComponent) new P58StorageComponent(this); 
		}
		#endregion
		#region section of public methods
		/// <summary>	
		/// Copy Constructor for Copy&Paste
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P58StorageComponent(P58StorageComponent pExistingObject) : base((P0ComponentHVAC) pExistingObject)
		{
			// With a null source, all own fields keep their initial values.
			if( pExistingObject==null)
				return;
			// The id is assigned straight to the field, so the linked storage's reference count is
			// not raised for the copy.
			m_strStorageID	= pExistingObject.m_strStorageID;
			m_bq_B_s_Standard	= pExistingObject.m_bq_B_s_Standard;
			m_fq_B_s	= pExistingObject.m_fq_B_s;
			m_bUA_sb_s_Standard	= pExistingObject.m_bUA_sb_s_Standard;
			m_fUA_sb_s	= pExistingObject.m_fUA_sb_s;
			m_bV_s_Standard	= pExistingObject.m_bV_s_Standard;
			m_fV_s	= pExistingObject.m_fV_s;
			m_bV_s_sol_Standard	= pExistingObject.m_bV_s_sol_Standard;
			m_fV_s_sol	= pExistingObject.m_fV_s_sol;
			m_bV_s_aux_Standard	= pExistingObject.m_bV_s_aux_Standard;
			m_fV_s_aux	= pExistingObject.m_fV_s_aux;
			m_bP_Pumpe_Standard	= pExistingObject.m_bP_Pumpe_Standard;
			m_fP_Pumpe	= pExistingObject.m_fP_Pumpe;
			m_enumPositioningType	= pExistingObject.m_enumPositioningType;
			m_bAdoptGeometry	= pExistingObject.m_bAdoptGeometry;
			// Geometry, ambient temperature and both monthly series are copied through their copy
			// constructors when the source has them. The results object is not copied.
			if( pExistingObject.m_Geometry!=null)	m_Geometry	= new P0Geometry(pExistingObject.m_Geometry);
			if( pExistingObject.m_AmbientTemperature!=null)	m_AmbientTemperature	= new DIN18599DataModel.P0GeneralModel.P0AmbientTemperature(pExistingObject.m_AmbientTemperature);
			m_bStorageGeneratorSameRoom	= pExistingObject.m_bStorageGeneratorSameRoom;
			m_ff_Verbindung	= pExistingObject.m_ff_Verbindung;
			m_sn_s	= pExistingObject.m_sn_s;
			m_fV_s_max	= pExistingObject.m_fV_s_max;
			m_ff_N	= pExistingObject.m_ff_N;
			m_ftheta_k	= pExistingObject.m_ftheta_k;
			m_ftheta_w_m	= pExistingObject.m_ftheta_w_m;
			m_feta_s	= pExistingObject.m_feta_s;
			if( pExistingObject.m_ft_P!=null)	m_ft_P	= new P0MonthlyValue(pExistingObject.m_ft_P);
			m_bCombinedStorageUsedForSolarOnly	= pExistingObject.m_bCombinedStorageUsedForSolarOnly;
			if( pExistingObject.m_ftheta_h_s!=null)	m_ftheta_h_s	= new P0MonthlyValue(pExistingObject.m_ftheta_h_s);
			m_enUnitType	= pExistingObject.m_enUnitType;
		}


		public P58StorageComponent ()
		{ 
		}
		~P58StorageComponent()
		{
		
		}
		/// <summary>
		/// SetBuilding must run first, because the ambient temperature is built from m_Building. Only this
		/// constructor creates m_AmbientTemperature, and Reset and AddUp use it without checking
		/// for null.
		/// </summary>
		internal P58StorageComponent (string  pstrName, string  pstrObjectID,DIN18599Building World)
		{
			// The first argument becomes the object id and the second becomes the name.
			m_strObjectID					= pstrName;
			m_strName			=pstrObjectID;
			SetBuilding(World);
			// Built after SetBuilding, using the object id assigned just above.
			m_AmbientTemperature			= new DIN18599DataModel.P0GeneralModel.P0AmbientTemperature(m_Building, strObjectID, false);
			Initialize();
		}
		/// <summary>
		/// Assigning null through the Storage setter lowers the linked storage's count and sets the
		/// id to "". This needs a building to resolve the old id.
		/// </summary>
		internal void CleanUp()
		{
			if(strStorageID!=null)
				if( Storage!=null)
					Storage=null;
		}
		private void Initialize()
		{
			// Only the positioning type gets a default here; the other fields keep their
			// initializer values.
			m_enumPositioningType	= P8Enums.PositioningType.IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell;
		}
		/// <summary>
		/// Clears the calculated factors and series. ftheta_w_m, fV_s_max and the user inputs keep
		/// their values. m_AmbientTemperature must not be null.
		/// </summary>
		public void Reset()
		{
			m_ff_Verbindung = 0.0f;
			m_sn_s = 0;
			m_ff_N = 0.0f;
			m_ftheta_k = 0f;
			m_feta_s = 0.0f;
			m_ft_P.Reset();
			m_AmbientTemperature.Reset();
			m_ResultsEnergy.Reset();
			
		}
		/// <summary>
		/// Aggregates the monthly series together with the ambient temperature and the results
		/// object.
		/// </summary>
		public void AddUp()
		{
			m_ft_P.AddUp(); 
			m_AmbientTemperature.AddUp();
			m_ResultsEnergy.AddUp();
		}

		public bool CanBeDeleted()
		{
			if( iReferenceCount>0)
				return false; 
				
			return true;
		}
		/// <summary>
		/// Must be called before Storage or strStorageID is used, because both look the storage up
		/// through the building.
		/// </summary>
		internal void SetBuilding(DIN18599Building World)
		{
			m_Building=World;
		}
		#endregion
		#region section of get/set
		/// <summary>
		/// XML serialization skips this property; the link is kept through strStorageID instead.
		/// </summary>
		[System.Xml.Serialization.XmlIgnore]
		public P58Storage Storage
		{
			get
			{
				return Building.GetHeatStorage(m_strStorageID);
			}
			set
			{
				// Lowers the count of the storage linked so far. Example: moving from storage A
				// (count 1) to B (count 0) leaves A at 0 and B at 1. Assigning the same storage
				// again lowers and then raises it, so its count does not change.
				if(m_strStorageID!="" && m_strStorageID!=null)
				{
					P58Storage vorhanden=(P58Storage)Building.GetHeatStorage(m_strStorageID);
					if(vorhanden!=null)
					{
						vorhanden.iReferenceCount--;
					}
				}
				// Null unlinks and stores "".
				if( value==null)
				{
					m_strStorageID="";
				}
				else
				{
					// The count is raised on the object passed in, whether or not the building
					// knows it.
					m_strStorageID=value.strObjectID;
					value.iReferenceCount++;
				}
			}
		}
		/// <summary>
		/// 100
		/// </summary>
		public string strStorageID
		{
			get	{ return m_strStorageID;	}
			set
			{
				// Lowers the count of the storage found for the current id, if the building
				// returns one.
				if( m_strStorageID !=null)
				{
					P58Storage vorhanden=Building.GetHeatStorage( m_strStorageID);
					if (vorhanden != null)
					{
						vorhanden.iReferenceCount--;
					}
				}
				// Both null and "" unlink.
				if( value==null||value=="")
				{
					m_strStorageID="";
				}
				else
				{
					m_strStorageID=value;
					// An id the building does not know is still stored, but no count is raised for
					// it.
					P58Storage vorhanden=Building.GetHeatStorage( m_strStorageID);
					if (vorhanden != null)
					{
						vorhanden.iReferenceCount++;
					}

				} 			
			}
		}
		public P58ResultsComponent ResultsEnergy
		{
			get 	{ 		return m_ResultsEnergy; }
			set 	{ 				m_ResultsEnergy	= value;}
		}
		public bool bq_B_s_Standard
		{
			get { return m_bq_B_s_Standard;}
			set { 		m_bq_B_s_Standard = value;}
		}
		public float fq_B_s
		{
			get { return m_fq_B_s;}
			set { 		m_fq_B_s = value;}
		}

		public bool bUA_sb_s_Standard
		{
			get { return m_bUA_sb_s_Standard;}
			set { 		m_bUA_sb_s_Standard = value;}
		}
		public float fUA_sb_s
		{
			get { return m_fUA_sb_s;}
			set { 		m_fUA_sb_s = value;}
		}
		public bool bV_s_Standard
		{
			get { return m_bV_s_Standard;}
			set { 		m_bV_s_Standard = value;}
		}
		public float fV_s
		{
			get { return m_fV_s;}
			set { 		m_fV_s = value;}
		}
		public bool bV_s_sol_Standard
		{
			get { return m_bV_s_sol_Standard;}
			set { 		m_bV_s_sol_Standard = value;}
		}
		public float fV_s_sol
		{
			get { return m_fV_s_sol;}
			set { 		m_fV_s_sol = value;}
		}
		public bool bV_s_aux_Standard
		{
			get { return m_bV_s_aux_Standard;}
			set { 		m_bV_s_aux_Standard = value;}
		}
		public float fV_s_aux
		{
			get { return m_fV_s_aux;}
			set { 		m_fV_s_aux = value;}
		}
		public bool bP_Pumpe_Standard
		{
			get { return m_bP_Pumpe_Standard;}
			set { 		m_bP_Pumpe_Standard = value;}
		}
		public float fP_Pumpe
		{
			get { return m_fP_Pumpe;}
			set { 		m_fP_Pumpe = value;}
		}
		public short enumPositioningType
		{
			get { return m_enumPositioningType;}
			set { 		m_enumPositioningType = value;}
		}
		public bool bAdoptGeometry
		{ 
			get 	{ 		return m_bAdoptGeometry; }
			set 	{ 				m_bAdoptGeometry	= value;}
		}
		public P0Geometry Geometry
		{
			get 	{ 		return m_Geometry; }
			set 	{ 				m_Geometry	= value;}
		}
		public DIN18599DataModel.P0GeneralModel.P0AmbientTemperature AmbientTemperature
		{
			get 	{ 		return m_AmbientTemperature; }
			set 	{ 				m_AmbientTemperature	= value;}
		}
		public bool bStorageGeneratorSameRoom
		{
			get 	{ 		return m_bStorageGeneratorSameRoom; }
			set 	{ 				m_bStorageGeneratorSameRoom	= value;}
		}
		public float ff_Verbindung
		{
			get 	{ 		return m_ff_Verbindung; }
			set 	{ 				m_ff_Verbindung	= value;}
		}
		public short sn_s
		{
			get 	{ 		return m_sn_s; }
			set 	{ 				m_sn_s	= value;}
		}
		public float fV_s_max
		{
			get 	{ 		return m_fV_s_max; }
			set 	{ 				m_fV_s_max	= value;}
		}
		public float ff_N
		{
			get 	{ 		return m_ff_N; }
			set 	{ 				m_ff_N	= value;}
		}
		public float ftheta_k
		{
			get 	{ 		return m_ftheta_k; }
			set 	{ 				m_ftheta_k	= value;}
		}
		public float ftheta_w_m
		{
			get 	{ 		return m_ftheta_w_m; }
			set 	{ 				m_ftheta_w_m	= value;}
		}
		public float feta_s
		{
			get 	{ 		return m_feta_s; }
			set 	{ 				m_feta_s	= value;}
		}
		public P0MonthlyValue ft_P
		{
			get 	{ 		return m_ft_P; }
			set 	{ 				m_ft_P	= value;}
		}
		public bool bCombinedStorageUsedForSolarOnly
		{
			get 	{ 		return m_bCombinedStorageUsedForSolarOnly; }
			set 	{ 				m_bCombinedStorageUsedForSolarOnly	= value;}
		}
		public P0MonthlyValue ftheta_h_s
		{
			get 	{ 		return m_ftheta_h_s; }
			set 	{ 				m_ftheta_h_s	= value;}
		}
		/// <summary>
		/// Gives a short view of m_enUnitType. Casting to the enum accepts any short without a
		/// range check.
		/// </summary>
		public short enumUnitType
		{
			get 	{ 		return (short)m_enUnitType; }
			set 	{ 				m_enUnitType	= (P58Enums.HeatingDHW) value;}
		}
		public P58Enums.HeatingDHW enUnitType
		{
			get 	{ 		return m_enUnitType; }
			set 	{ 				m_enUnitType	= value;}
		}


		#endregion

		#region section of serialization methods
		protected P58StorageComponent(SerializationInfo info, StreamingContext context):base(info,context)
		{
			int version		= info.GetInt32	( "m_SerVersionP58StorageComponent"	);
			// Assigned directly, so no reference count changes while loading.
			m_strStorageID	= info.GetString	( "m_strStorageID"					);
			m_bq_B_s_Standard	= info.GetBoolean	( "m_bq_B_s_Standard"				);
			m_fq_B_s	= info.GetSingle	( "m_fq_B_s"						);
			m_bUA_sb_s_Standard	= info.GetBoolean	( "m_bUA_sb_s_Standard"				);
			m_fUA_sb_s	= info.GetSingle	( "m_fUA_sb_s"						);
			m_bV_s_Standard	= info.GetBoolean	( "m_bV_s_Standard"					);
			m_fV_s	= info.GetSingle	( "m_fV_s"							);
			m_bV_s_sol_Standard	= info.GetBoolean	( "m_bV_s_sol_Standard"				);
			m_fV_s_sol	= info.GetSingle	( "m_fV_s_sol"						);
			m_bV_s_aux_Standard	= info.GetBoolean	( "m_bV_s_aux_Standard"				);
			m_fV_s_aux	= info.GetSingle	( "m_fV_s_aux"						);
			m_bP_Pumpe_Standard	= info.GetBoolean	( "m_bP_Pumpe_Standard"				);
			m_fP_Pumpe	= info.GetSingle	( "m_fP_Pumpe"						);
			m_enumPositioningType	= info.GetInt16	( "m_enumPositioningType"			);
			m_bAdoptGeometry	= info.GetBoolean	( "m_bAdoptGeometry"				);
			m_Geometry	= (P0Geometry)	 info.GetValue		( "m_Geometry",	typeof(P0Geometry)	);
			m_AmbientTemperature	= (DIN18599DataModel.P0GeneralModel.P0AmbientTemperature) info.GetValue			( "m_AmbientTemperature", typeof(DIN18599DataModel.P0GeneralModel.P0AmbientTemperature)	);
			m_bStorageGeneratorSameRoom	= info.GetBoolean	( "m_bStorageGeneratorSameRoom"		);
			m_ff_Verbindung	= info.GetSingle	( "m_ff_Verbindung"					);
			m_sn_s	= info.GetInt16	( "m_sn_s"							);
			m_fV_s_max	= info.GetSingle	( "m_fV_s_max"						);
			m_ff_N	= info.GetSingle	( "m_ff_N"							);
			m_ftheta_k	= info.GetSingle	( "m_ftheta_k"						);
			m_ftheta_w_m	= info.GetSingle	( "m_ftheta_w_m"					);
			m_feta_s	= info.GetSingle	( "m_feta_s"						);

			// Before version 10901, the series was stored as a float array. Its first 12 entries
			// are copied into the series the initializer created, so the array must hold at least
			// 12 values.
			if(version<10901)
			{
				float[] values=(float[])info.GetValue("m_ft_P", typeof(float[]));
				for(short i=0;i<12;i++)
					m_ft_P[i]=values[i];
			}
			else
			{
				m_ft_P	= (P0MonthlyValue)info.GetValue		( "m_ft_P", typeof(P0MonthlyValue)		);
			}
			// Older data leaves the flag false.
			if(version>=30061)
				m_bCombinedStorageUsedForSolarOnly= info.GetBoolean	("m_bCombinedStorageUsedForSolarOnly");
			// Older data keeps the empty series from the initializer.
			if(version>=30064)
				m_ftheta_h_s	= (P0MonthlyValue)info.GetValue		( "m_ftheta_h_s", typeof(P0MonthlyValue)		);

			// Set back so the next save writes the current version.
			ObjectVersionInCurrentProgram	= 40099;
			// Before 40099 the unit type was not stored on its own, so it is taken from the base
			// member m_sType that was loaded earlier.
			if(version<40099)
			{
				m_enUnitType=(P58Enums.HeatingDHW)m_sType;
			}
			else
			{
				m_enUnitType				= (P58Enums.HeatingDHW) info.GetValue	( "m_enumUnitType"	,typeof(P58Enums.HeatingDHW));

			}

		}

		/// <summary>
		/// Order on save: version, then base data, then own fields. Every key is written, including
		/// those the reading constructor loads only for newer versions. The results object is not
		/// written.
		/// </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP58StorageComponent",ObjectVersionInCurrentProgram);
			base.GetObjectData(info,context);
			info.AddValue("m_strStorageID",	m_strStorageID);
			info.AddValue("m_bq_B_s_Standard",	m_bq_B_s_Standard);
			info.AddValue("m_fq_B_s",	m_fq_B_s);
			info.AddValue("m_bUA_sb_s_Standard",	m_bUA_sb_s_Standard);
			info.AddValue("m_fUA_sb_s",	m_fUA_sb_s);
			info.AddValue("m_bV_s_Standard",	m_bV_s_Standard);
			info.AddValue("m_fV_s",	m_fV_s);
			info.AddValue("m_bV_s_sol_Standard",	m_bV_s_sol_Standard);
			info.AddValue("m_fV_s_sol",	m_fV_s_sol);
			info.AddValue("m_bV_s_aux_Standard",	m_bV_s_aux_Standard);
			info.AddValue("m_fV_s_aux",	m_fV_s_aux);
			info.AddValue("m_bP_Pumpe_Standard",	m_bP_Pumpe_Standard);
			info.AddValue("m_fP_Pumpe",	m_fP_Pumpe);
			info.AddValue("m_enumPositioningType",	m_enumPositioningType);
			info.AddValue("m_bAdoptGeometry",	m_bAdoptGeometry);
			info.AddValue("m_Geometry",	m_Geometry);
			info.AddValue("m_AmbientTemperature",	m_AmbientTemperature);
			info.AddValue("m_bStorageGeneratorSameRoom",	m_bStorageGeneratorSameRoom);
			info.AddValue("m_ff_Verbindung",	m_ff_Verbindung);
			info.AddValue("m_sn_s",	m_sn_s);
			info.AddValue("m_fV_s_max",	m_fV_s_max);
			info.AddValue("m_ff_N",	m_ff_N);
			info.AddValue("m_ftheta_k",	m_ftheta_k);
			info.AddValue("m_ftheta_w_m",	m_ftheta_w_m);
			info.AddValue("m_feta_s",	m_feta_s);
			info.AddValue("m_ft_P",	m_ft_P);
			info.AddValue("m_bCombinedStorageUsedForSolarOnly",m_bCombinedStorageUsedForSolarOnly);
			info.AddValue("m_ftheta_h_s",	m_ftheta_h_s);
			info.AddValue("m_enumUnitType",	m_enUnitType);
		}
		#endregion
	}	
}
