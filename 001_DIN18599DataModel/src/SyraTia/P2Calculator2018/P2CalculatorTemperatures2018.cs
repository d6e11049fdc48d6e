/*
 * Computes the mean temperatures of unconditioned zones, month by month, for heating and for
 * cooling. It also computes their design-case temperatures for maximum heating and cooling power,
 * the internal temperatures of conditioned zones, and the time constants of conditioned zones, and
 * writes every result into the zone's P2Results objects. The unconditioned-zone methods share one
 * pattern: they zero the zone's conductance sums, rebuild them by sorting each construction
 * element by what it adjoins, then divide a heat-flow balance by the total conductance to get a
 * temperature. Adjacent conditioned zones enter through the monthly internal temperatures that
 * CalculateTemperatureInZone writes, and that method in turn reads the time constant tau written
 * by DetermineTimeConstant. The cooling design method copies the July and September solar totals
 * that the monthly cooling method leaves in theta_u_c, so the monthly run has to come first.
 */
using System;

using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599Enumerations;
using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;

namespace SyraTia.P2Calculator2018
{
    /// <summary>
    /// Overrides the temperature steps of the base P2 calculator. It holds no fields of its own, so
    /// all state between calls lives in the building and zone result objects passed in.
    /// </summary>
    class P2CalculatorTemperatures2018 : DIN18599P2Calculator.P2CalculatorTemperatures
    {
        /// <summary>
        /// Calculate mean temperature in unconditioned zones for heating --> maximum heating power (see DIN18599-2:2018-9 7.2.6 equation (15))
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pFirstRun">indicates if it is called for the first time</param>
        protected internal override void CalculateTemperatureInUnConditionedZonesCaseForMaxHeatingPowerHeating(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            // Every sum and monthly value below is read from and written back to this heating
            // result object of the zone, so a call with pFirstRun false works with whatever an
            // earlier first run left in it.
            P2ResultsUnconditionedZoneCaseHeating zoneResultsHeating = pZone.P2Results.Theta_u_h;
            P2ResultsHeatFlowUnheatedZone zoneAnnualResults;
            float H_T = 0.0F, H_T_h_ue = 0.0F;
            P2ResultsParameterConstructionElement ceResultsParameter = null;
            P2ResultsTransmissionAndSolar ceZoneResult = null;
            short monthcounter = 0;
            float[] fFactorsHClDiv = new float[12];
            float[] fSum_FactorsHClDiv = new float[12];
            float fValueTmp;
            P0Zone zoneAdjacent;
            P2TemperatureUnheatedZone tempUnheatedZone;

            // The conductance sums and weighted temperature sums are rebuilt only on the first
            // run. Later runs go straight to the design formula and reuse the stored sums.
            if (pFirstRun == true)
            {
                float Qdot_heatingUnheatedZone = 0F;
                // Fixed factor that, multiplied by the zone volume and an air change rate n_ue,
                // gives the ventilation conductance of the unconditioned zone.
                float Rechwert_Luftwechselzahl = 0.34F;

                // fH_V_iu is zeroed here and nothing in this method adds to it, so it contributes
                // zero to both denominators below.
                zoneResultsHeating.fH_V_iu = 0F;
                // Example: a zone volume fV of 500 gives 500 × 0.34 = 170, so a month with n_ue =
                // 0.5 gets H_V_ue = 85 in the loop below.
                Qdot_heatingUnheatedZone = (pZone.ResultsParameterZone.fV * Rechwert_Luftwechselzahl);
                for (monthcounter = 0; monthcounter < 12; monthcounter++)
                {
                    // H_V_ue for maximum heating power
                    zoneResultsHeating.H_V_ue[monthcounter] = (zoneResultsHeating.n_ue[monthcounter] * Qdot_heatingUnheatedZone);
                    // Each month's weighted sum of adjacent-zone temperatures is cleared so the
                    // element loop can accumulate it from zero.
                    zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H = 0.0F;
                }
                // Sums are reset before the element loop adds to them.
                zoneResultsHeating.fH_T_ue = 0.0F;
                zoneResultsHeating.fH_T_iu = 0.0F;
                zoneResultsHeating.fLs = 0.0F;
                zoneResultsHeating.fH_T_us = 0.0F;

                // The design-case weighted sum is cleared separately, because it is built from the
                // neighbours' minimum heating temperature rather than their monthly temperatures.
                zoneResultsHeating.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H = 0.0F;
                // Each element adds to at most one sum, chosen by its heating-case adjacency.
                // Elements marked Internal, ZoneZone or UnconditionedZoneUnconditionedZone add
                // nothing at all.
                foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
                {
                    ceResultsParameter = constructionElement.ResultsParameter;
                    // Transmission results of this element as they apply to the current zone; the
                    // adjacency and conductances below come from here.
                    ceZoneResult = constructionElement.GetResultsForCeAndFs(pZone.strObjectID);

                    // Determine H_T_ue
                    // determine H_Tws_ue
                    switch (ceZoneResult.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            // Elements toward outside add their direct conductance plus their
                            // thermal-bridge share to fH_T_ue, which the final formula weights by
                            // the outside temperature.
                            zoneResultsHeating.fH_T_ue = zoneResultsHeating.fH_T_ue + ceZoneResult.Heating.fH_T_D + ceZoneResult.fH_T_wb;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            // H_T is the conductance toward a conditioned neighbour. It goes into
                            // fH_T_iu for the denominator and is also the weight of that
                            // neighbour's temperature in the numerator.
                            H_T = ceZoneResult.Heating.fH_T_iu + ceZoneResult.fH_T_wb;
                            zoneResultsHeating.fH_T_iu = zoneResultsHeating.fH_T_iu + H_T;

                            // get the adjacent zone
                            zoneAdjacent = constructionElement.GetAdjacentZone(pZone.strObjectID);
                            for (monthcounter = 0; monthcounter < 12; monthcounter++)
                            {
                                // Example: H_T = 10 toward a neighbour whose January operating
                                // temperature is 20 °C adds 10 × 20 = 200 to January's weighted
                                // sum, pulling the result toward 20 °C in proportion to 10 out of
                                // the total conductance.
                                zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H = zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H + (H_T * zoneAdjacent.P2Results.Q_h_b_a.Q_b_mth[monthcounter].Q_b_nutz.ftheta_i);
                            }
                            // For the design case the neighbour's minimum heating temperature
                            // ftheta_i_h_min is used instead of its monthly temperature.
                            zoneResultsHeating.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H = zoneResultsHeating.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H + (H_T * zoneAdjacent.ResultsParameterZone.ftheta_i_h_min);
                            break;
                        case AdjacentTo.ZoneGround:
                            // Ground elements flagged for the temperature-correction method add
                            // their ground conductance plus thermal bridges to fH_T_us, which is
                            // weighted by the outside temperature.
                            if (ceZoneResult.bCalculateWithFXCaseHeating)
                            {
                                zoneResultsHeating.fH_T_us = zoneResultsHeating.fH_T_us + ceZoneResult.Heating.fH_T_s + ceZoneResult.fH_T_wb;
                            }
                            else
                            {
                                // calculate using EN 13370
                                P2HeatTransmissionCoefficientDIN13370 heatTransferToGround = constructionElement.HeatTransferToGroundProperty;
                                // Only when pForEnEV09 is set and the building is a reference
                                // building are the reference-building ground properties used; in
                                // every other case the element's own EN 13370 properties apply.
                                if (pForEnEV09 == true)
                                {
                                    // for the reference building no extended method can be applied
                                    if (pBuild.IsReferenceBuilding == true)
                                    {
                                        heatTransferToGround = constructionElement.HeatTransferToGroundProperty_ReferenceBuilding;
                                    }
                                }
                                // High-loss elements add fL_s to fLs and add their monthly ground
                                // heat flow Phi_m_heating to each month's Phi_m. Phi_m then enters
                                // the balance as a heat flow rather than as a conductance.
                                if (constructionElement.DIN13370Ground.bHasHighLosses == true)
                                {
                                    // add high losses to H_Ts
                                    zoneResultsHeating.fLs = zoneResultsHeating.fLs + heatTransferToGround.fL_s;
                                    // add Phi_G to Phi_u for each month
                                    for (monthcounter = 0; monthcounter < 12; monthcounter++)
                                    {
                                        zoneResultsHeating.theta_u_h[monthcounter].Phi_U.fPhi_m = zoneResultsHeating.theta_u_h[monthcounter].Phi_U.fPhi_m + heatTransferToGround.Phi_m_heating[monthcounter];
                                    }
                                }
                                else
                                {
                                    // Elements without high losses add only fL_s to fLs, with no
                                    // monthly ground heat flow.
                                    zoneResultsHeating.fLs = zoneResultsHeating.fLs + heatTransferToGround.fL_s;
                                }
                            }
                            break;
                    }
                }
            }
            // This first total leaves out the ventilation conductance and serves only as a zero
            // check. If the zone has no conductance at all, the method returns and the design
            // temperature keeps its previous value.
            H_T_h_ue = zoneResultsHeating.fH_T_ue + zoneResultsHeating.fH_T_us + zoneResultsHeating.fLs + zoneResultsHeating.fH_T_iu + zoneResultsHeating.fH_V_iu;
            if (H_T_h_ue < 0.001F)	// possible Division by Zero
            {
                return;
            }
            // The denominator actually used adds January's ventilation conductance H_V_ue[0].
            // Example: fH_T_ue 100, H_V_ue[0] 85, fH_T_us 20, fLs 0, fH_T_iu 10 and fH_V_iu 0 give
            // 215.
            H_T_h_ue = zoneResultsHeating.fH_T_ue + zoneResultsHeating.H_V_ue[0] + zoneResultsHeating.fH_T_us + zoneResultsHeating.fLs + zoneResultsHeating.fH_T_iu + zoneResultsHeating.fH_V_iu;

            // Phi_u_heating_min
            zoneAnnualResults = zoneResultsHeating.theta_u_h_MaxHeatingPower.Phi_U;

            // January's monthly record supplies the ground heat flow Phi_m for the design balance.
            tempUnheatedZone = zoneResultsHeating.theta_u_h[0];

            // Reset Sinks and Sources
            zoneAnnualResults.Phi_I_sink.Reset();
            // The design heat flow assigned below uses only Phi_m, so these sinks and sources take
            // no part in it.
            zoneAnnualResults.Phi_I_Source.Reset();

            zoneAnnualResults.fPhi_m = tempUnheatedZone.Phi_U.fPhi_m;
            zoneAnnualResults.fSum_Phi_S_u = 0.0F; // no solar contribution during max heating power consideration
            zoneAnnualResults.fSum_Q_s_tr_t = 0.0F; // no solar contribution during max heating power --> denominator
            // The design heat flow is the ground heat flow alone, because both solar terms were
            // set to zero just above.
            zoneAnnualResults.fValue = zoneAnnualResults.fPhi_m;

            // The design outside temperature of the climatic zone takes the place of the monthly
            // mean outside temperature.
            fValueTmp = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;

            // Weighted mean (Phi + Σ H_T·θ_i + θ_e·(H_T_ue + H_V_ue[0] + H_T_us + Ls)) / total, in
            // which fH_T_iu and fH_V_iu appear only in the denominator. Example with the 215
            // above, Phi 0, a weighted sum of 200 and θ_e = −12: (0 + 200 − 12 × 205) / 215 =
            // −2260 / 215 ≈ −10.5 °C.
            zoneResultsHeating.theta_u_h_MaxHeatingPower.fValue = (zoneAnnualResults.fValue + zoneResultsHeating.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H + (fValueTmp * (zoneResultsHeating.fH_T_ue + zoneResultsHeating.H_V_ue[0] + zoneResultsHeating.fH_T_us + zoneResultsHeating.fLs))) / H_T_h_ue;
        }

        /// <summary>
        /// Calculate mean temperature in unconditioned zones for heating (see DIN18599-2:2011-12 7.2.6 equation (15))
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pFirstRun">indicates if it is called for the first time</param>
        protected internal override void CalculateTemperatureInUnConditionedZonesCaseHeating(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            // Same shared heating result object as the design method. The monthly H_V_ue and n_ue
            // values read here may have been set by the design method or changed by an earlier run
            // of this method.
            P2ResultsUnconditionedZoneCaseHeating zoneResultsHeating = pZone.P2Results.Theta_u_h;
            P2ResultsHeatFlowUnheatedZone zoneAnnualResults;
            float H_V = 0.0F;
            float H_T = 0.0F, H_T_h_ue = 0.0F;
            P2ResultsParameterConstructionElement ceResultsParameter = null;
            P2ResultsTransmissionAndSolar ceZoneResult = null;
            short monthcounter = 0;
            float[] fFactorsHClDiv = new float[12];
            float[] fSum_FactorsHClDiv = new float[12];
            float fTheta_e;
            P0Zone zoneAdjacent;
            float fValueTmp;

            // On the first run the conductance sums are rebuilt. Later runs reuse them, together
            // with any n_ue and H_V_ue values that the 20 °C cap below wrote in a previous run.
            if (pFirstRun == true)
            {
                for (monthcounter = 0; monthcounter < 12; monthcounter++)
                {
                    // Only the monthly weighted sums are cleared here. H_V_ue is not recomputed in
                    // this method, so it holds whatever an earlier step stored, such as n_ue × fV
                    // × 0.34 from the design method.
                    zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H = 0.0F;
                }
                zoneResultsHeating.fH_T_ue = 0.0F;
                zoneResultsHeating.fH_T_iu = 0.0F;
                zoneResultsHeating.fLs = 0.0F;
                zoneResultsHeating.fH_T_us = 0.0F;

                // Elements are sorted by heating-case adjacency exactly as in the design method,
                // except for the high-loss ground branch below.
                foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
                {
                    ceResultsParameter = constructionElement.ResultsParameter;
                    ceZoneResult = constructionElement.GetResultsForCeAndFs(pZone.strObjectID);

                    // Determine H_T_ue
                    // determine H_Tws_ue
                    switch (ceZoneResult.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            zoneResultsHeating.fH_T_ue = zoneResultsHeating.fH_T_ue + ceZoneResult.Heating.fH_T_D + ceZoneResult.fH_T_wb;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            // Conductance toward a conditioned neighbour: it enters the
                            // denominator through fH_T_iu and weights the neighbour's temperature
                            // in each month's sum.
                            H_T = ceZoneResult.Heating.fH_T_iu + ceZoneResult.fH_T_wb;
                            zoneResultsHeating.fH_T_iu = zoneResultsHeating.fH_T_iu + H_T;

                            // get the adjacent zone
                            zoneAdjacent = constructionElement.GetAdjacentZone(pZone.strObjectID);

                            for (monthcounter = 0; monthcounter < 12; monthcounter++)
                            {
                                // Each month uses the neighbour's internal temperature for its
                                // operating-day balance, as set by CalculateTemperatureInZone, so
                                // that method has to run for the neighbour first.
                                zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H = zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H + (H_T * zoneAdjacent.P2Results.Q_h_b_a.Q_b_mth[monthcounter].Q_b_nutz.ftheta_i);
                            }
                            break;
                        case AdjacentTo.ZoneGround:
                            if (ceZoneResult.bCalculateWithFXCaseHeating)
                            {
                                zoneResultsHeating.fH_T_us = zoneResultsHeating.fH_T_us + ceZoneResult.Heating.fH_T_s + ceZoneResult.fH_T_wb;
                            }
                            else
                            {
                                // calculate using EN 13370
                                P2HeatTransmissionCoefficientDIN13370 heatTransferToGround = constructionElement.HeatTransferToGroundProperty;
                                // The reference-building ground properties replace the element's
                                // own only when pForEnEV09 is set and the building is a reference
                                // building.
                                if (pForEnEV09 == true)
                                {
                                    // for the reference building no extended method can be applied
                                    if (pBuild.IsReferenceBuilding == true)
                                    {
                                        heatTransferToGround = constructionElement.HeatTransferToGroundProperty_ReferenceBuilding;
                                    }
                                }
                                // High-loss elements add fL_s to fLs and their monthly ground
                                // flows to Phi_m. Other EN 13370 elements add their ground
                                // conductance fH_T_s to fH_T_us, so they are weighted by the
                                // outside temperature.
                                if (constructionElement.DIN13370Ground.bHasHighLosses == true)
                                {
                                    // add high losses to H_Ts
                                    zoneResultsHeating.fLs = zoneResultsHeating.fLs + heatTransferToGround.fL_s;
                                    // add Phi_G to Phi_u for each month
                                    for (monthcounter = 0; monthcounter < 12; monthcounter++)
                                    {
                                        zoneResultsHeating.theta_u_h[monthcounter].Phi_U.fPhi_m = zoneResultsHeating.theta_u_h[monthcounter].Phi_U.fPhi_m + heatTransferToGround.Phi_m_heating[monthcounter];
                                    }
                                }
                                else
                                {
                                    zoneResultsHeating.fH_T_us = zoneResultsHeating.fH_T_us + ceZoneResult.Heating.fH_T_s;
                                }
                            }
                            break;
                    }
                }
            }

            // Calculate Phi_I_sink
            // Calculate Phi_I_source
            // Calculate Phi_u for each month based on SUM_phi_s and Q_s_tr
            // Calculate theta_u for each month

            H_T_h_ue = zoneResultsHeating.fH_T_ue + zoneResultsHeating.fH_T_us + zoneResultsHeating.fLs + zoneResultsHeating.fH_T_iu + zoneResultsHeating.fH_V_iu;
            fValueTmp = 0.0F;

            // For each month, the loop totals the heat flows, skips months without conductance,
            // computes the temperature, and then applies the 20 °C cap where allowed. H_T_h_ue
            // computed above excludes ventilation, which is added per month from H_V_ue.
            for (monthcounter = 0; monthcounter < 12; monthcounter++)
            {
                zoneAnnualResults = zoneResultsHeating.theta_u_h[monthcounter].Phi_U;
                // The inner sink and source totals are added up before the outer ones, whose
                // fValue then feeds the monthly balance.
                zoneAnnualResults.Phi_I_sink.Q_I_sink_c.AddUp();
                zoneAnnualResults.Phi_I_sink.AddUp();

                zoneAnnualResults.Phi_I_Source.Q_I_source_h.AddUp();
                zoneAnnualResults.Phi_I_Source.AddUp();

                // Monthly heat flow into the unconditioned zone: solar gains minus solar
                // transmission, plus the ground heat flow Phi_m, plus internal sources minus
                // sinks.
                zoneAnnualResults.fValue = zoneAnnualResults.fSum_Phi_S_u - zoneAnnualResults.fSum_Q_s_tr_t + zoneAnnualResults.fPhi_m + (zoneAnnualResults.Phi_I_Source.fValue - zoneAnnualResults.Phi_I_sink.fValue);

                // Monthly mean outside temperature of the climatic zone, indexed from 0 for
                // January.
                fTheta_e = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[monthcounter];

                zoneAnnualResults = zoneResultsHeating.theta_u_h[monthcounter].Phi_U;

                // A month whose total conductance is below 0.001 keeps its previous temperature
                // instead of being divided by a value near zero.
                if((H_T_h_ue + zoneResultsHeating.H_V_ue[monthcounter]) < 0.001F)	// possible Division by Zero
	            {
                    continue; // skip this month
	            }   

                // Same weighted mean as the design case, but without fLs in the outside-weighted
                // part. Example: Phi 0, weighted sum 200, fH_T_ue 100, H_V_ue 85, fH_T_us 20,
                // H_T_h_ue 130 and θ_e 2 give (200 + 2 × 205) / 215 = 610 / 215 ≈ 2.84 °C.
                fValueTmp = (zoneAnnualResults.fValue + zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsHeating.fH_T_ue + zoneResultsHeating.H_V_ue[monthcounter] + zoneResultsHeating.fH_T_us))) / (H_T_h_ue + zoneResultsHeating.H_V_ue[monthcounter]);

                // Zones whose enumLocatedInBuilding equals 2 take the formula result as it is. All
                // other zones go through the 20 °C cap below.
                if (pZone.ZoneVentilation.enumLocatedInBuilding != 2)
                {
                    // At or below 20.001 °C the formula result stands and n_ue stays unchanged.
                    if (fValueTmp < 20.001F)
                    {
                        zoneResultsHeating.theta_u_h[monthcounter].fValue = fValueTmp;
                    }
                    else if (zoneResultsHeating.n_ue[monthcounter] > 2.0001F)
                    {
                        // If the air change rate already exceeds 2.0001 it is not raised any
                        // further, so the temperature may stay above 20 °C.
                        zoneResultsHeating.theta_u_h[monthcounter].fValue = fValueTmp;
                    }
                    else
                    {
                        // Otherwise the formula is solved for the ventilation conductance that
                        // gives exactly 20 °C. Setting θ = 20 in θ = (Φ + Σ + θe·(H_T_ue + H_V +
                        // H_T_us)) / (H_T_h_ue + H_V) and solving gives H_V = (Φ + Σ + θe·(H_T_ue
                        // + H_T_us) − 20·H_T_h_ue) / (20 − θe).
                        H_V = (zoneAnnualResults.fValue + zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsHeating.fH_T_ue + zoneResultsHeating.fH_T_us)) - (20.0F * H_T_h_ue)) / (20.0F - fTheta_e);
                        // Dividing by fV × 0.34 turns the required conductance into an air change
                        // rate. Example: a required H_V of 340 with fV 500 gives 340 / 170 = 2.0.
                        H_V = H_V / (((float)pZone.ResultsParameterZone.fV) * 0.34F);
                        // The rate is capped at 2.0. Example: a required rate of 3.1 becomes 2.0,
                        // and the temperature recomputed below then stays above 20 °C.
                        if (H_V > 2.0F)
                        {
                            H_V = 2.0F;
                        }
                        // The adjusted rate and its conductance overwrite this month's n_ue and
                        // H_V_ue, so later runs and the design methods that rebuild H_V_ue from
                        // n_ue see the raised values.
                        zoneResultsHeating.n_ue[monthcounter] = H_V;
                        H_V = H_V * ((float)pZone.ResultsParameterZone.fV) * 0.34F;
                        zoneResultsHeating.H_V_ue[monthcounter] = H_V;

                        // Recomputed with the adjusted H_V: exactly 20 °C when the cap was not
                        // reached, and above 20 °C when it was.
                        zoneResultsHeating.theta_u_h[monthcounter].fValue = (zoneAnnualResults.fValue + zoneResultsHeating.theta_u_h[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsHeating.fH_T_ue + H_V + zoneResultsHeating.fH_T_us))) / (H_T_h_ue + H_V);
                    }
                }
                else
                {
                    zoneResultsHeating.theta_u_h[monthcounter].fValue = fValueTmp;
                }
            }

            // Only the first run with pForEnEV set stores January's temperature and fVirtualFx =
            // (21 − θ_u,Jan) / 22.3. Example: θ_u,Jan = 5 °C gives 16 / 22.3 ≈ 0.72.
            if (pFirstRun == true && pForEnEV == true)
            {
                pZone.ResultsParameterZone.fTheta_u_Jan = zoneResultsHeating.theta_u_h[0].fValue;
                pZone.ResultsParameterZone.fVirtualFx = (21.0F - zoneResultsHeating.theta_u_h[0].fValue) / 22.3F;
            }
        }

        /// <summary>
        /// Calculate mean temperature in unconditioned zones for cooling (see DIN18599-2:2011-12 7.2.6 equation (15))
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pFirstRun">indicates if it is called for the first time</param>
        protected internal override void CalculateTemperatureInUnConditionedZonesCaseCooling(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            // Zones not marked for the uncooled-zone calculation, and buildings with no cooled
            // zone, return early and leave every cooling result of the zone untouched.
            if (pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones == false)
            {
                return;
            }
            if (pBuild.ResultsParameterBuilding.NumberOfZonesCooled < 1)
            {
                return;
            }

            // Shared cooling result object of the zone. The monthly temperatures written here are
            // later read by the maximum cooling power method for July and September.
            P2ResultsUnconditionedZoneCaseCooling zoneResultsCooling = pZone.P2Results.Theta_u_c;
            P2ResultsHeatFlowUnheatedZone zoneAnnualResults;
            float H_V = 0.0F;
            float H_T = 0.0F, H_T_c_ue = 0.0F;
            P2ResultsParameterConstructionElement ceResultsParameter = null;
            P2ResultsTransmissionAndSolar ceZoneResult = null;
            short monthcounter = 0;
            float[] fFactorsHClDiv = new float[12];
            float[] fSum_FactorsHClDiv = new float[12];
            float fTheta_e;
            P0Zone zoneAdjacent;
            float fValueTmp;

            // On the first run the conductance sums and the July design weighted sum are cleared
            // before the element loop adds to them.
            if (pFirstRun == true)
            {
                zoneResultsCooling.fH_T_ue = 0.0F;
                zoneResultsCooling.fH_T_iu = 0.0F;
                zoneResultsCooling.fLs = 0.0F;
                zoneResultsCooling.fH_T_us = 0.0F;
                zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H = 0.0F;

                foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
                {
                    ceResultsParameter = constructionElement.ResultsParameter;
                    ceZoneResult = constructionElement.GetResultsForCeAndFs(pZone.strObjectID);

                    // Determine H_T_ue
                    // determine H_Tws_ue
                    switch (ceZoneResult.enAdjacentToCaseCooling)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            zoneResultsCooling.fH_T_ue = zoneResultsCooling.fH_T_ue + ceZoneResult.Cooling.fH_T_D + ceZoneResult.fH_T_wb;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            H_T = ceZoneResult.Cooling.fH_T_iu + ceZoneResult.fH_T_wb;
                            zoneResultsCooling.fH_T_iu = zoneResultsCooling.fH_T_iu + H_T;

                            // get the adjacent zone
                            zoneAdjacent = constructionElement.GetAdjacentZone(pZone.strObjectID);

                            for (monthcounter = 0; monthcounter < 12; monthcounter++)
                            {
                                // Each month adds the neighbour's temperature from its cooling
                                // operating-day balance, which CalculateTemperatureInZone sets to
                                // the cooling set-point minus 2 for cooled zones.
                                zoneResultsCooling.theta_u_c[monthcounter].fSum_theta_i_mult_H = zoneResultsCooling.theta_u_c[monthcounter].fSum_theta_i_mult_H + (H_T * zoneAdjacent.P2Results.Q_c_b_a.Q_b_mth[monthcounter].Q_b_nutz.ftheta_i);
                            }
                            break;
                        case AdjacentTo.ZoneGround:
                            if (ceZoneResult.bCalculateWithFXCaseCooling)
                            {
                                zoneResultsCooling.fH_T_us = zoneResultsCooling.fH_T_us + ceZoneResult.Cooling.fH_T_s + ceZoneResult.fH_T_wb;
                            }
                            else
                            {
                                // calculate using EN 13370
                                P2HeatTransmissionCoefficientDIN13370 heatTransferToGround = constructionElement.HeatTransferToGroundProperty;
                                // The reference-building ground properties replace the element's
                                // own only with pForEnEV09 set on a reference building.
                                if (pForEnEV09 == true)
                                {
                                    // for the reference building no extended method can be applied
                                    if (pBuild.IsReferenceBuilding == true)
                                    {
                                        heatTransferToGround = constructionElement.HeatTransferToGroundProperty_ReferenceBuilding;
                                    }
                                }
                                if (constructionElement.DIN13370Ground.bHasHighLosses == true)
                                {
                                    // add high losses to H_Ts
                                    zoneResultsCooling.fLs = zoneResultsCooling.fLs + heatTransferToGround.fL_s;
                                    // add Phi_G to Phi_u for each month
                                    for (monthcounter = 0; monthcounter < 12; monthcounter++)
                                    {
                                        zoneResultsCooling.theta_u_c[monthcounter].Phi_U.fPhi_m = zoneResultsCooling.theta_u_c[monthcounter].Phi_U.fPhi_m + heatTransferToGround.Phi_m_heating[monthcounter];
                                    }
                                }
                                else
                                {
                                    // Elements without high losses add their cooling-case ground
                                    // conductance to fH_T_us, weighted by the outside temperature.
                                    zoneResultsCooling.fH_T_us = zoneResultsCooling.fH_T_us + ceZoneResult.Cooling.fH_T_s;
                                }
                            }
                            break;
                    }
                }
            }
            // Calculate Phi_I_sink
            // Calculate Phi_I_source
            // Calculate Phi_u for each month based on SUM_phi_s and Q_s_tr
            // Calculate theta_u for each month

            H_T_c_ue = zoneResultsCooling.fH_T_ue + zoneResultsCooling.fH_T_us + zoneResultsCooling.fLs + zoneResultsCooling.fH_T_iu + zoneResultsCooling.fH_V_iu;
            fValueTmp = 0.0F;

            // Same monthly sequence as the heating method: total the flows, check the denominator,
            // compute the temperature, then apply the 20 °C cap.
            for (monthcounter = 0; monthcounter < 12; monthcounter++)
            {
                zoneAnnualResults = zoneResultsCooling.theta_u_c[monthcounter].Phi_U;
                zoneAnnualResults.Phi_I_sink.Q_I_sink_c.AddUp();
                zoneAnnualResults.Phi_I_sink.AddUp();

                zoneAnnualResults.Phi_I_Source.Q_I_source_h.AddUp();
                zoneAnnualResults.Phi_I_Source.AddUp();

                // Monthly heat flow: solar gains minus solar transmission, plus ground flow, plus
                // internal sources minus sinks; July and September of these solar totals are
                // reused by the maximum cooling power method.
                zoneAnnualResults.fValue = zoneAnnualResults.fSum_Phi_S_u - zoneAnnualResults.fSum_Q_s_tr_t + zoneAnnualResults.fPhi_m + (zoneAnnualResults.Phi_I_Source.fValue - zoneAnnualResults.Phi_I_sink.fValue);

                fTheta_e = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[monthcounter];

                zoneAnnualResults = zoneResultsCooling.theta_u_c[monthcounter].Phi_U;

                // Months whose total conductance is below 0.001 are skipped and keep their
                // previous temperature.
                if((H_T_c_ue + zoneResultsCooling.H_V_ue[monthcounter]) < 0.001F)	// possible Division by Zero
	            {
                    continue; // skip this month
	            }

                // Weighted mean of the neighbour temperatures and the outside temperature, divided
                // by transmission plus this month's ventilation conductance.
                fValueTmp = (zoneAnnualResults.fValue + zoneResultsCooling.theta_u_c[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsCooling.fH_T_ue + zoneResultsCooling.H_V_ue[monthcounter] + zoneResultsCooling.fH_T_us))) / (H_T_c_ue + zoneResultsCooling.H_V_ue[monthcounter]);

                // Zones with enumLocatedInBuilding equal to 2 keep the formula result; all others
                // are capped at 20 °C as in the heating case.
                if (pZone.ZoneVentilation.enumLocatedInBuilding != 2)
                {
                    if (fValueTmp < 20.001F)
                    {
                        zoneResultsCooling.theta_u_c[monthcounter].fValue = fValueTmp;
                    }
                    else if (zoneResultsCooling.n_ue[monthcounter] > 2.0001F)
                    {
                        zoneResultsCooling.theta_u_c[monthcounter].fValue = fValueTmp;
                    }
                    else
                    {
                        // Solves for the ventilation conductance that brings the temperature to
                        // exactly 20 °C, using the same algebra as the heating method.
                        H_V = (zoneAnnualResults.fValue + zoneResultsCooling.theta_u_c[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsCooling.fH_T_ue + zoneResultsCooling.fH_T_us)) - (20.0F * H_T_c_ue)) / (20.0F - fTheta_e);
                        H_V = H_V / (((float)pZone.ResultsParameterZone.fV) * 0.34F);
                        // The air change rate is capped at 2.0, so a higher requirement leaves the
                        // temperature above 20 °C.
                        if (H_V > 2.0F)
                        {
                            H_V = 2.0F;
                        }
                        // The adjusted rate and conductance overwrite this month's n_ue and
                        // H_V_ue, and the maximum cooling power method rebuilds H_V_ue from this
                        // n_ue.
                        zoneResultsCooling.n_ue[monthcounter] = H_V;
                        H_V = H_V * ((float)pZone.ResultsParameterZone.fV) * 0.34F;
                        zoneResultsCooling.H_V_ue[monthcounter] = H_V;

                        zoneResultsCooling.theta_u_c[monthcounter].fValue = (zoneAnnualResults.fValue + zoneResultsCooling.theta_u_c[monthcounter].fSum_theta_i_mult_H + (fTheta_e * (zoneResultsCooling.fH_T_ue + H_V + zoneResultsCooling.fH_T_us))) / (H_T_c_ue + H_V);
                    }
                }
                else
                {
                    zoneResultsCooling.theta_u_c[monthcounter].fValue = fValueTmp;
                }
            }
        }

        /// <summary>
        /// Calculate mean temperature in unconditioned zones for cooling --> for maximum cooling power (see DIN18599-2:2011-12 7.2.6 equation (15))
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal override void CalculateTemperatureInUnConditionedZonesForMaxCoolingPower(DIN18599Building pBuild, P0Zone pZone, bool pForEnEV09)
        {
            // Same early exits as the monthly cooling method: an excluded zone, or a building
            // without cooled zones, leaves the design temperatures unchanged.
            if (pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones == false)
            {
                return;
            }
            if (pBuild.ResultsParameterBuilding.NumberOfZonesCooled < 1)
            {
                return;
            }

            P2ResultsUnconditionedZoneCaseCooling zoneResultsCooling = pZone.P2Results.Theta_u_c;
            P2ResultsHeatFlowUnheatedZone zoneAnnualResults;
            float H_T = 0.0F, H_T_c_ue = 0.0F;
            P2ResultsParameterConstructionElement ceResultsParameter = null;
            P2ResultsTransmissionAndSolar ceZoneResult = null;
            short monthcounter = 0;
            float fValueTmp;
            P0Zone zoneAdjacent;
            P2TemperatureUnheatedZone tempUnheatedZone;
            float Qdot_coolingUnheatedZone = 0F;
            float Rechwert_Luftwechselzahl = 0.34F;

            // This method has no first-run flag, so it rebuilds every sum on each call.
            zoneResultsCooling.fH_V_iu = 0F;
            Qdot_coolingUnheatedZone = (pZone.ResultsParameterZone.fV * Rechwert_Luftwechselzahl);
            for (monthcounter = 0; monthcounter < 12; monthcounter++)
            {
                // H_V_ue for maximum cooling power
                zoneResultsCooling.H_V_ue[monthcounter] = (zoneResultsCooling.n_ue[monthcounter] * Qdot_coolingUnheatedZone);
            }           
            zoneResultsCooling.fH_T_ue = 0.0F;
            zoneResultsCooling.fH_T_iu = 0.0F;
            zoneResultsCooling.fLs = 0.0F;
            zoneResultsCooling.fH_T_us = 0.0F;
            // The July and September design sums and ground flows are cleared because the element
            // loop adds to them.
            zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H = 0.0F;
            zoneResultsCooling.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H = 0.0F;
            zoneResultsCooling.theta_u_c_Max_CoolingPower_July.Phi_U.fPhi_m = 0.0F;
            zoneResultsCooling.theta_u_c_Max_CoolingPower_September.Phi_U.fPhi_m = 0.0F;

            foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
            {
                ceResultsParameter = constructionElement.ResultsParameter;
                // Element results here come from GetResultsForCe, while the other methods use
                // GetResultsForCeAndFs.
                ceZoneResult = constructionElement.GetResultsForCe(pZone.strObjectID);
                // Determine H_T_ue
                // determine H_Tws_ue
                switch (ceZoneResult.enAdjacentToCaseCooling)
                {
                    case AdjacentTo.Internal:
                        break;
                    case AdjacentTo.ZoneZone:
                    case AdjacentTo.UnconditionedZoneUnconditionedZone:
                        break;
                    case AdjacentTo.ZoneOutside:
                        zoneResultsCooling.fH_T_ue = zoneResultsCooling.fH_T_ue + ceZoneResult.Cooling.fH_T_D + ceZoneResult.fH_T_wb;
                        break;
                    case AdjacentTo.ZoneUnconditionedZone:
                        zoneAdjacent = constructionElement.GetAdjacentZone(pZone.strObjectID);
                        // Only cooled neighbours count: an uncooled neighbour adds neither
                        // conductance nor weighted temperature.
                        if (zoneAdjacent.ResultsParameterZone.IsCooled == false)
                        {
                            break; // only cooled adjacent zones are considered for transmission heat transfer
                        }
                        H_T = ceZoneResult.Cooling.fH_T_iu + ceZoneResult.fH_T_wb;
                        zoneResultsCooling.fH_T_iu = zoneResultsCooling.fH_T_iu + H_T;
                        // The neighbour's design temperature is the mean of its maximum cooling
                        // temperature and its set-point lowered by 2. Example: 26 and 24 give (26
                        // + 24 − 2) × 0.5 = 24 °C.
                        fValueTmp = (zoneAdjacent.BoundaryCondition.UserProfile.ftheta_i_c_max + zoneAdjacent.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2.0F) * 0.5F;
                        zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H = zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H + (H_T * fValueTmp);
                        // July and September use the same neighbour temperature, so both weighted
                        // sums grow by the same H_T × temperature.
                        zoneResultsCooling.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H = zoneResultsCooling.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H + (H_T * fValueTmp);
                        break;
                    case AdjacentTo.ZoneGround:
                        // Determine H_T_us
                        if (ceZoneResult.bCalculateWithFXCaseCooling)
                        {
                            zoneResultsCooling.fH_T_us = zoneResultsCooling.fH_T_us + ceZoneResult.Cooling.fH_T_s + ceZoneResult.fH_T_wb;
                        }
                        else
                        {
                            // calculate using EN 13370
                            P2HeatTransmissionCoefficientDIN13370 heatTransferToGround = constructionElement.HeatTransferToGroundProperty;
                            if (pForEnEV09 == true)
                            {
                                // for the reference building no extended method can be applied
                                if (pBuild.IsReferenceBuilding == true)
                                {
                                    heatTransferToGround = constructionElement.HeatTransferToGroundProperty_ReferenceBuilding;
                                }
                            }
                            // High-loss elements add fL_s to fLs and their July and September
                            // design ground flows to the two design balances instead of monthly
                            // flows.
                            if (constructionElement.DIN13370Ground.bHasHighLosses == true)
                            {
                                // add high losses to H_Ts
                                zoneResultsCooling.fLs = zoneResultsCooling.fLs + heatTransferToGround.fL_s;
                                // add Phi_G to Phi_u for the two month used for maximum cooling power calculation
                                zoneResultsCooling.theta_u_c_Max_CoolingPower_July.Phi_U.fPhi_m = zoneResultsCooling.theta_u_c_Max_CoolingPower_July.Phi_U.fPhi_m + heatTransferToGround.fPhi_G_jul;
                                // The design ground flows of all high-loss elements are added up.
                                zoneResultsCooling.theta_u_c_Max_CoolingPower_September.Phi_U.fPhi_m = zoneResultsCooling.theta_u_c_Max_CoolingPower_September.Phi_U.fPhi_m + heatTransferToGround.fPhi_G_sept;
                            }
                            else
                            {
                                // Elements without high losses add their cooling-case ground
                                // conductance plus thermal bridges to fH_T_us.
                                zoneResultsCooling.fH_T_us = zoneResultsCooling.fH_T_us + ceZoneResult.Cooling.fH_T_s + ceZoneResult.fH_T_wb;
                            }
                        }
                        break;
                }
            }

            H_T_c_ue = zoneResultsCooling.fH_T_ue + zoneResultsCooling.fH_T_us + zoneResultsCooling.fLs + zoneResultsCooling.fH_T_iu + zoneResultsCooling.fH_V_iu;
            // The zero check excludes ventilation, so with no transmission conductance both design
            // temperatures keep their previous values.
            if (H_T_c_ue < 0.001F)	// possible Division by Zero
            {
                return;
            }           
            // Calculate Phi_I_sink
            // Calculate Phi_I_source
            // Calculate Phi_u for JULY based on SUM_phi_s and Q_s_tr
            // Calculate theta_u for JULY
            zoneAnnualResults = zoneResultsCooling.theta_u_c_Max_CoolingPower_July.Phi_U;
            // July is month index 6; its solar gain and solar transmission totals come from the
            // monthly cooling run.
            tempUnheatedZone = zoneResultsCooling.theta_u_c[6];

            zoneAnnualResults.Phi_I_sink.AddUp();
            zoneAnnualResults.Phi_I_Source.AddUp();
            zoneAnnualResults.fSum_Phi_S_u = tempUnheatedZone.Phi_U.fSum_Phi_S_u;
            zoneAnnualResults.fSum_Q_s_tr_t = tempUnheatedZone.Phi_U.fSum_Q_s_tr_t;
            // Design heat flow for July: copied solar terms, design ground flow and internal
            // sources minus sinks.
            zoneAnnualResults.fValue = zoneAnnualResults.fSum_Phi_S_u - zoneAnnualResults.fSum_Q_s_tr_t + zoneAnnualResults.fPhi_m + (zoneAnnualResults.Phi_I_Source.fValue - zoneAnnualResults.Phi_I_sink.fValue);

            // The design outside temperature for July replaces the monthly mean.
            fValueTmp = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e;

            // Same weighted mean as the monthly formula, using July's ventilation conductance
            // H_V_ue[6] in both numerator and denominator.
            zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fValue = (zoneAnnualResults.fValue + zoneResultsCooling.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H + (fValueTmp * (zoneResultsCooling.fH_T_ue + zoneResultsCooling.H_V_ue[6] + zoneResultsCooling.fH_T_us ))) / (H_T_c_ue + zoneResultsCooling.H_V_ue[6]);

            // Phi_u for September
            zoneAnnualResults = zoneResultsCooling.theta_u_c_Max_CoolingPower_September.Phi_U;
            // September is month index 8, and its monthly solar totals feed the second design
            // balance.
            tempUnheatedZone = zoneResultsCooling.theta_u_c[8];

            zoneAnnualResults.Phi_I_sink.AddUp();
            zoneAnnualResults.Phi_I_Source.AddUp();
            zoneAnnualResults.fSum_Phi_S_u = tempUnheatedZone.Phi_U.fSum_Phi_S_u;
            zoneAnnualResults.fSum_Q_s_tr_t = tempUnheatedZone.Phi_U.fSum_Q_s_tr_t;
            zoneAnnualResults.fValue = zoneAnnualResults.fSum_Phi_S_u - zoneAnnualResults.fSum_Q_s_tr_t + zoneAnnualResults.fPhi_m + (zoneAnnualResults.Phi_I_Source.fValue - zoneAnnualResults.Phi_I_sink.fValue);

            fValueTmp = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e;

            // September's design temperature uses the September design outside temperature and
            // H_V_ue[8].
            zoneResultsCooling.theta_u_c_Max_CoolingPower_September.fValue = (zoneAnnualResults.fValue + zoneResultsCooling.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H + (fValueTmp * (zoneResultsCooling.fH_T_ue + zoneResultsCooling.H_V_ue[8] + zoneResultsCooling.fH_T_us))) / (H_T_c_ue + zoneResultsCooling.H_V_ue[8]);
        }

        /// <summary>
        /// Determine temperature theta_i in zone
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal override void CalculateTemperatureInZone(DIN18599Building pBuild, P0Zone pZone)
        {
            // delta_theta_i_op receives the resulting zone temperature, which is written into
            // ftheta_i of the operating and non-operating balances.
            float A = 0.0F, B = 0.0F, C = 0.0F, delta_theta_i_NA = 0, delta_theta_i_A = 0.0F, delta_theta_i_op = 0.0F;
            float[] theta_e = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues;
            float operationPeriodInMonthAsDecimal = 0.0F;
            float theta_i_h_setpoint = 0.0F, theta_i_c_setpoint = 0.0F;

            // Share of the day outside the daily operating hours. Example: ft_h_op_d = 11 gives
            // (24 − 11) / 24 ≈ 0.54.
            operationPeriodInMonthAsDecimal = (24.0F - pZone.BoundaryCondition.UserProfile.ft_h_op_d) / 24.0F;
            theta_i_h_setpoint = pZone.ResultsParameterZone.ftheta_i_h_setpoint;
            delta_theta_i_NA =  pZone.BoundaryCondition.UserProfile.fdelta_theta_i_NA;
            theta_i_c_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint;

            // For each month a heated zone gets a temperature for its operating-day balance
            // Q_b_nutz and its non-operating-day balance Q_b_we. A cooled zone gets its set-point
            // minus 2 for both.
            for (short i = 0; i < 12; i++)
            {
                // Heating
                if (pZone.ResultsParameterZone.IsHeated == true)
	            {
                    P2ResultsSinksAndSources energyBalanceHeating = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz;
                    // Mode 0 keeps the set-point, and modes 1 and 2 lower it with factors 0.13 and
                    // 0.26. Any other value leaves delta_theta_i_op at whatever it last held.
                    switch (pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes)
                    {

                        case 0:					// OM_DontHeat
                            delta_theta_i_op = theta_i_h_setpoint;
                            break;
                        case 1:		// OM_ReduceTemperature
                            // C grows with the non-operating share and falls with the time
                            // constant through exp(−tau/250). Example: share 0.54, tau 50 and
                            // ff_adapt 1 give 0.13 × 0.54 × exp(−0.2) ≈ 0.058.
                            C = (0.13F * operationPeriodInMonthAsDecimal) * (float)Math.Exp(energyBalanceHeating.eta.ftau / -250.0F) * pZone.ResultsParameterZone.ff_adapt;
                            // A lowers the set-point plus fDeltaTheta_EMS by C times the gap to
                            // outside. B lowers it by delta_theta_i_NA scaled by the share, and
                            // the higher of the two wins. Example: set-point 20, EMS 0, θe 0 and C
                            // 0.058 give A ≈ 18.84; NA 4 gives B ≈ 17.83; result ≈ 18.84.
                            A = theta_i_h_setpoint + pZone.ResultsParameterZone.fDeltaTheta_EMS - C * (theta_i_h_setpoint - theta_e[i]);
                            B = theta_i_h_setpoint - delta_theta_i_NA * operationPeriodInMonthAsDecimal;
                            if (A > B)
                            {
                                delta_theta_i_op = A;
                            }
                            else
                            {
                                delta_theta_i_op = B;
                            }
                            break;
                        case 2:		// OM_SetBackTemperature
                            // Same as mode 1 but with twice the factor, so C and the drop toward
                            // the outside temperature are twice as large.
                            C = (0.26F * operationPeriodInMonthAsDecimal) * (float)Math.Exp(energyBalanceHeating.eta.ftau / -250.0F) * pZone.ResultsParameterZone.ff_adapt;
                            A = theta_i_h_setpoint + pZone.ResultsParameterZone.fDeltaTheta_EMS - C * (theta_i_h_setpoint - theta_e[i]);
                            B = theta_i_h_setpoint - delta_theta_i_NA * operationPeriodInMonthAsDecimal;
                            if (A > B)
                            {
                                delta_theta_i_op = A;
                            }
                            else
                            {
                                delta_theta_i_op = B;
                            }
                            break;
                    }

                    // With partial heating of a single-zone building, the temperature is moved
                    // further toward the outside temperature by a share that grows with the
                    // maximum heating load per unit of fA_B.
                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed)
                    {
                        // see DIN18599-2:2018-09 Replaced C.2.2.2 equation (C.48)
                        float fvalue = 0.0F;
                        // Share = 0.8 × (1 − exp(−1000·Qdot_h_max / (35·fA_B))) × fa_tb². Example:
                        // a share of 0.1, a temperature of 18.84 and θe 0 give 18.84 − 1.884 ≈
                        // 16.96.
                        fvalue = 0.8F * (1 - (float)Math.Exp(pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000.0 / (pZone.ResultsParameterZone.fA_B * 35.0))) * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        // A NaN result, which arises when both Qdot_h_max and fA_B are zero, is
                        // treated as no reduction.
                        if (Single.IsNaN(fvalue))
                        {
                            fvalue = 0.0F;
                        }
                        delta_theta_i_op -= fvalue * (delta_theta_i_op - theta_e[i]);
                    }

                    // After the operating-day value is stored, the same variable is reused for the
                    // non-operating-day balance.
                    energyBalanceHeating.ftheta_i = delta_theta_i_op;
                    energyBalanceHeating = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we;
                    // Non-operating days lower the set-point over the whole day, without the EMS
                    // term or the non-operating share, and C falls linearly with tau. Example: tau
                    // 50 in mode 1 gives C = 0.2 × (1 − 0.4 × 0.2) = 0.184.
                    switch (pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes)
                    {
                        case 0:					// OM_DontHeat
                            delta_theta_i_op = theta_i_h_setpoint;
                            break;
                        case 1:		// OM_ReduceTemperature
                            C = 0.2F * (1 - 0.4F * energyBalanceHeating.eta.ftau / 250.0F);
                            A = theta_i_h_setpoint - C * (theta_i_h_setpoint - theta_e[i]);
                            B = theta_i_h_setpoint - delta_theta_i_NA;
                            if (A > B)
                            {
                                delta_theta_i_op = A;
                            }
                            else
                            {
                                delta_theta_i_op = B;
                            }
                            break;
                        case 2:		// OM_SetBackTemperature
                            // Mode 2 uses a larger base factor and a weaker tau dependence.
                            // Example: tau 50 gives 0.3 × (1 − 0.2 × 0.2) = 0.288.
                            C = 0.3F * (1 - 0.2F * energyBalanceHeating.eta.ftau / 250.0F);
                            A = theta_i_h_setpoint - C * (theta_i_h_setpoint - theta_e[i]);
                            B = theta_i_h_setpoint - delta_theta_i_NA;
                            if (A > B)
                            {
                                delta_theta_i_op = A;
                            }
                            else
                            {
                                delta_theta_i_op = B;
                            }
                            break;
                    }
                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed)
                    {
                        // see DIN18599-2:2018-09 Replaced C.2.2.2 equation (C.48)
                        float fvalue = 0.0F;
                        // The same partial-heating share is applied again, this time to the
                        // non-operating-day temperature.
                        fvalue = 0.8F * (1 - (float)Math.Exp(pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000.0 / (pZone.ResultsParameterZone.fA_B * 35.0))) * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        if (Single.IsNaN(fvalue))
                        {
                            fvalue = 0.0F;
                        }
                        delta_theta_i_op -= fvalue * (delta_theta_i_op - theta_e[i]);
                    }

                    energyBalanceHeating.ftheta_i = delta_theta_i_op;
	            }

                // cooling
                if (pZone.ResultsParameterZone.IsCooled == true)
	            {
                    // Cooled zones get the cooling set-point lowered by 2 for both balances in
                    // every month.
                    pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.ftheta_i = theta_i_c_setpoint - 2.0F;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.ftheta_i = theta_i_c_setpoint - 2.0F;
	            }

            }
        }

        /// <summary>
        /// Computes tau = C_wirk / (transmission + ventilation conductance) for each month's
        /// operating balance, and for the non-operating balance when the zone has non-operating
        /// times, separately for heating and cooling. CalculateTemperatureInZone later reads these
        /// tau values.
        /// </summary>
        protected internal override void DetermineTimeConstant(DIN18599Building pBuild, P0Zone pZone)
        {
            P2ResultsSinksAndSources energyBalanceHeatingOrCooling;
            P2ResultsParameterConstructionElement ceResultsParameter = null;
            P2ResultsTransmissionAndSolar ceZoneResult = null;
            float fValueTmp = 0.0F;
            float fValueTmpGesH = 0.0F;
            // Effective heat capacity of the zone; it is the numerator of every time constant
            // below.
            float C_wirk = pZone.P2Results.fC_wirk;
            float fTemp = 0.0F;
            // Sums heating-case transmission conductance over the elements that have result
            // parameters and are neither internal nor between two unconditioned zones.
            if (pZone.ResultsParameterZone.IsHeated)
            {
                // compute H_T for heating
                foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
                {
                    ceResultsParameter = constructionElement.ResultsParameter;
                    ceZoneResult = constructionElement.GetResultsForCeAndFs(pZone.strObjectID);

                    if (ceResultsParameter != null && ceZoneResult.enAdjacentToCaseHeating != AdjacentTo.Internal && ceZoneResult.enAdjacentToCaseHeating != AdjacentTo.UnconditionedZoneUnconditionedZone)
                    {
                        if (ceZoneResult.bCalculateWithFXCaseHeating)
                        {
                            // Fx-method elements add Fx times their total transmission
                            // conductance.
                            fValueTmp = fValueTmp + (ceResultsParameter.fFx * ceZoneResult.fH_T_tot);
                        }
                        else
                        {
                            // The other elements add the direct and ground conductances in full
                            // and half of the conductances toward unconditioned and other zones.
                            // Example: H_T_D 50, H_T_iu 10, H_T_iz 6 and H_T_s 0 give 50 + 5 + 3 =
                            // 58.
                            fValueTmp = fValueTmp + ceZoneResult.Heating.fH_T_D + (0.5F * ceZoneResult.Heating.fH_T_iu) + (0.5F * ceZoneResult.Heating.fH_T_iz) + ceZoneResult.Heating.fH_T_s;
                        }
                    }
                }
                // The zone's thermal-bridge conductance is added once, after the element loop.
                fValueTmp = fValueTmp + pZone.P2Results.H_T_h.fH_T_WB;
            }
            if (pZone.ResultsParameterZone.IsCooled)
            {
                // compute H_T for cooling
                foreach (P0ConstructionElement constructionElement in pZone.ConstructionElements.Values)
                {
                    ceResultsParameter = constructionElement.ResultsParameter;
                    ceZoneResult = constructionElement.GetResultsForCeAndFs(pZone.strObjectID);

                    if (ceResultsParameter != null && ceZoneResult.enAdjacentToCaseCooling != AdjacentTo.Internal && ceZoneResult.enAdjacentToCaseCooling != AdjacentTo.UnconditionedZoneUnconditionedZone)
                    {
                        if (ceZoneResult.bCalculateWithFXCaseCooling)
                        {
                            // Cooling uses the same element rules with its cooling-case adjacency
                            // and conductances, accumulated in fValueTmpGesH.
                            fValueTmpGesH = fValueTmpGesH + (ceResultsParameter.fFx * ceZoneResult.fH_T_tot);
                        }
                        else
                        {
                            fValueTmpGesH = fValueTmpGesH + ceZoneResult.Cooling.fH_T_D + (0.5F * ceZoneResult.Cooling.fH_T_iu) + (0.5F * ceZoneResult.Cooling.fH_T_iz) + ceZoneResult.Cooling.fH_T_s;
                        }
                    }
                }
                // The heating-case thermal-bridge total H_T_h.fH_T_WB is added to the cooling sum
                // as well.
                fValueTmpGesH = fValueTmpGesH + pZone.P2Results.H_T_h.fH_T_WB;
            }

            // determine the time constant 
            for (short iMonthCounter = 0; iMonthCounter < 12; iMonthCounter++)
            {
                // Heating
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    energyBalanceHeatingOrCooling = pZone.P2Results.Q_h_b_a.Q_b_mth[iMonthCounter].Q_b_nutz;
                    energyBalanceHeatingOrCooling.H_V.AddUp();
                    // The operating-day heating balance uses the window ventilation without
                    // seasonal correction, next to infiltration and mechanical ventilation.
                    fTemp = fValueTmp + energyBalanceHeatingOrCooling.H_V.H_V_inf.fValue + energyBalanceHeatingOrCooling.H_V.H_V_win.fH_v_win_withoutSeasonalCorrection + energyBalanceHeatingOrCooling.H_V.fH_V_mech_theta;
                    // Without conductance, tau is set to 0 instead of dividing. Example: C_wirk
                    // 20000 and fTemp 100 give tau = 200.
                    if (fTemp < 0.0001F)
                    {
                        energyBalanceHeatingOrCooling.eta.ftau = 0.0F;
                    }
                    else
                    {
                        energyBalanceHeatingOrCooling.eta.ftau = C_wirk / fTemp;
                    }

                    // non operation
                    if (pZone.bHasNonOperatingTimes)
                    {
                        energyBalanceHeatingOrCooling = pZone.P2Results.Q_h_b_a.Q_b_mth[iMonthCounter].Q_b_we;
                        // The non-operating balance uses the window ventilation fValue, and its
                        // H_V sub-totals are not added up in this method.
                        fTemp = fValueTmp + energyBalanceHeatingOrCooling.H_V.H_V_inf.fValue + energyBalanceHeatingOrCooling.H_V.H_V_win.fValue + energyBalanceHeatingOrCooling.H_V.fH_V_mech_theta;
                        if (fTemp < 0.0001F)
                        {
                            energyBalanceHeatingOrCooling.eta.ftau = 0.0F;
                        }
                        else
                        {
                            energyBalanceHeatingOrCooling.eta.ftau = C_wirk / fTemp;
                        }
                    }
				}

                // Cooling
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // The cooling operating-day balance adds up its ventilation terms before they
                    // are read.
                    energyBalanceHeatingOrCooling = pZone.P2Results.Q_c_b_a.Q_b_mth[iMonthCounter].Q_b_nutz;
                    energyBalanceHeatingOrCooling.H_V.AddUp();
                    // Different!
                    fTemp = fValueTmpGesH + energyBalanceHeatingOrCooling.H_V.H_V_inf.fValue + energyBalanceHeatingOrCooling.H_V.H_V_win.fValue + energyBalanceHeatingOrCooling.H_V.fH_V_mech_theta;
                    if (fTemp < 0.0001F)
                    {
                        // Without conductance the cooling time constant is also set to 0.
                        energyBalanceHeatingOrCooling.eta.ftau = 0.0F;
                    }
                    else
                    {
                        energyBalanceHeatingOrCooling.eta.ftau = C_wirk / fTemp;
                    }

                    // non operation
                    if (pZone.bHasNonOperatingTimes)
                    {
                        energyBalanceHeatingOrCooling = pZone.P2Results.Q_c_b_a.Q_b_mth[iMonthCounter].Q_b_we;
                        // The non-operating cooling balance uses the same transmission sum plus
                        // its own ventilation terms.
                        fTemp = fValueTmpGesH + energyBalanceHeatingOrCooling.H_V.H_V_inf.fValue + energyBalanceHeatingOrCooling.H_V.H_V_win.fValue + energyBalanceHeatingOrCooling.H_V.fH_V_mech_theta; 
                        if (fTemp < 0.0001F)
                        {
                            energyBalanceHeatingOrCooling.eta.ftau = 0.0F;
                        }
                        else
                        {
                            // The same division gives the non-operating cooling time constant.
                            energyBalanceHeatingOrCooling.eta.ftau = C_wirk / fTemp;
                        }
                    }
                }
            }
        }
    }
}
