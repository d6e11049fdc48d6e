using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Attributes for transparent fenestration system in building elements and as sub-object in rooms.
	/// Shading systems can only be assigned to building elements.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P0ShadingSystem : P0BaseClass, System.Runtime.Serialization.ISerializable, System.ICloneable
	{
		#region "Custom functions"

		/// <summary>
		/// Returns a fresh shading system made by the copy constructor, including its reference
		/// count.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0ShadingSystem(this);
		}

		#endregion

		/// <summary>
		/// Interface method ICloneable
		/// </summary>
		/// <returns>Clone of this</returns>
		public object Clone()
		{
			return CloneThis();
		}

		/// <summary>
		/// class-specific cloning method
		/// </summary>
		/// <returns></returns>
		public P0ShadingSystem CloneThis()
		{
			return new P0ShadingSystem(this);
		}


		#region Attributes and Properties
		/// <summary>
		/// Written to every stream, but the serialization constructor reads all fields
		/// unconditionally and does not consult a version.
		/// </summary>
		private int m_SerVersionP0ShadingSystem               = 10702; // for write permanent when using c# serialization

		/// <summary>
		/// write-only. Use iReferenceCount instead.
		/// internal management -> not an attribute but a helper member
		/// </summary>
		protected int m_iReferenceCount;

		/// <summary>
		/// Reference counter
		/// the "outer" reference counter but for internal purposes
		/// </summary>
		public short iReferenceCount
		{
			// The getter narrows the int counter to short, so counts above 32767 wrap to negative
			// values.
			get {return (short)m_iReferenceCount;}
			set {m_iReferenceCount = value;}
		}

		/// <summary>
		/// energy transmittance value of shading system - used for solar gain calculation
		/// </summary>
		protected float m_fC_TL_Vers_Sa = (float)0.15;//[KonVal] hard coded value 

		/// <summary>
		/// energy transmittance value of shading system - used for solar gain calculation
		/// </summary>
		public float fC_TL_Vers_Sa
		{
			get {return m_fC_TL_Vers_Sa;}
			set {m_fC_TL_Vers_Sa = value;}
		}
		/// <summary>
		/// type of shading system - used within DIN 16838, also used for iteration shading control (6.2/6.8)
		/// </summary>
		
		protected short m_iType;

		/// <summary>
		/// type of shading system - used within DIN 16838
		/// </summary>
		public short iType
		{
			get {return m_iType;}
			set {m_iType = value;}
		}
		
        /// <summary>
        /// whether shading system is associated with a shading device which is controlled in shadow control calculation, 0=yes (iteration), 1=no
        /// </summary>
        
		// shadow control calculation parameter
		protected short m_enumControlShadingDevice;

		/// <summary>
        /// whether shading system is associated with a shading device which is controlled in shadow control calculation, yes (iteration), no
		/// </summary>
		public short enumControlShadingDevice
		{
			get {return m_enumControlShadingDevice;}
			set {m_enumControlShadingDevice = value;}
		}
		#endregion

		#region Constructors
		/// <summary>
		/// Main copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		public P0ShadingSystem(P0ShadingSystem pExistingObject)
			: base(pExistingObject) 
		{
			// check
			if((P0BaseClass)pExistingObject == null)
				return;
		
			// copy values
			m_iReferenceCount = pExistingObject.m_iReferenceCount;
			// The reference count is copied as well, so a clone starts with the same count as its
			// source rather than zero.
			m_fC_TL_Vers_Sa   = pExistingObject.m_fC_TL_Vers_Sa;
			m_iType           = pExistingObject.m_iType;
			m_enumControlShadingDevice = pExistingObject.m_enumControlShadingDevice;
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public P0ShadingSystem() : base()
        {
			// New systems default to 0, which the member comment describes as being controlled by
			// shading iteration; the transmittance default of 0.15 comes from the field
			// initializer.
			m_enumControlShadingDevice = 0;
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public P0ShadingSystem(string pID, string pName)
		{
			// This constructor does not chain to a base constructor with arguments, so ID and name
			// are set directly on the inherited fields.
			m_strObjectID = pID;
			m_strName = pName;
			m_enumControlShadingDevice = 0;
		}

		/// <summary>
		/// Constructor
		/// </summary>
		public P0ShadingSystem(string pID, string pName, 
			float pfC_TL_Vers_Sa, short piType, short pControlShadingDevice) 
		{
			// Every value is taken as given; the transmittance and type are not range-checked.
			m_strObjectID = pID;
			m_strName = pName;
			m_fC_TL_Vers_Sa = pfC_TL_Vers_Sa;
			m_iType    = piType;
			m_enumControlShadingDevice = pControlShadingDevice;
		}
		#endregion

		#region Serialization constructor & GetObjectData (for binary (de)serialization)

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected P0ShadingSystem(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context) 
		{
			// read members
			m_iReferenceCount = info.GetInt32("m_iReferenceCount");
			// All four members are read without a version check, so a stream missing any of them
			// makes deserialization throw.
			m_fC_TL_Vers_Sa = info.GetSingle("m_fC_TL_Vers_Sa");
			m_iType = info.GetInt16("m_iType");
			m_enumControlShadingDevice = info.GetInt16("m_enumControlShadingDevice");

            // save informations
            m_SerVersionP0ShadingSystem = 10702;
        }

		/// <summary>
		/// Interface method of ISerializable
		/// The caller of this method checks permission thus no attributes are needed.
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		public void GetObjectData
			(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
		{
			// save version number of this class
			info.AddValue("m_SerVersionP0ShadingSystem", m_SerVersionP0ShadingSystem);

			// call Base class function
			base.GetObjectData(info, context);

			// write other values
			info.AddValue("m_iReferenceCount", m_iReferenceCount);
			// Key names must match the GetInt32/GetSingle/GetInt16 calls in the serialization
			// constructor exactly.
			info.AddValue("m_fC_TL_Vers_Sa", m_fC_TL_Vers_Sa);
			info.AddValue("m_iType", m_iType);
			info.AddValue("m_enumControlShadingDevice", m_enumControlShadingDevice);
		}
		#endregion

	}
}
