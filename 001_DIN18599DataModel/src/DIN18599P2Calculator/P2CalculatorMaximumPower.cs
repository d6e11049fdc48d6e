/*
 * Computes the design maximum heating and cooling loads of building zones and, from those loads,
 * the monthly full-load running hours of heating and cooling. For heating,
 * CalculateMaximumHeatingPower adds a transmission part and a ventilation part at the heating
 * design outdoor temperature and writes the totals into the zone's Qdot_h_max results;
 * CalculateHeatingTime then divides monthly heat demand by that load. For cooling,
 * CalculateMaximumCoolingPowerWithoutMechVent first sets a design indoor temperature for every
 * cooled zone. It then fills July and September sink and source terms through the ventilation and
 * transmission helpers and turns them into a peak with CalculateQ_dot_c_max.
 * Calculate_MaximumCoolingPower_Final and CalculateCoolingTime read the results that run writes,
 * so it has to come first.
 */
namespace DIN18599P2Calculator
{
	using DIN18599DataModel;
	using DIN18599DataModel.P0GeneralModel;
	using DIN18599DataModel.P2HeatingCooling;
	using DIN18599DataModel.DIN18599Enumerations;
    using System.Collections;

	/// <summary>
	/// Exposes the class to COM with an automatically generated dual class interface.
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
	[System.Runtime.InteropServices.ComVisible(true)]
	internal class P2CalculatorMaximumPower
	{
		internal P2CalculatorMaximumPower()
		{
		}

		/// <summary>
		/// Fills the zone's Qdot_h_max for one zone. The transmission helper runs first and the
		/// ventilation helper second; both write into the same result object, and the two sums at
		/// the end read the fields they set. pIsForEnEV is only passed on.
		/// </summary>
		protected internal virtual void CalculateMaximumHeatingPower(DIN18599Building pBuilding, P0Zone pZone, 
            bool pIsForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			// This is the zone's own result object, not a copy, so the helpers write straight into
			// pZone.P2Results.
			P2NetEnergyMaximumHeatingPower l_Qdot_h_max = pZone.P2Results.Qdot_h_max;
			float l_ftheta_e = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;
			float l_ftheta_i_h_min = pZone.ResultsParameterZone.ftheta_i_h_min;
			// The design temperature difference, computed once so that both helpers use the same
			// value; e.g. a 20 °C minimum indoor and a −12 °C outdoor temperature give 32 K.
			float l_fdeltaT = l_ftheta_i_h_min - l_ftheta_e;

			CalculateSinksAndSourcesTransmissionForMaxHeatingPower(pBuilding, pZone, 
				l_ftheta_e, l_ftheta_i_h_min, l_fdeltaT, l_Qdot_h_max, 
                pIsForEnEV, pForEnEV07, pForEnEV09);

			CalculateHeatTransferVentilationForMaxHeatingPower(pBuilding, pZone, 
				l_ftheta_e, l_ftheta_i_h_min, l_fdeltaT, l_Qdot_h_max, 
				pZone.ResultsParameterZone.IsVentilated);

			// Load without mechanical ventilation: transmission plus infiltration, window and
			// interzonal ventilation.
			l_Qdot_h_max.fQdot_h_max = l_Qdot_h_max.fQdot_T_max + l_Qdot_h_max.fQdot_V_max;
			// Adds the mechanical ventilation share; e.g. 6.0 + 2.4 gives 8.4 kW, plus 1.7 kW
			// gives 10.1 kW. CalculateHeatingTime divides by this _res value.
			l_Qdot_h_max.fQdot_h_max_res = l_Qdot_h_max.fQdot_h_max + l_Qdot_h_max.fQdot_V_mech_min;
        }


        /// <summary>
        /// Accumulates the transmission part of the heating design load, in kW, into
        /// pQdot_max.fQdot_T_max. For each element, the conductance is multiplied by the
        /// temperature difference that applies to whatever lies on the element's other side, and
        /// 0.001 turns W into kW. On the element path the method only adds to the field and never
        /// resets it, so the value the field holds on entry is part of the result.
        /// </summary>
        protected internal void CalculateSinksAndSourcesTransmissionForMaxHeatingPower(
			DIN18599Building pBuild, P0Zone pZone, 
			float ptheta_e, float ptheta_i_h_min, float pdeltaT, 
			P2NetEnergyMaximumHeatingPower pQdot_max, 
            bool pIsForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			// Reused for every element as the temperature difference, in K, that multiplies the
			// element's conductance.
			float l_T_Factor = 0;

			P0Zone l_AdjacentZone;
			
			P2ResultsParameterConstructionElement l_ResultsParameter = null;
			P2ResultsTransmissionAndSolar l_ResultsFS = null;

			// For the reference building under the 2007 rules, the zone's whole transmission
			// coefficient H_T_h is used with the design difference. The early return skips both
			// the per-element loop and the separate thermal bridge term.
			if (pForEnEV07 && pBuild.IsReferenceBuilding)
			{
				float l_H_T_h = pZone.P2Results.H_T_h.fValue;
				l_T_Factor = ptheta_i_h_min - ptheta_e;
				// A non-positive difference gives zero instead of a negative load; e.g. H_T_h of
				// 200 W/K and 32 K give 200 × 32 × 0.001 = 6.4 kW.
				if (l_T_Factor > 0)
				{
					pZone.P2Results.Qdot_h_max.fQdot_T_max = l_H_T_h * l_T_Factor * 0.001f;
				}
				else
				{
					pZone.P2Results.Qdot_h_max.fQdot_T_max = 0.0f;
				}
				return;
			}


            foreach (P0ConstructionElement l_CE in pZone.ConstructionElements.Values)
			{
				l_ResultsParameter = l_CE.ResultsParameter;
				// The results are looked up for this zone's side of the element, because one
				// element can border two zones.
				l_ResultsFS = l_CE.GetResultsForCeAndFs(pZone.strObjectID);

				// Elements marked Internal for the heating case contribute nothing.
				if (l_ResultsFS.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal)
				{
                    // With the fx flag, the element is charged with a scaled share of the full
                    // indoor-outdoor difference, whatever it borders; e.g. fx 0.5 and 32 K give 16
                    // K.
                    if (l_ResultsFS.bCalculateWithFXCaseHeating)
                    {
                        // calculate with fx the value between ptheta_i_h_min and ptheta_e
                        l_T_Factor = l_ResultsParameter.fFx * (ptheta_i_h_min - ptheta_e);
                        pQdot_max.fQdot_T_max += l_ResultsFS.fH_T_tot * l_T_Factor * 0.001f;
                    }
                    else
                    {
                        switch (l_ResultsFS.enAdjacentToCaseHeating)
                        {
                            case P2Enums.AdjacentTo.Internal:
                                break;
                            case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                                break;
                            // Between two zones, heat counts only when it flows out of this zone,
                            // that is, when this zone's minimum indoor temperature is above its
                            // neighbour's. A neighbour that cannot be found adds nothing.
                            case P2Enums.AdjacentTo.ZoneZone:
                                l_AdjacentZone = l_CE.GetAdjacentZone(pZone.strObjectID);
                                if (l_AdjacentZone != null)
                                {
                                    l_T_Factor = ptheta_i_h_min - l_AdjacentZone.ResultsParameterZone.ftheta_i_h_min;
                                    if (l_T_Factor > 0)
                                    {
                                        pQdot_max.fQdot_T_max += l_ResultsFS.fH_T_tot * l_T_Factor * 0.001f;
                                    }
                                }
                                break;
                            // An element to outside takes the full design difference.
                            case P2Enums.AdjacentTo.ZoneOutside:
                                pQdot_max.fQdot_T_max += l_ResultsFS.fH_T_tot * pdeltaT * 0.001f;
                                break;
                            // Toward an unconditioned zone, the neighbour's temperature at the
                            // heating design condition is used. Unlike the zone-to-zone case, a
                            // negative difference is not dropped here, so it lowers the total.
                            case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                                l_AdjacentZone = l_CE.GetAdjacentZone(pZone.strObjectID);
                                if (l_AdjacentZone != null)
                                {
                                    l_T_Factor = ptheta_i_h_min - l_AdjacentZone.P2Results.Theta_u_h.theta_u_h_MaxHeatingPower.fValue;
                                    pQdot_max.fQdot_T_max += l_ResultsFS.fH_T_tot * l_T_Factor * 0.001f;
                                }
                                break;
                            // Ground elements use the ground coefficient fL_s times the design
                            // difference instead of fH_T_tot. For a reference building under the
                            // 2009 rules, the reference-building ground property replaces the
                            // actual one.
                            case P2Enums.AdjacentTo.ZoneGround:
                                {
                                    P2HeatTransmissionCoefficientDIN13370 l_GroundProperty = l_CE.HeatTransferToGroundProperty;
                                    if (pForEnEV09 && pBuild.IsReferenceBuilding)
                                    {
                                        l_GroundProperty = l_CE.HeatTransferToGroundProperty_ReferenceBuilding;
                                    }
                                    pQdot_max.fQdot_T_max += l_GroundProperty.fL_s * pdeltaT * 0.001f;
                                    break;
                                }
                        }
                    }
				}
			}

			// add thermal bridges
			pQdot_max.fQdot_T_max += pZone.P2Results.H_T_h.fH_T_WB * (ptheta_i_h_min - ptheta_e) * 0.001f;
		}


		/// <summary>
		/// Sets the ventilation part fQdot_V_max and the mechanical ventilation share
		/// fQdot_V_mech_min, both in kW. Coefficients and air flows come from entry 11, the last of
		/// the twelve monthly entries. Unlike the transmission helper, this method first assigns
		/// fQdot_V_max and only then adds the interzonal terms, so calling it again does not stack
		/// results.
		/// </summary>
		protected internal virtual void CalculateHeatTransferVentilationForMaxHeatingPower(
			DIN18599Building pBuild, P0Zone pZone, 
			float ptheta_e, float ptheta_i_h_min, float pdeltaT, 
			P2NetEnergyMaximumHeatingPower pQdot_max, 
			bool bWithMechanicalVentilation)
		{
            // Infiltration plus window conductance times the design difference; e.g. (40 + 20) W/K
            // × 32 K × 0.001 = 1.92 kW.
            pQdot_max.fQdot_V_max = (pZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_inf.fValue
				+ pZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_win.fValue ) * pdeltaT * 0.001f;

			// Interzonal air exchange. A null array means there are no related zones, and this
			// step is skipped.
			P2ZoneInterrelationElement[] l_AllInterrelations = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(pZone.strObjectID);
			if (l_AllInterrelations != null)
			{
				P0Zone l_OtherZone;
				foreach (P2ZoneInterrelationElement l_Zone in l_AllInterrelations)
				{
					// Only relations flagged for heating count. An other-zone ID that the building
					// cannot resolve also adds nothing.
					if (l_Zone.bConsiderForHeating == true)
					{
						l_OtherZone = pBuild.GetZone(l_Zone.GetOtherZoneID(pZone.strObjectID));
						if (l_OtherZone != null)
						{
                            float l_fdeltaTemperature = 0.0f;
                            // A heated neighbour is taken at its own minimum indoor temperature,
                            // and an unheated one at its temperature at the heating design
                            // condition. The difference can be negative, and then it reduces the
                            // load.
                            if (l_OtherZone.ResultsParameterZone.IsHeated)
                            {
                                l_fdeltaTemperature = ptheta_i_h_min - l_OtherZone.ResultsParameterZone.ftheta_i_h_min;
                            }
                            else
                            {
                                l_fdeltaTemperature = ptheta_i_h_min - l_OtherZone.P2Results.Theta_u_h.theta_u_h_MaxHeatingPower.fValue;
                            }

                            // This zone's own interzonal conductance H_V_z is applied to every
                            // related zone that passes the checks above.
                            pQdot_max.fQdot_V_max += pZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_z.fValue * l_fdeltaTemperature * 0.001f;
						}
					}
				}
			}

			if (bWithMechanicalVentilation == true)
			{
                float l_fVdot_mech = 0.0f;
                // Non-residential zones take the mechanical air flow from the P3 air-conditioning
                // results, and residential zones take it from the P2 mechanical ventilation
                // results, both at entry 11.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
                {
                    l_fVdot_mech = pZone.P3Results.ResultsAC_nutz[11].fVdot_mech_m;
                }
                else
                {
                    l_fVdot_mech = pZone.P2Results.H_V_mech_nutz[11].fVdot_mech_b;
                }

                // Air flow times 0.34 Wh/(m³·K), the volumetric heat capacity of air, times the
                // gap between the minimum indoor temperature and the supply air temperature; e.g.
                // 1000 × 0.34 × (20 − 15) × 0.001 = 1.7 kW. Supply air warmer than the room would
                // give a negative value, which the next step clamps to zero. The supply
                // temperature is read from the result object, not computed here.
                pQdot_max.fQdot_V_mech_min = l_fVdot_mech * 0.34f * (ptheta_i_h_min - pQdot_max.ftheta_V_mech_MaxHeatingPower) * 0.001f;
				if ( pQdot_max.fQdot_V_mech_min < 0)
					pQdot_max.fQdot_V_mech_min = 0;
			}
			else
			{
				pQdot_max.fQdot_V_mech_min = 0;
			}
		}


		/// <summary>
		/// Derives monthly heating running hours from monthly heat demand and the maximum load
		/// fQdot_h_max_res. It does this separately for use days (nutz) and for the other days
		/// (we), and t_x holds their sum. Unheated zones return at once and keep whatever t_x
		/// values they already had. The method needs the maximum heating load to have been
		/// calculated first.
		/// </summary>
		protected internal void CalculateHeatingTime(DIN18599Building pBuilding, P0Zone pZone)
		{
            if (pZone.ResultsParameterZone.IsHeated == false)
                return;

			P2NetEnergyAnnual l_Q = pZone.P2Results.Q_h_b_a;
			float l_Qdot_h_max = pZone.P2Results.Qdot_h_max.fQdot_h_max_res;
            float l_Faktor = 0.0f;
            float l_t_x = 0.0f;
			// Zones heated only by an air-conditioning system that have P3 results add the AC
			// maximum heating power to the load and the monthly ventilation heat fQ_V_h_b to each
			// month's demand.
			if (pZone.ResultsParameterZone.IsHeatedByStaticSystem == false
                && pZone.ResultsParameterZone.IsHeatedByACSystem == true
                && pZone.P3Results != null)
            {
                l_Qdot_h_max += pZone.P3Results.fQdot_h_ac_max;

				for (short i = 0; i<12; i++)
				{
					// A load of 0.0001 kW or less counts as no load and gives zero hours, which
					// also keeps the division below from using zero.
					if (l_Qdot_h_max > 0.0001f)
					{
						// Ratio of the month's demand to what the peak load could deliver in the
						// month's days at 24 h each.
						l_Faktor = (l_Q.Q_b_mth[i].Q_b_nutz.fValue + pZone.P3Results.fQ_V_h_b[i]) / (l_Qdot_h_max * 24.0f);
						// Above 0.05, the system counts as running all day on every use day; e.g.
						// 500 kWh / (10 kW × 24 h) ≈ 2.08, so 31 days give t_x = 744 h.
						if (l_Faktor > 0.05f)
						{
							l_t_x = pZone.ResultsParameterZone.d_nutz[i] * 24f;
						}
						else
						{
							// Below the threshold, the hours fall linearly toward zero. The factor
							// 20 equals 1 / 0.05, so both branches agree at 0.05. For example, 6
							// kWh / 240 kWh = 0.025 gives 0.025 × 31 × 24 × 20 = 372 h, half of
							// 744 h.
							l_t_x = l_Faktor * pZone.ResultsParameterZone.d_nutz[i] * 24f * 20f;
						}
					}
					else
					{
						l_t_x = 0;
					}
					l_Q.t_x_nutz[i] = l_t_x;
					// t_x is assigned here and the other-days hours are added below, so that t_x =
					// t_x_nutz + t_x_we for every month.
					l_Q.t_x[i] = l_t_x;

                    if (l_Qdot_h_max > 0.0001f)
					{
						l_Faktor = (l_Q.Q_b_mth[i].Q_b_we.fValue + pZone.P3Results.fQ_V_h_b[i]) / (l_Qdot_h_max * 24.0f);
						if (l_Faktor > 0.05f)
						{
							l_t_x = pZone.ResultsParameterZone.d_we[i] * 24f;
						}
						else
						{
							l_t_x = l_Faktor * pZone.ResultsParameterZone.d_we[i] * 24f * 20f;
						}
					}
					else
					{
						l_t_x = 0;
					}
					l_Q.t_x_we[i] = l_t_x;
					l_Q.t_x[i] += l_t_x;
				}

			}
			else
			{
				// Same procedure as above without the AC load and ventilation heat additions.
				for (short i = 0; i < 12; i++)
				{
					if (l_Qdot_h_max > 0.0001f)
					{
						l_Faktor = (l_Q.Q_b_mth[i].Q_b_nutz.fValue) / (l_Qdot_h_max * 24.0f);
                        if (l_Faktor > 0.05f)
						{
							l_t_x = pZone.ResultsParameterZone.d_nutz[i] * 24f;
						}
						else
						{
							l_t_x = l_Faktor * pZone.ResultsParameterZone.d_nutz[i] * 24f * 20f;
						}
					}
					else
					{
						l_t_x = 0.0f;
					}
					l_Q.t_x_nutz[i] = l_t_x;
					l_Q.t_x[i] = l_t_x;
                    
                    if (l_Qdot_h_max > 0.0001f)
					{
						l_Faktor = (l_Q.Q_b_mth[i].Q_b_we.fValue) / (l_Qdot_h_max * 24.0f);
                        if (l_Faktor > 0.05f)
						{
							l_t_x = pZone.ResultsParameterZone.d_we[i] * 24f;
						}
						else
						{
							l_t_x = l_Faktor * pZone.ResultsParameterZone.d_we[i] * 24f * 20f;
						}
					}
					else
					{
						l_t_x = 0;
					}
					l_Q.t_x_we[i] = l_t_x;
					l_Q.t_x[i] += l_t_x;
				}
			}
			// All twelve monthly values are entered before AddUp is called on each of the three
			// arrays.
			l_Q.t_x_nutz.AddUp();
			l_Q.t_x_we.AddUp();
			l_Q.t_x.AddUp();
		}

		/// <summary>
		/// Computes cooling design loads for every cooled zone in two passes. The first pass sets
		/// each cooled zone's design indoor temperature, because the ventilation helper reads that
		/// value from neighbouring cooled zones. For each zone, ventilation runs before
		/// transmission, and the peak formula follows. The larger of the July and September peaks
		/// becomes the zone's fQdot_c_max and fQdot_c_max_res.
		/// </summary>
		protected internal void CalculateMaximumCoolingPowerWithoutMechVent(DIN18599Building pBuilding, 
            bool pForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			// Collects the cooled zones so that the second pass visits only them.
			ArrayList l_AlCooledZones = new ArrayList();
			float l_ftheta_i_c = 0.0f;
			float l_ftheta_e_Jul = 0.0f;
            float l_fdeltaTJul = 0.0f;
            float l_fdeltaTSept = 0.0f;

            foreach (P0Zone l_Zone in pBuilding.Zones.Values)
			{
				if (l_Zone.ResultsParameterZone.IsCooled)
				{
					// Midpoint between the maximum temperature and the setpoint lowered by 2 K;
					// e.g. a maximum of 26 °C and a setpoint of 24 °C give (26 + 24 − 2) × 0.5 =
					// 24 °C.
					l_Zone.P2Results.Qdot_c_max.ftheta_i_c_max_d = (l_Zone.BoundaryCondition.UserProfile.ftheta_i_c_max 
                        + l_Zone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2.0f) * 0.5f;
					l_AlCooledZones.Add(l_Zone);
				}
			}

			// Alle entsprechend der definierten Konditionierung gekühlten Zonen betrachten

			foreach (P0Zone l_Zone in l_AlCooledZones)
			{
				l_ftheta_i_c = l_Zone.P2Results.Qdot_c_max.ftheta_i_c_max_d;

				P2NetEnergyMaximumCoolingPowerCase l_Qdot_c_max_July = l_Zone.P2Results.Qdot_c_max.Qdot_c_max_july;
                l_ftheta_e_Jul = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e;
                // Positive when the zone is warmer than the July design outdoor temperature, so
                // that heat leaves the zone; e.g. 24 − 30 = −6 K, which makes the outdoor air a
                // source.
                l_fdeltaTJul = l_ftheta_i_c - l_ftheta_e_Jul;

                float l_ftheta_e_Sep = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e;
                P2NetEnergyMaximumCoolingPowerCase l_Qdot_c_max_Sept = l_Zone.P2Results.Qdot_c_max.Qdot_c_max_sept;
				l_fdeltaTSept =  l_ftheta_i_c - l_ftheta_e_Sep;

				// The ventilation helper runs first because it sets the H_V coefficients that the
				// time constant and CalculateQ_dot_c_max divide by.
				CalculateHeatTransferVentilationForMaxCoolingLoad(pBuilding, l_Zone, 
					l_ftheta_i_c, l_ftheta_e_Jul, l_fdeltaTJul, l_Qdot_c_max_July, 
					l_ftheta_e_Sep, l_fdeltaTSept, l_Qdot_c_max_Sept 
					);

				CalculateSinksAndSourcesTransmissionForMaxCoolingLoad(pBuilding, l_Zone, 
					l_ftheta_i_c, l_ftheta_e_Jul, l_fdeltaTJul, l_Qdot_c_max_July, 
					l_ftheta_e_Sep, l_fdeltaTSept, l_Qdot_c_max_Sept,
                    pForEnEV, pForEnEV07, pForEnEV09);
				
				// Zeitkonstante
				l_Zone.P2Results.Qdot_c_max.ftau = l_Zone.P2Results.fC_wirk 
					/ (l_Zone.P2Results.H_T_c.fValue + l_Zone.P2Results.Qdot_c_max.H_V.H_V_inf.fValue + l_Zone.P2Results.Qdot_c_max.H_V.H_V_win.fValue);

                // Turns the sink and source sums of each design month into a peak load. The user
                // profile supplies the indoor temperature swing and the daily operating hours.
                CalculateQ_dot_c_max(l_Qdot_c_max_July, l_Qdot_c_max_Sept, l_Zone.P2Results, l_Zone.P2Results.fC_wirk, 
					l_Zone.BoundaryCondition.UserProfile.fdelta_theta_i_NA, l_Zone.BoundaryCondition.UserProfile.ft_v_op_d);

                // Values below 0.0001 kW, negative ones included, are set to zero.
                if (l_Qdot_c_max_July.fQdot_c_max < 0.0001f)
				{
					l_Qdot_c_max_July.fQdot_c_max = 0.0f;
				}

				if (l_Qdot_c_max_Sept.fQdot_c_max < 0.0001f)
				{
					l_Qdot_c_max_Sept.fQdot_c_max = 0.0f;
				}

				// The larger design month wins, and a tie goes to September. At this point _res
				// equals the peak; Calculate_MaximumCoolingPower_Final may overwrite it later.
				if (l_Qdot_c_max_July.fQdot_c_max > l_Qdot_c_max_Sept.fQdot_c_max)
				{
					l_Zone.P2Results.Qdot_c_max.fQdot_c_max = l_Qdot_c_max_July.fQdot_c_max;
					l_Zone.P2Results.Qdot_c_max.fQdot_c_max_res = l_Qdot_c_max_July.fQdot_c_max;
				}
				else
				{
					l_Zone.P2Results.Qdot_c_max.fQdot_c_max = l_Qdot_c_max_Sept.fQdot_c_max;
					l_Zone.P2Results.Qdot_c_max.fQdot_c_max_res = l_Qdot_c_max_Sept.fQdot_c_max;
                }
            }
		}

		/// <summary>
		/// Evaluates equation (47) for July and September. Each sink and source group is brought up
		/// to date with AddUp, innermost parts first, before its fValue is read. The time constant
		/// is written into pResP2 and shared by both months.
		/// </summary>
		protected internal void CalculateQ_dot_c_max(P2NetEnergyMaximumCoolingPowerCase pJuly, P2NetEnergyMaximumCoolingPowerCase pSept,
			P2ResultsZone pResP2, float pC_wirk, float pdelta_theta, float pT_c_op_d)
		{
			pdelta_theta = 2.0f;
			pJuly.Qdot_sink_max.Q_I_sink.AddUp();
			pJuly.Qdot_sink_max.Q_S.AddUp();
			pJuly.Qdot_sink_max.Q_T.AddUp();
			pJuly.Qdot_sink_max.Q_V.AddUp();
			pJuly.Qdot_sink_max.AddUp();
			
			pJuly.Qdot_source_max.Q_I_source.AddUp();
			pJuly.Qdot_source_max.Q_S.AddUp();
			pJuly.Qdot_source_max.Q_T.AddUp();
			pJuly.Qdot_source_max.Q_V.AddUp();
			pJuly.Qdot_source_max.AddUp();

			// Time constant in hours; e.g. C_wirk 12000 Wh/K over 100 W/K gives 120 h, so 1 + 0.3
			// × e^−1 ≈ 1.11. With source 10 kW and sink 4 kW the first term is 0.8 × 6 × 1.11 ≈
			// 5.33 kW. The last term is zero for 12 operating hours and turns negative for longer
			// daily operation.
			pResP2.Qdot_c_max.ftau = pC_wirk / (pResP2.H_T_c.fValue + pResP2.Qdot_c_max.H_V.fValue);


			//Qdot_c_max' = 0,8* (Qdot_S'-Qdot_I') * (1 + 0,3* expression (  ( −τ/120) )) − C _wirk 60 (∆θi − 2) /1000 + C_wirk/40 (12 / t_op-d -1) /1000 Gl (47)
            pJuly.fQdot_c_max = 0.8f * (pJuly.Qdot_source_max.fValue - pJuly.Qdot_sink_max.fValue) 
				* (1.0f + 0.3f * (float)System.Math.Exp(-pResP2.Qdot_c_max.ftau / 120.0f)) 
				- pC_wirk / 60.0f * (pdelta_theta - 2.0f) * 0.001f + pC_wirk / 40.0f * (12.0f / pT_c_op_d - 1.0f) * 0.001f;
			
			// September repeats the same steps with its own sums and the shared time constant.
			pSept.Qdot_sink_max.Q_I_sink.AddUp();
			pSept.Qdot_sink_max.Q_S.AddUp();
			pSept.Qdot_sink_max.Q_T.AddUp();
			pSept.Qdot_sink_max.Q_V.AddUp();
			pSept.Qdot_sink_max.AddUp();
			
			pSept.Qdot_source_max.Q_I_source.AddUp();
			pSept.Qdot_source_max.Q_S.AddUp();
			pSept.Qdot_source_max.Q_T.AddUp();
			pSept.Qdot_source_max.Q_V.AddUp();
			pSept.Qdot_source_max.AddUp();

			//Qdot_c_max' = 0,8* (Qdot_S'-Qdot_I') * (1 + 0,3* expression (  ( −τ/120) )) − C _wirk 60 (∆θi − 2) /1000 + C_wirk/40 (12 / t_op-d -1) /1000 Gl (47)
            pSept.fQdot_c_max = 0.8f * (pSept.Qdot_source_max.fValue - pSept.Qdot_sink_max.fValue) 
				* (1.0f + 0.3f * (float)System.Math.Exp(-pResP2.Qdot_c_max.ftau / 120.0f)) 
				- pC_wirk / 60.0f * (pdelta_theta - 2.0f) * 0.001f + pC_wirk / 40.0f * (12.0f / pT_c_op_d - 1.0f) * 0.001f;
		}

		/// <summary>
		/// Applies to non-residential zones cooled by an AC system. It subtracts from each month's
		/// peak the share covered by the mechanical supply air, clamps the result, and stores the
		/// larger value as the zone's fQdot_c_max_res. Other zones keep the value from the earlier
		/// cooling run. The method reads P3Results entry 11.
		/// </summary>
		protected internal void Calculate_MaximumCoolingPower_Final(DIN18599Building pBuilding, P0Zone pZone)
		{
			P2NetEnergyMaximumCoolingPowerCase l_Qdot_c_max_July = pZone.P2Results.Qdot_c_max.Qdot_c_max_july;
			P2NetEnergyMaximumCoolingPowerCase l_Qdot_c_max_Sept = pZone.P2Results.Qdot_c_max.Qdot_c_max_sept;

			if (pZone.ResultsParameterZone.bIsNonResidentialZone == true
                && pZone.ResultsParameterZone.IsCooledByACSystem == true)
			{
				// e.g. 12 kW − 2000 × 0.34 × (24 − 18) × 0.001 = 12 − 4.08 = 7.92 kW.
				l_Qdot_c_max_July.fQdot_c_max_res = l_Qdot_c_max_July.fQdot_c_max 
					- pZone.P3Results.ResultsAC_nutz[11].fVdot_mech_m * 0.34f * (pZone.P2Results.Qdot_c_max.ftheta_i_c_max_d - l_Qdot_c_max_July.ftheta_V_mech_MaxCoolingPower) * 0.001f;
				if (l_Qdot_c_max_July.fQdot_c_max_res < 0.0001f)
				{
					l_Qdot_c_max_July.fQdot_c_max_res = 0.0f;
				}
				l_Qdot_c_max_Sept.fQdot_c_max_res = l_Qdot_c_max_Sept.fQdot_c_max
					- pZone.P3Results.ResultsAC_nutz[11].fVdot_mech_m * 0.34f * (pZone.P2Results.Qdot_c_max.ftheta_i_c_max_d - l_Qdot_c_max_Sept.ftheta_V_mech_MaxCoolingPower) * 0.001f;
				if (l_Qdot_c_max_Sept.fQdot_c_max_res < 0.0001f)
				{
					l_Qdot_c_max_Sept.fQdot_c_max_res = 0.0f;
				}

				// On a tie, the September value is used.
				if (l_Qdot_c_max_July.fQdot_c_max_res > l_Qdot_c_max_Sept.fQdot_c_max_res)
				{
					pZone.P2Results.Qdot_c_max.fQdot_c_max_res = l_Qdot_c_max_July.fQdot_c_max_res;
				}
				else
				{
					pZone.P2Results.Qdot_c_max.fQdot_c_max_res = l_Qdot_c_max_Sept.fQdot_c_max_res;
				}
            }
		}


		/// <summary>
		/// Adds the transmission sink and source terms for July and September. A positive
		/// difference goes to the sink; otherwise the value is multiplied by −1 and added to the
		/// source, so both accumulate non-negative amounts. Fields are increased with +=, so the
		/// values they hold on entry remain part of the result.
		/// </summary>
		protected internal void CalculateSinksAndSourcesTransmissionForMaxCoolingLoad(
			DIN18599Building pBuild, P0Zone pZone, 
			float ptheta_i, float ptheta_e_jul, float pdeltaTJuly,  P2NetEnergyMaximumCoolingPowerCase pJuly, 
			float ptheta_e_sept, float pdeltaTSept, P2NetEnergyMaximumCoolingPowerCase pSept,
            bool pIsForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			float l_deltaTJuly = pdeltaTJuly;
			float l_deltaTSept = pdeltaTSept;

			P2ResultsParameterConstructionElement l_ResultsParameter = null;
			P2ResultsTransmissionAndSolar l_ResultsFS = null;
			P0Zone l_AdjacentZone;

			// For the reference building under the 2007 rules, the zone coefficient H_T_c is used,
			// Q_T.fValue is written directly, and the method returns before the per-element loop.
			if (pForEnEV07 && pBuild.IsReferenceBuilding)
			{
				float l_H_T_c = pZone.P2Results.H_T_c.fValue;
				
				// Juli
				if (pdeltaTJuly > 0)
				{
					pJuly.Qdot_sink_max.Q_T.fValue =  l_H_T_c * pdeltaTJuly * 0.001f;
				}
				else
				{
					pJuly.Qdot_source_max.Q_T.fValue =  l_H_T_c * pdeltaTJuly * 0.001f;
				}

				// September
				if (pdeltaTSept > 0)
				{
					pSept.Qdot_sink_max.Q_T.fValue =  l_H_T_c * pdeltaTSept * 0.001f;
				}
				else
				{
					pSept.Qdot_source_max.Q_T.fValue =  l_H_T_c * pdeltaTSept * 0.001f;
				}
				return;
			}


            foreach (P0ConstructionElement l_CE in pZone.ConstructionElements.Values)
			{
				l_ResultsParameter = l_CE.ResultsParameter;
				l_ResultsFS = l_CE.GetResultsForCeAndFs(pZone.strObjectID);

				if (l_ResultsFS.enAdjacentToCaseCooling != P2Enums.AdjacentTo.Internal)
				{
					// Reset for every element, because an earlier element may have scaled or
					// replaced these differences.
					l_deltaTJuly = pdeltaTJuly;
					l_deltaTSept = pdeltaTSept;

                    // In the fx branch, the full differences are scaled by fx. Only outside,
                    // unconditioned and ground elements contribute here; zone-to-zone elements are
                    // ignored.
                    if (l_ResultsFS.bCalculateWithFXCaseCooling)
                    {
                        l_deltaTJuly = l_ResultsParameter.fFx * pdeltaTJuly;
                        l_deltaTSept = l_ResultsParameter.fFx * pdeltaTSept;
                        
                        switch (l_ResultsFS.enAdjacentToCaseCooling)
                        {
                            case P2Enums.AdjacentTo.Internal:
                                break;
                            case P2Enums.AdjacentTo.ZoneZone:
                                break;
                            case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                                break;
                            // e.g. 50 W/K and −6 K in July give 50 × 6 × 0.001 = 0.3 kW added to
                            // the July source.
                            case P2Enums.AdjacentTo.ZoneOutside:
                                // Juli
                                if (l_deltaTJuly > 0)
                                {
                                    pJuly.Qdot_sink_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTJuly * 0.001f;
                                }
                                else
                                {
                                    pJuly.Qdot_source_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTJuly * -1.0f * 0.001f;
                                }
                                // September
                                if (l_deltaTSept > 0)
                                {
                                    pSept.Qdot_sink_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTSept * 0.001f;
                                }
                                else
                                {
                                    pSept.Qdot_source_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTSept * -1.0f * 0.001f;
                                }
                                break;
                            case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                                // Juli
                                if (l_deltaTJuly > 0)
                                {
                                    pJuly.Qdot_sink_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTJuly * 0.001f;
                                }
                                else
                                {
                                    pJuly.Qdot_source_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTJuly * -1.0f * 0.001f;
                                }
                                // September
                                if (l_deltaTSept > 0)
                                {
                                    pSept.Qdot_sink_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTSept * 0.001f;
                                }
                                else
                                {
                                    pSept.Qdot_source_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTSept * -1.0f * 0.001f;
                                }
                                break;
                            // In this fx branch, ground elements use fH_T_tot, while the non-fx
                            // branch uses fL_s.
                            case P2Enums.AdjacentTo.ZoneGround:
                                // Juli
                                if (l_deltaTJuly > 0)
                                {
                                    pJuly.Qdot_sink_max.Q_T.fQ_T_s += l_ResultsFS.fH_T_tot * l_deltaTJuly * 0.001f;
                                }
                                else
                                {
                                    pJuly.Qdot_source_max.Q_T.fQ_T_s += l_ResultsFS.fH_T_tot * l_deltaTJuly * -1.0f * 0.001f;
                                }
                                // September
                                if (l_deltaTSept > 0)
                                {
                                    pSept.Qdot_sink_max.Q_T.fQ_T_s += l_ResultsFS.fH_T_tot * l_deltaTSept * 0.001f;
                                }
                                else
                                {
                                    pSept.Qdot_source_max.Q_T.fQ_T_s += l_ResultsFS.fH_T_tot * l_deltaTSept * -1.0f * 0.001f;
                                }
                                break;
                        }
                    }
                    else
                    {
                        switch (l_ResultsFS.enAdjacentToCaseCooling)
                        {
                            case P2Enums.AdjacentTo.Internal:
                                break;
                            case P2Enums.AdjacentTo.ZoneZone:
                                // The neighbour's design cooling temperature is built from its
                                // user profile with the same midpoint formula that the caller uses
                                // for cooled zones.
                                l_AdjacentZone = l_CE.GetAdjacentZone(pZone.strObjectID);
                                if (l_AdjacentZone != null)
                                {
                                    l_deltaTJuly = ptheta_i - ((l_AdjacentZone.BoundaryCondition.UserProfile.ftheta_i_c_max + l_AdjacentZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2.0f) * 0.5f);
                                    if (l_deltaTJuly > 0)
                                    {
                                        pJuly.Qdot_sink_max.Q_T.fQ_T_z += l_ResultsFS.fH_T_tot * pdeltaTJuly * 0.001f;
                                        pSept.Qdot_sink_max.Q_T.fQ_T_z += l_ResultsFS.fH_T_tot * pdeltaTJuly * 0.001f;
                                    }
                                    else
                                    {
                                        pJuly.Qdot_source_max.Q_T.fQ_T_z += l_ResultsFS.fH_T_tot * pdeltaTJuly * -1.0f * 0.001f;
                                        pSept.Qdot_source_max.Q_T.fQ_T_z += l_ResultsFS.fH_T_tot * pdeltaTJuly * -1.0f * 0.001f;
                                    }
                                }
                                break;
                            case P2Enums.AdjacentTo.ZoneOutside:
                                // Juli
                                if (l_deltaTJuly > 0)
                                {
                                    pJuly.Qdot_sink_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTJuly * 0.001f;
                                }
                                else
                                {
                                    pJuly.Qdot_source_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTJuly * -1.0f * 0.001f;
                                }
                                // September
                                if (l_deltaTSept > 0)
                                {
                                    pSept.Qdot_sink_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTSept * 0.001f;
                                }
                                else
                                {
                                    pSept.Qdot_source_max.Q_T.fQ_T_e += l_ResultsFS.fH_T_tot * l_deltaTSept * -1.0f * 0.001f;
                                }
                                break;
                            // An unconditioned neighbour has separate July and September design
                            // temperatures, so each month gets its own difference.
                            case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                                l_AdjacentZone = l_CE.GetAdjacentZone(pZone.strObjectID);
                                if (l_AdjacentZone != null)
                                {
                                    l_deltaTJuly = ptheta_i - l_AdjacentZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.fValue;
                                    l_deltaTSept = ptheta_i - l_AdjacentZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.fValue;
                                    // Juli
                                    if (l_deltaTJuly > 0)
                                    {
                                        pJuly.Qdot_sink_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTJuly * 0.001f;
                                    }
                                    else
                                    {
                                        pJuly.Qdot_source_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTJuly * -1.0f * 0.001f;
                                    }
                                    // September
                                    if (l_deltaTSept > 0)
                                    {
                                        pSept.Qdot_sink_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTSept * 0.001f;
                                    }
                                    else
                                    {
                                        pSept.Qdot_source_max.Q_T.fQ_T_u += l_ResultsFS.fH_T_tot * l_deltaTSept * -1.0f * 0.001f;
                                    }
                                }
                                break;
                            // Ground elements use fL_s. For a reference building under the 2009
                            // rules, the reference-building ground property replaces the actual
                            // one.
                            case P2Enums.AdjacentTo.ZoneGround:
                                {
                                    P2HeatTransmissionCoefficientDIN13370 l_GroundProperty = l_CE.HeatTransferToGroundProperty;
                                    if (pForEnEV09 && pBuild.IsReferenceBuilding)
                                    {
                                        l_GroundProperty = l_CE.HeatTransferToGroundProperty_ReferenceBuilding;
                                    }
                                    // Juli
                                    if (pdeltaTJuly > 0)
                                    {
                                        pJuly.Qdot_sink_max.Q_T.fQ_T_s += l_GroundProperty.fL_s * pdeltaTJuly * 0.001f;
                                    }
                                    else
                                    {
                                        pJuly.Qdot_source_max.Q_T.fQ_T_s += l_GroundProperty.fL_s * pdeltaTJuly * -1.0f * 0.001f;
                                    }
                                    // September
                                    if (pdeltaTSept > 0)
                                    {
                                        pSept.Qdot_sink_max.Q_T.fQ_T_s += l_GroundProperty.fL_s * pdeltaTSept * 0.001f;
                                    }
                                    else
                                    {
                                        pSept.Qdot_source_max.Q_T.fQ_T_s += l_GroundProperty.fL_s * pdeltaTSept * -1.0f * 0.001f;
                                    }
                                    break;
                                }
                        }
                    }
                }
			}

            // add thermal bridges
            pJuly.Qdot_source_max.Q_T.fQ_T_WB = pZone.P2Results.H_T_c.fH_T_WB * pdeltaTJuly * 0.001f;
            // add thermal bridges
			pSept.Qdot_source_max.Q_T.fQ_T_WB = pZone.P2Results.H_T_h.fH_T_WB * pdeltaTSept * 0.001f;
        }

		/// <summary>
		/// Adds the ventilation sink and source terms for July and September, covering
		/// infiltration, window ventilation and interzonal air exchange. It also stores the H_V
		/// coefficients under Qdot_c_max.H_V, which the caller's time constant reads. The
		/// infiltration and window terms are assigned, while the interzonal terms are added with
		/// +=.
		/// </summary>
		protected internal void CalculateHeatTransferVentilationForMaxCoolingLoad(
			DIN18599Building pBuild, P0Zone pZone, 
			float ptheta_i, float ptheta_e_jul, float pdeltaTJuly,  P2NetEnergyMaximumCoolingPowerCase pJuly, 
			float ptheta_e_sept, float pdeltaTSept, P2NetEnergyMaximumCoolingPowerCase pSept 
			)
		{
			float l_HV;

			// Infiltration air change n_inf = n_50 × e_wind; e.g. 2 /h × 0.07 = 0.14 /h, and a
			// volume of 1000 m³ then gives 0.14 × 1000 × 0.34 = 47.6 W/K.
			pZone.P2Results.Qdot_c_max.H_V.H_V_inf.fn_inf = pZone.ResultsParameterZone.fn_50 * pZone.ResultsParameterZone.fe_wind;
			l_HV = pZone.P2Results.Qdot_c_max.H_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
			pZone.P2Results.Qdot_c_max.H_V.H_V_inf.fValue = l_HV;

			// Same sign convention as for transmission: a positive difference goes to the sink,
			// otherwise the magnitude goes to the source.
			if (pdeltaTJuly > 0)
			{
				pJuly.Qdot_sink_max.Q_V.fQ_V_inf = l_HV * pdeltaTJuly * 0.001f;
			}
			else
			{
				pJuly.Qdot_source_max.Q_V.fQ_V_inf = l_HV * pdeltaTJuly * -1.0f * 0.001f;
			}
			
			if (pdeltaTSept > 0)
			{
				pSept.Qdot_sink_max.Q_V.fQ_V_inf = l_HV * pdeltaTSept * 0.001f;
			}
			else
			{
				pSept.Qdot_source_max.Q_V.fQ_V_inf = l_HV * pdeltaTSept * -1.0f * 0.001f;
			}

			// Fensterlüftung
			pZone.P2Results.Qdot_c_max.H_V.H_V_win.fn_win = 0.1f;
			// Window ventilation uses a fixed air change of 0.1 /h; e.g. 1000 m³ gives 0.1 × 1000
			// × 0.34 = 34 W/K.
			l_HV = pZone.P2Results.Qdot_c_max.H_V.H_V_win.fn_win * pZone.ResultsParameterZone.fV * 0.34f;
			pZone.P2Results.Qdot_c_max.H_V.H_V_win.fValue = l_HV;

            if (pdeltaTJuly > 0)
			{
				pJuly.Qdot_sink_max.Q_V.fQ_V_win = l_HV * pdeltaTJuly * 0.001f;
			}
			else
			{
				pJuly.Qdot_source_max.Q_V.fQ_V_win = l_HV * pdeltaTJuly * -1.0f * 0.001f;
			}
			
			if (pdeltaTSept > 0)
			{
				pSept.Qdot_sink_max.Q_V.fQ_V_win = l_HV * pdeltaTSept * 0.001f;
			}
			else
			{
				pSept.Qdot_source_max.Q_V.fQ_V_win = l_HV * pdeltaTSept * -1.0f * 0.001f;
			}

			// A null array means there are no related zones, and the interzonal part is skipped.
			P2ZoneInterrelationElement[] l_AllInterrelations = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(pZone.strObjectID);
			if (l_AllInterrelations != null)
			{
				// Only relations whose cooling setpoints differ by more than 4 K are considered.
				foreach (P2ZoneInterrelationElement l_Zone in l_AllInterrelations)
				{
					// bei 0.0K ist der Wärmestrom 0, d.h. die evtl. doppelt berücksichtigten Raumkontakte
					// tragen nicht falsch ein, da dann gemFormel  deltaT * fV * 0 gerechnet wird.
					if (l_Zone.fTemperatureDifference_SetPointTemperatures_Cooling > 4.0f)
					{
                        P0Zone l_OtherZone;
						l_OtherZone = pBuild.GetZone(l_Zone.GetOtherZoneID(pZone.strObjectID));
						
						// Interzonal conductance from this zone's supply air change fn_z_ZUL times
						// its volume times 0.34.
						l_HV = pZone.P2Results.Qdot_c_max.H_V.H_V_z.fn_z_ZUL * pZone.ResultsParameterZone.fV * 0.34f;
						
                        float l_fdeltaTemperature = 0.0f;
                        if (l_OtherZone.ResultsParameterZone.IsCooled)
						{
							l_fdeltaTemperature = ptheta_i - l_OtherZone.P2Results.Qdot_c_max.ftheta_i_c_max_d;
						}
						else
						{
							// An uncooled neighbour that meets the summer heat protection
							// condition is treated as having the same temperature as this zone,
							// which gives 0 K.
							if (l_OtherZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
							{
								l_fdeltaTemperature = 0.0f;
							}
							else
							{
								l_fdeltaTemperature = ptheta_i - ((l_OtherZone.BoundaryCondition.UserProfile.ftheta_i_c_max 
                                    + l_OtherZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2.0f) * 0.5f);
							}

                            if (l_fdeltaTemperature > 0)
                            {
                                pJuly.Qdot_sink_max.Q_V.fQ_V_z += l_HV * l_fdeltaTemperature * 0.001f;
                                pSept.Qdot_sink_max.Q_T.fQ_T_z += l_HV * l_fdeltaTemperature * 0.001f;
                            }
                            else
                            {
                                pJuly.Qdot_source_max.Q_T.fQ_T_z += l_HV * l_fdeltaTemperature * -1.0f * 0.001f;
                                pSept.Qdot_source_max.Q_T.fQ_T_z += l_HV * l_fdeltaTemperature * -1.0f * 0.001f;
                            }

						}
					}
				}
			}

			// Combines the infiltration, window and interzonal coefficients into H_V, which the
			// time constant in the caller and in CalculateQ_dot_c_max divides by.
			pZone.P2Results.Qdot_c_max.H_V.AddUp();
		}






		/// <summary>
		/// Derives monthly cooling running hours from monthly cooling demand and the final peak
		/// fQdot_c_max_res. It uses either 24 h or the daily operating hours as the reference span.
		/// Uncooled zones return at once and keep their existing values.
		/// </summary>
		protected internal void CalculateCoolingTime(DIN18599Building pBuilding, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.IsCooled == false)
                return;

			P2NetEnergyAnnual l_Q = pZone.P2Results.Q_c_b_a;
			float l_fQdot_c_max = pZone.P2Results.Qdot_c_max.fQdot_c_max_res;
			float l_Faktor = 0.0f;
			float l_t_x = 0.0f;
			// Threshold ratio at or above which cooling counts as running the whole reference
			// span. It is 0.15 by default; demand-dependent systems use 0.6 in non-residential
			// AC-cooled zones and 0.3 otherwise.
			float l_t_own = 0.15f;
			float l_timeOperative = 0.0f;

			if (pZone.bCoolingAlsoOutsideOperatingTimes)
			{
				l_timeOperative = 24.0f;
			}
			else
			{
				l_timeOperative = pZone.BoundaryCondition.UserProfile.ft_v_op_d;
			}

			if (pZone.bCoolingSystemIsDemandDependent == true)
			{
				if (pZone.ResultsParameterZone.bIsNonResidentialZone == true
                    && pZone.ResultsParameterZone.IsCooledByACSystem == true)
				{
					l_t_own = 0.6f;
				}
				else
				{
					l_t_own = 0.3f;
				}
			}


			for (short i = 0; i<12; i++)
			{
				if (l_fQdot_c_max > 0.0001f)
				{
					// Ratio of the month's demand to what the peak could deliver in the reference
					// span over those days.
					l_Faktor = (l_Q.Q_b_mth[i].Q_b_nutz.fValue) / (l_fQdot_c_max * l_timeOperative);

					if (l_Faktor > l_t_own)
					{
						l_t_x = pZone.ResultsParameterZone.d_nutz[i] * l_timeOperative;
					}
					else
					{
						// Below the threshold, the hours scale linearly. For example, a 10 kW
						// peak, 12 h and 18 kWh give 0.15; with a 0.3 threshold, t_x = d × 12 ×
						// 0.5 = d × 6 h. Above the threshold, t_x would be d × 12 h.
						l_t_x = pZone.ResultsParameterZone.d_nutz[i] * l_timeOperative * l_Faktor / l_t_own;
					}
				}
				else
				{
					l_t_x = 0.0f;
				}
				l_Q.t_x_nutz[i] = l_t_x;
				l_Q.t_x[i] = l_t_x;

				// When cooling is switched off outside operating times, the other-days hours are
				// zero and t_x holds only the use-day hours.
				if (pZone.bCoolingSwitchedOffWhileNonOperatingTimes == false)
				{
					if (l_fQdot_c_max > 0.0001f)
					{
						l_Faktor = (l_Q.Q_b_mth[i].Q_b_we.fValue) / (l_fQdot_c_max * l_timeOperative);
						if (l_Faktor > l_t_own)
						{
							l_t_x = pZone.ResultsParameterZone.d_we[i] * l_timeOperative;
						}
						else
						{
							l_t_x = pZone.ResultsParameterZone.d_we[i] * l_timeOperative * l_Faktor / l_t_own;
						}
					}
					else
					{
						l_t_x = 0.0f;
					}
					l_Q.t_x_we[i] = l_t_x;
					l_Q.t_x[i] += l_t_x;
				}
				else
				{
					l_Q.t_x_we[i] = 0.0f;
				}
			}
			// All twelve monthly values are entered before AddUp is called on each of the three
			// arrays.
			l_Q.t_x_nutz.AddUp();
			l_Q.t_x_we.AddUp();
			l_Q.t_x.AddUp();
		}
	}
}
