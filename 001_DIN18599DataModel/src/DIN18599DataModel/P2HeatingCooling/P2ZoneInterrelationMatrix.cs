/*
 * Keeps a table of relations between pairs of building zones, keyed by the two zone IDs joined
 * with a semicolon, and holds the result records for internal heat sources and sinks. Each
 * relation carries counters for shared construction elements and linked DHW demands, two
 * ventilation air flows, heating and cooling setpoint differences and consideration flags. Add,
 * increase, decrease and remove calls look a pair up in both orders, so each unordered pair stays
 * under one key. A relation leaves the table only after a decrease or ventilation removal, and
 * only when the element's CouldBeRemoved agrees. The result classes sum their parts in AddUp,
 * clear them in Reset, copy through copy constructors and write named values through
 * ISerializable.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Xml.Serialization;
using System.Runtime.InteropServices;
using System.Security.Principal;

using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// Summary description for P2ZoneInterrelationMatrix.
	/// </summary>
	[Serializable]
	[ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P2ZoneInterrelationMatrix : P0BaseClass , ISerializable,ICloneable   
	{
		#region Cloning

		// Our function that returns 
		// our derived instance
		public override P0BaseClass CloneLeaf()
		{
			// Returns a new matrix built by the copy constructor, so cloning through the base type
			// still gives a P2ZoneInterrelationMatrix.
			return new P2ZoneInterrelationMatrix(this);
		}

		// Our interface only implements this function
		public object Clone()
		{
			// Delegates to the typed CloneThis, so both clone paths share the copy constructor.
			return CloneThis();
		}

		// Our typesafe version of Clone()
		public P2ZoneInterrelationMatrix CloneThis()
		{
			return new P2ZoneInterrelationMatrix(this);
		}
		#endregion
		#region declarations

		/// <summary>
		/// Written into the stream by GetObjectData. The deserialization constructor does not read
		/// it back but sets the same constant again.
		/// </summary>
		private int m_iSerVersionP2ZoneInterrelationMatrix = 10702;	
		
        /// <summary>
        /// Maps "id1;id2" strings to P2ZoneInterrelationElement objects. Every lookup tries both
        /// orders before adding, so a pair is stored once, under the order of the call that created
        /// it. Each key equals the element's strObjectID, which is what Remove relies on.
        /// </summary>
        private SOLRETECHashtable m_ZoneInterrelations = new SOLRETECHashtable();
		#endregion
		#region constructors

		/// <summary>
		/// Copy constructor. A null source leaves only what the base constructor set. Otherwise the
		/// copy gets a new hashtable built from the source's table rather than sharing the same
		/// table instance.
		/// </summary>
		public P2ZoneInterrelationMatrix(P2ZoneInterrelationMatrix pExistingObject) : base(pExistingObject)
		{
			if(pExistingObject==null) return;

			if(pExistingObject.m_ZoneInterrelations !=null)
				this.m_ZoneInterrelations = new SOLRETECHashtable(pExistingObject.m_ZoneInterrelations);
		}
		
		
		/// <summary>
		/// Leaves m_ZoneInterrelations as the empty table from its field initializer.
		/// </summary>
		public P2ZoneInterrelationMatrix()
			: base()
		{			
		}
	
		/// <summary>
		/// Stores the building whose Zones and GetZone are used to validate and resolve zone IDs.
		/// Methods that reach m_Building need it set before they run.
		/// </summary>
		public P2ZoneInterrelationMatrix(DIN18599Building pBuilding) 
		{
			this.m_Building = pBuilding ; 				
		}		
		#endregion
		#region properties
		/// <summary>
		/// Hands out the live table, so changes made through it affect this matrix. The setter
		/// ignores the assigned value.
		/// </summary>
		public SOLRETECHashtable ZoneInterrelations { get { return this.m_ZoneInterrelations; } set {;} }
		#endregion

		#region methods

		/// <summary>
		/// This function adds a new relation between two zones. 
		/// If it exists yet then the same zone relation will be returned.
		/// </summary>
		internal P2ZoneInterrelationElement GetSetZoneRelation(string pZoneID1, string pZoneID2) 
		{
			// check whether the zone exists in the data base
			if(pZoneID1 == "")
				return null;

			// Only this method checks that both zones exist in the building. The counter and
			// ventilation methods accept any non-empty IDs.
			if(this.m_Building.Zones.ContainsKey(pZoneID1)==false)
				return null;

			if(pZoneID2=="")
				return null;

			if(this.m_Building.Zones.ContainsKey(pZoneID2)==false)
				return null;

			// For zones "A" and "B" the key "A;B" is tried first and then "B;A", so
			// GetSetZoneRelation("B","A") returns the element created earlier as "A;B".
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID]; 
				// Returns the existing element unchanged. No counter is touched here, unlike the
				// GetSetAndIncrease methods.
				return element;
			}

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];  
				return element;
			}

			// create a new one
			P2ZoneInterrelationElement newElement = new P2ZoneInterrelationElement(this.m_Building, pZoneID1+";"+pZoneID2, pZoneID1, pZoneID2);
			// The element's strObjectID was built as "id1;id2", so the key and the ID match for
			// later Remove calls.
			this.m_ZoneInterrelations.Add(newElement.strObjectID,newElement);
			
			return newElement;
		}

		/// <summary>
		/// This function adds a new relation between two zones. 
		/// If it exists yet then the number of common constructions will be increased by 1.
		/// </summary>
		internal P2ZoneInterrelationElement GetSetAndIncreaseSharedConstructionElement(string pZoneID1, string pZoneID2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return null;

			if(pZoneID2=="")
				return null;

			// Adds a reference count. Called twice for "A"/"B" and once for "B"/"A", it leaves one
			// element "A;B" with iNumOfCommonConstructionElements 3.
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID]; 
				// Each call counts one more shared construction element on the pair, whichever
				// order the IDs come in.
				element.iNumOfCommonConstructionElements++;
				return element;
			}

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];  
				element.iNumOfCommonConstructionElements++;
				return element;
			}

			// create a new one
			P2ZoneInterrelationElement newElement = new P2ZoneInterrelationElement(this.m_Building, pZoneID1+";"+pZoneID2, pZoneID1, pZoneID2);
			this.m_ZoneInterrelations.Add(newElement.strObjectID,newElement);
			// The count is set after Add, so a new relation starts at 1, not at the element's
			// default.
			newElement.iNumOfCommonConstructionElements = 1;
			return newElement;
		}

		/// <summary>
		/// This function decreases the number of common constructions of a relation between two zones by 1. 
		/// If the relation is no longer needed then it will be removed.
		/// </summary>
		internal bool DecreaseSharedConstructionElementIfNeeded(string pZoneID1, string pZoneID2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return false;

			if(pZoneID2=="")
				return false;

			// Stays null if neither key order is found, which makes the method return false
			// without changes.
			P2ZoneInterrelationElement element = null;
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];

			// The reversed key is checked even when the first lookup hit, and a hit here replaces
			// the first result.
			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];

			if(element == null)
				return false;

			// The decrement comes before the removal check, so CouldBeRemoved sees the updated
			// state. The relation stays in the table while the element reports it is still in use.
			element.iNumOfCommonConstructionElements--;

			if(element.CouldBeRemoved())
			{
				// Removal uses strObjectID, which matches the key the element was added under.
				this.m_ZoneInterrelations.Remove(element.strObjectID);
			}
			// True means a relation was found and decremented, whether or not it was removed.
			return true;
		}



		/// <summary>
		/// This function adds a new relation between two zones. 
		/// If it exists yet then the number of linked DHW demands will be increased by 1.
		/// </summary>
		internal P2ZoneInterrelationElement GetSetAndIncreaseConnectedDHWDemand(string pZoneID1, string pZoneID2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return null;

			if(pZoneID2=="")
				return null;

			// Same pattern as the construction counter, but it counts linked DHW demands on the
			// shared relation element.
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID]; 
				element.iNumOfLinkedDHWDemands++;
				return element;
			}

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];  
				element.iNumOfLinkedDHWDemands++;
				return element;
			}

			// create a new one
			P2ZoneInterrelationElement newElement = new P2ZoneInterrelationElement(this.m_Building, pZoneID1+";"+pZoneID2, pZoneID1, pZoneID2);
			this.m_ZoneInterrelations.Add(newElement.strObjectID,newElement);
			// A new relation starts with one linked DHW demand. Its construction count is whatever
			// the element constructor leaves.
			newElement.iNumOfLinkedDHWDemands = 1;
			return newElement;
		}

		/// <summary>
		/// This function decreases the number of linked DHW demands of a relation between two zones by 1. 
		/// If the relation is no longer needed then it will be removed.
		/// </summary>
		internal bool DecreaseConnectedDHWDemandIfNeeded(string pZoneID1, string pZoneID2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return false;

			if(pZoneID2=="")
				return false;

			// Decreases the DHW count and lets the element decide whether the relation can now be
			// dropped.
			P2ZoneInterrelationElement element = null;
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];

			if(element == null)
				return false;

			// After this, CouldBeRemoved decides removal for the whole element, which may still
			// hold construction counts or air flows.
			element.iNumOfLinkedDHWDemands--;

			if(element.CouldBeRemoved())
			{
				this.m_ZoneInterrelations.Remove(element.strObjectID);
			}
			return true;
		}		

		/// <summary>
		/// This function adds a new relation between two zones. 
		/// If it exists yet then the air flow data will be overwritten.
		/// </summary>
		public P2ZoneInterrelationElement AddRelationForVentilation(string pZoneID1, string pZoneID2, float pSupplyAirVolumeFlowZ1FromZ2, float pExhaustAirVolumeFlowZ1toZ2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return null;

			if(pZoneID2=="")
				return null;

			// Overwrites both flows if the pair exists in either order. With "B","A" against a
			// stored "A;B", the values are assigned as passed, while the element's strID1 stays
			// "A".
			string strID = pZoneID1+";"+pZoneID2;

			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID]; 
				element.fSupplyAirVolumeFlowZ1FromZ2 = pSupplyAirVolumeFlowZ1FromZ2;
				element.fExhaustAirVolumeFlowZ1toZ2 = pExhaustAirVolumeFlowZ1toZ2;
				// No counters change. Ventilation data is kept beside the counters on the same
				// element.
				return element;
			}

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				// else old
				P2ZoneInterrelationElement element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];  
				element.fSupplyAirVolumeFlowZ1FromZ2 = pSupplyAirVolumeFlowZ1FromZ2;
				element.fExhaustAirVolumeFlowZ1toZ2 = pExhaustAirVolumeFlowZ1toZ2;
				return element;
			}

			// create a new one
			P2ZoneInterrelationElement newElement = new P2ZoneInterrelationElement(
				this.m_Building, 
				pZoneID1+";"+pZoneID2, 
				pZoneID1, 
				pZoneID2,
				pSupplyAirVolumeFlowZ1FromZ2,
				pExhaustAirVolumeFlowZ1toZ2);

			this.m_ZoneInterrelations.Add(newElement.strObjectID,newElement);
			
			return newElement;
		}

		/// <summary>
		/// This function removes a relation between two zones. 
		/// </summary>
		public bool RemoveRelationForVentilation(string pZoneID1, string pZoneID2) 
		{
			// check for valid input
			if(pZoneID1 == "")
				return false;

			if(pZoneID2=="")
				return false;

			// Stays null if the pair is absent in both orders, and the method then returns false.
			P2ZoneInterrelationElement element = null;

			string strID = pZoneID1+";"+pZoneID2;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];

			strID = pZoneID2+";"+pZoneID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
				element = (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID]; 

			if(element == null)
				return false;

			// remove data relevant for ventilation
			element.fSupplyAirVolumeFlowZ1FromZ2 = 0.0f;
			element.fExhaustAirVolumeFlowZ1toZ2 = 0.0f;

			if(element.CouldBeRemoved())
			{
				this.m_ZoneInterrelations.Remove(element.strObjectID);
			}
			// True whenever a relation was found, even if it stays in the table because of its
			// counters.
			return true;
		}

		/// <summary>
		/// Zeroes both flows on every relation that has the zone on either side. Elements stay in
		/// the table even if nothing else uses them now.
		/// </summary>
		public void RemoveAllVentilationInfoForAZone(string pIDZone)
		{
			foreach(P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
			{
				if(element.strID1.CompareTo(pIDZone)==0)
				{
					// remove data relevant for ventilation
					element.fExhaustAirVolumeFlowZ1toZ2 = 0.0f;
					element.fSupplyAirVolumeFlowZ1FromZ2 = 0.0f;
				}
				else if (element.strID2.CompareTo(pIDZone)==0)
				{
					// remove data relevant for ventilation
					element.fExhaustAirVolumeFlowZ1toZ2 = 0.0f;
					element.fSupplyAirVolumeFlowZ1FromZ2 = 0.0f;
				}
			}

		}


		/// <summary>
		/// Clears every flow but keeps all elements and counters.
		/// GetAllZoneInterrelationElementsForVentilation then returns null for every zone.
		/// </summary>
		public void RemoveAllVentilationInfoForAllZones()
		{
			foreach(P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
			{
				// remove data relevant for ventilation
				element.fExhaustAirVolumeFlowZ1toZ2 = 0.0f;
				element.fSupplyAirVolumeFlowZ1FromZ2 = 0.0f;
			}

		}

		/// <summary>
		/// Order-independent lookup with no empty-ID check. ("B","A") finds an element stored as
		/// "A;B". It returns null when neither key exists.
		/// </summary>
		public P2ZoneInterrelationElement GetZoneRelation(string pID1, string pID2)
		{
			string strID = pID1+";"+pID2;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				return (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];   
			}

			strID = pID2+";"+pID1;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				return (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];    
			}

			return null;
		}

		/// <summary>
		/// Matches only the given order. That lets a caller tell whether the pair is stored as
		/// given, which matters because the flow fields are tied to strID1 and strID2.
		/// </summary>
		public P2ZoneInterrelationElement GetExactZoneRelation(string pID1, string pID2)
		{
			string strID = pID1+";"+pID2;
			if(this.m_ZoneInterrelations.ContainsKey(strID))
			{
				return (P2ZoneInterrelationElement) this.m_ZoneInterrelations[strID];   
			}

			return null;
		}

		/// <summary>
		/// Collects, for each relation touching the zone, the zone on the other side, resolved
		/// through the building. The order follows the table's enumeration.
		/// </summary>
		public P0Zone[] GetAllRelatedZones(string pIDZone)
		{
			ArrayList tmpAll = new ArrayList();
			
			foreach(P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
			{
				if(element.strID1.CompareTo(pIDZone)==0)
				{
					tmpAll.Add(this.m_Building.GetZone(element.strID2));
				}
				else if (element.strID2.CompareTo(pIDZone)==0)
				{
					tmpAll.Add(this.m_Building.GetZone(element.strID1)); 
				}
			}
			
			// Returns null instead of an empty array when the zone has no relations, so callers
			// must test for null.
			if(tmpAll.Count == 0)
			{
				return null;
			}
			return (P0Zone[])tmpAll.ToArray(typeof(P0Zone)); 
		}

        /// <summary>
        /// Returns every relation that touches the zone, whatever it is used for, or null when
        /// there is none.
        /// </summary>
        public P2ZoneInterrelationElement[] GetAllZoneInterrelationElements(string pIDZone)
        {
            ArrayList tmpAll = new ArrayList();

            foreach (P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
            {
                if (element.strID1.CompareTo(pIDZone) == 0)
                {
                    tmpAll.Add(element);
                }
                else if (element.strID2.CompareTo(pIDZone) == 0)
                {
                    tmpAll.Add(element);
                }
            }

            if (tmpAll.Count == 0)
            {
                return null;
            }
            return (P2ZoneInterrelationElement[])tmpAll.ToArray(typeof(P2ZoneInterrelationElement));
        }


        /// <summary>
        /// Sets the heating and cooling setpoint differences on each relation whose two zones are
        /// both still in the building. Relations with a missing zone keep their earlier values.
        /// </summary>
        public void CalculateAllSetpointTemperatureDifferences()
        {
            foreach(P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
			{
                if (this.m_Building.Zones.ContainsKey(element.strID1) && this.m_Building.Zones.ContainsKey(element.strID2))
                {
                    P0Zone tmpZone1 = this.m_Building.GetZone(element.strID1);
                    P0Zone tmpZone2 = this.m_Building.GetZone(element.strID2);

                    // Both start at -1 for "not applicable", so a pair that is no longer heated or
                    // cooled on both sides does not keep an old difference.
                    element.fTemperatureDifference_SetPointTemperatures_Heating = -1.0f;
                    element.fTemperatureDifference_SetPointTemperatures_Cooling = -1.0f;

				    if(tmpZone1.ResultsParameterZone.IsHeated==true && tmpZone2.ResultsParameterZone.IsHeated==true)
				    {
                        // Absolute difference of the heating setpoints from each zone's
                        // ResultsParameterZone. Setpoints of 20 and 17 give 3, and so do 17 and
                        // 20.
                        element.fTemperatureDifference_SetPointTemperatures_Heating = Math.Abs(tmpZone1.ResultsParameterZone.ftheta_i_h_setpoint-tmpZone2.ResultsParameterZone.ftheta_i_h_setpoint);
				    }

				    if(tmpZone1.ResultsParameterZone.IsCooled==true && tmpZone2.ResultsParameterZone.IsCooled==true)
				    {
                        // If either zone has its summer heat protection flag set, the cooling
                        // difference stays -1.
                        if (tmpZone1.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled == true || tmpZone2.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled==true)
                        {
                            element.fTemperatureDifference_SetPointTemperatures_Cooling = -1.0f;
                        }
                        else
                        {
                            // Cooling uses the user profile setpoints from the boundary condition,
                            // not ResultsParameterZone. Setpoints of 26 and 24 give 2.
                            element.fTemperatureDifference_SetPointTemperatures_Cooling = Math.Abs(tmpZone1.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - tmpZone2.BoundaryCondition.UserProfile.ftheta_i_c_setpoint);
                        }
				    }
                }
			}   
        }



        /// <summary>
        /// Keeps only relations with at least one shared construction element, so pairs linked only
        /// by DHW demands or ventilation are left out. Returns null when none match.
        /// </summary>
        public P2ZoneInterrelationElement[] GetAllZoneInterrelationElementsForTransmission(string pIDZone)
        {
            ArrayList tmpAll = new ArrayList();

            foreach (P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
            {
                if (element.strID1.CompareTo(pIDZone) == 0 && element.iNumOfCommonConstructionElements > 0)
                {
                    tmpAll.Add(element);
                }
                else if (element.strID2.CompareTo(pIDZone) == 0 && element.iNumOfCommonConstructionElements > 0)
                {
                    tmpAll.Add(element);
                }
            }

            if (tmpAll.Count == 0)
            {
                return null;
            }
            return (P2ZoneInterrelationElement[])tmpAll.ToArray(typeof(P2ZoneInterrelationElement));
        }





        /// <summary>
        /// Keeps relations touching the zone that carry air flow. Exhaust must exceed 0.0001f,
        /// while any positive supply qualifies. Relations zeroed by the ventilation removal methods
        /// drop out even if they stay in the table.
        /// </summary>
        public P2ZoneInterrelationElement[] GetAllZoneInterrelationElementsForVentilation(string pIDZone)
        {
            ArrayList tmpAll = new ArrayList();

            foreach (P2ZoneInterrelationElement element in m_ZoneInterrelations.Values)
            {
                if (element.strID1.CompareTo(pIDZone) == 0)
                {
                    if (element.fExhaustAirVolumeFlowZ1toZ2 > 0.0001f ||
                        element.fSupplyAirVolumeFlowZ1FromZ2 > 0.0f)
                    {
                        tmpAll.Add(element);
                    }
                }
                else if (element.strID2.CompareTo(pIDZone) == 0)
                {
                    if (element.fExhaustAirVolumeFlowZ1toZ2 > 0.0001f ||
                        element.fSupplyAirVolumeFlowZ1FromZ2 > 0.0f)
                    {
                        tmpAll.Add(element);
                    }
                }
            }

            if (tmpAll.Count == 0)
            {
                return null;
            }
            return (P2ZoneInterrelationElement[])tmpAll.ToArray(typeof(P2ZoneInterrelationElement));
        }

        /// <summary>
        /// False when the pair has no relation in either order, otherwise the element's heating
        /// flag.
        /// </summary>
        public bool GetConsiderHeatTransferHeating(string pIDZone1, string pIDZone2)
        {
            P2ZoneInterrelationElement element = GetZoneRelation(pIDZone1, pIDZone2);

            if (element == null)
                return false;

            return element.bConsiderForHeating;
        }

        /// <summary>
        /// Same as the heating variant, but it reads the element's cooling flag.
        /// </summary>
        public bool GetConsiderHeatTransferCooling(string pIDZone1, string pIDZone2)
        {
            P2ZoneInterrelationElement element = GetZoneRelation(pIDZone1, pIDZone2);

            if (element == null)
                return false;

            return element.bConsiderForCooling;
        }

		#endregion
		#region Serialization
	
		/// <summary>
		/// Reads back only the relation table, under the key GetObjectData wrote. The stored
		/// version number is not read, and the field is set to its constant.
		/// </summary>
		protected P2ZoneInterrelationMatrix(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
		    this.m_ZoneInterrelations = (SOLRETECHashtable)info.GetValue("m_ZoneInterrelations", typeof(SOLRETECHashtable));
		    m_iSerVersionP2ZoneInterrelationMatrix = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// The keys written here must match the names the deserialization constructor reads.
			// The version is written before the base data.
			info.AddValue("m_SerVersionP2ZoneInterrelationMatrix", this.m_iSerVersionP2ZoneInterrelationMatrix);
			base.GetObjectData (info, context);
			info.AddValue("m_ZoneInterrelations", this.m_ZoneInterrelations);
		}
		
		#endregion
		
	}


    /// <summary>
    /// Summary description for P2ResultsConstructionElementCaseHeatingOrCooling.
    /// </summary>
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsConstructionElementCaseHeatingOrCooling : P2HeatTransferCoefficientTransmission
    {
        #region declarations
        /// <summary>
        /// Monthly results held beside the transmission coefficients of the base. Each starts as a
        /// new P0MonthlyValue.
        /// </summary>
        protected P0MonthlyValue m_Q_T = new P0MonthlyValue();
        protected P0MonthlyValue m_Q_T_op = new P0MonthlyValue();
        protected P0MonthlyValue m_Q_T_we = new P0MonthlyValue();
        #endregion

        #region constructors

        public P2ResultsConstructionElementCaseHeatingOrCooling()
        {

        }
        #endregion
        
        #region Functions


        /// <summary>
        /// Zeroes the scalar value and then runs the base reset. The three monthly values keep
        /// their current objects.
        /// </summary>
        public override void Reset()
        {
            m_fValue = 0.0f;

            // the transmission parts of the base (H_T_D, H_T_iu, H_T_iz, H_T_s, H_T_WB)
            base.Reset();
        }
        #endregion

        #region Properties
        /// <summary>
        /// The setters replace the reference, so the caller's P0MonthlyValue is held and not
        /// copied.
        /// </summary>
        public P0MonthlyValue Q_T { get { return this.m_Q_T; } set { this.m_Q_T = value; } }
        public P0MonthlyValue Q_T_op { get { return this.m_Q_T_op; } set { this.m_Q_T_op = value; } }
        public P0MonthlyValue Q_T_we { get { return this.m_Q_T_we; } set { this.m_Q_T_we = value; } }

        #endregion
    }

    /// <summary>
	/// Summary description for P2ResultsHeatFlowUnheatedZone.
	/// </summary>
	[Serializable]
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsHeatFlowUnheatedZone : P0ResultsBaseClass, ISerializable, ICloneable
	{
        #region Cloning

        /// <summary>
        /// Returns a copy made by the copy constructor through CloneThis.
        /// </summary>
        public Object Clone()
        {
            return CloneThis();
        }

        // Our typesafe version of Clone()
        public P2ResultsHeatFlowUnheatedZone CloneThis()
        {
            return new P2ResultsHeatFlowUnheatedZone(this);
        }
        #endregion
		#region declarations

		/// <summary>
		/// Written by GetObjectData. The deserialization constructor sets the constant again rather
		/// than reading it.
		/// </summary>
		private int m_iSerVersionP2HeatFlowUnheatedZone = 10702;	

        private float m_fSum_Phi_S_u = 0.0f;
        private float m_fSum_Q_s_tr_t = 0.0f;
        private float m_fPhi_m = 0.0f;
        /// <summary>
        /// Because the class implements ISerializable, the formatter calls GetObjectData, which
        /// writes this field explicitly, so the NonSerialized attribute does not keep it out of the
        /// stream.
        /// </summary>
        [NonSerialized]
        private P2ResultsInternalSources m_Phi_I_Source = new P2ResultsInternalSources(); // Internal sinks and sources i.e. persons, facilities etc. 
        [NonSerialized]
        private P2ResultsInternalSinks m_Phi_I_sink = new P2ResultsInternalSinks(); // Internal sinks and sources i.e. persons, facilities etc. 
        #endregion
		#region constructors


        /// <summary>
        /// Copies the three sums and builds new source and sink objects through their copy
        /// constructors, so later changes to one object's sub-results do not reach the other. A
        /// null source leaves only what the base constructor set.
        /// </summary>
        public P2ResultsHeatFlowUnheatedZone(P2ResultsHeatFlowUnheatedZone pExistingObject)
            : base(pExistingObject)
		{
			if(pExistingObject==null) return;

            m_fSum_Phi_S_u = pExistingObject.m_fSum_Phi_S_u ;
            m_fSum_Q_s_tr_t = pExistingObject.m_fSum_Q_s_tr_t;
            m_fPhi_m = pExistingObject.m_fPhi_m;
            
            this.m_Phi_I_Source = new P2ResultsInternalSources(pExistingObject.m_Phi_I_Source);
            this.m_Phi_I_sink = new P2ResultsInternalSinks(pExistingObject.m_Phi_I_sink);
		}


        /// <summary>
        /// Reset replaces the field-initialized source and sink objects with fresh ones and zeroes
        /// the sums.
        /// </summary>
        public P2ResultsHeatFlowUnheatedZone()
            : base()
		{
            Reset();
		}
		
		
		#endregion
		#region properties
        public float fSum_Phi_S_u { get { return m_fSum_Phi_S_u; } set { m_fSum_Phi_S_u = value; } }
        public float fSum_Q_s_tr_t { get { return m_fSum_Q_s_tr_t; } set { m_fSum_Q_s_tr_t = value; } }
        public float fPhi_m { get { return m_fPhi_m; } set { m_fPhi_m = value; } }

        public P2ResultsInternalSources Phi_I_Source { get { return this.m_Phi_I_Source; } set { this.m_Phi_I_Source = value; } }
        public P2ResultsInternalSinks Phi_I_sink { get { return this.m_Phi_I_sink; } set { this.m_Phi_I_sink = value; } }
        #endregion

		#region methods
        public override void Reset()
        {
            // Zeroes the base total along with the three sums below it.
            fValue = 0.0f;

            m_fSum_Phi_S_u = 0.0f;
            m_fSum_Q_s_tr_t = 0.0f;
            m_fPhi_m = 0.0f;
            // New objects replace the old ones, so references callers took earlier no longer
            // belong to this result.
            this.m_Phi_I_Source = new P2ResultsInternalSources();
            this.m_Phi_I_sink = new P2ResultsInternalSinks();
        }

		/// <summary>
		/// Leaves fValue as it is. The sums here are not folded into a total.
		/// </summary>
		public override void AddUp()
		{
		}

		#endregion
		#region Serialization
	
		/// <summary>
		/// Reads each value under the key GetObjectData writes. A missing key makes the
		/// SerializationInfo getters throw.
		/// </summary>
		protected P2ResultsHeatFlowUnheatedZone(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
			this.m_fSum_Phi_S_u = (float)info.GetSingle("m_fSum_Phi_S_u");
            this.m_fSum_Q_s_tr_t = (float)info.GetSingle("m_fSum_Q_s_tr_t");
            this.m_fPhi_m = (float)info.GetSingle("m_fPhi_m");
            this.m_Phi_I_Source = (P2ResultsInternalSources)info.GetValue("m_Phi_I_Source", typeof(P2ResultsInternalSources));
            this.m_Phi_I_sink = (P2ResultsInternalSinks)info.GetValue("m_Phi_I_sink", typeof(P2ResultsInternalSinks));


		    m_iSerVersionP2HeatFlowUnheatedZone = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2ResultsHeatFlowUnheatedZone", this.m_iSerVersionP2HeatFlowUnheatedZone);
			base.GetObjectData (info, context);

            // Each AddValue name must match the constructor's GetSingle or GetValue key for the
            // field to round-trip.
            info.AddValue("m_fSum_Phi_S_u", this.m_fSum_Phi_S_u);
            info.AddValue("m_fSum_Q_s_tr_t", this.m_fSum_Q_s_tr_t);
            info.AddValue("m_fPhi_m", this.m_fPhi_m);
            info.AddValue("m_Phi_I_Source", this.m_Phi_I_Source);
            info.AddValue("m_Phi_I_sink", this.m_Phi_I_sink);
        }
		
		#endregion
	}


	/// <summary>
	/// Summary description for P2ResultsInternalSinks.
	/// </summary>
	[Serializable]
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsInternalSinks : P0ResultsBaseClass, ISerializable, ICloneable 
	{
		#region declarations

        private int m_iSerVersionP2ResultsInternalSinks = 10702;
        /// <summary>
        /// Written explicitly in GetObjectData, so it is still stored despite the attribute. The
        /// constructors and Reset always give it an object, which AddUp relies on.
        /// </summary>
        [NonSerialized]
        private P2ResultsInternalSinksSubTotals m_Q_I_sink_c; 
        private float m_fQ_I_sink_fac = 0.0f; 
        private float m_fQ_I_sink_goods = 0.0f; 

        #endregion

        #region constructors
        public P2ResultsInternalSinks()
            : base()
		{
            m_Q_I_sink_c = new P2ResultsInternalSinksSubTotals();
		}

        #region Cloning

        public Object Clone()
        {
            return CloneThis();
        }

        // Our typesafe version of Clone()
        public P2ResultsInternalSinks CloneThis()
        {
            return new P2ResultsInternalSinks(this);
        }
        #endregion

        /// <summary>
        /// Copies the two floats and builds a new subtotal object, so the copy's subtotals are
        /// independent of the source's.
        /// </summary>
        public P2ResultsInternalSinks(P2ResultsInternalSinks pSource)
			: base(pSource)
		{
            this.m_fQ_I_sink_fac = pSource.m_fQ_I_sink_fac;
            this.m_fQ_I_sink_goods = pSource.m_fQ_I_sink_goods;
            this.m_Q_I_sink_c= new P2ResultsInternalSinksSubTotals(pSource.m_Q_I_sink_c);
		}
		#endregion
		#region properties
        public  P2ResultsInternalSinksSubTotals Q_I_sink_c { get { return this.m_Q_I_sink_c; } set { this.m_Q_I_sink_c = value; } }
        public  float fQ_I_sink_fac { get { return this.m_fQ_I_sink_fac; } set { this.m_fQ_I_sink_fac = value; } }
        public  float fQ_I_sink_goods { get { return this.m_fQ_I_sink_goods; } set { this.m_fQ_I_sink_goods = value; } }
		#endregion

		#region methods
        public override void Reset()
        {
            fValue = 0.0f;
            // A new subtotal object replaces the old one, which also zeroes its fields.
            this.m_Q_I_sink_c =new P2ResultsInternalSinksSubTotals();
            m_fQ_I_sink_fac = 0.0f;
            m_fQ_I_sink_goods = 0.0f;
        }


        public override void AddUp()
        {
            // Adds the cooling subtotal's fValue to the facility and goods sinks. The subtotal's
            // fValue is only current after its own AddUp, so call that first. With subtotal 2,
            // facilities 3 and goods 1, the total is 6.
            this.m_fValue = m_Q_I_sink_c.fValue + m_fQ_I_sink_fac + m_fQ_I_sink_goods;
        }
        #endregion
		#region Serialization
	
		/// <summary>
		/// Restores the subtotal object and both floats under the keys GetObjectData writes.
		/// </summary>
		protected P2ResultsInternalSinks(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
            this.m_Q_I_sink_c = (P2ResultsInternalSinksSubTotals)info.GetValue("m_Q_I_sink_c", typeof(P2ResultsInternalSinksSubTotals));
            this.m_fQ_I_sink_fac = info.GetSingle("m_fQ_I_sink_fac");
            this.m_fQ_I_sink_goods = info.GetSingle("m_fQ_I_sink_goods");

		    m_iSerVersionP2ResultsInternalSinks = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2ResultsInternalSinks", this.m_iSerVersionP2ResultsInternalSinks);
			base.GetObjectData (info, context);

            // The subtotal object goes in as one value and is serialized through its own
            // GetObjectData.
            info.AddValue("m_Q_I_sink_c", this.m_Q_I_sink_c);
            info.AddValue("m_fQ_I_sink_fac", this.m_fQ_I_sink_fac);
            info.AddValue("m_fQ_I_sink_goods", this.m_fQ_I_sink_goods);
        }
		
		#endregion
	}


	/// <summary>
	/// Summary description for P2ResultsInternalSinksSubTotals.
	/// </summary>
	[Serializable]
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsInternalSinksSubTotals : P0ResultsBaseClass, ISerializable, ICloneable 
	{
		#region declarations

		private int m_iSerVersionP2ResultsInternalSinksSubTotals = 10702;				
		private float m_fQ_I_vc = 0.0f;
		private float m_fQ_I_c = 0.0f;

		#endregion
		#region constructors
		public P2ResultsInternalSinksSubTotals() : base()
		{
		}

        #region Cloning

        public Object Clone()
        {
            return CloneThis();
        }

        // Our typesafe version of Clone()
        public P2ResultsInternalSinksSubTotals CloneThis()
        {
            return new P2ResultsInternalSinksSubTotals(this);
        }
        #endregion
        /// <summary>
        /// Copies both components. The total fValue is left to the base copy constructor.
        /// </summary>
        public P2ResultsInternalSinksSubTotals(P2ResultsInternalSinksSubTotals pSource)
			: base(pSource)
		{
			this.m_fQ_I_vc = pSource.m_fQ_I_vc;
			this.m_fQ_I_c = pSource.m_fQ_I_c;
		}
		#endregion
		#region methods
		
		public override void AddUp()
		{
		    // The total is the sum of the two components. Values of 1.5 and 0.5 give 2, which the
		    // parent sinks object then reads as its subtotal.
		    this.m_fValue = m_fQ_I_c + m_fQ_I_vc;
		}
        public override void Reset()
		{
			// Zeroes the total through the fValue property and then both components.
			fValue			= 0.0f; 
			m_fQ_I_c		= 0.0f;
			m_fQ_I_vc	= 0.0f;			
		}
		#endregion

		#region properties

		public  float fQ_I_vc{get{return this.m_fQ_I_vc;} set {this.m_fQ_I_vc = value;}}
		public  float fQ_I_c{get{return this.m_fQ_I_c;} set {this.m_fQ_I_c = value;}}

		#endregion

		#region Serialization
	
        protected P2ResultsInternalSinksSubTotals(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
			this.m_fQ_I_vc = (float)info.GetSingle("m_fQ_I_vc");
			this.m_fQ_I_c = (float)info.GetSingle("m_fQ_I_c");

		    m_iSerVersionP2ResultsInternalSinksSubTotals = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2ResultsInternalSinksSubTotals", this.m_iSerVersionP2ResultsInternalSinksSubTotals);
			base.GetObjectData (info, context);

			info.AddValue("m_fQ_I_vc", this.m_fQ_I_vc);
			info.AddValue("m_fQ_I_c", this.m_fQ_I_c);
		}
		
		#endregion
	}
	

	/// <summary>
	/// Summary description for P2ResultsInternalSources.
	/// </summary>
	[Serializable]
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsInternalSources : P0ResultsBaseClass, ISerializable, ICloneable 
	{
		#region declarations

		private int m_iSerVersionP2ResultsInternalSources = 10702;				
		private float m_fQ_I_source_p = 0.0f;
		private float m_fQ_I_source_L = 0.0f;
		private float m_fQ_I_source_fac = 0.0f;
        private float m_fQ_I_source_goods = 0.0f;
        /// <summary>
        /// Written explicitly by GetObjectData, so it is still serialized. Both constructors and
        /// Reset create it, so AddUp can read its fValue.
        /// </summary>
        [NonSerialized]
        private P2ResultsInternalSourcesSubTotals m_Q_I_source_h;

		#endregion
		#region constructors
		public P2ResultsInternalSources() : base()
		{
            // Creates the subtotal here, since the field has no initializer and AddUp reads it.
            m_Q_I_source_h = new P2ResultsInternalSourcesSubTotals(); 
		}

        #region Cloning

        public Object Clone()
        {
            return CloneThis();
        }

        // Our typesafe version of Clone()
        public P2ResultsInternalSources CloneThis()
        {
            return new P2ResultsInternalSources(this);
        }
        #endregion
        /// <summary>
        /// Copies the four floats and builds a new subtotal object, so the copy's subtotals are
        /// independent of the source's.
        /// </summary>
        public P2ResultsInternalSources(P2ResultsInternalSources pSource)
			: base(pSource)
		{
			this.m_fQ_I_source_p	= pSource.m_fQ_I_source_p;
			this.m_fQ_I_source_L	= pSource.m_fQ_I_source_L;
			this.m_fQ_I_source_fac	= pSource.m_fQ_I_source_fac;
            this.m_fQ_I_source_goods = pSource.m_fQ_I_source_goods;
            this.m_Q_I_source_h = new P2ResultsInternalSourcesSubTotals(pSource.m_Q_I_source_h);
		}
		#endregion
		#region properties

        public  P2ResultsInternalSourcesSubTotals Q_I_source_h{get{return this.m_Q_I_source_h;} set {this.m_Q_I_source_h = value;}}

		public  float fQ_I_source_goods{get{return this.m_fQ_I_source_goods;} set {this.m_fQ_I_source_goods = value;}}
		public  float fQ_I_source_fac{get{return this.m_fQ_I_source_fac;} set {this.m_fQ_I_source_fac = value;}}
		public  float fQ_I_source_L{get{return this.m_fQ_I_source_L;} set {this.m_fQ_I_source_L = value;}}
		public  float fQ_I_source_p{get{return this.m_fQ_I_source_p;} set {this.m_fQ_I_source_p = value;}}

		#endregion

		#region methods
        public override void Reset()
        {
            fValue = 0.0f;
            m_fQ_I_source_p = 0.0f;
            m_fQ_I_source_L = 0.0f;
            m_fQ_I_source_fac = 0.0f;
            m_fQ_I_source_goods = 0.0f;
            // Replaces the subtotal with a new, zeroed one rather than resetting the existing
            // object.
            m_Q_I_source_h = new P2ResultsInternalSourcesSubTotals();
        }

		public override void AddUp()
		{
			// Total of persons, lighting, facilities, goods and the heating subtotal's fValue.
			// Call the subtotal's AddUp first. For 1 + 2 + 0.5 + 0 + 1.5, fValue becomes 5.
			this.m_fValue = m_fQ_I_source_p + m_fQ_I_source_L + m_fQ_I_source_fac + m_fQ_I_source_goods + m_Q_I_source_h.fValue;
		}
		#endregion

		#region Serialization
	
		protected P2ResultsInternalSources(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
			this.m_fQ_I_source_p = (float)info.GetSingle("m_fQ_I_source_p");
			this.m_fQ_I_source_L = (float)info.GetSingle("m_fQ_I_source_L");
			this.m_fQ_I_source_fac = (float)info.GetSingle("m_fQ_I_source_fac");
            this.m_fQ_I_source_goods = (float)info.GetSingle("m_fQ_I_source_goods");
            // The subtotal comes back as an object under the same key GetObjectData writes.
            this.m_Q_I_source_h = (P2ResultsInternalSourcesSubTotals)info.GetValue("m_Q_I_source_h", typeof(P2ResultsInternalSourcesSubTotals));

		    m_iSerVersionP2ResultsInternalSources = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2ResultsInternalSources", this.m_iSerVersionP2ResultsInternalSources);
			base.GetObjectData (info, context);

			info.AddValue("m_fQ_I_source_p", this.m_fQ_I_source_p);
			info.AddValue("m_fQ_I_source_L", this.m_fQ_I_source_L);
			info.AddValue("m_fQ_I_source_fac", this.m_fQ_I_source_fac);
            info.AddValue("m_fQ_I_source_goods", this.m_fQ_I_source_goods);
            // Stored as one value, so the subtotal is written through its own GetObjectData.
            info.AddValue("m_Q_I_source_h", this.m_Q_I_source_h);
        }
		
		#endregion
	}

	
	/// <summary>
	/// Summary description for P2ResultsInternalSourcesSubTotals.
	/// </summary>
	[Serializable]
    [ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P2ResultsInternalSourcesSubTotals : P0ResultsBaseClass, ISerializable, ICloneable 
	{
		#region declarations

		private int m_iSerVersionP2ResultsInternalSourcesSubTotals = 10702;				
		private float m_fQ_I_w = 0.0f;
		private float m_fQ_I_h = 0.0f;
		private float m_fQ_I_vh = 0.0f;
		private float m_fQ_I_ch = 0.0f;

		#endregion
		#region constructors
		public P2ResultsInternalSourcesSubTotals() : base()
		{
		}

        #region Cloning

        public Object Clone()
        {
            return CloneThis();
        }

        // Our typesafe version of Clone()
        public P2ResultsInternalSourcesSubTotals CloneThis()
        {
            return new P2ResultsInternalSourcesSubTotals(this);
        }
        #endregion
        public P2ResultsInternalSourcesSubTotals(P2ResultsInternalSourcesSubTotals pSource)
			: base(pSource)
		{
			// Copies the four components. The total fValue is left to the base copy constructor.
			this.m_fQ_I_w = pSource.m_fQ_I_w;
			this.m_fQ_I_h = pSource.m_fQ_I_h;
			this.m_fQ_I_vh = pSource.m_fQ_I_vh;
			this.m_fQ_I_ch = pSource.m_fQ_I_ch;
		}
		#endregion

		#region methods

		public override void Reset()
		{
			fValue = 0.0f; 
			m_fQ_I_w	= 0.0f;
			m_fQ_I_h	= 0.0f;
			m_fQ_I_vh		= 0.0f;			
			m_fQ_I_ch		= 0.0f;			
		}
		public override void AddUp()
		{
			// The total is the sum of the four components. Values of 1, 0.5, 0 and 0.25 give 1.75,
			// which the parent sources object then adds in.
			this.m_fValue = m_fQ_I_w + m_fQ_I_h + m_fQ_I_vh + m_fQ_I_ch ;
		}

		#endregion
		#region properties
		public float fQ_I_w {get{return this.m_fQ_I_w;}set{this.m_fQ_I_w = value;}}
		public float fQ_I_h {get{return this.m_fQ_I_h;}set{this.m_fQ_I_h = value;}}
		public float fQ_I_vh {get{return this.m_fQ_I_vh;}set{this.m_fQ_I_vh = value;}}
		public float fQ_I_ch {get{return this.m_fQ_I_ch;}set{this.m_fQ_I_ch = value;}}

		#endregion

		#region Serialization
	
        protected P2ResultsInternalSourcesSubTotals(SerializationInfo info, StreamingContext context)
			: base(info,context)
		{
			// deserialize
			this.m_fQ_I_w = (float)info.GetSingle("m_fQ_I_w");
			this.m_fQ_I_h = (float)info.GetSingle("m_fQ_I_h");
			this.m_fQ_I_vh = (float)info.GetSingle("m_fQ_I_vh");
			this.m_fQ_I_ch = (float)info.GetSingle("m_fQ_I_ch");

		    m_iSerVersionP2ResultsInternalSourcesSubTotals = 10702;
		}

		// Serialization function.
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2ResultsInternalSourcesSubTotals", this.m_iSerVersionP2ResultsInternalSourcesSubTotals);
			base.GetObjectData (info, context);

			// The names written here must match the keys the deserialization constructor reads.
			info.AddValue("m_fQ_I_w", this.m_fQ_I_w);
			info.AddValue("m_fQ_I_h", this.m_fQ_I_h);
			info.AddValue("m_fQ_I_vh", this.m_fQ_I_vh);
			info.AddValue("m_fQ_I_ch", this.m_fQ_I_ch);
		}
		#endregion
	}

}
