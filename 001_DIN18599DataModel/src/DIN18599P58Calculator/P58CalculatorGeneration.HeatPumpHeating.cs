/*
 * Computes a heat pump's monthly heating balance by splitting each month's required generator
 * output over five outdoor-temperature bins, letting the pump cover each bin up to its capacity
 * and giving the rest to backup heating. Storage losses are first moved from the linked storage
 * into the component, standard defaults are set, and degree-hour figures and backup shares are
 * derived. Then bin temperatures are filled, performance data are interpolated, each bin is
 * weighted by its heating degree hours, and the COP is corrected for temperature spread and part
 * load. Bin results are summed into monthly final energy, losses and backup output, auxiliary pump
 * energy is added, and performance factors and ResultsEnergy are written last. The monthly output
 * in pOP is read throughout and reduced in place by storage losses.
 */
using System;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters;

namespace DIN18599P58Calculator
{

	internal partial class P58CalculatorGeneration
	{
		/* Methoden */
		protected internal virtual void Calculate_HeatPump_heating(
			P58HeatGeneratorHeatPumpComponent pHeatPump, P5OperatingData pOP, DIN18599Building pBuilding)
		{
			P58HeatGeneratorHeatPump theHeatPump;
			// The cast expects Generator to be a P58HeatGeneratorHeatPump; any other type throws
			// InvalidCastException.
			theHeatPump = (P58HeatGeneratorHeatPump) pHeatPump.Generator;
			int[] Days_Per_Month = Utilities.GetDaysPerMonth();
				
			// Fixes the bin count at five; every bin loop below runs over bin[0..4], so bin must
			// hold at least that many entries.
			pHeatPump.sn_bin =  5;
			P58ResultsComponent theStorageResults = new P58ResultsComponent();

			if (pHeatPump.bIntegratedStorageHeating && !pHeatPump.bQ_h_s_ExternalData && pHeatPump.bQ_h_s_Standard)
			{
				P58StorageComponent theStorage = pHeatPump.LinkedStorageHeating;
				// A missing storage raises an error event and its losses are skipped.
				if (theStorage == null)
				{
					if (this.theAdditionalInterfaces.theEvents != null)
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, 11, "P58_DataModel_Error_0012", true);
				}
				// The loop condition doubles as the null guard, so without a storage fQ_h_s keeps
				// its earlier values and fQ_x_outg is not changed.
				for (short i = 0; theStorage != null && i < 12; i++)
				{
					pHeatPump.fQ_h_s[i] = theStorage.ResultsEnergy.fQ_x[i];
					theStorageResults.fQ_x_aux[i] = theStorage.ResultsEnergy.fQ_x_aux[i];
					// Each month's storage loss is subtracted from the output in pOP, so the bin
					// split further down works on the adjusted figure.
					pOP.Monthly[i].fQ_x_outg -= pHeatPump.fQ_h_s[i];
				}
				// Clears the storage's results after the copy, so later readers of the storage see
				// zeros while the amounts live on in this component.
				theStorage?.ResultsEnergy.Reset();
			}
			if (theHeatPump.bDataPerBin_Standard)
			{
				theHeatPump.DataPerBinHeating = Standard_DataPerBinHeating(theHeatPump.enumHeatPumpDrive, theHeatPump.enumHeatPumpType, theHeatPump.enumAbsorptionHeatPumpType, theHeatPump.sGeneratorAge, theHeatPump.strObjectID, theHeatPump.strName, HpHeatPumpExternalDataType.SingleStage);
			}
			theHeatPump.fdeltatheta_M = Standard_deltatheta_M(theHeatPump.bdeltatheta_M_Standard, theHeatPump.fdeltatheta_M);
			if (theHeatPump.enumHeatPumpDrive == (int) P58EnumHeatpumpDriveType.Electric_Motor)
			{
				theHeatPump.fp_rd_mot = Standard_p_rd_mot(theHeatPump.bp_rd_mot_Standard, theHeatPump.fp_rd_mot);
			}
			// Total heating degree hours per month up to theta_HG; this is the denominator of
			// every bin weight and backup share, and months where it is not positive are skipped
			// in those steps.
			pHeatPump.fHDH_t.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x(pHeatPump.ftheta_HG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));

			if (pHeatPump.bBivalentOperationHeating)
			{

				// Hours and degree hours at the bivalence point and at theta_ltc, used by the
				// backup shares and the bin weights below.
				pHeatPump.fn_hours_theta_bp.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_n_theta_x(pHeatPump.ftheta_bp, pHeatPump.ftheta_HG));
				pHeatPump.fn_hours_theta_ltc.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_n_theta_x(pHeatPump.ftheta_ltc, pHeatPump.ftheta_HG));
				pHeatPump.fHDH_theta_ltc.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x(pHeatPump.ftheta_ltc, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
				pHeatPump.fHDH_theta_bp.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x(pHeatPump.ftheta_bp, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
			}
			if (pHeatPump.bBivalentOperationHeating)
			{
				for (short i = 0; i < 12; i++)
				{
					// Months without degree hours keep whatever fp_bu_h held, which also avoids a
					// division by zero.
					if (pHeatPump.fHDH_t[i] > 0)
					{
						switch (pHeatPump.enumBackupHeatingMode)
						{
							case (int) HpBackupHeatingMode.ParallelOperation:
								//Parallelbetrieb
								pHeatPump.fp_bu_h[i] = pHeatPump.fHDH_theta_ltc[i] / pHeatPump.fHDH_t[i];
								break;
							case (int) HpBackupHeatingMode.AlternativeOperation:
								//Alternativbetrieb
								pHeatPump.fp_bu_h[i] = (pHeatPump.fHDH_theta_bp[i] - (pHeatPump.ftheta_i - pHeatPump.ftheta_bp) * pHeatPump.fn_hours_theta_bp[i]) / pHeatPump.fHDH_t[i];
								break;
							case (int) HpBackupHeatingMode.PartlyParallelOperation:
								//Mischbetrieb
								pHeatPump.fp_bu_h[i] = (pHeatPump.fHDH_theta_bp[i] - (pHeatPump.ftheta_i - pHeatPump.ftheta_bp) * (pHeatPump.fn_hours_theta_bp[i] - pHeatPump.fn_hours_theta_ltc[i])) / pHeatPump.fHDH_t[i];
								break;
						}
					}
				}
			}
			// For air- and brine-to-water pumps the source temperatures start from the monthly
			// ft_x values before CalcAirSourceTemperature adjusts them.
			if (theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.AirToWater || theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.BrineToWater)
			{
				for (short i = 0; i < 12; i++)
				{
					pHeatPump.AirSourceTemperature.ft_h[i] = pOP.Monthly[i].ft_x;
				}
				this.CalcAirSourceTemperature(pHeatPump.AirSourceTemperature, pBuilding, pHeatPump.bAirSourceIsOutsideTemperature);
				if (pHeatPump.bHeatExchangerBeforeHeatPump)
				{
					pHeatPump.feta_WUET = Standard_eta_WUET(pHeatPump.beta_WUET_Standard, pHeatPump.feta_WUET, pHeatPump.bGroundAirHeatExchange);
					for (short j = 0; j < 12; j++)
					{
						// With a heat exchanger ahead of the pump, the source becomes the air
						// leaving it: theta_i minus eta times the indoor-outdoor difference, e.g.
						// 20 - (20 - 0) * 0.6 = 8.
						pHeatPump.ftheta_Fortluft[j] = pHeatPump.AirSourceTemperature.ftheta_i[j] - (pHeatPump.AirSourceTemperature.ftheta_i[j] - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[j]) * pHeatPump.feta_WUET[j];
						pHeatPump.AirSourceTemperature.ftheta_i[j] = pHeatPump.ftheta_Fortluft[j];
					}
				}

			}

			for (short i = 0; i < pHeatPump.sn_bin; i++)
			{
				// Each bin gets its operating-point temperature from its index and a source
				// temperature that depends on the pump type.
				pHeatPump.bin[i].ftheta_OperatingPoint_i = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_OperatingPoint(i);
				pHeatPump.bin[i].ftheta_source_i = Get_theta_Source_i(theHeatPump.enumHeatPumpType, pHeatPump.bin[i], pHeatPump.AirSourceTemperature);
			}
			if (theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.AirToAir)
			{
				for (short i = 0; i < 12; i++)
				{
					// Air-to-air pumps get a fixed flow temperature of 21, set before
					// interpolation so the interpolated bin data use it.
					pOP.Monthly[i].ftheta_VL = 21f;
				}
			}

			// The last argument treats the bin data as relative when they come from the standard
			// table or the output capacity is flagged relative.
			InterpolateHeatPumpDataForTemperatureConditions(
				theHeatPump.DataPerBinHeating,
				pHeatPump.bin,
				pOP,
				theHeatPump.bDataPerBin_Standard || theHeatPump.bOutputCapacityIsRelative
			);

			float[] Sum_w = new float[12];
			float[] Sum_deltatheta = new float[12];
			float[] Test = new float[12];
			float[] Test1 = new float[12];

			for (short i = 0; i < pHeatPump.sn_bin; i++)
			{
				pHeatPump.bin[i].ft_i.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_t_i(i));
				pHeatPump.bin[i].ftheta_uG = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_lower(i);
				pHeatPump.bin[i].ftheta_oG = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_upper(i);
				pHeatPump.bin[i].HDH_theta_uG.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x(pHeatPump.bin[i].ftheta_uG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
				pHeatPump.bin[i].HDH_theta_oG.ImportFloatArray(this.theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x(pHeatPump.bin[i].ftheta_oG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));

				for (short m = 0; m < 12; m++)
				{
					// booBol1 marks a bin wholly below theta_ltc and booBol2 the bin containing
					// theta_ltc; both are set only under parallel or partly parallel bivalent
					// operation.
					bool booBol1 = false;
					bool booBol2 = false;


					if (pHeatPump.fHDH_t[m] > 0)
					{
						// Sum_deltatheta holds this bin's unadjusted weight for the month; it is
						// overwritten per bin and later restores the bin's full demand in the
						// bivalent cases.
						Sum_deltatheta[m] = Math.Max(0f, (pHeatPump.bin[i].HDH_theta_oG[m] - pHeatPump.bin[i].HDH_theta_uG[m]) / pHeatPump.fHDH_t[m]);
						Sum_w[m] += Sum_deltatheta[m];
						if (pHeatPump.bBivalentOperationHeating)
						{
							if (pHeatPump.enumBackupHeatingMode == (int) HpBackupHeatingMode.ParallelOperation || pHeatPump.enumBackupHeatingMode == (int) HpBackupHeatingMode.PartlyParallelOperation)
							{
								// Bei Parallelbetrieb: 
								// Unter Grenztemperatur wird Jahresheizstunde der Nachheizung komplett zugerechnet
								if (pHeatPump.bin[i].ftheta_oG <= pHeatPump.ftheta_ltc)
								{
									// Setting the lower bound equal to the upper one makes the
									// pump weight of this bin zero; this also changes the stored
									// HDH_theta_uG for the month.
									pHeatPump.bin[i].HDH_theta_uG[m] = pHeatPump.bin[i].HDH_theta_oG[m];
									booBol1 = true;
								}

								// In der Schicht der Grenztemperatur wird Grenztemperatur angesetzt
								else if (pHeatPump.bin[i].ftheta_uG <= pHeatPump.ftheta_ltc && pHeatPump.ftheta_ltc <= pHeatPump.bin[i].ftheta_oG)
								{
									// Only the part of the bin above theta_ltc counts toward the
									// pump's weight.
									pHeatPump.bin[i].HDH_theta_uG[m] = pHeatPump.fHDH_theta_ltc[m];
									booBol2 = true;
								}
							}
						}
						if (pHeatPump.bin[i].HDH_theta_oG[m] > pHeatPump.bin[i].HDH_theta_uG[m])
						{
							pHeatPump.bin[i].fw_h_i[m] = (pHeatPump.bin[i].HDH_theta_oG[m] - pHeatPump.bin[i].HDH_theta_uG[m]) / pHeatPump.fHDH_t[m];
						}
						else
						{
							pHeatPump.bin[i].fw_h_i[m] = 0f;
						}
						Test[m] += pHeatPump.bin[i].fw_h_i[m];
						// Bin demand is the month's required output times the bin weight; where
						// fHDH_t is not positive, weight and demand keep their previous values.
						pHeatPump.bin[i].fQ_h_outg_i[m] = pOP.Monthly[m].fQ_x_outg * pHeatPump.bin[i].fw_h_i[m];
						Test1[m] += pHeatPump.bin[i].fQ_h_outg_i[m];

					}

					if (pHeatPump.bin[i].fPhi_g_i[m] > 0)
					{
						// Runtime is demand over capacity, capped at the bin's hours; e.g. demand
						// 200, capacity 5 and t_i 30 cap the runtime at 30 and the pump output at
						// 150.
						pHeatPump.bin[i].ft_ON_h_g_i[m] = Math.Min(pHeatPump.bin[i].fQ_h_outg_i[m] / pHeatPump.bin[i].fPhi_g_i[m], pHeatPump.bin[i].ft_i[m]);
						pHeatPump.bin[i].fQ_h_outg_WP_i[m] = pHeatPump.bin[i].ft_ON_h_g_i[m] * pHeatPump.bin[i].fPhi_g_i[m];
						if (booBol1)
						{
							// Below theta_ltc the pump delivers nothing and the bin demand is
							// restored to its full unadjusted share, so all of it goes to backup
							// later.
							pHeatPump.bin[i].fQ_h_outg_WP_i[m] = 0f;
							Test1[m] -= pHeatPump.bin[i].fQ_h_outg_i[m];
							pHeatPump.bin[i].fQ_h_outg_i[m] = pOP.Monthly[m].fQ_x_outg * Sum_deltatheta[m];
							Test1[m] += pHeatPump.bin[i].fQ_h_outg_i[m];
						}

						// parallel bivalent und Übergangsschicht
						if (booBol2)
						{
							// Pump output stays based on the part above theta_ltc while demand
							// returns to the full share; e.g. output 1000, raw weight 0.2,
							// adjusted 0.1, capacity 5, 30 hours: pump delivers 100, demand
							// becomes 200, leaving 100 for backup.
							Test1[m] -= pHeatPump.bin[i].fQ_h_outg_i[m];
							pHeatPump.bin[i].fQ_h_outg_i[m] = pOP.Monthly[m].fQ_x_outg * Sum_deltatheta[m];
							Test1[m] += pHeatPump.bin[i].fQ_h_outg_i[m];
						}
					}
				}
			}


			for (short m = 0; m < 12; m++)
			{
				// Only brine, water and DX source pumps get a correction from the heating circuit
				// spread; all other types use a factor of 1.
				if (theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.BrineToWater || theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.WaterToWater || theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.DXToWater)
				{
					pHeatPump.fdeltatheta_B[m] = pOP.Monthly[m].fdeltatheta_HK;
					pHeatPump.ff_deltatheta[m] = this.theAdditionalInterfaces.theP58MethodParameters.Get_f_deltatheta(pHeatPump.fdeltatheta_B[m], theHeatPump.fdeltatheta_M);
				}
				else
				{
					pHeatPump.ff_deltatheta[m] = 1f;
				}
				for (short i = 0; i < pHeatPump.sn_bin; i++)
				{
					pHeatPump.bin[i].fCOP_T_i[m] = pHeatPump.bin[i].fCOP_i[m] * pHeatPump.ff_deltatheta[m];
				}
			}

			for (short m = 0; m < 12; m++)
			{
				for (short i = 0; i < pHeatPump.sn_bin; i++)
				{
					if (pHeatPump.bin[i].ft_i[m] > 0)
					{
						// Load factor is runtime over available hours, e.g. 20 of 40 hours gives
						// 0.5, passed to Get_f_pl as 50 percent; bins without hours get 0.
						pHeatPump.bin[i].fFC_i[m] = pHeatPump.bin[i].ft_ON_h_g_i[m] / pHeatPump.bin[i].ft_i[m];
					}
					else
					{
						pHeatPump.bin[i].fFC_i[m] = 0;
					}
					pHeatPump.bin[i].ff_pl_i[m] = this.theAdditionalInterfaces.theP58MethodParameters.Get_f_pl(
						theHeatPump.enumHeatPumpDrive, pHeatPump.enumTypeHeatDistribution, pHeatPump.bin[i].fFC_i[m] * 100f, pHeatPump.fWaterContent,
						pHeatPump.enumFloorHeatingCharacteristic, pHeatPump.fDistancePipes);
					pHeatPump.bin[i].fCOP_pint[m] = pHeatPump.bin[i].fCOP_T_i[m] * pHeatPump.bin[i].ff_pl_i[m];
				}
			}

			if (theHeatPump.enumHeatPumpDrive == (int) P58EnumHeatpumpDriveType.Electric_Motor)
			{
				DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource theEnergySource;
				// The second argument, the building's electrical energy source ID, is passed as
				// the default.
				theEnergySource = pBuilding.GetEnergySourceOrDefault(pHeatPump.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
				pHeatPump.ff_HsHi = theEnergySource.ff_HS_HI;
			}

			// Only fQ_outg_h_WP is reset here; fQ_h_f_1, fQ_h_g, fQ_h_outg_bu and ft_ON_h_aux are
			// added to directly and must be zero on entry for the monthly totals to hold.
			pHeatPump.fQ_outg_h_WP.Reset();
			for (short i = 0; i < pHeatPump.sn_bin; i++)
			{
				for (short m = 0; m < 12; m++)
				{
					// Outside simultaneous combined operation, and always for air-to-water, single
					// mode uses the part-load COP and pump output with no combined output;
					// otherwise the values already in these fields are used.
					if (!pHeatPump.bCombinedHeatPump || pHeatPump.enumCombinedOperation != (int) HpCombinedOperation.Simultaneous || theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.AirToWater)
					{
						pHeatPump.bin[i].fCOP_sin_i[m] = pHeatPump.bin[i].fCOP_pint[m];
						pHeatPump.bin[i].fQ_h_outg_sng[m] = pHeatPump.bin[i].fQ_h_outg_WP_i[m];
						pHeatPump.bin[i].fCOP_combi_i[m] = pHeatPump.bin[i].fCOP_pint[m];
						pHeatPump.bin[i].fQ_h_outg_combi_i[m] = 0;
					}
					// Bins whose COP product is zero are left out of every monthly total, which
					// also keeps the divisions below from hitting a zero COP.
					if ((pHeatPump.bin[i].fCOP_sin_i[m]*pHeatPump.bin[i].fCOP_combi_i[m]) > 0)
					{
						if (pHeatPump.bIntegratedStorageHeating)
						{
							// Storage losses are shared out by the bin's part of the month's
							// hours, e.g. t_i 72 in a 30-day month takes 72 / 720 = 0.1 of fQ_h_s.
							pHeatPump.bin[i].fQ_h_g_s_i[m] = pHeatPump.fQ_h_s[m] * pHeatPump.bin[i].ft_i[m] / (Days_Per_Month[m] * 24f);
						}
						if (pHeatPump.bQ_h_g_WP_ExternalData)
						{
							pHeatPump.bin[i].fQ_h_g_WP_i[m] = pHeatPump.fQ_h_g_WP[m] * pHeatPump.bin[i].ft_i[m] / (Days_Per_Month[m] * 24f);
						}
						pHeatPump.bin[i].fQ_h_g_i[m] = pHeatPump.bin[i].fQ_h_g_s_i[m] + pHeatPump.bin[i].fQ_h_g_WP_i[m];
						// Backup covers at least what the pump could not deliver and at least the
						// share fp_bu_h of the bin demand.
						pHeatPump.bin[i].fQ_h_outg_bu_i[m] = Math.Max(pHeatPump.bin[i].fQ_h_outg_i[m] - pHeatPump.bin[i].fQ_h_outg_WP_i[m], pHeatPump.fp_bu_h[m] * pHeatPump.bin[i].fQ_h_outg_i[m]);
						if (!pHeatPump.bBivalentOperationHeating)
						{
							// Without bivalent operation, backup above 5 percent of bin demand
							// raises a warning and is kept; smaller amounts are dropped, e.g. 8
							// against demand 200 (limit 10) becomes 0.
							float f_threshold_value = pHeatPump.bin[i].fQ_h_outg_i[m] * (float) 0.05;
							if (pHeatPump.bin[i].fQ_h_outg_bu_i[m] > f_threshold_value)
							{
								if (this.theAdditionalInterfaces.theEvents != null)
                                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, 30, "P58_Calculator_Warning_0003", "Wärmepumpe: monovalenter Betrieb reicht nicht aus, es ist eine Nachheizung vorzusehen.");
							}
							else
							{
								pHeatPump.bin[i].fQ_h_outg_bu_i[m] = 0;
							}
						}
						if (theHeatPump.enumHeatPumpDrive == (int) P58EnumHeatpumpDriveType.Gas_Engine || theHeatPump.enumHeatPumpDrive == (int) P58EnumHeatpumpDriveType.Absorption)
						{
							// Splits bin output and losses between single and combined mode by
							// fp_h_combi, reduces each by the recovered heat fk_rd_g * W_h_gen and
							// divides it by its own COP.
							pHeatPump.bin[i].fQ_h_f_1_i[m] = (pHeatPump.bin[i].fQ_h_outg_sng[m] + pHeatPump.bin[i].fQ_h_g_i[m] - (1 - pHeatPump.fp_h_combi[m]) * pHeatPump.fk_rd_g * pHeatPump.bin[i].W_h_gen[m]) / pHeatPump.bin[i].fCOP_sin_i[m] + (pHeatPump.bin[i].fQ_h_outg_combi_i[m] + pHeatPump.bin[i].fQ_h_g_i[m] - pHeatPump.fp_h_combi[m] * pHeatPump.fk_rd_g * pHeatPump.bin[i].W_h_gen[m]) / pHeatPump.bin[i].fCOP_combi_i[m];
						}
						else if (theHeatPump.enumHeatPumpDrive == (int) P58EnumHeatpumpDriveType.Electric_Motor)
						{
							// Electric drive: output plus losses minus recovered heat, over the
							// COP, scaled by the energy source's ff_HS_HI and divided by 1 plus
							// fp_rd_mot.
							pHeatPump.bin[i].fQ_h_f_1_i[m] = (pHeatPump.bin[i].fQ_h_outg_sng[m] + pHeatPump.bin[i].fQ_h_g_i[m] - pHeatPump.fk_rd_g * pHeatPump.bin[i].W_h_gen[m]) / pHeatPump.bin[i].fCOP_sin_i[m] * pHeatPump.ff_HsHi / (1 + theHeatPump.fp_rd_mot);
						}
						pHeatPump.fQ_h_f_1[m] += pHeatPump.bin[i].fQ_h_f_1_i[m];
						pHeatPump.fQ_h_g[m] += pHeatPump.bin[i].fQ_h_g_i[m];
						pHeatPump.fQ_h_outg_bu[m] += pHeatPump.bin[i].fQ_h_outg_bu_i[m];
						pHeatPump.ft_ON_h_aux[m] += pHeatPump.bin[i].ft_ON_h_g_i[m];
						pHeatPump.fQ_outg_h_WP[m] += pHeatPump.bin[i].fQ_h_outg_WP_i[m];
					}
				}
			}
			if (theHeatPump.enumHeatPumpType == (int) HpHeatPumpType.AirToWater)
			{
				// Air-to-water pumps get no primary auxiliary power, and their primary flow is
				// not recomputed.
				theHeatPump.fPhi_prim_aux = 0f;
			}
			else
			{
				// Primary flow and auxiliary power are computed only for pumps other than
				// air-to-water; the secondary side follows for every type.
				theHeatPump.fVdot_prim = Standard_Vdot_prim(pHeatPump, theHeatPump, pOP);
				theHeatPump.fPhi_prim_aux = Standard_Phi_aux(theHeatPump.bPhi_prim_aux_Standard, theHeatPump.fPhi_prim_aux, theHeatPump.fdeltap_prim, theHeatPump.fVdot_prim, theHeatPump.feta_aux);
			}
			theHeatPump.fVdot_sek = Standard_Vdot_sek(pHeatPump, theHeatPump, pOP);
			theHeatPump.fPhi_sek_aux = Standard_Phi_aux(theHeatPump.bPhi_sek_aux_Standard, theHeatPump.fPhi_sek_aux, theHeatPump.fdeltap_sek, theHeatPump.fVdot_sek, theHeatPump.feta_aux);

            float fQ_h_g_aux_sum = 0f;
			float fQ_h_outg_sum = 0f;
			for (short i = 0; i < 12; i++)
			{
				// Auxiliary energy is the combined primary and secondary auxiliary power times the
				// summed bin runtimes; standard storage auxiliary energy is added on top.
				pHeatPump.fQ_h_g_aux[i] = (theHeatPump.fPhi_prim_aux + theHeatPump.fPhi_sek_aux) * pHeatPump.ft_ON_h_aux[i];
				if (pHeatPump.bIntegratedStorageHeating && !pHeatPump.bQ_h_s_ExternalData && pHeatPump.bQ_h_s_Standard)
				{
					pHeatPump.fQ_h_g_aux[i] = pHeatPump.fQ_h_g_aux[i] + theStorageResults.fQ_x_aux[i];
				}
				if (pHeatPump.bIntegratedBackupSystemHeating)
				{
					// With an integrated backup its final energy equals its heat output; otherwise
					// fQ_h_f_bu keeps whatever it held.
					pHeatPump.fQ_h_f_bu[i] = pHeatPump.fQ_h_outg_bu[i];
				}
				pHeatPump.fQ_h_f[i] = pHeatPump.fQ_h_f_1[i] + pHeatPump.fQ_h_f_bu[i];
				pHeatPump.fQ_h_in[i] = pOP.Monthly[i].fQ_x_outg - pHeatPump.fQ_h_f[i] + pHeatPump.fQ_h_g[i];
				// Heat taken from the source: required output minus backup output and pump final
				// energy, plus losses, floored at zero; e.g. 1000 - 100 - 250 + 20 = 670.
				pHeatPump.fQ_h_in[i] = pOP.Monthly[i].fQ_x_outg - pHeatPump.fQ_h_outg_bu[i] - pHeatPump.fQ_h_f_1[i] + pHeatPump.fQ_h_g[i];
				if (pHeatPump.fQ_h_in[i] < 0)
				{
					pHeatPump.fQ_h_in[i] = 0f;
				}

				if (pHeatPump.fQ_h_f[i] + pHeatPump.fQ_h_g_aux[i] > 0)
				{
					// Monthly performance factor is required output over final plus auxiliary
					// energy; months without input get no new value and are left out of the annual
					// sums.
					pHeatPump.fSPF_h[i] = pOP.Monthly[i].fQ_x_outg / (pHeatPump.fQ_h_f[i] + pHeatPump.fQ_h_g_aux[i]);
					fQ_h_outg_sum = fQ_h_outg_sum + pOP.Monthly[i].fQ_x_outg;
					fQ_h_g_aux_sum = fQ_h_g_aux_sum + (pHeatPump.fQ_h_f[i] + pHeatPump.fQ_h_g_aux[i]);
				}

				// Generator losses are written to both fQ_x and fQ_I_x of the component's results.
				pHeatPump.ResultsEnergy.fQ_x[i] = pHeatPump.fQ_h_g[i];
				pHeatPump.ResultsEnergy.fQ_x_aux[i] = pHeatPump.fQ_h_g_aux[i];
				pHeatPump.ResultsEnergy.fQ_I_x[i] = pHeatPump.fQ_h_g[i];
				// Total output covers heating plus hot water, floored at zero.
				pHeatPump.fQ_outg_g[i] = Math.Max(0f, pOP.Monthly[i].fQ_x_outg + pOP.Monthly[i].fQ_w_outg);

                pHeatPump.fQ_outg_h_g[i] = pOP.Monthly[i].fQ_x_outg;
				pHeatPump.fQ_outg_w_g[i] = pOP.Monthly[i].fQ_w_outg;
			}
			if (fQ_h_g_aux_sum > 0f)
			{
				// The annual factor is a ratio of summed figures, not a mean of the monthly
				// factors.
				pHeatPump.fSPF_h.fValue = fQ_h_outg_sum / fQ_h_g_aux_sum;
			}
		}


		/// <summary>
		/// Returns a fixed 30; because the method is virtual, a subclass can return another value.
		/// </summary>
		protected virtual float  Heatpump_GetInterpolationMinTemperature()
		{
			return (float) 30;
		}
	}
}
