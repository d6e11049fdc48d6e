using System;
using System.Text;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

// commands to serialise/deserialise the class P10PartialUse.
namespace DIN18599DataModel.P10BoundaryConditions
	{
   /// <summary>
   /// One partial use of a zone: an area and the user profile that applies to it. The profile is
   /// held by ID and reference-counted in the building.
   /// </summary>
   [ Serializable()]
   [ System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[ System.Runtime.InteropServices.ComVisible(true)]
   public class P10PartialUse : P0BaseClass, ISerializable,ICloneable
		{
      #region constructors, destructor, cloning

      // This constructor is called in the case that this object is a leaf of a composite structure,
      // hence it is created in the method CloneLeaf and returned as a new Leaf of its compositum
      public override DIN18599DataModel.P0GeneralModel.P0BaseClass CloneLeaf()
         {
         return new P10PartialUse(this);
			}

      /// <summary>
      /// Clone function for the case that compositum object inherit the leaf supplied as argument
      /// </summary>
      public object Clone() => this.CloneThis();

      /// <summary>
      /// Clone function for the case that a leaf is supplied as argument, if neccessary
      /// </summary>
      public P10PartialUse CloneThis()
         {
         P10PartialUse clonedObject = new P10PartialUse(this);
         return clonedObject;
         }

      private int m_SerVersionP10PartialUse = 10702;

		// property backing variables
      private float m_fArea;
      private string m_strUserProfileID;
      /// <summary>
      /// Files that predate this flag default to true; according to the property's remarks, only
      /// from 10501 on can a false value be ignored.
      /// </summary>
      private bool m_bAverageMinimalExternalAirExchange = true; // default is true with no effect for anything before version 10501

		/// <summary>CopyConstructor</summary>
		/// <param name="pExistingObject">
		/// This is the existing object from which to create the new object.
		/// </param>
		public P10PartialUse(P10PartialUse pExistingObject)
			:base(pExistingObject)
			{
			if(pExistingObject == null)
				{
				return;
				}

			this.m_fArea = pExistingObject.m_fArea;
			this.m_strUserProfileID = pExistingObject.m_strUserProfileID;
			this.m_bAverageMinimalExternalAirExchange = pExistingObject.m_bAverageMinimalExternalAirExchange;
			}

		/// <summary>Constructor</summary>
		public P10PartialUse()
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
		internal P10PartialUse(string pstrObjectID, string pstrObjectName,
										DIN18599Building pParentBuilding, float pfArea,
										string pstrUserProfileID
										)
			: base(pParentBuilding,
			pstrObjectID, pstrObjectName)
			{
         // The base constructor receives the building as well; it is assigned again here so that
         // the strUserProfileID setter below goes through the reference-counting path.
         this.m_Building = pParentBuilding;
			m_fArea = pfArea;
			// Goes through the property, so the profile is looked up in the building and its
			// reference count is raised.
			this.strUserProfileID = pstrUserProfileID;
			}

		/// <summary>Destructor</summary>
		~P10PartialUse()
			{
			}

      #endregion constructors, destructor, cloning

      /** \addtogroup Properties
       @{ */

      /// <summary>
      /// This property provides the calling function with the area to which this partial use applies.
      /// </summary>
      public float fArea
         {
         get
            {
            return m_fArea;
            }
         set
            {
            m_fArea = value;
            }
         }

      /// <summary>
      /// This property contains the user profile ID of this partial use
      /// </summary>
      public string strUserProfileID
         {
         get
            {
            return m_strUserProfileID;
            }
         set
            {
            if(m_Building == null)
               {
               // This is just a safeguard in case the call to this property is in error
               // before m_Building is initialised.
               m_strUserProfileID = value;
               return;
               }
            UserProfile = m_Building.GetUserProfile(value);
            }
         }

      /// <summary>
      /// This property  provides the user profile used for this partial use
      /// </summary>
      [ XmlIgnore()]
      public P10UserProfile UserProfile
         {
         get
            {
            // Throws if m_Building is null, unlike the setter, which allows for that case.
            return m_Building.GetUserProfile(m_strUserProfileID);
			}
			set
				{
            // Null is ignored, so a profile cannot be removed through this property.
            if(value == null)
               {
               return;
               }

            if(m_Building == null)
               {
               // This is just a safeguard in case the call to this property is in error
               // before m_Building is initialised.
               this.m_strUserProfileID = value.strObjectID;
               return;
               }

            if(this.m_strUserProfileID != null)
               {
               // Check if there was formerly a user profile assigned to this zone.
               // If yes, we need to decrement the reference counter.
               P10UserProfile pOldProfile = m_Building.GetUserProfile(this.m_strUserProfileID);
               if(pOldProfile != null)
                  {
                  pOldProfile.iReferenceCount--;
                  }
               }
            // The profile is added to the building if missing before it is counted, so the
            // building holds every profile whose count is above zero.
            if(m_Building.IsUserProfileAvailable(value) == false)
               {
               // add the new object to the building if it is not already there.
               m_Building.AddUserProfile(value);
               }
            this.m_strUserProfileID = value.strObjectID;
            // Incremented after the old profile's decrement, so assigning the same profile again
            // leaves its count unchanged.
            value.iReferenceCount++;
				}
			}

      /// <summary>
      /// This property provides the calling function with the info what shall be done with the external air exchange rate in DIN V 18599-2 Table 18, clause
      /// 'minimaler Außenluftaustausch im Nutzungszeitraum'.
      /// From version 10501 on, the code can ignore this data if it is 'false'. Repeated experience with this attribute indicates that it should better
      /// always be true (the default value)."
      /// </summary>
      public bool bAverageMinimalExternalAirExchange
         {
         get
            {
            return m_bAverageMinimalExternalAirExchange;
            }
         set
            {
            m_bAverageMinimalExternalAirExchange = value;
            }
         }

      /** @}*/ // end of group

      /// <summary>Constructor used for deserilisation</summary>
      protected P10PartialUse(SerializationInfo info, StreamingContext context)
			: base(info, context)
			{
			// The version entry is read so that fields added in later versions are only read from
			// files that contain them. Adding a field needs a version check like the one below.
			int iSerVersion = info.GetInt32("m_SerVersionP10PartialUse");
			m_fArea = info.GetSingle("m_fArea");
			this.m_strUserProfileID = info.GetString("m_strUserProfileID");
			if(iSerVersion >= 10501)
				{
				m_bAverageMinimalExternalAirExchange = info.GetBoolean("m_bAverageMinimalExternalAirExchange");
				}
         // Re-saving always writes the current version number, whatever version was read.
         m_SerVersionP10PartialUse = 10702;
			}

		/// <summary>Serialisation function called by the framework to serialise an object </summary>
		public void GetObjectData(SerializationInfo info, StreamingContext context)
			{
			info.AddValue("m_SerVersionP10PartialUse", this.m_SerVersionP10PartialUse);
			base.GetObjectData(info, context);
			info.AddValue("m_fArea", m_fArea);
			info.AddValue("m_strUserProfileID", m_strUserProfileID);
			info.AddValue("m_bAverageMinimalExternalAirExchange", m_bAverageMinimalExternalAirExchange);
			}
		}
	}
