/*
 * Computes monthly cooling-system losses and auxiliary energy for emission, distribution,
 * cold-water room-unit fans and circuit pumps, writing results back into the components passed in.
 * Each Calculate method branches on the component's circuit type and resolves each input through a
 * Standard_* helper. When its flag is set, the helper returns a fixed value or a lookup from
 * theAdditionalInterfaces.theP7MethodParameters; otherwise it returns the stored user value. It
 * then fills twelve monthly result arrays. The injected AdditionalInterfaces is the only shared
 * state. CalculatePump reads monthly loads and operating times from the operating data, so those
 * must be filled before it runs.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel;
using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;

namespace DIN18599P7Calculator
{
	internal class P7CalculatorCircuits 
	{
		#region Private Members
        /// <summary>
        /// Parameter source for every table lookup in this class; the constructor stores it without
        /// checking, so it must be non-null before any lookup-based calculation runs.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;
		#endregion
		protected internal P7CalculatorCircuits(AdditionalInterfaces pAdditionalInterfaces) 
		{
			this.theAdditionalInterfaces = pAdditionalInterfaces;	
		}

		#region Standard

		/// <summary>
		/// Chooses the loss formula from pEmission.Emission.enCircuitType; circuit types not listed
		/// leave all result arrays untouched. The air branch casts Emission to P7AirEmission, so a
		/// different runtime type throws InvalidCastException.
		/// </summary>
		protected internal virtual void CalculateEmission(DIN18599DataModel.P7Cooling.P7EmissionComponent pEmission, 
														  Int16 pSystemType, 
														  P0GeneralModel.DIN18599Building pBuilding)
		{
			switch(pEmission.Emission.enCircuitType)
			{
				case DIN18599Enumerations.P0Enums.CircuitType.HeatAir:
				case DIN18599Enumerations.P0Enums.CircuitType.ColdAir:
				case DIN18599Enumerations.P0Enums.CircuitType.Air:
					DIN18599DataModel.P7Cooling.P7AirEmission theEmission = (DIN18599DataModel.P7Cooling.P7AirEmission)pEmission.Emission;
					// Resolved efficiencies are written back onto the emission object before the
					// monthly loop uses them. Example: standard heating efficiency 0.9 gives loss
					// factor 0.1, so fQ_h_ac_b = 1000 yields fQ_x = 100.
					theEmission.feta_vh_ce = this.Standard_eta_vh_ce(theEmission.beta_vh_ce_Standard, theEmission.feta_vh_ce);
					theEmission.feta_vc_ce = this.Standard_eta_vc_ce(theEmission.beta_vc_ce_Standard, theEmission.feta_vc_ce);
					for (Int16 ii = 0; ii < 12; ii ++)
					{
						// Heat and cold parts are filled independently; a flag that is false
						// leaves that array as it was. The heat loss is also counted in full as
						// fQ_I_x.
						if (pEmission.bHasHeatAir)
						{
							pEmission.ResultsEnergyHeat.fQ_x  [ii] = (1 - theEmission.feta_vh_ce) * pEmission.OperatingData.Monthly[ii].fQ_h_ac_b;
							pEmission.ResultsEnergyHeat.fQ_I_x[ii] = pEmission.ResultsEnergyHeat.fQ_x  [ii];
						}
						if (pEmission.bHasColdAir)
						{
							pEmission.ResultsEnergyCold.fQ_x[ii] = (1 - theEmission.feta_vc_ce) * pEmission.OperatingData.Monthly[ii].fQ_c_ac_b;
						}
					}
					break;
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:
					// The sensible efficiency depends on the humidification requirement as well as
					// system type and flow temperature; the total efficiency depends only on the
					// latter two.
					pEmission.feta_z_ce_sens = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ac_ce_sens(pSystemType, 
																													    pEmission.OperatingData.enumHumidificationRequirement, 
																													    pEmission.OperatingData.ftheta_VL);

					pEmission.feta_z_ce  = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ac_ce(pSystemType, 
																											  pEmission.OperatingData.ftheta_VL);

					for (Int16 ii = 0; ii < 12; ii ++)
					{
						// Both efficiency shortfalls are added. Example: eta 0.93 and sensible eta
						// 0.95 give 0.07 + 0.05 = 0.12, so fQ_c_b = 500 yields 60. This branch
						// multiplies by fQ_c_b, not fQ_c_ac_b.
						pEmission.ResultsEnergyCold.fQ_x[ii]  = (1 - pEmission.feta_z_ce + (1 - pEmission.feta_z_ce_sens)) * pEmission.OperatingData.Monthly[ii].fQ_c_b;
					}
					break;
				// Same summed-shortfall formula as the air-conditioning water branch, but both
				// lookups ignore the humidification requirement.
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:
					pEmission.feta_z_ce_sens = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ce_sens(pSystemType, 
																												    pEmission.OperatingData.ftheta_VL);

					pEmission.feta_z_ce = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ce(pSystemType, 
																										  pEmission.OperatingData.ftheta_VL);

					for (Int16 ii = 0; ii < 12; ii ++)
					{
						pEmission.ResultsEnergyCold.fQ_x[ii]  = (1 - pEmission.feta_z_ce + (1 - pEmission.feta_z_ce_sens)) * pEmission.OperatingData.Monthly[ii].fQ_c_b;
					}
					break;
			}

		}

		/// <summary>
		/// Loads and operating times come from pOP, not from the distribution object; each branch
		/// casts pDistribution to its concrete type, and other circuit types leave results
		/// unchanged.
		/// </summary>
		protected internal virtual void CalculateDistribution(DIN18599DataModel.P7Cooling.P7Distribution pDistribution,
														  	  DIN18599DataModel.P7Cooling.P7OperatingData pOP)
		{
			switch (pDistribution.enCircuitType)
			{
				case DIN18599Enumerations.P0Enums.CircuitType.Air:
					DIN18599DataModel.P7Cooling.P7AirDistribution theAirDistribution;
					theAirDistribution =(DIN18599DataModel.P7Cooling.P7AirDistribution)pDistribution;
					// Insulation factors come from virtual methods, so a subclass can replace the
					// constants 16 (heating) and 9 (cooling).
					theAirDistribution.ff_vh_d = GetInsulationFactorHeat(theAirDistribution);
					theAirDistribution.ff_vc_d = this.GetInsulationFactorCold(theAirDistribution);
					for (Int16 ii = 0; ii < 12; ii ++)
					{
						// Factor times duct area times monthly operating hours, divided by 1000.
						// Example: 16 × 100 × 2000 / 1000 = 3200.
						pDistribution.ResultsEnergyHeat.fQ_x  [ii] = theAirDistribution.ff_vh_d * theAirDistribution.fA_K_A * pOP.Monthly[ii].ft_h_ac_op / 1000;
						// The heating part of air ducts is recorded as non-recoverable by
						// resetting fQ_I_x to zero each month.
						pDistribution.ResultsEnergyHeat.fQ_I_x[ii] = 0;
						pDistribution.ResultsEnergyCold.fQ_x  [ii] = theAirDistribution.ff_vc_d * theAirDistribution.fA_K_A * pOP.Monthly[ii].ft_c_ac_op / 1000;
					}
					break;
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:
					DIN18599DataModel.P7Cooling.P7ColdWaterForACDistribution theColdWaterForACDistribution;
					theColdWaterForACDistribution = (DIN18599DataModel.P7Cooling.P7ColdWaterForACDistribution)pDistribution;
					// Efficiency depends on cooling system, pipe placement and flow temperature;
					// the loss is (1 − eta) times the air-conditioning cooling load fQ_c_ac_b.
					theColdWaterForACDistribution.feta_c_ac_d = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ac_d(pOP.Configuration.enumCoolingSystem,
																													    theColdWaterForACDistribution.enumPipePlacement,
																														pOP.ftheta_VL);
					for (Int16 ii = 0; ii < 12; ii ++)
					{
						pDistribution.ResultsEnergyCold.fQ_x[ii]  = (1 - theColdWaterForACDistribution.feta_c_ac_d) * pOP.Monthly[ii].fQ_c_ac_b;
					}
					break;
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:
					DIN18599DataModel.P7Cooling.P7ColdWaterDistribution theColdWaterDistribution;
					theColdWaterDistribution = (DIN18599DataModel.P7Cooling.P7ColdWaterDistribution)pDistribution;
					// Distribution inside the machine sets efficiency 1, which makes every monthly
					// loss zero without a table lookup.
					if (theColdWaterDistribution.bDistributionInMashine)
					{
						theColdWaterDistribution.feta_c_d = 1.0F;
					}
					else
					{
						theColdWaterDistribution.feta_c_d = this.theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_d(pOP.Configuration.enumCoolingSystem,
																														  pOP.ftheta_VL);
					}
					for (Int16 ii = 0; ii < 12; ii ++)
					{
						pDistribution.ResultsEnergyCold.fQ_x  [ii]  = (1 - theColdWaterDistribution.feta_c_d) * pOP.Monthly[ii].fQ_c_b;
						// The whole cold-water distribution loss is also recorded as fQ_I_x.
						pDistribution.ResultsEnergyCold.fQ_I_x[ii] = pDistribution.ResultsEnergyCold.fQ_x  [ii];
					}
					break;
			}
		}



		/// <summary>
		/// Returns a constant whatever duct is passed; override to make it depend on the
		/// distribution.
		/// </summary>
		protected virtual Single GetInsulationFactorCold(DIN18599DataModel.P7Cooling.P7AirDistribution pDistribution)
		{
			return 9;
		}

		/// <summary>
		/// Returns a constant whatever duct is passed; override to make it depend on the
		/// distribution.
		/// </summary>
		protected virtual Single GetInsulationFactorHeat(DIN18599DataModel.P7Cooling.P7AirDistribution pDistribution)
		{
			return 16;
		}


		/// <summary>
		/// Casts Emission to P7ColdWaterEmission for its emission type, takes cooling system and
		/// flow temperature from pOP, but reads monthly loads and hours from
		/// pEmission.OperatingData.
		/// </summary>
		protected internal virtual void CalculateEmissionFanColdWater(DIN18599DataModel.P7Cooling.P7EmissionComponent pEmission,
																  	  DIN18599DataModel.P7Cooling.P7OperatingData pOP,
																  	  P0GeneralModel.DIN18599Building pBuilding)
		{
			DIN18599DataModel.P7Cooling.P7ColdWaterEmission theEmission = (DIN18599DataModel.P7Cooling.P7ColdWaterEmission)pEmission.Emission;
			pEmission.ff_c_ce_aux = this.Standard_f_c_ce_aux(pEmission.bf_c_ce_aux_Standard, 
														     pEmission.ff_c_ce_aux, 
															 pOP.Configuration.enumCoolingSystem, 
															 theEmission.enumEmissionType, 
															 pOP.ftheta_VL);

			for (Int16 ii = 0; ii < 12; ii ++)
			{
				// Aux factor × load × hours / 1000. Example: 0.02 × 500 × 300 / 1000 = 3. The same
				// value overwrites fQ_I_x.
				pEmission.ResultsEnergyCold.fQ_x_aux[ii]  = pEmission.ff_c_ce_aux * pEmission.OperatingData.Monthly[ii].fQ_c_b * pEmission.OperatingData.Monthly[ii].ft_c_op / 1000;
				pEmission.ResultsEnergyCold.fQ_I_x  [ii] = pEmission.ResultsEnergyCold.fQ_x_aux[ii];
			}
		}


		/// <summary>
		/// Runs in order: design load by circuit type, temperature spread, standard-or-user
		/// hydraulic values, pressure loss, flow and hydraulic power, correction factors, and pump
		/// power. A monthly loop then derives run time, load ratio, hydraulic work, expenditure
		/// figure and auxiliary energy.
		/// </summary>
		protected internal virtual void CalculatePump(DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pPump, 
													  DIN18599DataModel.P7Cooling.P7OperatingData pOP,
													  P0GeneralModel.DIN18599Building pBuilding)
		{
			// Hydraulik der Pumpe ermitteln
			DIN18599DataModel.P7Cooling.P7CircuitPump thePump = pPump.Pump;	    
			// Days per month, indexed 0 to 11, used to turn whole months into continuous operating
			// hours.
			Int32[] thedaysPerMonth = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth();

            // Sets the design load fQdot_Z; the recooling circuit uses fQdot_R_outg, and unlisted
            // circuit types keep whatever fQdot_Z held.
            switch (pPump.enCircuitType)
			{
				// Primärkreis
				case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
					pPump.fQdot_Z = pOP.fQdot_c_x_max;
					break;
				// Rückkühlkreis	[Grundsätzlich von P7-Berechnung getrennt]
				case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
					pPump.fQdot_Z = pOP.fQdot_R_outg;
					break;

					/*Kälte-Luft-Strang*/
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:

					pPump.fQdot_Z = pOP.fQdot_c_x_max;
					break;
					/*Kälte-Wasser-Strang*/
				case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:
					pPump.fQdot_Z = pOP.fQdot_c_x_max;
					
					// The circuit-type test always holds inside this case. Returning skips every
					// later step, so a ColdWater pump with cooling system 1 keeps its previous
					// hydraulic and monthly values.
					if ((pPump.enCircuitType == DIN18599Enumerations.P0Enums.CircuitType.ColdWater) && (pOP.Configuration.enumCoolingSystem == 1))
					{
						return;
					}
					break;
					/*Abluft-Wasser-Strang nach Gl. (125) bzw. Zuluftbefeuchter nach Gl. (121)*/
				case DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
					pPump.fQdot_Z = pOP.fQdot_c_x_max;
					break;
			}

			// Spread is return minus flow temperature; a zero or negative spread blocks the flow
			// calculation below.
			pPump.fdeltatheta_Z_cl = pOP.ftheta_RL - pOP.ftheta_VL;				

			// Each resolved value is written back into thePump, so later calls without the
			// standard flag reuse it.
			thePump.fR	 	     = this.Standard_R(thePump.bR_Standard, thePump.fR);
			thePump.fz		     = this.Standard_z(thePump.bz_Standard, thePump.fz);
			thePump.fdeltap_WUeE = this.Standard_deltap_WUeE(thePump.bdeltap_WUeE_Standard, thePump.fdeltap_WUeE, thePump.enumWUeE);
			thePump.fdeltap_KT   = this.Standard_deltap_KT(thePump.bdeltap_KT_Standard, thePump.fdeltap_KT, thePump.enumKT);
			thePump.fdeltap_WUe  = this.Standard_deltap_WUe(thePump.bdeltap_WUe_Standard, thePump.fdeltap_WUe, thePump.enumWUe);
			thePump.fdeltap_UeG  = this.Standard_deltap_UeG(thePump.bdeltap_UeG_Standard, thePump.fdeltap_UeG, thePump.enumUeG);
			thePump.fdeltap_RSV  = this.Standard_deltap_RSV(thePump.bdeltap_RSV_Standard, thePump.fdeltap_RSV, thePump.enumRSV);
			thePump.fdeltap_WUeV = this.Standard_deltap_WUeV(thePump.bdeltap_WUeV_Standard, thePump.fdeltap_WUeV, thePump.enumWUeV);
			// Depends on the WUeV loss resolved on the line before, so these two calls must stay
			// in this order.
			thePump.fdeltap_RV	 = this.Standard_deltap_RV(thePump.bdeltap_RV_Standard, thePump.fdeltap_RV, thePump.enumRV, thePump.fdeltap_WUeV);
			pPump.fL_max = this.Standard_L_max(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry, pPump.fL, pPump.enCircuitType);													   

			// Pipe friction R × L_max, raised by the factor (1 + z), plus all component pressure
			// losses. Example: 0.1 × 200 × 1.3 = 26 plus the component sum.
			pPump.fdeltap_Z = thePump.fR * pPump.fL_max * (1 + thePump.fz) + thePump.fdeltap_WUeE + thePump.fdeltap_RV + thePump.fdeltap_WUeV + thePump.fdeltap_KT + thePump.fdeltap_WUe + thePump.fdeltap_UeG + thePump.fdeltap_RSV;

			// The guard keeps the divisor positive; otherwise fVdot_Z keeps its previous value.
			if (pPump.fdeltatheta_Z_cl * thePump.fc_cl * thePump.frho_cl > 0)
				pPump.fVdot_Z    = 3600 * pPump.fQdot_Z / (pPump.fdeltatheta_Z_cl * thePump.fc_cl * thePump.frho_cl);

			// Example: pressure loss 30 and flow 3.6 give 1000 × 30 × 3.6 / 3600 = 30.
			pPump.fP_d_hydr = 1000 * pPump.fdeltap_Z * pPump.fVdot_Z / 3600;
			//[Pa] = [Pa] * [m³/h] / [h/s]
			
			if (pPump.bHydraulicBalance == true)
			{
				// The balancing factor only scales the monthly hydraulic work: 1 when balanced,
				// 1.25 otherwise.
				pPump.ff_Abgl = 1;
			}
			else
			{
				pPump.ff_Abgl = 1.25F;
			}

			// Both expenditure coefficients are looked up only by whether the pump is controlled.
			pPump.fC_P1 = this.theAdditionalInterfaces.theP7MethodParameters.Get_C_P1(pPump.bPumpControled);
			pPump.fC_P2 = this.theAdditionalInterfaces.theP7MethodParameters.Get_C_P2(pPump.bPumpControled);
			
			// The adaptation factor only affects the standard pump-power formula: 1 when it is not
			// used, 1.05 for a controlled pump with electronic adaptation, otherwise 1.20.
			if (thePump.bP_Pump_Standard == false)
			{
				pPump.ff_Adap = 1;
			}
			else if (pPump.bPumpControled && pPump.bElectronicAdaption)
			{
				pPump.ff_Adap = 1.05F;
			}
			else
			{
				pPump.ff_Adap = 1.20F;
			}
						
			// Existing buildings get 1.2, new ones 1; it is passed on only to Standard_P_Pump.
			if (pPump.bExistingBuilding == true)
			{
				pPump.fb = 1.2F;
			}
			else 
			{
				pPump.fb = 1;
			}

			// A non-negative specific design power overrides the formula: power = design load ×
			// specific value. A negative value selects Standard_P_Pump.
			if (thePump.fP_d_spez_design >= 0)
			{
				pPump.fP_Pump = pPump.fQdot_Z * thePump.fP_d_spez_design;
			}
			else
			{
				pPump.fP_Pump = this.Standard_P_Pump(thePump.bP_Pump_Standard , thePump.fP_Pump, pPump.fP_d_hydr, pPump.ff_Adap, pPump.fb, thePump.fny_cl);
			}

			//Bestimmung des elektr. Arbeitsbedarfes 	 
			if (pPump.fP_d_hydr > 0)
				pPump.ff_e = pPump.fP_Pump / pPump.fP_d_hydr; 												
			
			// Before this loop ff_e is updated only when hydraulic power is positive; otherwise it
			// keeps its earlier value.
			for (Int16 ii = 0; ii < 12; ii ++)
			{	
				// The operation mode picks the monthly run time ft_d; its unlisted circuit types
				// keep the previous month's array value.
				switch (pPump.enumOperationModePumps)
				{
					case 0:	// Auslegungsprinzip: Wirkungsgradmaximierung
						switch (pPump.enCircuitType)
						{
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_c_op;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_c_ac_op;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit:							
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_C_op;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_RLT_Betrieb;
								break;
							default:
								break;
						}
						break;
					case 1: //Auslegungsprinzip: Förderstrommaximierung
						// Starts from the air-handling operating time; only ColdWater and the
						// generation circuits replace it with their own times.
						pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_RLT_Betrieb;
						
						switch (pPump.enCircuitType)
						{
								// Luft oder Wasser in RLT
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:
								 pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_c_op;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_RLT_Betrieb;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit:							
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_C_op;
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
								pPump.ft_d[(Int32)ii] = pOP.Monthly[(Int32)ii].ft_RLT_Betrieb;
								break;
							default:
								break;
						}
						break;
						
					case 2: // Auslegungsprinzip: Drehzahl-Anpassung (Oberer Wert für Grund- und Referenzverfahren)
						// Whole-month hours (31 days give 744 h), zeroed when the circuit's own
						// operating time is at most 0.001.
						pPump.ft_d[(Int32)ii] = thedaysPerMonth[(Int32)ii] * 24;

						switch (pPump.enCircuitType)
						{
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWater:	
								if (pOP.Monthly[(Int32)ii].ft_c_op <= 0.001)
								{
									pPump.ft_d[(Int32)ii] = 0;
								}
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:	
								if (pOP.Monthly[(Int32)ii].ft_RLT_Betrieb <= 0.001)
								{
									pPump.ft_d[(Int32)ii] = 0;
								}
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
							case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit:							
								if (pOP.Monthly[(Int32)ii].ft_C_op <= 0.001)
								{
									pPump.ft_d[(Int32)ii] = 0;
								}
								break;
							case DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
								if (pOP.Monthly[(Int32)ii].ft_RLT_Betrieb <= 0.001)
								{
									pPump.ft_d[(Int32)ii] = 0;
								}
								break;
							default:
								break;
						}

						break;

					case 3: // Dauerbetrieb
						// Continuous operation: whole-month hours for every circuit type.
						pPump.ft_d[(Int32)ii] = thedaysPerMonth[(Int32)ii] * 24;
						break;
					default:
						// Unknown modes give zero run time, so that month's hydraulic work and
						// auxiliary energy are zero.
						pPump.ft_d[(Int32)ii] = 0;
						break;
				}
				
				// Load ratio = month output / (design load × run time); when the product is not
				// positive, the previous value is kept. Example: 1500 / (10 × 300) = 0.5.
				if (pPump.fQdot_Z * pPump.ft_d[(Int32)ii] > 0)
					pPump.fbeta_d[(Int32)ii] = pOP.Monthly[(Int32)ii].fQ_x_outg / (pPump.fQdot_Z * pPump.ft_d[(Int32)ii]);

				if ((pPump.enCircuitType == DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener)) 
				{
					// The moistener circuit always runs at full load ratio.
					pPump.fbeta_d[(Int32)ii] = 1;
				}

				// An overflow valve pulls the ratio toward 1 by fRatioVdot_Z: 0.5 + 0.5 × 0.4 =
				// 0.7. Hydraulic decoupling applies only when that branch does not.
				if ((pPump.bOverflowValve == true) && (pPump.fVdot_Z > 0))
				{
					pPump.fbeta_d[(Int32)ii] = pPump.fbeta_d[(Int32)ii] + (1 - pPump.fbeta_d[(Int32)ii]) * pPump.fRatioVdot_Z;
				}		
				else if (pPump.bHydraulicDecoupling == true)
				{
					pPump.fbeta_d[(Int32)ii] = 1;
				}
				
				// Example: 30/1000 × 300 h × 0.7 × 1.25 = 7.875.
				pPump.fW_d_hydr[(Int32)ii] = pPump.fP_d_hydr/1000 * pPump.ft_d[(Int32)ii] * pPump.fbeta_d[(Int32)ii] * pPump.ff_Abgl;      // [kWh/a] = [Pa] * [h] / [W/kW] * [-] * [-]
				// Expenditure is computed only for a positive ratio, to avoid dividing by zero. At
				// ratio zero the work above is zero, so auxiliary energy is also zero.
				if (pPump.fbeta_d[(Int32)ii] > 0)
				pPump.fe_d[(Int32)ii] = pPump.ff_e * (pPump.fC_P1 + pPump.fC_P2 * (Single)Math.Pow((Double)pPump.fbeta_d[(Int32)ii], -1));
				//[-]
				pPump.fQ_Z_d_aux[(Int32)ii] = pPump.fW_d_hydr[(Int32)ii] * pPump.fe_d[(Int32)ii];									             // [kWh/a]
			}
		}

		#region EBKIS: Standard
		/// <summary>
		/// Standard value 0.9 is fixed; there is no lookup.
		/// </summary>
		protected internal virtual Single Standard_eta_vh_ce(Boolean pStandard, Single peta_vh_ce)
		{
			if (pStandard) 
			{
				return 0.9F;
				
			}
			return peta_vh_ce;
		}

		/// <summary>
		/// Standard value 1.0 makes the cooling emission loss of air systems zero.
		/// </summary>
		protected internal virtual Single Standard_eta_vc_ce(Boolean pStandard, Single peta_vc_ce)
		{
			if (pStandard) 
			{
				return 1.0F;
				
			}
			return peta_vc_ce;
		}

		/// <summary>
		/// The standard value depends on cooling system, emission type and flow temperature.
		/// </summary>
		protected internal Single Standard_f_c_ce_aux(Boolean pStandard, Single pf_c_ce_aux, Int16 pSystemType, Int16 pEmissionType, Single ptheta_VL)
		{
			if (pStandard) 
			{
				return this.theAdditionalInterfaces.theP7MethodParameters.Get_f_c_ce_aux(pSystemType, pEmissionType, ptheta_VL);
			}
			return pf_c_ce_aux;
		}

		/// <summary>
		/// Standard pipe friction comes from the parameter table without arguments.
		/// </summary>
		protected internal Single Standard_R(Boolean pStandard, Single pR)
		{
			if (pStandard) 
			{
				return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_R();
			}
			return pR;
		}

		/// <summary>
		/// Standard single-resistance factor comes from the parameter table without arguments.
		/// </summary>
		protected internal Single Standard_z(Boolean pStandard, Single pz)
		{
			if (pStandard) 
			{
				return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_z();
			}
			return pz;
		}
		
		/// <summary>
		/// Standard type 0 or any unlisted type gives 0; types 1 to 3 are looked up by type.
		/// </summary>
		protected internal Single Standard_deltap_WUeE(Boolean pStandard, Single pdeltap_WUeE, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
					case 2:
					case 3:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_WUeE(pType);
                    default:
						return 0;
				}
			}
			return pdeltap_WUeE;
		}

		/// <summary>
		/// Standard types 1 and 2 are looked up; every other type gives 0.
		/// </summary>
		protected internal Single Standard_deltap_KT(Boolean pStandard, Single pdeltap_KT, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
					case 2:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_KT(pType);
					default:
						return 0;
				}
			}
			return pdeltap_KT;
		}
		
		/// <summary>
		/// With the standard flag, only type 1 yields a looked-up value; the others give 0.
		/// </summary>
		protected internal Single Standard_deltap_WUe(Boolean pStandard, Single pdeltap_WUe, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_WUe();
					default:
						return 0;
				}
			}
			return pdeltap_WUe;
		}

		/// <summary>
		/// With the standard flag, only type 1 yields a looked-up value; the others give 0.
		/// </summary>
		protected internal Single Standard_deltap_UeG(Boolean pStandard, Single pdeltap_UeG, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_UeG();
					default:
						return 0;
				}
			}
			return pdeltap_UeG;
		}

		/// <summary>
		/// With the standard flag, only type 1 yields a looked-up value; the others give 0.
		/// </summary>
		protected internal Single Standard_deltap_RSV(Boolean pStandard, Single pdeltap_RSV, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_RSV();
					default:
						return 0;
				}
			}
			return pdeltap_RSV;
		}
		
		/// <summary>
		/// Standard types 1 to 4 are looked up by type; every other type gives 0.
		/// </summary>
		protected internal Single Standard_deltap_WUeV(Boolean pStandard, Single pdeltap_WUeV, Int16 pType)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
					case 2:
					case 3:
					case 4:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_WUeV(pType);
					default:
						return 0;
				}
			}
			return pdeltap_WUeV;
		}

		/// <summary>
		/// Type 2 derives the valve loss from the already resolved WUeV loss at a ratio of 0.4/0.6.
		/// Example: 15 gives 10. Types 1 and 3 use the table.
		/// </summary>
		protected internal Single Standard_deltap_RV(Boolean pStandard, Single pdeltap_RV, Int16 pType, Single pdeltap_WUeV)
		{
			if (pStandard) 
			{
				switch (pType)
				{
					case 0:
						return 0;
					case 1:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_RV(pType);
					case 2:
						Single fry = 0.4f;
						return fry / (1 - fry) * pdeltap_WUeV;
					case 3:
						return this.theAdditionalInterfaces.theP7MethodParameters.Get_Standard_deltap_RV(pType);
					default:
						return 0;
				}
			}
			return pdeltap_RV;
		}

		/// <summary>
		/// Most circuit types double the given length. ColdWater uses building geometry, e.g. L 40,
		/// B 12, h_G 3, n_G 4 gives 2 × (40 + 6 + 12 + 10) = 136. Unlisted types give 0.
		/// </summary>
		protected internal Single Standard_L_max(Boolean pStandard, Single pL_max, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, Single pL, DIN18599Enumerations.P0Enums.CircuitType pCircuitType)
		{
			if (pStandard) 
			{
				switch (pCircuitType)
				{
					case DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC:
					case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
					case DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
						return 2 * pL;
					case	DIN18599Enumerations.P0Enums.CircuitType.ColdWater:

						// Formel: => L_max = 2 * (L + B/2 + h_G * sn_G + 10)

						return 2 * (pGeometry.fL + pGeometry.fB/2 + pGeometry.fh_G * pGeometry.sn_G + 10);
					case DIN18599Enumerations.P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
						return 2 * pL;							
					default:
						return 0;
				}
			}
			return pL_max;
		}

		/// <summary>
		/// Standard case example: hydraulic power 50 and ny below 4 give (1.25 + √4) × f_Adap 1.2 ×
		/// b 1 = 3.9, so power is 195. For ny from 4 to 40 a factor (1 + (ny²/(16·P))^0.4) is
		/// applied, and above 40 the result is 0. Non-positive hydraulic power always returns 0.
		/// </summary>
		protected internal Single Standard_P_Pump(Boolean pStandard, Single pP_Pump, Single pP_hydr, Single pf_Adap, Single pb, Single pny_cl)
		{
			if (pStandard && (pP_hydr > 0)) 
			{
				Single fe;
				if (pny_cl < 4)
					fe = (1.25F + (Single)Math.Pow(200 / pP_hydr, 0.5)) * pf_Adap * pb;
				else if ((pny_cl >= 4) && (pny_cl <= 40) && (pny_cl > 0))
				{
					fe = (1.25F + (Single)Math.Pow(200 / pP_hydr, 0.5)) * pf_Adap * pb;
					fe = fe * (1 + (Single)Math.Pow(Math.Pow(pny_cl, 2) / (16 * pP_hydr), 0.4));
				}
				else 
				{
					fe = 0;
				}
				return fe * pP_hydr;
			}

			if (pP_hydr <= 0)
				return 0;
			return pP_Pump;


		}
		#endregion

		#region RV
		/// <summary>
		/// Leaves pEmission and pOP unchanged; being virtual, a subclass can supply this
		/// calculation.
		/// </summary>
		protected internal virtual void CalculateEmissionFanColdWaterRV(DIN18599DataModel.P7Cooling.P7EmissionComponent pEmission,
																		DIN18599DataModel.P7Cooling.P7OperatingData pOP,
																		P0GeneralModel.DIN18599Building pBuilding)
		{

		}
		#endregion	
		#endregion
	}
}
