using System;
using System.Runtime.Serialization;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Attributes for transparent fenestration system in building elements and as sub-object in rooms.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	public class P0RoofLightShed : P0FenestrationSystem, System.Runtime.Serialization.ISerializable, System.ICloneable
	{
		#region "Custom functions"

		/// <summary>
		/// Returns a new shed built by the copy constructor, so base and shed-specific values
		/// travel together.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0RoofLightShed(this);
		}

		#endregion

		/// <summary>
		/// Saved under the key "m_SerVersionP0RoofLightShed"; version 20017 is the first one that
		/// stores the window orientation.
		/// </summary>
		private int m_SerVersionPINIClass = 20017; // for write permanent when using c# serialization

		#region Attributes and Properties

        private float m_fh_w; // height of a roof light shed
        private float m_fh_g; // height of roof light base without defect
        private float m_fgamma_w; // distance between the base line of the roof roof light shed and the windowsill
                                   // width of the shed roof light opening side view
        private float m_fgamma_f;
        // orientation of the roof window
        private short m_enumOrientationRoofLightWindow = 8;
        
        /// <summary>
		/// height of a roof light shed
		/// </summary>
		public float fh_w
		{
			get {return m_fh_w;}
			set {m_fh_w = value;}
		}
		/// <summary>
		/// height of roof light base without defect
		/// </summary>
		public float fh_g
		{
			get {return m_fh_g;}
			set {m_fh_g = value;}
		}
		/// <summary>
		/// distance between the base line of the roof roof light shed and the windowsill
		/// </summary>
		public float fgamma_w
		{
			get {return m_fgamma_w;}
			set {m_fgamma_w = value;}
		}
		/// <summary>
		/// width of the shed roof light opening side view
		/// </summary>
		public float fgamma_f
		{
			get {return m_fgamma_f;}
			set {m_fgamma_f = value;}
		}
		/// <summary>
		/// orientation of the roof window
		/// </summary>
		public short enumOrientationRoofLightWindow
		{
			get { return m_enumOrientationRoofLightWindow; }
			set { m_enumOrientationRoofLightWindow = value; }
		}
		#endregion

		#region Constructors
		
		/// <summary>
		/// Constructor
		/// </summary>
		public P0RoofLightShed() : base()
		{
			m_VectorOrientation = new Vector(0f, 0f, 0f);
		}
		
		/// <summary>
		/// Constructor
		/// </summary>
		internal P0RoofLightShed(string strIDNTmp, string strNameTmp, P0ConstructionElement p0ConElementFather)
			:base(strIDNTmp, strNameTmp, p0ConElementFather)
		{
			// set level
			m_Building = p0ConElementFather.Building;

			// set parent pointer(s)
			m_P0ConstructionElementFather = p0ConElementFather;

			// initialize values
			m_VectorOrientation = new Vector(0f, 0f, 0f);
			m_iQuantity = 1;
			m_fArea = 0f;
			m_fInclination = 0f;
			m_fAzimuth = 0f;
			m_P0ShadingSystem = null;
			m_P0ShadingSystemTemporary = null;
			m_P0Room = null;
			m_P0Zone = null;
			m_P0RoomFather = null;
			m_iShadingSystemIndex = 0;
			m_iQuantityWindows = 1;
		}
		#endregion

		#region Copy constructor & clone constructor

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
		public P0RoofLightShed CloneThis()
		{
			return new P0RoofLightShed(this);
		}

		/// <summary>
		/// Copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		internal P0RoofLightShed(P0RoofLightShed pExistingObject)
			:base(pExistingObject) 
		{
			m_fh_w = pExistingObject.fh_w;
			m_fh_g = pExistingObject.fh_g;
			m_fgamma_w = pExistingObject.fgamma_w;
			m_fgamma_f = pExistingObject.fgamma_f;
			m_enumOrientationRoofLightWindow = pExistingObject.enumOrientationRoofLightWindow;
		}
		#endregion

		#region Serialization constructor & GetObjectData (for binary (de)serialization)

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected P0RoofLightShed(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context)
		{
			// The four geometry floats are read without a version check, so every stream, even an
			// old one, must contain them or GetSingle throws.
			m_fh_w = info.GetSingle("m_fh_w");
			m_fh_g = info.GetSingle("m_fh_g");
			m_fgamma_w = info.GetSingle("m_fgamma_w");
			m_fgamma_f = info.GetSingle("m_fgamma_f");

			// Zero means the stream has no shed version key and is treated as older than 20017.
			m_SerVersionPINIClass = 0;

			for(SerializationInfoEnumerator se2 = info.GetEnumerator(); se2.MoveNext(); )
			{
				if(se2.Current.Name.Equals("m_SerVersionP0RoofLightShed"))
				{
					m_SerVersionPINIClass = info.GetInt32("m_SerVersionP0RoofLightShed");
					break;
				}
			}
			
			// Streams older than 20017 lack the orientation key, so they get the same default of 8
			// that the field initializer uses.
			if (m_SerVersionPINIClass < 20017)
				m_enumOrientationRoofLightWindow = 8;
			else
				m_enumOrientationRoofLightWindow = info.GetInt16("m_enumOrientationRoofLightWindow");

			// Raised to the current version so the next save also writes the orientation.
			m_SerVersionPINIClass = 20017;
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
			info.AddValue("m_SerVersionP0RoofLightShed", m_SerVersionPINIClass);

			// call Base class function
			base.GetObjectData(info, context);

			// write other values
			info.AddValue("m_fh_w", m_fh_w);
			info.AddValue("m_fh_g", m_fh_g);
			info.AddValue("m_fgamma_w", m_fgamma_w);
			info.AddValue("m_fgamma_f", m_fgamma_f);
			// Stored as a short and read back with GetInt16; changing the field type would break
			// reading existing files.
			info.AddValue("m_enumOrientationRoofLightWindow", m_enumOrientationRoofLightWindow);
		}
		#endregion

	}
}
