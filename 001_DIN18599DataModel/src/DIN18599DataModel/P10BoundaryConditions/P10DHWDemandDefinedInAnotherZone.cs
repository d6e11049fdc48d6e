using System;
using System.Text;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;

// commands to serialise/deserialise the class P10DHWDemandDefinedInAnotherZone.
namespace DIN18599DataModel.P10BoundaryConditions
   {
   /// <summary>
   /// A plain record of a DHW demand defined in another zone: the zone and demand IDs and names. It
   /// has no base class and no link to the building.
   /// </summary>
   [ Serializable()]
   [ System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ System.Runtime.InteropServices.ComVisible(true)]
   public class P10DHWDemandDefinedInAnotherZone : ISerializable, ICloneable
      {
      public string strDHWDemandID_2025 { get => m_strDHWDemandID_2025; set => m_strDHWDemandID_2025 = value; }
      public string strDHWDemandName_2025 { get => m_strDHWDemandName_2025; set => m_strDHWDemandName_2025 = value; }
      

      /// <summary>
      /// Files from 10703 on carry the two 2025 fields; older files leave them null.
      /// </summary>
      private int m_SerVersionP10DHWDemandDefinedInAnotherZone = 10703;
      // property backing variables
      private string m_strZoneIDWhereDemandIsDefined;
      private string m_strZoneNameWhereDemandIsDefined;
      private string m_strDHWDemandID;
      private string m_strDHWDemandName;

      private string m_strDHWDemandID_2025;
      private string m_strDHWDemandName_2025;

      public object Clone() => this.CloneThis();

      public P10DHWDemandDefinedInAnotherZone CloneThis()
         {         
         P10DHWDemandDefinedInAnotherZone clonedObject = new P10DHWDemandDefinedInAnotherZone(this);
         return clonedObject;
         }

      /// <summary>Copy constructor</summary>
      /// <param name="pExistingObject">
      /// This is the existing object from which to create the new object.
      /// </param>
      public P10DHWDemandDefinedInAnotherZone(P10DHWDemandDefinedInAnotherZone pExistingObject)
         {
         if(pExistingObject == null)
            {
            return;
            }

         this.m_strZoneIDWhereDemandIsDefined = pExistingObject.m_strZoneIDWhereDemandIsDefined;
         this.m_strZoneNameWhereDemandIsDefined = pExistingObject.m_strZoneNameWhereDemandIsDefined;
         this.m_strDHWDemandID = pExistingObject.m_strDHWDemandID;
         this.m_strDHWDemandName = pExistingObject.m_strDHWDemandName;
         this.strDHWDemandID_2025 = pExistingObject.strDHWDemandID_2025;
         this.strDHWDemandName_2025 = pExistingObject.strDHWDemandName_2025;
         }

      /// <summary>Constructor</summary>
      public P10DHWDemandDefinedInAnotherZone()
         {
         }

      /// <summary>Constructor</summary>
      /// <param name="pZoneIDWhereDemandIsDefined">
      /// Constructor with specific values from the new user control
      /// </param>
      public P10DHWDemandDefinedInAnotherZone(
         string pZoneIDWhereDemandIsDefined
         , string pZoneNameWhereDemandIsDefined
         , string pDHWDemandID
         , string pDHWDemandName
         )
         {
         this.m_strZoneIDWhereDemandIsDefined = pZoneIDWhereDemandIsDefined;
         this.m_strZoneNameWhereDemandIsDefined = pZoneNameWhereDemandIsDefined;
         this.m_strDHWDemandID = pDHWDemandID;
         this.m_strDHWDemandName = pDHWDemandName;
         }


      /// <summary>
      /// This attribute contains the ID of the zone in which the DHW demand is defined.
      /// </summary>
      public string strZoneIDWhereDemandIsDefined
         {
         get
            {
            return m_strZoneIDWhereDemandIsDefined;
            }
         // The setter ignores the value, so the zone ID can only be set through the constructors
         // or deserialization. Serializers that write through properties cannot change it.
         set
            {
            // This propery must only be set internally.
            }
         }

      /// <summary>
      /// This attribute defines the name of the zone in which the DHW demand is defined.
      /// </summary>
      public string strZoneNameWhereDemandIsDefined
         {
         get
            {
            return m_strZoneNameWhereDemandIsDefined;
            }
         set
            {
            m_strZoneNameWhereDemandIsDefined = value;
            }
         }

      /// <summary>
      /// This attribute contains the ID of the DHW demand.
      /// </summary>
      public string strDHWDemandID
         {
         get
            {
            return m_strDHWDemandID;
            }
         set
            {
            m_strDHWDemandID = value;
            }
         }

      /// <summary>
      /// This attribute defines the name of the DHW demand.
      /// </summary>
      public string strDHWDemandName
         {
         get
            {
            return m_strDHWDemandName;
            }
         set
            {
            m_strDHWDemandName = value;
            }
         }

      /// <summary>Constructor used for deserilisation</summary>
      protected P10DHWDemandDefinedInAnotherZone(SerializationInfo info, StreamingContext context)
         {
         int iVersion = info.GetInt32("m_SerVersionP10DHWDemandDefinedInAnotherZone");
         this.m_strZoneIDWhereDemandIsDefined = info.GetString("m_strZoneIDWhereDemandIsDefined");
         this.m_strZoneNameWhereDemandIsDefined = info.GetString("m_strZoneNameWhereDemandIsDefined");
         this.m_strDHWDemandID = info.GetString("m_strDHWDemandID");
         this.m_strDHWDemandName = info.GetString("m_strDHWDemandName");
         // Guarded by version because files written before 10703 lack these entries and reading a
         // missing name throws SerializationException.
         if(iVersion >= 10703)
	         {
            m_strDHWDemandID_2025 = info.GetString("strDHWDemandID_2025");
            m_strDHWDemandName_2025 = info.GetString("strDHWDemandName_2025");
	         }
         }

      /// <summary>Serialisation function called by the framework to serialise an object </summary>
      public void GetObjectData(SerializationInfo info, StreamingContext context)
         {
         info.AddValue("m_SerVersionP10DHWDemandDefinedInAnotherZone", this.m_SerVersionP10DHWDemandDefinedInAnotherZone);
         // serialise here all attributes of this class.
         // you must not change the serialisation ID because the deserialisation depends on these names.
         info.AddValue("m_strZoneIDWhereDemandIsDefined", m_strZoneIDWhereDemandIsDefined);
         info.AddValue("m_strZoneNameWhereDemandIsDefined", m_strZoneNameWhereDemandIsDefined);
         info.AddValue("m_strDHWDemandID", m_strDHWDemandID);
         info.AddValue("m_strDHWDemandName", m_strDHWDemandName);
         info.AddValue("strDHWDemandID_2025", m_strDHWDemandID_2025);
         info.AddValue("strDHWDemandName_2025", m_strDHWDemandName_2025);
         }
      }
   }
