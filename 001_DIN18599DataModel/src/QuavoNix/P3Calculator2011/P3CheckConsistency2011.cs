/*
 * Overrides two checks of the base P3CheckConsistency, one for air-conditioning units and one for
 * zones. The unit check runs the base check first. It then keeps indirect evaporative cooling only
 * for units that are temperature controlled with both heating and cooling and whose heat recovery
 * is Recovery_NoTransfer. The zone method fills each month's operating-day results, and the
 * non-operating-day results when used, with mechanical supply and exhaust air flows. These flows
 * come from the cooling sink/source value and from the gap between the cooling set point and the
 * mechanical supply temperature. A first run derives the peak flow from the zone's maximum cooling
 * load; later runs reuse the stored monthly peak.
 */
using static DIN18599DataModel.DIN18599Enumerations.P3Enums;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P7Cooling;
using DIN18599P3Calculator;
using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace QuavoNix.P3Calculator2011
{
	internal class P3CheckConsistency2011 : DIN18599P3Calculator.P3CheckConsistency
	{
		internal P3CheckConsistency2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
		}

		protected internal override void CheckSystemSettingsAndGetSystemIDAccordingAppendixA(DIN18599Building pBuilding, P7ACSystemUnit pUnit, P3ResultsACUnit pP3ResUnit)
		{
			base.CheckSystemSettingsAndGetSystemIDAccordingAppendixA(pBuilding, pUnit, pP3ResUnit);
			// The flag is reset after the base check, so it can end true only through the branch
			// below; every other path leaves it false.
			pP3ResUnit.bHasIndirectEvaporativeCooling = false;
			if (pP3ResUnit.enAirConditioning == DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
			{
				if (pUnit.bHasIndirectEvaporativeCooling)
				{
					if (pUnit.enTypeHeatRecovery == HeatRecovery.Recovery_NoTransfer)
					{
						pP3ResUnit.bHasIndirectEvaporativeCooling = true;
						return;
					}
					// Indirect evaporative cooling combined with any other heat recovery type
					// leaves the flag false and raises warning 0013 when an events object exists.
					if (this.theAdditionalInterfaces.theEvents != null)
					{
						this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, 26, "P3_Calculator_Warning_0013");
					}
				}
			}
		}

		protected internal override void Update_Vdot_mech_b_m_VVS(DIN18599Building pBuilding, P0Zone pZone, bool pIsFirstRun)
		{
			P0ZoneVentilation zoneVentilation = pZone.ZoneVentilation;
			P3ResultsZone p3Results = pZone.P3Results;
			float fAirFactor;
			float ft_v_op_d = pZone.BoundaryCondition.UserProfile.ft_v_op_d;
			// Non-operating-day results are filled only when the zone has such times and
			// mechanical ventilation is not switched off during them.
			bool bVentilateNonOperatingTimes = pZone.bHasNonOperatingTimes && !pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes;
			float fVdot_mech_max = 0f;
			bool bNoExhaustAirDesign = false;
			// An exhaust design flow below 0.0001 counts as none; exhaust flows then copy the
			// computed supply flows.
			if (zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design < 0.0001f)
			{
				bNoExhaustAirDesign = true;
			}
			// Without a supply design flow, the first run writes the yearly peak flow into both
			// zone design flows.
			bool bNoSupplyAirDesign = zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design < 0.0001f;
			float fVdot_mech_max_year = 0f;
			for (short month = 0; month < 12; month += 1)
			{
				// Operating-day results pair with the Q_b_nutz sink/source value, and
				// non-operating-day results pair with Q_b_we.
				P3ACResultDetailsZone resultsAC = p3Results.ResultsAC_nutz[(int)month];
				P2ResultsSinksAndSources sinksAndSources = pZone.P2Results.Q_c_b_a.Q_b_mth[(int)month].Q_b_nutz;
				// Air factor = 0.34 × (cooling set point − mechanical supply temperature); for
				// example, 26 and 16 give 3.4.
				fAirFactor = 0.34f * (pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - sinksAndSources.H_V.ftheta_V_mech);
				if (pIsFirstRun)
				{
					// Example: peak 3.4 with a 10 K difference gives 3400 / 3.4 = 1000. When the
					// set point equals the supply temperature, no load-driven maximum flow is
					// used.
					fVdot_mech_max = fAirFactor != 0f ? pZone.P2Results.Qdot_c_max.fQdot_c_max * 1000f / fAirFactor : 0f;
					// The yearly peak can differ between months only through the monthly supply
					// temperature, because the maximum cooling load is a single value.
					if (fVdot_mech_max_year < fVdot_mech_max)
					{
						fVdot_mech_max_year = fVdot_mech_max;
					}
				}
				else
				{
					// Later runs take the peak stored by the previous run instead of recomputing
					// it.
					fVdot_mech_max = resultsAC.fVdot_mech_max_m;
				}
				float fDays = pZone.ResultsParameterZone.d_nutz[(int)month];
				// Extra flow = value × 1000 / (ft_v_op_d × air factor). For example, base 500,
				// value 34, ft_v_op_d 10 and factor 3.4 give 500 + 34000 / 34 = 1500. A zero
				// product drops the extra term.
				if (ft_v_op_d * fAirFactor != 0f)
				{
					resultsAC.fVdot_mech_m = resultsAC.fVdot_mech_b_m + sinksAndSources.fValue * 1000f / (ft_v_op_d * fAirFactor);
					// The monthly sum is the flow above times ft_v_op_d times the number of days.
					resultsAC.fSumVdot_ZUL = (resultsAC.fVdot_mech_b_m * ft_v_op_d + sinksAndSources.fValue * 1000f / fAirFactor) * fDays;
				}
				else
				{
					resultsAC.fVdot_mech_m = resultsAC.fVdot_mech_b_m;
					resultsAC.fSumVdot_ZUL = resultsAC.fVdot_mech_b_m * ft_v_op_d * fDays;
				}
				if (bNoExhaustAirDesign)
				{
					resultsAC.fVdot_ABL = resultsAC.fVdot_mech_m;
					resultsAC.fSumVdot_ABL = resultsAC.fSumVdot_ZUL;
				}
				else
				{
					// With an exhaust design, the sum uses the design flow, and fVdot_ABL itself
					// is left unchanged.
					resultsAC.fSumVdot_ABL = zoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design * ft_v_op_d * fDays;
				}
				resultsAC.fVdot_mech_max_m = fVdot_mech_max;
				if (bVentilateNonOperatingTimes)
				{
					// The same variables are repointed to the non-operating-day entries and d_we
					// days, while the peak flow stays the one from the operating-day branch.
					resultsAC = p3Results.ResultsAC_we[(int)month];
					sinksAndSources = pZone.P2Results.Q_c_b_a.Q_b_mth[(int)month].Q_b_we;
					fAirFactor = 0.34f * (pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - sinksAndSources.H_V.ftheta_V_mech);
					fDays = pZone.ResultsParameterZone.d_we[(int)month];
					if (ft_v_op_d * fAirFactor != 0f)
					{
						resultsAC.fVdot_mech_m = resultsAC.fVdot_mech_b_m + sinksAndSources.fValue * 1000f / (ft_v_op_d * fAirFactor);
						resultsAC.fSumVdot_ZUL = (resultsAC.fVdot_mech_b_m * ft_v_op_d + sinksAndSources.fValue * 1000f / fAirFactor) * fDays;
					}
					else
					{
						resultsAC.fVdot_mech_m = resultsAC.fVdot_mech_b_m;
						resultsAC.fSumVdot_ZUL = resultsAC.fVdot_mech_b_m * ft_v_op_d * fDays;
					}
					if (bNoExhaustAirDesign)
					{
						resultsAC.fVdot_ABL = resultsAC.fVdot_mech_m;
						resultsAC.fSumVdot_ABL = resultsAC.fSumVdot_ZUL;
					}
					else
					{
						// Unlike the operating-day branch, this sum uses the entry's own stored
						// fVdot_ABL.
						resultsAC.fSumVdot_ABL = resultsAC.fVdot_ABL * ft_v_op_d * fDays;
					}
					resultsAC.fVdot_mech_max_m = fVdot_mech_max;
				}
				// This runs every month with the running peak, so after month 11 both design flows
				// hold the maximum over all months.
				if (pIsFirstRun & bNoSupplyAirDesign)
				{
					p3Results.fVdot_ac_ZUL = (p3Results.fVdot_ac_ABL = fVdot_mech_max_year);
				}
			}
		}
	}
}
