/*
 * Holds the serializable data for assigning a simplified building geometry. One class keeps the
 * settings a single construction element contributes to a zone. A second holds a building-level
 * table of construction elements plus three shading parameter sets, one each for horizontal,
 * overhang and fin shading. The third is such a set, giving an IntensityOfShading per compass
 * orientation and for horizontal. Each class writes a version number with its data, and its
 * deserialization constructor reads newer fields only when the stored version is high enough.
 * Clone goes through CloneThis and then the copy constructor, so a new field has to be added to
 * the serializer, the deserializer and the copy constructor together.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using System.Runtime.InteropServices;                   
                                           

using DIN18599DataModel.DIN18599Enumerations;

using DIN18599DataModel.P0GeneralModel;

using IntensityOfShading = DIN18599DataModel.DIN18599Enumerations.P2Enums.IntensityOfShading;
using Orientations = DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations;




namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry 
{	
	/// <summary>
	/// Per-zone settings of one linked construction element: its ID and name, the area assigned to
	/// this zone, and for each shading type (horizontal, overhang, fins) a resolved value and an
	/// overriding value. The default of -1 for both values in a pair means that no value has been
	/// set.
	/// </summary>
	[ComVisible(true)]	
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[Serializable]    
	public class P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone : ISerializable, ICloneable 
	{
		#region ICloneable Members

		/// <summary>
		/// ICloneable entry point; it returns the typed copy from CloneThis as object.
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}

		public P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone CloneThis()
		{
            return new P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone(this);
		}


		#endregion ICloneable Members


		#region Serializable interface of class

		// ***** begin only used by serialization support **************************************************************************
		private int					m_SerVersionP0SimplifiedGeometryAssigningDetailledSettingPerCEInZone = 5;

		// name of the referenced construction element
		private string             m_strIDOfLinkedCE                                  = "";
		/// <summary>
		/// Each shading type keeps a resolved value and an overriding value; the public getters
		/// choose between them, so both defaults of -1 leave the resolved value in effect.
		/// </summary>
		private string             m_strNameOfLinkedCE                                = "";
		private float              m_fAssignedAreaOfConstructionElementForThisZone    = 0.0F;
		private float              m_fResSettingShadingHorizontal                     = -1.0F;
        private float              m_fOverwritingSettingShadingHorizontal = -1.0f;
		private float              m_fResSettingShadingOverhang                       = -1.0F;
        private float              m_fOverwritingSettingShadingOverhang = -1.0f;
		private float              m_fResSettingShadingFins                           = -1.0F;
        private float              m_fOverwritingSettingShadingFins = -1.0f;
		private string             m_strAdditionalInformation                         = "";

		// deserialization constructor
		protected P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone(SerializationInfo info,
		                                                                   StreamingContext context)
		{  
		    // The stored version is kept only in this local; the field keeps its initializer value
		    // of 5, so serializing a deserialized object again writes the newest layout with every
		    // field.
		    int SERIALIZATIONVERSION                              = info.GetInt32("m_SerVersionP0SimplifiedGeometryAssigningDetailledSettingPerCEInZone"); 
		    m_strIDOfLinkedCE                                     = info.GetString("m_strIDOfLinkedCE");
		    m_strNameOfLinkedCE                                   = info.GetString("m_strNameOfLinkedCE");
		    m_fAssignedAreaOfConstructionElementForThisZone       = info.GetSingle("m_fAssignedAreaOfConstructionElementForThisZone");
            // Streams of version 1 or 2 lack the horizontal and overhang pairs; those fields keep
            // their -1 initializers.
            if (SERIALIZATIONVERSION > 2)
            {            
		        m_fResSettingShadingHorizontal                    = info.GetSingle("m_fResSettingShadingHorizontal");
                m_fOverwritingSettingShadingHorizontal = info.GetSingle("m_fOverwritingSettingShadingHorizontal");
		        m_fResSettingShadingOverhang                      = info.GetSingle("m_fResSettingShadingOverhang");
                m_fOverwritingSettingShadingOverhang = info.GetSingle("m_fOverwritingSettingShadingOverhang");
            }
		    // Fin values exist only from version 4 on; for older streams they stay at -1.
		    if (SERIALIZATIONVERSION>3)
		    {
		        m_fResSettingShadingFins                          = info.GetSingle("m_fResSettingShadingFins");
                m_fOverwritingSettingShadingFins = info.GetSingle("m_fOverwritingSettingShadingFins");
            }
            // The key has no m_ prefix, matching the name GetObjectData writes; both sides must
            // change together.
            if (SERIALIZATIONVERSION > 4)
            {
                m_strAdditionalInformation = info.GetString("strAdditionalInformation");
            }
        }

		// Serialization function.
		public void GetObjectData(SerializationInfo info,
		                          StreamingContext context)
		{
		    // All fields are written unconditionally under the current version number, so the
		    // version checks in the deserialization constructor find every key they ask for.
		    info.AddValue("m_SerVersionP0SimplifiedGeometryAssigningDetailledSettingPerCEInZone", m_SerVersionP0SimplifiedGeometryAssigningDetailledSettingPerCEInZone);

		    info.AddValue("m_strIDOfLinkedCE", m_strIDOfLinkedCE);
		    info.AddValue("m_strNameOfLinkedCE", m_strNameOfLinkedCE);
		    info.AddValue("m_fAssignedAreaOfConstructionElementForThisZone", m_fAssignedAreaOfConstructionElementForThisZone);
		    info.AddValue("m_fResSettingShadingHorizontal", m_fResSettingShadingHorizontal);
            info.AddValue("m_fOverwritingSettingShadingHorizontal", m_fOverwritingSettingShadingHorizontal);
		    info.AddValue("m_fResSettingShadingOverhang", m_fResSettingShadingOverhang);
            info.AddValue("m_fOverwritingSettingShadingOverhang", m_fOverwritingSettingShadingOverhang);
		    info.AddValue("m_fResSettingShadingFins", m_fResSettingShadingFins);
            info.AddValue("m_fOverwritingSettingShadingFins", m_fOverwritingSettingShadingFins);
            info.AddValue("strAdditionalInformation", strAdditionalInformation);
		}
		// ***** end only used by serialization support **************************************************************************
		#endregion Serializable interface of class


		// copy constructor
		public P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone(
			P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone pExistingObject) 
		{
			// A null source leaves every field at its default: empty strings, an area of 0 and -1
			// for all shading values.
			if (pExistingObject == null)
			{
				return;
			}
			m_strIDOfLinkedCE = pExistingObject.m_strIDOfLinkedCE;
			m_strNameOfLinkedCE = pExistingObject.m_strNameOfLinkedCE;
			m_fAssignedAreaOfConstructionElementForThisZone = pExistingObject.m_fAssignedAreaOfConstructionElementForThisZone;
			// Raw fields are copied rather than read through the resolving getters, so the copy
			// keeps the resolved and overriding values separate.
			m_fResSettingShadingHorizontal = pExistingObject.m_fResSettingShadingHorizontal;
            m_fOverwritingSettingShadingHorizontal = pExistingObject.m_fOverwritingSettingShadingHorizontal;
            m_fResSettingShadingOverhang = pExistingObject.m_fResSettingShadingOverhang;
            m_fOverwritingSettingShadingOverhang = pExistingObject.m_fOverwritingSettingShadingOverhang;
            m_fResSettingShadingFins = pExistingObject.m_fResSettingShadingFins;
            m_fOverwritingSettingShadingFins = pExistingObject.m_fOverwritingSettingShadingFins;
			this.strAdditionalInformation = pExistingObject.strAdditionalInformation;
        }


		// standard constructor
		public P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone()
		{

		}


		public string strIDOfLinkedCE
		{
			set { m_strIDOfLinkedCE = value; }
			get { return m_strIDOfLinkedCE; }
		}

		public string strNameOfLinkedCE
		{
			set { m_strNameOfLinkedCE = value; }
			get { return m_strNameOfLinkedCE; }
		}
        public float fAssignedAreaOfConstructionElementForThisZone
        {
            set { m_fAssignedAreaOfConstructionElementForThisZone = value; }
            get { return m_fAssignedAreaOfConstructionElementForThisZone; }
        }
        /// <summary>
        /// Returns the override only when it is at least 0.01. With the override at its default of
        /// -1, the resolved value comes back; with an override of 0.5, the result is 0.5; with an
        /// override of 0.005, the resolved value is used again.
        /// </summary>
        public float fResSettingShadingHorizontal
        {
            // The setter writes only the resolved field, so while an override of 0.01 or more is
            // stored, reading the property does not return the value just set.
            set { m_fResSettingShadingHorizontal = value; }
            get
            {
                if (m_fOverwritingSettingShadingHorizontal < 0.01F)
                { return m_fResSettingShadingHorizontal;}
                return m_fOverwritingSettingShadingHorizontal;
            }
        }

        /// <summary>
        /// Raw access to the override. Assigning anything below 0.01, such as -1, lets the resolved
        /// value show through fHorizontal again.
        /// </summary>
        public float fOverwritingSettingShadingHorizontal
        {
            set { m_fOverwritingSettingShadingHorizontal = value; }
            get { return this.m_fOverwritingSettingShadingHorizontal; }
        }

        /// <summary>
        /// Same rule as for horizontal shading: an override below 0.01 falls back to the resolved
        /// overhang value.
        /// </summary>
        public float fResSettingShadingOverhang
        {
            set { m_fResSettingShadingOverhang = value; }
            get {
                if (m_fOverwritingSettingShadingOverhang < 0.01F)
                    return m_fResSettingShadingOverhang;
                return m_fOverwritingSettingShadingOverhang;
            }
        }

        public float fOverwritingSettingShadingOverhang
        {
            set { m_fOverwritingSettingShadingOverhang = value; }
            get { return this.m_fOverwritingSettingShadingOverhang; }
        }


        /// <summary>
        /// Same 0.01 threshold decides between the fin override and the resolved fin value.
        /// </summary>
        public float fResSettingShadingFins
        {
            set { m_fResSettingShadingFins = value; }
            get {
                if (m_fOverwritingSettingShadingFins < 0.01F)
                    return m_fResSettingShadingFins;
                return m_fOverwritingSettingShadingFins;
            }
        }

        public float fOverwritingSettingShadingFins
        {
            set { m_fOverwritingSettingShadingFins = value; }
            get { return this.m_fOverwritingSettingShadingFins; }
        }
        public string strAdditionalInformation
        {
            set { m_strAdditionalInformation = value; }
            get { return m_strAdditionalInformation; }
        }
    }
	









	/// <summary>
	/// Building-level container. It holds the parent building, a table of construction elements
	/// keyed by ID, an assignment result object and the shading parameter sets for horizontal,
	/// overhang and fin shading.
	/// </summary>
	[ComVisible(true)]	
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[Serializable]
	public class P0SimplifiedGeometryAssigningFromBuildingSettings: ISerializable, ICloneable
	{
		#region ICloneable Members

		/// <summary>
		/// ICloneable entry point; the copy is built by the copy constructor through CloneThis.
		/// </summary>
		public object Clone()
		{
            return this.CloneThis();		
		}

		public P0SimplifiedGeometryAssigningFromBuildingSettings CloneThis()
		{
            return new P0SimplifiedGeometryAssigningFromBuildingSettings(this);
		}

		#endregion ICloneable Members

		#region Serializable interface of class

		// ***** begin only used by serialization support **************************************************************************
		private int                         m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettings = 4;

		/// <summary>
		/// Passed on to every element created by AddConstructionElement; it stays null when the
		/// default constructor or the copy constructor is used.
		/// </summary>
		private DIN18599Building            m_ParentBuilding;

		/// <summary>
		/// Lookups cast the stored values to P0ConstructionElement, so only that type should be put
		/// in this table.
		/// </summary>
		private SOLRETECHashtable                m_ConstructionElements                           = new SOLRETECHashtable(); // key is the ID of the CE
		
		/// <summary>
		/// Not written by GetObjectData and not copied by the copy constructor, so after
		/// deserialization or cloning this holds the fresh instance from the initializer.
		/// </summary>
		private P0ResultsSimplifiedGeometryAssigningInBuilding
			                                m_ResultsOfAssignment                            = new P0ResultsSimplifiedGeometryAssigningInBuilding();

        /// <summary>
        /// One parameter set per shading type; each one maps an orientation to an intensity through
        /// GetValuePerOrientation.
        /// </summary>
        private P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters m_ShadingSettingsForHorizontalShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters();
        private P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters m_ShadingSettingsForOverhangShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters();
        private P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters m_ShadingSettingsForFinShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters();
     


		protected P0SimplifiedGeometryAssigningFromBuildingSettings(SerializationInfo info, 
		                                                            StreamingContext  context)
		{  
		    // The stored version selects which entries exist; fields missing from older streams
		    // keep their initializer instances.
		    int SERIALIZATIONVERSION                              = info.GetInt32("m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettings"); 
		    m_ConstructionElements                                = (SOLRETECHashtable)info.GetValue("m_ConstructionElements", typeof(SOLRETECHashtable));

            // Version 1 streams contain only the construction-element table; the parent building
            // is read from version 2 on.
            if (SERIALIZATIONVERSION>1)
            {
                m_ParentBuilding                                  = (DIN18599Building)info.GetValue("m_ParentBuilding", typeof(DIN18599Building));
            }

            // Horizontal and overhang settings were added in version 3.
            if (SERIALIZATIONVERSION>2)
            {
                m_ShadingSettingsForHorizontalShading = (P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters)info.GetValue("m_ShadingSettingsForHorizontalShading", typeof(P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters));
                m_ShadingSettingsForOverhangShading = (P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters)info.GetValue("m_ShadingSettingsForOverhangShading", typeof(P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters));
            }

            // Fin settings exist only from version 4 on; older streams keep a default parameter
            // set with every direction at None.
            if (SERIALIZATIONVERSION>3)
                m_ShadingSettingsForFinShading = (P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters)info.GetValue("m_ShadingSettingsForFinShading", typeof(P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters));
		}

		public void GetObjectData(SerializationInfo info,
		                          StreamingContext context)
		{
		    // The current version is written along with all fields except the assignment results.
		    info.AddValue("m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettings",m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettings);
            info.AddValue("m_ParentBuilding", m_ParentBuilding);
			info.AddValue("m_ConstructionElements", m_ConstructionElements);
            info.AddValue("m_ShadingSettingsForHorizontalShading", m_ShadingSettingsForHorizontalShading);
            info.AddValue("m_ShadingSettingsForOverhangShading", m_ShadingSettingsForOverhangShading);
            info.AddValue("m_ShadingSettingsForFinShading", m_ShadingSettingsForFinShading);
        }

		
		#endregion Serializable interface of class

		// copy constructor
		public P0SimplifiedGeometryAssigningFromBuildingSettings(
			P0SimplifiedGeometryAssigningFromBuildingSettings pExistingObject) 
		{
			if (pExistingObject == null)
			{
				return;
			}

			// The table is handed to the table type's own constructor, and each shading set is
			// rebuilt by its copy constructor, so editing a clone's shading settings leaves the
			// source unchanged. Parent building and results are not copied, so the clone starts
			// with a null parent and a fresh results object.
			if (pExistingObject.ConstructionElements != null)
			{
				m_ConstructionElements = new SOLRETECHashtable(pExistingObject.ConstructionElements);
			}
			if (pExistingObject.ShadingSettingsForHorizontalShading != null)
			{
				m_ShadingSettingsForHorizontalShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(pExistingObject.ShadingSettingsForHorizontalShading);
			}
			if (pExistingObject.ShadingSettingsForOverhangShading != null)
			{
				m_ShadingSettingsForOverhangShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(pExistingObject.ShadingSettingsForOverhangShading);
			}
			if (pExistingObject.ShadingSettingsForFinShading != null)
			{
				m_ShadingSettingsForFinShading = new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(pExistingObject.ShadingSettingsForFinShading);
			}


		}


        /// <summary>
        /// Leaves the parent building null, so elements added later get a null Building.
        /// </summary>
        public P0SimplifiedGeometryAssigningFromBuildingSettings()
        {
        }

		[XmlIgnore]			//XMLSerializer has problems with circular references!
		public DIN18599Building ParentBuilding
		{
			set { m_ParentBuilding = value; }
			get { return m_ParentBuilding; }
		}

		/// <summary>
		/// Sets only the parent building; the table, the results and the shading sets come from the
		/// field initializers.
		/// </summary>
		public P0SimplifiedGeometryAssigningFromBuildingSettings (DIN18599Building pBuilding)
		{
			m_ParentBuilding = pBuilding;
		}

		/// <summary>
		/// Assignments through this property have no effect; the table instance is the one from the
		/// initializer, the copy constructor or deserialization.
		/// </summary>
		public SOLRETECHashtable ConstructionElements
		{
			set {}
			get { return m_ConstructionElements; }
		}
		/// <summary>
		/// Builds a new element with the given ID, name and this object's parent building, then
		/// stores it under pID. When the table's Add reports failure, the new element is discarded
		/// and null is returned.
		/// </summary>
		public P0ConstructionElement AddConstructionElement(string pID, string pName)
		{
			P0ConstructionElement res = new P0ConstructionElement();
			res.strObjectID = pID;
			res.strName = pName;						
			res.Building = this.m_ParentBuilding;

			if (!m_ConstructionElements.Add(pID,res))
			{
				return null;
			}
			return res;
		}
		/// <summary>
		/// Two-phase lookup. A direct key hit is returned at once. Otherwise the values are scanned
		/// for an element whose strObjectID equals pID, for example an element stored under "A"
		/// whose ID is now "B". Only if such an element exists are the keys sanitized and the
		/// lookup by key retried.
		/// </summary>
		public P0ConstructionElement GetConstructionElement(string pID)
		{
			if (m_ConstructionElements.ContainsKey(pID))
			{
				return (P0ConstructionElement)m_ConstructionElements[pID];
			}
			else //versuchen über das .strObjectID property zuzugreifen
			{
				// A linear scan is needed because the key under which an element is stored can
				// differ from its current strObjectID.
				bool bFound=false;
				foreach (P0ConstructionElement myConstructionelement in this.m_ConstructionElements.Values)
				{
					if (myConstructionelement.strObjectID == pID)
					{
						bFound = true;
						break;
					}
				}
				if (!bFound)	//not finding any with specified key
				{
					return null;
				}

				// The element is returned only if the retried key lookup succeeds; otherwise the
				// result is null even though the scan found a match.
				this.m_ConstructionElements.SanitizeKeys();//Änderung des Objekt-Keys --> Keys neu erstellen!
				
				if (m_ConstructionElements.ContainsKey(pID))
				{
					return (P0ConstructionElement)m_ConstructionElements[pID];
				}
				else
				{
					return null;
				}
			}
		}
		/// <summary>
		/// Returns true for null without touching the table. It returns false when no element
		/// carries the ID, or when sanitizing the keys still leaves no matching key.
		/// </summary>
		public bool DeleteConstructionElement (P0ConstructionElement pElem)
		{
			if (pElem == null)
			{
				return true;
			}

			string strID = pElem.strObjectID;

			// The fallback is the same as in GetConstructionElement: scan by strObjectID, sanitize
			// the keys, then check the key again before removing.
			if (!m_ConstructionElements.ContainsKey(pElem.strObjectID))
			{
				bool bFound=false;
				foreach (P0ConstructionElement myConstructionelement in this.m_ConstructionElements.Values)
				{
					if (myConstructionelement.strObjectID == pElem.strObjectID)
					{
						bFound = true;
					}
				}
				if (!bFound)
				{
					return false;
				}

				this.m_ConstructionElements.SanitizeKeys();//Änderung des Objekt-Keys --> Keys neu erstellen!
				
				if (!m_ConstructionElements.ContainsKey(pElem.strObjectID))
				{
					return false;
				}

			}

			// Removal is by the element's current ID, which at this point is known to be a key of
			// the table.
			this.m_ConstructionElements.Remove(pElem.strObjectID);

			return true;
		}
		/// <summary>
		/// Resolves the ID through GetConstructionElement, which may sanitize keys, and returns
		/// false when nothing is found. Otherwise it delegates to the object overload, which does
		/// the removal.
		/// </summary>
		public bool DeleteConstructionElement (string pID)
		{
			P0ConstructionElement myElem = GetConstructionElement(pID);
			if (myElem == null)
			{
				return false;
			}
			return DeleteConstructionElement(GetConstructionElement(pID));
		}
		
		
		/// <summary>
		/// Replaces the whole result object; this value is neither serialized nor cloned.
		/// </summary>
		public P0ResultsSimplifiedGeometryAssigningInBuilding ResultsOfAssignment
		{
			set { m_ResultsOfAssignment = value; }
			get { return m_ResultsOfAssignment; }
		}
		/// <summary>
		/// The setters replace the instance and accept null; the copy constructor then skips that
		/// set, and the clone keeps its default.
		/// </summary>
		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters ShadingSettingsForHorizontalShading
		{
			set { m_ShadingSettingsForHorizontalShading = value; }
			get { return m_ShadingSettingsForHorizontalShading; }
		}
		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters ShadingSettingsForOverhangShading
		{
			set { m_ShadingSettingsForOverhangShading = value; }
			get { return m_ShadingSettingsForOverhangShading; }
		}
		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters ShadingSettingsForFinShading
		{
			set { m_ShadingSettingsForFinShading = value; }
			get { return m_ShadingSettingsForFinShading; }
		}
	}



	/// <summary>
	/// Shading intensities for one shading type: eight compass directions plus horizontal, all None
	/// by default.
	/// </summary>
	[ComVisible(true)]	
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[Serializable]
	public class P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters: ISerializable, ICloneable
	{
		#region ICloneable Members

		public object Clone()
		{
            return this.CloneThis();
		}

		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters CloneThis()
		{
            return new P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(this);
		}

		#endregion ICloneable Members

		#region Serializable interface of class

		// ***** begin only used by serialization support **************************************************************************
		private int                     m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters = 1;


		/// <summary>
		/// Each direction has its own field; GetValuePerOrientation maps an orientation onto these
		/// nine values.
		/// </summary>
		private IntensityOfShading           m_enumShadingNorth = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingNorthEast = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingEast = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingSouthEast = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingSouth = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingSouthWest = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingWest = IntensityOfShading.None;
		private IntensityOfShading           m_enumShadingNorthWest = IntensityOfShading.None;

		private IntensityOfShading           m_enumShadingHorizontal = IntensityOfShading.None;

		protected P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(
			SerializationInfo info,
			StreamingContext context)
		{  
		    // Version 1 is the only layout, so all nine values are read unconditionally. A new
		    // field would need a higher version and a version check like those in the other
		    // classes.
		    int SERIALIZATIONVERSION = info.GetInt32("m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters"); 
            
		    m_enumShadingNorth             = (IntensityOfShading)info.GetValue("m_enumShadingNorth",typeof(IntensityOfShading));
			m_enumShadingNorthEast         = (IntensityOfShading)info.GetValue("m_enumShadingNorthEast", typeof(IntensityOfShading)); 
			m_enumShadingEast              = (IntensityOfShading)info.GetValue("m_enumShadingEast", typeof(IntensityOfShading)); 
			m_enumShadingSouthEast         = (IntensityOfShading)info.GetValue("m_enumShadingSouthEast", typeof(IntensityOfShading)); 
			m_enumShadingSouth             = (IntensityOfShading)info.GetValue("m_enumShadingSouth", typeof(IntensityOfShading)); 
			m_enumShadingSouthWest         = (IntensityOfShading)info.GetValue("m_enumShadingSouthWest", typeof(IntensityOfShading)); 
			m_enumShadingWest              = (IntensityOfShading)info.GetValue("m_enumShadingWest", typeof(IntensityOfShading)); 
			m_enumShadingNorthWest         = (IntensityOfShading)info.GetValue("m_enumShadingNorthWest", typeof(IntensityOfShading));
			
			m_enumShadingHorizontal        = (IntensityOfShading)info.GetValue("m_enumShadingHorizontal", typeof(IntensityOfShading)); 
		    
		}

		/// <summary>
		/// The keys written here must match those read by the deserialization constructor one for
		/// one.
		/// </summary>
		public void GetObjectData(SerializationInfo info,
		                          StreamingContext context)
		{
			info.AddValue("m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters",m_SerVersionP0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters);
            
			info.AddValue("m_enumShadingNorth",  m_enumShadingNorth);
			info.AddValue("m_enumShadingNorthEast",  m_enumShadingNorthEast);
			info.AddValue("m_enumShadingEast",  m_enumShadingEast);
			info.AddValue("m_enumShadingSouthEast",  m_enumShadingSouthEast);
			info.AddValue("m_enumShadingSouth",  m_enumShadingSouth);
			info.AddValue("m_enumShadingSouthWest",  m_enumShadingSouthWest);
			info.AddValue("m_enumShadingWest",  m_enumShadingWest);
			info.AddValue("m_enumShadingNorthWest",  m_enumShadingNorthWest);
			
			info.AddValue("m_enumShadingHorizontal",  m_enumShadingHorizontal);
		}
		
		
		#endregion Serializable interface of class

		// copy constructor
		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters(
			P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters pExistingObject) 
		{
			// A null source leaves all nine directions at None.
			if (pExistingObject == null)
			{
				return;
			}
			m_enumShadingNorth = pExistingObject.m_enumShadingNorth;
			m_enumShadingNorthEast = pExistingObject.m_enumShadingNorthEast;
			m_enumShadingEast = pExistingObject.m_enumShadingEast;
			m_enumShadingSouthEast = pExistingObject.m_enumShadingSouthEast;
			m_enumShadingSouth = pExistingObject.m_enumShadingSouth;
			m_enumShadingSouthWest = pExistingObject.m_enumShadingSouthWest;
			m_enumShadingWest = pExistingObject.m_enumShadingWest;
			m_enumShadingNorthWest = pExistingObject.m_enumShadingNorthWest;
			m_enumShadingHorizontal = pExistingObject.m_enumShadingHorizontal;
		}


		// standard constructor
		public P0SimplifiedGeometryAssigningFromBuildingSettingsShadingParameters()
		{

		}

		public IntensityOfShading enumShadingNorth
		{
			set { m_enumShadingNorth = value; }
			get { return m_enumShadingNorth; }
		}

		public IntensityOfShading enumShadingNorthEast
		{
			set { m_enumShadingNorthEast = value; }
			get { return m_enumShadingNorthEast; }
		}

		public IntensityOfShading enumShadingEast
		{
			set { m_enumShadingEast = value; }
			get { return m_enumShadingEast; }
		}

		public IntensityOfShading enumShadingSouthEast
		{
			set { m_enumShadingSouthEast = value; }
			get { return m_enumShadingSouthEast; }
		}

		public IntensityOfShading enumShadingSouth
		{
			set { m_enumShadingSouth = value; }
			get { return m_enumShadingSouth; }
		}

		public IntensityOfShading enumShadingSouthWest
		{
			set { m_enumShadingSouthWest = value; }
			get { return m_enumShadingSouthWest; }
		}

		public IntensityOfShading enumShadingWest
		{
			set { m_enumShadingWest = value; }
			get { return m_enumShadingWest; }
		}

		public IntensityOfShading enumShadingNorthWest
		{
			set { m_enumShadingNorthWest = value; }
			get { return m_enumShadingNorthWest; }
		}

		public IntensityOfShading enumShadingHorizontal
		{
			set { m_enumShadingHorizontal = value; }
			get { return m_enumShadingHorizontal; }
		}

		/// <summary>
		/// Maps an orientation to its stored intensity. For example, Orientations.SouthEast returns
		/// the south-east field and Orientations.Horizontal returns the horizontal one.
		/// </summary>
		public IntensityOfShading GetValuePerOrientation (Orientations pOrientation)
		{
			switch (pOrientation)
			{
				case Orientations.North:
					return this.m_enumShadingNorth;
				case Orientations.Horizontal:
					return this.m_enumShadingHorizontal;
				case Orientations.South:
					return this.m_enumShadingSouth;
				case Orientations.SouthEast:
					return this.m_enumShadingSouthEast;
				case Orientations.SouthWest:
					return this.m_enumShadingSouthWest;
				case Orientations.East:
					return this.m_enumShadingEast;
				case Orientations.West:
					return this.m_enumShadingWest;
				case Orientations.NorthWest:
					return this.m_enumShadingNorthWest;
				case Orientations.NorthEast:
					return this.m_enumShadingNorthEast;

				// Any orientation not listed above yields None rather than an exception.
				default:
					return IntensityOfShading.None;
			}

		}


	}

}
