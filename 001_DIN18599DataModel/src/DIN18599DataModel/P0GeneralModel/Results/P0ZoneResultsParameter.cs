/*
 * Holds per-zone inputs and results as COM-exposed settable properties, plus two methods that
 * return a zone to a starting state. ResetConditioning clears only the conditioning and DHW flags,
 * as the constructor does. ResetAllOther sets geometry, usage, wind and result fields to fixed
 * values and swaps nested result objects for new instances, so references taken earlier keep
 * pointing at the old objects. Neither method touches the hourly air-flow arrays, the
 * connected-system lists, the day and night timing fields or several area and air-flow totals, so
 * those keep their values across both calls.
 */
using System.Collections.Generic;
using System.Runtime.InteropServices;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.DIN18599MethodParameters;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P0GeneralModel.Results
{
	#region 
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class P0ZoneResultsParameter
    {
		#region general - parameter ---------------------------------------------------------------
		//DIN V 18599 - Part1
		public float fA_NGF { get; set; } = 0.0F;
		public float fA_Wfl { get; set; } = 0.0F;
		public float fA_B { get; set; } = 0.0F;

		//DIN V 18599 - Part9
		public float fA_NGF_WE_m { get; set; } = 0.0F;
		public float fA_for_WBCalculation { get; set; } = 0.0F;


		public float fV { get; set; } = 0.0F;
		public bool bIsNonResidentialZone { get; set; } = false;
		public float ftheta_i_h_setpoint { get; set; } = 0.0F;
		public bool btheta_i_h_setpointIsBelow19 { get; set; } = false;
		public float ftheta_i_h_min { get; set; } = 0.0F;
		public short sn_sp { get; set; } = 0;
		public float fQ_w_b_d { get; set; } = 0.0F;
		public float fn_nutz { get; set; } = 0.0F;
		public float fVdot_a { get; set; } = 0.0F;
		public float fE_m { get; set; } = 0.0F;
		public float fq_I_p { get; set; } = 0.0F;
		public float fq_I_fac { get; set; } = 0.0F;
		public float fq_I { get; set; } = 0.0F;

		public bool IsHeated { get; set; } = false;
		public bool IsHeatedByStaticSystem { get; set; } = false;
		public bool IsHeatedByACSystem { get; set; } = false;
		public bool IsCooled { get; set; } = false;
		public bool IsCooledByStaticSystem { get; set; } = false;
		public bool IsCooledByACSystem { get; set; } = false;
		public bool IsConsideredForCalculationUncooledZones { get; set; } = false;
		public bool IsVentilated { get; set; } = false;
		public bool IsNeitherHeatedNorCooled { get; set; } = false;

		public float fVdot_dc { get; set; } = 0.0F;
		public float fVdot_a_UserProfile { get; set; } = 0.0F;
		public short enumOperationModeHeatingOperatingTimes { get; set; } = 0;
		public short enumOperationModeHeatingNonOperatingTimes { get; set; } = 0;
		public float fn_50 { get; set; } = 0.0F;
		public float fq_50 { get; set; } = 0.0F;
		public float fe_wind { get; set; } = 0.0F; //[-]
		public float ff_ADT { get; set; } = 0.0F; //[-]
		public float ff_wind { get; set; } = 0.0F;
		public bool bPartialHeatingForSingleZoneBuildingsIsUsed { get; set; } = false;

		public float fa_tb { get; set; } = 0.0F;
		public P0HeatTransferringArea A { get; set; } = new P0HeatTransferringArea();

		public ResultsEnEVWindowWallRatio EnEVWindowWallRatio { get; set; } = new ResultsEnEVWindowWallRatio();

		public P1CalculationStatus StatusOfCalculation { get; set; } = new P1CalculationStatus();

		public float fDeltaTheta_EMS { get; set; } = 0.0F;
		public float ff_adapt { get; set; } = 0.0F;

		public P0ResultsExpenditureNumber e_f { get; set; } = new P0ResultsExpenditureNumber();
		public P0ResultsExpenditureNumber e_p { get; set; } = new P0ResultsExpenditureNumber();
		public P0AutomationClass AutomationClassForZone { get; set; } = new P0AutomationClass();

		/// <summary>
		/// Defaults to true and neither reset method changes it.
		/// </summary>
		public bool bMechanicalVentilationSwitchedOffWhileNonOperatingTimes { get; set; } = true;

		public float fA_N { get; set; } = 0.0F;
		/// <summary>
		/// The initializer sets true, but the constructor then sets false, so a new zone starts
		/// without DHW demand.
		/// </summary>
		public bool HasDHWDemand { get; set; } = true;

		public bool IsZoneHigherThan4mAndHasDecentralHallHeating { get; set; } = false;

		public float fVirtualFx { get; set; } = 0.0F;

		public float fTheta_u_Jan { get; set; } = 0.0F;

		public float fVdot_z_ZUL_tot { get; set; } = 0.0F;
		public float fn_z_ZUL_tot { get; set; } = 0.0F;
		public float fVdot_z_ABL_tot { get; set; } = 0.0F;
		public float fn_z_ABL_tot { get; set; } = 0.0F;

		public float fDelta_U_WB { get; set; } = 0.0F;

		public float fq_w_DWHR { get; set; } = 0.0F;

		#endregion  ----------------------------------------------------------------------------------


		#region /Results
		#region DIN 18599 - Results
		//General Results
		public float fH_T_rel_18599 { get; set; } = 0.0F;
		public float fH_T_rel_IncludingFX { get; set; } = 0.0F;
		public ResultsEnEV09MeanUandA MeanUValue { get; set; } = new ResultsEnEV09MeanUandA();

		public DIN13370ResultsZone ResultsDIN13370 { get; set; } = new DIN13370ResultsZone();

		
		#endregion DIN 18599 - Results

		//House Utility
		public P0MonthlyValue Q_el { get; set; } = new P0MonthlyValue();

		//besides ventilation
		public float fq_el_b { get; set; } = 0.0F;
		#endregion  ----------------------------------------------------------------------------------


		public float ft_nutz_d { get; set; } = 0.0F;
		public float fd_nutz_a { get; set; } = 0.0F;
		public float ft_day { get; set; } = 0.0F;
		public float ft_night { get; set; } = 0.0F;
		public float ft_v_op_d { get; set; } = 0.0F;
		public float fBegin_v_op_d { get; set; } = 0.0F;
		public float fEnd_v_op_d { get; set; } = 0.0F;
		public float fd_op_a { get; set; } = 0.0F;
		public float ft_h_op_d { get; set; } = 0.0F;

		public float fHeatRecoveryRate { get; set; } = 0.0F;

		/// <summary>
		/// No initializer, so these hourly arrays are null until assigned, and neither reset method
		/// allocates them.
		/// </summary>
		public float[] V_dot_Zul_required_hourly {get; set;}
		public float[] V_dot_Abl_required_hourly {get; set;}

		public float[] V_dot_Zul_effective_hourly { get; set; }
		public float[] V_dot_Abl_effective_hourly { get; set; }

		/// <summary>
		/// Kept out of the COM interface, which cannot expose generic List types; these lists start
		/// empty and neither reset clears them.
		/// </summary>
		[ComVisible(false)]
		public List<P0ZoneHVAC> ConnectedSystemsHeating { get; set; } = new List<P0ZoneHVAC>();
		[ComVisible(false)]
		public List<P0ZoneHVAC> ConnectedSystemsDHW { get; set; } = new List<P0ZoneHVAC>();
		[ComVisible(false)]
		public List<P0ZoneHVAC> ConnectedSystemsCooling { get; set; } = new List<P0ZoneHVAC>();
		[ComVisible(false)]
		public List<P0ZoneHVAC> ConnectedSystemsAC { get; set; } = new List<P0ZoneHVAC>();
		[ComVisible(false)]
		public List<P0ZoneHVAC> ConnectedSystemsRV { get; set; } = new List<P0ZoneHVAC>();

		public P0MonthlyValue fQ_w_b { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue d_nutz { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue d_we { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue a_we { get; set; } = new P0MonthlyValue();

		public P0MonthlyValue fQ_f_x { get; set; } = new P0MonthlyValue();
		public P0MonthlyValue A_GDF_areo { get; set; } = new P0MonthlyValue();

		/// <summary>
		/// No initializer, so this is null on a new instance; only ResetAllOther creates one.
		/// </summary>
		public P4Daylighting Daylighting { get; set; }

		/// <summary>
		/// These assignments repeat the initializers except HasDHWDemand, which ends false here.
		/// </summary>
		public P0ZoneResultsParameter()
		{
			this.IsHeated = false;
			this.IsHeatedByStaticSystem = false;
			this.IsHeatedByACSystem = false;
			this.IsCooled = false;
			this.IsCooledByStaticSystem = false;
			this.IsCooledByACSystem = false;
			this.IsConsideredForCalculationUncooledZones = false;
			this.IsNeitherHeatedNorCooled = false;
			this.IsVentilated = false;
			this.HasDHWDemand = false;
		}

		/// <summary>
		/// Clears the same ten flags the constructor sets and leaves every other field as it is.
		/// </summary>
		public void ResetConditioning()
		{
			this.IsHeated = false;
			this.IsHeatedByStaticSystem = false;
			this.IsHeatedByACSystem = false;
			this.IsCooled = false;
			this.IsCooledByStaticSystem = false;
			this.IsCooledByACSystem = false;
			this.IsConsideredForCalculationUncooledZones = false;
			this.IsNeitherHeatedNorCooled = false;
			this.IsVentilated = false;
			this.HasDHWDemand = false;
		}

		public void ResetAllOther()
		{
			this.fA_NGF = 0.0F;
			// Reset to -1, whereas the initializer gives 0, so a reset zone and a new zone differ
			// here.
			this.fA_Wfl = -1.0F;
			// New instances replace the old ones rather than clearing them, so an object obtained
			// earlier from A, a monthly value or a result property keeps its old contents.
			this.A = new P0HeatTransferringArea();
			this.fV = 0.0F;
			// A reset zone counts as non-residential, while a new instance starts with false.
			this.bIsNonResidentialZone = true;
			// The setpoint is 21 after a reset but 0 on a new instance.
			this.ftheta_i_h_setpoint = 21.0F;
			this.ftheta_i_h_min = 0.0F;
			this.sn_sp = 0;
			this.fQ_w_b_d = 0.0F;
			this.fQ_w_b = new P0MonthlyValue();
			this.d_nutz = new P0MonthlyValue();
			this.d_we = new P0MonthlyValue();
			this.a_we = new P0MonthlyValue();
			this.ft_v_op_d = 0.0F;
			this.fBegin_v_op_d = 0.0F;
			this.fEnd_v_op_d = 0.0F;
			this.fVdot_a = 0.0F;
			this.fE_m = 0.0F;
			this.fq_I_p = 0.0F;
			this.fq_I_fac = 0.0F;
			this.fq_I = 0.0F;
			this.fn_nutz = 0.0F;
			this.fQ_f_x = new P0MonthlyValue();
			this.A_GDF_areo = new P0MonthlyValue();
			this.fVdot_dc = 0.0F;
			this.fVdot_a_UserProfile = 0.0F;
			// These four get nonzero values on reset (4, 0.07, 15 and 1), while all four
			// initializers are 0.
			this.fn_50 = 4.0F;
			this.fe_wind = 0.07F;
			this.ff_wind = 15.0F;
			this.ff_ADT = 1.0F;
			this.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
			this.fa_tb = 0.0F;
			this.EnEVWindowWallRatio = new ResultsEnEVWindowWallRatio();
			this.StatusOfCalculation = new P1CalculationStatus();
			this.fDeltaTheta_EMS = 0.0F;
			// ff_adapt becomes 1 here, while its initializer is 0.
			this.ff_adapt = 1.0F;
			this.e_f = new P0ResultsExpenditureNumber();
			this.e_p = new P0ResultsExpenditureNumber();
			this.AutomationClassForZone = new P0AutomationClass();
			this.fA_N = 0.0F;
			this.fq_w_DWHR = 0.0F;
			this.fH_T_rel_18599 = 0.0F;
			this.fH_T_rel_IncludingFX = 0.0F;
			this.MeanUValue = new ResultsEnEV09MeanUandA();
			this.ResultsDIN13370 = new DIN13370ResultsZone();
			this.fq_el_b = 0.0F;
			this.Q_el = new P0MonthlyValue();
			// Together with the DIN 13370 and mean-U objects above, every nested result object is
			// replaced, so a zone reset mid-calculation drops all results collected so far.
			this.Daylighting = new P4Daylighting();
		}

	}
	#endregion
}
