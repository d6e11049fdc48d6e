using System;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Geometry of a zone, of the building or of a supplied area (circuit, generator, storage):
	/// areas, volumes and the characteristic dimensions length, width, storey height and number
	/// of storeys (DIN V 18599-1, -5, -8 simplified geometry).
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0Geometry : ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// version of serialization
		/// </summary>
		private int m_SerVersionP0Geometry = 10702;
		#endregion
		#region members
		// net floor area A_NGF [m²]
		protected float m_fA_NGF;
		// living area A_Wfl [m²]
		protected float m_fA_Wfl;
		// mean net floor area per residential unit given by the user [m²]
		protected float m_fAGF_WE_m_design;
		// total area of the envelope [m²]
		protected float m_fA_tot;
		// designed (net) volume V [m³]
		protected float m_fV_design;
		// gross volume V_e [m³]
		protected float m_fV_e;
		// characteristic length L [m]
		protected float m_fL;
		// characteristic width B [m]
		protected float m_fB;
		// storey height h_G [m]
		protected float m_fh_G;
		// number of storeys n_G
		protected short m_sn_G;
		// number of residential units n_WE
		protected short m_sn_we;
		// true: L and B are determined by the simplified approach of part 1 (ProcessSimplifiedGeometryP1)
		protected bool m_bGetLandBFromSimplificationP1;
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0Geometry()
		{
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P0Geometry(P0Geometry pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_fA_NGF = pExistingObject.m_fA_NGF;
			this.m_fA_Wfl = pExistingObject.m_fA_Wfl;
			this.m_fAGF_WE_m_design = pExistingObject.m_fAGF_WE_m_design;
			this.m_fA_tot = pExistingObject.m_fA_tot;
			this.m_fV_design = pExistingObject.m_fV_design;
			this.m_fV_e = pExistingObject.m_fV_e;
			this.m_fL = pExistingObject.m_fL;
			this.m_fB = pExistingObject.m_fB;
			this.m_fh_G = pExistingObject.m_fh_G;
			this.m_sn_G = pExistingObject.m_sn_G;
			this.m_sn_we = pExistingObject.m_sn_we;
			this.m_bGetLandBFromSimplificationP1 = pExistingObject.m_bGetLandBFromSimplificationP1;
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
		public P0Geometry CloneThis()
		{
			return new P0Geometry(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// net floor area A_NGF [m²]
		/// </summary>
		public float fA_NGF
		{
			get { return this.m_fA_NGF; }
			set { this.m_fA_NGF = value; }
		}
		/// <summary>
		/// living area A_Wfl [m²]
		/// </summary>
		public float fA_Wfl
		{
			get { return this.m_fA_Wfl; }
			set { this.m_fA_Wfl = value; }
		}
		/// <summary>
		/// mean net floor area per residential unit given by the user [m²]
		/// </summary>
		public float fAGF_WE_m_design
		{
			get { return this.m_fAGF_WE_m_design; }
			set { this.m_fAGF_WE_m_design = value; }
		}
		/// <summary>
		/// total area of the envelope [m²]
		/// </summary>
		public float fA_tot
		{
			get { return this.m_fA_tot; }
			set { this.m_fA_tot = value; }
		}
		/// <summary>
		/// designed (net) volume V [m³]
		/// </summary>
		public float fV_design
		{
			get { return this.m_fV_design; }
			set { this.m_fV_design = value; }
		}
		/// <summary>
		/// gross volume V_e [m³]
		/// </summary>
		public float fV_e
		{
			get { return this.m_fV_e; }
			set { this.m_fV_e = value; }
		}
		/// <summary>
		/// characteristic length L [m]
		/// </summary>
		public float fL
		{
			get { return this.m_fL; }
			set { this.m_fL = value; }
		}
		/// <summary>
		/// characteristic width B [m]
		/// </summary>
		public float fB
		{
			get { return this.m_fB; }
			set { this.m_fB = value; }
		}
		/// <summary>
		/// storey height h_G [m]
		/// </summary>
		public float fh_G
		{
			get { return this.m_fh_G; }
			set { this.m_fh_G = value; }
		}
		/// <summary>
		/// number of storeys n_G
		/// </summary>
		public short sn_G
		{
			get { return this.m_sn_G; }
			set { this.m_sn_G = value; }
		}
		/// <summary>
		/// number of residential units n_WE
		/// </summary>
		public short sn_we
		{
			get { return this.m_sn_we; }
			set { this.m_sn_we = value; }
		}
		/// <summary>
		/// true: L and B are determined by the simplified approach of part 1 (ProcessSimplifiedGeometryP1)
		/// </summary>
		public bool bGetLandBFromSimplificationP1
		{
			get { return this.m_bGetLandBFromSimplificationP1; }
			set { this.m_bGetLandBFromSimplificationP1 = value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0Geometry(SerializationInfo info, StreamingContext context)
		{
			this.m_fA_NGF = info.GetSingle("m_fA_NGF");
			this.m_fA_Wfl = info.GetSingle("m_fA_Wfl");
			this.m_fAGF_WE_m_design = info.GetSingle("m_fAGF_WE_m_design");
			this.m_fA_tot = info.GetSingle("m_fA_tot");
			this.m_fV_design = info.GetSingle("m_fV_design");
			this.m_fV_e = info.GetSingle("m_fV_e");
			this.m_fL = info.GetSingle("m_fL");
			this.m_fB = info.GetSingle("m_fB");
			this.m_fh_G = info.GetSingle("m_fh_G");
			this.m_sn_G = info.GetInt16("m_sn_G");
			this.m_sn_we = info.GetInt16("m_sn_we");
			this.m_bGetLandBFromSimplificationP1 = info.GetBoolean("m_bGetLandBFromSimplificationP1");
			this.m_SerVersionP0Geometry = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0Geometry", this.m_SerVersionP0Geometry);
			info.AddValue("m_fA_NGF", this.m_fA_NGF);
			info.AddValue("m_fA_Wfl", this.m_fA_Wfl);
			info.AddValue("m_fAGF_WE_m_design", this.m_fAGF_WE_m_design);
			info.AddValue("m_fA_tot", this.m_fA_tot);
			info.AddValue("m_fV_design", this.m_fV_design);
			info.AddValue("m_fV_e", this.m_fV_e);
			info.AddValue("m_fL", this.m_fL);
			info.AddValue("m_fB", this.m_fB);
			info.AddValue("m_fh_G", this.m_fh_G);
			info.AddValue("m_sn_G", this.m_sn_G);
			info.AddValue("m_sn_we", this.m_sn_we);
			info.AddValue("m_bGetLandBFromSimplificationP1", this.m_bGetLandBFromSimplificationP1);
		}
		#endregion
	}
}
