/*
 * Calculates cold generation from generators and the unit parameters they depend on.
 * CalculateGeneration dispatches by generator kind. RV generators take their own route; all others
 * first get the storage factor f_SP and the multi-generator factors f_Par/f_Seq and synchronize
 * PLV_AV with the operating data. They then run the compression (electric or gas VRF), absorption,
 * ground probe or groundwater routine, with a recooler calculation for compression and absorption.
 * GetGenerationParameterCircuit and GetGenerationParameterUnit average table values over the
 * linked zones, weighted by zone demand or maximum load, and write them to the operating data that
 * the generator routines read later. Table lookups signal a missing value with −99 or less, which
 * raises an error event and usually falls back to 0.
 */
using System;
using BeldeRen;
using DIN18599P7Calculator;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P7Cooling;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using ChillerRV = DIN18599DataModel.DIN18599Enumerations.P6Enums.ChillerRV;
using SystemTypeRV = DIN18599DataModel.DIN18599Enumerations.P6Enums.SystemTypeRV;

namespace SyraTia.P7Calculator2018
{
	/// <summary>
	/// Berechnung der Kühlenergiebereitstellung gemäß DIN V 18599-7.
	/// </summary>
	internal partial class P7CalculatorGeneration2018 : P7CalculatorGeneration
	{
		internal P7CalculatorGeneration2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
		}

		/// <summary>
		/// f_SP and f_Par/f_Seq are set before the type routines because the compression and ground
		/// routines multiply them into SEER or divide by them.
		/// </summary>
		protected internal override void CalculateGeneration(P7ColdGeneratorComponent pGenerator, P7OperatingData pOP, P7ColdGenerationUnit pcUnit)
		{
			// RV generators skip the storage, multi-generator and PLV_AV steps below and return
			// after their own routine.
			if (pGenerator is P7ColdGeneratorComponentRV lRVGenerator) { this.CalculateGenerator_RV(lRVGenerator, pOP, pcUnit); return; }
			P7ColdGenerator lType = pGenerator.Generator;

			pGenerator.ff_SP = this.GetF_SP(pcUnit, pGenerator, lType);
			this.CalculateF_Par_F_Seq(pGenerator, lType);

			// PLV_AV flows one way or the other: an external value on the generator overwrites the
			// operating data. Otherwise the generator takes the value GetGenerationParameterUnit
			// wrote there.
			if (pGenerator.bPLV_AV_ExternalData == true)
			{
				pOP.fPLV_AV = pGenerator.fPLV_AV;
			}
			else
			{
				pGenerator.fPLV_AV = pOP.fPLV_AV;
			}

			switch ((Chiller)lType.enumChiller)
			{
				case Chiller.CompressionChiller:

					// Falls back to the building's electrical energy source when the generator
					// names none. Only category 5 leads to the gas VRF route, which has no
					// recooler; a null source or any other category uses the electric route with
					// recooler.
					P1EnergySource lEnergySourcePT = pcUnit.Building.GetEnergySourceOrDefault(pGenerator.strEnergySource, pcUnit.Building.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
					if (lEnergySourcePT == null || lEnergySourcePT.enumCategory != 5)
					{
						this.CalculateGenerator_CompressionChiller(pGenerator as P7ColdGeneratorComponentCompressionChiller, lType, pOP);
						this.CalculateRecooler(pGenerator, pOP, pcUnit);						
					}
					else
					{
						this.CalculateGenerator_GasVRF(pGenerator as P7ColdGeneratorComponentCompressionChiller, lType, pOP);
					}
					// Chiller kinds outside these four cases leave the generator untouched.
					return;

				case Chiller.AbsorptionChiller:
					this.CalculateGenerator_AbsorptionChiller(pGenerator as P7ColdGeneratorComponentAbsorptionChiller, lType, pOP);
					this.CalculateRecooler(pGenerator, pOP, pcUnit);
					return;

				case Chiller.GeothermalCoolingGroundProbe:
					this.CalculateGenerator_GroundProbes(pGenerator as P7ColdGeneratorComponentGroundProbes, lType, pOP);
					return;

				case Chiller.GeothermalCoolingGroundWater:
					this.CalculateGenerator_GroundWater(pGenerator as P7ColdGeneratorComponentGroundWater, lType, pOP);
					return;

			}
		}

		/// <summary>
		/// Rückkühler
		/// </summary>
		protected void CalculateRecooler(P7ColdGeneratorComponent pGenerator, P7OperatingData pOP, P7ColdGenerationUnit pcUnit)
		{

			// Runs only for absorption chillers or compression chillers of kind 0; any other
			// compression kind gets no recooler energy here.
			if (pGenerator is P7ColdGeneratorComponentAbsorptionChiller || pGenerator.Generator.enumCompressionChiller == 0)
			{
				// A design value of about 0 or more wins; otherwise f_R_AV is taken from the
				// operating data.
				pGenerator.ff_R_av = pGenerator.ff_R_av_design > -0.0001f ? pGenerator.ff_R_av_design : pOP.ff_R_AV;
				// Recooler heat is the cold load plus the driving energy. For example, 100 at EER
				// 4 gives 125, while at zeta 0.7 it gives about 242.9.
				if (pGenerator is P7ColdGeneratorComponentCompressionChiller) { pGenerator.fQdot_R_outg = pOP.fQdot_c_x_max * (1 + 1 / pGenerator.fEER); }
				if (pGenerator is P7ColdGeneratorComponentAbsorptionChiller) { pGenerator.fQdot_R_outg = pOP.fQdot_c_x_max * (1 + 1 / pGenerator.fzeta); }

				float fWert6 = theAdditionalInterfaces.theP7MethodParameters.Get_q_R_elektr(pGenerator.Generator.enumRecooling, pGenerator.Generator.enumRecoolingCircuit, pGenerator.Generator.bAdditionalSilencer);
				// A missing table value raises an error and sets the specific electric demand to
				// 0, which makes every monthly recooler energy 0.
				if (fWert6 <= -99f) { if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "q_R_elektr für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 28."); } pGenerator.fq_R_elektr = 0.0f; }
				else { pGenerator.fq_R_elektr = fWert6; }

				pGenerator.ff_R_FC = pGenerator.ff_R_FC_design > -0.0001f ? pGenerator.ff_R_FC_design : pOP.ff_R_FC;

				for (short i = 0; i < 12; i++)
				{
					pGenerator.ft_R_op[i] = pOP.Monthly[i].ft_C_op;
					// Monthly energy is Qdot_R · q_R · f_R_av · t_op · f_R_FC. For example, 125 ·
					// 0.02 · 0.8 · 200 · 1 gives 400. The annual value is added with += and is not
					// reset in this method.
					pGenerator.fQ_C_f_R_elektr[i] = pGenerator.fQdot_R_outg * pGenerator.fq_R_elektr * pGenerator.ff_R_av * pGenerator.ft_R_op[i] * pGenerator.ff_R_FC;
					pGenerator.fQ_C_f_R_elektr_a += pGenerator.fQ_C_f_R_elektr[i];
				}
			}
		}

		/// <summary>
		/// Absorptionskältemaschine
		/// </summary>
		protected void CalculateGenerator_AbsorptionChiller(P7ColdGeneratorComponentAbsorptionChiller pGenerator, P7ColdGenerator pType, P7OperatingData pOP)
		{
			float fzeta;

			// zeta is looked up only when no external value is flagged; a missing table value
			// raises an error and gives 0.
			if (!pGenerator.bzeta_ExternalData)
			{
				float fWert = theAdditionalInterfaces.theP7MethodParameters.Get_zeta_2011(pType.fHeatWaterInletTemperature, pType.enumRecooling, pType.fWaterOutletTemperature, pGenerator.enumRefrigerantMedium);
				if (fWert <= -99f) { if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "zeta für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabelle 27."); } pGenerator.fzeta = 0.0f; }
				else { pGenerator.fzeta = fWert; }

				fzeta = pGenerator.fzeta;
			}
			else
			{
				fzeta = pGenerator.fzeta;
			}

			// Part-load zeta is zeta · PLV_AV; for example, 0.7 · 0.9 = 0.63, so 630 outgoing cold
			// needs 1000 thermal input.
			pGenerator.fzeta_AV = fzeta * pOP.fPLV_AV;

			for (short i = 0; i < 12; i++)
			{
				// When part-load zeta is 0 or less, the monthly outputs are not written at all.
				if (pGenerator.fzeta_AV > 0.0f)
				{
					pGenerator.fQ_C_outg[i] = pOP.Monthly[i].fQ_x_outg;
					pGenerator.fQ_C_outg_therm[i] = pOP.Monthly[i].fQ_x_outg / pGenerator.fzeta_AV;
				}
			}

			if (fzeta > 0.0f) { pGenerator.fQdot_C_therm = pOP.fQdot_c_x_max / fzeta; }

			// From 110 upward, thermal final energy is the thermal input times f_m_ac_f, looked up
			// by steam generation. Below that, the thermal load and heating water temperatures are
			// handed to the operating data instead, and fQ_C_f_therm is not set here.
			if (pType.fHeatWaterInletTemperature >= 110.0f)
			{
				pGenerator.ff_m_ac_f = theAdditionalInterfaces.theP7MethodParameters.Get_f_m_ac_f(pType.enumSteamGeneration);
				for (short i = 0; i < 12; i++) { pGenerator.fQ_C_f_therm[i] = pGenerator.fQ_C_outg_therm[i] * pGenerator.ff_m_ac_f; }
			}
			else
			{
				pOP.fQdot_C_therm = pGenerator.fQdot_C_therm;
				pOP.ftheta_r_nutz = pType.fHeatWaterInletTemperature;
				pOP.ftheta_r_nutz_RL = pType.fHeatWaterOutletTemperature;

				for (short i = 0; i < 12; i++) { pOP.Monthly[i].fQ_C_outg_therm = pGenerator.fQ_C_outg_therm[i]; }
			}

			// Here any design value above −0.99 counts as given. Auxiliary energy is Qdot · p_el ·
			// the longer operating time / 1000; for example, 100 · 5 · 1000 / 1000 gives 500.
			pGenerator.fp_el_C_therm = pGenerator.fp_el_C_therm_design > -0.99 ? pGenerator.fp_el_C_therm_design : (float)theAdditionalInterfaces.theP7MethodParameters.Get_p_el_C_therm(pGenerator.enumRefrigerantMedium);
			for (short i = 0; i < 12; i++) { pGenerator.Q_aux_C_f_therm[i] = pOP.fQdot_c_x_max * pGenerator.fp_el_C_therm * Math.Max(pOP.Monthly[i].ft_c_ac_op, pOP.Monthly[i].ft_c_op) / 1000.0f; }
			pGenerator.Q_aux_C_f_therm.AddUp();

		}

		/// <summary>
		/// Gasbetriebene Kompressionskältemaschine (VRF).
		/// </summary>
		private void CalculateGenerator_GasVRF(P7ColdGeneratorComponentCompressionChiller pGenerator, P7ColdGenerator pType, P7OperatingData pOP)
		{
			// Only systems configured as gas VRF are calculated; otherwise an error is raised and
			// no monthly values are written.
			if (pOP.Configuration.bIsGasVRFSystem == false)
			{
				if (theAdditionalInterfaces.theEvents != null) theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)35, "P7_Calculator_Error_0005", "", true);
				return;
			}

			// Defaults when nothing external is flagged: PLV_AV 0.95, EER 1.05 and motor share
			// 0.4.
			if (!pGenerator.bPLV_AV_ExternalData) pGenerator.fPLV_AV = 0.95f;
			if (!pGenerator.bEER_ExternalData) pGenerator.fEER = 1.05f;
			if (pGenerator.fP_rd_mot_design > -0.0001f) { pGenerator.fP_rd_mot = pGenerator.fP_rd_mot_design; } else { pGenerator.fP_rd_mot = 0.4f; }

			// SEER is EER · PLV_AV · f_SP · f_Par · f_Seq, and final energy is outgoing cold /
			// SEER / (1 + motor share). For example, 1.05 · 0.95 = 0.9975, so 1000 gives about
			// 716.
			pGenerator.fSEER = pGenerator.fEER * pGenerator.fPLV_AV;
			pGenerator.fSEER = pGenerator.fSEER * pGenerator.ff_SP * pGenerator.ff_Par * pGenerator.ff_Seq;

			for (short iMonth = 0; iMonth < 12; iMonth++)
			{
				if (pGenerator.fSEER > 0.0f)
				{
					pGenerator.fQ_C_outg[iMonth] = pOP.Monthly[iMonth].fQ_x_outg;
					pGenerator.fQ_C_f_elektr[iMonth] = pOP.Monthly[iMonth].fQ_x_outg / pGenerator.fSEER / (1 + pGenerator.fP_rd_mot);
				}
			}
		}

		/// <summary>
		/// Two routes: without a design SEER, EER is built from tables and corrections; with one,
		/// the design value is used directly as EER and SEER.
		/// </summary>
		protected virtual void CalculateGenerator_CompressionChiller(P7ColdGeneratorComponentCompressionChiller pGenerator, P7ColdGenerator lType, P7OperatingData pOP)
		{
			if (pGenerator.fSEER_design < -0.0001f)
			{
				// Loads up to 12 keep factor 1. Above that, the factor follows the generator age;
				// for example, age 1988 gives 0.92 and age 2020 gives 1.10.
				if (pOP.fQdot_c_x_max <= 12.0f) { pGenerator.ff_C_Bestand = 1.0f; }
				else
				{
					if (lType.sGeneratorAge <= 1980) { pGenerator.ff_C_Bestand = 0.82f; }
					else if (lType.sGeneratorAge <= 1985) { pGenerator.ff_C_Bestand = 0.87f; }
					else if (lType.sGeneratorAge <= 1990) { pGenerator.ff_C_Bestand = 0.92f; }
					else if (lType.sGeneratorAge <= 2010) { pGenerator.ff_C_Bestand = 1.00f; }
					else if (lType.sGeneratorAge <= 2015) { pGenerator.ff_C_Bestand = 1.06f; }
					else { pGenerator.ff_C_Bestand = 1.10f; }
				}
				if (!pGenerator.bEER_ExternalData)
				{
					float fWert7 = theAdditionalInterfaces.theP7MethodParameters.Get_EER(pOP.Configuration.enumSystemType, lType.enumRefrigerantMedium, lType.enumRecooling, lType.enumCompressor, pGenerator.enumSystem, lType.fWaterOutletTemperature, lType.fEvaporationTemperature, lType.enumRoomSystem);
					if (fWert7 <= -99f) { if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "EER für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen 20, 22, 24 und 25."); } pGenerator.fEER_B = 0.0f; }
					else { pGenerator.fEER_B = fWert7; }
					// Kind 1 corrections multiply: exhaust-air placement gives 0.83, a split unit
					// 0.95, and both together about 0.7885.
					if (lType.enumCompressionChiller == 1)
					{
						if (pGenerator.bAirCooledCompressionChillerInExhaustAir) pGenerator.fEER_B = pGenerator.fEER_B * 0.83f;
						if (pGenerator.bAirCooledCompressionChillerIsSplitUnit) pGenerator.fEER_B = pGenerator.fEER_B * 0.95f;
					}
					// An external EER is kept as it stands, without the age factor.
					pGenerator.fEER = pGenerator.fEER_B * pGenerator.ff_C_Bestand;
				}
				pGenerator.ff_FC = pGenerator.ff_FC_design > -0.0001f ? pGenerator.ff_FC_design : pOP.ff_FC;
				pGenerator.fSEER = pGenerator.fEER * pGenerator.fPLV_AV;
				// For example, EER 4 · PLV_AV 0.8 · f_SP, f_Par, f_Seq 1 · f_FC 1.1 gives SEER
				// 3.52.
				pGenerator.fSEER = pGenerator.fSEER * pGenerator.ff_SP * pGenerator.ff_Par * pGenerator.ff_Seq * pGenerator.ff_FC;
			}
			else
			{
				// A design SEER with a load above 12 raises a warning, but the design value is
				// still used. PLV_AV is set to 1 so that SEER equals the design value.
				if (pOP.fQdot_c_x_max > 12) { if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerWarning(pGenerator.strObjectID, pGenerator.strName, (short)35, "P7_Calculation_Warning_0002", ""); } }

				pGenerator.fEER = pGenerator.fSEER_design;
				pGenerator.fPLV_AV = 1f;
				pGenerator.fEER_B = pGenerator.fSEER_design;
				pGenerator.fSEER = pGenerator.fEER;
			}
			for (short i = 0; i < 12; i++)
			{
				// With SEER 0 or less, monthly outgoing cold and final energy are not written.
				if (pGenerator.fSEER > 0)
				{
					pGenerator.fQ_C_outg[i] = pOP.Monthly[i].fQ_x_outg;
					pGenerator.fQ_C_f_elektr[i] = (pOP.Monthly[i].fQ_x_outg / pGenerator.fSEER);
				}
			}
		}

		/// <summary>
		/// Order for RV generators: limit factor, demand reduction, generation loss, fan, pump and
		/// device energy, then the chiller-kind specific energy.
		/// </summary>
		protected void CalculateGenerator_RV(P7ColdGeneratorComponentRV pGenerator, P7OperatingData pOP, P7ColdGenerationUnit pcUnit)
		{
			this.CalculateF_c_limit(pGenerator);
			// Copied to the operating data, where the circuit calculator's RV emission and
			// distribution formulas multiply by it.
			pOP.ff_c_limit = pGenerator.ff_c_limit;

			for (short iMonth = 0; iMonth < 12; iMonth++)
			{
				// Reduction is demand · (1 − f_c_limit · f_c_part). For example, 1000 with 0.8 and
				// 0.9 loses 280 and keeps 720. The operating data are changed in place, and the
				// same amount comes off the unit's b_star.
				float fMinderung = pOP.Monthly[iMonth].fQ_c_b * (1 - pGenerator.ff_c_limit * pOP.ff_c_part);
				pOP.Monthly[iMonth].fQ_c_b = pOP.Monthly[iMonth].fQ_c_b - fMinderung;
				pcUnit.ResultsEnergy.Monthly[iMonth].fQ_c_rc.b_star = pcUnit.ResultsEnergy.Monthly[iMonth].fQ_c_rc.b_star - fMinderung;
			}
			pcUnit.ResultsEnergy.AddUp();

			for (short iMonth = 0; iMonth < 12; iMonth++)
			{
				// The factor does not depend on the month, so every month gets the same value.
				pGenerator.f_g_cu[iMonth] = this.GetF_g_cu(pGenerator);
				pGenerator.Q_rc_g[iMonth] = pGenerator.f_g_cu[iMonth] * pOP.Monthly[iMonth].fQ_x_outg;
			}
			pGenerator.Q_rc_g.AddUp();

			P0MonthlyValue fProduktTherm = new P0MonthlyValue();
			P0MonthlyValue fProduktElektr_Vent = new P0MonthlyValue();
			P0MonthlyValue fProduktElektr_Pumpe1 = new P0MonthlyValue();
			P0MonthlyValue fHelpValueTherm_E = new P0MonthlyValue();

			// Thermal auxiliary power is looked up only when enumChillerRV is 1; every other kind
			// uses 0.
			if (pGenerator.enumChillerRV == 1)
			{
				pGenerator.fP_el_c_therm = theAdditionalInterfaces.theP6MethodParameters.Get_P_el_c_therm(pGenerator.enumSystemTypeRV);
			}
			else
			{
				pGenerator.fP_el_c_therm = 0.0f;
			}

			for (short i = 0; i < 12; i++)
			{
				// Fan energy is 0.001 · p_el_fan · n_mech · V · t_rc_limit, using the area- and
				// volume-weighted values from GetGenerationParameterUnit.
				fProduktElektr_Vent[i] = 0.001f * pGenerator.fp_el_fan * pOP.fn_mech * pOP.fV * pOP.Monthly[i].ft_rc_limit * 1f;
				fProduktElektr_Pumpe1[i] = 0.001f * pGenerator.fP_pu_sum * pOP.Monthly[i].ft_rc_limit;
				// Device power counts for t_rc_limit and standby power for the rest of the month.
				// For example, 31 days give 744 h, so 300 h of operation leave 444 h of standby.
				fProduktTherm[i] = 0.001f * (pGenerator.fP_el_c * pOP.Monthly[i].ft_rc_limit + pGenerator.fP_el_c_P0 * (Utilities.GetDaysPerMonth(i) * 24 - pOP.Monthly[i].ft_rc_limit));
				// Unlike the other three terms, this one has no 0.001 factor.
				fHelpValueTherm_E[i] = pOP.fQdot_C_therm * pGenerator.fP_el_c_therm * pOP.Monthly[i].ft_rc_limit;

				// This sum is the base to which the chiller-kind routine below adds.
				pGenerator.fQ_C_f_elektr[i] = fProduktElektr_Vent[i] + fProduktElektr_Pumpe1[i] + fProduktTherm[i] + fHelpValueTherm_E[i];
			}
			pGenerator.fQ_C_f_elektr.AddUp();

			switch ((ChillerRV)pGenerator.enumChillerRV)
			{
				case ChillerRV.CompressionChiller:
					if (!pGenerator.bEER_ExternalData) { pGenerator.fEER = this.GetEER_RV(pGenerator, pOP); }
					if (!pGenerator.bPLV_AV_ExternalData) { pGenerator.fPLV_AV = this.GetPLV_AV_RV(pGenerator); }

					// Adds the chiller's own electrical energy on top of the fan, pump and
					// auxiliary energy summed above. The load includes the extra generation loss
					// Q_rc_g. The annual total of fQ_C_f_elektr is added up again to include
					// this share.
					for (short i = 0; i < 12; i++) { pGenerator.fQ_C_f_elektr[i] = pGenerator.fQ_C_f_elektr[i] + (pOP.Monthly[i].fQ_x_outg + pGenerator.Q_rc_g[i]) / (pGenerator.fEER * pGenerator.fPLV_AV); }
					pGenerator.fQ_C_f_elektr.AddUp();
					return;

				case ChillerRV.AbsorptionChiller:
					// PLV_AV is set to 0.95 here whether or not an external value is flagged.
					if (!pGenerator.bzeta_ExternalData) { pGenerator.fzeta = this.GetZeta_RV(pGenerator, pOP); }
					pGenerator.fPLV_AV = 0.95f;

					// Thermal output adds to the existing monthly values, and the generation loss
					// is added after the division. For example, 1000 / (0.7 · 0.95) gives about
					// 1503.8, plus Q_rc_g. No annual sum is taken here.
					for (short i = 0; i < 12; i++) { pGenerator.fQ_C_outg_therm[i] = pGenerator.fQ_C_outg_therm[i] + (pOP.Monthly[i].fQ_x_outg / (pGenerator.fzeta * pGenerator.fPLV_AV)) + pGenerator.Q_rc_g[i]; }
					return;

				case ChillerRV.PassiveCooling:

					// The assignment sets each monthly thermal output to 0 and adds that 0, so
					// electric energy stays as summed above.
					for (short i = 0; i < 12; i++) { pGenerator.fQ_C_f_elektr[i] = pGenerator.fQ_C_f_elektr[i] + (pGenerator.fQ_C_outg_therm[i] = 0); }
					return;

			}
		}

		private float GetZeta_RV(P7ColdGeneratorComponentRV pGenerator, P7OperatingData pOP)
		{
			// Uses the operating data supply temperature and the RV system type as lookup keys.
			return theAdditionalInterfaces.theP6MethodParameters.Get_zeta(pGenerator.fHeatWaterInletTemperature, pGenerator.enumRecooling, pOP.ftheta_VL, (short)pGenerator.enumSystemTypeRV);
		}

		private float GetPLV_AV_RV(P7ColdGeneratorComponentRV pGenerator)
		{
			if (pGenerator.bPLV_AV_ExternalData) { return pGenerator.fPLV_AV; }
			else
			{
				float fWert1;
				short iSystemTypeHelp = pGenerator.enumSystemTypeRV;
				// System types above 5 are looked up as passive cooling system 3.
				if (iSystemTypeHelp > 5) { iSystemTypeHelp = (short)SystemTypeRV.PassiveCoolingSystem_3; }
				fWert1 = theAdditionalInterfaces.theP6MethodParameters.Get_PLVAV_RV(iSystemTypeHelp, pGenerator.enumSystemControlRV, pGenerator.enumExtendedBuildingInformation);
				// A value below 0.0001 raises an error but is still returned and used as PLV_AV.
				if (fWert1 < 0.0001f) { if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-6, Tabelle 36.", true); } }
				return fWert1;
			}
		}

		public void CalculateF_c_limit(P7ColdGeneratorComponentRV pGenerator)
		{
			this.CalculateF_c_limit_g(pGenerator);
			this.CalculateF_c_limit_ced(pGenerator);
			// The stricter limit wins; for example, 0.9 against 1 gives 0.9.
			pGenerator.ff_c_limit = Math.Min(pGenerator.ff_c_limit_ced, pGenerator.ff_c_limit_g);
		}

		public void CalculateF_c_limit_g(P7ColdGeneratorComponentRV pGenerator)
		{
			switch ((ChillerRV)pGenerator.enumChillerRV)
			{
				case ChillerRV.CompressionChiller: pGenerator.ff_c_limit_g = 1; break;
				case ChillerRV.AbsorptionChiller: pGenerator.ff_c_limit_g = 1; break;
				// Only passive cooling reads a table; the other kinds get 1, and any other value
				// leaves the field unchanged.
				case ChillerRV.PassiveCooling: pGenerator.ff_c_limit_g = theAdditionalInterfaces.theP6MethodParameters.Get_ff_c_limit_g((short)pGenerator.enumSystemTypeRV, pGenerator.enumExtendedBuildingInformation); break;
			}
		}

		public void CalculateF_c_limit_ced(P7ColdGeneratorComponentRV pGenerator)
		{
			pGenerator.ff_c_limit_ced = theAdditionalInterfaces.theP6MethodParameters.Get_ff_c_limit_ced(pGenerator.enumCoolingEmissionLimitType, pGenerator.enumExtendedBuildingInformation);
		}

		private float GetEER_RV(P7ColdGeneratorComponentRV pGenerator, P7OperatingData pOP)
		{
			if (pGenerator.bEER_ExternalData) { return pGenerator.fEER; }
			else
			{
				if (pGenerator.enumSystemTypeRV == (short)SystemTypeRV.PassiveCoolingSystem_2)
				{
					// Passive system 2 interpolates EER over the supply temperature between table
					// values at 6 and 16. For example, 20 and 40 give 30 at 11.
					float[] fWertY = { theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pGenerator.enumSystemTypeRV, 0), theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pGenerator.enumSystemTypeRV, 1) };
					s21DPoint[] Points02 = { new s21DPoint { fx = 6, fy = fWertY[0] }, new s21DPoint { fx = 16, fy = fWertY[1] } };

					return Interpolation.InterpolateNonAequidistantArray(Points02, pOP.ftheta_VL);
				}
				else { return theAdditionalInterfaces.theP6MethodParameters.Get_EER_RV(pGenerator.enumSystemTypeRV, 0); }
			}
		}

		private float GetF_g_cu(P7ColdGeneratorComponentRV pGenerator)
		{
			// 0.02 applies to a cooled ambient with kind 0 and an ideal or non-ideal system, 0.01
			// to the same with passive system 2, and 0 to everything else.
			if (pGenerator.bAmbientIsCooled == true && pGenerator.enumChillerRV == 0)
			{
				if (pGenerator.enumSystemTypeRV == (short)SystemTypeRV.IdealCoolingSystem_0 || pGenerator.enumSystemTypeRV == (short)SystemTypeRV.NonIdealCoolingSystem_1) { return 0.02f; }
			}
			if (pGenerator.bAmbientIsCooled == true && pGenerator.enumChillerRV == 0 && pGenerator.enumSystemTypeRV == (short)SystemTypeRV.PassiveCoolingSystem_2) { return 0.01f; }
			return 0;
		}

		/// <summary>
		/// Geothermische Kühlung mit Grundwasser.
		/// </summary>
		protected void CalculateGenerator_GroundWater(P7ColdGeneratorComponentGroundWater pGenerator, P7ColdGenerator pType, P7OperatingData pOP)
		{
			// EER is looked up with the return temperature minus 12 and the pump type.
			pGenerator.fEER = theAdditionalInterfaces.theP7MethodParameters.Get_EER_GroundWater(pGenerator.ftheta_W_Rueck - 12.0f, pGenerator.enumGroundWaterPumpType);

			for (short i = 0; i < 12; i++)
			{
				pGenerator.fQ_C_outg[i] = pOP.Monthly[i].fQ_x_outg;
				// Final energy is outgoing cold / (EER · PLV_AV · f_Par · f_Seq), and regenerative
				// cold is the rest, floored at 0. For example, 1000 / 20 = 50 leaves 950.
				pGenerator.fQ_C_f_elektr[i] = pGenerator.fQ_C_outg[i] / (pGenerator.fEER * pGenerator.fPLV_AV * pGenerator.ff_Par * pGenerator.ff_Seq);
				pGenerator.QC_reg_GW[i] = Math.Max(pGenerator.fQ_C_outg[i] - pGenerator.fQ_C_f_elektr[i], 0);
			}
			pGenerator.fQ_C_outg.AddUp();
			pGenerator.fQ_C_f_elektr.AddUp();
			pGenerator.QC_reg_GW.AddUp();

			// SEER is the ratio of annual outgoing cold to annual final energy; with no final
			// energy it falls back to the product of the factors.
			if (pGenerator.fQ_C_f_elektr.fValue > 0)
			{
				pGenerator.fSEER = pGenerator.fQ_C_outg.fValue / pGenerator.fQ_C_f_elektr.fValue;
			}
			else
			{
				pGenerator.fSEER = pGenerator.fEER * pGenerator.fPLV_AV * pGenerator.ff_Par * pGenerator.ff_Seq;
			}
		}

		/// <summary>
		/// Bestimmt die Erzeugungsparameter für einen Kreis.
		/// </summary>
		protected internal override void GetGenerationParameterCircuit(P7Circuit pCircuit, P7ColdGenerationUnit pUnit, float pContribution, DIN18599Building pBuilding)
		{
			// PLV_AV is averaged over cold water zones (weighted by annual P2 cold demand) and AC
			// zones (weighted by P3 demand). f_R_AV is averaged the same way with maximum loads as
			// weights. For example, zones at 0.9 with 1000 · 1 and at 0.7 with 3000 · 0.5 give
			// (900 + 1050) / 2500 = 0.78.
			float pfInterZonfAveragedPLVAV = 0;
			float pfZonfNumenator = 0;
			float pfZonfDenominator = 0;

			foreach (P0ZoneRelation thisZoneRelation in pCircuit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				// break stops the loop, so relations listed after a missing zone are not weighted.
				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   pCircuit.enCircuitType,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   0);

				// A missing table value raises an error unless the system is gas VRF.
				if (pfInterZonfAveragedPLVAV < -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
				{
					if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
					pCircuit.OperatingData.fPLV_AV = 0;
				}

				pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P2Results.Q_c_b_a.fValue * thisZoneRelation.fContribution;
				pfZonfDenominator = pfZonfDenominator + thisZone.P2Results.Q_c_b_a.fValue * thisZoneRelation.fContribution;
			}

			foreach (P0ZoneRelation thisZoneRelation in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   pCircuit.enCircuitType,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   0);

				if (pfInterZonfAveragedPLVAV < -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
				{
					if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
					pCircuit.OperatingData.fPLV_AV = 0;
				}

				// AC zones without P3 results add nothing to the average.
				if (thisZone.P3Results != null)
				{
					pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P3Results.fQ_V_c_b.fValue * thisZoneRelation.fContribution;
					pfZonfDenominator = pfZonfDenominator + thisZone.P3Results.fQ_V_c_b.fValue * thisZoneRelation.fContribution;
				}

			}

			// With no weight at all, the average is 0.
			if (pfZonfDenominator > 0) { pfZonfNumenator = pfZonfNumenator / pfZonfDenominator; } else { pfZonfNumenator = 0; }

			if (pfZonfNumenator <= -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
			{
				if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
				pCircuit.OperatingData.fPLV_AV = 0;
			}

			else { pCircuit.OperatingData.fPLV_AV = pfZonfNumenator; }

			pfZonfNumenator = 0;
			pfZonfDenominator = 0;

			foreach (P0ZoneRelation thisZoneRelation in pCircuit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   pCircuit.enCircuitType,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   1);

				// The last lookup argument 1 selects f_R_AV rather than PLV_AV, and the weight
				// switches to the zone's maximum cold load.
				pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;
				pfZonfDenominator = pfZonfDenominator + thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;
			}

			foreach (P0ZoneRelation thisZoneRelation in pCircuit.OperatingData.ZoneRelationColdWaterForAC)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   pCircuit.enCircuitType,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   1);

				if (thisZone.P3Results != null)
				{
					pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P3Results.fQdot_c_ac_max * thisZoneRelation.fContribution;
					pfZonfDenominator = pfZonfDenominator + thisZone.P3Results.fQdot_c_ac_max * thisZoneRelation.fContribution;
				}
			}

			if (pfZonfDenominator > 0) { pfZonfNumenator = pfZonfNumenator / pfZonfDenominator; } else { pfZonfNumenator = 0; }

			if (pfZonfNumenator <= -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
			{
				if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
				pCircuit.OperatingData.ff_R_AV = 0;
			}
			else { pCircuit.OperatingData.ff_R_AV = pfZonfNumenator; }

		}

		/// <summary>
		/// Bestimmt die Erzeugungsparameter für eine Erzeugerkombination.
		/// </summary>
		protected internal override void GetGenerationParameterUnit(P7ColdGenerationUnit pUnit, float pContribution, DIN18599Building pBuilding)
		{
			float pfInterZonfAveragedPLVAV = 0;
			float pfZonfNumenator = 0;
			float pfZonfDenominator = 0;


			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				// Berechnung der zeitlich gemittelten PLV(AV) des betrachteten Kühleinsatzortes
				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				(DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				(DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				(DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				thisZone.BoundaryCondition.strUserProfileID,
				DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater,
				pUnit.OperatingData.enumHumidificationRequirement,
				pUnit.OperatingData.enumTypeHeatRecovery,
				1,
				pUnit.OperatingData.Configuration.enumColdWaterInlet,
				pUnit.OperatingData.Configuration.enumRecooling,
				0);

				pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P2Results.Q_c_b_a.fValue * thisZoneRelation.fContribution;
				pfZonfDenominator = pfZonfDenominator + thisZone.P2Results.Q_c_b_a.fValue * thisZoneRelation.fContribution;
			}

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				// Berechnung der zeitlich gemittelten PLV(AV) des betrachteten Kühleinsatzortes
				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   pUnit.OperatingData.Configuration.enumGeothermalPumpControl,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   0);

				if (thisZone.P3Results != null)
				{
					pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P3Results.fQ_V_c_b.fValue * thisZoneRelation.fContribution;
					pfZonfDenominator = pfZonfDenominator + thisZone.P3Results.fQ_V_c_b.fValue * thisZoneRelation.fContribution;
				}
			}

			if (pfZonfDenominator > 0) { pfZonfNumenator = pfZonfNumenator / pfZonfDenominator; } else { pfZonfNumenator = 0; }

			if (pfZonfNumenator <= -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
			{
				if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "PLV_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
				pUnit.OperatingData.fPLV_AV = 0;
			}
			else { pUnit.OperatingData.fPLV_AV = pfZonfNumenator; }

			pfZonfNumenator = 0;
			pfZonfDenominator = 0;

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   1);

				pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;
				pfZonfDenominator = pfZonfDenominator + thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;
			}

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pfInterZonfAveragedPLVAV = (float)theAdditionalInterfaces.theP7MethodParameters.Get_PLV_AV_fR_AV_2011(
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller)pUnit.OperatingData.Configuration.enumChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression)pUnit.OperatingData.Configuration.enumCompressionChiller,
				   (DIN18599DataModel.DIN18599Enumerations.P7Enums.SystemType)pUnit.OperatingData.Configuration.enumSystemType,
				   thisZone.BoundaryCondition.strUserProfileID,
				   DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC,
				   pUnit.OperatingData.enumHumidificationRequirement,
				   pUnit.OperatingData.enumTypeHeatRecovery,
				   1,
				   pUnit.OperatingData.Configuration.enumColdWaterInlet,
				   pUnit.OperatingData.Configuration.enumRecooling,
				   1);

				if (thisZone.P3Results != null)
				{
					pfZonfNumenator = pfZonfNumenator + pfInterZonfAveragedPLVAV * thisZone.P3Results.fQdot_c_ac_max * thisZoneRelation.fContribution;
					pfZonfDenominator = pfZonfDenominator + thisZone.P3Results.fQdot_c_ac_max * thisZoneRelation.fContribution;
				}
			}

			if (pfZonfDenominator > 0) { pfZonfNumenator = pfZonfNumenator / pfZonfDenominator; } else { pfZonfNumenator = 0; }

			if (pfZonfNumenator <= -99f && pUnit.OperatingData.Configuration.bIsGasVRFSystem == false)
			{
				if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerError(pUnit.strObjectID, pUnit.strName, (short)CalcFeedbackConstants.Substep_Error.DataDeterminationError, "P7_Calculator_Error_0001", "f_R_AV für diese Konfiguration nicht verfügbar. Siehe hierzu DIN V 18599-7, Tabellen A.2 bis A.15."); }
				pUnit.OperatingData.ff_R_AV = 0;
			}
			else { pUnit.OperatingData.ff_R_AV = pfZonfNumenator; }

			float fWert1 = 0; float fWert2 = 0;
			float fWertZaehler = 0; float fWertZaehlerR = 0; float fWertNenner = 0;


			// Free cooling factors come from the first generator only and are weighted by maximum
			// load. With no generators, both factors are 1; with generators but zero weight, both
			// keep their previous values.
			if (pUnit.Generators.Count > 0 && pUnit.Generators[0] is P7ColdGeneratorComponent )
			{
				P7ColdGeneratorComponent ptGenerator = (P7ColdGeneratorComponent)pUnit.Generators[0];


				foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWater)
				{
					P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);
					if (thisZone is null) break;

					fWert1 = this.GetF_FC(ptGenerator, ptGenerator.Generator, thisZone, pUnit.OperatingData.ftheta_VL);
					fWertZaehler = fWertZaehler + fWert1 * thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;

					fWert2 = this.GetF_R_FC(ptGenerator, ptGenerator.Generator, thisZone, pUnit.OperatingData.ftheta_VL);
					fWertZaehlerR = fWertZaehlerR + fWert2 * thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;

					fWertNenner = fWertNenner + thisZone.P2Results.Qdot_c_max.fQdot_c_max_res * thisZoneRelation.fContribution;
				}

				foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWaterForAC)
				{
					P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);
					if (thisZone is null) break;

					float Qdot_c_ac = 0;

					if (thisZone.P3Results != null) { Qdot_c_ac = thisZone.P3Results.fQdot_c_ac_max; }
					// When P3 gives no maximum AC load, the zone's P2 maximum cold load is used
					// instead.
					if (Qdot_c_ac < 0.0001f && thisZone.P2Results.Qdot_c_max != null) { Qdot_c_ac = thisZone.P2Results.Qdot_c_max.fQdot_c_max; };

					fWert1 = this.GetF_FC(ptGenerator, ptGenerator.Generator, thisZone, pUnit.OperatingData.ftheta_VL);
					fWertZaehler = fWertZaehler + fWert1 * Qdot_c_ac * thisZoneRelation.fContribution;

					fWert2 = this.GetF_R_FC(ptGenerator, ptGenerator.Generator, thisZone, pUnit.OperatingData.ftheta_VL);
					fWertZaehlerR = fWertZaehlerR + fWert2 * Qdot_c_ac * thisZoneRelation.fContribution;

					fWertNenner = fWertNenner + Qdot_c_ac * thisZoneRelation.fContribution;
				}

				if (fWertNenner > 0) { pUnit.OperatingData.ff_FC = (fWertZaehler / fWertNenner); pUnit.OperatingData.ff_R_FC = (fWertZaehlerR / fWertNenner); }

			}
			else { pUnit.OperatingData.ff_FC = 1; pUnit.OperatingData.ff_R_FC = 1; }




			// f_Nutz starts at 0 and keeps the largest table value over the cold water zones:
			// first looked up with humidification 0, then with each zone profile's humidification
			// requirement.
			pUnit.OperatingData.ff_Nutz = 0;

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				// A missing zone ends the loop.
				if (thisZone is null) break;

				pUnit.OperatingData.ff_Nutz = Math.Max(pUnit.OperatingData.ff_Nutz, theAdditionalInterfaces.theP7MethodParameters.Get_t_j_D5(thisZone.BoundaryCondition.strUserProfileID, 0));
			}

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationColdWater)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				pUnit.OperatingData.ff_Nutz = Math.Max(pUnit.OperatingData.ff_Nutz, theAdditionalInterfaces.theP7MethodParameters.Get_t_j_D5(thisZone.BoundaryCondition.strUserProfileID, thisZone.BoundaryCondition.UserProfile.enumHumidificationRequirement));
			}

			// Bestimme Anteil der gekühlten Fläche |[f_c_part]| sowie volumenstromgewichtete mechanische Luftwechselrate |[n_mech]|
			float fHelpValueTotalArea = 0;
			float fHelpValueTotalVolume = 0;

			// f_c_part is the sum of A_N_c · contribution over the sum of net floor area ·
			// contribution; for example, 400 of 500 gives 0.8. n_mech is weighted by volume and
			// uses only the first entry of H_V_mech_nutz.
			pUnit.OperatingData.ff_c_part = 0;
			pUnit.OperatingData.fV = 0;
			pUnit.OperatingData.fn_mech = 0;

			foreach (P0ZoneRelation thisZoneRelation in pUnit.OperatingData.ZoneRelationCoolingRV)
			{
				P0Zone thisZone = pBuilding.GetZone(thisZoneRelation.strZoneID);

				if (thisZone is null) break;

				fHelpValueTotalArea = fHelpValueTotalArea + thisZone.Geometry.fA_NGF * thisZoneRelation.fContribution;
				fHelpValueTotalVolume = fHelpValueTotalVolume + thisZone.Geometry.fV_e * thisZoneRelation.fContribution;

				pUnit.OperatingData.ff_c_part = pUnit.OperatingData.ff_c_part + thisZone.BoundaryCondition.fA_N_c * thisZoneRelation.fContribution;
				pUnit.OperatingData.fV = pUnit.OperatingData.fV + thisZone.Geometry.fV_e * thisZoneRelation.fContribution;

				if (thisZone.P2Results.H_V_mech_nutz != null && thisZone.P2Results.H_V_mech_nutz.Length > 0) { pUnit.OperatingData.fn_mech = pUnit.OperatingData.fn_mech + thisZone.P2Results.H_V_mech_nutz[0].fn_mech * thisZone.Geometry.fV_e * thisZoneRelation.fContribution; }

			}

			if (fHelpValueTotalArea > 0) { pUnit.OperatingData.ff_c_part = pUnit.OperatingData.ff_c_part / fHelpValueTotalArea; }
			if (fHelpValueTotalVolume > 0) { pUnit.OperatingData.fn_mech = pUnit.OperatingData.fn_mech / fHelpValueTotalVolume; }
		}

		protected virtual void CalculateGenerator_GroundProbes(P7ColdGeneratorComponentGroundProbes pcGen, P7ColdGenerator lType, P7OperatingData pOP)
		{
			// EER comes from the probe count found iteratively; final energy and regenerative cold
			// then follow the groundwater pattern.
			pcGen.fEER = CalculateEER_GroundProbes(pcGen, pOP);

			for (short i = 0; i < 12; i++)
			{
				pcGen.fQ_C_outg[i] = pOP.Monthly[i].fQ_x_outg;
				pcGen.fQ_C_f_elektr[i] = pcGen.fQ_C_outg[i] / (pcGen.fEER * pcGen.fPLV_AV * pcGen.ff_Par * pcGen.ff_Seq);
				pcGen.QC_reg_GS[i] = Math.Max(pcGen.fQ_C_outg[i] - pcGen.fQ_C_f_elektr[i], 0);
			}
			pcGen.fQ_C_f_elektr.AddUp();
			pcGen.fQ_C_outg.AddUp();
			pcGen.QC_reg_GS.AddUp();

			if (pcGen.fQ_C_f_elektr.fValue > 0)
			{
				pcGen.fSEER = pcGen.fQ_C_outg.fValue / pcGen.fQ_C_f_elektr.fValue;
			}
			else
			{
				pcGen.fSEER = pcGen.fEER * pcGen.fPLV_AV * pcGen.ff_Par * pcGen.ff_Seq;
			}
		}

		protected internal virtual float CalculateEER_GroundProbes(P7ColdGeneratorComponentGroundProbes pcGen, P7OperatingData pOP)
		{
			float fQES = pOP.fQdot_c_x_max;

			// Berechnung von Anzahl von Erdsonden
			float fWertLand = 1;
			float fGleit = 10f;

			// Fixed-point search: the probe count is load / (probe length · q_ES) · 1000, and q_ES
			// itself depends on the count. The start values 1 and 10 make the first round run. The
			// loop stops after 10 rounds or once the count changes by under 1 %.
			for (short iCount = 10; iCount > 0 && Math.Abs(1 - fWertLand / fGleit) > 0.01; iCount--)
			{
				pcGen.fq_ES = theAdditionalInterfaces.theP7MethodParameters.Get_qES(pcGen.enumGroundType, pcGen.enumProbeType, pcGen.flt_ES, fWertLand);
				fGleit = fWertLand;
				fWertLand = fQES / (pcGen.flt_ES * pcGen.fq_ES) * 1000;
			}

			// The stored count is truncated (6.7 gives 6), while the lookups below use the
			// unrounded count.
			pcGen.sNumProbes = (short)fWertLand;
			pcGen.fq_ES = theAdditionalInterfaces.theP7MethodParameters.Get_qES(pcGen.enumGroundType, pcGen.enumProbeType, pcGen.flt_ES, fWertLand);
			float fReturn = theAdditionalInterfaces.theP7MethodParameters.Get_EER_GS(pcGen.enumGroundProbesPumpType, pcGen.enumGroundType, pcGen.enumProbeType, pcGen.flt_ES, fWertLand);

			return fReturn;
		}

		/// <summary>
		/// Speicherfaktor f_SP berechnen.
		/// </summary>
		private float GetF_SP(P7ColdGenerationUnit pUnit, P7ColdGeneratorComponent pGenerator, P7ColdGenerator pType)
		{
			// Without storage the factor is 1. Otherwise each compressor system maps to control
			// class 0, 1 or 2; an unknown system raises a warning and gives 1.
			if (pUnit.enumCoolingStorageType == 0) { return 1; }
			else
			{
				short iControl = 0;
				switch ((SystemType)pGenerator.enumSystem)
				{
					case SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1: iControl = 0; break;
					case SystemType.CompressionWaterScrewCompressor_5: iControl = 0; break;
					case SystemType.CompressionWaterTurboCompressor_6: iControl = 0; break;
					case SystemType.CompressionAirScrollCompressorTwoStepSychronized_A: iControl = 0; break;
					case SystemType.CompressionAirScrollCompressorMultistageOperation_B: iControl = 0; break;
					case SystemType.CompressionWaterInverterControlledScrewCompressor_7: iControl = 0; break;
					case SystemType.CompressionAirScrewCompressorWithInverter_D: iControl = 0; break;

					case SystemType.CompressionWaterScrollCompressorMultistageOperation_2: iControl = 1; break;
					case SystemType.CompressionWaterInverterControlledTurboCompressor_8: iControl = 1; break;
					case SystemType.CompressionAirTurboCompressorWithInverter_E: iControl = 1; break;

					case SystemType.CompressionWaterScrollCompressorCylinderCutoff_3: iControl = 2; break;
					case SystemType.CompressionWaterScrollCompressorHotGasBypass_4: iControl = 2; break;
					case SystemType.CompressionAirScrewCompressor_C: iControl = 2; break;
					case SystemType.CompressionAirDigitalScrollCompressor_F: iControl = 2; break;

					default:
						if (theAdditionalInterfaces.theEvents != null) { theAdditionalInterfaces.theEvents.TriggerWarning(pGenerator.strObjectID, pGenerator.strName, (short)34, "P7_Calculator_Warning_0001"); }
						return 1.0f;
				}
				return theAdditionalInterfaces.theP7MethodParameters.Get_f_SP(pUnit.enumCoolingStorageType, iControl);
			}
		}

		/// <summary>
		/// Ermittelt die Faktoren für Mehrerzeugeranlagen (f_Par, f_Seq).
		/// </summary>
		private void CalculateF_Par_F_Seq(P7ColdGeneratorComponent pGenerator, P7ColdGenerator pType)
		{
			// A design f_Par wins, then a design f_Seq; the other factor is set to 1 in either
			// case.
			if (pGenerator.ff_Par_design > -0.0001f)
			{
				pGenerator.ff_Par = pGenerator.ff_Par_design; pGenerator.ff_Seq = 1;
				return;
			}
			else if (pGenerator.ff_Seq_design > -0.0001f)
			{
				pGenerator.ff_Seq = pGenerator.ff_Seq_design; pGenerator.ff_Par = 1;
				return;
			}

			short tiTempVar = 0;

			// Absorption chillers return with both factors 1. The others pick a group index by
			// compressor system; ground systems and unknown systems use 0.
			switch ((Chiller)pType.enumChiller)
			{
				case Chiller.AbsorptionChiller: pGenerator.ff_Par = 1; pGenerator.ff_Seq = 1; return;
				case Chiller.GeothermalCoolingGroundWater: tiTempVar = 0; break;
				case Chiller.GeothermalCoolingGroundProbe: tiTempVar = 0; break;

				case Chiller.CompressionChiller:
					switch ((SystemType)pGenerator.enumSystem)
					{
						case SystemType.CompressionWaterScrollCompressorCylinderCutoff_3: tiTempVar = 0; break;
						case SystemType.CompressionWaterScrollCompressorHotGasBypass_4: tiTempVar = 0; break;
						case SystemType.CompressionAirScrewCompressor_C: tiTempVar = 0; break;
						case SystemType.CompressionAirDigitalScrollCompressor_F: tiTempVar = 0; break;

						case SystemType.CompressionWaterScrewCompressor_5: tiTempVar = 1; break;
						case SystemType.CompressionWaterTurboCompressor_6: tiTempVar = 1; break;
						case SystemType.CompressionWaterInverterControlledScrewCompressor_7: tiTempVar = 1; break;

						case SystemType.CompressionWaterScrollCompressorTwoStepSychronized_1: tiTempVar = 2; break;
						case SystemType.CompressionAirScrollCompressorTwoStepSychronized_A: tiTempVar = 2; break;
						case SystemType.CompressionAirScrollCompressorMultistageOperation_B: tiTempVar = 2; break;

						case SystemType.CompressionWaterScrollCompressorMultistageOperation_2: tiTempVar = 3; break;
						case SystemType.CompressionWaterInverterControlledTurboCompressor_8: tiTempVar = 3; break;
						case SystemType.CompressionAirScrewCompressorWithInverter_D: tiTempVar = 3; break;
						case SystemType.CompressionAirTurboCompressorWithInverter_E: tiTempVar = 3; break;

						default: break;
					}
					break;
			}

			// The multi-processing type decides which factor is looked up; a type outside these
			// cases leaves both factors as they were.
			switch ((MultiProcessingSystemTypes)pGenerator.enumMultiProcessingSystemType)
			{
				case DIN18599Enumerations.P7Enums.MultiProcessingSystemTypes.NoMultiProcessing: pGenerator.ff_Par = 1; pGenerator.ff_Seq = 1; return;
				case DIN18599Enumerations.P7Enums.MultiProcessingSystemTypes.Sequential_2Generators:
				case DIN18599Enumerations.P7Enums.MultiProcessingSystemTypes.Sequential_3orMoreGenerators:
					pGenerator.ff_Par = 1; pGenerator.ff_Seq = theAdditionalInterfaces.theP7MethodParameters.Get_fPar_fSeq(pGenerator.enumMultiProcessingSystemType, tiTempVar); return;
				case DIN18599Enumerations.P7Enums.MultiProcessingSystemTypes.Parallel_RatioHigher25Percent:
				case DIN18599Enumerations.P7Enums.MultiProcessingSystemTypes.Parallel_RatioLower25Percent:
					pGenerator.ff_Par = theAdditionalInterfaces.theP7MethodParameters.Get_fPar_fSeq(pGenerator.enumMultiProcessingSystemType, tiTempVar); pGenerator.ff_Seq = 1; return;
			}
		}

		private float GetC_wirk(P0Zone pZone)
		{
			// The effective heat capacity is either the zone's computed value or 50, 90 or 130 by
			// construction weight; any other mode gives 90.
			switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk)pZone.enumCalculateC_wirk)
			{
				case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.DIN_EN_13786:
					return pZone.fC_wirk_DIN13768;

				case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Lightweight:
					return 50;

				case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Middleweight:
					return 90;

				case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Heavyweight:
					return 130;
				default:
					return 90;
			}
		}

		private float GetF_FC(P7ColdGeneratorComponent pGenerator, P7ColdGenerator pType, P0Zone pZone, float pTheta_VL)
		{
			float fC_wirk = this.GetC_wirk(pZone);
			// Without free cooling or free recooling the factor is 1. Kind 0 uses the water-cooled
			// table, kind 1 the air-cooled table, and any other kind gives 1.
			if (pGenerator.enumFreeCooling == 0 && pGenerator.enumFreeReCooling == 0) { return 1; }
			if (pGenerator.Generator.enumCompressionChiller == 0)
			{
				return theAdditionalInterfaces.theP7MethodParameters.Get_f_FC_Water(fC_wirk, pType.enumRecooling, pZone.BoundaryCondition.strUserProfileID, pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad, pGenerator.enumFreeReCooling);
			}
			else if (pGenerator.Generator.enumCompressionChiller == 1)
			{
				return theAdditionalInterfaces.theP7MethodParameters.Get_f_FC_Air(fC_wirk, pType.enumChiller, pZone.BoundaryCondition.strUserProfileID, pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad);
			}
			else { return 1; }
		}

		private float GetF_R_FC(P7ColdGeneratorComponent pGenerator, P7ColdGenerator pType, P0Zone pZone, float pTheta_VL)
		{
			float fC_wirk = this.GetC_wirk(pZone);
			// Only free recooling with kind 0 reads a table; every other case returns 1.
			if (pGenerator.enumFreeReCooling == 0) { return 1; }
			if (pGenerator.Generator.enumCompressionChiller == 0)
			{
				return theAdditionalInterfaces.theP7MethodParameters.Get_f_R_FC_Water(fC_wirk, pType.enumRecooling, pZone.BoundaryCondition.strUserProfileID, pTheta_VL, pGenerator.bFreeCoolingServerRoomHighLoad, pGenerator.enumFreeReCooling);
			}
			return 1;
		}
	}
}
