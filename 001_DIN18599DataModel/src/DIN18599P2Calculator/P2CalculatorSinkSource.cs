/*
 * Computes the monthly internal heat sources and sinks of a zone and writes them into the zone's
 * result objects. There is one entry point for conditioned zones and one for zones that are
 * neither heated nor cooled. Each entry point first calls DetermineInternalSourcesLighting, which
 * fills the lighting share of the monthly results and of the July and September peak entries. It
 * then derives the remaining shares from area-specific values and the goods list. The same figures
 * go into each of the twelve months, and AddUp is then called on the monthly sources and sinks so
 * their totals include the lighting share.
 */
namespace DIN18599P2Calculator
{
	/// <summary>
	/// Holds no state; each method reads and writes only the zone passed in.
	/// </summary>
	internal class P2CalculatorSinkSource
	{
		//
		//All scripts required to determine the sinks and
		//sources for the specific zones
		//
		//
		protected internal void DetermineInternalSinksAndSources_UnconditionedZones(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			// Without a user profile there is no ft_v_op_d or ft_nutz_d to work with, so the
			// zone's results are left as they are.
			if (pZone.BoundaryCondition.UserProfile == null)
				return;
			float flocalSourceGains = 0.0f;
			float flocalSourceGains_fac = 0.0f;
			float flocalSourceGains_goods = 0.0f;
			float flocalSinkGains_fac = 0.0f;
			float flocalSinkGains_goods = 0.0f;
			float flocalFlow = 0.0f;
			DIN18599DataModel.P2HeatingCooling.P2ResultsUnconditionedZoneCaseHeating P2Results_Theta_u_h = pZone.P2Results.Theta_u_h;
			DIN18599DataModel.P2HeatingCooling.P2ResultsUnconditionedZoneCaseCooling P2Results_Theta_u_c = pZone.P2Results.Theta_u_c;
			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition BoundaryCondition = pZone.BoundaryCondition;
			// ft_v_op_d is handed to the lighting step, which divides by it only for zones flagged
			// IsCooled.
			float ft_c_op = pZone.BoundaryCondition.UserProfile.ft_v_op_d;

			// Must run before the AddUp calls below, since it sets fQ_I_source_L in the same
			// source objects whose totals AddUp recomputes.
			DetermineInternalSourcesLighting(pZone, ft_c_op);

			//** Lights
			flocalSourceGains = pZone.ResultsParameterZone.fq_I_p * pZone.ResultsParameterZone.fA_B * 0.001F;
			//**Equiement and cooking
			flocalFlow = pZone.ResultsParameterZone.fq_I_fac * pZone.ResultsParameterZone.fA_B * 0.001F;

			// A negative equipment value counts as a sink with its sign flipped, otherwise as a
			// source. For example, fq_I_fac -30 with fA_B 200 gives -6, so the sink is 6 and the
			// source 0. Zero lands in the source branch as 0.
			if (flocalFlow < 0.0F)
				flocalSinkGains_fac = -1.0F * flocalFlow;
			else
				flocalSourceGains_fac = flocalFlow;
			//goods
			foreach (DIN18599DataModel.P2HeatingCooling.P2Goods tmpgoods in pZone.BoundaryCondition.Goods)
			{
				// The sign of theta_in minus theta_out picks the side. With c 4, mass flow 100, 10
				// in and 4 out, 4*100*6*0.001 = 2.4 is added to the source. A zero difference adds
				// 0 to the sink, and an empty goods list leaves both at 0.
				flocalFlow = tmpgoods.ftheta_in - tmpgoods.ftheta_out;
				if (flocalFlow > 0.0F)
					flocalSourceGains_goods += tmpgoods.fC * tmpgoods.fMassflow * flocalFlow * 0.001F;
				else
					flocalSinkGains_goods += tmpgoods.fC * tmpgoods.fMassflow * flocalFlow * -1.0F * 0.001F;
			}

			// The same values go into all twelve months; only the lighting share, set earlier,
			// differs by month.
			for (short i = 0; i < 12; i++)
			{

				// Heating and cooling result sets are filled independently, and either may be
				// absent.
				if (P2Results_Theta_u_h != null)
				{
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_Source.fQ_I_source_p = flocalSourceGains;
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_Source.fQ_I_source_fac = flocalSourceGains_fac;
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_sink.fQ_I_sink_fac = flocalSinkGains_fac;
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_Source.fQ_I_source_goods = flocalSourceGains_goods;
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_sink.fQ_I_sink_goods = flocalSinkGains_goods;

					// Recomputes the totals once every share, including lighting, is in place.
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_Source.AddUp();
					P2Results_Theta_u_h.theta_u_h[i].Phi_U.Phi_I_sink.AddUp();
				}

				if (P2Results_Theta_u_c != null)
				{
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_Source.fQ_I_source_p = flocalSourceGains;
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_Source.fQ_I_source_fac = flocalSourceGains_fac;
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_sink.fQ_I_sink_fac = flocalSinkGains_fac;
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_Source.fQ_I_source_goods = flocalSourceGains_goods;
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_sink.fQ_I_sink_goods = flocalSinkGains_goods;

					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_Source.AddUp();
					P2Results_Theta_u_c.theta_u_c[i].Phi_U.Phi_I_sink.AddUp();
				}
			}

			// The July and September peak-cooling entries get the same daily figures without any
			// division by operating time; their lighting share was already copied by the lighting
			// step.
			if (P2Results_Theta_u_c != null)
			{
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_Source.fQ_I_source_p = flocalSourceGains;
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_Source.fQ_I_source_p = flocalSourceGains;

				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_Source.fQ_I_source_fac = flocalSourceGains_fac;
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_Source.fQ_I_source_fac = flocalSourceGains_fac;

				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_sink.fQ_I_sink_fac = flocalSinkGains_fac;
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_sink.fQ_I_sink_fac = flocalSinkGains_fac;

				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_Source.fQ_I_source_goods = flocalSourceGains_goods;
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_Source.fQ_I_source_goods = flocalSourceGains_goods;

				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_sink.fQ_I_sink_goods = flocalSinkGains_goods;
				P2Results_Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_sink.fQ_I_sink_goods = flocalSinkGains_goods;
			}
		}
		/// <summary>
		/// Writes the same sources and sinks into the monthly usage results for heating and for
		/// cooling; only non-residential zones receive equipment and goods shares.
		/// </summary>
		protected internal void DetermineInternalSinksAndSources_ConditionedZones(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if (pZone.BoundaryCondition.UserProfile == null)
				return;
			float flocalGains = 0.0f;
			float flocalGains_fac = 0.0f;
			float flocalGains_goods = 0.0f;
			float flocalFlow_fac = 0.0f;
			float flocalFlow_goods = 0.0f;
			float flocalFlow = 0.0f;
			DIN18599DataModel.P2HeatingCooling.P2ResultsSources P2Result_Source;
			DIN18599DataModel.P2HeatingCooling.P2ResultsSinks P2Result_Sink;

			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition BoundaryCondition = pZone.BoundaryCondition;
			float ft_c_op = pZone.BoundaryCondition.UserProfile.ft_v_op_d;

			DetermineInternalSourcesLighting(pZone, ft_c_op);

			// Residential zones keep the equipment and goods shares at 0, so only the q_I_p share
			// is written for them.
			if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				//**Lights
				flocalGains = pZone.ResultsParameterZone.fq_I_p * pZone.ResultsParameterZone.fA_B * 0.001F;
				//**Equiement and cooking
				flocalFlow = pZone.ResultsParameterZone.fq_I_fac * pZone.ResultsParameterZone.fA_B * 0.001F;
				// Small negative values down to -0.0001 are treated as a zero source rather than a
				// sink.
				if (flocalFlow < -0.0001F)
					flocalFlow_fac = -1.0F * flocalFlow;
				else
					flocalGains_fac = flocalFlow;

				//**Goods
				foreach (DIN18599DataModel.P2HeatingCooling.P2Goods tmpgoods in pZone.BoundaryCondition.Goods)
				{
					// Same split as for unconditioned zones but scaled by 0.024 instead of 0.001,
					// so c 4, mass flow 100 and a difference of 6 give 57.6.
					flocalFlow = tmpgoods.ftheta_in - tmpgoods.ftheta_out;
					if (flocalFlow > 0.0F)
						flocalGains_goods += tmpgoods.fC * tmpgoods.fMassflow * flocalFlow * 0.024F;
					else
						flocalFlow_goods += tmpgoods.fC * tmpgoods.fMassflow * flocalFlow * -1.0F * 0.024F;
				}
			}
			else //Residential zones
			{
				//**Lights
				flocalGains = pZone.ResultsParameterZone.fq_I_p * pZone.ResultsParameterZone.fA_B * 0.001F;
				flocalFlow = 0.0F;

			}

			for (short i = 0; i < 12; i++)
			{
				// Heated and cooled results are separate objects, so a zone flagged both gets
				// identical values in each.
				if (pZone.ResultsParameterZone.IsHeated == true)
				{
					P2Result_Source = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source;
					P2Result_Sink = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_sink;

					P2Result_Source.Q_I_source.fQ_I_source_p = flocalGains;
					P2Result_Source.Q_I_source.fQ_I_source_fac = flocalGains_fac;
					P2Result_Sink.Q_I_sink.fQ_I_sink_fac = flocalFlow_fac;
					P2Result_Source.Q_I_source.fQ_I_source_goods = flocalGains_goods;
					P2Result_Sink.Q_I_sink.fQ_I_sink_goods = flocalFlow_goods;

					P2Result_Source.Q_I_source.AddUp();
					P2Result_Sink.Q_I_sink.AddUp();
				}

				// For the non-operating-time part, only the totals are recomputed; no shares are
				// assigned to it here.
				if (pZone.ResultsParameterZone.IsHeated == true &&
					pZone.bHasNonOperatingTimes == true)
				{
					pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.Q_source.AddUp();
					pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.Q_sink.AddUp();
				}

				if (pZone.ResultsParameterZone.IsCooled == true)
				{
					P2Result_Source = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.Q_source;
					P2Result_Sink = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.Q_sink;

					P2Result_Source.Q_I_source.fQ_I_source_p = flocalGains;
					P2Result_Source.Q_I_source.fQ_I_source_fac = flocalGains_fac;
					P2Result_Sink.Q_I_sink.fQ_I_sink_fac = flocalFlow_fac;
					P2Result_Source.Q_I_source.fQ_I_source_goods = flocalGains_goods;
					P2Result_Sink.Q_I_sink.fQ_I_sink_goods = flocalFlow_goods;

					P2Result_Source.Q_I_source.AddUp();
					P2Result_Sink.Q_I_sink.AddUp();
				}

				if (pZone.ResultsParameterZone.IsCooled == true &&
					pZone.bHasNonOperatingTimes == true)
				{
					pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.Q_source.AddUp();
					pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.Q_sink.AddUp();
				}
			}

			// Peak entries turn the monthly figures into values per operating time by dividing by
			// ft_v_op_d, so a source of 10 with ft_v_op_d 8 gives 1.25. A zero ft_v_op_d yields
			// infinity or NaN, since float division does not throw.
			if (pZone.ResultsParameterZone.IsCooled == true)
			{
				//**July
				DIN18599DataModel.P2HeatingCooling.P2ResultsSources res_I_c_a_source_Max = pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max;
				DIN18599DataModel.P2HeatingCooling.P2ResultsSinks res_I_c_a_sink_Max = pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_sink_max;

				res_I_c_a_source_Max.Q_I_source.fQ_I_source_p = flocalGains / ft_c_op;
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_fac = flocalGains_fac / ft_c_op;
				res_I_c_a_sink_Max.Q_I_sink.fQ_I_sink_fac = flocalFlow_fac / ft_c_op;
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_goods = flocalGains_goods / ft_c_op;
				res_I_c_a_sink_Max.Q_I_sink.fQ_I_sink_goods = flocalFlow_goods / ft_c_op;
				// Index 6 is July in the zero-based month array. This repeats what the lighting
				// step already stored, using the same month and divisor.
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_L = pZone.P2Results.Q_c_b_a.Q_b_mth[6].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L / ft_c_op;

				res_I_c_a_source_Max.Q_I_source.AddUp();
				res_I_c_a_sink_Max.Q_I_sink.AddUp();

				//**September
				res_I_c_a_source_Max = pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max;
				res_I_c_a_sink_Max = pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_sink_max;

				res_I_c_a_source_Max.Q_I_source.fQ_I_source_p = flocalGains / ft_c_op;
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_fac = flocalGains_fac / ft_c_op;
				res_I_c_a_sink_Max.Q_I_sink.fQ_I_sink_fac = flocalFlow_fac / ft_c_op;
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_goods = flocalGains_goods / ft_c_op;
				res_I_c_a_sink_Max.Q_I_sink.fQ_I_sink_goods = flocalFlow_goods / ft_c_op;
				// Index 8 is September.
				res_I_c_a_source_Max.Q_I_source.fQ_I_source_L = pZone.P2Results.Q_c_b_a.Q_b_mth[8].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L / ft_c_op;

				res_I_c_a_source_Max.Q_I_source.AddUp();
				res_I_c_a_sink_Max.Q_I_sink.AddUp();
			}
		}

		/// <summary>
		/// When the zone has no lighting domains, every lighting share is left untouched and keeps
		/// its earlier value.
		/// </summary>
		protected internal void DetermineInternalSourcesLighting(DIN18599DataModel.P0GeneralModel.P0Zone pZone, float pt_c_op_d)
		{
			if (pZone.LightingDomains == null)
				return;

			if (pZone.LightingDomains.Count == 0)
				return;

			float fq_I_S_L_Current = 0.0f;


			for (short i = 0; i < 12; i++)
			{
				fq_I_S_L_Current = 0.0f;
				// Sums each domain's monthly Q_l_f weighted by its fmu_L, so 300 at 1.0 and 100 at
				// 0.5 give 350.
				foreach (DIN18599DataModel.P4Lighting.P4LightingDomain pDom in pZone.LightingDomains.Values)
					fq_I_S_L_Current += pDom.ResultsParameterLightingDomain.ResultEnergy.Q_l_f[i] * pDom.fmu_L;

				// Divides by the month's d_nutz to get a daily value, so 350 over 25 days gives
				// 14. A month with no such days yields 0 instead of a division by zero.
				if (pZone.ResultsParameterZone.d_nutz[i] == 0.0f)
				{
					fq_I_S_L_Current = 0.0f;
				}
				else
				{
					fq_I_S_L_Current = fq_I_S_L_Current / pZone.ResultsParameterZone.d_nutz[i];
				}

				//ResultsInternalHeatGains_1
				if (pZone.ResultsParameterZone.IsHeated)
				{
					pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L = fq_I_S_L_Current;
				}

				//ResultsInternalCoolingLoads_2_3
				if (pZone.ResultsParameterZone.IsCooled)
				{
					pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L = fq_I_S_L_Current;

				}
				// The reassignment inside this branch comes after the heated and cooled writes, so
				// those keep the per-day value. Here the value is divided by ft_nutz_d and
				// multiplied by 1000, so 14 with ft_nutz_d 10 gives 1400; an ft_nutz_d under
				// 0.0001 gives 0.
				if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					//ResultsGainsAndLoadsUnconditionedZones_9_10
					if (pZone.BoundaryCondition.UserProfile.ft_nutz_d < 0.0001F)
						fq_I_S_L_Current = 0.0F;
					else
						fq_I_S_L_Current = fq_I_S_L_Current / pZone.BoundaryCondition.UserProfile.ft_nutz_d * 1000.0F;
					pZone.P2Results.Theta_u_h.theta_u_h[i].Phi_U.Phi_I_Source.fQ_I_source_L = fq_I_S_L_Current;
					if (pZone.P2Results.Theta_u_c != null)
						pZone.P2Results.Theta_u_c.theta_u_c[i].Phi_U.Phi_I_Source.fQ_I_source_L = fq_I_S_L_Current;

				}
			}

			// Cooled-zone peaks take months 6 and 8 divided by pt_c_op_d; the conditioned-zone
			// method later sets the same values again.
			if (pZone.ResultsParameterZone.IsCooled == true)
			{
				pZone.P2Results.Qdot_c_max.Qdot_c_max_july.Qdot_source_max.Q_I_source.fQ_I_source_L = pZone.P2Results.Q_c_b_a.Q_b_mth[6].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L / pt_c_op_d;
				pZone.P2Results.Qdot_c_max.Qdot_c_max_sept.Qdot_source_max.Q_I_source.fQ_I_source_L = pZone.P2Results.Q_c_b_a.Q_b_mth[8].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L / pt_c_op_d;
			}

			// Unconditioned peaks copy the July and September monthly values without dividing by
			// operating time.
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == true &&
				pZone.P2Results.Theta_u_c != null)
			{
				pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.Phi_I_Source.fQ_I_source_L = pZone.P2Results.Theta_u_c.theta_u_c[6].Phi_U.Phi_I_Source.fQ_I_source_L;
				pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.Phi_I_Source.fQ_I_source_L = pZone.P2Results.Theta_u_c.theta_u_c[8].Phi_U.Phi_I_Source.fQ_I_source_L;
			}
		}
	}
}
