/*
 * Describes the link between two zones, identified by their IDs, with ventilation flows kept from
 * zone 1's point of view, setpoint temperature differences for heating and cooling, and counts of
 * items that use the link. The flow getters and setters take a zone ID and translate it into the
 * right stored field. Supply for one zone is exhaust for the other, and an ID that matches neither
 * zone returns zero or changes nothing. CouldBeRemoved checks the counts and both flows before
 * saying the link may be deleted, and GetOtherZoneID maps one zone to its partner.
 */
using System;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.Runtime.Serialization;

using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;

namespace DIN18599DataModel.P2HeatingCooling
{
    /// <summary>
    /// 	 ZoneInterrelationElement, interrelations between two zones
    /// </summary>
    [Serializable()]
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2ZoneInterrelationElement : P0BaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
    {

        #region Serialization

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public override P0BaseClass CloneLeaf()
        {
            // Returns the same copy as CloneThis, typed as the base class for the base class's
            // cloning.
            return new P2ZoneInterrelationElement(this);
        }

        
        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            return (object)CloneThis();
        }


        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
        public P2ZoneInterrelationElement CloneThis()
        {
            return new P2ZoneInterrelationElement(this);
        }


            /// <summary>
            /// Serialization version
            /// </summary>
        private int m_SerVersionP2ZoneInterrelationElement = 20000;
        #endregion


		/// <summary>
		/// id first zone
		/// </summary>
		private string m_strID1;

		/// <summary>
		/// id second zone
		/// </summary>
		private string m_strID2;


		/// <summary>
		/// difference between the setpoint temperatures of the two zones, heating
		/// </summary>
		private float  m_fTemperatureDifference_SetPointTemperatures_Heating;

		/// <summary>
		/// 
		/// </summary>
		private bool m_bConsiderForHeating;


		/// <summary>
		/// difference between the setpoint temperatures of the two zones, cooling
		/// </summary>
		private float m_fTemperatureDifference_SetPointTemperatures_Cooling;

		/// <summary>
		/// 
		/// </summary>
		private bool m_bConsiderForCooling;


		/// <summary>
		/// supply air volume flow of zone 1 from zone 2
		/// </summary>
		private float m_fSupplyAirVolumeFlowZ1FromZ2;

		/// <summary>
		/// exhaust air volume flow of zone 1 to zone 2
		/// </summary>
		private float m_fExhaustAirVolumeFlowZ1toZ2;


		/// <summary>
		/// it is not allowed to remove this interrelationelement 
		/// </summary>
		private int m_iNumOfCommonConstructionElements;

		/// <summary>
		/// it is not allowed to remove this interrelationelement 
		/// </summary>
		private int m_iNumOfLinkedDHWDemands;

		#region CopyConstructor



		/// <summary>
		/// Copyconstructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P2ZoneInterrelationElement(P2ZoneInterrelationElement pExistingObject) : base(pExistingObject)
		{
			// The base copy runs before this check; with a null source the fields stay at null
			// IDs, zero values and false flags.
			if (pExistingObject == null)
			{
				return;
			}

			// Every field is copied; strings are immutable, so sharing the ID references is
			// enough.
			this.m_strID1					= pExistingObject.m_strID1;
			this.m_strID2					= pExistingObject.m_strID2;
			this.m_fTemperatureDifference_SetPointTemperatures_Heating	= pExistingObject.m_fTemperatureDifference_SetPointTemperatures_Heating;
			this.m_bConsiderForHeating		= pExistingObject.m_bConsiderForHeating;
			this.m_fTemperatureDifference_SetPointTemperatures_Cooling	= pExistingObject.m_fTemperatureDifference_SetPointTemperatures_Cooling;
			this.m_bConsiderForCooling		= pExistingObject.m_bConsiderForCooling;
			this.m_fSupplyAirVolumeFlowZ1FromZ2		= pExistingObject.m_fSupplyAirVolumeFlowZ1FromZ2;
			this.m_fExhaustAirVolumeFlowZ1toZ2		= pExistingObject.m_fExhaustAirVolumeFlowZ1toZ2;
			this.m_iNumOfCommonConstructionElements	= pExistingObject.m_iNumOfCommonConstructionElements;
			this.m_iNumOfLinkedDHWDemands			= pExistingObject.m_iNumOfLinkedDHWDemands;
		}

		#endregion

		#region Constructors



		/// <summary>
		/// Constructor
		/// </summary>
		public P2ZoneInterrelationElement ()
		{
		}


		#endregion

		/// <summary>
		/// constructor
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pObjectID"></param>
		/// <param name="pIDZone1"></param>
		/// <param name="pIDZone2"></param>
		public P2ZoneInterrelationElement (P0GeneralModel.DIN18599Building pBuilding, string pObjectID, string pIDZone1, string pIDZone2) 
		{
			// Sets the building and object ID kept by the base class, then the two zone IDs.
			this.m_Building = pBuilding;

			this.strObjectID = pObjectID;

			this.m_strID1 = pIDZone1;

			this.m_strID2 = pIDZone2;

			// A new link starts with no common elements, no linked demands and no air flow.
			this.m_iNumOfCommonConstructionElements = 0;
			this.m_iNumOfLinkedDHWDemands			= 0;


			this.m_fSupplyAirVolumeFlowZ1FromZ2		= 0;
			this.m_fExhaustAirVolumeFlowZ1toZ2		= 0;		

		}

		/// <summary>
		/// constructor
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pObjectID"></param>
		/// <param name="pIDZone1"></param>
		/// <param name="pIDZone2"></param>
		/// <param name="pSupplyAirVolumeFlowZ1FromZ2"></param>
		/// <param name="pExhaustAirVolumeFlowZ1toZ2"></param>
		public P2ZoneInterrelationElement (P0GeneralModel.DIN18599Building pBuilding, string pObjectID, string pIDZone1, string pIDZone2,float pSupplyAirVolumeFlowZ1FromZ2,float pExhaustAirVolumeFlowZ1toZ2) 
		{
			// Same as the constructor above, but takes the two flows, as seen from zone 1, from
			// the caller.
			this.m_Building = pBuilding;
			this.strObjectID	= pObjectID;
			this.m_strID1		= pIDZone1;
			this.m_strID2		= pIDZone2;

			this.m_iNumOfCommonConstructionElements = 0;
			this.m_iNumOfLinkedDHWDemands			= 0;

			this.m_fSupplyAirVolumeFlowZ1FromZ2		= pSupplyAirVolumeFlowZ1FromZ2;
			this.m_fExhaustAirVolumeFlowZ1toZ2		= pExhaustAirVolumeFlowZ1toZ2;

		}





		#region Properties

		/// <summary>
		/// 
		/// </summary>
		public string strID1
		{
			get
			{
				return this.m_strID1 ;
			}
			set
			{
				this.m_strID1= value;	
			}
		}

		/// <summary>
		/// ID of second zone
		/// </summary>
		public string strID2
		{
			get
			{
				return this.m_strID2 ;
			}
			set
			{
				this.m_strID2= value;	
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public float fExhaustAirVolumeFlowZ1toZ2
		{
			get
			{
				return this.m_fExhaustAirVolumeFlowZ1toZ2 ;
			}
			set
			{
				this.m_fExhaustAirVolumeFlowZ1toZ2 = value;	
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public float fSupplyAirVolumeFlowZ1FromZ2
		{
			get
			{
				return m_fSupplyAirVolumeFlowZ1FromZ2 ;
			}
			set
			{
				this.m_fSupplyAirVolumeFlowZ1FromZ2 = value;	
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public int iNumOfCommonConstructionElements
		{
			get
			{
				return this.m_iNumOfCommonConstructionElements ;
			}
			set
			{
				this.m_iNumOfCommonConstructionElements= value;	
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public int iNumOfLinkedDHWDemands
		{
			get
			{
				return this.m_iNumOfLinkedDHWDemands ;
			}
			set
			{
				this.m_iNumOfLinkedDHWDemands = value;	
			}
		}


		#endregion



		/// <summary>
		/// 
		/// </summary>
		/// <param name="pID"></param>
		/// <returns></returns>
		public float GetExhaustAirVolumeFlowForZone(string pID)
		{
			// For zone 1 the exhaust is the stored flow from zone 1 to zone 2. Example: with
			// supply Z1 from Z2 = 100 and exhaust Z1 to Z2 = 40, zone 1 gets 40.
			if(pID==this.m_strID1)
			{ 
				return this.m_fExhaustAirVolumeFlowZ1toZ2;
			}
			else if(pID==this.m_strID2)
			{
				// For zone 2 the exhaust is the air that zone 1 takes from it, so the earlier
				// example gives 100. If both IDs are equal, the zone 1 branch wins.
				return this.m_fSupplyAirVolumeFlowZ1FromZ2;
			}

			// An ID that matches neither zone gives zero.
			return 0f;
		}



		/// <summary>
		/// 
		/// </summary>
		/// <param name="pID"></param>
		/// <returns></returns>
		public float GetSupplyAirVolumeFlowForZone(string pID)
		{
			// This mirrors the exhaust getter: with the same example, zone 1 gets 100 and zone 2
			// gets 40, and an unknown ID gives 0.
			if(pID==this.m_strID1)
			{ 
				return this.m_fSupplyAirVolumeFlowZ1FromZ2;
			}
			else if(pID==this.m_strID2)
			{
				return this.m_fExhaustAirVolumeFlowZ1toZ2;
			}

			return 0f;
		}



		/// <summary>
		/// 
		/// </summary>
		/// <param name="pID"></param>
		/// <param name="pExhaustVolumeFlow"></param>
		public void SetExhaustAirVolumeFlowToZone(string pID,float pExhaustVolumeFlow)
		{
			// With the first zone ID, the value goes into the supply field. Example: after a call
			// with zone 1 and 50, GetSupplyAirVolumeFlowForZone(zone 1) and
			// GetExhaustAirVolumeFlowForZone(zone 2) both return 50.
			if(pID==this.m_strID1)
			{ 
				this.m_fSupplyAirVolumeFlowZ1FromZ2 = pExhaustVolumeFlow;
			}

			// A separate if, not else-if: when both IDs are equal, both fields get the value.
			if(pID==this.m_strID2)
			{
				this.m_fExhaustAirVolumeFlowZ1toZ2 = pExhaustVolumeFlow;				
			}

		}



		/// <summary>
		/// 
		/// </summary>
		/// <param name="pID"></param>
		/// <param name="pSupplyExchangeRate"></param>
		public void SetSupplyAirVolumeFlow(string pID,float pSupplyExchangeRate)
		{
			// With the first zone ID, the value goes into the exhaust field, so after a call with
			// zone 1 and 30, GetExhaustAirVolumeFlowForZone(zone 1) and
			// GetSupplyAirVolumeFlowForZone(zone 2) both return 30. With equal IDs both branches
			// run.
			if(pID==this.m_strID1)
			{ 
				this.m_fExhaustAirVolumeFlowZ1toZ2 = pSupplyExchangeRate;
			}

			if(pID==this.m_strID2)
			{
				this.m_fSupplyAirVolumeFlowZ1FromZ2 = pSupplyExchangeRate;				
			}

		}

		#region Properties

		/// <summary>
		/// 
		/// </summary>
		public float fTemperatureDifference_SetPointTemperatures_Heating
		{
			set
			{
				this.m_fTemperatureDifference_SetPointTemperatures_Heating = value;
			}
			get
			{
				return 	this.m_fTemperatureDifference_SetPointTemperatures_Heating;
			}
		}


		/// <summary>
		/// 
		/// </summary>
		public bool bConsiderForHeating
		{
			set
			{
				this.m_bConsiderForHeating = value;
			}
			get
			{
				return 	this.m_bConsiderForHeating ;
			}
		}
		

        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
		public bool GetConsiderForHeating()
		{
            // Method form of the bConsiderForHeating getter; it returns the same field.
            return this.m_bConsiderForHeating;
		}




		/// <summary>
		/// 
		/// </summary>
		public float fTemperatureDifference_SetPointTemperatures_Cooling
		{
			set
			{
                this.m_fTemperatureDifference_SetPointTemperatures_Cooling = value;
			}
			get
			{
                return this.m_fTemperatureDifference_SetPointTemperatures_Cooling;
			}
		}

		/// <summary>
		/// 
		/// </summary>
		public bool bConsiderForCooling
		{
			set
			{
                this.m_bConsiderForCooling = value;
			}
			get
			{
                return this.m_bConsiderForCooling;
			}
		}



        /// <summary>
        /// 
        /// </summary>
        /// <returns></returns>
		public bool GetConsiderForCooling()
		{
            return this.m_bConsiderForCooling;
		}

		#endregion

		/// <summary>
		/// 
		/// </summary>
		/// <returns></returns>
		public bool CouldBeRemoved()
		{
			// Any common construction element or linked DHW demand prevents removal.
			if(this.m_iNumOfCommonConstructionElements > 0)
			{
				return false;
			}

			if(this.m_iNumOfLinkedDHWDemands > 0)
			{
				return false;
			}

			// Each flow check returns false whenever Utilities.CompareFloats3 reports true for the
			// flow and zero. Removal is allowed only when both counts are zero and neither check
			// fires.
			if(DIN18599Utilities.Utilities.CompareFloats3(this.m_fSupplyAirVolumeFlowZ1FromZ2 , 0f))
			{
				return false;
			}

			if(DIN18599Utilities.Utilities.CompareFloats3( this.m_fExhaustAirVolumeFlowZ1toZ2 , 0f))
			{
				return false;
			}

			// All four checks passed.
			return true;
		}





        /// <summary>
        /// 
        /// </summary>
        /// <param name="pZoneID"></param>
        /// <returns></returns>
        public string GetOtherZoneID(string pZoneID)
        {
            // Returns the partner of whichever zone matches, checking zone 1 first.
            if (pZoneID == this.m_strID1)
            {
                return this.m_strID2;
            }
            else if (pZoneID == this.m_strID2)
            {
                return this.m_strID1;
            }

            // An ID that matches neither zone gives an empty string, not null.
            return "";
        }


        #region Serialisation


        /// <summary>
        /// 
        /// </summary>
        /// <param name="info"></param>
        /// <param name="context"></param>
        protected P2ZoneInterrelationElement(SerializationInfo info, StreamingContext context) : base(info, context)
		{
            // All eight keys are read unconditionally, so data missing one of them throws.
            this.m_strID1 = (string)info.GetString("m_strID1"); // 20000
            this.m_strID2 = (string)info.GetString("m_strID2"); // 20000
            this.m_fTemperatureDifference_SetPointTemperatures_Heating = (float)info.GetSingle("m_fTemperatureDifference_SetPointTemperatures_Heating"); // 20000
            this.m_fTemperatureDifference_SetPointTemperatures_Cooling = (float)info.GetSingle("m_fTemperatureDifference_SetPointTemperatures_Cooling"); // 20000
			this.m_fSupplyAirVolumeFlowZ1FromZ2 = (float)info.GetSingle("m_fSupplyAirVolumeFlowZ1FromZ2"); // 20000
            this.m_fExhaustAirVolumeFlowZ1toZ2 = (float)info.GetSingle("m_fExhaustAirVolumeFlowZ1toZ2"); // 20000
            this.m_iNumOfCommonConstructionElements = (int)info.GetInt32("m_iNumOfCommonConstructionElements"); // 20000
            this.m_iNumOfLinkedDHWDemands = (int)info.GetInt32("m_iNumOfLinkedDHWDemands"); // 20000

            // The version is set rather than read; a re-save writes 20000.
            this.m_SerVersionP2ZoneInterrelationElement = 20000;
		}


		/// <summary>
		/// 
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Written before the base entries; the reader looks each key up by name.
			info.AddValue("m_SerVersionP2ZoneInterrelationElement",this.m_SerVersionP2ZoneInterrelationElement); // 20000

			// This class lists ISerializable itself, so the formatter calls this hiding method,
			// which must forward to the base to keep the inherited entries.
			base.GetObjectData(info, context);
			info.AddValue("m_strID1",(string)(this.m_strID1)); // 20000
			info.AddValue("m_strID2",(string)(this.m_strID2)); // 20000
            info.AddValue("m_fTemperatureDifference_SetPointTemperatures_Heating",(float)(this.m_fTemperatureDifference_SetPointTemperatures_Heating)); // 20000
            info.AddValue("m_fTemperatureDifference_SetPointTemperatures_Cooling",(float)(this.m_fTemperatureDifference_SetPointTemperatures_Cooling)); // 20000
            info.AddValue("m_fSupplyAirVolumeFlowZ1FromZ2",(float)(this.m_fSupplyAirVolumeFlowZ1FromZ2)); // 20000
            info.AddValue("m_fExhaustAirVolumeFlowZ1toZ2",(float)(this.m_fExhaustAirVolumeFlowZ1toZ2)); // 20000
            info.AddValue("m_iNumOfCommonConstructionElements",(int)(this.m_iNumOfCommonConstructionElements)); // 20000
            info.AddValue("m_iNumOfLinkedDHWDemands",(int)(this.m_iNumOfLinkedDHWDemands)); // 20000
		}

        #endregion
    }
}
