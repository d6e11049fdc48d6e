using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P2HeatingCooling;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Construction element (wall, roof, floor, ...) that encloses a zone (DIN V 18599-2): its
	/// area, orientation and inclination, the zones or the ambient it lies between, its
	/// construction, the fenestration systems it contains and the results of part 2 for it.
	/// </summary>
	/// <remarks>
	/// <para>
	/// An element between two zones is held by both zones under the same ID. Its two zone IDs
	/// are counted as a shared construction element in DIN18599Building.ZoneInterrelation.
	/// </para>
	/// </remarks>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0ConstructionElement : P0BaseClass, ISerializable, ICloneable
	{
		#region enumerations
		/// <summary>
		/// consideration of thermal bridges for a construction element
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumModeThermalBridgeCE : short
		{
			Take_from_Zone,
			Without,
			SimpleThermalBridging,
			ExtraLowThermalBridging,
			LowThermalBridging,
			BeiplanBiPV,
			AccordingToDIN13370,
			AccordingToNumericProof,
		}
		/// <summary>
		/// which heat transfer coefficient is used for a construction element
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumUseWhichHeatTransferCoefficientForCE : short
		{
			Construction,
			DesignValue,
			EnEV09,
		}
		/// <summary>
		/// base classes of the construction elements according to EnEV 2009, compared with the
		/// element's EnEVEnums.EnEV09ConstructionElementType; that list has no existing elements,
		/// so their codes follow its last type and no element type is read as one of them
		/// </summary>
		[System.Runtime.InteropServices.ComVisible(true)]
		public enum enumEnEV09BaseClass : short
		{
			none,
			ExistingWall = EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU + 1,
			ExistingCeiling,
			ExistingWindow,
			ExistingUpperFloor,
		}
		#endregion
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0ConstructionElement = 10702;
		#endregion
		#region members (input, saved)
		// ID of the zone on the first side of the element
		protected string m_strAdjacentZoneID1 = "";
		// ID of the zone on the second side of the element (empty if it lies outside the zones)
		protected string m_strAdjacentZoneID2 = "";
		// what the element lies between (P2Enums.AdjacentTo)
		protected short m_enumAdjacentTo = (short)P2Enums.AdjacentTo.ZoneOutside;
		// ID of the construction of the element in DIN18599Building.Constructions
		protected string m_ConstructionID = "";
		// area of the element [m²] (including the fenestration systems it contains)
		protected float m_fA;
		// inclination of the element [°]
		protected float m_fIncline;
		// inclination class of the element (P0Enums.Inclines)
		protected short m_enumIncline;
		// orientation of the element (P0Enums.Orientations)
		protected short m_enumOrientation;
		// orientation of its fenestration systems for part 4 if it differs from the element
		protected short m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4 = (short)P0Enums.Orientations.NotDefined;
		// heat transfer coefficient U given for the element [W/(m²K)]
		protected float m_fU_design;
		// solar absorption coefficient alpha of the outer surface
		protected float m_falpha;
		// emissivity epsilon of the outer surface
		protected float m_fepsilon;
		// the element is a large component (curtain wall); its fenestration systems are treated as one
		protected bool m_bIsLargeComponent;
		// use the absorption coefficient of dark roofs for the EnEV reference
		protected bool m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV;
		// which U value is used (P2Enums.UseWhichHeatTransferCoefficient)
		protected short m_enumUseWhichHeatTransferCoefficient;
		// consideration of thermal bridges for this element
		protected short m_enumModeThermalBridge;
		// calculated surcharge for thermal bridges delta U_WB [W/(m²K)]
		protected float m_fdelta_U_wb_calculated;
		// the element is not part of the area for the thermal bridge surcharge
		protected bool m_bExcludeThisForHeatTransferringAreaForHeatBridges;
		// type of the element (P2Enums.TypeOfConstructionElement)
		protected short m_enumTypeOfConstructionElement;
		// type of the element according to EnEV 2009 (EnEVEnums.EnEV09ConstructionElementType)
		protected short m_enumEnEV09ConstructionElementType;
		// area of a ground element deeper than 5 m that is not counted for EnEV [m²]
		protected float m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
		// U value of a ground element used for the mean U value [W/(m²K)]
		protected float m_fUValueForUMean_CEsToGround;
		// an external door or gate is counted like a roof light for BEG
		protected bool m_bConsiderExternalDoorsOrGateAsRoofLightForBEG;
		// cost group according to DIN 276 (LCA)
		protected short m_sCostGroupDIN276;
		// the element is existing construction for cost group 300 (LCA)
		protected bool m_ConsideredAsExistingForKG300_LCA;
		// the element is new construction for cost group 300 (LCA)
		protected bool m_ConsideredAsNewForKG300_LCA;
		// temperature correction factor F_x of the element
		protected P2TemperatureCorrectionFactor m_Fx = new P2TemperatureCorrectionFactor();
		// input for the heat transfer to ground (DIN EN ISO 13370)
		protected DIN13370GroundPropertiesConstructionElement m_DIN13370Ground = new DIN13370GroundPropertiesConstructionElement();
		// heat transfer to ground of the element (DIN EN ISO 13370)
		protected P2HeatTransmissionCoefficientDIN13370 m_HeatTransferToGroundProperty;
		// heat transfer to ground of the element in the reference building
		protected P2HeatTransmissionCoefficientDIN13370 m_HeatTransferToGroundProperty_ReferenceBuilding;
		// transparent thermal insulation of the element
		protected P2TransparentThermalInsulation m_TransparentThermalInsulation = new P2TransparentThermalInsulation();
		// fenestration systems contained in the element (P0FenestrationSystem)
		protected SOLRETECArrayList m_FenestrationSystems = new SOLRETECArrayList();
		// linear thermal bridges of the element (P2LinearThermalBridge)
		protected SOLRETECArrayList m_LinearThermalBridges = new SOLRETECArrayList();
		/// <summary>
		/// construction of the element (resolved from ConstructionID)
		/// </summary>
		protected P2Construction m_Construction;
		/// <summary>
		/// LCA data of the element
		/// </summary>
		protected List<LCACalculationData> m_theLCACalculationElements = new List<LCACalculationData>();
		#endregion
		#region members (results, not saved)
		// parameters of part 2 for the element
		[NonSerialized]
		protected P2ResultsParameterConstructionElement m_ResultsParameter = new P2ResultsParameterConstructionElement();
		// results of the opaque element for the first zone
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsCe_Zone1 = new P2ResultsTransmissionAndSolar();
		// results of the opaque element for the second zone
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsCe_Zone2 = new P2ResultsTransmissionAndSolar();
		// results of the element with its fenestration systems for the first zone
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsCeFs_Zone1 = new P2ResultsTransmissionAndSolar();
		// results of the element with its fenestration systems for the second zone
		[NonSerialized]
		protected P2ResultsTransmissionAndSolar m_ResultsCeFs_Zone2 = new P2ResultsTransmissionAndSolar();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0ConstructionElement()
		{
		}
		/// <summary>
		/// initializing constructor
		/// </summary>
		public P0ConstructionElement(DIN18599Building pBuilding, string pID, string pName)
			: base(pBuilding, pID, pName)
		{
		}
		/// <summary>
		/// copy constructor; the construction and the fenestration systems are copied, the
		/// references into the building are resolved again by DIN18599Building when the whole
		/// building is copied. The results start empty.
		/// </summary>
		public P0ConstructionElement(P0ConstructionElement pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			this.m_strAdjacentZoneID1 = pExistingObject.m_strAdjacentZoneID1;
			this.m_strAdjacentZoneID2 = pExistingObject.m_strAdjacentZoneID2;
			this.m_ConstructionID = pExistingObject.m_ConstructionID;
			this.m_Construction = pExistingObject.m_Construction;
			this.m_enumAdjacentTo = pExistingObject.m_enumAdjacentTo;
			this.m_fA = pExistingObject.m_fA;
			this.m_fIncline = pExistingObject.m_fIncline;
			this.m_enumIncline = pExistingObject.m_enumIncline;
			this.m_enumOrientation = pExistingObject.m_enumOrientation;
			this.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4 = pExistingObject.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4;
			this.m_fU_design = pExistingObject.m_fU_design;
			this.m_falpha = pExistingObject.m_falpha;
			this.m_fepsilon = pExistingObject.m_fepsilon;
			this.m_bIsLargeComponent = pExistingObject.m_bIsLargeComponent;
			this.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV = pExistingObject.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV;
			this.m_enumUseWhichHeatTransferCoefficient = pExistingObject.m_enumUseWhichHeatTransferCoefficient;
			this.m_enumModeThermalBridge = pExistingObject.m_enumModeThermalBridge;
			this.m_fdelta_U_wb_calculated = pExistingObject.m_fdelta_U_wb_calculated;
			this.m_bExcludeThisForHeatTransferringAreaForHeatBridges = pExistingObject.m_bExcludeThisForHeatTransferringAreaForHeatBridges;
			this.m_enumTypeOfConstructionElement = pExistingObject.m_enumTypeOfConstructionElement;
			this.m_enumEnEV09ConstructionElementType = pExistingObject.m_enumEnEV09ConstructionElementType;
			this.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m = pExistingObject.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
			this.m_fUValueForUMean_CEsToGround = pExistingObject.m_fUValueForUMean_CEsToGround;
			this.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG = pExistingObject.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG;
			this.m_sCostGroupDIN276 = pExistingObject.m_sCostGroupDIN276;
			this.m_ConsideredAsExistingForKG300_LCA = pExistingObject.m_ConsideredAsExistingForKG300_LCA;
			this.m_ConsideredAsNewForKG300_LCA = pExistingObject.m_ConsideredAsNewForKG300_LCA;
			if(pExistingObject.m_Fx != null)
				this.m_Fx = new P2TemperatureCorrectionFactor(pExistingObject.m_Fx);
			if(pExistingObject.m_DIN13370Ground != null)
				this.m_DIN13370Ground = new DIN13370GroundPropertiesConstructionElement(pExistingObject.m_DIN13370Ground);
			if(pExistingObject.m_HeatTransferToGroundProperty != null)
				this.m_HeatTransferToGroundProperty = new P2HeatTransmissionCoefficientDIN13370(pExistingObject.m_HeatTransferToGroundProperty);
			if(pExistingObject.m_HeatTransferToGroundProperty_ReferenceBuilding != null)
				this.m_HeatTransferToGroundProperty_ReferenceBuilding = new P2HeatTransmissionCoefficientDIN13370(pExistingObject.m_HeatTransferToGroundProperty_ReferenceBuilding);
			if(pExistingObject.m_TransparentThermalInsulation != null)
				this.m_TransparentThermalInsulation = new P2TransparentThermalInsulation(pExistingObject.m_TransparentThermalInsulation);
			if(pExistingObject.m_FenestrationSystems != null)
				this.m_FenestrationSystems = new SOLRETECArrayList(pExistingObject.m_FenestrationSystems);
			if(pExistingObject.m_LinearThermalBridges != null)
				this.m_LinearThermalBridges = new SOLRETECArrayList(pExistingObject.m_LinearThermalBridges);
			foreach (P0FenestrationSystem theFS in this.m_FenestrationSystems)
				theFS.ContainedIn = this;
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
			return new P0ConstructionElement(this);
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
		public P0ConstructionElement CloneThis()
		{
			return new P0ConstructionElement(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// ID of the zone on the first side of the element; a change is counted in the zone
		/// relations of the building
		/// </summary>
		public string strAdjacentZoneID1
		{
			get { return this.m_strAdjacentZoneID1; }
			set
			{
				string strOldID1 = this.m_strAdjacentZoneID1;
				this.m_strAdjacentZoneID1 = value;
				this.UpdateZoneRelation(strOldID1, this.m_strAdjacentZoneID2);
			}
		}
		/// <summary>
		/// ID of the zone on the second side of the element; a change is counted in the zone
		/// relations of the building
		/// </summary>
		public string strAdjacentZoneID2
		{
			get { return this.m_strAdjacentZoneID2; }
			set
			{
				string strOldID2 = this.m_strAdjacentZoneID2;
				this.m_strAdjacentZoneID2 = value;
				this.UpdateZoneRelation(this.m_strAdjacentZoneID1, strOldID2);
			}
		}
		/// <summary>
		/// ID of the construction of the element; the construction is looked up in the building
		/// </summary>
		public string ConstructionID
		{
			get { return this.m_ConstructionID; }
			set
			{
				if (this.m_Building == null)
				{
					this.m_ConstructionID = value;
					return;
				}
				this.Construction = string.IsNullOrEmpty(value) ? null : this.m_Building.Constructions[value] as P2Construction;
				this.m_ConstructionID = value;
			}
		}
		/// <summary>
		/// construction of the element; setting it counts the reference of the construction
		/// </summary>
		[XmlIgnore]
		public P2Construction Construction
		{
			get { return this.m_Construction; }
			set
			{
				// the old construction is looked up by ID in the building, so a copied element
				// does not change the count of the construction of the source building
				if (this.m_Building != null && this.m_ConstructionID != null && this.m_ConstructionID != "")
				{
					P2Construction oldConstruction = this.m_Building.Constructions[this.m_ConstructionID] as P2Construction;
					if (oldConstruction != null)
						oldConstruction.iReferenceCount--;
				}
				this.m_Construction = value;
				this.m_ConstructionID = (value == null) ? "" : value.strObjectID;
				if (value != null)
					value.iReferenceCount++;
			}
		}
		/// <summary>
		/// what the element lies between
		/// </summary>
		public P2Enums.AdjacentTo enAdjacentTo
		{
			get { return (P2Enums.AdjacentTo)this.m_enumAdjacentTo; }
			set { this.m_enumAdjacentTo = (short)value; }
		}
		/// <summary>
		/// inclination class of the element
		/// </summary>
		public P0Enums.Inclines enIncline
		{
			get { return (P0Enums.Inclines)this.m_enumIncline; }
			set { this.m_enumIncline = (short)value; }
		}
		/// <summary>
		/// orientation of the element
		/// </summary>
		public P0Enums.Orientations enOrientation
		{
			get { return (P0Enums.Orientations)this.m_enumOrientation; }
			set { this.m_enumOrientation = (short)value; }
		}
		/// <summary>
		/// type of the element according to EnEV 2009
		/// </summary>
		public EnEVEnums.EnEV09ConstructionElementType enEnEV09ConstructionElementType
		{
			get { return (EnEVEnums.EnEV09ConstructionElementType)this.m_enumEnEV09ConstructionElementType; }
			set { this.m_enumEnEV09ConstructionElementType = (short)value; }
		}
		/// <summary>
		/// LCA data of the element
		/// </summary>
		public List<LCACalculationData> theLCACalculationElements
		{
			get { return this.m_theLCACalculationElements; }
			set { this.m_theLCACalculationElements = value; }
		}
		/// <summary>
		/// what the element lies between (P2Enums.AdjacentTo)
		/// </summary>
		public short enumAdjacentTo
		{
			get { return this.m_enumAdjacentTo; }
			set { this.m_enumAdjacentTo = value; }
		}
		/// <summary>
		/// area of the element [m²] (including the fenestration systems it contains)
		/// </summary>
		public float fA
		{
			get { return this.m_fA; }
			set { this.m_fA = value; }
		}
		/// <summary>
		/// inclination of the element [°]
		/// </summary>
		public float fIncline
		{
			get { return this.m_fIncline; }
			set { this.m_fIncline = value; }
		}
		/// <summary>
		/// inclination class of the element (P0Enums.Inclines)
		/// </summary>
		public short enumIncline
		{
			get { return this.m_enumIncline; }
			set { this.m_enumIncline = value; }
		}
		/// <summary>
		/// orientation of the element (P0Enums.Orientations)
		/// </summary>
		public short enumOrientation
		{
			get { return this.m_enumOrientation; }
			set { this.m_enumOrientation = value; }
		}
		/// <summary>
		/// orientation of its fenestration systems for part 4 if it differs from the element
		/// </summary>
		public short enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4
		{
			get { return this.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4; }
			set { this.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4 = value; }
		}
		/// <summary>
		/// heat transfer coefficient U given for the element [W/(m²K)]
		/// </summary>
		public float fU_design
		{
			get { return this.m_fU_design; }
			set { this.m_fU_design = value; }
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
		/// emissivity epsilon of the outer surface
		/// </summary>
		public float fepsilon
		{
			get { return this.m_fepsilon; }
			set { this.m_fepsilon = value; }
		}
		/// <summary>
		/// the element is a large component (curtain wall); its fenestration systems are treated as one
		/// </summary>
		public bool bIsLargeComponent
		{
			get { return this.m_bIsLargeComponent; }
			set { this.m_bIsLargeComponent = value; }
		}
		/// <summary>
		/// use the absorption coefficient of dark roofs for the EnEV reference
		/// </summary>
		public bool bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV
		{
			get { return this.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV; }
			set { this.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV = value; }
		}
		/// <summary>
		/// which U value is used (P2Enums.UseWhichHeatTransferCoefficient)
		/// </summary>
		public short enumUseWhichHeatTransferCoefficient
		{
			get { return this.m_enumUseWhichHeatTransferCoefficient; }
			set { this.m_enumUseWhichHeatTransferCoefficient = value; }
		}
		/// <summary>
		/// consideration of thermal bridges for this element
		/// </summary>
		public short enumModeThermalBridge
		{
			get { return this.m_enumModeThermalBridge; }
			set { this.m_enumModeThermalBridge = value; }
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
		/// the element is not part of the area for the thermal bridge surcharge
		/// </summary>
		public bool bExcludeThisForHeatTransferringAreaForHeatBridges
		{
			get { return this.m_bExcludeThisForHeatTransferringAreaForHeatBridges; }
			set { this.m_bExcludeThisForHeatTransferringAreaForHeatBridges = value; }
		}
		/// <summary>
		/// type of the element (P2Enums.TypeOfConstructionElement)
		/// </summary>
		public short enumTypeOfConstructionElement
		{
			get { return this.m_enumTypeOfConstructionElement; }
			set { this.m_enumTypeOfConstructionElement = value; }
		}
		/// <summary>
		/// type of the element according to EnEV 2009 (EnEVEnums.EnEV09ConstructionElementType)
		/// </summary>
		public short enumEnEV09ConstructionElementType
		{
			get { return this.m_enumEnEV09ConstructionElementType; }
			set { this.m_enumEnEV09ConstructionElementType = value; }
		}
		/// <summary>
		/// area of a ground element deeper than 5 m that is not counted for EnEV [m²]
		/// </summary>
		public float fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m
		{
			get { return this.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m; }
			set { this.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m = value; }
		}
		/// <summary>
		/// U value of a ground element used for the mean U value [W/(m²K)]
		/// </summary>
		public float fUValueForUMean_CEsToGround
		{
			get { return this.m_fUValueForUMean_CEsToGround; }
			set { this.m_fUValueForUMean_CEsToGround = value; }
		}
		/// <summary>
		/// an external door or gate is counted like a roof light for BEG
		/// </summary>
		public bool bConsiderExternalDoorsOrGateAsRoofLightForBEG
		{
			get { return this.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG; }
			set { this.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG = value; }
		}
		/// <summary>
		/// cost group according to DIN 276 (LCA)
		/// </summary>
		public short sCostGroupDIN276
		{
			get { return this.m_sCostGroupDIN276; }
			set { this.m_sCostGroupDIN276 = value; }
		}
		/// <summary>
		/// the element is existing construction for cost group 300 (LCA)
		/// </summary>
		public bool ConsideredAsExistingForKG300_LCA
		{
			get { return this.m_ConsideredAsExistingForKG300_LCA; }
			set { this.m_ConsideredAsExistingForKG300_LCA = value; }
		}
		/// <summary>
		/// the element is new construction for cost group 300 (LCA)
		/// </summary>
		public bool ConsideredAsNewForKG300_LCA
		{
			get { return this.m_ConsideredAsNewForKG300_LCA; }
			set { this.m_ConsideredAsNewForKG300_LCA = value; }
		}
		/// <summary>
		/// temperature correction factor F_x of the element
		/// </summary>
		public P2TemperatureCorrectionFactor Fx
		{
			get { return this.m_Fx; }
			set { this.m_Fx = value; }
		}
		/// <summary>
		/// input for the heat transfer to ground (DIN EN ISO 13370)
		/// </summary>
		public DIN13370GroundPropertiesConstructionElement DIN13370Ground
		{
			get { return this.m_DIN13370Ground; }
			set { this.m_DIN13370Ground = value; }
		}
		/// <summary>
		/// heat transfer to ground of the element (DIN EN ISO 13370)
		/// </summary>
		public P2HeatTransmissionCoefficientDIN13370 HeatTransferToGroundProperty
		{
			get { return this.m_HeatTransferToGroundProperty; }
			set { this.m_HeatTransferToGroundProperty = value; }
		}
		/// <summary>
		/// heat transfer to ground of the element in the reference building
		/// </summary>
		public P2HeatTransmissionCoefficientDIN13370 HeatTransferToGroundProperty_ReferenceBuilding
		{
			get { return this.m_HeatTransferToGroundProperty_ReferenceBuilding; }
			set { this.m_HeatTransferToGroundProperty_ReferenceBuilding = value; }
		}
		/// <summary>
		/// transparent thermal insulation of the element
		/// </summary>
		public P2TransparentThermalInsulation TransparentThermalInsulation
		{
			get { return this.m_TransparentThermalInsulation; }
			set { this.m_TransparentThermalInsulation = value; }
		}
		/// <summary>
		/// fenestration systems contained in the element (P0FenestrationSystem)
		/// </summary>
		public SOLRETECArrayList FenestrationSystems
		{
			get { return this.m_FenestrationSystems; }
			set { this.m_FenestrationSystems = value; }
		}
		/// <summary>
		/// linear thermal bridges of the element (P2LinearThermalBridge)
		/// </summary>
		public SOLRETECArrayList LinearThermalBridges
		{
			get { return this.m_LinearThermalBridges; }
			set { this.m_LinearThermalBridges = value; }
		}
		/// <summary>
		/// parameters of part 2 for the element
		/// </summary>
		public P2ResultsParameterConstructionElement ResultsParameter
		{
			get { return this.m_ResultsParameter; }
			set { this.m_ResultsParameter = value; }
		}
		/// <summary>
		/// results of the opaque element for the first zone
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsCe_Zone1
		{
			get { return this.m_ResultsCe_Zone1; }
			set { this.m_ResultsCe_Zone1 = value; }
		}
		/// <summary>
		/// results of the opaque element for the second zone
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsCe_Zone2
		{
			get { return this.m_ResultsCe_Zone2; }
			set { this.m_ResultsCe_Zone2 = value; }
		}
		/// <summary>
		/// results of the element with its fenestration systems for the first zone
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsCeFs_Zone1
		{
			get { return this.m_ResultsCeFs_Zone1; }
			set { this.m_ResultsCeFs_Zone1 = value; }
		}
		/// <summary>
		/// results of the element with its fenestration systems for the second zone
		/// </summary>
		public P2ResultsTransmissionAndSolar ResultsCeFs_Zone2
		{
			get { return this.m_ResultsCeFs_Zone2; }
			set { this.m_ResultsCeFs_Zone2 = value; }
		}
		#endregion
		#region methods
		/// <summary>
		/// Returns the zone on the other side of the element seen from the zone pZoneID, or null
		/// (outside, ground or unknown zone).
		/// </summary>
		public P0Zone GetAdjacentZone(string pZoneID)
		{
			if (this.m_Building == null)
				return null;
			if (pZoneID == this.m_strAdjacentZoneID1)
				return this.m_Building.GetZone(this.m_strAdjacentZoneID2);
			if (pZoneID == this.m_strAdjacentZoneID2)
				return this.m_Building.GetZone(this.m_strAdjacentZoneID1);
			return null;
		}
		/// <summary>
		/// results of the opaque element for the zone pZoneID
		/// </summary>
		public P2ResultsTransmissionAndSolar GetResultsForCe(string pZoneID)
		{
			if (pZoneID == this.m_strAdjacentZoneID2 && pZoneID != this.m_strAdjacentZoneID1)
				return this.m_ResultsCe_Zone2;
			return this.m_ResultsCe_Zone1;
		}
		/// <summary>
		/// results of the element together with its fenestration systems for the zone pZoneID
		/// </summary>
		public P2ResultsTransmissionAndSolar GetResultsForCeAndFs(string pZoneID)
		{
			if (pZoneID == this.m_strAdjacentZoneID2 && pZoneID != this.m_strAdjacentZoneID1)
				return this.m_ResultsCeFs_Zone2;
			return this.m_ResultsCeFs_Zone1;
		}
		/// <summary>
		/// heat transfer to ground of the element; the reference building uses its own values
		/// </summary>
		public P2HeatTransmissionCoefficientDIN13370 GetHeatTransferToGround()
		{
			if (this.m_Building != null && this.m_Building.IsReferenceBuilding)
				return this.m_HeatTransferToGroundProperty_ReferenceBuilding;
			return this.m_HeatTransferToGroundProperty;
		}
		/// <summary>
		/// Sets the element's category for the Beiblatt-3 result file (enumTypeOfConstructionElement)
		/// from its Fx type: roofs and ceilings to an attic or roof space close the building at the
		/// top, floors and basement ceilings to the ground or an unheated basement at the bottom, all
		/// other elements count as external walls. The P2 calculators call it for every element
		/// before the Fx overrule.
		/// </summary>
		public void DetermineElementCategoryForBB3()
		{
			switch (m_Fx.enConstructionElementType)
			{
				case P2Enums.ConstructionElementType.Roof_SystemBoundary:
				case P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
				case P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
					m_enumTypeOfConstructionElement = (short)P2Enums.TypeOfConstructionElement.UpperBuildingCompletion;
					break;
				case P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
				case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
				case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
				case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
				case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
				case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
				case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
				case P2Enums.ConstructionElementType.Elevated_Floor:
				case P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
				case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
				case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
				case P2Enums.ConstructionElementType.SimplifiedToGround:
				case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
				case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate:
					m_enumTypeOfConstructionElement = (short)P2Enums.TypeOfConstructionElement.LowerBuildingCompletion;
					break;
				default:
					m_enumTypeOfConstructionElement = (short)P2Enums.TypeOfConstructionElement.ExternalWalls;
					break;
			}
		}
		/// <summary>
		/// true if the fenestration systems of this element bring daylight into the zone
		/// pZoneID: the element has fenestration systems, belongs to the zone and lies at the
		/// outside or at an unconditioned zone.
		/// </summary>
		public bool ConsiderIncludedFenestrationSystemsForDaylightCalculation(string pZoneID)
		{
			if (this.m_FenestrationSystems == null || this.m_FenestrationSystems.Count == 0)
				return false;
			if (pZoneID != this.m_strAdjacentZoneID1 && pZoneID != this.m_strAdjacentZoneID2)
				return false;
			P2Enums.AdjacentTo adjacentTo = this.enAdjacentTo;
			return adjacentTo == P2Enums.AdjacentTo.ZoneOutside || adjacentTo == P2Enums.AdjacentTo.ZoneUnconditionedZone;
		}
		/// <summary>
		/// Removes this element from the shared construction elements of its two zones in the
		/// zone relations of the building (used when a zone is deleted).
		/// </summary>
		public void ReleaseZoneRelation()
		{
			if (this.m_Building == null || this.m_Building.ZoneInterrelation == null)
				return;
			if (!string.IsNullOrEmpty(this.m_strAdjacentZoneID1) && !string.IsNullOrEmpty(this.m_strAdjacentZoneID2))
				this.m_Building.ZoneInterrelation.DecreaseSharedConstructionElementIfNeeded(this.m_strAdjacentZoneID1, this.m_strAdjacentZoneID2);
		}
		/// <summary>
		/// counts the element between the old pair of zones off and between the new pair on
		/// </summary>
		private void UpdateZoneRelation(string pOldZoneID1, string pOldZoneID2)
		{
			if (this.m_Building == null || this.m_Building.ZoneInterrelation == null)
				return;
			if (!string.IsNullOrEmpty(pOldZoneID1) && !string.IsNullOrEmpty(pOldZoneID2))
				this.m_Building.ZoneInterrelation.DecreaseSharedConstructionElementIfNeeded(pOldZoneID1, pOldZoneID2);
			if (!string.IsNullOrEmpty(this.m_strAdjacentZoneID1) && !string.IsNullOrEmpty(this.m_strAdjacentZoneID2))
				this.m_Building.ZoneInterrelation.GetSetAndIncreaseSharedConstructionElement(this.m_strAdjacentZoneID1, this.m_strAdjacentZoneID2);
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0ConstructionElement(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_Construction = (P2Construction)info.GetValue("m_Construction", typeof(P2Construction));
			this.m_theLCACalculationElements = (List<LCACalculationData>)info.GetValue("m_theLCACalculationElements", typeof(List<LCACalculationData>));
			this.m_strAdjacentZoneID1 = info.GetString("m_strAdjacentZoneID1");
			this.m_strAdjacentZoneID2 = info.GetString("m_strAdjacentZoneID2");
			this.m_enumAdjacentTo = info.GetInt16("m_enumAdjacentTo");
			this.m_ConstructionID = info.GetString("m_ConstructionID");
			this.m_fA = info.GetSingle("m_fA");
			this.m_fIncline = info.GetSingle("m_fIncline");
			this.m_enumIncline = info.GetInt16("m_enumIncline");
			this.m_enumOrientation = info.GetInt16("m_enumOrientation");
			this.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4 = info.GetInt16("m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4");
			this.m_fU_design = info.GetSingle("m_fU_design");
			this.m_falpha = info.GetSingle("m_falpha");
			this.m_fepsilon = info.GetSingle("m_fepsilon");
			this.m_bIsLargeComponent = info.GetBoolean("m_bIsLargeComponent");
			this.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV = info.GetBoolean("m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV");
			this.m_enumUseWhichHeatTransferCoefficient = info.GetInt16("m_enumUseWhichHeatTransferCoefficient");
			this.m_enumModeThermalBridge = info.GetInt16("m_enumModeThermalBridge");
			this.m_fdelta_U_wb_calculated = info.GetSingle("m_fdelta_U_wb_calculated");
			this.m_bExcludeThisForHeatTransferringAreaForHeatBridges = info.GetBoolean("m_bExcludeThisForHeatTransferringAreaForHeatBridges");
			this.m_enumTypeOfConstructionElement = info.GetInt16("m_enumTypeOfConstructionElement");
			this.m_enumEnEV09ConstructionElementType = info.GetInt16("m_enumEnEV09ConstructionElementType");
			this.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m = info.GetSingle("m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m");
			this.m_fUValueForUMean_CEsToGround = info.GetSingle("m_fUValueForUMean_CEsToGround");
			this.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG = info.GetBoolean("m_bConsiderExternalDoorsOrGateAsRoofLightForBEG");
			this.m_sCostGroupDIN276 = info.GetInt16("m_sCostGroupDIN276");
			this.m_ConsideredAsExistingForKG300_LCA = info.GetBoolean("m_ConsideredAsExistingForKG300_LCA");
			this.m_ConsideredAsNewForKG300_LCA = info.GetBoolean("m_ConsideredAsNewForKG300_LCA");
			this.m_Fx = (P2TemperatureCorrectionFactor)info.GetValue("m_Fx", typeof(P2TemperatureCorrectionFactor));
			this.m_DIN13370Ground = (DIN13370GroundPropertiesConstructionElement)info.GetValue("m_DIN13370Ground", typeof(DIN13370GroundPropertiesConstructionElement));
			this.m_HeatTransferToGroundProperty = (P2HeatTransmissionCoefficientDIN13370)info.GetValue("m_HeatTransferToGroundProperty", typeof(P2HeatTransmissionCoefficientDIN13370));
			this.m_HeatTransferToGroundProperty_ReferenceBuilding = (P2HeatTransmissionCoefficientDIN13370)info.GetValue("m_HeatTransferToGroundProperty_ReferenceBuilding", typeof(P2HeatTransmissionCoefficientDIN13370));
			this.m_TransparentThermalInsulation = (P2TransparentThermalInsulation)info.GetValue("m_TransparentThermalInsulation", typeof(P2TransparentThermalInsulation));
			this.m_FenestrationSystems = (SOLRETECArrayList)info.GetValue("m_FenestrationSystems", typeof(SOLRETECArrayList));
			this.m_LinearThermalBridges = (SOLRETECArrayList)info.GetValue("m_LinearThermalBridges", typeof(SOLRETECArrayList));
			this.m_SerVersionP0ConstructionElement = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0ConstructionElement", this.m_SerVersionP0ConstructionElement);
			base.GetObjectData(info, context);
			info.AddValue("m_Construction", this.m_Construction);
			info.AddValue("m_theLCACalculationElements", this.m_theLCACalculationElements);
			info.AddValue("m_strAdjacentZoneID1", this.m_strAdjacentZoneID1);
			info.AddValue("m_strAdjacentZoneID2", this.m_strAdjacentZoneID2);
			info.AddValue("m_enumAdjacentTo", this.m_enumAdjacentTo);
			info.AddValue("m_ConstructionID", this.m_ConstructionID);
			info.AddValue("m_fA", this.m_fA);
			info.AddValue("m_fIncline", this.m_fIncline);
			info.AddValue("m_enumIncline", this.m_enumIncline);
			info.AddValue("m_enumOrientation", this.m_enumOrientation);
			info.AddValue("m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4", this.m_enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4);
			info.AddValue("m_fU_design", this.m_fU_design);
			info.AddValue("m_falpha", this.m_falpha);
			info.AddValue("m_fepsilon", this.m_fepsilon);
			info.AddValue("m_bIsLargeComponent", this.m_bIsLargeComponent);
			info.AddValue("m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV", this.m_bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV);
			info.AddValue("m_enumUseWhichHeatTransferCoefficient", this.m_enumUseWhichHeatTransferCoefficient);
			info.AddValue("m_enumModeThermalBridge", this.m_enumModeThermalBridge);
			info.AddValue("m_fdelta_U_wb_calculated", this.m_fdelta_U_wb_calculated);
			info.AddValue("m_bExcludeThisForHeatTransferringAreaForHeatBridges", this.m_bExcludeThisForHeatTransferringAreaForHeatBridges);
			info.AddValue("m_enumTypeOfConstructionElement", this.m_enumTypeOfConstructionElement);
			info.AddValue("m_enumEnEV09ConstructionElementType", this.m_enumEnEV09ConstructionElementType);
			info.AddValue("m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m", this.m_fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m);
			info.AddValue("m_fUValueForUMean_CEsToGround", this.m_fUValueForUMean_CEsToGround);
			info.AddValue("m_bConsiderExternalDoorsOrGateAsRoofLightForBEG", this.m_bConsiderExternalDoorsOrGateAsRoofLightForBEG);
			info.AddValue("m_sCostGroupDIN276", this.m_sCostGroupDIN276);
			info.AddValue("m_ConsideredAsExistingForKG300_LCA", this.m_ConsideredAsExistingForKG300_LCA);
			info.AddValue("m_ConsideredAsNewForKG300_LCA", this.m_ConsideredAsNewForKG300_LCA);
			info.AddValue("m_Fx", this.m_Fx);
			info.AddValue("m_DIN13370Ground", this.m_DIN13370Ground);
			info.AddValue("m_HeatTransferToGroundProperty", this.m_HeatTransferToGroundProperty);
			info.AddValue("m_HeatTransferToGroundProperty_ReferenceBuilding", this.m_HeatTransferToGroundProperty_ReferenceBuilding);
			info.AddValue("m_TransparentThermalInsulation", this.m_TransparentThermalInsulation);
			info.AddValue("m_FenestrationSystems", this.m_FenestrationSystems);
			info.AddValue("m_LinearThermalBridges", this.m_LinearThermalBridges);
		}
		#endregion
	}
}
