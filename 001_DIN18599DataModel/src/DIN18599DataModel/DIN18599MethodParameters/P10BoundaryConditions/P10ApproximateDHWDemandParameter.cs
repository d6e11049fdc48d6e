using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{	// start of namespace

	/// <summary> Describes how approximative DHW demand should be computed.
	/// </summary>
	[Serializable, ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
	public class P10ApproximateDHWDemandParameter : P0BaseClass, ISerializable, ICloneable
	{
		#region Values and constructors
		

		/// <summary>Value based on occupants. Typical value for residential buildings: 12.5 kWh/a.</summary>
		private float m_fValueBasedOnUse = 0.0f;

		/// <summary>Value based on floor area. Typical value for residential buildings: 1.2 kWh/m2a.</summary>
		private float m_fValueBasedOnArea = 0.0f;

		/// <summary>Reference to temperature schedule when applicable.</summary>
		private short m_sn_sp = 0;


		/// <summary>Value of Building Areas in which this Parameter is used.
		/// TwoDNode instances do not know anything about Building Areas. But if a Building Area known this method parameter,
		/// it will be stored in this list.</summary>
		private int  m_iReferenceCount = 0;


		/// <summary> Method invocation </summary>
		public override P0BaseClass CloneLeaf ()
		{
			// The reference count is copied along with the values, so a clone starts with the
			// source's count.
			return new P10ApproximateDHWDemandParameter( this );
		}
	
		/// <summary> method from Solretec.EnergyDesigner</summary>
		public object Clone()
		{ // only because of compatibility with ESA - see ICloneable
			return CloneThis();
		}
		
		/// <summary> method from Solretec.EnergyDesigner</summary>
		public P10ApproximateDHWDemandParameter CloneThis()
		{ // see SOLRETECHashedTable, only copies existing variables
			return new P10ApproximateDHWDemandParameter(this);
		}
		
		/// <summary> copy constructor</summary>
		public P10ApproximateDHWDemandParameter(P10ApproximateDHWDemandParameter pExistingObject ) : 
			base( pExistingObject )
		{ 
			// With a null source the base copy constructor still runs first; only the fields of
			// this class keep their defaults.
			if( pExistingObject == null)
			{ 
				return;
			}
			m_fValueBasedOnUse = pExistingObject.m_fValueBasedOnUse;
			m_fValueBasedOnArea = pExistingObject.m_fValueBasedOnArea;
			m_sn_sp = pExistingObject.m_sn_sp;
			m_iReferenceCount = pExistingObject.m_iReferenceCount;
			m_sCouldBeBasedOn = pExistingObject.m_sCouldBeBasedOn;
			m_bIsStandardInternalGain = pExistingObject.m_bIsStandardInternalGain;
		}


		/// <summary>	
		/// This parameter describes how approximative DHW demend should be computed.
		/// </summary>		
		public P10ApproximateDHWDemandParameter() 
		{
			m_iReferenceCount = 0;
			CheckIfStandardApproximateDHWDemandParameter();
			// This keeps sCouldBeBasedOn in step with the values. Both are zero, so it gives 0.
			Calc_sCouldBeBasedOn();
		}

		/// <summary>	
		/// </summary>			
		public P10ApproximateDHWDemandParameter(string pID, string pName)
		{
			// The ID is set before the name, so a standard ID locks the name before it is
			// assigned.
			strObjectID = pID;
			strName = pName;
			
			m_iReferenceCount = 0;
			CheckIfStandardApproximateDHWDemandParameter();
			Calc_sCouldBeBasedOn();
		}

		/// <summary>	
		/// This parameter describes how approximative DHW demend should be computed.
		/// </summary>		
		public P10ApproximateDHWDemandParameter(
			string pstrObjectID,
			string pName,
			short pCouldBeBasedOn,
			float pValueBasedOnUse,
			float pValueBasedOnArea,
			short pn_sp)
		{
			// pCouldBeBasedOn is ignored. The basis is always derived from the two values by
			// Calc_sCouldBeBasedOn.
			strObjectID = pstrObjectID;
			strName = pName;
			m_fValueBasedOnUse = pValueBasedOnUse;
			m_fValueBasedOnArea = pValueBasedOnArea;
			m_sn_sp = pn_sp;

			m_iReferenceCount = 0;
			CheckIfStandardApproximateDHWDemandParameter();
			Calc_sCouldBeBasedOn();
		}

		/// <summary>	
		/// This parameter describes how approximative DHW demend should be computed.
		/// </summary>		
		public P10ApproximateDHWDemandParameter(
			string pstrObjectID,
			string pName,
			float pValueBasedOnUse,
			float pValueBasedOnArea,
			short pn_sp)
		{
			strObjectID = pstrObjectID;
			strName = pName;
			m_fValueBasedOnUse = pValueBasedOnUse;
			m_fValueBasedOnArea = pValueBasedOnArea;
			m_sn_sp = pn_sp;

			m_iReferenceCount = 0;
			CheckIfStandardApproximateDHWDemandParameter();
			Calc_sCouldBeBasedOn();
		}
		#endregion Values


	
		#region Selection
		/// <summary> Identification of object.</summary>
		public string strObjectID 
		{
			get
			{
				return m_strObjectID;
			}
			set
			{ 
				m_strObjectID = value;
				CheckIfStandardApproximateDHWDemandParameter();
			}
		}

		/// <summary>Name of this object.</summary>
		public string strName 
		{
			get
			{
				return m_strName;
			}
			set
			{ 
				if( m_bIsStandardInternalGain == false)
				{
					m_strName = value;
				}
			}
		}

		/// <summary>Value when approximative DHW demand is based on floor area</summary>
		public float fValueBasedOnArea 
		{
			get
			{
				return m_fValueBasedOnArea;
			}
			set
			{ 
				if( m_bIsStandardInternalGain == false)
				{
					m_fValueBasedOnArea = value;
					// The basis is recomputed on every accepted value change. Standard parameters
					// skip both steps.
					Calc_sCouldBeBasedOn();
				}
			}
		}

		/// <summary>Value when approximative DHW demand based on number of users</summary>
		public float fValueBasedOnUse 
		{
			get
			{
				return m_fValueBasedOnUse;
			}
			set
			{ 
				if( m_bIsStandardInternalGain == false)
				{
					m_fValueBasedOnUse = value;
					Calc_sCouldBeBasedOn();
				}
			}
		}

		/// <summary>The __sCouldBeBasedOn__ value says, wether this value is
		/// to be used on based on users (= 0, i.e. __fValueBasedOnUse__), on area 
		/// (= 1, i.e. __fValueBasedOnArea__) or based on both (=2) </summary>
		public short sCouldBeBasedOn 
		{
			get
			{
				return m_sCouldBeBasedOn;
			}
			// The setter does nothing, because the value is always derived.
			set
			{ 
			}
		}


		/// <summary>Reference to temperature schedule when applicable</summary>
		public short sn_sp 
		{
			get
			{
				return m_sn_sp;
			}
			set
			{ 
				if( m_bIsStandardInternalGain == false)
				{
					m_sn_sp = value;
				}
			}
		}


		/// <summary> For optimization of computation time, standard energy sources are
		/// shared and and must not be changed!!!</summary>
		public int iReferenceCount 
		{
			get
			{
				return m_iReferenceCount;
			}
			set
			{ 
				m_iReferenceCount = value;
			}
		}

		/// <summary>true, if object is just a copy of the approach </summary>
		public bool bIsStandardApproximateDHWDemandParameter
		{
			get
			{ return m_bIsStandardInternalGain; }
		}

		// determines sCouldBeBasedOn
		private void Calc_sCouldBeBasedOn()
		{
			// Values of 0.01 or below count as absent. Area and use together give 2, area only
			// gives 1, and anything else, including both absent, gives 0. Example: area 1.2, use
			// 12.5 gives 2.
			m_sCouldBeBasedOn = 0;
			if( m_fValueBasedOnArea > 0.01f)
			{
				if( m_fValueBasedOnUse > 0.01f)
				{ 
					m_sCouldBeBasedOn = 2;
				}
				else
				{
					m_sCouldBeBasedOn = 1;
				}
			}
			else // areabased == false
			{
				if( m_fValueBasedOnUse > 0.01f)
				{ 
					m_sCouldBeBasedOn = 0;
				}
			}
		}


		/// <summary> if ID belongs to standard Approach - ignore all changes</summary>
		public void CheckIfStandardApproximateDHWDemandParameter()
		{
			// The flag is reset first, so an ID outside the list clears any earlier standard
			// state. The strName, area, use and sn_sp setters read it.
			m_bIsStandardInternalGain = false;
			switch(m_strObjectID)
			{	
				case "u01_Single_Office":
				case "dhw23_FitnessRoom":	
				case "dhw00_NoDemand":					
				case "dhw12_Barracks":					
				case "dhw01_OfficeBuilding":					
				case "dhw02_Bedroom_Hospital":					
				case "dhw03_School_without_showers":					
				case "dhw04_School_with_showers":					
				case "dhw05_Retail_store":					
				case "dhw07_Hotel_Simple":					
				case "dhw09_Hotel_Deluxe":					
				case "dhw06_Workshop_Assembly_Production":					
				case "dhw08_Hotel_Mid":					
				case "dhw10_Canteen_Restaurant":					
				case "dhw11_Asylum":					
				case "dhw16_Barber":					
				case "dhw13_Sports_facilities_with_showers":	
				case "dhw14_Kitchen_Canteen":					
				case "dhw15_Backery":					
				case "dhw18_Laundry":					
				case "dhw19_Brewery":					
				case "dhw17_Butchers_shop_with_production":					
				case "dhw20_Dairy":					
				case "dhw21_Sauna":					
				case "dhw22_Laboratory":				
					{	m_bIsStandardInternalGain = true;
					break;
					}
			}
		}
		#endregion Selection


		#region Serialization
		#pragma warning disable 169
		private int  m_SerVersion30026 = 30026;
		#pragma warning restore 169


		/// <summary> The __sCouldBeBasedOn__ value says, wether this value is to be used on 
		/// based on users (= 0), on area (=1) or based on both (=2) </summary>
		private short m_sCouldBeBasedOn = 2;


		/// <summary> true, if the ID belongs to a standard parameter; then changes are ignored.</summary>
		private bool  m_bIsStandardInternalGain = false;


		/// <summary>The sSerInfo contains the serialized data.</summary>
		protected P10ApproximateDHWDemandParameter(SerializationInfo sSerInfo, StreamingContext sSerStreamIn) : 
			base( sSerInfo, sSerStreamIn, 0)
		{	
			// No version key is read here, so every member is required on load.
			m_fValueBasedOnUse         = sSerInfo.GetSingle("m_fValueBasedOnUse");
			m_fValueBasedOnArea         = sSerInfo.GetSingle("m_fValueBasedOnArea");
			m_sn_sp         = sSerInfo.GetInt16("m_sn_sp");
			m_iReferenceCount     = sSerInfo.GetInt32("m_iReferenceCount");


			CheckIfStandardApproximateDHWDemandParameter();
			// Neither the standard flag nor the basis is stored. Both are rebuilt from the loaded
			// ID and values, in this order.
			Calc_sCouldBeBasedOn();

			m_SerVersion30026 = 30026;
		}


		/// <summary>The sSerInfo contains the serialized data.</summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{	// As far as possible perform binary serialization

			// Save my own values
			info.AddValue("m_SerVersionP10ApproximateDHWDemandParameter", m_SerVersion30026);

			// The version key is written before the base data, and this class's values after it.
			base.GetObjectData(info,context);

			info.AddValue("m_fValueBasedOnUse",   m_fValueBasedOnUse);
			info.AddValue("m_fValueBasedOnArea",   m_fValueBasedOnArea);
			info.AddValue("m_sn_sp",   m_sn_sp);
			info.AddValue("m_iReferenceCount",   m_iReferenceCount);
		}
		#endregion Serialization
	} // end of class P10ApproximateDHWDemandParameter
}	// end of namespace 
