using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P0GeneralModel
{
	/// <summary>
	/// Zone of a building (DIN V 18599-1): its use (boundary condition), geometry, ventilation,
	/// construction elements and lighting domains, the settings for heating, cooling and thermal
	/// bridges, and the results of all parts of the calculation for this zone.
	/// </summary>
	/// <remarks>
	/// <para>
	/// Zones are created by DIN18599Building.NewZone / NewUnheatedZone and kept in
	/// DIN18599Building.Zones under their ID. Only the input is saved; the results are created
	/// anew on loading and by ResetResultsObjects or the calculators.
	/// </para>
	/// </remarks>
	[Serializable]
	[System.Runtime.InteropServices.ComVisible(true), System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	public class P0Zone : P0BaseClass, ISerializable, ICloneable
	{
		#region serialization
		/// <summary>
		/// our overloaded serialization number
		/// </summary>
		private int m_SerVersionP0Zone = 10702;
		#endregion
		#region members (input, saved)
		// use of the zone: user profile, partial uses and DHW demands
		protected DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition m_BoundaryCondition;
		// geometry of the zone
		protected P0Geometry m_Geometry = new P0Geometry();
		// ventilation of the zone
		protected P0ZoneVentilation m_ZoneVentilation;
		// construction elements enclosing the zone (P0ConstructionElement), keyed by ID
		protected SOLRETECHashtable m_ConstructionElements = new SOLRETECHashtable();
		// lighting domains of the zone (P4LightingDomain), keyed by ID
		protected SOLRETECHashtable m_LightingDomains = new SOLRETECHashtable();
		// every lighting domain uses the construction elements of the zone
		protected bool m_UseConstructionElementsFromZoneForAllLightingDomains;
		// every lighting domain uses the user profile of the zone
		protected bool m_UseUserprofileFromZoneForAllLightingDomains;
		// regulation-specific input of the zone
		protected DIN18599DataModel.EnEV.EnEVRelatedInputZone m_InputForEnEV = new DIN18599DataModel.EnEV.EnEVRelatedInputZone();
		// building automation classes of the zone
		protected P0AutomationClass m_AutomationClassForZone = new P0AutomationClass();
		// conditioning by static systems (P2Enums.ConditioningStatic)
		protected short m_enumConditioningByStaticSystems;
		// type of an unconditioned zone (P2Enums.UnconditionedZoneType)
		protected short m_enumTypeUnconditionedZone;
		// consideration of thermal bridges in the zone
		protected short m_enumModeThermalBridge;
		// calculated surcharge for thermal bridges delta U_WB [W/(m²K)]
		protected float m_fdelta_U_wb_calculated;
		// calculated heat transfer coefficient of the thermal bridges H_T,WB [W/K]
		protected float m_fHT_wb_calculated;
		// linear thermal bridges of the construction elements are added to delta U_WB
		protected bool m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb;
		// way of determining the effective heat capacity (P2Enums.ModeCalculateC_wirk)
		protected short m_enumCalculateC_wirk;
		// effective heat capacity C_wirk determined according to DIN EN ISO 13786 [Wh/K]
		protected float m_fC_wirk_DIN13768;
		// the zone has non-operating times (e.g. weekends)
		protected bool m_bHasNonOperatingTimes;
		// mode of the heating during operating times (P1Enums.OperationModeHeating)
		protected short m_enumOperationModeHeatingOperatingTimes;
		// mode of the heating during non-operating times (P1Enums.OperationModeHeating)
		protected short m_enumOperationModeHeatingNonOperatingTimes;
		// the heating has an adaptive temperature setback
		protected bool m_bHasAdaptiveTemperatureSetback;
		// the reheating information is linked to the return temperature
		protected bool m_bHasReheatingInformationLinkToReturnTemperature;
		// the zone is cooled outside the operating times too
		protected bool m_bCoolingAlsoOutsideOperatingTimes;
		// the cooling is switched off during non-operating times
		protected bool m_bCoolingSwitchedOffWhileNonOperatingTimes;
		// the cooling system is operated demand dependent
		protected bool m_bCoolingSystemIsDemandDependent;
		// the summer heat protection according to DIN 4108-2 is fulfilled
		protected bool m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled;
		// heating emissions that supply this zone (filled from the circuits)
		protected ArrayList m_alLinkedEmissionsHeating = new ArrayList();
		// DHW emissions that supply this zone (filled from the circuits)
		protected ArrayList m_alLinkedEmissionsDHW = new ArrayList();
		// cooling emissions that supply this zone (filled from the circuits)
		protected ArrayList m_alLinkedEmissionsCooling = new ArrayList();
		// air emissions that supply this zone (filled from the circuits)
		protected ArrayList m_alLinkedEmissionsAC = new ArrayList();
		#endregion
		#region members (results, not saved)
		// parameters and general results of the zone
		[NonSerialized]
		protected DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter m_ResultsParameterZone = new DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter();
		// results of part 2 (net energy)
		[NonSerialized]
		protected DIN18599DataModel.P2HeatingCooling.P2ResultsZone m_P2Results = new DIN18599DataModel.P2HeatingCooling.P2ResultsZone();
		// results of part 3 (air conditioning), set by the part 3 calculator
		[NonSerialized]
		protected DIN18599DataModel.P3AirConditioning.P3ResultsZone m_P3Results;
		// results of part 4 (lighting)
		[NonSerialized]
		protected DIN18599DataModel.P4Lighting.P4Results m_P4LightingResults = new DIN18599DataModel.P4Lighting.P4Results();
		// heating energy of part 5 allotted to the zone
		[NonSerialized]
		protected DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat m_P5ResultsHeating = new DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat();
		// air conditioning energy of part 7 allotted to the zone
		[NonSerialized]
		protected DIN18599DataModel.P7Cooling.P7ResultsEnergyAC m_P7ResultsAC = new DIN18599DataModel.P7Cooling.P7ResultsEnergyAC();
		// cooling energy of part 7 allotted to the zone
		[NonSerialized]
		protected DIN18599DataModel.P7Cooling.P7ResultsEnergyCold m_P7ResultsCooling = new DIN18599DataModel.P7Cooling.P7ResultsEnergyCold();
		// DHW energy of part 8 allotted to the zone
		[NonSerialized]
		protected DIN18599DataModel.P58HeatingDHWSystems.P8ResultsEnergyDHW m_P8ResultsDHW = new DIN18599DataModel.P58HeatingDHWSystems.P8ResultsEnergyDHW();
		// net energy of the zone
		[NonSerialized]
		protected DIN18599DataModel.P1Navigator.P1NetEnergy m_NetEnergy = new DIN18599DataModel.P1Navigator.P1NetEnergy();
		// final energy of the zone based on the net calorific value
		[NonSerialized]
		protected DIN18599DataModel.P1Navigator.P1FinalEnergy m_FinalEnergyHi = new DIN18599DataModel.P1Navigator.P1FinalEnergy();
		// final energy of the zone based on the gross calorific value
		[NonSerialized]
		protected DIN18599DataModel.P1Navigator.P1FinalEnergy m_FinalEnergyHs = new DIN18599DataModel.P1Navigator.P1FinalEnergy();
		// non-renewable primary energy of the zone
		[NonSerialized]
		protected DIN18599DataModel.P1Navigator.P1EnergySummary m_PrimaryEnergyNonRenewable = new DIN18599DataModel.P1Navigator.P1EnergySummary();
		// total primary energy of the zone
		[NonSerialized]
		protected DIN18599DataModel.P1Navigator.P1EnergySummary m_PrimaryEnergyTotal = new DIN18599DataModel.P1Navigator.P1EnergySummary();
		// EnEV 2007 results of the zone, set by the EnEV calculation
		[NonSerialized]
		protected DIN18599DataModel.EnEV.ResultsEnEVZone m_ResultsEnEV07;
		// EnEV 2009 results of the zone, set by the EnEV calculation
		[NonSerialized]
		protected DIN18599DataModel.EnEV.ResultsEnEV09Zone m_ResultsEnEV09;
		// EnEV 2013 results of the zone, set by the EnEV calculation; a copied zone (the reference
		// building of the GEG kernels) starts with empty ones, which the reference preparation fills
		[NonSerialized]
		protected DIN18599DataModel.EnEV.ResultsEnEV09Zone m_ResultsEnEV13 = new DIN18599DataModel.EnEV.ResultsEnEV09Zone();
		#endregion
		#region init
		/// <summary>
		/// empty initializing constructor for comVisibility
		/// </summary>
		public P0Zone()
		{
			this.m_ZoneVentilation = new P0ZoneVentilation(this.m_Building);
			this.m_BoundaryCondition = new DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition();
		}
		/// <summary>
		/// initializing constructor (used by DIN18599Building.NewZone and NewUnheatedZone). A
		/// heated zone starts as heated by static systems, an unheated one as not conditioned.
		/// </summary>
		public P0Zone(string pID, string pName, DIN18599Building pBuilding, bool pIsHeated)
			: base(pBuilding, pID, pName)
		{
			this.m_ZoneVentilation = new P0ZoneVentilation(pBuilding);
			this.m_BoundaryCondition = new DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition();
			this.m_BoundaryCondition.Building = pBuilding;
			if (pIsHeated)
				this.m_enumConditioningByStaticSystems = (short)P2Enums.ConditioningStatic.Only_Heated;
			else
				this.m_enumConditioningByStaticSystems = (short)P2Enums.ConditioningStatic.NotConditionioned;
		}
		/// <summary>
		/// copy constructor; the input is copied, the results start empty. The references to
		/// objects of the building are resolved again by DIN18599Building when the whole building
		/// is copied.
		/// </summary>
		public P0Zone(P0Zone pExistingObject)
			: base(pExistingObject)
		{
			if (pExistingObject == null)
				return;
			if(pExistingObject.m_BoundaryCondition != null)
				this.m_BoundaryCondition = new DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition(pExistingObject.m_BoundaryCondition);
			if(pExistingObject.m_Geometry != null)
				this.m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
			if(pExistingObject.m_ZoneVentilation != null)
				this.m_ZoneVentilation = new P0ZoneVentilation(pExistingObject.m_ZoneVentilation);
			if(pExistingObject.m_ConstructionElements != null)
				this.m_ConstructionElements = new SOLRETECHashtable(pExistingObject.m_ConstructionElements);
			if(pExistingObject.m_LightingDomains != null)
				this.m_LightingDomains = new SOLRETECHashtable(pExistingObject.m_LightingDomains);
			this.m_UseConstructionElementsFromZoneForAllLightingDomains = pExistingObject.m_UseConstructionElementsFromZoneForAllLightingDomains;
			this.m_UseUserprofileFromZoneForAllLightingDomains = pExistingObject.m_UseUserprofileFromZoneForAllLightingDomains;
			if(pExistingObject.m_InputForEnEV != null)
				this.m_InputForEnEV = new DIN18599DataModel.EnEV.EnEVRelatedInputZone(pExistingObject.m_InputForEnEV);
			if(pExistingObject.m_AutomationClassForZone != null)
				this.m_AutomationClassForZone = new P0AutomationClass(pExistingObject.m_AutomationClassForZone);
			this.m_enumConditioningByStaticSystems = pExistingObject.m_enumConditioningByStaticSystems;
			this.m_enumTypeUnconditionedZone = pExistingObject.m_enumTypeUnconditionedZone;
			this.m_enumModeThermalBridge = pExistingObject.m_enumModeThermalBridge;
			this.m_fdelta_U_wb_calculated = pExistingObject.m_fdelta_U_wb_calculated;
			this.m_fHT_wb_calculated = pExistingObject.m_fHT_wb_calculated;
			this.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb = pExistingObject.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb;
			this.m_enumCalculateC_wirk = pExistingObject.m_enumCalculateC_wirk;
			this.m_fC_wirk_DIN13768 = pExistingObject.m_fC_wirk_DIN13768;
			this.m_bHasNonOperatingTimes = pExistingObject.m_bHasNonOperatingTimes;
			this.m_enumOperationModeHeatingOperatingTimes = pExistingObject.m_enumOperationModeHeatingOperatingTimes;
			this.m_enumOperationModeHeatingNonOperatingTimes = pExistingObject.m_enumOperationModeHeatingNonOperatingTimes;
			this.m_bHasAdaptiveTemperatureSetback = pExistingObject.m_bHasAdaptiveTemperatureSetback;
			this.m_bHasReheatingInformationLinkToReturnTemperature = pExistingObject.m_bHasReheatingInformationLinkToReturnTemperature;
			this.m_bCoolingAlsoOutsideOperatingTimes = pExistingObject.m_bCoolingAlsoOutsideOperatingTimes;
			this.m_bCoolingSwitchedOffWhileNonOperatingTimes = pExistingObject.m_bCoolingSwitchedOffWhileNonOperatingTimes;
			this.m_bCoolingSystemIsDemandDependent = pExistingObject.m_bCoolingSystemIsDemandDependent;
			this.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled = pExistingObject.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled;
		}
		#endregion
		#region cloning
		/// <summary>
		/// deep cloning - leaf element
		/// </summary>
		public override P0BaseClass CloneLeaf()
		{
			return new P0Zone(this);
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
		public P0Zone CloneThis()
		{
			return new P0Zone(this);
		}
		#endregion
		#region public properties
		/// <summary>
		/// use of the zone: user profile, partial uses and DHW demands
		/// </summary>
		public DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition BoundaryCondition
		{
			get { return this.m_BoundaryCondition; }
			set { this.m_BoundaryCondition = value; }
		}
		/// <summary>
		/// geometry of the zone
		/// </summary>
		public P0Geometry Geometry
		{
			get { return this.m_Geometry; }
			set { this.m_Geometry = value; }
		}
		/// <summary>
		/// ventilation of the zone
		/// </summary>
		public P0ZoneVentilation ZoneVentilation
		{
			get { return this.m_ZoneVentilation; }
			set { this.m_ZoneVentilation = value; }
		}
		/// <summary>
		/// construction elements enclosing the zone (P0ConstructionElement), keyed by ID
		/// </summary>
		public SOLRETECHashtable ConstructionElements
		{
			get { return this.m_ConstructionElements; }
			set { this.m_ConstructionElements = value; }
		}
		/// <summary>
		/// lighting domains of the zone (P4LightingDomain), keyed by ID
		/// </summary>
		public SOLRETECHashtable LightingDomains
		{
			get { return this.m_LightingDomains; }
			set { this.m_LightingDomains = value; }
		}
		/// <summary>
		/// every lighting domain uses the construction elements of the zone
		/// </summary>
		public bool UseConstructionElementsFromZoneForAllLightingDomains
		{
			get { return this.m_UseConstructionElementsFromZoneForAllLightingDomains; }
			set { this.m_UseConstructionElementsFromZoneForAllLightingDomains = value; }
		}
		/// <summary>
		/// every lighting domain uses the user profile of the zone
		/// </summary>
		public bool UseUserprofileFromZoneForAllLightingDomains
		{
			get { return this.m_UseUserprofileFromZoneForAllLightingDomains; }
			set { this.m_UseUserprofileFromZoneForAllLightingDomains = value; }
		}
		/// <summary>
		/// regulation-specific input of the zone
		/// </summary>
		public DIN18599DataModel.EnEV.EnEVRelatedInputZone InputForEnEV
		{
			get { return this.m_InputForEnEV; }
			set { this.m_InputForEnEV = value; }
		}
		/// <summary>
		/// building automation classes of the zone
		/// </summary>
		public P0AutomationClass AutomationClassForZone
		{
			get { return this.m_AutomationClassForZone; }
			set { this.m_AutomationClassForZone = value; }
		}
		/// <summary>
		/// conditioning by static systems (P2Enums.ConditioningStatic)
		/// </summary>
		public short enumConditioningByStaticSystems
		{
			get { return this.m_enumConditioningByStaticSystems; }
			set { this.m_enumConditioningByStaticSystems = value; }
		}
		/// <summary>
		/// type of an unconditioned zone (P2Enums.UnconditionedZoneType)
		/// </summary>
		public short enumTypeUnconditionedZone
		{
			get { return this.m_enumTypeUnconditionedZone; }
			set { this.m_enumTypeUnconditionedZone = value; }
		}
		/// <summary>
		/// consideration of thermal bridges in the zone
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
		/// calculated heat transfer coefficient of the thermal bridges H_T,WB [W/K]
		/// </summary>
		public float fHT_wb_calculated
		{
			get { return this.m_fHT_wb_calculated; }
			set { this.m_fHT_wb_calculated = value; }
		}
		/// <summary>
		/// linear thermal bridges of the construction elements are added to delta U_WB
		/// </summary>
		public bool bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb
		{
			get { return this.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb; }
			set { this.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb = value; }
		}
		/// <summary>
		/// way of determining the effective heat capacity (P2Enums.ModeCalculateC_wirk)
		/// </summary>
		public short enumCalculateC_wirk
		{
			get { return this.m_enumCalculateC_wirk; }
			set { this.m_enumCalculateC_wirk = value; }
		}
		/// <summary>
		/// effective heat capacity C_wirk determined according to DIN EN ISO 13786 [Wh/K]
		/// </summary>
		public float fC_wirk_DIN13768
		{
			get { return this.m_fC_wirk_DIN13768; }
			set { this.m_fC_wirk_DIN13768 = value; }
		}
		/// <summary>
		/// the zone has non-operating times (e.g. weekends)
		/// </summary>
		public bool bHasNonOperatingTimes
		{
			get { return this.m_bHasNonOperatingTimes; }
			set { this.m_bHasNonOperatingTimes = value; }
		}
		/// <summary>
		/// mode of the heating during operating times (P1Enums.OperationModeHeating)
		/// </summary>
		public short enumOperationModeHeatingOperatingTimes
		{
			get { return this.m_enumOperationModeHeatingOperatingTimes; }
			set { this.m_enumOperationModeHeatingOperatingTimes = value; }
		}
		/// <summary>
		/// mode of the heating during non-operating times (P1Enums.OperationModeHeating)
		/// </summary>
		public short enumOperationModeHeatingNonOperatingTimes
		{
			get { return this.m_enumOperationModeHeatingNonOperatingTimes; }
			set { this.m_enumOperationModeHeatingNonOperatingTimes = value; }
		}
		/// <summary>
		/// the heating has an adaptive temperature setback
		/// </summary>
		public bool bHasAdaptiveTemperatureSetback
		{
			get { return this.m_bHasAdaptiveTemperatureSetback; }
			set { this.m_bHasAdaptiveTemperatureSetback = value; }
		}
		/// <summary>
		/// the reheating information is linked to the return temperature
		/// </summary>
		public bool bHasReheatingInformationLinkToReturnTemperature
		{
			get { return this.m_bHasReheatingInformationLinkToReturnTemperature; }
			set { this.m_bHasReheatingInformationLinkToReturnTemperature = value; }
		}
		/// <summary>
		/// the zone is cooled outside the operating times too
		/// </summary>
		public bool bCoolingAlsoOutsideOperatingTimes
		{
			get { return this.m_bCoolingAlsoOutsideOperatingTimes; }
			set { this.m_bCoolingAlsoOutsideOperatingTimes = value; }
		}
		/// <summary>
		/// the cooling is switched off during non-operating times
		/// </summary>
		public bool bCoolingSwitchedOffWhileNonOperatingTimes
		{
			get { return this.m_bCoolingSwitchedOffWhileNonOperatingTimes; }
			set { this.m_bCoolingSwitchedOffWhileNonOperatingTimes = value; }
		}
		/// <summary>
		/// the cooling system is operated demand dependent
		/// </summary>
		public bool bCoolingSystemIsDemandDependent
		{
			get { return this.m_bCoolingSystemIsDemandDependent; }
			set { this.m_bCoolingSystemIsDemandDependent = value; }
		}
		/// <summary>
		/// the summer heat protection according to DIN 4108-2 is fulfilled
		/// </summary>
		public bool bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled
		{
			get { return this.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled; }
			set { this.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled = value; }
		}
		/// <summary>
		/// heating emissions that supply this zone (filled from the circuits)
		/// </summary>
		public ArrayList alLinkedEmissionsHeating
		{
			get { return this.m_alLinkedEmissionsHeating; }
			set { this.m_alLinkedEmissionsHeating = value; }
		}
		/// <summary>
		/// DHW emissions that supply this zone (filled from the circuits)
		/// </summary>
		public ArrayList alLinkedEmissionsDHW
		{
			get { return this.m_alLinkedEmissionsDHW; }
			set { this.m_alLinkedEmissionsDHW = value; }
		}
		/// <summary>
		/// cooling emissions that supply this zone (filled from the circuits)
		/// </summary>
		public ArrayList alLinkedEmissionsCooling
		{
			get { return this.m_alLinkedEmissionsCooling; }
			set { this.m_alLinkedEmissionsCooling = value; }
		}
		/// <summary>
		/// air emissions that supply this zone (filled from the circuits)
		/// </summary>
		public ArrayList alLinkedEmissionsAC
		{
			get { return this.m_alLinkedEmissionsAC; }
			set { this.m_alLinkedEmissionsAC = value; }
		}
		/// <summary>
		/// parameters and general results of the zone
		/// </summary>
		public DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter ResultsParameterZone
		{
			get { return this.m_ResultsParameterZone; }
			set { this.m_ResultsParameterZone = value; }
		}
		/// <summary>
		/// results of part 2 (net energy)
		/// </summary>
		public DIN18599DataModel.P2HeatingCooling.P2ResultsZone P2Results
		{
			get { return this.m_P2Results; }
			set { this.m_P2Results = value; }
		}
		/// <summary>
		/// results of part 3 (air conditioning), set by the part 3 calculator
		/// </summary>
		public DIN18599DataModel.P3AirConditioning.P3ResultsZone P3Results
		{
			get { return this.m_P3Results; }
			set { this.m_P3Results = value; }
		}
		/// <summary>
		/// results of part 4 (lighting)
		/// </summary>
		public DIN18599DataModel.P4Lighting.P4Results P4LightingResults
		{
			get { return this.m_P4LightingResults; }
			set { this.m_P4LightingResults = value; }
		}
		/// <summary>
		/// heating energy of part 5 allotted to the zone
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P5ResultsEnergyHeat P5ResultsHeating
		{
			get { return this.m_P5ResultsHeating; }
			set { this.m_P5ResultsHeating = value; }
		}
		/// <summary>
		/// air conditioning energy of part 7 allotted to the zone
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ResultsEnergyAC P7ResultsAC
		{
			get { return this.m_P7ResultsAC; }
			set { this.m_P7ResultsAC = value; }
		}
		/// <summary>
		/// cooling energy of part 7 allotted to the zone
		/// </summary>
		public DIN18599DataModel.P7Cooling.P7ResultsEnergyCold P7ResultsCooling
		{
			get { return this.m_P7ResultsCooling; }
			set { this.m_P7ResultsCooling = value; }
		}
		/// <summary>
		/// DHW energy of part 8 allotted to the zone
		/// </summary>
		public DIN18599DataModel.P58HeatingDHWSystems.P8ResultsEnergyDHW P8ResultsDHW
		{
			get { return this.m_P8ResultsDHW; }
			set { this.m_P8ResultsDHW = value; }
		}
		/// <summary>
		/// net energy of the zone
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1NetEnergy NetEnergy
		{
			get { return this.m_NetEnergy; }
			set { this.m_NetEnergy = value; }
		}
		/// <summary>
		/// final energy of the zone based on the net calorific value
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1FinalEnergy FinalEnergyHi
		{
			get { return this.m_FinalEnergyHi; }
			set { this.m_FinalEnergyHi = value; }
		}
		/// <summary>
		/// final energy of the zone based on the gross calorific value
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1FinalEnergy FinalEnergyHs
		{
			get { return this.m_FinalEnergyHs; }
			set { this.m_FinalEnergyHs = value; }
		}
		/// <summary>
		/// non-renewable primary energy of the zone
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1EnergySummary PrimaryEnergyNonRenewable
		{
			get { return this.m_PrimaryEnergyNonRenewable; }
			set { this.m_PrimaryEnergyNonRenewable = value; }
		}
		/// <summary>
		/// total primary energy of the zone
		/// </summary>
		public DIN18599DataModel.P1Navigator.P1EnergySummary PrimaryEnergyTotal
		{
			get { return this.m_PrimaryEnergyTotal; }
			set { this.m_PrimaryEnergyTotal = value; }
		}
		/// <summary>
		/// EnEV 2007 results of the zone, set by the EnEV calculation
		/// </summary>
		public DIN18599DataModel.EnEV.ResultsEnEVZone ResultsEnEV07
		{
			get { return this.m_ResultsEnEV07; }
			set { this.m_ResultsEnEV07 = value; }
		}
		/// <summary>
		/// EnEV 2009 results of the zone, set by the EnEV calculation
		/// </summary>
		public DIN18599DataModel.EnEV.ResultsEnEV09Zone ResultsEnEV09
		{
			get { return this.m_ResultsEnEV09; }
			set { this.m_ResultsEnEV09 = value; }
		}
		/// <summary>
		/// EnEV 2013 results of the zone, set by the EnEV calculation
		/// </summary>
		public DIN18599DataModel.EnEV.ResultsEnEV09Zone ResultsEnEV13
		{
			get { return this.m_ResultsEnEV13; }
			set { this.m_ResultsEnEV13 = value; }
		}
		/// <summary>
		/// conditioning by static systems
		/// </summary>
		public P2Enums.ConditioningStatic enConditioningByStaticSystems
		{
			get { return (P2Enums.ConditioningStatic)this.m_enumConditioningByStaticSystems; }
			set { this.m_enumConditioningByStaticSystems = (short)value; }
		}
		/// <summary>
		/// consideration of thermal bridges in the zone
		/// </summary>
		public P2Enums.ConsiderationOfThermalBridges enModeThermalBridge
		{
			get { return (P2Enums.ConsiderationOfThermalBridges)this.m_enumModeThermalBridge; }
			set { this.m_enumModeThermalBridge = (short)value; }
		}
		/// <summary>
		/// way of determining the effective heat capacity
		/// </summary>
		public P2Enums.ModeCalculateC_wirk enCalculateC_wirk
		{
			get { return (P2Enums.ModeCalculateC_wirk)this.m_enumCalculateC_wirk; }
			set { this.m_enumCalculateC_wirk = (short)value; }
		}
		/// <summary>
		/// final energy of the zone (name of the 2011 edition for FinalEnergyHs)
		/// </summary>
		[XmlIgnore]
		public DIN18599DataModel.P1Navigator.P1FinalEnergy FinalEnergy
		{
			get { return this.m_FinalEnergyHs; }
		}
		/// <summary>
		/// primary energy of the zone (name of the 2011 edition for PrimaryEnergyNonRenewable)
		/// </summary>
		[XmlIgnore]
		public DIN18599DataModel.P1Navigator.P1EnergySummary PrimaryEnergy
		{
			get { return this.m_PrimaryEnergyNonRenewable; }
		}
		#endregion
		#region methods
		/// <summary>
		/// Replaces the results of part 2, part 3 (a ventilated zone) and part 4 of this zone by empty
		/// ones before the zone is calculated again (the other parts reset their zone results themselves).
		/// </summary>
		public void ResetResultsObjects()
		{
			// only the members the zone's conditioning needs (no mechanical ventilation: H_V_mech null)
			Results.P0ZoneResultsParameter rp = this.m_ResultsParameterZone;
			this.m_P2Results = new DIN18599DataModel.P2HeatingCooling.P2ResultsZone(rp.IsHeated, rp.IsCooled, rp.IsConsideredForCalculationUncooledZones,
				this.m_Building != null && this.m_Building.ResultsParameterBuilding.NumberOfZonesCooled > 0, rp.IsVentilated);
			if (rp.IsVentilated)
				this.m_P3Results = new DIN18599DataModel.P3AirConditioning.P3ResultsZone();
			this.m_P4LightingResults = new DIN18599DataModel.P4Lighting.P4Results();
		}
		/// <summary>
		/// Returns the construction element of this zone with the given ID, or null.
		/// </summary>
		public P0ConstructionElement GetConstructionElement(string pID)
		{
			if (pID == null)
				return null;
			return this.m_ConstructionElements[pID] as P0ConstructionElement;
		}
		/// <summary>
		/// Sets the conditioning flags of the zone results from the input: heating and cooling by
		/// static systems, by the air conditioning of the zone, ventilation and DHW demand.
		/// </summary>
		public void CheckConditioning()
		{
			DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter res = this.m_ResultsParameterZone;
			res.ResetConditioning();

			P2Enums.ConditioningStatic staticSystems = this.enConditioningByStaticSystems;
			res.IsHeatedByStaticSystem = (staticSystems == P2Enums.ConditioningStatic.Only_Heated || staticSystems == P2Enums.ConditioningStatic.HeatedAndCooled);
			res.IsCooledByStaticSystem = (staticSystems == P2Enums.ConditioningStatic.Only_Cooled || staticSystems == P2Enums.ConditioningStatic.HeatedAndCooled);

			if (this.m_ZoneVentilation != null && this.m_ZoneVentilation.MechanicalVentilationForNonResZone != null)
			{
				P2Enums.AirConditioning ac = this.m_ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning;
				res.IsHeatedByACSystem = (ac == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction || ac == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction);
				res.IsCooledByACSystem = (ac == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction);
			}

			res.IsHeated = res.IsHeatedByStaticSystem || res.IsHeatedByACSystem;
			res.IsCooled = res.IsCooledByStaticSystem || res.IsCooledByACSystem;
			res.IsNeitherHeatedNorCooled = !res.IsHeated && !res.IsCooled;

			// ventilated: supplied by a residential ventilation system or by an air circuit (its
			// emissions are read here: m_alLinkedEmissionsAC is filled only later, by the consistency check)
			res.IsVentilated = this.m_ZoneVentilation != null && this.m_ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count > 0;
			if (this.m_Building != null)
				foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circuit in this.m_Building.CircuitAir.Values)
					foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent emission in circuit.Emissions)
						res.IsVentilated |= emission.strIDLink == this.strObjectID;

			res.HasDHWDemand = this.m_BoundaryCondition != null && this.m_BoundaryCondition.alDHWDemand != null && this.m_BoundaryCondition.alDHWDemand.Count > 0;

			// the building counts its heated, cooled and ventilated zones (the last zone checked counts them all)
			if (this.m_Building == null)
				return;
			Results.DIN18599BuildingResultsParameter counts = this.m_Building.ResultsParameterBuilding;
			counts.NumberOfZonesHeated = counts.NumberOfZonesHeatedByStaticSystem = counts.NumberOfZonesHeatedByACSystem = 0;
			counts.NumberOfZonesCooled = counts.NumberOfZonesCooledByStaticSystem = counts.NumberOfZonesCooledByACSystem = counts.NumberOfZonesVentilated = 0;
			foreach (P0Zone zone in this.m_Building.Zones.Values)
			{
				Results.P0ZoneResultsParameter z = zone.ResultsParameterZone;
				counts.NumberOfZonesHeated += z.IsHeated ? 1 : 0;
				counts.NumberOfZonesHeatedByStaticSystem += z.IsHeatedByStaticSystem ? 1 : 0;
				counts.NumberOfZonesHeatedByACSystem += z.IsHeatedByACSystem ? 1 : 0;
				counts.NumberOfZonesCooled += z.IsCooled ? 1 : 0;
				counts.NumberOfZonesCooledByStaticSystem += z.IsCooledByStaticSystem ? 1 : 0;
				counts.NumberOfZonesCooledByACSystem += z.IsCooledByACSystem ? 1 : 0;
				counts.NumberOfZonesVentilated += z.IsVentilated ? 1 : 0;
			}
		}
		/// <summary>
		/// A zone that is not cooled gets its temperature for the cooling case calculated (like an
		/// uncooled zone, DIN V 18599-2) when it shares construction elements with a cooled zone.
		/// Needs CheckConditioning of all zones first.
		/// </summary>
		public void CheckIfTemperatureMustBeCalculatedInUncooledZones()
		{
			this.m_ResultsParameterZone.IsConsideredForCalculationUncooledZones = false;
			if (this.m_ResultsParameterZone.IsCooled || this.m_Building == null || this.m_Building.ZoneInterrelation == null)
				return;

			DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationElement[] relations = this.m_Building.ZoneInterrelation.GetAllZoneInterrelationElementsForTransmission(this.strObjectID);
			if (relations == null)
				return;
			foreach (DIN18599DataModel.P2HeatingCooling.P2ZoneInterrelationElement relation in relations)
			{
				P0Zone other = this.m_Building.GetZone(relation.strID1 == this.strObjectID ? relation.strID2 : relation.strID1);
				if (other != null && other.ResultsParameterZone.IsCooled)
				{
					this.m_ResultsParameterZone.IsConsideredForCalculationUncooledZones = true;
					return;
				}
			}
		}
		/// <summary>
		/// Net floor area of the zone supplied by residential ventilation systems (sum of the
		/// areas of its residential ventilation domains) [m²].
		/// </summary>
		public float GetfA_rv()
		{
			float fA_rv = 0.0F;
			if (this.m_ZoneVentilation == null)
				return fA_rv;
			foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain theDomain in this.m_ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
				fA_rv += theDomain.fA;
			return fA_rv;
		}
		/// <summary>
		/// true for a residential zone with more than two residential units (multi-family house).
		/// </summary>
		public bool IsMFH()
		{
			return !this.m_ResultsParameterZone.bIsNonResidentialZone && this.m_Geometry.sn_we > 2;
		}
		/// <summary>
		/// After a calculation of a model of version 4 (DIN V 4108-6), the airtightness and wind
		/// values the calculation determined for the zone are taken over as the ventilation input
		/// of DIN V 18599-10.
		/// </summary>
		public void TransferVentilationFromVersion4()
		{
			this.m_ZoneVentilation.fn_50_design = this.m_ResultsParameterZone.fn_50;
			this.m_ZoneVentilation.fq_50_design = this.m_ResultsParameterZone.fq_50;
			this.m_ZoneVentilation.fe_wind_design = this.m_ResultsParameterZone.fe_wind;
			this.m_ZoneVentilation.ff_wind_design = this.m_ResultsParameterZone.ff_wind;
			this.m_ZoneVentilation.enAirTightness = P2Enums.AirTightness.Measured;
		}
		/// <summary>
		/// A zone can be deleted when no emission supplies it any more and it shares no
		/// construction element with another zone. With pForce the links of the emissions are
		/// released anyway.
		/// </summary>
		public bool CanBeDeleted(bool pForce)
		{
			bool bSupplied = this.m_alLinkedEmissionsHeating.Count > 0 || this.m_alLinkedEmissionsDHW.Count > 0
				|| this.m_alLinkedEmissionsCooling.Count > 0 || this.m_alLinkedEmissionsAC.Count > 0;
			bool bShared = this.m_Building != null && this.m_Building.ZoneInterrelation != null
				&& this.m_Building.ZoneInterrelation.GetAllZoneInterrelationElementsForTransmission(this.strObjectID) != null;

			if (pForce)
			{
				this.m_alLinkedEmissionsHeating.Clear();
				this.m_alLinkedEmissionsDHW.Clear();
				this.m_alLinkedEmissionsCooling.Clear();
				this.m_alLinkedEmissionsAC.Clear();
			}
			return !bSupplied && !bShared;
		}
		/// <summary>
		/// Called by DIN18599Building before the zone is removed: the relations of its
		/// construction elements to other zones and its ventilation relations are released.
		/// </summary>
		public void OnDelete()
		{
			if (this.m_Building == null || this.m_Building.ZoneInterrelation == null)
				return;
			foreach (P0ConstructionElement theCE in this.m_ConstructionElements.Values)
				theCE.ReleaseZoneRelation();
			this.m_Building.ZoneInterrelation.RemoveAllVentilationInfoForAZone(this.strObjectID);
		}
		#endregion
		#region serialization
		/// <summary>
		/// deserializing constructor - need to be present to be compatible with ISerializable
		/// </summary>
		protected P0Zone(SerializationInfo info, StreamingContext context)
			: base(info, context)
		{
			this.m_BoundaryCondition = (DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition)info.GetValue("m_BoundaryCondition", typeof(DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition));
			this.m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
			this.m_ZoneVentilation = (P0ZoneVentilation)info.GetValue("m_ZoneVentilation", typeof(P0ZoneVentilation));
			this.m_ConstructionElements = (SOLRETECHashtable)info.GetValue("m_ConstructionElements", typeof(SOLRETECHashtable));
			this.m_LightingDomains = (SOLRETECHashtable)info.GetValue("m_LightingDomains", typeof(SOLRETECHashtable));
			this.m_UseConstructionElementsFromZoneForAllLightingDomains = info.GetBoolean("m_UseConstructionElementsFromZoneForAllLightingDomains");
			this.m_UseUserprofileFromZoneForAllLightingDomains = info.GetBoolean("m_UseUserprofileFromZoneForAllLightingDomains");
			this.m_InputForEnEV = (DIN18599DataModel.EnEV.EnEVRelatedInputZone)info.GetValue("m_InputForEnEV", typeof(DIN18599DataModel.EnEV.EnEVRelatedInputZone));
			this.m_AutomationClassForZone = (P0AutomationClass)info.GetValue("m_AutomationClassForZone", typeof(P0AutomationClass));
			this.m_enumConditioningByStaticSystems = info.GetInt16("m_enumConditioningByStaticSystems");
			this.m_enumTypeUnconditionedZone = info.GetInt16("m_enumTypeUnconditionedZone");
			this.m_enumModeThermalBridge = info.GetInt16("m_enumModeThermalBridge");
			this.m_fdelta_U_wb_calculated = info.GetSingle("m_fdelta_U_wb_calculated");
			this.m_fHT_wb_calculated = info.GetSingle("m_fHT_wb_calculated");
			this.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb = info.GetBoolean("m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb");
			this.m_enumCalculateC_wirk = info.GetInt16("m_enumCalculateC_wirk");
			this.m_fC_wirk_DIN13768 = info.GetSingle("m_fC_wirk_DIN13768");
			this.m_bHasNonOperatingTimes = info.GetBoolean("m_bHasNonOperatingTimes");
			this.m_enumOperationModeHeatingOperatingTimes = info.GetInt16("m_enumOperationModeHeatingOperatingTimes");
			this.m_enumOperationModeHeatingNonOperatingTimes = info.GetInt16("m_enumOperationModeHeatingNonOperatingTimes");
			this.m_bHasAdaptiveTemperatureSetback = info.GetBoolean("m_bHasAdaptiveTemperatureSetback");
			this.m_bHasReheatingInformationLinkToReturnTemperature = info.GetBoolean("m_bHasReheatingInformationLinkToReturnTemperature");
			this.m_bCoolingAlsoOutsideOperatingTimes = info.GetBoolean("m_bCoolingAlsoOutsideOperatingTimes");
			this.m_bCoolingSwitchedOffWhileNonOperatingTimes = info.GetBoolean("m_bCoolingSwitchedOffWhileNonOperatingTimes");
			this.m_bCoolingSystemIsDemandDependent = info.GetBoolean("m_bCoolingSystemIsDemandDependent");
			this.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled = info.GetBoolean("m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled");
			this.m_alLinkedEmissionsHeating = (ArrayList)info.GetValue("m_alLinkedEmissionsHeating", typeof(ArrayList));
			this.m_alLinkedEmissionsDHW = (ArrayList)info.GetValue("m_alLinkedEmissionsDHW", typeof(ArrayList));
			this.m_alLinkedEmissionsCooling = (ArrayList)info.GetValue("m_alLinkedEmissionsCooling", typeof(ArrayList));
			this.m_alLinkedEmissionsAC = (ArrayList)info.GetValue("m_alLinkedEmissionsAC", typeof(ArrayList));
			this.m_SerVersionP0Zone = 10702;
		}
		/// <summary>
		/// need to be present to be compatible with ISerializable
		/// </summary>
		[System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags = System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)]
		public new void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			info.AddValue("m_SerVersionP0Zone", this.m_SerVersionP0Zone);
			base.GetObjectData(info, context);
			info.AddValue("m_BoundaryCondition", this.m_BoundaryCondition);
			info.AddValue("m_Geometry", this.m_Geometry);
			info.AddValue("m_ZoneVentilation", this.m_ZoneVentilation);
			info.AddValue("m_ConstructionElements", this.m_ConstructionElements);
			info.AddValue("m_LightingDomains", this.m_LightingDomains);
			info.AddValue("m_UseConstructionElementsFromZoneForAllLightingDomains", this.m_UseConstructionElementsFromZoneForAllLightingDomains);
			info.AddValue("m_UseUserprofileFromZoneForAllLightingDomains", this.m_UseUserprofileFromZoneForAllLightingDomains);
			info.AddValue("m_InputForEnEV", this.m_InputForEnEV);
			info.AddValue("m_AutomationClassForZone", this.m_AutomationClassForZone);
			info.AddValue("m_enumConditioningByStaticSystems", this.m_enumConditioningByStaticSystems);
			info.AddValue("m_enumTypeUnconditionedZone", this.m_enumTypeUnconditionedZone);
			info.AddValue("m_enumModeThermalBridge", this.m_enumModeThermalBridge);
			info.AddValue("m_fdelta_U_wb_calculated", this.m_fdelta_U_wb_calculated);
			info.AddValue("m_fHT_wb_calculated", this.m_fHT_wb_calculated);
			info.AddValue("m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb", this.m_bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb);
			info.AddValue("m_enumCalculateC_wirk", this.m_enumCalculateC_wirk);
			info.AddValue("m_fC_wirk_DIN13768", this.m_fC_wirk_DIN13768);
			info.AddValue("m_bHasNonOperatingTimes", this.m_bHasNonOperatingTimes);
			info.AddValue("m_enumOperationModeHeatingOperatingTimes", this.m_enumOperationModeHeatingOperatingTimes);
			info.AddValue("m_enumOperationModeHeatingNonOperatingTimes", this.m_enumOperationModeHeatingNonOperatingTimes);
			info.AddValue("m_bHasAdaptiveTemperatureSetback", this.m_bHasAdaptiveTemperatureSetback);
			info.AddValue("m_bHasReheatingInformationLinkToReturnTemperature", this.m_bHasReheatingInformationLinkToReturnTemperature);
			info.AddValue("m_bCoolingAlsoOutsideOperatingTimes", this.m_bCoolingAlsoOutsideOperatingTimes);
			info.AddValue("m_bCoolingSwitchedOffWhileNonOperatingTimes", this.m_bCoolingSwitchedOffWhileNonOperatingTimes);
			info.AddValue("m_bCoolingSystemIsDemandDependent", this.m_bCoolingSystemIsDemandDependent);
			info.AddValue("m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled", this.m_bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled);
			info.AddValue("m_alLinkedEmissionsHeating", this.m_alLinkedEmissionsHeating);
			info.AddValue("m_alLinkedEmissionsDHW", this.m_alLinkedEmissionsDHW);
			info.AddValue("m_alLinkedEmissionsCooling", this.m_alLinkedEmissionsCooling);
			info.AddValue("m_alLinkedEmissionsAC", this.m_alLinkedEmissionsAC);
		}
		#endregion
	}
}
