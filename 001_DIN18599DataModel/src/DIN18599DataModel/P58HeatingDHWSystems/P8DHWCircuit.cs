using System;
using System.Runtime.Serialization;
using System.Security;
using System.Runtime.InteropServices;

using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
	/// <summary>
	/// The class represents the DHW sub-system in DIN 18599 and contains the input and output data for Part 8, "Trinkwarmwasser"
	/// </summary>
	[System.Serializable()]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P8DHWCircuit : 
		P58Circuit,
		ICloneable,
		ISerializable
	{
		/// <summary>
		/// static method to make a deep copy of the instance
		/// </summary>
		/// <returns></returns>
		public override P0BaseClass CloneLeaf()
		{
			// Goes through the copy constructor, which only forwards to P58Circuit. Any copy of
			// the operating data and results depends on that base class.
			return new P8DHWCircuit(this);
		}
		 
		// Serialization info according to the name of the class
		private int m_SerVersion = 10702;

		/// <summary>
		/// The object contains operating data which are not in line with the DIN input template but have been introduced for controlling the tool
		/// </summary>
		private P8OperatingData									m_OperatingData = new P8OperatingData();

		/// <summary>
		/// The object represents all intended energy input and output data of the system
		/// </summary>
		[NonSerialized()] private P8ResultsEnergyDHW					m_ResultsEnergy = new P8ResultsEnergyDHW();

		#region Interface ICloneable

		/// <summary>
		/// Del: Erstellt eine tiefe Kopie einer Instanz dieser Klasse
		/// </summary>
		/// <returns>Eine Kopie der Instanz</returns>
		/// 
		public Object Clone() 
		{
			return CloneThis();
		}
		  
		public P8DHWCircuit CloneThis()
		{
			return new P8DHWCircuit(this);
		}
		#endregion

		#region  Construction and Deletion

		/// <summary>
		/// copy constructor, needed by Clone function to make a deep copy
		/// </summary>
		/// <param name="pExistingObject">object that shall be copied</param>
		public P8DHWCircuit(P8DHWCircuit pExistingObject):base(pExistingObject)
		{
		}
		 
		

		/// <summary>
		/// default constructor
		/// </summary>
		public P8DHWCircuit()
		{ }

		/// <summary>
		/// default destructor
		/// </summary>
		~P8DHWCircuit()
		{ }


		/// <summary>
		/// all parameterized constructor
		/// </summary>
		/// <param name="pID">object ID</param>
		/// <param name="pName">object Name</param>
		/// <param name="pOwner">pointer to object owner</param>
		internal P8DHWCircuit(string pID, string pName, DIN18599Building pOwner) : base()
		{
			// These protected base fields are set directly. SetNodeOwner must run before any
			// NewEmissionDHW or NewDistribution call, because those pass m_Building to the new
			// components.
			m_strObjectID = pID;
			m_strName = pName;
			m_Building = pOwner;
			enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.DHW;
		}
		#endregion

		#region public methods

		/// <summary>
		/// This function resets the class members to their default values.
		/// </summary>
		public void Reset()
		{
			m_OperatingData.Reset();
			m_ResultsEnergy.Reset();

			// The foreach casts every element to a DHW type. A non-DHW component in these
			// collections would throw InvalidCastException.
			foreach(P8DHWEmissionComponent pEmission in m_Emissions)
				pEmission.Reset();
			foreach(P8DHWDistribution _pDistr in m_Distributions)
				_pDistr.Reset();
		}
		/// <summary>
		/// This method adds a new heat emission/tap for DHW to the circuit.
		/// </summary>
		/// <param name="pID">its object ID</param>
		/// <param name="pName">its object name</param>
		/// <returns>pointer to the newly created component</returns>
		public P8DHWEmissionComponent NewEmissionDHW(string pID, string pName)
		{
			P8DHWEmissionComponent _E = new P8DHWEmissionComponent(pID, pName, m_Building);
			// The circuit type is set after construction so the tap matches this DHW circuit.
			_E.enCircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.DHW;
			m_Emissions.Add(_E);
			return _E;
		}

		/// <summary>
		/// This method adds a new distribution to the DHW circuit
		/// </summary>
		/// <param name="pID">its object ID</param>
		/// <param name="pName">its object name</param>
		/// <returns>pointer to the newly created distribution</returns>
		public P8DHWDistribution NewDistribution(string pID, string pName)
		{
			P8DHWDistribution _pimpDHWD = new P8DHWDistribution(pID, pName, m_Building);
			m_Distributions.Add(_pimpDHWD);
			return _pimpDHWD;
		}

		/// <summary>
		/// This method finds and returns a distribution by ID
		/// </summary>
		/// <param name="pID">The ID of the distribution</param>
		/// <returns>The distribution or NULL if the ID is not valid</returns>
		public P8DHWDistribution GetDistribution(string pID)
		{
			foreach(P8DHWDistribution _dist in m_Distributions)
			{
				// The lookup is exact and case-sensitive. With duplicate IDs, the first match in
				// list order is returned. A component whose ID is null throws here.
				if(_dist.strObjectID.Equals(pID))
					return _dist;
			}
			return null;
		}

		#endregion
		#region Properties

		/// <summary>
		/// set / returns the energy results
		/// </summary>
		public P8ResultsEnergyDHW ResultsEnergy
		{
			set {m_ResultsEnergy = value;}
			get {return m_ResultsEnergy;}
		}

		/// <summary>
		/// set / returns the operating data
		/// </summary>
		public P8OperatingData OperatingData
		{
			set {m_OperatingData = value;}
			get {return m_OperatingData;}
		}
		#endregion

		#region Saving of data

		/// <summary>
		/// saving after serialization (siehe ISerializable)
		/// </summary>
		protected P8DHWCircuit( SerializationInfo pInfo, StreamingContext pContext) : base(pInfo, pContext)
		{
			//  Serialisierungsversion
			m_SerVersion = 10702;
		}

		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Serialisierungsversion
			info.AddValue("m_SerVersionP8DHWCircuit",m_SerVersion);
			// Dateiablage der Tabellen
			base.GetObjectData(info, context);
		}
		#endregion
	}
}
