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
	public class P0RoofLightDome : P0FenestrationSystem, System.Runtime.Serialization.ISerializable, System.ICloneable
	{
		#region "Custom functions"

		/// <summary>
		/// Returns a new dome built by the copy constructor, so the base part and the six
		/// dome-specific floats are copied together.
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0RoofLightDome(this);
		}

		#endregion

		/// <summary>
		/// Written to the stream under the key "m_SerVersionP0RoofLightDome", not under this
		/// field's name; the deserializer compares against this number.
		/// </summary>
		private int m_SerVersionPINIClass      = 20002; // for write permanent when using c# serialization

		#region Attributes and Properties

        private float m_fh_s; // height of a roof light dome
        private float m_fgamma_w; // opening width perpendicular to height
        private float m_fa_s; // parameter a of the structuring element in shading control algorithm
        private float m_fb_s; // parameter b of the structuring element in shading control algorithm
        private float m_fa_RB; // parameter a at BF
        private float m_fb_RB; // parameter b at BF
        
	    /// <summary>
		/// height of a roof light dome
		/// </summary>
		public float fh_s
		{
			get {return m_fh_s;}
			set {m_fh_s = value;}
		}
		/// <summary>
		/// opening width perpendicular to height
		/// </summary>
		public float fgamma_w
		{
			get {return m_fgamma_w;}
			set {m_fgamma_w = value;}
		}
		/// <summary>
		/// Parameter influencing radiation transfer within DIN18599, part 9.
		/// [[m^2], [m^2], [m^2]] is relative to the total heat transfer
		/// area of the room. In more detail, the room area is 
		/// split-up into [a_S/A_NGF], [b_S/A_NGF] and
		/// [A_R - ( a_S + b_S )]/ANGF]. 
		/// </summary>
		public float fa_s
		{
			get {return m_fa_s;}
			set {m_fa_s = value;}
		}
		/// <summary>
		/// Parameter influencing radiation transfer within DIN18599, part 9.
		/// [[m^2], [m^2], [m^2]] is relative to the total heat transfer
		/// area of the room. In more detail, the room area is 
		/// split-up into [a_S/A_NGF], [b_S/A_NGF] and
		/// [A_R - ( a_S + b_S )]/ANGF]. 
		/// </summary>
		public float fb_s
		{
			get {return m_fb_s;}
			set {m_fb_s = value;}
		}
		/// <summary>
		/// Parameter influencing radiation transfer within DIN18599, part 9.
		/// [[m^2], [m^2], [m^2]] is relative to the total heat transfer
		/// area of the room. In more detail, the room area is 
		/// split-up into [a_S/A_NGF], [b_S/A_NGF] and
		/// [A_R - ( a_S + b_S )]/ANGF]. 
		/// </summary>
		public float fa_RB
		{
			get {return m_fa_RB;}
			set {m_fa_RB = value;}
		}
		/// <summary>
		/// Parameter influencing radiation transfer within DIN18599, part 9.
		/// [[m^2], [m^2], [m^2]] is relative to the total heat transfer
		/// area of the room. In more detail, the room area is 
		/// split-up into [a_S/A_NGF], [b_S/A_NGF] and
		/// [A_R - ( a_S + b_S )]/ANGF]. 
		/// </summary>
		public float fb_RB
		{
			get {return m_fb_RB;}
			set {m_fb_RB = value;}
		}
		#endregion

		#region Constructors
		
		/// <summary>
		/// Constructor
		/// </summary>
		public P0RoofLightDome() : base()
		{
			// Only the orientation vector is set here; quantity, area and the other base values
			// keep whatever the base constructor gives them.
			m_VectorOrientation = new Vector(0f, 0f, 0f);
		}
		
		/// <summary>
		/// Constructor
		/// </summary>
		internal P0RoofLightDome(string strIDNTmp, string strNameTmp, P0ConstructionElement p0ConElementFather)
			:base(strIDNTmp, strNameTmp, p0ConElementFather)
		{
			// set level
			m_Building = p0ConElementFather.Building;

			// set parent pointer(s)
			m_P0ConstructionElementFather = p0ConElementFather;

			// initialize values
			m_VectorOrientation = new Vector(0f, 0f, 0f);
			// A new dome inside a construction element starts as one unit with zero area,
			// inclination and azimuth, and no shading system, room or zone attached.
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
		public P0RoofLightDome CloneThis()
		{
			return new P0RoofLightDome(this);
		}

		/// <summary>
		/// Copy constructor
		/// </summary>
		/// <param name="pExistingObject"></param>
		internal P0RoofLightDome(P0RoofLightDome pExistingObject)
			:base(pExistingObject) 
		{
			// Reads through the public properties, so a property that does more than return its
			// field would change what gets copied.
			m_fh_s = pExistingObject.fh_s;
			m_fgamma_w = pExistingObject.fgamma_w;
			m_fa_s = pExistingObject.fa_s;
			m_fb_s = pExistingObject.fb_s;
			m_fa_RB = pExistingObject.fa_RB;
			m_fb_RB = pExistingObject.fb_RB;
		}
		#endregion

		#region Serialization constructor & GetObjectData (for binary (de)serialization)

		/// <summary>
		/// Serialization constructor
		/// </summary>
		/// <param name="info"></param>
		/// <param name="context"></param>
		protected P0RoofLightDome(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
			: base(info, context)
		{
			// Zero marks a stream that carries no dome version key; such streams skip the dome
			// fields, which then keep their default of 0.
			m_SerVersionPINIClass = 0;

			// The key is searched first because GetInt32 throws SerializationException for a
			// missing name, and older streams do not contain it.
			for(SerializationInfoEnumerator se2 = info.GetEnumerator(); se2.MoveNext(); )
			{
				if(se2.Current.Name.Equals("m_SerVersionP0RoofLightDome"))
				{
					m_SerVersionPINIClass = info.GetInt32("m_SerVersionP0RoofLightDome");
					break;
				}
			}

			// The six dome floats are read only from streams of version 20002 or later; an older
			// stream leaves all six at 0.
			if(m_SerVersionPINIClass >= 20002)
			{
				m_fh_s = info.GetSingle("m_fh_s");
				m_fgamma_w = info.GetSingle("m_fgamma_w");
				m_fa_s = info.GetSingle("m_fa_s");
				m_fb_s = info.GetSingle("m_fb_s");
				m_fa_RB = info.GetSingle("m_fa_RB");
				m_fb_RB = info.GetSingle("m_fb_RB");
			}

			// After loading, the object takes the current version so a later save writes 20002
			// together with all six fields.
			m_SerVersionPINIClass = 20002;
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
			info.AddValue("m_SerVersionP0RoofLightDome", m_SerVersionPINIClass);

			// call Base class function
			base.GetObjectData(info, context);

			// write other values
			info.AddValue("m_fh_s", m_fh_s);
			// Every field written here must keep its key name, since the serialization constructor
			// reads it back by the same string.
			info.AddValue("m_fgamma_w", m_fgamma_w);
			info.AddValue("m_fa_s", m_fa_s);
			info.AddValue("m_fb_s", m_fb_s);
			info.AddValue("m_fa_RB", m_fa_RB);
			info.AddValue("m_fb_RB", m_fb_RB);
		}
		#endregion

	}
}
