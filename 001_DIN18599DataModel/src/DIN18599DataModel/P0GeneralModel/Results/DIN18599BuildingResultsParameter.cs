/*
 * Holds building-level calculation results as a COM-exposed set of settable properties with no
 * logic of its own. Zone counters start at zero. Climate-zone and energy-source references start
 * null and must be assigned before members are read through them. Area, automation, status,
 * mean-U, DIN 13370 and expenditure-number objects are created up front, so callers can write into
 * them without null checks. e_f and e_p are single input/output ratios, whereas e_f_h, e_f_w and
 * e_f_c each bundle six per-stage ratios.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P10BoundaryConditions;
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	#region Results
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class DIN18599BuildingResultsParameter
	{
		public int NumberOfZonesHeated { get; set; } = 0;
		public int NumberOfZonesHeatedByStaticSystem { get; set; } = 0;
		public int NumberOfZonesHeatedByACSystem { get; set; } = 0;
		public int NumberOfZonesCooled { get; set; } = 0;
		public int NumberOfZonesCooledByStaticSystem { get; set; } = 0;
		public int NumberOfZonesCooledByACSystem { get; set; } = 0;
		public int NumberOfZonesVentilated { get; set; } = 0;

		/// <summary>
		/// Null until a caller assigns it; reading members through any of these references before
		/// then throws a NullReferenceException.
		/// </summary>
		public P10ClimaticZone ClimaticZone { get; set; } = null;
		public P1EnergySource EnergySourceIDForElectricalEnergy { get; set; } = null;
		public P1EnergySource EnergySourceIDForHeating { get; set; } = null;
		public P1EnergySource EnergySourceIDForProducedThermalHeatingEnergy { get; set; } = null;
		public P1EnergySource EnergySourceIDForProducedThermalCoolingEnergy { get; set; } = null;
		public P1EnergySource EnergySourceIDForProducedElectricalEnergy { get; set; } = null;
		public P1EnergySource EnergySourceIDForFeedInPVOrWind { get; set; } = null;
		public P1EnergySource EnergySourceIDForFeedInCHP { get; set; } = null;
		/// <summary>
		/// No initializer, so it holds the enum's zero-valued member until set.
		/// </summary>
		public TypeOfPrimaryEnergyFactor enTypeOfPrimaryEnergyFactor { get; set; }
		/// <summary>
		/// No initializer, so this stays null until assigned.
		/// </summary>
		public P10UserProfile MainUseUserProfile { get; set; }
		public P0HeatTransferringArea A { get; set; } = new P0HeatTransferringArea();

		public P0ResultsExpenditureNumber e_f { get; set; } = new P0ResultsExpenditureNumber();
		public P0ResultsExpenditureNumbersHVAC e_f_h { get; set; } = new P0ResultsExpenditureNumbersHVAC();
		public P0ResultsExpenditureNumbersHVAC e_f_w { get; set; } = new P0ResultsExpenditureNumbersHVAC();
		public P0ResultsExpenditureNumbersHVAC e_f_c { get; set; } = new P0ResultsExpenditureNumbersHVAC();
		public P0ResultsExpenditureNumber e_p { get; set; } = new P0ResultsExpenditureNumber();
		/// <summary>
		/// Three independent flags, all false at start; nothing in this class keeps exactly one of
		/// them true.
		/// </summary>
		public bool IsPureResidentialBuilding { get; set; } = false;
		public bool IsPureNonResidentialBuilding { get; set; } = false;
		public bool IsMixedBuilding { get; set; } = false;
		public P0AutomationClass AutomationClassForBuilding { get; set; } = new P0AutomationClass();
		/// <summary>
		/// Defaults to an empty string rather than null.
		/// </summary>
		public string enumCalculationDoneAccordingTo { get; set; } = "";
		public P1CalculationStatus StatusOfCalculation { get; set; } = new P1CalculationStatus();
		public ResultsEnEV09MeanUandA MeanUValueLowTemperature { get; set; } = new ResultsEnEV09MeanUandA();
		public ResultsEnEV09MeanUandA MeanUValueNormalTemperature { get; set; } = new ResultsEnEV09MeanUandA();
		public float fH_T_rel_18599 { get; set; } = 0.0F;
		public float fH_T_rel_IncludingFX { get; set; } = 0.0F;
		public DIN13370ResultsBuilding ResultsDIN13370 { get; set; } = new DIN13370ResultsBuilding();
		public int iNumberOfHeatedResidentialZones { get; set; } = 0;
		public int iNumberOfHeatedNonResidentialZones { get; set; } = 0;

		/// <summary>
		/// These factors have no initializer and so start at 0.
		/// </summary>
		public float f_B { get; set; } // Shadowing [-]
		public float f_Ag { get; set; }// Frame ratio [-]
		public float f_P { get; set; }// Impact of shading device [-]
		public float f_D { get; set; }// Skylight dirt factor [-]

		public float fR_f { get; set; } // Frame factor in austria Wert [-]
		public float fR_w { get; set; } // Factor for glass area in relation to entire area of transparent building envelope in EnEV [-]
		public float fR_WD_RD { get; set; } // Factor for window surface area in relation to cut-out of wall surface area respectively gable in knee wall and garret in EnEV [-]

		public float f_R_ub { get; set; } // Frame factor [-]

	}
	#endregion

}
