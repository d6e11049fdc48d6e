using System;
using System.Collections;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Relations between the generation units and the circuits of a building: which unit
	/// supplies which circuit and with which share (P0UnitCircuitInterrelationElement).
	/// </summary>
	/// <remarks>
	/// <para>
	/// The relations are kept under the key "unitID;circuitID". The units and circuits
	/// themselves are looked up in the tables of the building, so m_Building must be set.
	/// </para>
	/// </remarks>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P0UnitCircuitInterrelationMatrix : P0BaseClass, ISerializable, ICloneable
	{
		#region Cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0UnitCircuitInterrelationMatrix(this);
		}
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone()
		{
			return CloneThis();
		}
		/// <summary>
		/// deep cloning - non virtual version
		/// </summary>
		public P0UnitCircuitInterrelationMatrix CloneThis()
		{
			return new P0UnitCircuitInterrelationMatrix(this);
		}
		#endregion
		#region declarations
		private int m_iSerVersionP0UnitCircuitInterrelationMatrix = 10702;
		private SOLRETECHashtable m_Interrelations = new SOLRETECHashtable();
		#endregion
		#region constructors
		/// <summary>
		/// copy constructor; the relations are copied, the building is the one of the source
		/// until DIN18599Building sets its own
		/// </summary>
		public P0UnitCircuitInterrelationMatrix(P0UnitCircuitInterrelationMatrix pExistingObject) : base(pExistingObject)
		{
			if (pExistingObject == null) return;

			if (pExistingObject.m_Interrelations != null)
				this.m_Interrelations = new SOLRETECHashtable(pExistingObject.m_Interrelations);
		}
		public P0UnitCircuitInterrelationMatrix()
			: base()
		{
		}
		public P0UnitCircuitInterrelationMatrix(DIN18599Building pBuilding)
		{
			this.m_Building = pBuilding;
		}
		#endregion
		#region properties
		/// <summary>
		/// The setter discards the value it is given, so the table can only be changed through the
		/// methods of this class.
		/// </summary>
		public SOLRETECHashtable Interrelations { get { return this.m_Interrelations; } set {;} }
		#endregion
		#region methods
		/// <summary>
		/// Relates a unit to a circuit with the full contribution. An existing relation is
		/// returned unchanged.
		/// </summary>
		public P0UnitCircuitInterrelationElement AddRelation(string pIDUnit, string pIDCircuit)
		{
			P0UnitCircuitInterrelationElement element = this.GetRelation(pIDUnit, pIDCircuit);
			if (element != null)
				return element;

			element = new P0UnitCircuitInterrelationElement(pIDUnit, pIDCircuit);
			element.strObjectID = pIDUnit + ";" + pIDCircuit;
			element.Building = this.m_Building;
			this.m_Interrelations.Add(element.strObjectID, element);
			return element;
		}
		/// <summary>
		/// Returns the relation of the unit to the circuit, or null.
		/// </summary>
		public P0UnitCircuitInterrelationElement GetRelation(string pIDUnit, string pIDCircuit)
		{
			return this.m_Interrelations[pIDUnit + ";" + pIDCircuit] as P0UnitCircuitInterrelationElement;
		}
		/// <summary>
		/// Removes the relation of the unit to the circuit.
		/// </summary>
		public void DeleteRelation(string pIDUnit, string pIDCircuit)
		{
			this.m_Interrelations.Remove(pIDUnit + ";" + pIDCircuit);
		}
		/// <summary>
		/// Removes all relations of the unit. The keys are collected first, because removing from
		/// the table during enumeration would throw.
		/// </summary>
		public void DeleteAllRelationsOfUnit(string pIDUnit)
		{
			ArrayList tmpList = new ArrayList();
			foreach (P0UnitCircuitInterrelationElement element in this.m_Interrelations.Values)
			{
				if (element.strIDUnit == pIDUnit)
					tmpList.Add(element.strObjectID);
			}
			foreach (string str in tmpList)
				this.m_Interrelations.Remove(str);
		}
		/// <summary>
		/// all circuits of the building the unit supplies
		/// </summary>
		public P0CircuitHVAC[] GetAllRelatedCircuits(string pIDUnit)
		{
			ArrayList tmpAll = new ArrayList();
			foreach (P0UnitCircuitInterrelationElement element in this.m_Interrelations.Values)
			{
				if (element.strIDUnit != pIDUnit)
					continue;
				foreach (SOLRETECHashtable table in new SOLRETECHashtable[] {
					this.m_Building.CircuitHeatWater, this.m_Building.CircuitHeatWaterAC, this.m_Building.CircuitHeatWaterChiller,
					this.m_Building.CircuitHeatWaterRV, this.m_Building.CircuitColdWater, this.m_Building.CircuitColdWaterAC,
					this.m_Building.CircuitAir, this.m_Building.CircuitDHW, this.m_Building.CircuitHeatAirRV, this.m_Building.CircuitCoolingRV })
				{
					P0CircuitHVAC circuit = table[element.strIDCircuit] as P0CircuitHVAC;
					if (circuit != null)
					{
						tmpAll.Add(circuit);
						break;
					}
				}
			}
			return (P0CircuitHVAC[])tmpAll.ToArray(typeof(P0CircuitHVAC));
		}
		/// <summary>
		/// all circuits of the unit (same as GetAllRelatedCircuits)
		/// </summary>
		public P0CircuitHVAC[] GetAllRelationsOfUnit(string pIDUnit)
		{
			return this.GetAllRelatedCircuits(pIDUnit);
		}
		/// <summary>
		/// the circuits of one table of the building that the unit supplies
		/// </summary>
		private ArrayList GetRelatedCircuits(string pIDUnit, SOLRETECHashtable pCircuits)
		{
			ArrayList tmpAll = new ArrayList();
			foreach (P0UnitCircuitInterrelationElement element in this.m_Interrelations.Values)
			{
				if (element.strIDUnit == pIDUnit && pCircuits[element.strIDCircuit] != null)
					tmpAll.Add(pCircuits[element.strIDCircuit]);
			}
			return tmpAll;
		}
		/// <summary>
		/// the units of one table of the building that supply the circuit
		/// </summary>
		private ArrayList GetRelatedUnits(string pIDCircuit, SOLRETECHashtable pUnits)
		{
			ArrayList tmpAll = new ArrayList();
			foreach (P0UnitCircuitInterrelationElement element in this.m_Interrelations.Values)
			{
				if (element.strIDCircuit == pIDCircuit && pUnits[element.strIDUnit] != null)
					tmpAll.Add(pUnits[element.strIDUnit]);
			}
			return tmpAll;
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[] GetAllRelatedCircuitsHeatWater(string pIDUnit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitHeatWater).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit));
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[] GetAllRelatedCircuitsHeatWaterForAC(string pIDUnit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitHeatWaterAC).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit));
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit[] GetAllRelatedCircuitsHeatWaterForRV(string pIDUnit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitHeatWaterRV).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForRVCircuit));
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[] GetAllRelatedCircuitsDHW(string pIDUnit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitDHW).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit));
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[] GetAllRelatedCircuitsColdWater(string pIDUnit)
		{
			return (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitColdWater).ToArray(typeof(DIN18599DataModel.P7Cooling.P7ColdWaterCircuit));
		}
		public DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[] GetAllRelatedCircuitsColdWaterForAC(string pIDUnit)
		{
			return (DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitColdWaterAC).ToArray(typeof(DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit));
		}
		public DIN18599DataModel.P7Cooling.P7AirCircuit[] GetAllRelatedCircuitsAir(string pIDUnit)
		{
			return (DIN18599DataModel.P7Cooling.P7AirCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitAir).ToArray(typeof(DIN18599DataModel.P7Cooling.P7AirCircuit));
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit[] GetAllRelatedCircuitsHeatAirRV(string pIDUnit)
		{
			return (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit[])GetRelatedCircuits(pIDUnit, this.m_Building.CircuitHeatAirRV).ToArray(typeof(DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit));
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[] GetAllRelatedHeatingUnits(string pIDCircuit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit[])GetRelatedUnits(pIDCircuit, this.m_Building.UnitHeating).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit));
		}
		public DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit[] GetAllRelatedDHWUnits(string pIDCircuit)
		{
			return (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit[])GetRelatedUnits(pIDCircuit, this.m_Building.UnitDHW).ToArray(typeof(DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit));
		}
		public DIN18599DataModel.P7Cooling.P7ColdGenerationUnit[] GetAllRelatedCoolingUnits(string pIDCircuit)
		{
			return (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit[])GetRelatedUnits(pIDCircuit, this.m_Building.UnitCooling).ToArray(typeof(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit));
		}
		public DIN18599DataModel.P7Cooling.P7ACSystemUnit[] GetAllRelatedACUnits(string pIDCircuit)
		{
			return (DIN18599DataModel.P7Cooling.P7ACSystemUnit[])GetRelatedUnits(pIDCircuit, this.m_Building.UnitAC).ToArray(typeof(DIN18599DataModel.P7Cooling.P7ACSystemUnit));
		}
		public DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit[] GetAllRelatedRVUnits(string pIDCircuit)
		{
			return (DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit[])GetRelatedUnits(pIDCircuit, this.m_Building.UnitRV).ToArray(typeof(DIN18599DataModel.P6ResidentialVentilation.P6RVSystemUnit));
		}
		#endregion
		#region Serialization
		protected P0UnitCircuitInterrelationMatrix(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_Interrelations = (SOLRETECHashtable)info.GetValue("m_Interrelations", typeof(SOLRETECHashtable));
			m_iSerVersionP0UnitCircuitInterrelationMatrix = 10702;
		}
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0UnitCircuitInterrelationMatrix", this.m_iSerVersionP0UnitCircuitInterrelationMatrix);
			base.GetObjectData(info, context);
			info.AddValue("m_Interrelations", this.m_Interrelations);
		}
		#endregion
	}
}
