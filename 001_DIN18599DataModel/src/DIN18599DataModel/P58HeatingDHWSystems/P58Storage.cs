/*
 * Describes a hot-water storage as an HVAC component: storage and electric subtype codes, age,
 * standby loss, surface value, volumes (total, solar part, auxiliary part) and circulation pump
 * settings. CloneLeaf, Clone and CloneThis all produce a copy through the copy constructor.
 * iReferenceCount from the base class decides whether the storage may be deleted, and
 * P58StorageComponent raises and lowers it when it links or unlinks a storage. Custom
 * serialization writes a version number first, and the reading constructor uses that number to
 * skip keys missing from older data.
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
	public class P58Storage : P0ComponentHVAC, ISerializable, ICloneable
	{
		#region section of private memebers
		/// <summary>
		/// Both type fields keep P58Enums values cast to short.
		/// </summary>
		private short 	m_enumDHWStorageType;
		private short	m_enumDHWElectricStorageType;
		private short	m_sAgeStorage;
		private float	m_fq_B_s;
		private float	m_fUA_sb_s;
		private float	m_fV_s;
		private float	m_fV_s_sol;
		private float	m_fV_s_aux;
		private bool	m_bCirculationPump;
		private float	m_fP_Pumpe;
		/// <summary>
		/// Written as the first entry on save. The reading constructor briefly overwrites it with
		/// the stored version, then sets it back.
		/// </summary>
		private	int		ObjectVersionInCurrentProgram = 30058;
		/// <summary>
		/// Defaults to true and keeps that value when the data was saved before version 30058.
		/// </summary>
		private bool	m_bCirculationPumpDHW		= true;
		public override P0BaseClass CloneLeaf()
		{
			return new P58Storage(this); 
		}

		public object Clone()
		{
			return CloneThis();
		}
		public P58Storage CloneThis()
		{
			return  new P58Storage(this); 
		}
		#endregion
			
		#region section of public methods


		/// <summary>
		/// Copy Constructor for Copy&Paste
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P58Storage(P58Storage pExistingObject):base((P0ComponentHVAC) pExistingObject)
		{
			// With a null source the own fields keep their defaults, for example
			// bCirculationPumpDHW stays true.
			if( pExistingObject==null)
				return;
			enumDHWStorageType 			= pExistingObject.enumDHWStorageType;
			enumDHWElectricStorageType	= pExistingObject.enumDHWElectricStorageType;
			sAgeStorage					= pExistingObject.sAgeStorage;
			fq_B_s						= pExistingObject.fq_B_s;
			fUA_sb_s					= pExistingObject.fUA_sb_s;
			fV_s						= pExistingObject.fV_s;
			fV_s_sol					= pExistingObject.fV_s_sol;
			fV_s_aux					= pExistingObject.fV_s_aux;
			bCirculationPump			= pExistingObject.bCirculationPump;
			fP_Pumpe					= pExistingObject.fP_Pumpe;
			bCirculationPumpDHW			= pExistingObject.bCirculationPumpDHW;	
		}
		public P58Storage()
		{ 
		}
		~P58Storage()
		{
		}
		/// <summary>
		/// Sets id and name directly on the base fields, then applies the defaults from Initialize.
		/// </summary>
		internal P58Storage(string  pid, string  pstrName)
		{
			m_strObjectID					= pid;
			m_strName			=pstrName;
			Initialize();
		}
		/// <summary>
		/// Returns false while any component still counts this storage in iReferenceCount. For
		/// example, two linked components give 2, and deletion is refused until both unlink.
		/// </summary>
		public bool CanBeDeleted()
		{
			if( iReferenceCount>0)
				return false; 
				
			return true;
		}
		/// <summary>
		/// Defaults: indirect heating, age 1990, no circulation pump. The electric subtype is set
		/// only if the default type just chosen is ElectricHeated; otherwise it stays 0.
		/// </summary>
		private void Initialize()
		{
			enumDHWStorageType			= (short)P58Enums.HsDHWStorageType.IndirectHeated;
			if( enumDHWStorageType == (short)P58Enums.HsDHWStorageType.ElectricHeated )
			{
				enumDHWElectricStorageType	= (short)P58Enums.HsDHWElectricStorageType.NightStorage;
			}
			sAgeStorage					= 1990;
			bCirculationPump			= false;
		}
		#endregion
		#region section of get/set
		public short enumDHWStorageType
		{
			get { return  m_enumDHWStorageType;}
			set { 		 m_enumDHWStorageType	= value;}
		}
		public short enumDHWElectricStorageType
		{
			get { return  m_enumDHWElectricStorageType;}
			set { 		 m_enumDHWElectricStorageType	= value;}
		}
		public short sAgeStorage
		{
			get { return m_sAgeStorage;}
			set { 		  m_sAgeStorage = value;}
		}
		/// <summary>
		///  35  Standby-losses of storage [W]
		/// </summary>
		public float fq_B_s
		{
			get { return m_fq_B_s;}
			set { 		  m_fq_B_s = value;}
		}
		/// <summary>
		/// 43 Surface U-value of storage
		/// </summary>
		public float fUA_sb_s
		{
			get { return m_fUA_sb_s;}
			set { 		m_fUA_sb_s	= value;}
		}
		public float fV_s
		{
			get { return m_fV_s;}
			set { 		m_fV_s = value;}
		}
		/// <summary>
		/// Part of storage that is heated of solar system
		/// </summary>
		public float fV_s_sol
		{
			get { return m_fV_s_sol;}
			set { 		m_fV_s_sol = value;}
		}
		/// <summary>
		/// Part of storage that is heated of closed solar system
		/// </summary>
		public float fV_s_aux
		{
			get { return m_fV_s_aux;}
			set { 		m_fV_s_aux = value;}
		}
		public bool bCirculationPump
		{
			get { return m_bCirculationPump;}
			set { 		m_bCirculationPump	= value;}
		}
		public bool bCirculationPumpDHW
		{
			get { return m_bCirculationPumpDHW;}
			set { 		m_bCirculationPumpDHW	= value;}
		}
		public float fP_Pumpe
		{
			get { return m_fP_Pumpe;}
			set { 		m_fP_Pumpe	= value;}
		}
		#endregion

		#region section of serialization methods
		protected P58Storage(SerializationInfo info, StreamingContext context):base(info,context)
		{
			// The version is written as an int but read with GetInt16, so a stored version has to
			// stay below 32768. 30058 fits.
			ObjectVersionInCurrentProgram	= info.GetInt16("m_SerVersionP58Storage"	);
			m_enumDHWStorageType	= info.GetInt16	( "m_enumDHWStorageType"			);
			m_enumDHWElectricStorageType	= info.GetInt16	( "m_enumDHWElectricStorageType"	);
			m_sAgeStorage		= info.GetInt16	( "m_sAgeStorage"					);
			m_fq_B_s	= info.GetSingle	( "m_fq_B_s"						);
			m_fUA_sb_s	= info.GetSingle	( "m_fUA_sb_s"						);
			m_fV_s	= info.GetSingle	( "m_fV_s"							);
			m_fV_s_sol	= info.GetSingle	( "m_fV_s_sol"						);
			m_fV_s_aux	= info.GetSingle	( "m_fV_s_aux"						);
			m_bCirculationPump	= info.GetBoolean	( "m_bCirculationPump"				);
			m_fP_Pumpe	= info.GetSingle	( "m_fP_Pumpe"						);
			// Older data has no such key, so the field keeps its initializer value true.
			if(ObjectVersionInCurrentProgram >= 30058)
			{
				m_bCirculationPumpDHW	= info.GetBoolean	( "m_bCirculationPumpDHW"				);
			}
			// Set back so the next save writes the current version.
			ObjectVersionInCurrentProgram				= 30058;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Order on save: version, then base data, then own fields. Key names must match the
			// reading constructor exactly.
			info.AddValue("m_SerVersionP58Storage",ObjectVersionInCurrentProgram);
			base.GetObjectData(info,context);
			
			info.AddValue("m_enumDHWStorageType",	m_enumDHWStorageType);
			info.AddValue("m_enumDHWElectricStorageType",m_enumDHWElectricStorageType);
			info.AddValue("m_sAgeStorage",	m_sAgeStorage);
			info.AddValue("m_fq_B_s",	m_fq_B_s);
			info.AddValue("m_fUA_sb_s",	m_fUA_sb_s);
			info.AddValue("m_fV_s",	m_fV_s);
			info.AddValue("m_fV_s_sol",	m_fV_s_sol);
			info.AddValue("m_fV_s_aux",	m_fV_s_aux);
			info.AddValue("m_bCirculationPump",	m_bCirculationPump);
			info.AddValue("m_fP_Pumpe",	m_fP_Pumpe);
			// Always written, but read back only when the stored version is 30058 or later.
			info.AddValue("m_bCirculationPumpDHW",	m_bCirculationPumpDHW);
					
		}
		#endregion

	}
}
