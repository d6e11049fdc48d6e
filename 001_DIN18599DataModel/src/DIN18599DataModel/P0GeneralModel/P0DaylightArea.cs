using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Daylight area of a fenestration system (DIN V 18599-4): its size, the raw building daylight
	/// factor and the daylight supply factors with and without activated solar protection.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0DaylightArea : ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// version of serialization
		/// </summary>
		private int m_SerVersionP0DaylightArea = 10702;
		#endregion
		#region members
		// daylight area A_TL [m²]
		protected float m_fA_TL;
		// depth of the daylight area a_TL [m]
		protected float m_fa_TL;
		// daylight factor of the raw building D_RB [%]
		protected float m_fD_RB;
		// transparency index I_Tr
		protected float m_fI_Tr;
		// room depth index I_Rt
		protected float m_fI_Rt;
		// classification of the daylight supply (DIN V 18599-4)
		protected short m_iDaylightPenetrationClassification;
		// daylight supply factor C_TL,Vers
		protected float m_fC_TL_Vers;
		// daylight supply factor with activated solar protection C_TL,Vers,SA
		protected float m_fC_TL_Vers_SA;
		// daylight supply factor without activated solar protection C_TL,Vers,SNA
		protected float m_fC_TL_Vers_SNA;
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0DaylightArea()
		{
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P0DaylightArea(P0DaylightArea pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_fA_TL = pExistingObject.m_fA_TL;
			this.m_fa_TL = pExistingObject.m_fa_TL;
			this.m_fD_RB = pExistingObject.m_fD_RB;
			this.m_fI_Tr = pExistingObject.m_fI_Tr;
			this.m_fI_Rt = pExistingObject.m_fI_Rt;
			this.m_iDaylightPenetrationClassification = pExistingObject.m_iDaylightPenetrationClassification;
			this.m_fC_TL_Vers = pExistingObject.m_fC_TL_Vers;
			this.m_fC_TL_Vers_SA = pExistingObject.m_fC_TL_Vers_SA;
			this.m_fC_TL_Vers_SNA = pExistingObject.m_fC_TL_Vers_SNA;
		}
		#endregion
		#region cloning
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// deep cloning
		/// </summary>
		public P0DaylightArea CloneThis()
		{
			return new P0DaylightArea(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// daylight area A_TL [m²]
		/// </summary>
		public float fA_TL
		{
			get { return this.m_fA_TL; }
			set { this.m_fA_TL = value; }
		}
		/// <summary>
		/// depth of the daylight area a_TL [m]
		/// </summary>
		public float fa_TL
		{
			get { return this.m_fa_TL; }
			set { this.m_fa_TL = value; }
		}
		/// <summary>
		/// daylight factor of the raw building D_RB [%]
		/// </summary>
		public float fD_RB
		{
			get { return this.m_fD_RB; }
			set { this.m_fD_RB = value; }
		}
		/// <summary>
		/// transparency index I_Tr
		/// </summary>
		public float fI_Tr
		{
			get { return this.m_fI_Tr; }
			set { this.m_fI_Tr = value; }
		}
		/// <summary>
		/// room depth index I_Rt
		/// </summary>
		public float fI_Rt
		{
			get { return this.m_fI_Rt; }
			set { this.m_fI_Rt = value; }
		}
		/// <summary>
		/// classification of the daylight supply (DIN V 18599-4)
		/// </summary>
		public short iDaylightPenetrationClassification
		{
			get { return this.m_iDaylightPenetrationClassification; }
			set { this.m_iDaylightPenetrationClassification = value; }
		}
		/// <summary>
		/// daylight supply factor C_TL,Vers
		/// </summary>
		public float fC_TL_Vers
		{
			get { return this.m_fC_TL_Vers; }
			set { this.m_fC_TL_Vers = value; }
		}
		/// <summary>
		/// daylight supply factor with activated solar protection C_TL,Vers,SA
		/// </summary>
		public float fC_TL_Vers_SA
		{
			get { return this.m_fC_TL_Vers_SA; }
			set { this.m_fC_TL_Vers_SA = value; }
		}
		/// <summary>
		/// daylight supply factor without activated solar protection C_TL,Vers,SNA
		/// </summary>
		public float fC_TL_Vers_SNA
		{
			get { return this.m_fC_TL_Vers_SNA; }
			set { this.m_fC_TL_Vers_SNA = value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0DaylightArea(SerializationInfo info, StreamingContext context)
		{
			this.m_fA_TL = info.GetSingle("m_fA_TL");
			this.m_fa_TL = info.GetSingle("m_fa_TL");
			this.m_fD_RB = info.GetSingle("m_fD_RB");
			this.m_fI_Tr = info.GetSingle("m_fI_Tr");
			this.m_fI_Rt = info.GetSingle("m_fI_Rt");
			this.m_iDaylightPenetrationClassification = info.GetInt16("m_iDaylightPenetrationClassification");
			this.m_fC_TL_Vers = info.GetSingle("m_fC_TL_Vers");
			this.m_fC_TL_Vers_SA = info.GetSingle("m_fC_TL_Vers_SA");
			this.m_fC_TL_Vers_SNA = info.GetSingle("m_fC_TL_Vers_SNA");
			this.m_SerVersionP0DaylightArea = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0DaylightArea", this.m_SerVersionP0DaylightArea);
			info.AddValue("m_fA_TL", this.m_fA_TL);
			info.AddValue("m_fa_TL", this.m_fa_TL);
			info.AddValue("m_fD_RB", this.m_fD_RB);
			info.AddValue("m_fI_Tr", this.m_fI_Tr);
			info.AddValue("m_fI_Rt", this.m_fI_Rt);
			info.AddValue("m_iDaylightPenetrationClassification", this.m_iDaylightPenetrationClassification);
			info.AddValue("m_fC_TL_Vers", this.m_fC_TL_Vers);
			info.AddValue("m_fC_TL_Vers_SA", this.m_fC_TL_Vers_SA);
			info.AddValue("m_fC_TL_Vers_SNA", this.m_fC_TL_Vers_SNA);
		}
		#endregion
	}
}
