using System;
using System.Text;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DHWDemandBasedOn = DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn;
using CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters = DIN18599DataModel.DIN18599Enumerations.P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

// commands to serialise/deserialise the class P10DHWDemand.
namespace DIN18599DataModel.P10BoundaryConditions
   {
   /// <summary>
   /// Holds one zone's hot-water demand: how it is derived, which approximate demand entry it
   /// refers to, and which zone covers it. Serialized by field name with a version number so older
   /// files still load.
   /// </summary>
   [ Serializable()]
   [ System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ System.Runtime.InteropServices.ComVisible(true)]
   public class P10DHWDemand : P0BaseClass, ISerializable,ICloneable
      {
      // This constructor is called in the case that this object is a leaf of a composite structure,
      // hence it is created in the method CloneLeaf and returned as a new Leaf of its compositum
      public override DIN18599DataModel.P0GeneralModel.P0BaseClass CloneLeaf()
         {
         return new P10DHWDemand(this);
         }

      /// <summary>
      /// Written first in GetObjectData and read back to decide which fields exist. Raise it when a
      /// field is added, and guard the new read with the same number.
      /// </summary>
      private int m_SerVersionP10DHWDemand = 40200;
      // property backing variables
		private DHWDemandBasedOn m_enBasedOn = DHWDemandBasedOn.Area;
		/// <summary>
		/// A value of -1 marks "not set", so callers must treat negative values as absent rather
		/// than as a real demand, multiplier or area.
		/// </summary>
		private float m_fExternalDHWDemand = -1.0f;
		private float m_fMultiplier = -1.0f;
		private float m_fReferenceArea = -1.0f;
		private String m_strZoneIDWhereDemandIsCovered = "";
		private string m_strApproxDHWDemandID;
		private P0Zone m_ParentZone;
		private CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters m_enCorrectionDHWDemand;

      /// <summary>
      /// Kept apart from m_strApproxDHWDemandID: it is only stored and copied, and no building
      /// lookup or reference counting applies to it.
      /// </summary>
      private string m_strApproxDHWDemandID_2025 = "";
      public string strApproxDHWDemandID_2025 { get => m_strApproxDHWDemandID_2025; set => m_strApproxDHWDemandID_2025 = value; }

      public object Clone() => this.CloneThis();

      public P10DHWDemand CloneThis()
         {
         P10DHWDemand clonedObject = new P10DHWDemand(this);
         return clonedObject;
         }

      /// <summary>Copy constructor</summary>
      /// <param name="pExistingObject">
      /// This is the existing object from which to create the new object.
      /// </param>

      public P10DHWDemand(P10DHWDemand pExistingObject) :base(pExistingObject)
         {
         // A null source leaves the defaults of the base copy and the field initializers in place
         // instead of throwing.
         if(pExistingObject == null)
            {
            return;
            }

			m_fExternalDHWDemand = pExistingObject.m_fExternalDHWDemand;
			m_fMultiplier = pExistingObject.m_fMultiplier;
			m_fReferenceArea = pExistingObject.m_fReferenceArea;
			m_strZoneIDWhereDemandIsCovered = pExistingObject.m_strZoneIDWhereDemandIsCovered;
			m_strApproxDHWDemandID = pExistingObject.m_strApproxDHWDemandID;
			m_ParentZone = pExistingObject.m_ParentZone;
			m_enBasedOn = pExistingObject.m_enBasedOn;
			m_enCorrectionDHWDemand = pExistingObject.m_enCorrectionDHWDemand;
         // The copy takes over the demand ID without touching reference counts, so the copy and
         // the original both point at the same building entry, counted once.
         strApproxDHWDemandID_2025 = pExistingObject.strApproxDHWDemandID_2025;
         }

      /// <summary>Constructor</summary>
      public P10DHWDemand()
         {
         }

      /// <summary>Constructor</summary>
      /// <param name="pstrObjectID">
      /// This object should be identical with the key under which this instance is stored
      /// in the dictionary within the building class.
      /// This version is used when an existing file is read from hard disk.
      /// </param>
      /// <param name="pstrObjectName">
      /// General object name define by the human user. It may the empty string ""
      /// </param>
      /// <param name="pParentBuilding">
      /// The object of class DIN18599Building
      /// </param>
      /// <param name="pParentZone">
      /// The object of class P0Zone into which this object will be embedded.
      /// </param>
      internal P10DHWDemand(string pstrObjectID, string pstrObjectName,
                                        DIN18599Building pParentBuilding, P0Zone pParentZone
                                        )
         : base(pParentBuilding,
         pstrObjectID, pstrObjectName)
         {
         m_ParentZone = pParentZone;
         }

      /// <summary>
      /// Set this property in order to select how the DHW demand will be calculated.
      /// </summary>
      public DHWDemandBasedOn enBasedOn
         {
         get
            {
            return m_enBasedOn;
            }
         set
            {
            m_enBasedOn = value;
            }
         }

      /// <summary>
      /// This property is necessary in order to provide the serialiser script with a value type (short)
      /// </summary>
      public short enumBasedOn
         {
         get
            {
            return (short)m_enBasedOn;
            }
         set
            {
            m_enBasedOn = (DHWDemandBasedOn)value;
            }
         }


      /// <summary>
      /// This property contains the external DHW demand value, when it is declared externally.
      /// </summary>
      public float fExternalDHWDemand
         {
         get
            {
            return m_fExternalDHWDemand;
            }
         set
            {
            m_fExternalDHWDemand = value;
            }
         }

      /// <summary>
      /// When the enBasedOn attribute is such that the demand shall be multiplied with a specified multiplier, db this property
      /// contains this multiplier, e.g., Demand per person multiplied with the number of persons.
      /// </summary>
      public float fMultiplier
         {
         get
            {
            return m_fMultiplier;
            }
         set
            {
            m_fMultiplier = value;
            }
         }

      /// <summary>
      /// The m_enBasedOn property may require that the a certain reference area for which this DHW demand is applied.
      /// This property contains this area. Typically it is the area of the zone in which it is used.
      /// </summary>
      public float fReferenceArea
         {
         get
            {
            return m_fReferenceArea;
            }
         set
            {
            m_fReferenceArea = value;
            }
         }

      /// <summary>
      /// This is the frIDWhereDemandIsCovered property supplying the ID of the DHW demand which is actually to be applied.
      /// When user selects DHW Demand for a zone, the popup directly assigns the right ID.
      /// In earlier versions it was possible to select a generic DHW demand such as 'Office', while the true demand value is taken from the building parameter sets.
      /// Thus we must determine the ID of the entry in the building parameters list, in which the 'Office' value is stored.
      /// strApproxDHWDemandIDWhereDemandIsCovered for example may then contain 'LightAndMedium'.
      /// Checking if 'Office' has a specific DHW demand, its part of the parameter set, while 'LightAndMedium' is the ID of the corresponding set of parameters.
      /// </summary>
      public string strApproxDHWDemandID
         {
         get
            {
            return m_strApproxDHWDemandID;
            }
         set
            {
            // Without a building the ID is stored as given, with no check that the entry exists
            // and no change to any reference count.
            if(m_Building == null)
               {
               // This is just a safeguard in case the call to this property is in error
               // before m_Building is initialised.
               m_strApproxDHWDemandID = value;
               return;
               }
            // With a building, the assignment goes through ApproxDHWDemand so reference counts
            // stay right. If no entry exists for the ID, GetDHWDemand's result is passed on, and a
            // null result leaves the old ID in place.
            ApproxDHWDemand = m_Building.GetDHWDemand(value);
            }
         }

      /// <summary>The approximate DHW demand used when the m_strApproxDHWDemandIDWhereDemandIsCovered
      /// points to a value</summary>
      public P10ApproximateDHWDemandParameter ApproxDHWDemand
         {
         get
            {
            // A null or empty ID both mean no demand is assigned.
            if(this.m_strApproxDHWDemandID == null)
               return null;
            if(m_strApproxDHWDemandID == "")
               return null;
            if(m_Building == null)
               // This is just a safeguard in case the call to this property is in error
               // before m_Building is initialised.
               return null;

            return m_Building.GetDHWDemand(m_strApproxDHWDemandID);
            }
         // Keeps each demand entry's iReferenceCount equal to the number of holders: the old entry
         // loses one, the new one gains one, and the new one is added to the building if it is
         // missing. Assigning the same entry again gives a net change of zero.
         set
            {
            // Null is ignored, so an assignment cannot clear the demand; the previous ID stays.
            if(value == null)
               return;

            if(m_Building == null)
               {
               // This is just a safeguard in case the call to this property is in error
               // before m_Building is initialised.
               this.m_strApproxDHWDemandID = value.strObjectID;
               return;
               }

            if(this.m_strApproxDHWDemandID != null)
               {
               // Check if there was formerly a user profile assigned to this zone.
               // If yes, we need to decrement the reference counter.
               P10ApproximateDHWDemandParameter pOldProfile = m_Building.GetDHWDemand(this.m_strApproxDHWDemandID);
               if(pOldProfile != null)
                  {
                  pOldProfile.iReferenceCount--;
                  }
               }
            if(m_Building.IsDHWDemandAvailable(value.strObjectID) == false)
               {
               // add the new object to the building if it is not already there.
               m_Building.AddDHWDemand(value);
               }
            m_strApproxDHWDemandID = value.strObjectID;
            // The increment comes after the decrement of the old entry, so reassigning the same
            // entry leaves its count unchanged.
            value.iReferenceCount++;
            }
         }

      /// <summary>The approximate DHW demand used when the m_strApproxDHWDemandIDWhereDemandIsCovered
      /// points to a value</summary>
      private P10ApproximateDHWDemandParameter m_ApproximateDHWDemandParameter_2025 = null;
      public P10ApproximateDHWDemandParameter ApproxDHWDemand_2025
         {
         get => this.m_ApproximateDHWDemandParameter_2025; set => this.m_ApproximateDHWDemandParameter_2025 = value;
         }


      /// <summary>
      /// Please supply the zone ID where this demand is actually considered and supplied, either with or without heating.
      /// Please regard the remark to this function: SetDHWDemandIsCoveredInThisZone. It is not so clear when this will be really set.
      /// </summary>
      public string strZoneIDWhereDemandIsCovered
         {
         get
            {
            return m_strZoneIDWhereDemandIsCovered;
            }
         // Any earlier delegation is cancelled first, so the covering zone never keeps a stale
         // entry pointing back to this zone.
         set
            {
            // Each zone has a zone boundary condition which includes a list of zone IDs
            // for which a DHW demand is to be combined with this zone.
            // we need to remove the entries in this zone boundary condition
            SetDHWDemandIsCoveredInThisZone();

            // Next we must check if the user wants to cancel the whole combination,
            // i.e. the value supplied by the user is the value of m_ParentZone.strObjectID
            if(value == m_ParentZone.strObjectID)
               {
               return;
               }

            // The ID into m_strZoneIDWhereDemandIsCovered where this DHW demand is actually considered.
            m_strZoneIDWhereDemandIsCovered = value;

            // Access the object referenced between p10 demand and its actual handling zone.
            if(m_Building.Zones.ContainsKey(strZoneIDWhereDemandIsCovered))
               {
               P0Zone pZone = (P0Zone)m_Building.Zones[strZoneIDWhereDemandIsCovered];
               // Registers this demand on the covering zone's boundary condition, which
               // SetDHWDemandIsCoveredInThisZone later removes using the same parent zone ID and
               // this object's ID.
               pZone.BoundaryCondition.AddIDOfZoneToWhichHeatingDemandIsDelegated(m_ParentZone.strObjectID, m_ParentZone.strName, strObjectID, strName);
               }
            }
         }

      /// <summary>
      /// The ID to be assigned to the ID where this DHW demand is actually considered and supplied, either with or without heating.,
      /// when the combination of delegated handling of this DHW demand is to be cancelled.
      /// </summary>
      public void SetDHWDemandIsCoveredInThisZone()
         {
         if(m_strZoneIDWhereDemandIsCovered == null || m_strZoneIDWhereDemandIsCovered.Equals(""))
            {
            return;
            }

         // When there is a zone ID where heating is combined with this stuff to be delegated, we must remove the entry listed
         // in this zone because this combination is now being cancelled.
         if(m_Building.Zones.ContainsKey(strZoneIDWhereDemandIsCovered))
            {
            P0Zone pZone = (P0Zone)m_Building.Zones[strZoneIDWhereDemandIsCovered];
            pZone.BoundaryCondition.RemoveIDOfZoneToWhichHeatingDemandIsDelegated(m_ParentZone.strObjectID, strObjectID);
            }

         this.m_strZoneIDWhereDemandIsCovered = "";
         }

      /// <summary>
      /// Sometimes automatic regulation of tapping temperature or hydraulically controlled water heaters requires
      /// the assessment of a DHW demand different from the actual DHW demand, e.g. the actual DHW demand plus the
      /// heat loss of the DHW circulation system.
      /// </summary>
      public CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters enCorrectionDHWDemand
         {
         get
            {
            return m_enCorrectionDHWDemand;
            }
         set
            {
            m_enCorrectionDHWDemand = value;
            }
         }

      /// <summary>Constructor used for deserilisation</summary>
      protected P10DHWDemand(SerializationInfo info, StreamingContext context)
         : base(info, context)
         {
         // Versions: below 40099 the enum was stored as a short under "m_enumBasedOn"; from 40199
         // the correction enum exists; from 40200 the 2025 ID exists. Older files keep the
         // defaults for fields they lack.
         int iVersion = info.GetInt32("m_SerVersionP10DHWDemand");
         m_fExternalDHWDemand = info.GetSingle("m_fExternalDHWDemand");
         m_fMultiplier = info.GetSingle("m_fMultiplier");
         m_fReferenceArea = info.GetSingle("m_fReferenceArea");
         m_strZoneIDWhereDemandIsCovered = info.GetString("m_strZoneIDWhereDemandIsCovered");
         m_strApproxDHWDemandID = info.GetString("m_strApproxDHWDemandID");
         m_ParentZone = (P0Zone)info.GetValue("m_ParentZone", typeof(P0Zone));
         if(iVersion >= 40099)
            {
            this.m_enBasedOn = (DHWDemandBasedOn)info.GetValue("m_enBasedOn", typeof(DHWDemandBasedOn));
            }
         else
            {
            this.m_enBasedOn = (DHWDemandBasedOn)info.GetInt16("m_enumBasedOn");
            }
         if(iVersion >= 40199)
            this.m_enCorrectionDHWDemand = (CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters)info.GetValue(
               "m_enCorrectionDHWDemand", typeof(CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters));
         if(iVersion >= 40200)
            {
            strApproxDHWDemandID_2025 = info.GetString("strApproxDHWDemandID_2025");
            }
         }

      /// <summary>Serialisation function called by the framework to serialise an object </summary>
      public void GetObjectData(SerializationInfo info, StreamingContext context)
         {
         info.AddValue("m_SerVersionP10DHWDemand", this.m_SerVersionP10DHWDemand);
         base.GetObjectData(info, context);
         // serialise here all attributes of this class in addition to P0BaseClass.
         // you must not change the serialisation ID because the deserialisation depends on these names.
         info.AddValue("m_fExternalDHWDemand", m_fExternalDHWDemand);
         info.AddValue("m_fMultiplier", m_fMultiplier);
         info.AddValue("m_fReferenceArea", m_fReferenceArea);
         info.AddValue("m_strZoneIDWhereDemandIsCovered", m_strZoneIDWhereDemandIsCovered);
         info.AddValue("m_strApproxDHWDemandID", m_strApproxDHWDemandID);
         info.AddValue("m_ParentZone", m_ParentZone);
         // Always written as the enum under "m_enBasedOn", so a file saved once is read back
         // through the 40099 branch.
         info.AddValue("m_enBasedOn", m_enBasedOn);
         info.AddValue("m_enCorrectionDHWDemand", m_enCorrectionDHWDemand);
         info.AddValue("strApproxDHWDemandID_2025", this.strApproxDHWDemandID_2025);
         }
      }
   }
