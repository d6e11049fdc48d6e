/*
 * Computes monthly generator results for a building energy model: boiler hot-water losses and
 * auxiliary energy, ventilation unit auxiliary energy, and, for heat pumps, electricity, backup
 * heat, environmental heat and seasonal performance factors for both hot water and heating. The
 * heat pump paths run a fixed chain of private steps. These steps write into the shared per-bin
 * result objects, into binDHW and into the component, so each step reads fields filled by the
 * steps before it. Rating data come through get_Data14825, either as type defaults or as the
 * generator's own data set. Warnings and errors go to the event interface when one is present.
 */
using System;
using System.Collections.Generic;

using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;

using DIN18599P58Calculator;
using BeldeRen;

using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P6ResidentialVentilation;

namespace SyraTia.P58Calculator2025
{
	/// <summary>
	/// Overrides the amendment-1 generation calculator; theAdditionalInterfaces, bLastIteration and
	/// helpers such as ParameterBoilerDHW, Standard_theta_t, Standard_eta_WUET, Standard_Phi_aux,
	/// Standard_Vdot_sek, CalcAirSourceTemperature, Get_m and Get_n come from the base class.
	/// </summary>
	internal class p58_generation_calc_2025 : P58CalculatorGenerationAmendment1
	{
		/// <summary>
		/// Hands the interfaces to the base class; every method here reads parameter tables and the
		/// event sink through theAdditionalInterfaces.
		/// </summary>
		protected internal p58_generation_calc_2025( AdditionalInterfaces pAdditionalInterfaces ) : base( pAdditionalInterfaces ) { }

		~p58_generation_calc_2025()
		{}

		/// <summary>
		/// Fills the boiler's monthly hot-water results: loss fQ_x, recoverable part fQ_I_x and
		/// auxiliary energy fQ_x_aux, from rated power, monthly hot-water output demand and days of
		/// use. ParameterBoilerDHW from the base class runs before any boiler field below is read.
		/// </summary>
		protected internal override void Calculate_Boiler_DHW( P58HeatGeneratorBoilerComponent pBoiler , P8OperatingData pOP )
		{
			ParameterBoilerDHW( pBoiler , pOP );

			// Combined boilers and a zero or negative fz use a fixed mean generator temperature of
			// 40; otherwise the mean weights 50 for fz hours and 40 for the rest of the day, e.g.
			// fz = 12 gives (600 + 480) / 24 = 45.
			if ( pBoiler.bCombinedBoiler || pOP.fz <= 0 )
			{
				pBoiler.ftheta_g_m = 40;
			}
			else
			{
				pBoiler.ftheta_g_m = ( 50 * pOP.fz + 40 * ( 24 - pOP.fz ) ) / 24; // Gleichung 13.3-4
			}
			// Months with no days of use, zero rated power or zero efficiency fail the guard and
			// keep whatever values their result fields already held.
			for ( short i = 0 ; i < 12 ; i++ )
			{
				if ( pBoiler.feta_k_Pn * pOP.Monthly[ i ].fd_nutz * pBoiler.fQdot_N > 0 )
				{
					// Daily full-load hours for hot water, e.g. a demand of 300 at a rated power
					// of 20 over 30 days of use gives 300 / (20 · 30) = 0.5 h per day.
					pBoiler.ft_w_100[ i ] = pOP.Monthly[ i ].fQ_w_outg / (pBoiler.fQdot_N * pOP.Monthly[ i ].fd_nutz); //Gleichung 13.3-6
					// The standby loss factor is scaled from fq_B70 by the excess of mean
					// generator temperature over the ambient temperature, divided by 50 and never
					// negative; e.g. 40 against 20 gives 0.4 · fq_B70, and a warmer ambient gives
					// 0.
					pBoiler.fq_B_theta_w[ i ] = pBoiler.fq_B70 * Math.Max( 0 , pBoiler.ftheta_g_m - pBoiler.AmbientTemperature.ftheta_i[ i ] )/50; //Gleichung 13.3-5

					// Standby loss per day over the hours the boiler is not at full load
					// (ft_nutz_d minus the full-load hours), converted with ff_HsHi.
					pBoiler.fQ_B_w[ i ] = pBoiler.fq_B_theta_w[ i ] * pBoiler.fQdot_N / pBoiler.feta_k_Pn_w * ( pOP.ft_nutz_d - pBoiler.ft_w_100[ i ] ) * pBoiler.ff_HsHi; //Gleichung 13.3-7

					// Loss for a full 24 h day at rated power, from the gap between ff_HsHi and
					// the hot-water efficiency.
					pBoiler.fQ_w_g_100[ i ] = ( pBoiler.ff_HsHi - pBoiler.feta_k_Pn_w ) / pBoiler.feta_k_Pn_w * pBoiler.fQdot_N * 24; // Gleichung 13.3-8

					// The month's loss adds full-load loss over the firing hours of every day of
					// use to standby loss on the days not covered by heating operation (fd_nutz
					// minus fd_h_rB, floored at zero).
					pBoiler.ResultsEnergy.fQ_x[ i ] = pBoiler.fQ_w_g_100[ i ] * pBoiler.ft_w_100[ i ] / 24 * pOP.Monthly[ i ].fd_nutz + pBoiler.fQ_B_w[ i ] * Math.Max( 0 , pOP.Monthly[ i ].fd_nutz - pOP.Monthly[ i ].fd_h_rB ); // Gleichung 13.3-9

					// Both output fields receive the same hot-water demand.
					pBoiler.fQ_outg_g[ i ] = pOP.Monthly[ i ].fQ_w_outg;
					pBoiler.fQ_outg_w_g[ i ] = pOP.Monthly[ i ].fQ_w_outg;

					// The recoverable share of the standby loss factor is 0.5 for atmospheric gas
					// boilers and 0.75 for all other boilers.
					if ( pBoiler.bAtmosphericGasBoiler )
					{
						pBoiler.fq_s_theta_w[ i ] = 0.5f * pBoiler.fq_B_theta_w[ i ];
					}
					else
					{
						pBoiler.fq_s_theta_w[ i ] = 0.75f * pBoiler.fq_B_theta_w[ i ];
					}

					// The recoverable loss uses the same split of hours as the total loss: standby
					// hours on non-heating days plus full-load hours on every day of use, times
					// the recoverable factor and rated power over efficiency.
					pBoiler.ResultsEnergy.fQ_I_x[ i ] = pBoiler.fq_s_theta_w[ i ] * pBoiler.fQdot_N / pBoiler.feta_k_Pn * ( ( pOP.ft_nutz_d - pBoiler.ft_w_100[ i ] ) * Math.Max( 0, pOP.Monthly[ i ].fd_nutz - pOP.Monthly[ i ].fd_h_rB ) + pBoiler.ft_w_100[ i ] * pOP.Monthly[ i ].fd_nutz );

					// Auxiliary energy is full-load electrical power during firing hours plus
					// standby power for the rest of the day, with the standby part counted only on
					// days outside heating operation.
					pBoiler.ResultsEnergy.fQ_x_aux[ i ] = pBoiler.fP_aux_Pn * pBoiler.ft_w_100[ i ] * pOP.Monthly[ i ].fd_nutz + pBoiler.fP_aux_P0 * ( 24 - pBoiler.ft_w_100[ i ] ) * Math.Max( 0 , pOP.Monthly[ i ].fd_nutz - pOP.Monthly[ i ].fd_h_rB );

					// A month with practically no demand has both losses zeroed, while its
					// auxiliary energy stays as computed.
					if ( pOP.Monthly[ i ].fQ_w_outg < 0.0001 )
					{
						pBoiler.ResultsEnergy.fQ_I_x[ i ] = 0;
						pBoiler.ResultsEnergy.fQ_x[ i ] = 0;
					}
				}
			}
		}

		/// <summary>
		/// Computes a ventilation unit's monthly auxiliary energy in three independent parts: fans,
		/// controls and electrical frost-protection preheating. Each part is set to zero for the
		/// whole year when its flag is off.
		/// </summary>
		protected internal override void CalculateRVSystem( P6RVSystemUnit pUnit , DIN18599Building pBuilding )
		{
			// The unit counts as decentral for the fan power lookup as soon as any related
			// heat-air circuit has no distribution; a null circuit list leaves the flag false.
			bool bOneCircuitHasNoDistribution = false;
			P6HeatAirCircuit[] lCircuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatAirRV( pUnit.strObjectID );

			if ( lCircuits != null )
			{
				foreach ( P6HeatAirCircuit lCircuit in lCircuits )
				{
					bOneCircuitHasNoDistribution = bOneCircuitHasNoDistribution || ( lCircuit.Distributions.Count == 0 );
				}
			}

			P5OperatingData lOP = pUnit.OperatingData;

			if ( pUnit.bCalculateAuxiliaryEnergyFans )
			{
				// ff_EWUET is stored on the unit: 0.2 for defrosting by preheating through a heat
				// exchanger, otherwise 0; the fan energy below does not read it.
				if ( pUnit.enumDefrostingOperation == (short)P6Enums.RVDefrostingOperation.PreheatingWithHeatExchanger ) 
				{
					pUnit.ff_EWUET = 0.2f;
				}
				else
				{
					pUnit.ff_EWUET = 0.0f;
				}

				// The specific fan power is either the table value for this system or the user
				// value, as Standard_p_el_Vent decides.
				pUnit.fp_el_Vent = this.Standard_p_el_Vent( 
					pUnit.bp_el_Vent_Standard,
					pUnit.fp_el_Vent,
					lOP.enRVSystem,
					bOneCircuitHasNoDistribution,
					lOP.RVConfiguration.bHeatPumpSinkAir,
					pUnit.bRVHeatExchanger,
					pUnit.enumFanType,
					lOP.RVConfiguration.sSystemAge );

				for ( short i = 0 ; i < 12 ; i++ )
				{
					// Ground-coupled and solar preheating factors raise the month's fan energy,
					// and the supply fan switch-off factor lowers it.
					pUnit.ff_gr_exch[ i ] = this.Standard_f_gr_exch( pUnit , i );
					pUnit.ff_sol_pan[ i ] = this.Standard_f_sol_pan( pUnit , i );
					pUnit.ff_sup_decr[ i ] = this.Standard_f_sup_decr( pUnit , i );
					float fTemp = 0f;

					// The larger of the mechanical supply flow and the exhaust flow drives the fan
					// energy.
					fTemp = (float)Math.Max( lOP.Monthly[ i ].fVdot_mech_mth , lOP.Monthly[ i ].fVdot_mech_ABL_mth );
					
					// e.g. factors 0.2, 0 and 0.152, fp_el_Vent 0.3, flow 120, ft_rv_mech_mth 30
					// and ft_rv_mech_day 24 give 1.048 · 0.3 · 120 · 30 · 24 / 1000 ≈ 27.16.
					pUnit.fQ_Vent_aux[ i ] = ( 1 + pUnit.ff_gr_exch[ i ] + pUnit.ff_sol_pan[ i ] - pUnit.ff_sup_decr[ i ] ) * pUnit.fp_el_Vent * fTemp * lOP.Monthly[ i ].ft_rv_mech_mth * lOP.ft_rv_mech_day / 1000;
				}
			}
			else
			{
				pUnit.fQ_Vent_aux.SetConstantValues( 0 );
			}

			if ( pUnit.bCalculateAuxiliaryEnergyControl )
			{
				for ( short i = 0 ; i < 12 ; i++ )
				{
					// Control energy is the controller's electrical power times the month's
					// operating days and daily hours, divided by 1000.
					pUnit.fQ_Reg_aux[ i ] = pUnit.fP_el_Reg * lOP.Monthly[ i ].ft_rv_mech_mth * lOP.ft_rv_mech_day / 1000;
				}
			}
			else
			{
				pUnit.fQ_Reg_aux.SetConstantValues( 0 );
			}

			if ( pUnit.bElectricalPreheating )
			{
				float[ ] frnFrostPrevention = new float[ 12 ];

				// The monthly frost-protection factors depend only on the activation temperature,
				// and they are copied onto the unit in the loop below.
				frnFrostPrevention = theAdditionalInterfaces.theP6MethodParameters.Get_F_Gt_Vorw( pUnit.ftheta_ActivationFrostPrevention );

				for ( short i = 0 ; i < 12 ; i++ )
				{
					pUnit.fF_Gt_Vorw[ i ] = frnFrostPrevention[ i ];

					// Preheating energy is proportional to the mechanical air flow, the constant
					// 0.34 and the month's factor, divided by 1000.
					pUnit.fQ_Vorw_aux[ i ] = lOP.Monthly[ i ].fVdot_mech_mth * 0.34f * pUnit.fF_Gt_Vorw[ i ] / 1000;
				}
			}
			else
			{
				pUnit.fQ_Vorw_aux.SetConstantValues( 0 );
			}
		}

		/// <summary>
		/// Returns the tabulated fan power when the standard flag is set, keyed by system type,
		/// decentral flag, heat pump sink, heat recovery, fan type and system age; otherwise
		/// returns the given input unchanged.
		/// </summary>
		protected internal override float Standard_p_el_Vent( bool pStandard , float pInput , P6Enums.RVSystem pSystemType , bool bDecentral , bool pHeatPump , bool pHeatRecovery , short pFanType , short pSystemAge )
		{
			if ( pStandard )
			{
				return theAdditionalInterfaces.theP6MethodParameters.Get_p_el_Vent_rv_2025( pSystemType , bDecentral , pHeatPump , pHeatRecovery , pFanType , pSystemAge );
			}
			else
			{
				return pInput;
			}
		}

		// Mehrfachfunktion P6_RV_Systemunit Hinterlegung eines Standardkennwerts für den Faktor f_gr_exch - Vorwärmung erdgekoppelt
		private float Standard_f_gr_exch( P6RVSystemUnit pUnit , short pMonth )
		{
			// Ground-coupled exchangers give 0.2 in every month; with bypass the factor drops to 0
			// for month indices 3 to 9, the fourth to tenth month. No preheating and every other
			// type give 0.
			switch ( pUnit.enPreheatingType )
			{
				case P6Enums.RVPreheatingType.None:
					return 0;

				case P6Enums.RVPreheatingType.GroundCoupledHeatExchanger:
					return 0.2f;

				case P6Enums.RVPreheatingType.GroundCoupledHeatExchangerWithBypass:
					if ( ( pMonth >= 3 && pMonth <= 9 ) )
					{
						return 0;
					}
					else
					{
						return 0.2f;
					}

				default:
					return 0f;
			}
		}

		// Mehrfachfunktion P6_RV_Systemunit Hinterlegung eines Standardkennwerts für den Faktor f_sup_decr - Abschaltung Zuluftventilator
		private float Standard_f_sup_decr( P6RVSystemUnit pUnit , short pMonth )
		{
			// Month indices 3 to 9 get no supply fan correction. In the other months the mode
			// decides: 0.152 for the standard boundary and above −6, 0.076 for its reduced
			// variant, 0.01 and 0.005 below −6, and 0 for the lower boundaries.
			if ( ( pMonth >= 3 && pMonth <= 9 ) )
			{
				return 0;
			}
			else
			{
				// The stored short is cast to the enum, so an unknown value falls to the default
				// and returns 0.
				switch ( (P6Enums.RVSwitchOffSupplyFan)pUnit.enumSwitchOffSupplyFan )
				{
					case P6Enums.RVSwitchOffSupplyFan.NoCorrection:
						return 0;

					// gleiche FaktorWerte für zwei unterschiedliche Grenzen der Normaussentemperatur
					case P6Enums.RVSwitchOffSupplyFan.StandardBoundary:
					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureAboveMinus6:
						return 0.152f;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus6:
						return 0.01f;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus9:
						return 0;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus12:
						return 0;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureAboveMinus6Reduced:
						return 0.076f;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus6Reduced:
						return 0.005f;

					case P6Enums.RVSwitchOffSupplyFan.OutdoorTemperatureBelowMinus9Reduced:
						return 0;

					default:
						return 0;
				}
			}
		}

		// Mehrfachfunktion P6_RV_Systemunit Hinterlegung eines Standardkennwerts für den Faktor ff_sol_pan - Vorwärmung Solar
		private float Standard_f_sol_pan( P6RVSystemUnit pUnit , short pMonth )
		{
			// Solar air heating gives 0.2 all year, or only outside month indices 3 to 9 when it
			// has a bypass; every other preheating type, including ground brine exchangers, gives
			// 0.
			switch ( pUnit.enPreheatingType )
			{
				case P6Enums.RVPreheatingType.SolarAirHeat:
					return 0.2f;

				case P6Enums.RVPreheatingType.SolarAirHeatWithBypass:
					if ( ( pMonth >= 3 && pMonth <= 9 ) )
					{
						return 0;
					}
					else
					{
						return 0.2f;
					}

				case P6Enums.RVPreheatingType.None:
				case P6Enums.RVPreheatingType.GroundBrineHeatExchanger:
				default:
					return 0;
			}
		}

		/// <summary>
		/// Computes the hot-water side of a heat pump for each month in several stages: source
		/// temperatures, capacity and COP at the hot-water sink, the backup share set by the
		/// maximum flow temperature, the split into single and combined operation, and then
		/// electricity, auxiliary energy and the seasonal performance factor. Each stage writes
		/// binDHW and component fields that later stages read, so the order of the calls must be
		/// kept.
		/// </summary>
		protected internal override void Calculate_HeatPump_DHW( P58HeatGeneratorHeatPumpComponent pHeatPump , P8OperatingData pOP , DIN18599Building pBuilding )
		{
			P58HeatGeneratorHeatPump Type = (P58HeatGeneratorHeatPump)pHeatPump.Generator;
			// Four bins are assumed; DetermineOperatingConditions sets the same count again.
			pHeatPump.sn_bin = 4;
			pHeatPump.binDHW.Reset();

			P5OperatingData lHeatingOP = null;
			// Heating operating data is read only when a hot-water unit is linked; otherwise null
			// flows into the operating condition steps, which then use 60 °C as the flow
			// temperature at -10 °C, and into the power step, which then has no heating load.
			if ( pHeatPump.LinkedDHWUnit != null )
			{
				lHeatingOP = pBuilding.GetUnitHeating( pHeatPump.strParentUnitID ).OperatingData;
			}

			//Wärmebedarf
			for ( int i = 0 ; i < 12 ; i++ )
			{
				// The hot-water demand is copied before the power step, which reads month index 0
				// of it when sizing the heat pump.
				pHeatPump.fQ_outg_w_g[ i ] = pOP.Monthly[ i ].fQ_w_outg;
			}

			//Betriebsbedingungen
			DetermineOperatingConditions( pHeatPump , lHeatingOP , pBuilding );

			// fHH_t is loaded from the method parameters for the arguments 50 and 50; it divides
			// the run times below, and CalculateOperatingLimits replaces it in the heating path.
			pHeatPump.fHH_t.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_n_theta_x( 50 , 50 ) );

			//Quelltemperaturen
			if ( Type.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToAir || Type.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater )
			{
				for ( short i = 0 ; i < 12 ; i++ )
				{
					pHeatPump.AirSourceTemperature.ft_h[ i ] = pOP.Monthly[ i ].ft_x;
				}
				// The month's ft_x values are stored into AirSourceTemperature before the base
				// method receives that whole object.
				CalcAirSourceTemperature( pHeatPump.AirSourceTemperature , pBuilding , pHeatPump.bAirSourceIsOutsideTemperature );

				if ( pHeatPump.bHeatExchangerBeforeHeatPump )
				{
					//Lufteinlasstemperatur vor der El-WP
					pHeatPump.feta_WUET = Standard_eta_WUET( pHeatPump.beta_WUET_Standard , pHeatPump.feta_WUET , pHeatPump.bGroundAirHeatExchange );

					for ( short i = 0 ; i < 12 ; i++ )
					{
						// An upstream heat exchanger moves the inlet air from the source
						// temperature toward the outside temperature by its efficiency, e.g.
						// source 20, outside 0 and efficiency 0.8 give 20 − 20 · 0.8 = 4. The
						// result replaces the source temperature in place.
						pHeatPump.ftheta_Fortluft[ i ] = pHeatPump.AirSourceTemperature.ftheta_i[ i ] - ( pHeatPump.AirSourceTemperature.ftheta_i[ i ] - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[ i ] ) * pHeatPump.feta_WUET[ i ];
						pHeatPump.AirSourceTemperature.ftheta_i[ i ] = pHeatPump.ftheta_Fortluft[ i ];
					}
				}

				// binDHW receives the final monthly source temperatures, including any heat
				// exchanger correction.
				pHeatPump.binDHW.ftheta_source_i.ImportFloatArray( pHeatPump.AirSourceTemperature.ftheta_i.fValues );
			}
			else
			{
				// GetSourceTemperature gets null heating data here, so its reference temperatures
				// come from the hot-water operating data.
				pHeatPump.binDHW.ftheta_source_i = GetSourceTemperature( pHeatPump , null , pOP );
			}

			// lHeatingOP may be null here. With standard or relative data the power step then
			// sizes the pump without heating load, and it sets Phi_gen_sng_corr and
			// Phi_gen_combi_corr from bin index 2.
			DetermineOperatingTimePower( pHeatPump , lHeatingOP );

			// The COP step needs the source temperatures and the hot-water capacities set above.
			Calculate_COP_DHW( pHeatPump );

			//Summenmäßige Deckung des Warmwasserwärmebedarfs
			if ( pOP.ftheta_w_m < 0.0001 )
			{
				// A mean storage temperature of about zero is treated as unset; it is replaced by
				// the standard value, which is written back into the operating data.
				pOP.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage_2018( true );
			}

			// The hot-water target temperature is 5 above the mean storage temperature.
			float ftheta_m1 = pOP.ftheta_w_m + 5;

			float ftheta_k = theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();

			// A backup share is computed only when the target exceeds ftheta_k; otherwise
			// fQ_w_outg_bu and fp_bu_w keep their earlier values.
			if ( ( ftheta_m1 - ftheta_k ) > 0 )
			{
				for ( short i = 0 ; i < 12 ; i++ )
				{
					float ftheta_get_VL = get_Data14825( pHeatPump ).fTheta_VL_WTOL;

					// The part of the demand above the maximum flow temperature WTOL goes to the
					// backup, e.g. target 60, WTOL 55 and ftheta_k 10 give (60 − 55) / (60 − 10) =
					// 0.1 of the demand. A WTOL of 60 or more gives 0.
					pHeatPump.fQ_w_outg_bu[ i ] = pOP.Monthly[ i ].fQ_w_outg * ( ( ftheta_m1 - Math.Min( ftheta_get_VL , ftheta_m1 ) ) / ( ftheta_m1 - ftheta_k ) );



					if ( pOP.Monthly[ i ].fQ_w_outg > 0 )
					{
						// fQ_w_f_bu_t is recomputed further down in this method, so the value
						// added here is the one left on the component by an earlier run.
						pHeatPump.fp_bu_w[ i ] = ( pHeatPump.fQ_w_outg_bu[ i ] + pHeatPump.fQ_w_f_bu_t[ i ] ) / pOP.Monthly[ i ].fQ_w_outg;
					}
					else
					{
						pHeatPump.fp_bu_w[ i ] = 0;
					}
				}
			}


			for ( short i = 0 ; i < 12 ; i++ )
			{
				// Maximum hot-water run time in the month is the share of fHH_t not blocked by
				// off-times, over all days of use, e.g. fHH_t 744, t_off_hp 62 and 31 days give
				// 682 · 31 · 24 / 744 = 682 h.
				pHeatPump.binDHW.t_op_max[ i ] = ( pHeatPump.fHH_t[ i ] - pHeatPump.t_off_hp[ i ] ) * pOP.Monthly[ i ].fd_nutz * 24 / pHeatPump.fHH_t[ i ];

				// In blocked combined operation hot water first goes to combined operation. Hours
				// are shifted into single operation only when combined operation alone would need
				// more than t_op_max.
				if ( pHeatPump.bCombinedHeatPump && pHeatPump.enumCombinedOperation == (short)P8Enums.HpCombinedOperation.Blocked )
				{
					pHeatPump.binDHW.t_w_gen_op_combi[ i ] = ( pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ] ) / pHeatPump.binDHW.Phi_gen_combi_corr[ i ];

					float sum = 0;
					// The combined run time is bounded by the sum of the bins' combined limits; a
					// sum of about zero is replaced by a full 31-day month, 744 h.
					for ( short isnbin = 0 ; isnbin < pHeatPump.sn_bin ; isnbin++ )
					{
						sum += pHeatPump.bin[ isnbin ].t_gen_op_combi_max_i[ i ];
					}
					if ( sum <= 0.0001f )
					{
						sum = 31f * 24f;
					}

					if ( pHeatPump.binDHW.t_w_gen_op_combi[ i ] > pHeatPump.binDHW.t_op_max[ i ] )
					{
						float combiCalc;

						// This solves demand = Phi_sng · t_op_max + (Phi_combi − Phi_sng) ·
						// t_combi for t_combi, and the result is then clamped between 0 and the
						// bin limit sum.
						combiCalc = ( pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ] - pHeatPump.binDHW.Phi_gen_sng_corr[ i ] * pHeatPump.binDHW.t_op_max[ i ] ) / ( pHeatPump.binDHW.Phi_gen_combi_corr[ i ] - pHeatPump.binDHW.Phi_gen_sng_corr[ i ] );
						
						pHeatPump.binDHW.t_w_gen_op_combi[ i ] = Math.Min( Math.Max( combiCalc , 0 ) , sum );
					}

					// Single operation covers whatever combined operation leaves. Tiny or negative
					// results become 0, and the time is capped at t_op_max.
					float altCalc = ( pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ] - pHeatPump.binDHW.Phi_gen_combi_corr[ i ] * pHeatPump.binDHW.t_w_gen_op_combi[ i ] ) / pHeatPump.binDHW.Phi_gen_sng_corr[ i ];
					if ( altCalc < 0.0001f )
					{
						altCalc = 0;
					}
					pHeatPump.binDHW.t_w_gen_op_sng[ i ] = Math.Min( altCalc , pHeatPump.binDHW.t_op_max[ i ] );
				}
				else
				{
					// Without blocked combined operation, all hot water is made in single
					// operation, capped at t_op_max. The heat that this time cannot deliver is
					// kept in fQ_w_f_bu_t, and amounts below 0.005 are dropped.
					pHeatPump.binDHW.t_w_gen_op_sng[ i ] = Math.Min( ( pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ] ) / pHeatPump.binDHW.Phi_gen_sng_corr[ i ] , pHeatPump.binDHW.t_op_max[ i ] );
					pHeatPump.binDHW.t_w_gen_op_combi[ i ] = 0;
					pHeatPump.fQ_w_f_bu_t[ i ] = Math.Max( 0 , pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ] - pHeatPump.binDHW.Phi_gen_sng_corr[ i ] * pHeatPump.binDHW.t_w_gen_op_sng[ i ] - pHeatPump.binDHW.Phi_gen_combi_corr[ i ] * pHeatPump.binDHW.t_w_gen_op_combi[ i ] );

					if ( pHeatPump.fQ_w_f_bu_t[ i ] < 0.005 )
					{
						pHeatPump.fQ_w_f_bu_t[ i ] = 0;
					}
				}

				// The total hot-water run time is stored twice: in binDHW.ft_i and in ft_ON_w_aux,
				// which drives the primary auxiliary energy.
				pHeatPump.binDHW.ft_i[ i ] = pHeatPump.binDHW.t_w_gen_op_sng[ i ] + pHeatPump.binDHW.t_w_gen_op_combi[ i ];
				pHeatPump.ft_ON_w_aux[ i ] = pHeatPump.binDHW.t_w_gen_op_sng[ i ] + pHeatPump.binDHW.t_w_gen_op_combi[ i ];
			}

			//Stromverbrauch
			pHeatPump.fQ_w_g.Reset();
			pHeatPump.fQ_outg_w_WP.Reset();
			for ( short i = 0 ; i < 12 ; i++ )
			{
				// Electric drives divide each mode's heat by its COP. Gas-engine drives take the
				// demand times 1 − fp_rd_mot, less fk_rd_g times the auxiliary energy, divide it
				// by the COP and convert with ff_HsHi. Any other drive leaves fQ_w_f_1 as it was.
				switch ( Type.enumHeatPumpDrive )
				{
					case (short)P58Enums.HpHeatPumpDrive.ElectricDriven:
						pHeatPump.fQ_w_f_1[ i ] = ( pHeatPump.binDHW.Phi_gen_sng_corr[ i ] * pHeatPump.binDHW.t_w_gen_op_sng[ i ] / pHeatPump.binDHW.fCOP_sin_i[ i ] + pHeatPump.binDHW.Phi_gen_combi_corr[ i ] * pHeatPump.binDHW.t_w_gen_op_combi[ i ] / pHeatPump.binDHW.fCOP_combi_i[ i ] );
						break;

					case (short)P58Enums.HpHeatPumpDrive.GasEngineDriven:
						// ResultsEnergyDHW.fQ_x_aux is only written near the end of this method,
						// so here it still holds the auxiliary energy of an earlier run.
						pHeatPump.fQ_w_f_1[ i ] = ( ( 1 - Type.fp_rd_mot ) * pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fk_rd_g * pHeatPump.ResultsEnergyDHW.fQ_x_aux[ i ] ) / pHeatPump.binDHW.fCOP_sin_i[ i ] * pHeatPump.ff_HsHi;
						break;
				}

				// The heat pump's own output excludes the backup share.
				pHeatPump.fQ_outg_w_WP[ i ] = pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ];
			}

			//Nebenstromverbrauch
			CalculateHeatPumpAuxDHW( pHeatPump , pOP , pBuilding , Type );

			float SumQualifiedOutputWater = 0;
			float SumQualifiedPowerWater = 0;

			for ( short i = 0 ; i < 12 ; i++ )
			{
				//bivalenter Betrieb
				pHeatPump.fQ_w_outg_bu[ i ] = pOP.Monthly[ i ].fQ_w_outg * pHeatPump.fp_bu_w[ i ];
				pHeatPump.fQ_w_outg_bu.AddUp();

				// An integrated backup heater needs exactly as much final energy as it delivers. A
				// monovalent pump with any backup output is also given such a heater, and the
				// warning is raised only for month index 0 in the last iteration.
				if ( pHeatPump.bIntegratedBackupSystemDHW )
				{
					pHeatPump.fQ_w_f_bu[ i ] = pHeatPump.fQ_w_outg_bu[ i ];
				}
				else if ( !pHeatPump.bBivalentOperationDHW && pHeatPump.fQ_w_outg_bu.fValue > 0.0001f )
				{
					pHeatPump.fQ_w_f_bu[ i ] = pHeatPump.fQ_w_outg_bu[ i ];
					if ( bLastIteration && i == 0 && theAdditionalInterfaces.theEvents != null )
					{
						theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID , pHeatPump.strObjectID , pHeatPump.strName , (short)30 , "P58_Calculator_Warning_0003" , "Wärmepumpe: monovalenter Betrieb reicht nicht aus (TWW). Bitte prüfen Sie die obere Temperaturgrenze, die Leistung der Wärmepumpe und die Sperrzeiten, oder welchseln Sie in bivalenten Betrieb. Es wird zur korrekten Berechnung ein Heizstab angenommen." );
					}
				}

				// Final energy is compressor energy plus backup energy; environmental heat is the
				// pump's output minus that final energy plus fQ_w_g.
				pHeatPump.fQ_w_f[ i ] = pHeatPump.fQ_w_f_1[ i ] + pHeatPump.fQ_w_f_bu[ i ];
				pHeatPump.fQ_w_in[ i ] = pHeatPump.fQ_outg_w_WP[ i ] - pHeatPump.fQ_w_f[ i ] + pHeatPump.fQ_w_g[ i ];

				//SPF-Berechnung
				if ( pHeatPump.fQ_w_f[ i ] + pHeatPump.fQ_w_g_aux[ i ] > 0 )
				{
					float lQualifiedOutput;
					// Bivalent operation with a separate backup counts only the pump's own output;
					// otherwise the whole demand is set against the energy, which then includes
					// the backup.
					if ( pHeatPump.bBivalentOperationDHW && !pHeatPump.bIntegratedBackupSystemDHW )
					{
						lQualifiedOutput = pOP.Monthly[ i ].fQ_w_outg - pHeatPump.fQ_w_outg_bu[ i ];
					}
					else
					{
						lQualifiedOutput = pOP.Monthly[ i ].fQ_w_outg;
					}
					// e.g. an output of 80 over 30 of final energy and 2 of auxiliary energy gives
					// 80 / 32 = 2.5. Months without any energy input are left out of both sums.
					pHeatPump.fSPF_w[ i ] = lQualifiedOutput / ( pHeatPump.fQ_w_f[ i ] + pHeatPump.fQ_w_g_aux[ i ] );
					SumQualifiedOutputWater += lQualifiedOutput;
					SumQualifiedPowerWater += pHeatPump.fQ_w_f[ i ] + pHeatPump.fQ_w_g_aux[ i ];
				}

				pHeatPump.ResultsEnergyDHW.fQ_x[ i ] = pHeatPump.fQ_w_g[ i ];
				pHeatPump.ResultsEnergyDHW.fQ_x_aux[ i ] = pHeatPump.fQ_w_g_aux[ i ];

				pHeatPump.ResultsEnergyDHW.fQ_I_x[ i ] = pHeatPump.fQ_w_g[ i ];

				// auf den Ausgang bezogener Wärmebedarf
				pHeatPump.fQ_outg_g[ i ] += pOP.Monthly[ i ].fQ_w_outg;
				pHeatPump.fQ_outg_w_g[ i ] = pOP.Monthly[ i ].fQ_w_outg;
			}
			pHeatPump.ft_ON_w_aux.AddUp();

			if ( SumQualifiedPowerWater > 0 )
			{
				// The annual SPF is the ratio of the sums, so each month weighs by its energy and
				// does not count equally.
				pHeatPump.fSPF_w.fValue = SumQualifiedOutputWater / SumQualifiedPowerWater;
			}

			// The component's totals are built once all monthly fields are set.
			pHeatPump.AddUp();
		}

		/// <summary>
		/// Primary circuit auxiliary energy for hot water is pump power times hot-water run time.
		/// Air-to-water units get no primary pump power; other types use Standard_Phi_aux with the
		/// flow from Standard_Vdot_prim, which receives no operating data here.
		/// </summary>
		protected override void CalculateHeatPumpAuxDHW( P58HeatGeneratorHeatPumpComponent pHeatPump , P8OperatingData pOP , DIN18599Building pBuilding , P58HeatGeneratorHeatPump lType )
		{
			lType.fVdot_prim = Standard_Vdot_prim( pHeatPump , lType , null );

			if ( lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater )
			{
				lType.fPhi_prim_aux = 0;
			}
			else
			{
				lType.fPhi_prim_aux = this.Standard_Phi_aux( lType.bPhi_prim_aux_Standard , lType.fPhi_prim_aux , lType.fdeltap_prim , lType.fVdot_prim , lType.feta_aux );
			}

			for ( short i = 0 ; i < 12 ; i++ )
			{
				pHeatPump.fQ_w_g_aux[ i ] = lType.fPhi_prim_aux * pHeatPump.ft_ON_w_aux[ i ];
			}
		}

		/// <summary>
		/// The standard primary flow is fPhi_hp_biv divided by 3.33 for brine-to-water and by 3.49
		/// for every other type, e.g. 10 gives about 3.00 and 2.87. Without the standard flag the
		/// stored flow is returned. The operating data argument is not read.
		/// </summary>
		protected internal override float Standard_Vdot_prim( P58HeatGeneratorHeatPumpComponent pPump , P58HeatGeneratorHeatPump lType , P5OperatingData pOP )
		{
			if ( lType.bVdot_prim_Standard )
			{
				if ( lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.BrineToWater )
				{
					return pPump.fPhi_hp_biv / 3.33f;
				}
				else
				{
					return pPump.fPhi_hp_biv / 3.49f;
				}
			}
			else
			{
				return lType.fVdot_prim;
			}
		}

		// Berechnung der COP-Werte der Trinkwassererwärmung
		private void Calculate_COP_DHW( P58HeatGeneratorHeatPumpComponent pHeatPump )
		{
			// Scales point C's COP from the mTn row by a Carnot ratio between its reference
			// temperatures and the hot-water conditions. The sink is fixed at 60, and a 10 K
			// approach is added on the sink side and subtracted on the source side.
			for ( short i = 0 ; i < 12 ; i++ )
			{
				float ftheta_sink = 60;
				float deltaTheta = 10;

				float S_t_OH = pHeatPump.binDHW.ftheta_source_i[ i ] - deltaTheta;
				float S_t_HG = ftheta_sink + deltaTheta;

				float S_COP_ref = get_Data14825( pHeatPump ).GetDatapoint_mTn( "C" ).fCOP;
				float S_T_VL = get_Data14825( pHeatPump ).GetDatapoint_mTn( "C" ).fTheta_source - deltaTheta;
				float S_T_HG = get_Data14825( pHeatPump ).GetDatapoint_mTn( "C" ).fTheta_sink + deltaTheta;

				// e.g. point C at source 2 and sink 35 (−8 and 45 with the approach) and a month
				// source of 5 (−5 and 70) give 343.15 · 53 / 318.15 / 75 ≈ 0.762 times the
				// reference COP.
				float fCarnotRatio = ToKelvin( S_t_HG ) * ( S_T_HG - S_T_VL ) / ToKelvin( S_T_HG ) / ( S_t_HG - S_t_OH );
				// Single and combined operation get the same COP, and both electrical powers come
				// from the hot-water capacity that DetermineOperatingTimePower set.
				pHeatPump.binDHW.fCOP_sin_i[ i ] = pHeatPump.binDHW.fCOP_combi_i[ i ] = S_COP_ref * fCarnotRatio;

				pHeatPump.binDHW.P_gen_combi[ i ] = pHeatPump.binDHW.P_gen_sng[ i ] = pHeatPump.binDHW.Phi_gen_sng_corr[ i ] / pHeatPump.binDHW.fCOP_sin_i[ i ];
			}
		}

		// Umrechnung der Temperatur in Kelvin
		private float ToKelvin( float theta )
		{
			// Adds 273.15, e.g. 20 becomes 293.15.
			return 273.15f + theta;
		}

		/// <summary>
		/// Computes the heating side of a heat pump per month and bin. It sets the sink and source
		/// flags, deducts integrated storage losses from the demand, and runs the chain from
		/// operating conditions to part-load COP. It then turns the bin outputs into electricity,
		/// backup heat, environmental heat and the seasonal performance factor.
		/// </summary>
		protected internal override void Calculate_HeatPump_heating( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , DIN18599Building pBuilding )
		{
			P58HeatGeneratorHeatPump Type = (P58HeatGeneratorHeatPump)pHeatPump.Generator;
			Utilities.GetDaysPerMonth( );

			List<P58Enums.HpHeatPumpType> listSponseringTypes;

			// The three lists set the sink and source flags on pOP.Configuration, which later
			// steps read; a type can appear in more than one list, e.g. air-to-water has both a
			// water sink and an air source.
			listSponseringTypes = new List<P58Enums.HpHeatPumpType>( ) { P58Enums.HpHeatPumpType.AirToWater, P58Enums.HpHeatPumpType.WaterToWater, P58Enums.HpHeatPumpType.BrineToWater, P58Enums.HpHeatPumpType.DXToWater, P58Enums.HpHeatPumpType.ExhaustToWater };

			var sponsorLuftwasser = new List<P58Enums.HpHeatPumpType>( ) { P58Enums.HpHeatPumpType.AirToAir, P58Enums.HpHeatPumpType.WaterToDX, P58Enums.HpHeatPumpType.BrineToDX };

			var sponsorLuftQuellMenge = new List<P58Enums.HpHeatPumpType>( ) { P58Enums.HpHeatPumpType.AirToAir, P58Enums.HpHeatPumpType.AirToWater, P58Enums.HpHeatPumpType.DXToWater, P58Enums.HpHeatPumpType.ExhaustToWater };

			pOP.Configuration.bHeatPumpSinkIsWaterBasedDistributionSystem = listSponseringTypes.Contains( (P58Enums.HpHeatPumpType)Type.enumHeatPumpType );

			pOP.Configuration.bHeatPumpSinkIsAir = sponsorLuftwasser.Contains( (P58Enums.HpHeatPumpType)Type.enumHeatPumpType );

			pOP.Configuration.bHeatPumpSourceIsAir = sponsorLuftQuellMenge.Contains( (P58Enums.HpHeatPumpType)Type.enumHeatPumpType );

			// Every control type other than on/off counts as controllable.
			pOP.Configuration.bHeatPumpIsControllable = Type.enumControlTypeHeatPump != (short)P8Enums.emplHeatPumpControlType.OnOff;

			P58StorageComponent pStoreage;

			P58ResultsComponent result = new P58ResultsComponent( );
			// Storage losses are taken over only for an integrated heating storage whose losses
			// are standard and not external data.
			if ( pHeatPump.bIntegratedStorageHeating && !pHeatPump.bQ_h_s_ExternalData && pHeatPump.bQ_h_s_Standard )
			{
				pStoreage = pHeatPump.LinkedStorageHeating;


				if ( pStoreage == null && theAdditionalInterfaces.theEvents != null )
				{
					theAdditionalInterfaces.theEvents.TriggerError( pBuilding.strObjectID , pHeatPump.strObjectID , pHeatPump.strName , (short)11 , "P58_DataModel_Error_0012" , true );
				}

				pStoreage = pHeatPump.LinkedStorageHeating;
				// Without a linked storage the error above is raised and its losses are skipped.
				for ( short i = 0 ; pStoreage != null && i < 12 ; i++ )
				{
					// The storage's monthly losses and auxiliary energy are copied, and the losses
					// are subtracted from the heating demand in pOP itself, so every later step
					// and every caller sees the reduced demand.
					pHeatPump.fQ_h_s[ i ] = pStoreage.ResultsEnergy.fQ_x[ i ];
					result.fQ_x_aux[ i ] = pStoreage.ResultsEnergy.fQ_x_aux[ i ];

					// der Nutzenergiebedarf des Monats wird um die Verluste des Speichers gekürzt
					pOP.Monthly[ i ].fQ_x_outg -= pHeatPump.fQ_h_s[ i ];
				}

				// The storage's own energy results are cleared once copied; with no linked storage
				// the null-conditional skips the call.
				pStoreage?.ResultsEnergy.Reset( );
			}

			// From here the order matters: each step reads what the ones before wrote. The
			// sequence is temperatures, capacities, COP and capacity corrections, part load,
			// source and sink temperatures, bin hours and weights, COP, run times, and part-load
			// COP.
			DetermineOperatingConditions( pHeatPump , pOP , pBuilding );

			//Heizzeit
			DetermineOperatingTimePower( pHeatPump , pOP );

			CalculateTemperatureFactor( pHeatPump , pOP );

			CalculateRadiator( pHeatPump , pOP );

			CalculateOperatingRatio( pHeatPump , pOP );

			CalculateSourceTemperature( pHeatPump , pOP , pBuilding );

			CalculateHeatPumpTemperature( pHeatPump , pOP );

			CalculateOperatingLimits( pHeatPump , pOP , Type );

			Calculate_COP_h( pHeatPump , pOP );

			//Aufteilung der Heizzeit
			Calculate_Time_of_Operation_h( pHeatPump , pOP , Type );

			Calculate_flaws_h( pHeatPump , pOP , Type );

			Calculate_fFC_h( pHeatPump , pOP );

			// Stromverbrauch
			pHeatPump.fQ_outg_h_g.Reset( );
			pHeatPump.fQ_h_g.Reset( );

			// Heat delivered by the pump is the sum, over bins, of single and combined output.
			for ( short imon = 0 ; imon < 12 ; imon++ )
			{
				for ( short iBin = 0 ; iBin < pHeatPump.sn_bin ; iBin++ )
				{
					P58ResultsHeatPumpPerBin BinRes = pHeatPump.bin[ iBin ];

					pHeatPump.fQ_outg_h_g[ imon ] += BinRes.fQ_h_outg_combi_i[ imon ] + BinRes.fQ_h_outg_sng[ imon ];
				}
			}

			// Nichtstromgebundene Gasenergie

			if ( Type.enumHeatPumpDrive == (short)P58Enums.HpHeatPumpDrive.GasEngineDriven )
			{
				// Gas-engine pumps take ff_HsHi from their own energy source, or from the
				// building's heating source as default.
				P1EnergySource lEnergySource = pBuilding.GetEnergySourceOrDefault( pHeatPump.strEnergySource , pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating );
				pHeatPump.ff_HsHi = lEnergySource.ff_HS_HI;
			}

			// Auxiliary energy is computed before the final energy loop because that loop
			// subtracts the recovered auxiliary energy W_h_gen.
			CalculateHeatPumpAuxHeating( pHeatPump , pOP , Type );

			pHeatPump.fQ_h_f_1.Reset( );
			pHeatPump.fQ_outg_h_WP.Reset( );
			for ( short iBin = 0 ; iBin < pHeatPump.sn_bin ; iBin++ )
			{
				P58ResultsHeatPumpPerBin binRes = pHeatPump.bin[ iBin ];
				for ( short imon = 0 ; imon < 12 ; imon++ )
				{
					float fOperatingTimeSum;
					fOperatingTimeSum = binRes.t_gen_op_combi[ imon ] + binRes.t_h_gen_op_sng_cor[ imon ] + binRes.t_w_gen_op_sng_cor[ imon ];

					float fOperatingTimeRatio = 0;

					if ( fOperatingTimeSum > 0 )
					{
						// fOperatingTimeRatio splits the recovered auxiliary energy between single
						// and combined operation by the bin's combined limit over its total run
						// time.
						fOperatingTimeRatio = binRes.t_gen_op_combi_max_i[ imon ] / fOperatingTimeSum;
					}


					if ( binRes.ft_i[ imon ] > 0 )
					{
						// A bin's final energy is its single output plus half its combined output,
						// each less its part of the recovered auxiliary energy, divided by the
						// part-load COP. Bins without hours give 0.
						binRes.fQ_h_f_1_i[ imon ] =
							( binRes.fQ_h_outg_sng[ imon ]
							- ( 1 - fOperatingTimeRatio ) * pHeatPump.fk_rd_g * binRes.W_h_gen[ imon ] ) / binRes.fCOP_pint[ imon ]
							+ ( binRes.fQ_h_outg_combi_i[ imon ] / 2
							- fOperatingTimeRatio * pHeatPump.fk_rd_g * binRes.W_h_gen[ imon ] ) / binRes.fCOP_pint[ imon ];
					}
					else
					{
						binRes.fQ_h_f_1_i[ imon ] = 0;
					}

					if ( Type.enumHeatPumpDrive == (short)P58Enums.HpHeatPumpDrive.GasEngineDriven || Type.enumHeatPumpDrive == (short)P58Enums.HpHeatPumpDrive.AbsorptionHeatPump )
					{
						// Gas-engine and absorption drives convert with ff_HsHi and divide by 1 +
						// fp_rd_mot, e.g. 1.11 and 0.5 scale the energy by 1.11 / 1.5 = 0.74.
						binRes.fQ_h_f_1_i[ imon ] = binRes.fQ_h_f_1_i[ imon ] * pHeatPump.ff_HsHi / ( 1 + Type.fp_rd_mot );
					}

					// auf den Ausgang bezogener Wärmebedarf
					pHeatPump.fQ_outg_h_WP[ imon ] += binRes.fQ_h_outg_sng[ imon ] + binRes.fQ_h_outg_combi_i[ imon ];

					pHeatPump.fQ_h_f_1[ imon ] += binRes.fQ_h_f_1_i[ imon ];
				}
			}
			pHeatPump.fQ_h_f_1.AddUp( );

			// Abwärme des Motors
			Type.fQ_rd_mot_g = pHeatPump.fQ_h_f_1 * Type.fp_rd_mot;

			pHeatPump.fQ_h_outg_bu.Reset( );
			pHeatPump.fQ_h_f_bu.Reset( );
			for ( short imon = 0 ; imon < 12 ; imon++ )
			{
				//bivalenter Betrieb
				float Q_h_outg_WP = 0;
				for ( short iBin = 0 ; iBin < pHeatPump.sn_bin ; iBin++ )
				{
					P58ResultsHeatPumpPerBin binRes = pHeatPump.bin[ iBin ];
					Q_h_outg_WP += binRes.fQ_h_outg_sng[ imon ] + binRes.fQ_h_outg_combi_i[ imon ];
				}
				// Demand that the bins did not cover becomes backup output; an integrated backup
				// turns it one-to-one into final energy.
				pHeatPump.fQ_h_outg_bu[ imon ] = pOP.Monthly[ imon ].fQ_x_outg - Q_h_outg_WP;
				if ( pHeatPump.bIntegratedBackupSystemHeating )
				{
					pHeatPump.fQ_h_f_bu[ imon ] = pHeatPump.fQ_h_outg_bu[ imon ];
				}
			}
			pHeatPump.fQ_h_outg_bu.AddUp( );
			pHeatPump.fQ_h_f_bu.AddUp( );

			// Monovalent operation warns in the last iteration when the annual backup exceeds 1 %
			// of annual demand, e.g. 150 against 10000.
			if ( !pHeatPump.bBivalentOperationHeating && pHeatPump.fQ_h_outg_bu.fValue > 0.01f * pOP.fQ_x_outg && bLastIteration && theAdditionalInterfaces.theEvents != null )
			{
				theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID , pHeatPump.strObjectID , pHeatPump.strName , (short)30 , "P58_Calculator_Warning_0003" , "Wärmepumpe: monovalenter Betrieb reicht nicht aus. Bitte prüfen Sie die Heizgrenztemperatur und die Leistung der Wärmepumpe, oder welchseln Sie in bivalenten Betrieb." );
			}

			//Stromverbrauch
			for ( short imon = 0 ; imon < 12 ; imon++ )
			{
				pHeatPump.fQ_h_f[ imon ] = pHeatPump.fQ_h_f_1[ imon ] + pHeatPump.fQ_h_f_bu[ imon ];

				// Environmental heat is the pump's output minus its final energy plus fQ_h_g,
				// floored at zero.
				pHeatPump.fQ_h_in[ imon ] = pOP.Monthly[ imon ].fQ_x_outg - pHeatPump.fQ_h_outg_bu[ imon ] - pHeatPump.fQ_h_f_1[ imon ] + pHeatPump.fQ_h_g[ imon ];

				if ( pHeatPump.fQ_h_in[ imon ] < 0 )
				{
					pHeatPump.fQ_h_in[ imon ] = 0;
				}
			}

			//SPF-Berechnung
			float SumQualifiedOutput = 0;
			float SumQualifiedPower = 0;


			for ( short imon = 0 ; imon < 12 ; imon++ )
			{
				if ( pHeatPump.fQ_h_f[ imon ] + pHeatPump.fQ_h_g_aux[ imon ] > 0 )
				{
					float lQualifiedOutput;
					// As on the hot-water side, bivalent operation with a separate backup counts
					// only the pump's own output.
					if ( pHeatPump.bBivalentOperationHeating && !pHeatPump.bIntegratedBackupSystemHeating )
					{
						lQualifiedOutput = pOP.Monthly[ imon ].fQ_x_outg - pHeatPump.fQ_h_outg_bu[ imon ];
					}
					else
					{
						lQualifiedOutput = pOP.Monthly[ imon ].fQ_x_outg;
					}
					pHeatPump.fSPF_h[ imon ] = lQualifiedOutput / ( pHeatPump.fQ_h_f[ imon ] + pHeatPump.fQ_h_g_aux[ imon ] );
					SumQualifiedOutput += lQualifiedOutput;
					SumQualifiedPower += pHeatPump.fQ_h_f[ imon ] + pHeatPump.fQ_h_g_aux[ imon ];
				}
			}

			if ( SumQualifiedPower > 0 )
			{
				pHeatPump.fSPF_h.fValue = SumQualifiedOutput / SumQualifiedPower;
			}

			for ( short i = 0 ; i < 12 ; i++ )
			{
				pHeatPump.ResultsEnergy.fQ_x[ i ] = pHeatPump.fQ_h_g[ i ];
				pHeatPump.ResultsEnergy.fQ_x_aux[ i ] = pHeatPump.fQ_h_g_aux[ i ];

				pHeatPump.ResultsEnergy.fQ_I_x[ i ] = pHeatPump.fQ_h_g[ i ];

				// The total output is overwritten with heating plus hot-water demand, floored at
				// zero, which replaces any sum the hot-water path built.
				pHeatPump.fQ_outg_g[ i ] = (float)Math.Max( 0 , pOP.Monthly[ i ].fQ_x_outg + pOP.Monthly[ i ].fQ_w_outg );

				// auf den Ausgang bezogener Wärmebedarf
				pHeatPump.fQ_outg_h_g[ i ] = pOP.Monthly[ i ].fQ_x_outg;
			}
		}

		//Bestimmung der Betriebsbedingungen
		private void DetermineOperatingConditions( P58HeatGeneratorHeatPumpComponent lType , P5OperatingData pOP , DIN18599Building pBuilding )
		{
			// Fixes the temperatures the pump works with: the lower limit, the bivalence point,
			// ftheta_HG, the design outside temperature, the flow at −10 and the outside
			// temperature at which WTOL is reached. ftheta_ltc must be set first because get_bp
			// returns it in monovalent operation.
			lType.ftheta_ltc = get_ltc( lType );
			lType.ftheta_bp = get_bp( lType );
			lType.ftheta_HG = Standard_theta_t( lType.ftheta_HG , lType.bCalculate_theta_HG , lType , pBuilding , pOP );

			// An ftheta_HG below 8 raises warning 0013 with an empty text.
			if ( lType.ftheta_HG < 8 && theAdditionalInterfaces.theEvents != null )
			{
				theAdditionalInterfaces.theEvents.TriggerWarning( pBuilding.strObjectID , lType.strObjectID , lType.strName , (short)30 , "P58_Calculator_Warning_0013" , "" );
			}

			lType.fTheta_e_min = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;

			if ( pOP == null )
			{
				lType.fTheta_VL_minus10 = 60;
			}
			else
			{
				// e.g. ftheta_i_h_soll 20, ftheta_VA 55, design −12 and fn 1.3 give 20 + 35 · (30
				// / 32)^(1 / 1.3) ≈ 53.3.
				lType.fTheta_VL_minus10 = pOP.ftheta_i_h_soll + ( pOP.Configuration.ftheta_VA - pOP.ftheta_i_h_soll ) * (float)Math.Pow( ( pOP.ftheta_i_h_soll + 10 ) / ( pOP.ftheta_i_h_soll - lType.fTheta_e_min ) , 1 / pOP.fn );
			}

			// Without heating operating data there is no heating curve, so the flow limit is taken
			// as reached only at the design outside temperature, as for DX heat pumps.
			lType.ftheta_e_WTOL = pOP == null ? lType.fTheta_e_min : get_WP_e( lType , pOP );

			lType.sn_bin = 4;
			for ( short i = 0 ; i < lType.sn_bin ; i++ )
			{
				// Each of the four bins gets its operating point temperature from the method
				// parameters.
				lType.bin[ i ].ftheta_OperatingPoint_i = theAdditionalInterfaces.theP58MethodParameters.Get_theta_OperatingPoint( i );
			}
		}

		//Leistung der Elektro-Wärmepumpe
		private void DetermineOperatingTimePower( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Sets the bivalence capacity, the rated power and each bin's full-load capacity
			// fPhi_100. With standard or relative data these follow from heating load and
			// hot-water demand. With the pump's own absolute data only air-source pumps are
			// handled, by interpolating between its two data rows; other sources change nothing
			// here.
			if ( pHeatPump.Gen.bDataPerBin_Standard || pHeatPump.Gen.bOutputCapacityIsRelative )
			{
				float t_hp_max = 0;
				for ( short i = 0 ; i < 12 ; i++ )
				{
					// t_hp_max is the largest daily off-time of the year, e.g. 62 h in a 31-day
					// month gives 2 h.
					t_hp_max = Math.Max( t_hp_max , pHeatPump.t_off_hp[ i ] / Utilities.GetDaysPerMonth( i ) );
				}

				// A heat pump for hot water only (no heating operating data) has no heating load.
				pHeatPump.fPhi_HL_biv = ( pOP == null ? 0 : pOP.fQdot_x_max ) * ( pHeatPump.ftheta_HG - pHeatPump.ftheta_bp ) / ( pHeatPump.ftheta_HG - pHeatPump.fTheta_e_min ); // Gleichung 4.2-7

				// e.g. load 10, ftheta_HG 15, bivalence −7 and design −12 give Phi_HL_biv = 10 ·
				// 22 / 27 ≈ 8.15. With 310 of hot water in month index 0 and 2 h off, the result
				// is (8.15 · 24 + 10) / 22 ≈ 9.34, and fP_rated = 9.34 · 25 / 22 ≈ 10.62.
				pHeatPump.fPhi_hp_biv = ( pHeatPump.fPhi_HL_biv * 24 + pHeatPump.fQ_outg_w_g[ 0 ] / 31 ) / ( 24 - t_hp_max ); // Gleichung 4.2-6

				pHeatPump.fP_rated = pHeatPump.fPhi_hp_biv * ( pHeatPump.ftheta_HG + 10 ) / ( pHeatPump.ftheta_HG - pHeatPump.ftheta_bp ); // Gleichung 4.2-13

				switch ( pHeatPump.Gen.enHeatPumpType )
				{
					case P58Enums.HpHeatPumpType.AirToWater:
					case P58Enums.HpHeatPumpType.AirToAir:
						for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
						{
							P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];

							// Air sources gain 3 % of capacity per degree the bin's operating
							// point lies above point F's source temperature, e.g. 3 degrees above
							// gives 1.09 · fPhi_hp_biv.
							result.fPhi_100 = ( 1 + 0.03f * ( result.ftheta_OperatingPoint_i - get_Datapoint( pHeatPump , true , "F" ).fTheta_source ) ) * pHeatPump.fPhi_hp_biv;

							// Bin index 2 sets the hot-water capacity for both single and combined
							// operation.
							if ( i == 2 )
							{
								pHeatPump.binDHW.Phi_gen_sng_corr.SetConstantValues( result.fPhi_100 );
								pHeatPump.binDHW.Phi_gen_combi_corr.SetConstantValues( result.fPhi_100 );
							}

							P58HeatGeneratorHeatPumpDataPoint14825 lDataPoint = null;
							foreach ( string str in DataPointLetters )
							{
								lDataPoint = get_Datapoint( pHeatPump , true , str );
								if ( lDataPoint != null )
								{
									// Data point powers are relative ratings times fP_rated: the
									// nTn row fills P and P_nTn, the mTn row fills P_mTn, and a
									// point missing from a row is skipped.
									result.P( str ).fPhi = lDataPoint.fPhi_rel / 100 * pHeatPump.fP_rated;
									result.P_nTn( str ).fPhi = lDataPoint.fPhi_rel / 100 * pHeatPump.fP_rated;
								}
								lDataPoint = get_Datapoint( pHeatPump , false , str );
								if ( lDataPoint != null )
								{
									result.P_mTn( str ).fPhi = lDataPoint.fPhi_rel / 100 * pHeatPump.fP_rated;
								}
							}
						}
						break;
					case P58Enums.HpHeatPumpType.BrineToWater:
					case P58Enums.HpHeatPumpType.WaterToWater:
					case P58Enums.HpHeatPumpType.WaterToDX:
					case P58Enums.HpHeatPumpType.BrineToDX:
					case P58Enums.HpHeatPumpType.ExhaustToWater:
					case P58Enums.HpHeatPumpType.DXToWater:
						for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
						{
							P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];

							// Non-air sources get one capacity per bin from point F's relative
							// rating, and it is copied to every data point.
							result.fPhi_100 = get_Datapoint( pHeatPump , true , "F" ).fPhi_rel / 100 * pHeatPump.fP_rated;

							foreach ( string str in DataPointLetters )
							{
								result.P( str ).fPhi = result.fPhi_100;
								result.P_nTn( str ).fPhi = result.fPhi_100;
								result.P_mTn( str ).fPhi = result.fPhi_100;
							}

							if ( i == 2 )
							{
								pHeatPump.binDHW.Phi_gen_sng_corr.SetConstantValues( result.fPhi_100 );
								pHeatPump.binDHW.Phi_gen_combi_corr.SetConstantValues( result.fPhi_100 );
							}
						}
						break;
				}
			}
			else
			{
				// This branch acts only when heating data exist and the source is air; it leaves
				// the binDHW capacities untouched.
				if ( pOP != null && pOP.Configuration.bHeatPumpSourceIsAir )
				{
					foreach ( string str in DataPointLetters )
					{
						float fSourceTemperature = get_Datapoint( pHeatPump , true , str ).fTheta_source;

						// Each point's sink temperature in both rows is overwritten in the data
						// set itself with the heating curve taken at that point's source
						// temperature.
						get_Datapoint( pHeatPump , true , str ).fTheta_sink = get_Datapoint( pHeatPump , false , str ).fTheta_sink = pOP.ftheta_i_h_soll + ( pOP.Configuration.ftheta_VA - pOP.ftheta_i_h_soll ) * (float)Math.Pow( ( pOP.ftheta_i_h_soll - fSourceTemperature ) / ( pOP.ftheta_i_h_soll - pHeatPump.fTheta_e_min ) , 1 / pOP.fn );
					}

					for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
					{
						P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];

						float fSourceTemperatureA = get_Datapoint( pHeatPump , true , "F" ).fTheta_source;
						float fSourceTemperatureE = get_Datapoint( pHeatPump , false , "F" ).fTheta_source;
						// When both rows share point F's source temperature, the first row's value
						// is used directly; otherwise capacity is interpolated linearly between
						// the rows over source temperature.
						bool bXVaries = fSourceTemperatureA == fSourceTemperatureE;

						float fPowerRatingA = get_Datapoint( pHeatPump , true , "F" ).fPhi_abs;
						float fPowerRatingE = get_Datapoint( pHeatPump , false , "F" ).fPhi_abs;

						float fPowerWhenSourceIsA = fPowerRatingA * ( 1 + 0.03f * ( result.ftheta_OperatingPoint_i - fSourceTemperatureA ) );
						float fPowerWhenSourceIsE = fPowerRatingE * ( 1 + 0.03f * ( result.ftheta_OperatingPoint_i - fSourceTemperatureE ) );

						if ( bXVaries )
						{
							result.fPhi_100 = fPowerWhenSourceIsA;
						}
						else
						{
							result.fPhi_100 = fPowerWhenSourceIsA + ( fPowerWhenSourceIsE - fPowerWhenSourceIsA ) / ( fSourceTemperatureE - fSourceTemperatureA ) * ( result.ftheta_OperatingPoint_i - fSourceTemperatureA );
						}

						float fPowerRatingWhenSinkIsA = get_Datapoint( pHeatPump , true , "F" ).fPhi_abs;
						float fPowerRatingWhenSinkIsE = get_Datapoint( pHeatPump , false , "F" ).fPhi_abs;

						float fSinkTemperatureA = get_Datapoint( pHeatPump , true , "A" ).fTheta_sink;

						if ( bXVaries )
						{
							pHeatPump.fP_rated = fPowerRatingWhenSinkIsA;
						}
						else
						{
							// fP_rated is interpolated the same way, with point A's sink
							// temperature as the position along the interpolation.
							pHeatPump.fP_rated = fPowerRatingWhenSinkIsA + ( fPowerRatingWhenSinkIsE - fPowerRatingWhenSinkIsA ) / ( fSourceTemperatureE - fSourceTemperatureA ) * ( fSinkTemperatureA - fSourceTemperatureA );
						}
					}
				}
			}
		}

		//Temperaturfaktor
		private void CalculateTemperatureFactor( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// For water-sink types other than exhaust-to-water, each point's COP is interpolated
			// between the nTn and mTn rows by the factor (flow at −10 − 35) / 20, e.g. 45 gives
			// 0.5, halfway. All other types keep their COPs.
			float ftheta_Factor;
			switch ( pHeatPump.Gen.enHeatPumpType )
			{
				case P58Enums.HpHeatPumpType.AirToWater:
				case P58Enums.HpHeatPumpType.BrineToWater:
				case P58Enums.HpHeatPumpType.WaterToWater:
				case P58Enums.HpHeatPumpType.DXToWater:

					ftheta_Factor = ( pHeatPump.fTheta_VL_minus10 - 35 ) / 20;

					for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
					{
						P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];
						float fCOPA, fCOPE;

						foreach ( string str in DataPointLetters )
						{
							fCOPA = get_Datapoint( pHeatPump , true , str ).fCOP;
							fCOPE = get_Datapoint( pHeatPump , false , str ).fCOP;
							result.P( str ).fCOP = fCOPA + ftheta_Factor * ( fCOPE - fCOPA );
						}
					}

					// Bins 0 to 2 get constant monthly COPs from points A, B and C of bin 0; bin 3
					// is not set here.
					pHeatPump.bin[ 0 ].fCOP_i.SetConstantValues( pHeatPump.bin[ 0 ].P( "A" ).fCOP );
					pHeatPump.bin[ 1 ].fCOP_i.SetConstantValues( pHeatPump.bin[ 0 ].P( "B" ).fCOP );
					pHeatPump.bin[ 2 ].fCOP_i.SetConstantValues( pHeatPump.bin[ 0 ].P( "C" ).fCOP );
					break;
			}
		}

		//Radiatorkorrektur
		private void CalculateRadiator( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Corrects capacity and COP by ff_deltatheta. Water-sink types look it up from
			// ftheta_VA minus ftheta_RA and fdeltatheta_M; air and DX sinks use 1 in every month.
			switch ( pHeatPump.Gen.enHeatPumpType )
			{
				case P58Enums.HpHeatPumpType.AirToWater:
				case P58Enums.HpHeatPumpType.BrineToWater:
				case P58Enums.HpHeatPumpType.WaterToWater:
				case P58Enums.HpHeatPumpType.ExhaustToWater:
				case P58Enums.HpHeatPumpType.DXToWater:
					pHeatPump.Gen.fdeltatheta_M = get_deltatheta_M( pHeatPump );

					// The spread is the same in every month, so its average equals that spread.
					pHeatPump.fdeltatheta_B.SetConstantValues( pOP.Configuration.ftheta_VA - pOP.Configuration.ftheta_RA );
					pHeatPump.fdeltatheta_B.AddUpAverage();
					
					pHeatPump.ff_deltatheta.SetConstantValues( theAdditionalInterfaces.theP58MethodParameters.Get_f_deltatheta( pHeatPump.fdeltatheta_B.fValue , pHeatPump.Gen.fdeltatheta_M ) );
					
					pHeatPump.ff_deltatheta.AddUpAverage();
					break;
				
				case P58Enums.HpHeatPumpType.AirToAir:
				case P58Enums.HpHeatPumpType.WaterToDX:
				case P58Enums.HpHeatPumpType.BrineToDX:
					for ( short i = 0 ; i < 12 ; i++ )
					{
						pHeatPump.ff_deltatheta[ i ] = 1;
					}
					break;
			}

			for ( short i = 0 ; i < pHeatPump.sn_bin; i++ )
			{
				P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ i ];

				// Air-to-water keeps the data point capacities from the power step; every other
				// type has them reset to the corrected fPhi_100.
				if ( pHeatPump.Gen.enHeatPumpType == P58Enums.HpHeatPumpType.AirToWater )
				{
					lBinResults.fPhi_100 *= pHeatPump.ff_deltatheta.fValue;
				}
				else
				{
					
					lBinResults.fPhi_100 *= pHeatPump.ff_deltatheta.fValue;
					
					foreach ( string c in DataPointLetters )
					{
						lBinResults.P( c ).fPhi = lBinResults.fPhi_100;

						lBinResults.P_nTn( c ).fPhi = lBinResults.fPhi_100;

						lBinResults.P_mTn( c ).fPhi = lBinResults.fPhi_100;
					}
				}

				foreach ( string c in DataPointLetters )
				{
					// Each point's COP and the rated power take the same factor.
					lBinResults.P( c ).fCOP *= pHeatPump.ff_deltatheta.fValue;
				}
			}
			pHeatPump.fP_rated *= pHeatPump.ff_deltatheta.fValue;
		}

		//Teillastverhalten
		private void CalculateOperatingRatio( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Controllable pumps have a minimum load ratio of 0.2 and an optimum of 0.6; others
			// have both at 1, i.e. full load only.
			pHeatPump.fbeta_min = pHeatPump.bControllable ? 0.2f : 1;
			pHeatPump.fbeta_opt = pHeatPump.bControllable ? 0.6f : 1;

			float beta = 0;

			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];
				foreach ( string str in DataPointLetters )
				{
					if ( pHeatPump.Gen.bDataPerBin_Standard || pHeatPump.Gen.bOutputCapacityIsRelative )
					{
						// The load ratio beta is the point's mTn rating over the bin capacity,
						// capped at 1.
						beta = result.P( str ).beta = Math.Min( get_Datapoint( pHeatPump , false , str ).fPhi_rel / 100 * pHeatPump.fP_rated / result.fPhi_100 , 1 );
					}
					else
					{
						// With absolute data the two rows are interpolated by the same flow factor
						// as the COPs.
						float fAFactor = ( pHeatPump.fTheta_VL_minus10 - 35 ) / 20;
						// The interpolated absolute power is divided by fPhi_100 to give the
						// load ratio.
						beta = result.P( str ).beta = Math.Min( ( get_Datapoint( pHeatPump , true , str ).fPhi_abs + fAFactor * ( get_Datapoint( pHeatPump , false , str ).fPhi_abs - get_Datapoint( pHeatPump , true , str ).fPhi_abs ) ) / result.fPhi_100 , 1 );
					}

					if ( !pHeatPump.bControllable )
					{
						result.P( str ).fCOP_opt = result.P( str ).fCOP;
					}
					else
					{
						// COP_opt adds up to 0.4 above the optimum and up to 0.6 below it, e.g.
						// beta 0.8 adds 0.4 · 0.2 / 0.4 = 0.2, beta 0.4 adds 0.6 · 0.2 / 0.4 =
						// 0.3, and beta 0.1 is raised to 0.2 and adds 0.6.
						if ( beta > pHeatPump.fbeta_opt )
						{
							result.P( str ).fCOP_opt = result.P( str ).fCOP + 0.4f * ( beta - pHeatPump.fbeta_opt ) / ( 1 - pHeatPump.fbeta_opt );
						}
						else
						{
							result.P( str ).fCOP_opt = result.P( str ).fCOP + 0.6f * ( pHeatPump.fbeta_opt - Math.Max( beta , pHeatPump.fbeta_min ) ) / ( pHeatPump.fbeta_opt - pHeatPump.fbeta_min );
						}
					}
				}
			}
		}

		//Quelltemperatur
		private void CalculateSourceTemperature( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , DIN18599Building pBuilding )
		{
			// Air-source pumps get the air source model and the optional upstream heat exchanger
			// exactly as in the hot-water path; for other sources AirSourceTemperature stays as it
			// was, and GetSourceTemperature handles them.
			if ( pOP.Configuration.bHeatPumpSourceIsAir )
			{
				for ( short i = 0 ; i < 12 ; i++ )
				{
					pHeatPump.AirSourceTemperature.ft_h[ i ] = pOP.Monthly[ i ].ft_x;
				}

				CalcAirSourceTemperature( pHeatPump.AirSourceTemperature , pBuilding , pHeatPump.bAirSourceIsOutsideTemperature );

				if ( pHeatPump.bHeatExchangerBeforeHeatPump )
				{
					//Lufteinlasstemperatur vor der El-WP
					pHeatPump.feta_WUET = Standard_eta_WUET( pHeatPump.beta_WUET_Standard , pHeatPump.feta_WUET , pHeatPump.bGroundAirHeatExchange );
					for ( short i = 0 ; i < 12 ; i++ )
					{
						pHeatPump.ftheta_Fortluft[ i ] = pHeatPump.AirSourceTemperature.ftheta_i[ i ] - ( pHeatPump.AirSourceTemperature.ftheta_i[ i ] - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[ i ] ) * pHeatPump.feta_WUET[ i ];
						pHeatPump.AirSourceTemperature.ftheta_i[ i ] = pHeatPump.ftheta_Fortluft[ i ];
					}
				}
			}
		}

		//Bestimmung der Senken- und Quelltemperaturen der Wärmepumpe
		private void CalculateHeatPumpTemperature( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Water-sink types use the storage load temperature when it is not negative, and
			// ftheta_VA otherwise; air and DX sinks use 21.
			switch ( pHeatPump.Gen.enHeatPumpType )
			{
				case P58Enums.HpHeatPumpType.AirToWater:
				case P58Enums.HpHeatPumpType.BrineToWater:
				case P58Enums.HpHeatPumpType.WaterToWater:
				case P58Enums.HpHeatPumpType.ExhaustToWater:
				case P58Enums.HpHeatPumpType.DXToWater:
					if ( pHeatPump.fStorageLoadTemperature >= -0.0001f )
					{
						pHeatPump.fThetaSink = pHeatPump.fStorageLoadTemperature;
					}
					else
					{
						pHeatPump.fThetaSink = pOP.Configuration.ftheta_VA;
					}
					break;

				case P58Enums.HpHeatPumpType.AirToAir:
				case P58Enums.HpHeatPumpType.WaterToDX:
				case P58Enums.HpHeatPumpType.BrineToDX:
					pHeatPump.fThetaSink = 21;
					break;
			}

			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				// Each bin gets its own array holding the same monthly source temperatures, taken
				// with the heating data as reference.
				pHeatPump.bin[ i ].ftheta_source_i = GetSourceTemperature( pHeatPump , pOP , null );
			}

			if ( pHeatPump.Gen.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToAir )
			{
				for ( short i = 0 ; i < 12 ; i++ )
				{
					// Air-to-air pumps also overwrite the shared monthly flow temperature in pOP
					// with 21.
					pOP.Monthly[ i ].ftheta_VL = 21;
				}
			}

		}

		/// <summary>
		/// Returns monthly source temperatures. Reference temperatures come from the hot-water
		/// data, and the heating data replace them when both are given. In the standard case air
		/// types copy the air source model and the other listed types use linear formulas; unlisted
		/// types get the array as constructed. Otherwise the user's fThetaSource is copied.
		/// </summary>
		protected P0MonthlyValue GetSourceTemperature( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , P8OperatingData pOPDHW )
		{
			float[ ] ReferenceTemperature = new float[ 12 ];
			for ( short i = 0 ; i < 12 ; i++ )
			{
				if ( pOPDHW != null )
				{
					ReferenceTemperature[ i ] = pOPDHW.Monthly[ i ].ftheta_e;
				}
				if ( pOP != null )
				{
					ReferenceTemperature[ i ] = pOP.Monthly[ i ].ftheta_e;
				}
			}
			P0MonthlyValue ftheta_h_WP = new P0MonthlyValue( );

			if ( pHeatPump.bThetaSource_Standard )
			{
				switch ( pHeatPump.Gen.enumHeatPumpType )
				{
					case (short)P58Enums.HpHeatPumpType.AirToAir:
						for ( short i = 0 ; i < 12 ; i++ )
						{
							ftheta_h_WP[ i ] = pHeatPump.AirSourceTemperature.ftheta_i[ i ];
						}
						return ftheta_h_WP;
					case (short)P58Enums.HpHeatPumpType.AirToWater:
						for ( short i = 0 ; i < 12 ; i++ )
						{
							ftheta_h_WP[ i ] = pHeatPump.AirSourceTemperature.ftheta_i[ i ];
						}
						return ftheta_h_WP;
					case (short)P58Enums.HpHeatPumpType.BrineToWater:
					case (short)P58Enums.HpHeatPumpType.WaterToDX:
					case (short)P58Enums.HpHeatPumpType.BrineToDX:
						if ( pHeatPump.Gen.enumBrineSourceType == (short)P8Enums.emplHeatPumpBrineSourceType.Ground )
						{
							for ( short i = 0 ; i < 12 ; i++ )
							{
								// e.g. reference 0 gives 1.5 for ground and −0.5 for other brine
								// sources, and reference 10 gives 3.0 and 1.0.
								ftheta_h_WP[ i ] = 0.15f * ReferenceTemperature[ i ] + 1.5f;
							}
						}
						else
						{
							for ( short i = 0 ; i < 12 ; i++ )
							{
								ftheta_h_WP[ i ] = 0.15f * ReferenceTemperature[ i ] - 0.5f;
							}
						}
						return ftheta_h_WP;
					case (short)P58Enums.HpHeatPumpType.WaterToWater:
						for ( short i = 0 ; i < 12 ; i++ )
						{
							// e.g. reference 0 gives 9.32 and reference 10 gives 10.66.
							ftheta_h_WP[ i ] = 0.134f * ReferenceTemperature[ i ] + 9.32f;
						}
						return ftheta_h_WP;
				}

				return ftheta_h_WP;
			}
			else
			{
				ftheta_h_WP.ImportP0MonthlyValue( pHeatPump.fThetaSource );
				return ftheta_h_WP;
			}
		}

		//P3
		private void CalculateOperatingLimits( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , P58HeatGeneratorHeatPump Type )
		{
			// Loads HDH and hour values from the parameter tables for ftheta_HG and WTOL, and in
			// bivalent operation also for the bivalence point and lower limit. Per bin it then
			// sets the bounds, bin hours, backup share fKappa_bu_h, pump weight fw_h_i, time
			// weight w_time_i and the bin's demand fQ_h_outg_i.
			pHeatPump.fHDH_theta_HG.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH( pHeatPump.ftheta_HG , pHeatPump.ftheta_HG , 20 ) );
			pHeatPump.fHDH_t.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH( pHeatPump.ftheta_HG , pHeatPump.ftheta_HG , 20 ) );

			pHeatPump.fHDH_theta_WTOL.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2025( pHeatPump.ftheta_e_WTOL , pHeatPump.ftheta_HG , pHeatPump.ftheta_i , true ) );

			if ( pHeatPump.bBivalentOperationHeating )
			{
				pHeatPump.fn_hours_theta_bp.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH( pHeatPump.ftheta_bp ) );

				pHeatPump.fn_hours_theta_ltc.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_HH( pHeatPump.ftheta_ltc , true ) );

				pHeatPump.fHDH_theta_ltc.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2025( pHeatPump.ftheta_ltc , pHeatPump.ftheta_HG , pHeatPump.ftheta_i , true ) );

				pHeatPump.fHDH_theta_bp.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2025( pHeatPump.ftheta_bp , pHeatPump.ftheta_HG , pHeatPump.ftheta_i , true ) );
			}

			// fHH_t replaces the value the hot-water path stored on the same component.
			pHeatPump.fHH_t.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HHTk( pHeatPump.ftheta_HG ) );

			pHeatPump.fHH_theta_HG.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HHTk( pHeatPump.ftheta_HG ) );

			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];

				result.ft_i.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_t_i( i ) );

				result.ftheta_uG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_lower_2025( i );
				result.ftheta_oG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_upper_2025( i );
			}

			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin result = pHeatPump.bin[ i ];

				// Bin 1's lower bound is lowered by 1 for this lookup; the flag marks bin 0 for
				// the lower bound and bin index 2 for the upper bound.
				result.HDH_theta_uG.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2025( result.ftheta_uG - ( i == 1 ? 1 : 0 ) , pHeatPump.ftheta_HG , pHeatPump.ftheta_i , i == 0 ) );

				result.HDH_theta_oG.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2025( result.ftheta_oG , pHeatPump.ftheta_HG , pHeatPump.ftheta_i , i == 2 ) );

				result.fm = Get_m( pHeatPump , i );
				result.fn = Get_n( pHeatPump , i );

				result.DH_theta_uG.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_DH( result.ftheta_uG , pHeatPump.ftheta_HG , 20 ) );
				result.H_bin.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_Hbin( result.ftheta_uG , result.ftheta_oG , pHeatPump.ftheta_HG , i ) );

				if ( i == 3 )
				{
					for ( int ithm = 0 ; ithm < 12 ; ithm++ )
					{
						// The last bin takes the rest of the month's hours, e.g. 744 − 100 − 300 −
						// 250 = 94 in a 31-day month.
						result.H_bin[ ithm ] = Utilities.GetDaysPerMonth( ithm ) * 24 - pHeatPump.bin[ 0 ].H_bin[ ithm ] - pHeatPump.bin[ 1 ].H_bin[ ithm ] - pHeatPump.bin[ 2 ].H_bin[ ithm ];
					}
				}

				for ( int ithm = 0 ; ithm < 12 ; ithm++ )
				{
					// Bin hours are scaled by the share of operating days (the days of use) in a 365-day year.
					result.H_bin_korr[ ithm ] = result.H_bin[ ithm ] * pOP.fd_nutz_a / 365;
				}

				// DH_bin is the difference between the bin's upper and lower HDH values.
				result.DH_bin = result.HDH_theta_oG - result.HDH_theta_uG;

				if ( pHeatPump.bBivalentOperationHeating )
				{
					switch ( pHeatPump.enumBackupHeatingMode )
					{
						// In parallel mode a first test uses WTOL. A second test then replaces
						// that result in every month whose fHDH_theta_HG is not about zero: the
						// backup gets the HDH below the bivalence point within the bin plus
						// DH_theta_uG / fm, as a share of fHDH_theta_HG.
						case (short)P58Enums.HpBackupHeatingMode.ParallelOperation: //bivalent parallel
							for ( short j = 0 ; j < 12 ; j++ )
							{
								// WTOL ist die Max VL-Temperatur des Wärmeerzeugers
								if ( get_Data14825( pHeatPump ).fTheta_VL_WTOL <= pHeatPump.ftheta_bp )
								{
									if ( pHeatPump.ftheta_bp <= result.ftheta_uG )
									{
										result.fKappa_bu_h[ j ] = 0;
									}
									else if ( pHeatPump.ftheta_bp < result.ftheta_oG )
									{
										result.fKappa_bu_h[ j ] = ( pHeatPump.fHDH_theta_bp[ j ] - result.HDH_theta_uG[ j ] ) / pHeatPump.fHDH_theta_HG[ j ];
									}
									else
									{
										result.fKappa_bu_h[ j ] = result.DH_bin[ j ] / pHeatPump.fHDH_theta_HG[ j ];
									}
								}
								else if ( get_Data14825( pHeatPump ).fTheta_VL_WTOL <= result.ftheta_uG )
								{
									result.fKappa_bu_h[ j ] = 0;
								}

								if ( !( pHeatPump.fHDH_theta_HG[ j ] < 0.0001f ) )
								{
									if ( pHeatPump.ftheta_bp < result.ftheta_uG )
									{
										result.fKappa_bu_h[ j ] = 0;
									}
									else if ( pHeatPump.ftheta_bp <= result.ftheta_oG )
									{
										result.fKappa_bu_h[ j ] = ( pHeatPump.fHDH_theta_bp[ j ] - result.HDH_theta_uG[ j ] + result.DH_theta_uG[ j ] / result.fm ) / pHeatPump.fHDH_theta_HG[ j ];
									}
									else
									{
										result.fKappa_bu_h[ j ] = ( result.HDH_theta_oG[ j ] - result.HDH_theta_uG[ j ] + result.DH_theta_uG[ j ] / result.fm ) / pHeatPump.fHDH_theta_HG[ j ];
									}
								}
							}
							break;
						case (short)P58Enums.HpBackupHeatingMode.AlternativeOperation: //bivalent alternativ
						case (short)P58Enums.HpBackupHeatingMode.PartlyParallelOperation:
							{
								P0MonthlyValue fhTime1 = new P0MonthlyValue( );
								P0MonthlyValue fhTime2 = new P0MonthlyValue( );
								P0MonthlyValue fiTime1 = new P0MonthlyValue( );
								P0MonthlyValue fiTime2 = new P0MonthlyValue( );
								P0MonthlyValue fThe1 = new P0MonthlyValue( );
								P0MonthlyValue fThe2 = new P0MonthlyValue( );
								fhTime1.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_HH( pHeatPump.ftheta_bp , true ) );
								fhTime2.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_HH( pHeatPump.ftheta_e_WTOL , true ) );
								fiTime1.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_HH( result.ftheta_uG , false ) );
								fThe1.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_H( result.ftheta_uG ) );
								fiTime2.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2025_HH( result.ftheta_oG , i == 2 ) );
								fThe2.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_H( result.ftheta_oG ) );
								for ( short windex = 0 ; windex < 12 ; windex++ )
								{
									P0MonthlyValue ioHDH;
									P0MonthlyValue ioIH;
									// Alternative and partly parallel modes switch at the higher
									// of bivalence point and WTOL outside temperature, and use
									// that temperature's HDH and hour values.
									float lvalue = Math.Max( pHeatPump.ftheta_bp , pHeatPump.ftheta_e_WTOL );
									if ( pHeatPump.ftheta_bp >= pHeatPump.ftheta_e_WTOL )
									{
										ioHDH = pHeatPump.fHDH_theta_bp;
										ioIH = fhTime1;
									}
									else
									{
										ioHDH = pHeatPump.fHDH_theta_WTOL;
										ioIH = fhTime2;
									}
									if ( lvalue <= result.ftheta_uG )
									{
										result.fKappa_bu_h[ windex ] = 0;
									}
									else if ( lvalue < result.ftheta_oG )
									{
										// Inside the bin the backup gets the HDH below lvalue,
										// less the hours times the gap between ftheta_i_h_soll and
										// lvalue, as a share of fHDH_theta_HG.
										result.fKappa_bu_h[ windex ] = ( ioHDH[ windex ] - result.HDH_theta_uG[ windex ] - ( pOP.ftheta_i_h_soll - lvalue ) * ( ioIH[ windex ] - fiTime1[ windex ] ) ) / pHeatPump.fHDH_theta_HG[ windex ];
									}
									else
									{
										result.fKappa_bu_h[ windex ] = ( result.DH_bin[ windex ] - ( pOP.ftheta_i_h_soll - lvalue ) * result.H_bin[ windex ] ) / pHeatPump.fHDH_theta_HG[ windex ];
									}
								}


								// Partly parallel mode adds a term for the range between the lower
								// limit and the bin bounds, weighted by ftheta_i_h_soll minus the
								// bivalence point.
								if ( pHeatPump.enumBackupHeatingMode == (short)P58Enums.HpBackupHeatingMode.PartlyParallelOperation )
								{
									for ( short windex = 0 ; windex < 12 ; windex++ )
									{
										if ( pHeatPump.ftheta_ltc < result.ftheta_uG )
										{
											result.fKappa_bu_h[ windex ] += 0;
										}
										else if ( pHeatPump.ftheta_ltc <= result.ftheta_oG )
										{
											result.fKappa_bu_h[ windex ] += ( pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp ) * ( pHeatPump.fn_hours_theta_ltc[ windex ] - fiTime1[ windex ] + fThe1[ windex ] ) / pHeatPump.fHDH_theta_HG[ windex ];
										}
										else
										{
											result.fKappa_bu_h[ windex ] += ( pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp ) * result.H_bin[ windex ] / pHeatPump.fHDH_theta_HG[ windex ];
										}
									}
								}
							}
							break;
					}

					for ( short j = 0 ; j < 12 ; j++ )
					{
						// In alternative operation the backup hours in the bin are 0 even when
						// kappa is not; in the other modes they are bin hours times kappa.
						if ( pHeatPump.enumBackupHeatingMode == (short)P58Enums.HpBackupHeatingMode.AlternativeOperation )
						{
							result.H_bin_bu[ j ] = 0;
						}
						else
						{
							result.H_bin_bu[ j ] = result.H_bin[ j ] * result.fKappa_bu_h[ j ];
						}
					}
				}
				else
				{
					// Monovalent operation leaves the whole bin to the heat pump.
					result.fn_hours_i.ImportFloatArray( theAdditionalInterfaces.theP58MethodParameters.Get_n_hours_i_2011( result.ftheta_uG , result.ftheta_oG , i == 0 , i == pHeatPump.sn_bin - 1 ) );
					result.fKappa_bu_h.SetConstantValues( 0 );
					result.H_bin_bu.SetConstantValues( 0 );
				}
			}

			// Gesamtstunden
			pHeatPump.fHDH_t.Reset( );
			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin lBinResult = pHeatPump.bin[ i ];
				for ( short j = 0 ; j < 12 ; j++ )
				{
					// fHDH_t becomes the sum of the bins' DH_bin values.
					pHeatPump.fHDH_t[ j ] += lBinResult.DH_bin[ j ];
				}
			}

			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin lBinResult = pHeatPump.bin[ i ];
				for ( short j = 0 ; j < 12 ; j++ )
				{
					if ( pHeatPump.fHDH_t[ j ] > 0 )
					{
						// The backup share cannot exceed the bin's own share, and the pump's
						// weight is what remains, e.g. a bin share of 2000 / 8000 = 0.25 with
						// kappa 0.05 gives 0.2.
						if ( lBinResult.fKappa_bu_h[ j ] > lBinResult.DH_bin[ j ] / pHeatPump.fHDH_theta_HG[ j ] )
						{
							lBinResult.fKappa_bu_h[ j ] = lBinResult.DH_bin[ j ] / pHeatPump.fHDH_theta_HG[ j ];
						}

						lBinResult.fw_h_i[ j ] = lBinResult.DH_bin[ j ] / pHeatPump.fHDH_theta_HG[ j ] - lBinResult.fKappa_bu_h[ j ];
					}
					else
					{
						lBinResult.fw_h_i[ j ] = 0;
					}

					if ( pOP.Monthly[ j ].ft_x > 0 && lBinResult.H_bin[ j ] > 0 )
					{
						// The time weight is the bin's usage-corrected hours, less the backup
						// hours, relative to fHH_t; it is 0 in months without ft_x or without bin
						// hours.
						lBinResult.w_time_i[ j ] = lBinResult.H_bin_korr[ j ] * ( 1 - lBinResult.H_bin_bu[ j ] / lBinResult.H_bin[ j ] ) / pHeatPump.fHH_t[ j ];
					}
					else
					{
						lBinResult.w_time_i[ j ] = 0;
					}
				}

				for ( short j = 0 ; j < 12 ; j++ )
				{
					// e.g. a weight of 0.2 on a demand of 1500 gives 300 for the bin.
					lBinResult.fQ_h_outg_i[ j ] = pOP.Monthly[ j ].fQ_x_outg * lBinResult.fw_h_i[ j ];
				}
			}
		}

		/// <summary>
		/// Sets the source-to-sink COP per bin and month: air-source pumps take a data point's
		/// optimised COP, and other sources get point B's COP scaled by CalcCOP_heating_Storage.
		/// </summary>
		private void Calculate_COP_h( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ i ];
				for ( int j = 0 ; j < 12 ; j++ )
				{
					if ( pOP.Configuration.bHeatPumpSinkIsWaterBasedDistributionSystem )
					{
						// fTheta_sink holds one value per bin, so after the month loop it holds
						// the last month's value.
						lBinResults.fTheta_sink = pOP.Monthly[ j ].ftheta_VL;
					}
					else
					{
						lBinResults.fTheta_sink = pHeatPump.fThetaSink;
					}

					if ( pOP.Configuration.bHeatPumpSourceIsAir )
					{
						// Bin index 3 falls back to point A.
						Extracted_SetTemperatureAndRating_AirSource( pHeatPump , i , j );
					}
					else
					{
						// Anmerkung: Sonderregel für Sole/Wasser und Wasser-Wasser WP
						this.CalcCOP_heating_Storage( pHeatPump , pOP );
					}
				}
			}
		}

		//Sonderregelung für Sole/Wasser und Wasser-Wasser WP
		public void CalcCOP_heating_Storage( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Scales point B's optimised COP by a Carnot ratio between its nTn reference
			// temperatures and the month's source and flow temperatures, with a 4 K approach on
			// each side. Each call recomputes every bin and month.
			for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
			{
				P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ i ];
				for ( short j = 0 ; j < 12 ; j++ )
				{
					float deltaTheta = 4;

					float tOH = lBinResults.ftheta_source_i[ j ] - deltaTheta;
					float tHG = pOP.Monthly[ j ].ftheta_VL + deltaTheta;
					float fT_VL = get_Data14825( pHeatPump ).GetDatapoint_nTn( "B" ).fTheta_source - deltaTheta;
					float fT_HG = get_Data14825( pHeatPump ).GetDatapoint_nTn( "B" ).fTheta_sink + deltaTheta;
					// e.g. source 10 and flow 35 (6 and 39) against reference source 0 and sink 35
					// (−4 and 39): the Kelvin terms cancel, and the ratio is 43 / 33 ≈ 1.30.
					lBinResults.fCOP_source_sink[ j ] = lBinResults.P( "B" ).fCOP_opt * ( ToKelvin( tHG ) *
						( fT_HG - fT_VL ) / ToKelvin( fT_HG ) / ( tHG - tOH ) );
				}
			}
		}

		//Zeitanteil in dem Wärmepumpe keine Heizungsleistung abgeben kann und Aufteilung der Heizzeit
		private static void Calculate_Time_of_Operation_h( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , P58HeatGeneratorHeatPump Type )
		{
			// Splits each bin's time per month into heating, single hot-water and combined
			// operation, after taking out the daily off-times.
			for ( short j = 0 ; j < 12 ; j++ )
			{
				for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
				{
					P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ i ];
					// ton_hp is the daily off-time, e.g. 62 h over 31 days gives 2 h, which leaves
					// 22 / 24 of the weighted time.
					float ton_hp = pHeatPump.t_off_hp[ j ] / Utilities.GetDaysPerMonth( j );
					if ( ton_hp > 0 )
					{
						lBinResults.delta_t_op_EVU[ j ] = lBinResults.w_time_i[ j ] * pHeatPump.fHH_t[ j ] * ton_hp / 24;
					}
					else
					{
						lBinResults.delta_t_op_EVU[ j ] = 0;
					}

					lBinResults.w_time_i_corr[ j ] = lBinResults.w_time_i[ j ] * ( 24 - ton_hp ) / 24;
				}
			}

			for ( short j = 0 ; j < 12 ; j++ )
			{
				for ( short i = 0 ; i < pHeatPump.sn_bin ; i++ )
				{
					P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ i ];
					if ( pHeatPump.bCombinedHeatPump && pHeatPump.enumCombinedOperation == (short)P8Enums.HpCombinedOperation.Blocked )
					{
						// Hot-water times from the hot-water path are spread over the bins by each
						// bin's share of the month's hours.
						lBinResults.t_w_gen_op_combi[ j ] = pHeatPump.binDHW.t_w_gen_op_combi[ j ] * lBinResults.H_bin[ j ] / ( Utilities.GetDaysPerMonth( j ) * 24 );
					}
					lBinResults.t_w_gen_op_sng[ j ] = pHeatPump.binDHW.t_w_gen_op_sng[ j ] * lBinResults.H_bin[ j ] / ( Utilities.GetDaysPerMonth( j ) * 24 );
					if ( pHeatPump.bCombinedHeatPump && pHeatPump.enumCombinedOperation == (short)P8Enums.HpCombinedOperation.Blocked )
					{
						// In combined operation the heat pump heats with its full output in the bin.
						lBinResults.fPhi_g_i_combi[ j ] = lBinResults.fPhi_100;
						// fQ_outg_h_g is reset and rebuilt only later in
						// Calculate_HeatPump_heating, so here it holds what an earlier run left.
						lBinResults.t_h_gen_op_combi[ j ] = pHeatPump.fQ_outg_h_g[ j ] / lBinResults.fPhi_g_i_combi[ j ];
						// Combined time is the least of the hot-water need, the heating need and
						// the bin's available time.
						lBinResults.t_gen_op_combi[ j ] = Math.Min( Math.Min( lBinResults.t_w_gen_op_combi[ j ] , lBinResults.t_h_gen_op_combi[ j ] ) , lBinResults.w_time_i_corr[ j ] * pHeatPump.fHH_t[ j ] );
						lBinResults.fQ_h_outg_combi_i[ j ] = lBinResults.fPhi_g_i_combi[ j ] * lBinResults.t_gen_op_combi[ j ];
					}
					// Hot-water time that combined operation could not take moves to single
					// operation. Heating gets the available time minus single hot-water time,
					// never below zero.
					lBinResults.t_w_gen_op_sng_cor[ j ] = lBinResults.t_w_gen_op_sng[ j ] + ( lBinResults.t_w_gen_op_combi[ j ] - lBinResults.t_gen_op_combi[ j ] );
					lBinResults.t_h_gen_op_sng_cor[ j ] = Math.Max( lBinResults.w_time_i_corr[ j ] * pHeatPump.fHH_t[ j ] - lBinResults.t_w_gen_op_sng[ j ] , 0 );
				}
			}
		}

		/// <summary>
		/// Decides how long and at what power each bin heats in single operation. Demand below
		/// minimum modulation makes the pump run shorter at full power. Otherwise it uses all its
		/// time at the power the demand needs, up to fPhi_100, so output never exceeds the maximum.
		/// </summary>
		private void Calculate_flaws_h( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , P58HeatGeneratorHeatPump Type )
		{
			for ( short i = 0 ; i < 12 ; i++ )
			{
				for ( short j = 0 ; j < pHeatPump.sn_bin ; j++ )
				{
					P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ j ];
					lBinResults.fQ_h_outg_sin_max[ i ] = lBinResults.fPhi_100 * lBinResults.t_h_gen_op_sng_cor[ i ];
					lBinResults.fQ_h_outg_sin_min[ i ] = lBinResults.fPhi_100 * pHeatPump.fbeta_min * lBinResults.t_h_gen_op_sng_cor[ i ];
					lBinResults.fQ_h_outg_sng_prel[ i ] = Math.Max( lBinResults.fQ_h_outg_i[ i ] , 0 );
					if ( lBinResults.fQ_h_outg_sng_prel[ i ] < lBinResults.fQ_h_outg_sin_min[ i ] )
					{
						// e.g. fPhi_100 10, 100 h and fbeta_min 0.2 give a range of 200 to 1000: a
						// demand of 150 gives 15 h at 10, 600 gives 100 h at 6, and 1500 gives 100
						// h at 10, i.e. 1000, with the rest left to the backup.
						lBinResults.t_h_gen_op_sng[ i ] = lBinResults.fQ_h_outg_sng_prel[ i ] / lBinResults.fPhi_100;
					}
					else
					{
						lBinResults.t_h_gen_op_sng[ i ] = lBinResults.t_h_gen_op_sng_cor[ i ];
					}
					lBinResults.t_h_gen_op[ i ] = lBinResults.t_h_gen_op_sng[ i ] + lBinResults.t_gen_op_combi[ i ];

					if ( lBinResults.t_h_gen_op_sng[ i ] == 0 )
					{
						lBinResults.fPhi_h_sng[ i ] = 0;
					}
					else if ( lBinResults.t_h_gen_op_sng[ i ] < lBinResults.t_h_gen_op_sng_cor[ i ] )
					{
						lBinResults.fPhi_h_sng[ i ] = lBinResults.fPhi_100;
					}
					else
					{
						lBinResults.fPhi_h_sng[ i ] = Math.Min( lBinResults.fPhi_100 , lBinResults.fQ_h_outg_sng_prel[ i ] / lBinResults.t_h_gen_op_sng[ i ] );
					}
					lBinResults.fQ_h_outg_sng[ i ] = lBinResults.fPhi_h_sng[ i ] * lBinResults.t_h_gen_op_sng[ i ];
				}
			}
		}

		//Prüfung Mindest- bzw. Höchstbetriebszeit + Kondensator-Faktoren
		private void Calculate_fFC_h( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Turns run time into a load factor per bin and month, and from it the part-load COP
			// fCOP_pint used for final energy.
			bool lIsWaterBased = pOP.Configuration.bHeatPumpSinkIsWaterBasedDistributionSystem;
			for ( short j = 0 ; j < pHeatPump.sn_bin ; j++ )
			{
				P58ResultsHeatPumpPerBin lBinResults = pHeatPump.bin[ j ];
				for ( int i = 0 ; i < 12 ; i++ )
				{
					if ( lBinResults.w_time_i_corr[ i ] * pHeatPump.fHH_t[ i ] - lBinResults.t_w_gen_op_sng[ i ] > 0 )
					{
						// The load factor is heating run time over the time left after single
						// hot-water operation, capped at 1; no time left gives 0.
						lBinResults.fFC_i[ i ] = lBinResults.t_h_gen_op_sng[ i ] / ( lBinResults.w_time_i_corr[ i ] * pHeatPump.fHH_t[ i ] - lBinResults.t_w_gen_op_sng[ i ] );
					}
					else
					{
						lBinResults.fFC_i[ i ] = 0;
					}

					lBinResults.fFC_i[ i ] = Math.Min( lBinResults.fFC_i[ i ] , 1 );

					// f_Pint is a single monthly field on the component, so after the loops it
					// holds the last bin's value; each bin uses it right after it is set.
					pHeatPump.f_Pint[ i ] = theAdditionalInterfaces.theP58MethodParameters.Get_f_pl_2018( pHeatPump.Gen.enumHeatPumpDrive , pHeatPump.enumTypeHeatDistribution , lBinResults.fFC_i[ i ] * 100 , pHeatPump.Gen.enumHeatPumpType , pHeatPump.Gen.enumAirToAirHeatPumpType );

					// jetzt muss jeweils für jeden bin eine Funktion durchgeführt werden, hier findet KEINE Standardkorrektur statt
					if ( lIsWaterBased )
					{
						// Water-based sinks at full load correct the COP for average modulation
						// around the optimum; in part load, modulating pumps lose a fixed 0.6
						// after the f_Pint factor.
						float fBetaAvg = 0;
						if ( lBinResults.fQ_h_outg_sin_max[ i ] > 0 )
						{
							// Average modulation is delivered output over maximum output, never
							// below fbeta_min, and 0 when there is no maximum.
							fBetaAvg = Math.Max( lBinResults.fQ_h_outg_sng[ i ] / lBinResults.fQ_h_outg_sin_max[ i ] , pHeatPump.fbeta_min );
						}

						if ( lBinResults.fFC_i[ i ] >= 1 )
						{
							if ( pHeatPump.fbeta_opt == pHeatPump.fbeta_min )
							{
								lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ];
							}
							else
							{
								if ( pHeatPump.fbeta_opt <= fBetaAvg )
								{
									lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ] - ( fBetaAvg - pHeatPump.fbeta_opt ) / ( 1 - pHeatPump.fbeta_opt ) * 0.4f;
								}
								else
								{
									lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ] - ( pHeatPump.fbeta_opt - fBetaAvg ) / ( pHeatPump.fbeta_opt - pHeatPump.fbeta_min ) * 0.6f;
								}
							}
						}
						else
						{
							if ( pHeatPump.fbeta_opt == pHeatPump.fbeta_min )
							{
								lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ] * pHeatPump.f_Pint[ i ];
							}
							else
							{
								lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ] * pHeatPump.f_Pint[ i ] - 0.6f;
							}
						}
					}
					else
					{
						// Air-based sinks use the plain COP at full load and the COP times f_Pint
						// otherwise.
						if ( lBinResults.fFC_i[ i ] >= 1 )
						{
							lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ];
						}
						else
						{
							lBinResults.fCOP_pint[ i ] = lBinResults.fCOP_source_sink[ i ] * pHeatPump.f_Pint[ i ];
						}
					}
				}
			}
		}

		/// <summary>
		/// Gives an air-source bin its COP and capacity: bins 0, 1 and 2 take the optimised COP of
		/// points A, B and C, any other bin takes point A, and the capacity is the bin's fPhi_100
		/// in every case.
		/// </summary>
		private void Extracted_SetTemperatureAndRating_AirSource( P58HeatGeneratorHeatPumpComponent pHeatPump , int BinIterator , int imon )
		{
			P58ResultsHeatPumpPerBin BinResult = pHeatPump.bin[ BinIterator ];
			P58ResultsHeatPumpPerBin14825 lDataPoint = BinResult.P( "A" );
			if ( BinIterator == 0 )
			{
				lDataPoint = BinResult.P( "A" );
			}
			if ( BinIterator == 1 )
			{
				lDataPoint = BinResult.P( "B" );
			}
			if ( BinIterator == 2 )
			{
				lDataPoint = BinResult.P( "C" );
			}
			BinResult.fCOP_source_sink[ imon ] = lDataPoint.fCOP_opt;
			BinResult.fPhi_source_sink[ imon ] = BinResult.fPhi_100;
		}

		/// <summary>
		/// Builds two curves, one per data row and placed at that row's point A sink temperature,
		/// each holding points A, B and C over source temperature. It interpolates COP and relative
		/// capacity in two dimensions for the given sink and source; the COP values come from bin 0
		/// and are the same for both rows.
		/// </summary>
		private void SingleCalculateCOP_Intpol( P58HeatGeneratorHeatPumpComponent pHeatPump , P58ResultsHeatPumpPerBin res , int imon , float ptheta_ssource , float ptheta_sink )
		{
			s22DPoint[ ] X_Axis = new s22DPoint[ 2 ];
			s22DPoint[ ] Y_Axis = new s22DPoint[ 2 ];

			//COP
			X_Axis[ 0 ] = new s22DPoint( );
			X_Axis[ 0 ].fx = get_Datapoint( pHeatPump , true , "A" ).fTheta_sink;
			X_Axis[ 0 ].fy = new s21DPoint[ 3 ];
			X_Axis[ 1 ] = new s22DPoint( );
			X_Axis[ 1 ].fx = get_Datapoint( pHeatPump , false , "A" ).fTheta_sink;
			X_Axis[ 1 ].fy = new s21DPoint[ 3 ];

			short kd = 0;
			foreach ( string c in DataPointLetters )
			{
				X_Axis[ 0 ].fy[ kd ] = new s21DPoint( );
				X_Axis[ 0 ].fy[ kd ].fx = get_Datapoint( pHeatPump , true , c ).fTheta_source;
				X_Axis[ 0 ].fy[ kd ].fy = pHeatPump.bin[ 0 ].P( c ).fCOP_opt;

				X_Axis[ 1 ].fy[ kd ] = new s21DPoint( );
				X_Axis[ 1 ].fy[ kd ].fx = get_Datapoint( pHeatPump , false , c ).fTheta_source;
				X_Axis[ 1 ].fy[ kd ].fy = pHeatPump.bin[ 0 ].P( c ).fCOP_opt;

				kd++;
			}

			res.fCOP_source_sink[ imon ] = Interpolation.Get_2DInterpolation( ptheta_sink , ptheta_ssource , X_Axis );

			//Power
			Y_Axis[ 0 ] = new s22DPoint( );
			Y_Axis[ 0 ].fx = get_Datapoint( pHeatPump , true , "A" ).fTheta_sink;
			Y_Axis[ 0 ].fy = new s21DPoint[ 3 ];
			Y_Axis[ 1 ] = new s22DPoint( );
			Y_Axis[ 1 ].fx = get_Datapoint( pHeatPump , false , "A" ).fTheta_sink;
			Y_Axis[ 1 ].fy = new s21DPoint[ 3 ];

			kd = 0;
			foreach ( string c in DataPointLetters )
			{
				Y_Axis[ 0 ].fy[ kd ] = new s21DPoint( );
				Y_Axis[ 0 ].fy[ kd ].fx = get_Datapoint( pHeatPump , true , c ).fTheta_source;
				Y_Axis[ 0 ].fy[ kd ].fy = get_Datapoint( pHeatPump , true , c ).fPhi_rel;

				Y_Axis[ 1 ].fy[ kd ] = new s21DPoint( );
				Y_Axis[ 1 ].fy[ kd ].fx = get_Datapoint( pHeatPump , false , c ).fTheta_source;
				Y_Axis[ 1 ].fy[ kd ].fy = get_Datapoint( pHeatPump , false , c ).fPhi_rel;

				kd++;
			}

			res.fPhi_source_sink[ imon ] = Interpolation.Get_2DInterpolation( ptheta_sink , ptheta_ssource , Y_Axis );
		}

		// untere Einsatzgrenze der Wärmepumpe
		private float get_ltc( P58HeatGeneratorHeatPumpComponent pHeatPump )
		{
			// The standard lower limit is point E's source temperature in the mTn row.
			if ( pHeatPump.btheta_ltc_standard )
			{
				return get_Data14825( pHeatPump ).GetDatapoint_mTn( "E" ).fTheta_source;
			}
			else
			{
				return pHeatPump.ftheta_ltc;
			}
		}

		// Außentemperatur, bei der die maximale Vorlauftemperatur der Wärmepumpe erreicht wird
		private float get_WP_e( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP )
		{
			// Inverts the heating curve to find the outside temperature at which it reaches WTOL,
			// rounded with Math.Round's to-even default. For example, 20 − 32 · (30 / 35)^1.3 ≈
			// −6.2 becomes −6. DX-to-water and unlisted types use the design temperature.
			switch ( pHeatPump.Gen.enHeatPumpType )
			{
				case P58Enums.HpHeatPumpType.AirToWater:
				case P58Enums.HpHeatPumpType.BrineToWater:
				case P58Enums.HpHeatPumpType.WaterToWater:
				case P58Enums.HpHeatPumpType.ExhaustToWater:
					return (float)Math.Round( pHeatPump.ftheta_i - ( pHeatPump.ftheta_i - pHeatPump.fTheta_e_min ) * (float)Math.Pow( ( get_Data14825( pHeatPump ).fTheta_VL_WTOL - pHeatPump.ftheta_i ) / ( pOP.Configuration.ftheta_VA - pHeatPump.ftheta_i ) , pOP.fn ) );

				case P58Enums.HpHeatPumpType.DXToWater:
				default:
					return pHeatPump.fTheta_e_min;
			}
		}

		// Bivalenzpunkt
		protected float get_bp( P58HeatGeneratorHeatPumpComponent pHeatPump )
		{
			// Bivalent operation uses −7 as the standard or the user value; monovalent operation
			// puts the bivalence point at the lower limit.
			if ( pHeatPump.bBivalentOperationHeating )
			{
				if ( pHeatPump.btheta_bp_standard )
				{
					return -7;
				}
				else
				{
					return pHeatPump.ftheta_bp;
				}
			}
			else
			{
				return pHeatPump.ftheta_ltc;
			}
		}

		// Vorlauftemperatur nach Heizkurve
		protected float Get_theta_VL( float ptheta_VA , float ptheta_e , float ptheta_e_min , float ptheta_i , float pn )
		{
			// Heating curve flow temperature, e.g. ptheta_i 20, ptheta_VA 55, design −12 and pn
			// 1.3 at 0 outside give 20 + 35 · (20 / 32)^(1 / 1.3) ≈ 44.4.
			return ptheta_i + ( ptheta_VA - ptheta_i ) * (float)Math.Pow( ( ptheta_i - ptheta_e ) / ( ptheta_i - ptheta_e_min ) , 1 / pn );
		}

		protected P58HeatGeneratorHeatPumpDataPoint14825 get_Datapoint( P58HeatGeneratorHeatPumpComponent pHeatPump , bool HighTemperatureRow , string LetterID )
		{
			// true selects the nTn row and false the mTn row.
			if ( HighTemperatureRow )
			{
				return get_Data14825( pHeatPump ).GetDatapoint_nTn( LetterID );
			}
			else
			{
				return get_Data14825( pHeatPump ).GetDatapoint_mTn( LetterID );
			}
		}

		/// <summary>
		/// The defaults table is indexed by the numeric value of the heat pump type enum.
		/// </summary>
		protected P58HeatGeneratorHeatPumpData14825 get_Data14825( P58HeatGeneratorHeatPumpComponent pHeatPump )
		{
			// On standard data the heat pump takes annex C's data set of its kind, else its own data.
			return pHeatPump.Gen.bDataPerBin_Standard ? theAdditionalInterfaces.theMethodParameters.CurrentlySelectedDataTablesAndStructures.m_Part5_TablesC_HeatpumpDefaults[ (int)pHeatPump.Gen.enHeatPumpType ].Data14825 : ( pHeatPump.Generator as P58HeatGeneratorHeatPump ).Data14825;
		}

		public float get_deltatheta_M( P58HeatGeneratorHeatPumpComponent pHeatPump )
		{
			// The standard fdeltatheta_M is 5 for controllable pumps and 7 for others.
			if ( pHeatPump.Gen.bdeltatheta_M_Standard )
			{
				if ( pHeatPump.bControllable )
				{
					return 5;
				}
				else
				{
					return 7;
				}
			}
			else
			{
				return pHeatPump.Gen.fdeltatheta_M;
			}
		}

		/// <summary>
		/// Primary and secondary pump energy for heating. Air-to-water gets no primary power, and
		/// its primary flow keeps its earlier value. The secondary flow and power are recomputed on
		/// every call through Standard_Vdot_sek and Standard_Phi_aux.
		/// </summary>
		protected virtual void CalculateHeatPumpAuxHeating( P58HeatGeneratorHeatPumpComponent pHeatPump , P5OperatingData pOP , P58HeatGeneratorHeatPump lType )
		{
			if ( lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater )
			{
				lType.fPhi_prim_aux = 0;
			}
			else
			{
				lType.fVdot_prim = Standard_Vdot_prim( pHeatPump , lType , pOP );

				lType.fPhi_prim_aux = this.Standard_Phi_aux( lType.bPhi_prim_aux_Standard , lType.fPhi_prim_aux , lType.fdeltap_prim , lType.fVdot_prim , lType.feta_aux );
			}

			lType.fVdot_sek = this.Standard_Vdot_sek( pHeatPump , lType , pOP );

			lType.fPhi_sek_aux = Standard_Phi_aux( lType.bPhi_sek_aux_Standard , lType.fPhi_sek_aux , lType.fdeltap_sek , lType.fVdot_sek , lType.feta_aux );

			pHeatPump.fQ_h_g_aux.Reset( );
			pHeatPump.fW_gen_aux_sec = 0;
			float fTimeTotal = 0;

			// The outer counter, named imon, runs over bins, and the inner one over months.
			for ( short imon = 0 ; imon < pHeatPump.sn_bin ; imon++ )
			{
				P58ResultsHeatPumpPerBin binRes = pHeatPump.bin[ imon ];
				for ( short i = 0 ; i < 12 ; i++ )
				{
					float fIn_Out_Ratio = 1;
					// Controllable pumps scale auxiliary energy by delivered over maximum output,
					// e.g. 600 of 1000 gives 0.6; other pumps use 1.
					if ( pHeatPump.bControllable && binRes.fQ_h_outg_sin_max[ i ] > 0 )
					{
						fIn_Out_Ratio = binRes.fQ_h_outg_sng[ i ] / binRes.fQ_h_outg_sin_max[ i ];
					}
					// Primary pumps count in single operation only, secondary pumps in all heating
					// operation; negative results become 0.
					binRes.W_h_gen[ i ] = ( lType.fPhi_prim_aux * binRes.t_h_gen_op_sng[ i ] + lType.fPhi_sek_aux * binRes.t_h_gen_op[ i ] ) * fIn_Out_Ratio;
					fTimeTotal += lType.fPhi_prim_aux * binRes.t_h_gen_op_sng[ i ] + lType.fPhi_sek_aux * binRes.t_h_gen_op[ i ];
					binRes.W_h_gen[ i ] = Math.Max( binRes.W_h_gen[ i ] , 0 );

					pHeatPump.fQ_h_g_aux[ i ] += binRes.W_h_gen[ i ];
					// fW_gen_aux_sec collects the secondary part alone over all bins and months.
					pHeatPump.fW_gen_aux_sec += Math.Max( lType.fPhi_sek_aux * binRes.t_h_gen_op[ i ] * fIn_Out_Ratio , 0 );
				}
			}
			pHeatPump.fQ_h_g_aux.AddUp( );

			// strAdditionalInfo holds the ratio of scaled to unscaled auxiliary energy with three
			// decimals.
			float temp = pHeatPump.fQ_h_g_aux.fValue / fTimeTotal;
			pHeatPump.strAdditionalInfo = temp.ToString( "f3" );
		}

		private static readonly string[ ] DataPointLettersExtended = new string[ ] { "A", "B", "C", "F" };
		/// <summary>
		/// The three points A, B and C visited by every data point loop; point F is read by name
		/// where it is needed.
		/// </summary>
		private static readonly string[ ] DataPointLetters = new string[ ] { "A", "B", "C" };
	}
}
