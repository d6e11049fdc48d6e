using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P2HeatingCooling
{
	/// <summary>
	/// Construction (layer structure with its U value) of opaque construction elements, with or
	/// without transparent thermal insulation. Construction elements refer to it by its ID
	/// (P0ConstructionElement.ConstructionID); the building keeps all constructions in
	/// DIN18599Building.Constructions.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P2Construction : P0BaseClass, ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP2Construction = 10702;
		#endregion
		#region members
		/// <summary>
		/// reference counter, increased by every construction element that uses this construction
		/// </summary>
		protected int m_iReferenceCount = 0;
		// heat transfer coefficient U of the construction [W/(m²K)]
		protected float m_fU;
		// solar absorption coefficient alpha of the outer surface
		protected float m_falpha;
		// internal surface resistance R_si [m²K/W]
		protected float m_fR_si;
		// external surface resistance R_se [m²K/W]
		protected float m_fR_se;
		// thermal resistance outside the transparent thermal insulation R_e [m²K/W]
		protected float m_fR_e;
		// the construction has a transparent thermal insulation
		protected bool m_bHasTransparentThermalInsulation;
		// total solar energy transmittance of the transparent thermal insulation g_TI
		protected float m_fg_TI;
		// frame fraction factor of the transparent thermal insulation F_F
		protected float m_fF_F;
		// reduction factor for non-perpendicular irradiation of the transparent thermal insulation F_w
		protected float m_fF_w;
		// F_w is already contained in g_TI
		protected bool m_bF_wAlreadyConsideredInG_TI;
		// the U value already includes an unheated space according to DIN EN ISO 6946
		protected bool m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946;
		/// <summary>
		/// layers of the construction (LCA)
		/// </summary>
		protected List<LCALayerOfConstruction> m_LayerOfConstructions = new List<LCALayerOfConstruction>();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P2Construction()
		{
		}
		/// <summary>
		/// initializing constructor (used by DIN18599Building.NewConstruction...)
		/// </summary>
		public P2Construction(string pID, string pName, float pU, bool pHasTransparentThermalInsulation)
			: base(pID, pName)
		{
			this.m_fU = pU;
			this.m_bHasTransparentThermalInsulation = pHasTransparentThermalInsulation;
		}
		/// <summary>
		/// initializing constructor with the solar absorption coefficient
		/// </summary>
		public P2Construction(string pID, string pName, float pU, bool pHasTransparentThermalInsulation, float palpha)
			: this(pID, pName, pU, pHasTransparentThermalInsulation)
		{
			this.m_falpha = palpha;
		}
		/// <summary>
		/// initializing constructor with the g value of the transparent thermal insulation and the
		/// solar absorption coefficient
		/// </summary>
		public P2Construction(string pID, string pName, float pU, bool pHasTransparentThermalInsulation, float pg_TI, float palpha)
			: this(pID, pName, pU, pHasTransparentThermalInsulation, palpha)
		{
			this.m_fg_TI = pg_TI;
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P2Construction(P2Construction pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			// The copy starts with the source's reference count, like P0ComponentHVAC.
			this.m_iReferenceCount = pExistingObject.m_iReferenceCount;
			this.m_fU = pExistingObject.m_fU;
			this.m_falpha = pExistingObject.m_falpha;
			this.m_fR_si = pExistingObject.m_fR_si;
			this.m_fR_se = pExistingObject.m_fR_se;
			this.m_fR_e = pExistingObject.m_fR_e;
			this.m_bHasTransparentThermalInsulation = pExistingObject.m_bHasTransparentThermalInsulation;
			this.m_fg_TI = pExistingObject.m_fg_TI;
			this.m_fF_F = pExistingObject.m_fF_F;
			this.m_fF_w = pExistingObject.m_fF_w;
			this.m_bF_wAlreadyConsideredInG_TI = pExistingObject.m_bF_wAlreadyConsideredInG_TI;
			this.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946 = pExistingObject.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946;
			if (pExistingObject.m_LayerOfConstructions != null)
			{
				this.m_LayerOfConstructions = new List<LCALayerOfConstruction>();
				foreach (LCALayerOfConstruction layer in pExistingObject.m_LayerOfConstructions)
					this.m_LayerOfConstructions.Add(new LCALayerOfConstruction(layer));
			}
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P2Construction(this);
		}
		/// <summary>
		/// cloning function (inherited from IClonable, needed for COM visibility)
		/// </summary>
		public object Clone()
		{
			return this.CloneThis();
		}
		/// <summary>
		/// deep cloning - non virtual version
		/// </summary>
		public P2Construction CloneThis()
		{
			return new P2Construction(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// reference counter, increased by every construction element that uses this construction
		/// </summary>
		public short iReferenceCount
		{
			get { return (short)this.m_iReferenceCount; }
			set { this.m_iReferenceCount = value; }
		}
		/// <summary>
		/// heat transfer coefficient U of the construction [W/(m²K)]
		/// </summary>
		public float fU
		{
			get { return this.m_fU; }
			set { this.m_fU = value; }
		}
		/// <summary>
		/// solar absorption coefficient alpha of the outer surface
		/// </summary>
		public float falpha
		{
			get { return this.m_falpha; }
			set { this.m_falpha = value; }
		}
		/// <summary>
		/// internal surface resistance R_si [m²K/W]
		/// </summary>
		public float fR_si
		{
			get { return this.m_fR_si; }
			set { this.m_fR_si = value; }
		}
		/// <summary>
		/// external surface resistance R_se [m²K/W]
		/// </summary>
		public float fR_se
		{
			get { return this.m_fR_se; }
			set { this.m_fR_se = value; }
		}
		/// <summary>
		/// thermal resistance outside the transparent thermal insulation R_e [m²K/W]
		/// </summary>
		public float fR_e
		{
			get { return this.m_fR_e; }
			set { this.m_fR_e = value; }
		}
		/// <summary>
		/// the construction has a transparent thermal insulation
		/// </summary>
		public bool bHasTransparentThermalInsulation
		{
			get { return this.m_bHasTransparentThermalInsulation; }
			set { this.m_bHasTransparentThermalInsulation = value; }
		}
		/// <summary>
		/// total solar energy transmittance of the transparent thermal insulation g_TI
		/// </summary>
		public float fg_TI
		{
			get { return this.m_fg_TI; }
			set { this.m_fg_TI = value; }
		}
		/// <summary>
		/// frame fraction factor of the transparent thermal insulation F_F
		/// </summary>
		public float fF_F
		{
			get { return this.m_fF_F; }
			set { this.m_fF_F = value; }
		}
		/// <summary>
		/// reduction factor for non-perpendicular irradiation of the transparent thermal insulation F_w
		/// </summary>
		public float fF_w
		{
			get { return this.m_fF_w; }
			set { this.m_fF_w = value; }
		}
		/// <summary>
		/// F_w is already contained in g_TI
		/// </summary>
		public bool bF_wAlreadyConsideredInG_TI
		{
			get { return this.m_bF_wAlreadyConsideredInG_TI; }
			set { this.m_bF_wAlreadyConsideredInG_TI = value; }
		}
		/// <summary>
		/// the U value already includes an unheated space according to DIN EN ISO 6946
		/// </summary>
		public bool bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946
		{
			get { return this.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946; }
			set { this.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946 = value; }
		}
		/// <summary>
		/// layers of the construction (LCA)
		/// </summary>
		public List<LCALayerOfConstruction> LayerOfConstructions
		{
			get { return this.m_LayerOfConstructions; }
			set { this.m_LayerOfConstructions = value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P2Construction(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_iReferenceCount = info.GetInt32("m_iReferenceCount");
			this.m_fU = info.GetSingle("m_fU");
			this.m_falpha = info.GetSingle("m_falpha");
			this.m_fR_si = info.GetSingle("m_fR_si");
			this.m_fR_se = info.GetSingle("m_fR_se");
			this.m_fR_e = info.GetSingle("m_fR_e");
			this.m_bHasTransparentThermalInsulation = info.GetBoolean("m_bHasTransparentThermalInsulation");
			this.m_fg_TI = info.GetSingle("m_fg_TI");
			this.m_fF_F = info.GetSingle("m_fF_F");
			this.m_fF_w = info.GetSingle("m_fF_w");
			this.m_bF_wAlreadyConsideredInG_TI = info.GetBoolean("m_bF_wAlreadyConsideredInG_TI");
			this.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946 = info.GetBoolean("m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946");
			this.m_LayerOfConstructions = (List<LCALayerOfConstruction>)info.GetValue("m_LayerOfConstructions", typeof(List<LCALayerOfConstruction>));
			this.m_SerVersionP2Construction = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP2Construction", this.m_SerVersionP2Construction);
			base.GetObjectData(info, context);
			info.AddValue("m_iReferenceCount", this.m_iReferenceCount);
			info.AddValue("m_fU", this.m_fU);
			info.AddValue("m_falpha", this.m_falpha);
			info.AddValue("m_fR_si", this.m_fR_si);
			info.AddValue("m_fR_se", this.m_fR_se);
			info.AddValue("m_fR_e", this.m_fR_e);
			info.AddValue("m_bHasTransparentThermalInsulation", this.m_bHasTransparentThermalInsulation);
			info.AddValue("m_fg_TI", this.m_fg_TI);
			info.AddValue("m_fF_F", this.m_fF_F);
			info.AddValue("m_fF_w", this.m_fF_w);
			info.AddValue("m_bF_wAlreadyConsideredInG_TI", this.m_bF_wAlreadyConsideredInG_TI);
			info.AddValue("m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946", this.m_bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946);
			info.AddValue("m_LayerOfConstructions", this.m_LayerOfConstructions);
		}
		#endregion
	}
}
