using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P1Navigator
{	// start of namespace

	[ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
	public class P1MethodParameters : IP1MethodParameters
	{
		// References to data structures, that have been read from disk e.g. standard energy sources, components, tabular data tables
		public DataTablesAndStructures m_Data;


		/// <summary>
		/// Constructorr
		/// </summary>
		public P1MethodParameters()
		{}


		public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
		{
			m_Data = pData;
		}

		/// <summary>
		/// Add throws on a duplicate ID, so m_Data must be set and its source IDs must be unique.
		/// </summary>
		public SOLRETECHashtable GetEnergySources()
		{
			SOLRETECHashtable hashtable = new SOLRETECHashtable();
			foreach (P1EnergySource tempEnergySource in m_Data.m_P1_EnergySources)
			{
				hashtable.Add(tempEnergySource.strObjectID, tempEnergySource);
			}
			return hashtable;
		}

		/// <summary>
		/// Linear search; the first match wins. Returns null when nothing matches, or when m_Data
		/// is not set this throws instead.
		/// </summary>
		public P1EnergySource GetEnergySource( string pID )
		{ 
			foreach (P1EnergySource tempEnergySource in m_Data.m_P1_EnergySources)
			{
				if (tempEnergySource.strObjectID == pID)
				{
					return tempEnergySource;
				}
			}
			return null;
		} // end of GetEnergySource

		public bool ContainsEnergySource( string pID )
		{ 
			foreach (P1EnergySource tempEnergySource in m_Data.m_P1_EnergySources)
			{
				if (tempEnergySource.strObjectID == pID)
				{
					return true;
				}
			}
			return false;
		} // end of ContainsEnergySource

		// P1MethodParameters.UpdateReferencesEnergySources
		public void UpdateReferencesEnergySources( DIN18599Building pBuilding	)
		{ 
			// loop over all objects in CHAR-list 
			foreach(P1EnergySource currentObject in pBuilding.EnergySources.Values)
			{ 
				// test, if current object is known in database
				if ( ContainsEnergySource( currentObject.strObjectID ) )
				{
					// ContainsEnergySource has already made sure this lookup finds a match, so
					// null is never passed. Each matching building carrier is overwritten in place
					// with the database values.
					currentObject.UpdateValuesFromDataBase( GetEnergySource(currentObject.strObjectID) );
				}
			}
		}  // end of P1MethodParameters.UpdateReferencesEnergySources

	} // end of class P1MethodParameters


	/// <summary>
	/// Class: P1StandardEnergySources
	/// </summary>
	[Serializable, ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
	public class P1StandardEnergySources : ISerializable, ICloneable
	{	// class P1StandardEnergySources

		#region Constructors

		/// <summary> default constructor</summary>
		public P1StandardEnergySources()
		{
		}

		/// <summary> method from Solretec.EnergyDesigner</summary>
		public object Clone()
		{ // only because of compatibility with ESA - see ICloneable
			// Both clone paths use the copy constructor, which copies all twelve IDs. The strings
			// are shared, and since strings are immutable this is harmless.
			return new P1StandardEnergySources( this );
		}
		
		/// <summary> method from Solretec.EnergyDesigner</summary>
		public P1StandardEnergySources CloneThis()
		{ // see SOLRETECHashedTable, only copies existing variables
			return new P1StandardEnergySources(this);
		}
		/// <summary> copy constructor</summary>
		public P1StandardEnergySources(P1StandardEnergySources pExist)
		{ // to copie all serialized members
			strStandardEnergySourceForElectricalEnergy = pExist.strStandardEnergySourceForElectricalEnergy;
			strStandardEnergySourceForHeating = pExist.strStandardEnergySourceForHeating;
			strStandardEnergySourceForDistrictHeating = pExist.strStandardEnergySourceForDistrictHeating;
			strStandardEnergySourceForProducedElectricalEnergy = pExist.strStandardEnergySourceForProducedElectricalEnergy;
			strStandardEnergySourceForProducedThermalCoolingEnergy = pExist.strStandardEnergySourceForProducedThermalCoolingEnergy;
			strStandardEnergySourceForProducedThermalHeatingEnergy = pExist.strStandardEnergySourceForProducedThermalHeatingEnergy;
			strStandardEnergySourceForProducedWasteHeat = pExist.strStandardEnergySourceForProducedWasteHeat;
			strStandardEnergySourceForFeedInPVOrWind = pExist.strStandardEnergySourceForFeedInPVOrWind;
			strStandardEnergySourceForFeedInHeat = pExist.strStandardEnergySourceForFeedInHeat;
			strStandardEnergySourceForFeedInCHP = pExist.strStandardEnergySourceForFeedInCHP;
			strStandardEnergySourceForFeedInCooling = pExist.strStandardEnergySourceForFeedInCooling;
			strStandardEnergySourceForFeedInWasteHeat = pExist.strStandardEnergySourceForFeedInWasteHeat;
		}



		/// <summary>
		/// The sSerInfo contains the serialized data.
		/// </summary>
		protected P1StandardEnergySources(SerializationInfo sSerInfo, StreamingContext sSerStreamIn)
		{
			// The version is read but not used. Every key is required, so a file missing any of
			// these IDs fails to load.
			int version = sSerInfo.GetInt32("m_SerVersionP1StandardEnergySources");

			strStandardEnergySourceForElectricalEnergy       = sSerInfo.GetString("strStandardEnergySourceForElectricalEnergy");
			strStandardEnergySourceForHeating                = sSerInfo.GetString("strStandardEnergySourceForHeating");
			strStandardEnergySourceForDistrictHeating        = sSerInfo.GetString("strStandardEnergySourceForDistrictHeating");
			strStandardEnergySourceForProducedElectricalEnergy				= sSerInfo.GetString("strStandardEnergySourceForProducedElectricalEnergy");
			strStandardEnergySourceForProducedThermalCoolingEnergy				= sSerInfo.GetString("strStandardEnergySourceForProducedThermalCoolingEnergy");
			strStandardEnergySourceForProducedThermalHeatingEnergy				= sSerInfo.GetString("strStandardEnergySourceForProducedThermalHeatingEnergy");
			strStandardEnergySourceForProducedWasteHeat = sSerInfo.GetString("strStandardEnergySourceForProducedWasteHeat");
			strStandardEnergySourceForFeedInPVOrWind = sSerInfo.GetString("strStandardEnergySourceForFeedInPVOrWind");
			strStandardEnergySourceForFeedInHeat = sSerInfo.GetString("strStandardEnergySourceForFeedInHeat");
			strStandardEnergySourceForFeedInCHP = sSerInfo.GetString("strStandardEnergySourceForFeedInCHP");
			strStandardEnergySourceForFeedInCooling = sSerInfo.GetString("strStandardEnergySourceForFeedInCooling");
			strStandardEnergySourceForFeedInWasteHeat = sSerInfo.GetString("strStandardEnergySourceForFeedInWasteHeat");
		}
		#endregion Constructors


		#region Serialization
		// There is no need to write a diff. save method, because this class is Version invariant. A member always has to be stored
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{ // There is no need to write a diff. save method, because this class is Version invariant. A member always has to be stored
			// Every ID is always written, so the reader can require all of them. A new ID would
			// need a version bump and a guarded read.
			info.AddValue("m_SerVersionP1StandardEnergySources", m_iVersionNumber);

			info.AddValue("strStandardEnergySourceForElectricalEnergy",                        strStandardEnergySourceForElectricalEnergy);
			info.AddValue("strStandardEnergySourceForHeating",                        strStandardEnergySourceForHeating);
			info.AddValue("strStandardEnergySourceForDistrictHeating",                        strStandardEnergySourceForDistrictHeating);
			info.AddValue("strStandardEnergySourceForProducedElectricalEnergy",                        strStandardEnergySourceForProducedElectricalEnergy);
			info.AddValue("strStandardEnergySourceForProducedThermalCoolingEnergy",                        strStandardEnergySourceForProducedThermalCoolingEnergy);
			info.AddValue("strStandardEnergySourceForProducedThermalHeatingEnergy",                        strStandardEnergySourceForProducedThermalHeatingEnergy);
			info.AddValue("strStandardEnergySourceForProducedWasteHeat",                      strStandardEnergySourceForProducedWasteHeat);
			info.AddValue("strStandardEnergySourceForFeedInPVOrWind",                      strStandardEnergySourceForFeedInPVOrWind);
			info.AddValue("strStandardEnergySourceForFeedInHeat",                      strStandardEnergySourceForFeedInHeat);
			info.AddValue("strStandardEnergySourceForFeedInCHP",                      strStandardEnergySourceForFeedInCHP);
			info.AddValue("strStandardEnergySourceForFeedInCooling",                      strStandardEnergySourceForFeedInCooling);
			info.AddValue("strStandardEnergySourceForFeedInWasteHeat",                      strStandardEnergySourceForFeedInWasteHeat);

		}
		#endregion Serialization


		#region Values
		/// <summary>Serialization version number.</summary>
		private int m_iVersionNumber = 1;

		/// <summary>ID of the default energy source for this purpose.</summary>
		private string m_strStandardEnergySourceForElectricalEnergy = "";
		/// <summary>ID of the default energy source for this purpose.</summary>
		private string m_strStandardEnergySourceForHeating = "";
		/// <summary>ID of the default energy source for this purpose.</summary>
		private string m_strStandardEnergySourceForDistrictHeating = "";
		///<summary>Produced energy may be own energy generation or bought for the meter. This energy is fed in. It is produced.</summary>
		private string m_strStandardEnergySourceForProducedElectricalEnergy = "";
		///<summary>Produced energy may be own energy generation or bought for the meter. This energy is fed in. It is produced.</summary>
		private string m_strStandardEnergySourceForProducedThermalHeatingEnergy = "";
		///<summary>Produced energy may be own energy generation or bought for the meter. This energy is fed in. It is produced.</summary>
		private string m_strStandardEnergySourceForProducedThermalCoolingEnergy = "";
		///<summary>Produced energy may be own energy generation or bought for the meter. This energy is fed in. It is produced.</summary>
		private string m_strStandardEnergySourceForProducedWasteHeat = "";
		
		/// <summary>
		/// This is the fed-in produced energy. This ID is used in 1:1 computation 
		/// where produced electrical energy has to be subtracted from primary energy demand for electricity.
		/// </summary>
		private string m_strStandardEnergySourceForFeedInPVOrWind = "";
		/// <summary>
		/// This is the fed-in produced energy. This ID is used in 1:1 computation.
		/// </summary>
		private string m_strStandardEnergySourceForFeedInHeat = "";
		/// <summary>
		/// This is the fed-in produced energy. This ID is used in 1:1 computation.
		/// </summary>
		private string m_strStandardEnergySourceForFeedInCHP = "";
		/// <summary>
		/// This is the fed-in produced energy. This ID is used in 1:1 computation.
		/// </summary>
		private string m_strStandardEnergySourceForFeedInCooling = "";
		/// <summary>
		/// This is the fed-in produced energy. This ID is used in 1:1 computation.
		/// </summary>
		private string m_strStandardEnergySourceForFeedInWasteHeat = "";
		
		/// <summary>
		/// ID of the default energy source for this purpose.
		/// </summary>
		public string strStandardEnergySourceForElectricalEnergy
		{
			get
			{
				return m_strStandardEnergySourceForElectricalEnergy;
			}
			set
			{ 
				m_strStandardEnergySourceForElectricalEnergy = value;
			}
		}


		/// <summary>
		/// ID of the default energy source for this purpose.
		/// </summary>
		public string strStandardEnergySourceForHeating
		{
			get
			{
				return m_strStandardEnergySourceForHeating;
			}
			set
			{ 
				m_strStandardEnergySourceForHeating = value;
			}
		}


		/// <summary>
		/// ID of the default energy source for this purpose.
		/// </summary>
		public string strStandardEnergySourceForDistrictHeating
		{
			get
			{
				return m_strStandardEnergySourceForDistrictHeating;
			}
			set
			{ 
				m_strStandardEnergySourceForDistrictHeating = value;
			}
		}


		/// <summary>
		/// Energy sources for production and feed in are separated to enable independent specification of primary energy
		/// factors and CO2 emission factors.
		/// </summary>
		public string strStandardEnergySourceForProducedElectricalEnergy
		{
			get
			{
				return m_strStandardEnergySourceForProducedElectricalEnergy;
			}
			set
			{ 
				m_strStandardEnergySourceForProducedElectricalEnergy = value;
			}
		}


		/// <summary>
		/// Energy sources for production and feed in are separated to enable independent specification of primary energy
		/// factors and CO2 emission factors.
		/// </summary>
		public string strStandardEnergySourceForProducedThermalHeatingEnergy
		{
			get
			{
				return m_strStandardEnergySourceForProducedThermalHeatingEnergy;
			}
			set
			{ 
				m_strStandardEnergySourceForProducedThermalHeatingEnergy = value;
			}
		}


		/// <summary>
		/// Energy sources for production and feed in are separated to enable independent specification of primary energy
		/// factors and CO2 emission factors.
		/// </summary>
		public string strStandardEnergySourceForProducedThermalCoolingEnergy
		{
			get
			{
				return m_strStandardEnergySourceForProducedThermalCoolingEnergy;
			}
			set
			{ 
				m_strStandardEnergySourceForProducedThermalCoolingEnergy = value;
			}
		}

		/// <summary>
		/// Energy sources for production and feed in are separated to enable independent specification of primary energy
		/// factors and CO2 emission factors.
		/// </summary>
		public string strStandardEnergySourceForProducedWasteHeat
		{
			get
			{
				return m_strStandardEnergySourceForProducedWasteHeat;
			}
			set
			{ 
				m_strStandardEnergySourceForProducedWasteHeat = value;
			}
		}

		/// <summary>
		/// Energy sources for production and feed in are separated to enable independent specification of primary energy
		/// factors and CO2 emission factors.
		/// </summary>
		public string strStandardEnergySourceForFeedInPVOrWind
		{
			get
			{
				return m_strStandardEnergySourceForFeedInPVOrWind;
			}
			set
			{ 
				m_strStandardEnergySourceForFeedInPVOrWind = value;
			}
		}

		/// <summary>
		/// This ID, like the other feed-in IDs, is a plain ID with no check that the carrier
		/// exists.
		/// </summary>
		public string strStandardEnergySourceForFeedInHeat
		{
			get
			{
				return m_strStandardEnergySourceForFeedInHeat;
			}
			set
			{ 
				m_strStandardEnergySourceForFeedInHeat = value;
			}
		}

		public string strStandardEnergySourceForFeedInCHP
		{
			get
			{
				return m_strStandardEnergySourceForFeedInCHP;
			}
			set
			{ 
				m_strStandardEnergySourceForFeedInCHP = value;
			}
		}

		public string strStandardEnergySourceForFeedInCooling
		{
			get
			{
				return m_strStandardEnergySourceForFeedInCooling;
			}
			set
			{ 
				m_strStandardEnergySourceForFeedInCooling = value;
			}
		}

		public string strStandardEnergySourceForFeedInWasteHeat
		{
			get
			{
				return m_strStandardEnergySourceForFeedInWasteHeat;
			}
			set
			{ 
				m_strStandardEnergySourceForFeedInWasteHeat = value;
			}
		}

		#endregion
	} // end of class P1StandardEnergySources

}	
// end of namespace
