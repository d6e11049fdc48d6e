using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using DIN18599DataModel.LCA;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Window (glazing and frame) of the building. Fenestration systems refer to it by its ID
	/// (P0FenestrationSystem.strWindowID); the building keeps all windows in DIN18599Building.Windows.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0Window : P0BaseClass, ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0Window = 10702;
		#endregion
		#region members
		/// <summary>
		/// reference counter, increased by every fenestration system that uses this window
		/// </summary>
		protected int m_iReferenceCount = 0;
		// light transmittance of the glazing tau_D65,SNA (without solar protection)
		protected float m_ftau_D65_SNA;
		// reduction factor k1 (frame share of the light transmittance)
		protected float m_fk_1;
		// reduction factor k2 (pollution of the glazing)
		protected float m_fk_2;
		// reduction factor k3 (non-perpendicular light incidence)
		protected float m_fk_3;
		// total solar energy transmittance of the glazing g_perpendicular
		protected float m_fg_perpendicular;
		// heat transfer coefficient U_w [W/(m²K)]
		protected float m_fU;
		// frame fraction factor F_F
		protected float m_fF_F;
		// type of glazing according to EnEV (DIN18599Enumerations.EnEVEnums)
		protected short m_enumEnEVGlazingType;
		// LCA data of the glazing
		protected LCACalculationData m_theLCACalculationElements_Glazing;
		// LCA data of the frame
		protected LCACalculationData m_theLCACalculationElements_Frame;
		// LCA data of a second frame material
		protected LCACalculationData m_theLCACalculationElements_Frame2;
		// LCA data of the spacer
		protected LCACalculationData m_theLCACalculationElements_Spacer;
		/// <summary>
		/// further LCA data of the window
		/// </summary>
		protected List<LCACalculationData> m_theAdditionalLCACalculationElements = new List<LCACalculationData>();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0Window()
		{
		}
		/// <summary>
		/// initializing constructor
		/// </summary>
		public P0Window(string pID, string pName)
			: base(pID, pName)
		{
		}
		/// <summary>
		/// initializing constructor with the optical and thermal values
		/// </summary>
		public P0Window(string pID, string pName, float pTau_D65_SNA, float pk_1, float pk_2, float pk_3, float pg_perpendicular, float pU)
			: base(pID, pName)
		{
			this.m_ftau_D65_SNA = pTau_D65_SNA;
			this.m_fk_1 = pk_1;
			this.m_fk_2 = pk_2;
			this.m_fk_3 = pk_3;
			this.m_fg_perpendicular = pg_perpendicular;
			this.m_fU = pU;
		}
		/// <summary>
		/// initializing constructor with the optical and thermal values and the EnEV glazing type
		/// </summary>
		public P0Window(string pID, string pName, float pTau_D65_SNA, float pk_1, float pk_2, float pk_3, float pg_perpendicular, float pU, Int16 penumEnEVGlazingType)
			: this(pID, pName, pTau_D65_SNA, pk_1, pk_2, pk_3, pg_perpendicular, pU)
		{
			this.m_enumEnEVGlazingType = penumEnEVGlazingType;
		}
		/// <summary>
		/// copy constructor
		/// </summary>
		public P0Window(P0Window pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			// The copy starts with the source's reference count, like P0ComponentHVAC.
			this.m_iReferenceCount = pExistingObject.m_iReferenceCount;
			this.m_ftau_D65_SNA = pExistingObject.m_ftau_D65_SNA;
			this.m_fk_1 = pExistingObject.m_fk_1;
			this.m_fk_2 = pExistingObject.m_fk_2;
			this.m_fk_3 = pExistingObject.m_fk_3;
			this.m_fg_perpendicular = pExistingObject.m_fg_perpendicular;
			this.m_fU = pExistingObject.m_fU;
			this.m_fF_F = pExistingObject.m_fF_F;
			this.m_enumEnEVGlazingType = pExistingObject.m_enumEnEVGlazingType;
			if(pExistingObject.m_theLCACalculationElements_Glazing != null)
				this.m_theLCACalculationElements_Glazing = new LCACalculationData(pExistingObject.m_theLCACalculationElements_Glazing);
			if(pExistingObject.m_theLCACalculationElements_Frame != null)
				this.m_theLCACalculationElements_Frame = new LCACalculationData(pExistingObject.m_theLCACalculationElements_Frame);
			if(pExistingObject.m_theLCACalculationElements_Frame2 != null)
				this.m_theLCACalculationElements_Frame2 = new LCACalculationData(pExistingObject.m_theLCACalculationElements_Frame2);
			if(pExistingObject.m_theLCACalculationElements_Spacer != null)
				this.m_theLCACalculationElements_Spacer = new LCACalculationData(pExistingObject.m_theLCACalculationElements_Spacer);
			if (pExistingObject.m_theAdditionalLCACalculationElements != null)
			{
				this.m_theAdditionalLCACalculationElements = new List<LCACalculationData>();
				foreach (LCACalculationData lca in pExistingObject.m_theAdditionalLCACalculationElements)
					this.m_theAdditionalLCACalculationElements.Add(lca.CloneThis());
			}
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0Window(this);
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
		public P0Window CloneThis()
		{
			return new P0Window(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// reference counter, increased by every fenestration system that uses this window
		/// </summary>
		public short iReferenceCount
		{
			get { return (short)this.m_iReferenceCount; }
			set { this.m_iReferenceCount = value; }
		}
		/// <summary>
		/// light transmittance of the glazing tau_D65,SNA (without solar protection)
		/// </summary>
		public float ftau_D65_SNA
		{
			get { return this.m_ftau_D65_SNA; }
			set { this.m_ftau_D65_SNA = value; }
		}
		/// <summary>
		/// reduction factor k1 (frame share of the light transmittance)
		/// </summary>
		public float fk_1
		{
			get { return this.m_fk_1; }
			set { this.m_fk_1 = value; }
		}
		/// <summary>
		/// reduction factor k2 (pollution of the glazing)
		/// </summary>
		public float fk_2
		{
			get { return this.m_fk_2; }
			set { this.m_fk_2 = value; }
		}
		/// <summary>
		/// reduction factor k3 (non-perpendicular light incidence)
		/// </summary>
		public float fk_3
		{
			get { return this.m_fk_3; }
			set { this.m_fk_3 = value; }
		}
		/// <summary>
		/// total solar energy transmittance of the glazing g_perpendicular
		/// </summary>
		public float fg_perpendicular
		{
			get { return this.m_fg_perpendicular; }
			set { this.m_fg_perpendicular = value; }
		}
		/// <summary>
		/// heat transfer coefficient U_w [W/(m²K)]
		/// </summary>
		public float fU
		{
			get { return this.m_fU; }
			set { this.m_fU = value; }
		}
		/// <summary>
		/// frame fraction factor F_F
		/// </summary>
		public float fF_F
		{
			get { return this.m_fF_F; }
			set { this.m_fF_F = value; }
		}
		/// <summary>
		/// type of glazing according to EnEV (DIN18599Enumerations.EnEVEnums)
		/// </summary>
		public short enumEnEVGlazingType
		{
			get { return this.m_enumEnEVGlazingType; }
			set { this.m_enumEnEVGlazingType = value; }
		}
		/// <summary>
		/// LCA data of the glazing
		/// </summary>
		public LCACalculationData theLCACalculationElements_Glazing
		{
			get { return this.m_theLCACalculationElements_Glazing; }
			set { this.m_theLCACalculationElements_Glazing = value; }
		}
		/// <summary>
		/// LCA data of the frame
		/// </summary>
		public LCACalculationData theLCACalculationElements_Frame
		{
			get { return this.m_theLCACalculationElements_Frame; }
			set { this.m_theLCACalculationElements_Frame = value; }
		}
		/// <summary>
		/// LCA data of a second frame material
		/// </summary>
		public LCACalculationData theLCACalculationElements_Frame2
		{
			get { return this.m_theLCACalculationElements_Frame2; }
			set { this.m_theLCACalculationElements_Frame2 = value; }
		}
		/// <summary>
		/// LCA data of the spacer
		/// </summary>
		public LCACalculationData theLCACalculationElements_Spacer
		{
			get { return this.m_theLCACalculationElements_Spacer; }
			set { this.m_theLCACalculationElements_Spacer = value; }
		}
		/// <summary>
		/// further LCA data of the window
		/// </summary>
		public List<LCACalculationData> theAdditionalLCACalculationElements
		{
			get { return this.m_theAdditionalLCACalculationElements; }
			set { this.m_theAdditionalLCACalculationElements = value; }
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0Window(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_iReferenceCount = info.GetInt32("m_iReferenceCount");
			this.m_ftau_D65_SNA = info.GetSingle("m_ftau_D65_SNA");
			this.m_fk_1 = info.GetSingle("m_fk_1");
			this.m_fk_2 = info.GetSingle("m_fk_2");
			this.m_fk_3 = info.GetSingle("m_fk_3");
			this.m_fg_perpendicular = info.GetSingle("m_fg_perpendicular");
			this.m_fU = info.GetSingle("m_fU");
			this.m_fF_F = info.GetSingle("m_fF_F");
			this.m_enumEnEVGlazingType = info.GetInt16("m_enumEnEVGlazingType");
			this.m_theLCACalculationElements_Glazing = (LCACalculationData)info.GetValue("m_theLCACalculationElements_Glazing", typeof(LCACalculationData));
			this.m_theLCACalculationElements_Frame = (LCACalculationData)info.GetValue("m_theLCACalculationElements_Frame", typeof(LCACalculationData));
			this.m_theLCACalculationElements_Frame2 = (LCACalculationData)info.GetValue("m_theLCACalculationElements_Frame2", typeof(LCACalculationData));
			this.m_theLCACalculationElements_Spacer = (LCACalculationData)info.GetValue("m_theLCACalculationElements_Spacer", typeof(LCACalculationData));
			this.m_theAdditionalLCACalculationElements = (List<LCACalculationData>)info.GetValue("m_theAdditionalLCACalculationElements", typeof(List<LCACalculationData>));
			this.m_SerVersionP0Window = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0Window", this.m_SerVersionP0Window);
			base.GetObjectData(info, context);
			info.AddValue("m_iReferenceCount", this.m_iReferenceCount);
			info.AddValue("m_ftau_D65_SNA", this.m_ftau_D65_SNA);
			info.AddValue("m_fk_1", this.m_fk_1);
			info.AddValue("m_fk_2", this.m_fk_2);
			info.AddValue("m_fk_3", this.m_fk_3);
			info.AddValue("m_fg_perpendicular", this.m_fg_perpendicular);
			info.AddValue("m_fU", this.m_fU);
			info.AddValue("m_fF_F", this.m_fF_F);
			info.AddValue("m_enumEnEVGlazingType", this.m_enumEnEVGlazingType);
			info.AddValue("m_theLCACalculationElements_Glazing", this.m_theLCACalculationElements_Glazing);
			info.AddValue("m_theLCACalculationElements_Frame", this.m_theLCACalculationElements_Frame);
			info.AddValue("m_theLCACalculationElements_Frame2", this.m_theLCACalculationElements_Frame2);
			info.AddValue("m_theLCACalculationElements_Spacer", this.m_theLCACalculationElements_Spacer);
			info.AddValue("m_theAdditionalLCACalculationElements", this.m_theAdditionalLCACalculationElements);
		}
		#endregion
	}
}
