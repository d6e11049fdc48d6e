using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P2HeatingCooling;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Transparent fenestration system (window, glazed door, curtain wall, roof light) contained
	/// in a construction element: its size and position, the window and the shading systems it
	/// uses, its obstruction and daylight area and the results of part 2 for it.
	/// </summary>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0FenestrationSystem : P0BaseClass, ISerializable, ICloneable
	{
		#region enumerations
		/// <summary>
		/// which heat transfer coefficient is used for a fenestration system
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumUseWhichHeatTransferCoefficientForFS : short
		{
			Window,
			DesignValue,
			EnEV09,
		}
		/// <summary>
		/// base classes of the fenestration systems according to EnEV 2009, compared with the
		/// system's EnEVEnums.EnEV09FenestrationSystemType; that list has no existing windows, so
		/// their codes follow its last type and no system type is read as one of them
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumEnEV09FenestrationSystemBaseClass : short
		{
			none,
			ExistingWindow = EnEVEnums.EnEV09FenestrationSystemType.ToBeConsideredButNoReferenceValueAvailable + 1,
			ExistingDoorWithGlazing,
		}
		/// <summary>
		/// consideration of thermal bridges for a fenestration system
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumModeThermalBridgeFS : short
		{
			Take_from_CE,
			Without,
			SimpleThermalBridging,
			ExtraLowThermalBridging,
			LowThermalBridging,
			BeiplanBiPV,
			AccordingToDIN13370,
			AccordingToNumericProof,
		}
		/// <summary>
		/// solar protection of a fenestration system
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumFenestrationSolarProtection : short
		{
			None,
			DIN18599_Sonnenschutz,
		}
		#endregion
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0FenestrationSystem = 10702;
		#endregion
		#region members (input, saved)
		// ID of the window in DIN18599Building.Windows
		protected string m_strWindowID = "";
		// ID of the shading system in DIN18599Building.ShadingSystems
		protected string m_ShadingSystemID = "";
		// ID of the shading system used in summer
		protected string m_ShadingSystemIDSummer = "";
		// in summer another shading system is used (ShadingSystemSummer)
		protected bool m_bDifferentShadingSystemsForWinterAndSummer;
		// height of the fenestration system [m]
		protected float m_fh;
		// width of the fenestration system [m]
		protected float m_fw;
		// heat transfer coefficient U_w given for the fenestration system [W/(m²K)]
		protected float m_fU_design;
		// total solar energy transmittance g given for the fenestration system
		protected float m_fg_design;
		// light transmittance tau_D65,SNA given for the fenestration system
		protected float m_ftau_d_65_SNA_design;
		// obstruction index I_V given for the fenestration system
		protected float m_fI_V_design;
		// frame fraction of the outer glazing of a double skin facade or atrium
		protected float m_fF_F_ue;
		// light transmittance of the outer glazing of a double skin facade or atrium
		protected float m_ftau_ue;
		// reduction factor for the shading F_V
		protected float m_fF_V;
		// reduction factor for non-perpendicular irradiation F_w
		protected float m_fF_w;
		// total energy transmittance with activated solar protection g_tot
		protected float m_fg_tot;
		// g_tot of the summer shading system
		protected float m_fg_tot_Summer;
		// g_tot of the winter shading system
		protected float m_fg_tot_Winter;
		// g_tot of the reference building
		protected float m_fg_tot_Reference;
		// g_tot of the reference building in summer
		protected float m_fg_tot_Reference_Summer;
		// g_tot of the reference building in winter
		protected float m_fg_tot_Reference_Winter;
		// calculated surcharge for thermal bridges delta U_WB [W/(m²K)]
		protected float m_fdelta_U_wb_calculated;
		// consideration of thermal bridges for this fenestration system
		protected short m_enumModeThermalBridge;
		// which U value is used
		protected short m_enumUseWhichHeatTransferCoefficient;
		// type of the fenestration system according to EnEV 2009 (EnEVEnums.EnEV09FenestrationSystemType)
		protected short m_enumEnEV09FenestrationSystemType;
		// solar protection (0: none)
		protected short m_enumTypeSolarProtection;
		// solar protection in summer
		protected short m_enumTypeSolarProtection_Summer;
		// solar protection in winter
		protected short m_enumTypeSolarProtection_Winter;
		// calculation of the shading by buildings (P2Enums.CalculationModeShadingByBuildings)
		protected short m_enumCalculationShadingByBuildings;
		// facade model for the daylight calculation of part 4
		protected short m_enumP4FacadeModel;
		// position of the lower left corner in the construction element [m]
		protected Vector m_Origin = new Vector(0f, 0f, 0f);
		// obstruction of the fenestration system (null: none)
		protected P0Obstruction m_Obstruction;
		// daylight area of the fenestration system
		protected P0DaylightArea m_DaylightArea = new P0DaylightArea();
		/// <summary>
		/// window of the fenestration system (resolved from strWindowID)
		/// </summary>
		protected P0Window m_Window;
		/// <summary>
		/// shading system of the fenestration system (resolved from ShadingSystemID)
		/// </summary>
		protected P0ShadingSystem m_P0ShadingSystem;
		/// <summary>
		/// shading system used in summer (resolved from ShadingSystemIDSummer)
		/// </summary>
		protected P0ShadingSystem m_P0ShadingSystemTemporary;
		/// <summary>
		/// construction element that contains the fenestration system
		/// </summary>
		protected P0ConstructionElement m_P0ConstructionElementFather;
		/// <summary>
		/// LCA data of the fenestration system
		/// </summary>
		protected List<LCACalculationData> m_theLCACalculationElements = new List<LCACalculationData>();
		/// <summary>
		/// area of the fenestration system [m²]
		/// </summary>
		protected float m_fArea;
		/// <summary>
		/// number of equal fenestration systems
		/// </summary>
		protected int m_iQuantity = 1;
		/// <summary>
		/// number of windows in the fenestration system
		/// </summary>
		protected int m_iQuantityWindows = 1;
		/// <summary>
		/// inclination [°] and azimuth [°] of the fenestration system
		/// </summary>
		protected float m_fInclination;
		protected float m_fAzimuth;
		/// <summary>
		/// orientation vector of the fenestration system
		/// </summary>
		protected Vector m_VectorOrientation = new Vector(0f, 0f, 0f);
		/// <summary>
		/// index of the shading system
		/// </summary>
		protected int m_iShadingSystemIndex;
		/// <summary>
		/// zone, room and parent room of a fenestration system that belongs to a room model
		/// (not used by the zone model, kept for the roof lights)
		/// </summary>
		[NonSerialized]
		protected P0Zone m_P0Zone;
		[NonSerialized]
		protected P0BaseClass m_P0Room;
		[NonSerialized]
		protected P0BaseClass m_P0RoomFather;
		#endregion
		#region members (results, not saved)
		// parameters of part 2 for the fenestration system
		[NonSerialized]
		protected P2ResultsParameterFenestrationSystem m_ResultsParameter = new P2ResultsParameterFenestrationSystem();
		// results for the first zone of its construction element
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsFs_Zone1 = new P2ResultsTransmissionAndSolar();
		// results for the second zone of its construction element
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsFs_Zone2 = new P2ResultsTransmissionAndSolar();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0FenestrationSystem()
		{
		}
		/// <summary>
		/// initializing constructor for a fenestration system in a construction element
		/// </summary>
		internal P0FenestrationSystem(string pID, string pName, P0ConstructionElement pContainedIn)
			: base(pID, pName)
		{
			this.m_P0ConstructionElementFather = pContainedIn;
			if (pContainedIn != null)
				this.m_Building = pContainedIn.Building;
		}
		/// <summary>
		/// copy constructor; the references into the building are resolved again by
		/// DIN18599Building when the whole building is copied. The results start empty.
		/// </summary>
		public P0FenestrationSystem(P0FenestrationSystem pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_strWindowID = pExistingObject.m_strWindowID;
			this.m_ShadingSystemID = pExistingObject.m_ShadingSystemID;
			this.m_ShadingSystemIDSummer = pExistingObject.m_ShadingSystemIDSummer;
			this.m_Window = pExistingObject.m_Window;
			this.m_P0ShadingSystem = pExistingObject.m_P0ShadingSystem;
			this.m_P0ShadingSystemTemporary = pExistingObject.m_P0ShadingSystemTemporary;
			this.m_P0ConstructionElementFather = pExistingObject.m_P0ConstructionElementFather;
			this.m_fArea = pExistingObject.m_fArea;
			this.m_iQuantity = pExistingObject.m_iQuantity;
			this.m_iQuantityWindows = pExistingObject.m_iQuantityWindows;
			this.m_fInclination = pExistingObject.m_fInclination;
			this.m_fAzimuth = pExistingObject.m_fAzimuth;
			this.m_iShadingSystemIndex = pExistingObject.m_iShadingSystemIndex;
			if (pExistingObject.m_VectorOrientation != null)
				this.m_VectorOrientation = new Vector(pExistingObject.m_VectorOrientation);
			this.m_bDifferentShadingSystemsForWinterAndSummer = pExistingObject.m_bDifferentShadingSystemsForWinterAndSummer;
			this.m_fh = pExistingObject.m_fh;
			this.m_fw = pExistingObject.m_fw;
			this.m_fU_design = pExistingObject.m_fU_design;
			this.m_fg_design = pExistingObject.m_fg_design;
			this.m_ftau_d_65_SNA_design = pExistingObject.m_ftau_d_65_SNA_design;
			this.m_fI_V_design = pExistingObject.m_fI_V_design;
			this.m_fF_F_ue = pExistingObject.m_fF_F_ue;
			this.m_ftau_ue = pExistingObject.m_ftau_ue;
			this.m_fF_V = pExistingObject.m_fF_V;
			this.m_fF_w = pExistingObject.m_fF_w;
			this.m_fg_tot = pExistingObject.m_fg_tot;
			this.m_fg_tot_Summer = pExistingObject.m_fg_tot_Summer;
			this.m_fg_tot_Winter = pExistingObject.m_fg_tot_Winter;
			this.m_fg_tot_Reference = pExistingObject.m_fg_tot_Reference;
			this.m_fg_tot_Reference_Summer = pExistingObject.m_fg_tot_Reference_Summer;
			this.m_fg_tot_Reference_Winter = pExistingObject.m_fg_tot_Reference_Winter;
			this.m_fdelta_U_wb_calculated = pExistingObject.m_fdelta_U_wb_calculated;
			this.m_enumModeThermalBridge = pExistingObject.m_enumModeThermalBridge;
			this.m_enumUseWhichHeatTransferCoefficient = pExistingObject.m_enumUseWhichHeatTransferCoefficient;
			this.m_enumEnEV09FenestrationSystemType = pExistingObject.m_enumEnEV09FenestrationSystemType;
			this.m_enumTypeSolarProtection = pExistingObject.m_enumTypeSolarProtection;
			this.m_enumTypeSolarProtection_Summer = pExistingObject.m_enumTypeSolarProtection_Summer;
			this.m_enumTypeSolarProtection_Winter = pExistingObject.m_enumTypeSolarProtection_Winter;
			this.m_enumCalculationShadingByBuildings = pExistingObject.m_enumCalculationShadingByBuildings;
			this.m_enumP4FacadeModel = pExistingObject.m_enumP4FacadeModel;
			if(pExistingObject.m_Origin != null)
				this.m_Origin = new Vector(pExistingObject.m_Origin);
			if(pExistingObject.m_Obstruction != null)
				this.m_Obstruction = new P0Obstruction(pExistingObject.m_Obstruction);
			if(pExistingObject.m_DaylightArea != null)
				this.m_DaylightArea = new P0DaylightArea(pExistingObject.m_DaylightArea);
			if (pExistingObject.m_theLCACalculationElements != null)
			{
				this.m_theLCACalculationElements = new List<LCACalculationData>();
				foreach (LCACalculationData lca in pExistingObject.m_theLCACalculationElements)
					this.m_theLCACalculationElements.Add(lca.CloneThis());
			}
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0FenestrationSystem(this);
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
		public P0FenestrationSystem CloneThis()
		{
			return new P0FenestrationSystem(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// construction element that contains the fenestration system
		/// </summary>
		[XmlIgnore]
		public P0ConstructionElement ContainedIn
		{
			get { return this.m_P0ConstructionElementFather; }
			set { this.m_P0ConstructionElementFather = value; }
		}
		/// <summary>
		/// area of the fenestration system [m²]
		/// </summary>
		public float fA
		{
			get { return this.m_fArea; }
			set { this.m_fArea = value; }
		}
		/// <summary>
		/// ID of the window; the window is looked up in the building
		/// </summary>
		public string strWindowID
		{
			get { return this.m_strWindowID; }
			set
			{
				if (this.m_Building == null)
				{
					this.m_strWindowID = value;
					return;
				}
				this.Window = this.m_Building.GetWindow(value);
				this.m_strWindowID = value;
			}
		}
		/// <summary>
		/// window of the fenestration system; setting it counts the reference of the window
		/// </summary>
		[XmlIgnore]
		public P0Window Window
		{
			get { return this.m_Window; }
			set
			{
				// the old window is looked up by ID in the building, so a copied fenestration
				// system does not change the count of the window of the source building
				if (this.m_Building != null && !string.IsNullOrEmpty(this.m_strWindowID))
				{
					P0Window oldWindow = this.m_Building.GetWindow(this.m_strWindowID);
					if (oldWindow != null)
						oldWindow.iReferenceCount--;
				}
				this.m_Window = value;
				this.m_strWindowID = (value == null) ? "" : value.strObjectID;
				if (value != null)
					value.iReferenceCount++;
			}
		}
		/// <summary>
		/// ID of the shading system; the shading system is looked up in the building
		/// </summary>
		public string ShadingSystemID
		{
			get { return this.m_ShadingSystemID; }
			set
			{
				if (this.m_Building == null)
				{
					this.m_ShadingSystemID = value;
					return;
				}
				this.ShadingSystem = string.IsNullOrEmpty(value) ? null : this.m_Building.GetShadingSystem(value);
				this.m_ShadingSystemID = value;
			}
		}
		/// <summary>
		/// shading system of the fenestration system; setting it counts the reference
		/// </summary>
		[XmlIgnore]
		public P0ShadingSystem ShadingSystem
		{
			get { return this.m_P0ShadingSystem; }
			set
			{
				this.ReleaseShadingSystem(this.m_ShadingSystemID);
				this.m_P0ShadingSystem = value;
				this.m_ShadingSystemID = (value == null) ? "" : value.strObjectID;
				if (value != null)
					value.iReferenceCount++;
			}
		}
		/// <summary>
		/// ID of the shading system used in summer; it is looked up in the building
		/// </summary>
		public string ShadingSystemIDSummer
		{
			get { return this.m_ShadingSystemIDSummer; }
			set
			{
				if (this.m_Building == null)
				{
					this.m_ShadingSystemIDSummer = value;
					return;
				}
				this.ShadingSystemSummer = string.IsNullOrEmpty(value) ? null : this.m_Building.GetShadingSystem(value);
				this.m_ShadingSystemIDSummer = value;
			}
		}
		/// <summary>
		/// shading system used in summer; setting it counts the reference
		/// </summary>
		[XmlIgnore]
		public P0ShadingSystem ShadingSystemSummer
		{
			get { return this.m_P0ShadingSystemTemporary; }
			set
			{
				this.ReleaseShadingSystem(this.m_ShadingSystemIDSummer);
				this.m_P0ShadingSystemTemporary = value;
				this.m_ShadingSystemIDSummer = (value == null) ? "" : value.strObjectID;
				if (value != null)
					value.iReferenceCount++;
			}
		}
		/// <summary>
		/// type of the fenestration system according to EnEV 2009
		/// </summary>
		public EnEVEnums.EnEV09FenestrationSystemType enEnEV09FenestrationSystemType
		{
			get { return (EnEVEnums.EnEV09FenestrationSystemType)this.m_enumEnEV09FenestrationSystemType; }
			set { this.m_enumEnEV09FenestrationSystemType = (short)value; }
		}
		/// <summary>
		/// LCA data of the fenestration system
		/// </summary>
		public List<LCACalculationData> theLCACalculationElements
		{
			get { return this.m_theLCACalculationElements; }
			set { this.m_theLCACalculationElements = value; }
		}
		/// <summary>
		/// in summer another shading system is used (ShadingSystemSummer)
		/// </summary>
		public bool bDifferentShadingSystemsForWinterAndSummer
		{
			get { return this.m_bDifferentShadingSystemsForWinterAndSummer; }
			set { this.m_bDifferentShadingSystemsForWinterAndSummer = value; }
		}
		/// <summary>
		/// height of the fenestration system [m]
		/// </summary>
		public float fh
		{
			get { return this.m_fh; }
			set { this.m_fh = value; }
		}
		/// <summary>
		/// width of the fenestration system [m]
		/// </summary>
		public float fw
		{
			get { return this.m_fw; }
			set { this.m_fw = value; }
		}
		/// <summary>
		/// heat transfer coefficient U_w given for the fenestration system [W/(m²K)]
		/// </summary>
		public float fU_design
		{
			get { return this.m_fU_design; }
			set { this.m_fU_design = value; }
		}
		/// <summary>
		/// total solar energy transmittance g given for the fenestration system
		/// </summary>
		public float fg_design
		{
			get { return this.m_fg_design; }
			set { this.m_fg_design = value; }
		}
		/// <summary>
		/// light transmittance tau_D65,SNA given for the fenestration system
		/// </summary>
		public float ftau_d_65_SNA_design
		{
			get { return this.m_ftau_d_65_SNA_design; }
			set { this.m_ftau_d_65_SNA_design = value; }
		}
		/// <summary>
		/// obstruction index I_V given for the fenestration system
		/// </summary>
		public float fI_V_design
		{
			get { return this.m_fI_V_design; }
			set { this.m_fI_V_design = value; }
		}
		/// <summary>
		/// frame fraction of the outer glazing of a double skin facade or atrium
		/// </summary>
		public float fF_F_ue
		{
			get { return this.m_fF_F_ue; }
			set { this.m_fF_F_ue = value; }
		}
		/// <summary>
		/// light transmittance of the outer glazing of a double skin facade or atrium
		/// </summary>
		public float ftau_ue
		{
			get { return this.m_ftau_ue; }
			set { this.m_ftau_ue = value; }
		}
		/// <summary>
		/// reduction factor for the shading F_V
		/// </summary>
		public float fF_V
		{
			get { return this.m_fF_V; }
			set { this.m_fF_V = value; }
		}
		/// <summary>
		/// reduction factor for non-perpendicular irradiation F_w
		/// </summary>
		public float fF_w
		{
			get { return this.m_fF_w; }
			set { this.m_fF_w = value; }
		}
		/// <summary>
		/// total energy transmittance with activated solar protection g_tot
		/// </summary>
		public float fg_tot
		{
			get { return this.m_fg_tot; }
			set { this.m_fg_tot = value; }
		}
		/// <summary>
		/// g_tot of the summer shading system
		/// </summary>
		public float fg_tot_Summer
		{
			get { return this.m_fg_tot_Summer; }
			set { this.m_fg_tot_Summer = value; }
		}
		/// <summary>
		/// g_tot of the winter shading system
		/// </summary>
		public float fg_tot_Winter
		{
			get { return this.m_fg_tot_Winter; }
			set { this.m_fg_tot_Winter = value; }
		}
		/// <summary>
		/// g_tot of the reference building
		/// </summary>
		public float fg_tot_Reference
		{
			get { return this.m_fg_tot_Reference; }
			set { this.m_fg_tot_Reference = value; }
		}
		/// <summary>
		/// g_tot of the reference building in summer
		/// </summary>
		public float fg_tot_Reference_Summer
		{
			get { return this.m_fg_tot_Reference_Summer; }
			set { this.m_fg_tot_Reference_Summer = value; }
		}
		/// <summary>
		/// g_tot of the reference building in winter
		/// </summary>
		public float fg_tot_Reference_Winter
		{
			get { return this.m_fg_tot_Reference_Winter; }
			set { this.m_fg_tot_Reference_Winter = value; }
		}
		/// <summary>
		/// calculated surcharge for thermal bridges delta U_WB [W/(m²K)]
		/// </summary>
		public float fdelta_U_wb_calculated
		{
			get { return this.m_fdelta_U_wb_calculated; }
			set { this.m_fdelta_U_wb_calculated = value; }
		}
		/// <summary>
		/// consideration of thermal bridges for this fenestration system
		/// </summary>
		public short enumModeThermalBridge
		{
			get { return this.m_enumModeThermalBridge; }
			set { this.m_enumModeThermalBridge = value; }
		}
		/// <summary>
		/// which U value is used
		/// </summary>
		public short enumUseWhichHeatTransferCoefficient
		{
			get { return this.m_enumUseWhichHeatTransferCoefficient; }
			set { this.m_enumUseWhichHeatTransferCoefficient = value; }
		}
		/// <summary>
		/// type of the fenestration system according to EnEV 2009 (EnEVEnums.EnEV09FenestrationSystemType)
		/// </summary>
		public short enumEnEV09FenestrationSystemType
		{
			get { return this.m_enumEnEV09FenestrationSystemType; }
			set { this.m_enumEnEV09FenestrationSystemType = value; }
		}
		/// <summary>
		/// solar protection (0: none)
		/// </summary>
		public short enumTypeSolarProtection
		{
			get { return this.m_enumTypeSolarProtection; }
			set { this.m_enumTypeSolarProtection = value; }
		}
		/// <summary>
		/// solar protection in summer
		/// </summary>
		public short enumTypeSolarProtection_Summer
		{
			get { return this.m_enumTypeSolarProtection_Summer; }
			set { this.m_enumTypeSolarProtection_Summer = value; }
		}
		/// <summary>
		/// solar protection in winter
		/// </summary>
		public short enumTypeSolarProtection_Winter
		{
			get { return this.m_enumTypeSolarProtection_Winter; }
			set { this.m_enumTypeSolarProtection_Winter = value; }
		}
		/// <summary>
		/// calculation of the shading by buildings (P2Enums.CalculationModeShadingByBuildings)
		/// </summary>
		public short enumCalculationShadingByBuildings
		{
			get { return this.m_enumCalculationShadingByBuildings; }
			set { this.m_enumCalculationShadingByBuildings = value; }
		}
		/// <summary>
		/// facade model for the daylight calculation of part 4
		/// </summary>
		public short enumP4FacadeModel
		{
			get { return this.m_enumP4FacadeModel; }
			set { this.m_enumP4FacadeModel = value; }
		}
		/// <summary>
		/// position of the lower left corner in the construction element [m]
		/// </summary>
		public Vector Origin
		{
			get { return this.m_Origin; }
			set { this.m_Origin = value; }
		}
		/// <summary>
		/// obstruction of the fenestration system (null: none)
		/// </summary>
		public P0Obstruction Obstruction
		{
			get { return this.m_Obstruction; }
			set { this.m_Obstruction = value; }
		}
		/// <summary>
		/// daylight area of the fenestration system
		/// </summary>
		public P0DaylightArea DaylightArea
		{
			get { return this.m_DaylightArea; }
			set { this.m_DaylightArea = value; }
		}
		/// <summary>
		/// parameters of part 2 for the fenestration system
		/// </summary>
		public P2ResultsParameterFenestrationSystem ResultsParameter
		{
			get { return this.m_ResultsParameter; }
			set { this.m_ResultsParameter = value; }
		}
		/// <summary>
		/// results for the first zone of its construction element
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsFs_Zone1
		{
			get { return this.m_ResultsFs_Zone1; }
			set { this.m_ResultsFs_Zone1 = value; }
		}
		/// <summary>
		/// results for the second zone of its construction element
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsFs_Zone2
		{
			get { return this.m_ResultsFs_Zone2; }
			set { this.m_ResultsFs_Zone2 = value; }
		}
		#endregion
		#region methods
		/// <summary>
		/// results of the fenestration system for the zone pZoneID (a zone of its construction
		/// element)
		/// </summary>
		public P2ResultsTransmissionAndSolar GetResultsForFs(string pZoneID)
		{
			if (this.m_P0ConstructionElementFather != null && pZoneID == this.m_P0ConstructionElementFather.strAdjacentZoneID2 && pZoneID != this.m_P0ConstructionElementFather.strAdjacentZoneID1)
				return this.m_ResultsFs_Zone2;
			return this.m_ResultsFs_Zone1;
		}
		/// <summary>
		/// counts the reference of the shading system with this ID in the building off
		/// </summary>
		private void ReleaseShadingSystem(string pShadingSystemID)
		{
			if (this.m_Building == null || string.IsNullOrEmpty(pShadingSystemID))
				return;
			P0ShadingSystem oldShadingSystem = this.m_Building.GetShadingSystem(pShadingSystemID);
			if (oldShadingSystem != null)
				oldShadingSystem.iReferenceCount--;
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0FenestrationSystem(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_Window = (P0Window)info.GetValue("m_Window", typeof(P0Window));
			this.m_P0ShadingSystem = (P0ShadingSystem)info.GetValue("m_P0ShadingSystem", typeof(P0ShadingSystem));
			this.m_P0ShadingSystemTemporary = (P0ShadingSystem)info.GetValue("m_P0ShadingSystemTemporary", typeof(P0ShadingSystem));
			this.m_P0ConstructionElementFather = (P0ConstructionElement)info.GetValue("m_P0ConstructionElementFather", typeof(P0ConstructionElement));
			this.m_theLCACalculationElements = (List<LCACalculationData>)info.GetValue("m_theLCACalculationElements", typeof(List<LCACalculationData>));
			this.m_fArea = info.GetSingle("m_fArea");
			this.m_iQuantity = info.GetInt32("m_iQuantity");
			this.m_iQuantityWindows = info.GetInt32("m_iQuantityWindows");
			this.m_fInclination = info.GetSingle("m_fInclination");
			this.m_fAzimuth = info.GetSingle("m_fAzimuth");
			this.m_iShadingSystemIndex = info.GetInt32("m_iShadingSystemIndex");
			this.m_VectorOrientation = (Vector)info.GetValue("m_VectorOrientation", typeof(Vector));
			this.m_strWindowID = info.GetString("m_strWindowID");
			this.m_ShadingSystemID = info.GetString("m_ShadingSystemID");
			this.m_ShadingSystemIDSummer = info.GetString("m_ShadingSystemIDSummer");
			this.m_bDifferentShadingSystemsForWinterAndSummer = info.GetBoolean("m_bDifferentShadingSystemsForWinterAndSummer");
			this.m_fh = info.GetSingle("m_fh");
			this.m_fw = info.GetSingle("m_fw");
			this.m_fU_design = info.GetSingle("m_fU_design");
			this.m_fg_design = info.GetSingle("m_fg_design");
			this.m_ftau_d_65_SNA_design = info.GetSingle("m_ftau_d_65_SNA_design");
			this.m_fI_V_design = info.GetSingle("m_fI_V_design");
			this.m_fF_F_ue = info.GetSingle("m_fF_F_ue");
			this.m_ftau_ue = info.GetSingle("m_ftau_ue");
			this.m_fF_V = info.GetSingle("m_fF_V");
			this.m_fF_w = info.GetSingle("m_fF_w");
			this.m_fg_tot = info.GetSingle("m_fg_tot");
			this.m_fg_tot_Summer = info.GetSingle("m_fg_tot_Summer");
			this.m_fg_tot_Winter = info.GetSingle("m_fg_tot_Winter");
			this.m_fg_tot_Reference = info.GetSingle("m_fg_tot_Reference");
			this.m_fg_tot_Reference_Summer = info.GetSingle("m_fg_tot_Reference_Summer");
			this.m_fg_tot_Reference_Winter = info.GetSingle("m_fg_tot_Reference_Winter");
			this.m_fdelta_U_wb_calculated = info.GetSingle("m_fdelta_U_wb_calculated");
			this.m_enumModeThermalBridge = info.GetInt16("m_enumModeThermalBridge");
			this.m_enumUseWhichHeatTransferCoefficient = info.GetInt16("m_enumUseWhichHeatTransferCoefficient");
			this.m_enumEnEV09FenestrationSystemType = info.GetInt16("m_enumEnEV09FenestrationSystemType");
			this.m_enumTypeSolarProtection = info.GetInt16("m_enumTypeSolarProtection");
			this.m_enumTypeSolarProtection_Summer = info.GetInt16("m_enumTypeSolarProtection_Summer");
			this.m_enumTypeSolarProtection_Winter = info.GetInt16("m_enumTypeSolarProtection_Winter");
			this.m_enumCalculationShadingByBuildings = info.GetInt16("m_enumCalculationShadingByBuildings");
			this.m_enumP4FacadeModel = info.GetInt16("m_enumP4FacadeModel");
			this.m_Origin = (Vector)info.GetValue("m_Origin", typeof(Vector));
			this.m_Obstruction = (P0Obstruction)info.GetValue("m_Obstruction", typeof(P0Obstruction));
			this.m_DaylightArea = (P0DaylightArea)info.GetValue("m_DaylightArea", typeof(P0DaylightArea));
			this.m_SerVersionP0FenestrationSystem = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0FenestrationSystem", this.m_SerVersionP0FenestrationSystem);
			base.GetObjectData(info, context);
			info.AddValue("m_Window", this.m_Window);
			info.AddValue("m_P0ShadingSystem", this.m_P0ShadingSystem);
			info.AddValue("m_P0ShadingSystemTemporary", this.m_P0ShadingSystemTemporary);
			info.AddValue("m_P0ConstructionElementFather", this.m_P0ConstructionElementFather);
			info.AddValue("m_theLCACalculationElements", this.m_theLCACalculationElements);
			info.AddValue("m_fArea", this.m_fArea);
			info.AddValue("m_iQuantity", this.m_iQuantity);
			info.AddValue("m_iQuantityWindows", this.m_iQuantityWindows);
			info.AddValue("m_fInclination", this.m_fInclination);
			info.AddValue("m_fAzimuth", this.m_fAzimuth);
			info.AddValue("m_iShadingSystemIndex", this.m_iShadingSystemIndex);
			info.AddValue("m_VectorOrientation", this.m_VectorOrientation);
			info.AddValue("m_strWindowID", this.m_strWindowID);
			info.AddValue("m_ShadingSystemID", this.m_ShadingSystemID);
			info.AddValue("m_ShadingSystemIDSummer", this.m_ShadingSystemIDSummer);
			info.AddValue("m_bDifferentShadingSystemsForWinterAndSummer", this.m_bDifferentShadingSystemsForWinterAndSummer);
			info.AddValue("m_fh", this.m_fh);
			info.AddValue("m_fw", this.m_fw);
			info.AddValue("m_fU_design", this.m_fU_design);
			info.AddValue("m_fg_design", this.m_fg_design);
			info.AddValue("m_ftau_d_65_SNA_design", this.m_ftau_d_65_SNA_design);
			info.AddValue("m_fI_V_design", this.m_fI_V_design);
			info.AddValue("m_fF_F_ue", this.m_fF_F_ue);
			info.AddValue("m_ftau_ue", this.m_ftau_ue);
			info.AddValue("m_fF_V", this.m_fF_V);
			info.AddValue("m_fF_w", this.m_fF_w);
			info.AddValue("m_fg_tot", this.m_fg_tot);
			info.AddValue("m_fg_tot_Summer", this.m_fg_tot_Summer);
			info.AddValue("m_fg_tot_Winter", this.m_fg_tot_Winter);
			info.AddValue("m_fg_tot_Reference", this.m_fg_tot_Reference);
			info.AddValue("m_fg_tot_Reference_Summer", this.m_fg_tot_Reference_Summer);
			info.AddValue("m_fg_tot_Reference_Winter", this.m_fg_tot_Reference_Winter);
			info.AddValue("m_fdelta_U_wb_calculated", this.m_fdelta_U_wb_calculated);
			info.AddValue("m_enumModeThermalBridge", this.m_enumModeThermalBridge);
			info.AddValue("m_enumUseWhichHeatTransferCoefficient", this.m_enumUseWhichHeatTransferCoefficient);
			info.AddValue("m_enumEnEV09FenestrationSystemType", this.m_enumEnEV09FenestrationSystemType);
			info.AddValue("m_enumTypeSolarProtection", this.m_enumTypeSolarProtection);
			info.AddValue("m_enumTypeSolarProtection_Summer", this.m_enumTypeSolarProtection_Summer);
			info.AddValue("m_enumTypeSolarProtection_Winter", this.m_enumTypeSolarProtection_Winter);
			info.AddValue("m_enumCalculationShadingByBuildings", this.m_enumCalculationShadingByBuildings);
			info.AddValue("m_enumP4FacadeModel", this.m_enumP4FacadeModel);
			info.AddValue("m_Origin", this.m_Origin);
			info.AddValue("m_Obstruction", this.m_Obstruction);
			info.AddValue("m_DaylightArea", this.m_DaylightArea);
		}
		#endregion
	}
}
