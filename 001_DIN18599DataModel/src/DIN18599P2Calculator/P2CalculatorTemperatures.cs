/*
 * Computes the internal temperatures that the monthly heating and cooling balances use, for
 * conditioned zones and for unconditioned zones. It also computes each zone's effective thermal
 * mass and time constants, and it flags zone pairs whose setpoints differ by more than about 4 K.
 * The class holds no state of its own: every input and result lives in the building, zone and
 * interrelation objects that are passed in. The calls depend on each other in order.
 * DetermineThermalMass writes P2Results.fC_wirk, DetermineTimeConstant turns that into eta.ftau,
 * and CalculateTemperatureInZone uses eta.ftau to write each conditioned zone's monthly ftheta_i.
 * The unconditioned-zone methods then read those ftheta_i values from the neighbouring zones.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using System;
using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Several members are virtual, so a derived calculator can replace the temperature or
    /// time-constant step and keep the rest.
    /// </summary>
    internal class P2CalculatorTemperatures
    {
        /// <summary>
        /// Recomputes, for every zone pair in the matrix, the absolute difference of the heating
        /// setpoints and of the cooling setpoints. It sets the consider flags when a difference is
        /// larger than 4.0001.
        /// </summary>
        protected internal void CalculateAllSetpointTemperatureDifferences(DIN18599Building pBuild, P2ZoneInterrelationMatrix pIR)
        {
            foreach (P2ZoneInterrelationElement wZoneInterrelElement in pIR.ZoneInterrelations.Values)
            {
                // All four results are reset before any test, so a pair that names a zone missing
                // from pBuild.Zones ends with differences of 0 and both flags false.
                wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Heating = 0;
                wZoneInterrelElement.bConsiderForHeating = false;
                wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Cooling = 0;
                wZoneInterrelElement.bConsiderForCooling = false;
                if (pBuild.Zones.ContainsKey(wZoneInterrelElement.strID1) && pBuild.Zones.ContainsKey(wZoneInterrelElement.strID2))
                {
                    P0Zone wZone1 = pBuild.GetZone(wZoneInterrelElement.strID1);
                    P0Zone wZone2 = pBuild.GetZone(wZoneInterrelElement.strID2);
                    if (wZone1.ResultsParameterZone.IsHeated && wZone2.ResultsParameterZone.IsHeated)
                    {
                        // A heating difference exists only when both zones are heated. For
                        // example, setpoints of 20 and 17 give |20 − 17| = 3.
                        wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Heating = Math.Abs(wZone1.ResultsParameterZone.ftheta_i_h_setpoint - wZone2.ResultsParameterZone.ftheta_i_h_setpoint);
                    }
                    if (wZone1.ResultsParameterZone.IsCooled && wZone2.ResultsParameterZone.IsCooled)
                    {
                        // The cooling difference reads the setpoint from the user profile, not
                        // from ResultsParameterZone as the heating branch does, and it needs both
                        // zones to be cooled.
                        wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Cooling = Math.Abs(wZone1.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - wZone2.BoundaryCondition.UserProfile.ftheta_i_c_setpoint);
                    }

                    // The threshold is strict and a little above 4, so exactly 4 K is not enough.
                    // Setpoints of 20 and 16 give 4 and the flag is false; 21 and 16 give 5 and
                    // the flag is true.
                    wZoneInterrelElement.bConsiderForHeating = wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Heating > 4.0001F;
                    wZoneInterrelElement.bConsiderForCooling = wZoneInterrelElement.fTemperatureDifference_SetPointTemperatures_Cooling > 4.0001F;
                }
            }
        }

        /// <summary>
        /// Zones that are neither heated nor cooled get no computed internal temperature. Their
        /// temperature comes from the unconditioned-zone methods instead.
        /// </summary>
        protected internal void CalculateTemperatures_ConditionedZone(DIN18599Building pBuild, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }

            CalculateTemperatureInZone(pBuild, pZone);
        }

        /// <summary>
        /// Runs the max-heating-power temperature calculation for every zone that is not heated,
        /// the same set of zones that the heating case in CalculateTemperatures_UnconditionedZones
        /// handles.
        /// </summary>
        protected internal void CalculateTemperatures_UnconditionedZonesMaxHeatingPower(DIN18599Building pBuild, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            foreach (P0Zone wZone in pBuild.Zones.Values)
            {
                if (wZone.ResultsParameterZone.IsHeated)
                {
                    continue;
                }

                CalculateTemperatureInUnConditionedZonesCaseForMaxHeatingPowerHeating(pBuild, wZone, pFirstRun, pForEnEV, pForEnEV09);

            }
        }

        /// <summary>
        /// A zone can go through both branches. A zone that is neither heated nor cooled gets a
        /// heating-case temperature and a cooling-case temperature.
        /// </summary>
        protected internal void CalculateTemperatures_UnconditionedZones(DIN18599Building pBuild, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            foreach (P0Zone wZone in pBuild.Zones.Values)
            {
                if (!wZone.ResultsParameterZone.IsHeated)
                {
                    CalculateTemperatureInUnConditionedZonesCaseHeating(pBuild, wZone, pFirstRun, pForEnEV, pForEnEV09);
                }
                if (!wZone.ResultsParameterZone.IsCooled)
                {
                    CalculateTemperatureInUnConditionedZonesCaseCooling(pBuild, wZone, pFirstRun, pForEnEV, pForEnEV09);
                }
            }

        }

        /// <summary>
        /// Only pForEnEV09 is passed on to the per-zone calculation.
        /// </summary>
        protected internal void CalculateTemperatures_UnconditionedZonesForMaxCoolingPower(DIN18599Building pBuild, bool pForEnEV, bool pForEnEV09)
        {
            foreach (P0Zone wZone in pBuild.Zones.Values)
            {
                if (!wZone.ResultsParameterZone.IsCooled)
                {
                    CalculateTemperatureInUnConditionedZonesForMaxCoolingPower(pBuild, wZone, pForEnEV09);
                }
            }

        }

        /// <summary>
        /// Computes one design temperature for an unheated zone at the heating dimensioning outside
        /// temperature. It is a steady-state balance in which each neighbour's temperature is
        /// weighted by its heat transfer coefficient. On the first run it also builds the
        /// coefficient sums that the monthly heating case reuses later.
        /// </summary>
        protected internal virtual void CalculateTemperatureInUnConditionedZonesCaseForMaxHeatingPowerHeating(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            P2ResultsUnconditionedZoneCaseHeating wResults_theta_u_h = pZone.P2Results.Theta_u_h;
            P2ResultsHeatFlowUnheatedZone wPhi_U;
            float wfH_V_ue0_1 = 0;
            float wfSum_theta = 0;
            short wiIndex = 0;

            float wftheta_e;
            P0Zone wAdjacentZone;
            P2TemperatureUnheatedZone wTemperatureUnheatedZoneToBeInitialized;

            // The coefficient sums are collected only on the first run. Later runs reuse the
            // stored sums and only redo the final weighted average.
            if (pFirstRun)
            {
                wResults_theta_u_h.fH_V_iu = 0;
                // Ventilation coefficients come from the stored air-change rates. For example, fV
                // = 100 and n_ue = 0.5 give H_V_ue = 0.5 × 100 × 0.34 = 17.
                float wf = pZone.ResultsParameterZone.fV * 0.34F;
                for (wiIndex = 0; wiIndex < 12; wiIndex++)
                {
                    wResults_theta_u_h.H_V_ue[wiIndex] = wResults_theta_u_h.n_ue[wiIndex] * wf;
                    wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H = 0;
                }

                wResults_theta_u_h.fH_T_ue = 0;
                wResults_theta_u_h.fH_T_iu = 0;
                wResults_theta_u_h.fLs = 0;
                wResults_theta_u_h.fH_T_us = 0;
                wResults_theta_u_h.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H = 0;

                P2ResultsParameterConstructionElement wCE_Results = null;
                P2ResultsTransmissionAndSolar wCE_FS_Results = null;
                foreach (P0ConstructionElement wCE in pZone.ConstructionElements.Values)
                {
                    wCE_Results = wCE.ResultsParameter;
                    wCE_FS_Results = wCE.GetResultsForCeAndFs(pZone.strObjectID);

                    // Each construction element adds to exactly one coefficient sum, chosen by its
                    // heating-case adjacency. Internal, zone-to-zone and
                    // unconditioned-to-unconditioned elements add nothing.
                    switch (wCE_FS_Results.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                            break;
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            wResults_theta_u_h.fH_T_ue += wCE_FS_Results.Heating.fH_T_D;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            // An element toward a conditioned zone adds its H_T_iu to the total.
                            // It also adds H_T_iu times that neighbour's temperature, per month
                            // and for the design case, which forms the numerator of the weighted
                            // mean.
                            wfSum_theta = wCE_FS_Results.Heating.fH_T_iu;
                            wResults_theta_u_h.fH_T_iu += wfSum_theta;
                            wAdjacentZone = wCE.GetAdjacentZone(pZone.strObjectID);
                            for (wiIndex = 0; wiIndex < 12; wiIndex++)
                            {
                                wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H += wfSum_theta * wAdjacentZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_nutz.ftheta_i;
                            }
                            // The design case weights the neighbour by its minimum heating
                            // temperature ftheta_i_h_min instead of its monthly balance
                            // temperature.
                            wResults_theta_u_h.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H += wfSum_theta * wAdjacentZone.ResultsParameterZone.ftheta_i_h_min;
                            break;
                        case AdjacentTo.ZoneGround:
                            // With the Fx method the ground element's H_T_s counts as a normal
                            // transmission coefficient, which the design formula later multiplies
                            // by the outside temperature.
                            if (wCE_FS_Results.bCalculateWithFXCaseHeating)
                            {
                                wResults_theta_u_h.fH_T_us += wCE_FS_Results.Heating.fH_T_s;
                            }
                            else
                            {
                                P2HeatTransmissionCoefficientDIN13370 wTemperatureFactors = wCE.HeatTransferToGroundProperty;
                                // For the EnEV09 reference building the ground factors come from
                                // the element's reference-building property.
                                if (pForEnEV09 && pBuild.IsReferenceBuilding)
                                {
                                    wTemperatureFactors = wCE.HeatTransferToGroundProperty_ReferenceBuilding;
                                }

                                // In both branches the ground element adds fL_s. Elements with
                                // high losses also add their monthly Phi_m_heating to the monthly
                                // heat flow.
                                if (wCE.DIN13370Ground.bHasHighLosses)
                                {
                                    wResults_theta_u_h.fLs += wTemperatureFactors.fL_s;
                                    for (wiIndex = 0; wiIndex < 12; wiIndex++)
                                    {
                                        wResults_theta_u_h.theta_u_h[wiIndex].Phi_U.fPhi_m += wTemperatureFactors.Phi_m_heating[wiIndex];
                                    }
                                }
                                else
                                {
                                    wResults_theta_u_h.fLs += wTemperatureFactors.fL_s;
                                }

                            }
                            break;
                    }
                }
            }

            // If the zone has practically no conductance to anything, the method leaves the
            // previous design temperature unchanged. This prevents a division by a value near
            // zero.
            wfH_V_ue0_1 = wResults_theta_u_h.fH_T_ue + wResults_theta_u_h.fH_T_us + wResults_theta_u_h.fLs + wResults_theta_u_h.fH_T_iu + wResults_theta_u_h.fH_V_iu;
            if (wfH_V_ue0_1 < 0.001F)
            {
                return;
            }

            // The denominator adds January's ventilation coefficient, H_V_ue[0], which is the only
            // ventilation term the design case uses.
            wfH_V_ue0_1 = wResults_theta_u_h.fH_T_ue + wResults_theta_u_h.H_V_ue[0] + wResults_theta_u_h.fH_T_us + wResults_theta_u_h.fLs + wResults_theta_u_h.fH_T_iu + wResults_theta_u_h.fH_V_iu;

            wPhi_U = wResults_theta_u_h.theta_u_h_MaxHeatingPower.Phi_U;
            wTemperatureUnheatedZoneToBeInitialized = wResults_theta_u_h.theta_u_h[0];

            // The design-case heat flow ignores internal sources, sinks and solar gains. Only the
            // ground flow, Phi_m, taken from January, is kept.
            wPhi_U.Phi_I_sink.Reset();
            wPhi_U.Phi_I_Source.Reset();

            wPhi_U.fPhi_m = wTemperatureUnheatedZoneToBeInitialized.Phi_U.fPhi_m;

            wPhi_U.fSum_Phi_S_u = 0;
            wPhi_U.fSum_Q_s_tr_t = 0;
            wPhi_U.fValue = wPhi_U.fPhi_m;


            // The design case uses the climate zone's heating dimensioning outside temperature,
            // not a monthly mean.
            wftheta_e = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;

            // This is a weighted mean temperature. For example, H_T_ue = 100, H_V_ue[0] = 50,
            // H_T_iu = 150 toward a neighbour at 20, θ_e = −12 and no heat flow give (3000 − 12 ×
            // 150) / 300 = 4.
            wResults_theta_u_h.theta_u_h_MaxHeatingPower.fValue = (wPhi_U.fValue + wResults_theta_u_h.theta_u_h_MaxHeatingPower.fSum_theta_i_mult_H + wftheta_e * (wResults_theta_u_h.fH_T_ue + wResults_theta_u_h.H_V_ue[0] + wResults_theta_u_h.fH_T_us + wResults_theta_u_h.fLs)) / wfH_V_ue0_1;
        }

        /// <summary>
        /// Computes the twelve monthly temperatures of an unheated zone for the heating balance.
        /// Each month's temperature is a conductance-weighted mean of the neighbouring temperatures
        /// plus heat flows. If the result goes above about 20 °C, the method raises the air change,
        /// up to 2, to pull the temperature back toward 20.
        /// </summary>
        protected internal virtual void CalculateTemperatureInUnConditionedZonesCaseHeating(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            P2ResultsUnconditionedZoneCaseHeating wResults_theta_u_h = pZone.P2Results.Theta_u_h;
            P2ResultsHeatFlowUnheatedZone wPhi_U;
            float wfSum_theta = 0;
            float wfKorrektur = 0;
            float wfReferenz = 0;
            short wiIndex = 0;

            P0Zone wAdjacentZone;

            // The first run resets only the transmission sums. H_V_ue, n_ue and fH_V_iu keep the
            // values already stored, for example those written by the max-heating-power method's
            // first run.
            if (pFirstRun)
            {
                for (wiIndex = 0; wiIndex < 12; wiIndex++)
                {
                    wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H = 0;
                }
                wResults_theta_u_h.fH_T_ue = 0;
                wResults_theta_u_h.fH_T_iu = 0;
                wResults_theta_u_h.fLs = 0;
                wResults_theta_u_h.fH_T_us = 0;
                P2ResultsParameterConstructionElement wCE_Results = null;
                P2ResultsTransmissionAndSolar wCE_FS_Results = null;
                foreach (P0ConstructionElement wCE in pZone.ConstructionElements.Values)
                {
                    wCE_Results = wCE.ResultsParameter;
                    wCE_FS_Results = wCE.GetResultsForCeAndFs(pZone.strObjectID);

                    switch (wCE_FS_Results.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                            break;
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            wResults_theta_u_h.fH_T_ue += wCE_FS_Results.Heating.fH_T_D;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            wfSum_theta = wCE_FS_Results.Heating.fH_T_iu;
                            wResults_theta_u_h.fH_T_iu += wfSum_theta;
                            wAdjacentZone = wCE.GetAdjacentZone(pZone.strObjectID);
                            for (wiIndex = 0; wiIndex < 12; wiIndex++)
                            {
                                wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H += wfSum_theta * wAdjacentZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_nutz.ftheta_i;
                            }
                            break;
                        case AdjacentTo.ZoneGround:
                            if (wCE_FS_Results.bCalculateWithFXCaseHeating)
                            {
                                wResults_theta_u_h.fH_T_us += wCE_FS_Results.Heating.fH_T_s;
                            }
                            else
                            {
                                P2HeatTransmissionCoefficientDIN13370 wTemperatureFactors = wCE.HeatTransferToGroundProperty;
                                if (pForEnEV09 && pBuild.IsReferenceBuilding)
                                {
                                    wTemperatureFactors = wCE.HeatTransferToGroundProperty_ReferenceBuilding;
                                }

                                if (wCE.DIN13370Ground.bHasHighLosses)
                                {
                                    wResults_theta_u_h.fLs += wTemperatureFactors.fL_s;
                                    for (wiIndex = 0; wiIndex < 12; wiIndex++)
                                    {
                                        wResults_theta_u_h.theta_u_h[wiIndex].Phi_U.fPhi_m += wTemperatureFactors.Phi_m_heating[wiIndex];
                                    }
                                }
                                else
                                {
                                    // Unlike the max-heating-power method, ground elements without
                                    // high losses add H_T_s to H_T_us here. That places them in
                                    // the outside-temperature term instead of fLs.
                                    wResults_theta_u_h.fH_T_us += wCE_FS_Results.Heating.fH_T_s;
                                }

                            }
                            break;
                    }
                }
            }

            // The conductance total without ventilation toward the outside. The monthly H_V_ue is
            // added to it per month because the loop below may change that value.
            wfReferenz = wResults_theta_u_h.fH_T_ue + wResults_theta_u_h.fH_T_us + wResults_theta_u_h.fLs + wResults_theta_u_h.fH_T_iu + wResults_theta_u_h.fH_V_iu;

            wfKorrektur = 0;
            for (wiIndex = 0; wiIndex < 12; wiIndex++)
            {
                wPhi_U = wResults_theta_u_h.theta_u_h[wiIndex].Phi_U;
                // The internal sink and source subtotals are summed first so that their fValue is
                // current before the monthly heat flow is formed.
                wPhi_U.Phi_I_sink.Q_I_sink_c.AddUp();
                wPhi_U.Phi_I_sink.AddUp();
                wPhi_U.Phi_I_Source.Q_I_source_h.AddUp();
                wPhi_U.Phi_I_Source.AddUp();

                // Net monthly heat flow = solar gains − solar transmission term + ground flow +
                // (internal sources − internal sinks).
                wPhi_U.fValue = wPhi_U.fSum_Phi_S_u - wPhi_U.fSum_Q_s_tr_t + wPhi_U.fPhi_m + (wPhi_U.Phi_I_Source.fValue - wPhi_U.Phi_I_sink.fValue);

                wfSum_theta = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[wiIndex]; //Monatsmitteltemperatur im Monat
                wPhi_U = wResults_theta_u_h.theta_u_h[wiIndex].Phi_U;
                // Months whose total conductance is below 0.001 keep their previous temperature,
                // which avoids division by zero.
                if (wfReferenz + wResults_theta_u_h.H_V_ue[wiIndex] >= 0.001F)
                {
                    // fLs appears in the denominator but not beside the outside temperature. The
                    // ground contribution of high-loss elements comes in only through Phi_m in the
                    // heat flow.
                    wfKorrektur = (wPhi_U.fValue + wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_h.fH_T_ue + wResults_theta_u_h.H_V_ue[wiIndex] + wResults_theta_u_h.fH_T_us)) / (wfReferenz + wResults_theta_u_h.H_V_ue[wiIndex]);
                    // For zones whose enumLocatedInBuilding is 2, the 20 °C limit below is
                    // skipped.
                    if (pZone.ZoneVentilation.enumLocatedInBuilding != 2)
                    {
                        // Results up to 20.001 are accepted as they are.
                        if (wfKorrektur < 20.001F)
                        {
                            wResults_theta_u_h.theta_u_h[wiIndex].fValue = wfKorrektur;
                        }
                        else
                        {
                            // If the month's air-change rate is already above 2, it is not raised
                            // further, and the temperature above 20 stays.
                            if (wResults_theta_u_h.n_ue[wiIndex] > 2.0001F)
                            {
                                wResults_theta_u_h.theta_u_h[wiIndex].fValue = wfKorrektur;
                            }
                            else
                            {
                                // Solves the monthly formula for the ventilation coefficient H
                                // that would give exactly 20. From 20(ref + H) = Phi + ΣθH +
                                // θe(H_T_ue + H_T_us + H) follows H = (Phi + ΣθH + θe(H_T_ue +
                                // H_T_us) − 20·ref) / (20 − θe). For example, numerator terms of
                                // 2500, ref = 100 and θe = 10 give H = (2500 − 2000) / 10 = 50.
                                wfKorrektur =
                                   (wPhi_U.fValue
                                 + wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H
                                 + wfSum_theta
                               * (wResults_theta_u_h.fH_T_ue
                                + wResults_theta_u_h.fH_T_us)
                                - 20f
                                * wfReferenz)
                                / (20f - wfSum_theta);

                                // Converts the coefficient to an air-change rate. In the example,
                                // fV = 100 gives 50 / 34 ≈ 1.47.
                                wfKorrektur /= (pZone.ResultsParameterZone.fV * 0.34F);

                                // The raised rate is capped at 2. With the cap the recomputed
                                // temperature can still be above 20.
                                if (wfKorrektur > 2.0F)
                                {
                                    wfKorrektur = 2;
                                }

                                // The new rate and coefficient are written back, so later runs and
                                // the max-power calculations start from the raised ventilation.
                                wResults_theta_u_h.n_ue[wiIndex] = wfKorrektur;

                                wfKorrektur = wfKorrektur * pZone.ResultsParameterZone.fV * 0.34F;
                                wResults_theta_u_h.H_V_ue[wiIndex] = wfKorrektur;

                                // Recomputes with the new coefficient. In the example, (2500 + 10
                                // × 50) / (100 + 50) = 20.
                                wResults_theta_u_h.theta_u_h[wiIndex].fValue = (wPhi_U.fValue + wResults_theta_u_h.theta_u_h[wiIndex].fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_h.fH_T_ue + wfKorrektur + wResults_theta_u_h.fH_T_us)) / (wfReferenz + wfKorrektur);
                            }
                        }
                    }
                    else
                    {
                        // In this branch the weighted mean is stored without the 20 °C limit.
                        wResults_theta_u_h.theta_u_h[wiIndex].fValue = wfKorrektur;
                    }
                }
            }

            // Only on the first EnEV run, the January temperature is kept together with a derived
            // factor. For example, θ_Jan = 5 gives (21 − 5) / 22.3 ≈ 0.72.
            if (pFirstRun & pForEnEV)
            {
                pZone.ResultsParameterZone.fTheta_u_Jan = wResults_theta_u_h.theta_u_h[0].fValue;
                pZone.ResultsParameterZone.fVirtualFx = (21 - wResults_theta_u_h.theta_u_h[0].fValue) / 22.3f;
            }
        }

        /// <summary>
        /// Cooling-case counterpart of the monthly unheated-zone calculation. It uses the cooling
        /// adjacency, cooling coefficients and the cooled neighbours' Q_c_b_a temperatures, and it
        /// applies the same 20 °C limit with an air-change cap of 2.
        /// </summary>
        protected internal virtual void CalculateTemperatureInUnConditionedZonesCaseCooling(DIN18599Building pBuild, P0Zone pZone, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
        {
            // No cooling-case temperature is computed for zones excluded from the uncooled-zone
            // calculation, or when the building has no cooled zone.
            if (!pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
            {
                return;
            }

            if (pBuild.ResultsParameterBuilding.NumberOfZonesCooled < 1)
            {
                return;
            }

            P2ResultsUnconditionedZoneCaseCooling wResults_theta_u_c = pZone.P2Results.Theta_u_c;
            P2ResultsHeatFlowUnheatedZone wPhi_U;
            float wfSum_theta = 0;
            float wfKorrektur = 0;
            float wfReferenz = 0;
            short wiIndex = 0;

            // The first run resets the transmission sums and the July design sum. H_V_ue, n_ue and
            // fH_V_iu keep their stored values.
            if (pFirstRun)
            {
                wResults_theta_u_c.fH_T_ue = 0;
                wResults_theta_u_c.fH_T_iu = 0;
                wResults_theta_u_c.fLs = 0;
                wResults_theta_u_c.fH_T_us = 0;

                wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H = 0;
                P2ResultsParameterConstructionElement wCE_Results = null;
                P2ResultsTransmissionAndSolar wCE_FS_Results = null;
                foreach (P0ConstructionElement wCE in pZone.ConstructionElements.Values)
                {
                    wCE_Results = wCE.ResultsParameter;
                    wCE_FS_Results = wCE.GetResultsForCeAndFs(pZone.strObjectID);

                    switch (wCE_FS_Results.enAdjacentToCaseCooling)
                    {
                        case AdjacentTo.Internal:
                            break;
                        case AdjacentTo.ZoneZone:
                            break;
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                        case AdjacentTo.ZoneOutside:
                            wResults_theta_u_c.fH_T_ue += wCE_FS_Results.Cooling.fH_T_D;
                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            wfSum_theta = wCE_FS_Results.Cooling.fH_T_iu;
                            wResults_theta_u_c.fH_T_iu += wfSum_theta;
                            P0Zone wAdjacentZone = wCE.GetAdjacentZone(pZone.strObjectID);
                            for (wiIndex = 0; wiIndex < 12; wiIndex++)
                            {
                                // Neighbour temperatures come from the cooling balance.
                                // CalculateTemperatureInZone sets these to the cooling setpoint
                                // minus 2.
                                wResults_theta_u_c.theta_u_c[wiIndex].fSum_theta_i_mult_H += wfSum_theta * wAdjacentZone.P2Results.Q_c_b_a.Q_b_mth[wiIndex].Q_b_nutz.ftheta_i;
                            }
                            break;
                        case AdjacentTo.ZoneGround:
                            if (wCE_FS_Results.bCalculateWithFXCaseCooling)
                            {
                                wResults_theta_u_c.fH_T_us += wCE_FS_Results.Cooling.fH_T_s;
                            }
                            else
                            {
                                P2HeatTransmissionCoefficientDIN13370 wTemperatureFactors = wCE.HeatTransferToGroundProperty;
                                if (pForEnEV09 && pBuild.IsReferenceBuilding)
                                {
                                    wTemperatureFactors = wCE.HeatTransferToGroundProperty_ReferenceBuilding;
                                }

                                if (wCE.DIN13370Ground.bHasHighLosses)
                                {
                                    wResults_theta_u_c.fLs += wTemperatureFactors.fL_s;
                                    for (wiIndex = 0; wiIndex < 12; wiIndex++)
                                    {
                                        // High-loss ground elements add their monthly
                                        // Phi_m_heating values to the cooling-case heat flow as
                                        // well.
                                        wResults_theta_u_c.theta_u_c[wiIndex].Phi_U.fPhi_m += wTemperatureFactors.Phi_m_heating[wiIndex];
                                    }
                                }
                                else
                                {
                                    wResults_theta_u_c.fH_T_us += wCE_FS_Results.Cooling.fH_T_s;
                                }
                            }
                            break;
                    }
                }
            }

            // Same conductance total as in the heating case, built from the cooling-case sums.
            wfReferenz = wResults_theta_u_c.fH_T_ue + wResults_theta_u_c.fH_T_us + wResults_theta_u_c.fLs + wResults_theta_u_c.fH_T_iu + wResults_theta_u_c.fH_V_iu;

            wfKorrektur = 0;
            for (wiIndex = 0; wiIndex < 12; wiIndex++)
            {
                wPhi_U = wResults_theta_u_c.theta_u_c[wiIndex].Phi_U;
                wPhi_U.Phi_I_sink.Q_I_sink_c.AddUp();
                wPhi_U.Phi_I_sink.AddUp();
                wPhi_U.Phi_I_Source.Q_I_source_h.AddUp();
                wPhi_U.Phi_I_Source.AddUp();

                wPhi_U.fValue = wPhi_U.fSum_Phi_S_u - wPhi_U.fSum_Q_s_tr_t + wPhi_U.fPhi_m + (wPhi_U.Phi_I_Source.fValue - wPhi_U.Phi_I_sink.fValue);

                wfSum_theta = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[wiIndex]; //Monatsmitteltemperatur im Monat
                wPhi_U = wResults_theta_u_c.theta_u_c[wiIndex].Phi_U;
                if (wfReferenz + wResults_theta_u_c.H_V_ue[wiIndex] >= 0.001F)
                {
                    // Same weighted mean as in the heating case, with the monthly outside
                    // temperature and H_V_ue for the month.
                    wfKorrektur = (wPhi_U.fValue + wResults_theta_u_c.theta_u_c[wiIndex].fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_c.fH_T_ue + wResults_theta_u_c.H_V_ue[wiIndex] + wResults_theta_u_c.fH_T_us)) / (wfReferenz + wResults_theta_u_c.H_V_ue[wiIndex]);
                    if (pZone.ZoneVentilation.enumLocatedInBuilding != 2)
                    {
                        if (wfKorrektur < 20.001F)
                        {
                            wResults_theta_u_c.theta_u_c[wiIndex].fValue = wfKorrektur;
                        }
                        else
                        {
                            if (wResults_theta_u_c.n_ue[wiIndex] > 2.0001F)
                            {
                                wResults_theta_u_c.theta_u_c[wiIndex].fValue = wfKorrektur;
                            }
                            else
                            {
                                // Same solution for the coefficient that gives 20 °C as in the
                                // heating case. It is capped at an air-change rate of 2 and
                                // written back to n_ue and H_V_ue.
                                wfKorrektur =
                               (wPhi_U.fValue
                               + wResults_theta_u_c.theta_u_c[wiIndex].fSum_theta_i_mult_H
                               + wfSum_theta
                               * (wResults_theta_u_c.fH_T_ue
                               + wResults_theta_u_c.fH_T_us)
                               - 20f
                               * wfReferenz)
                               / (20f - wfSum_theta);

                                wfKorrektur /= (pZone.ResultsParameterZone.fV * 0.34F);

                                if (wfKorrektur > 2.0F)
                                {
                                    wfKorrektur = 2.0F;
                                }

                                wResults_theta_u_c.n_ue[wiIndex] = wfKorrektur;

                                wfKorrektur = wfKorrektur * pZone.ResultsParameterZone.fV * 0.34F;
                                wResults_theta_u_c.H_V_ue[wiIndex] = wfKorrektur;

                                wResults_theta_u_c.theta_u_c[wiIndex].fValue = (wPhi_U.fValue + wResults_theta_u_c.theta_u_c[wiIndex].fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_c.fH_T_ue + wfKorrektur + wResults_theta_u_c.fH_T_us)) / (wfReferenz + wfKorrektur);
                            }
                        }
                    }
                    else
                    {
                        // For enumLocatedInBuilding 2 the weighted mean is stored without the 20
                        // °C limit.
                        wResults_theta_u_c.theta_u_c[wiIndex].fValue = wfKorrektur;
                    }
                }
            }
        }

        /// <summary>
        /// Computes two design temperatures for an uncooled zone, for the July and the September
        /// cooling dimensioning outside temperatures. Unlike the other unconditioned-zone methods,
        /// it rebuilds all coefficient sums on every call.
        /// </summary>
        protected internal virtual void CalculateTemperatureInUnConditionedZonesForMaxCoolingPower(DIN18599Building pBuild, P0Zone pZone, bool pForEnEV09)
        {
            if (!pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
            {
                return;
            }

            if (pBuild.ResultsParameterBuilding.NumberOfZonesCooled < 1)
            {
                return;
            }

            P2ResultsUnconditionedZoneCaseCooling wResults_theta_u_c = pZone.P2Results.Theta_u_c;
            P2ResultsHeatFlowUnheatedZone wPhi_U;
            float wfSum_theta = 0;
            float wfKorrektur;
            float wfReferenz;
            short wiIndex = 0;

            // Inner ventilation is reset to zero, and the outside ventilation is rebuilt from
            // n_ue, which the cooling case may already have raised.
            wResults_theta_u_c.fH_V_iu = 0;
            float wf = pZone.ResultsParameterZone.fV * 0.34F;
            for (wiIndex = 0; wiIndex < 12; wiIndex++)
            {
                wResults_theta_u_c.H_V_ue[wiIndex] = wResults_theta_u_c.n_ue[wiIndex] * wf;
            }

            wResults_theta_u_c.fH_T_ue = 0;
            wResults_theta_u_c.fH_T_iu = 0;
            wResults_theta_u_c.fLs = 0;
            wResults_theta_u_c.fH_T_us = 0;
            // Both design cases start with empty neighbour sums and no ground flow, so repeated
            // calls do not accumulate.
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H = 0;
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H = 0;
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fPhi_m = 0;
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fPhi_m = 0;

            P2ResultsParameterConstructionElement wCE_Results = null;
            P2ResultsTransmissionAndSolar wCE_FS_Results = null;
            foreach (P0ConstructionElement wCE in pZone.ConstructionElements.Values)
            {
                wCE_Results = wCE.ResultsParameter;
                // The element results come from GetResultsForCe, not from GetResultsForCeAndFs as
                // in the monthly methods.
                wCE_FS_Results = wCE.GetResultsForCe(pZone.strObjectID);
                switch (wCE_FS_Results.enAdjacentToCaseCooling)
                {
                    case AdjacentTo.Internal:
                        break;

                    case AdjacentTo.ZoneZone:
                        break;

                    case AdjacentTo.UnconditionedZoneUnconditionedZone:
                        break;

                    case AdjacentTo.ZoneOutside:
                        wResults_theta_u_c.fH_T_ue += wCE_FS_Results.Cooling.fH_T_D;
                        break;

                    case AdjacentTo.ZoneUnconditionedZone:
                        P0Zone wAdjacentZone = wCE.GetAdjacentZone(pZone.strObjectID);
                        // Only cooled neighbours add coupling. An element toward an uncooled
                        // neighbour adds nothing to any sum.
                        if (wAdjacentZone.ResultsParameterZone.IsCooled)
                        {
                            wfSum_theta = wCE_FS_Results.Cooling.fH_T_iu;
                            wResults_theta_u_c.fH_T_iu += wfSum_theta;

                            // A cooled neighbour counts at the mean of its maximum temperature and
                            // its setpoint minus 2. For example, a maximum of 26 and a setpoint of
                            // 24 give (26 + 22) × 0.5 = 24.
                            wfKorrektur = (wAdjacentZone.BoundaryCondition.UserProfile.ftheta_i_c_max + wAdjacentZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - 2) * 0.5F;
                            wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H += wfSum_theta * wfKorrektur;
                            wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H += wfSum_theta * wfKorrektur;
                        }
                        else
                        {
                            // Skips to the next construction element. This has the same effect as
                            // break here because nothing follows the switch inside the loop.
                            continue;
                        }
                        break;

                    case AdjacentTo.ZoneGround:
                        if (wCE_FS_Results.bCalculateWithFXCaseCooling)
                        {
                            wResults_theta_u_c.fH_T_us += wCE_FS_Results.Cooling.fH_T_s;
                        }
                        else
                        {
                            P2HeatTransmissionCoefficientDIN13370 wTemperatureFactors = wCE.HeatTransferToGroundProperty;
                            if (pForEnEV09 && pBuild.IsReferenceBuilding)
                            {
                                wTemperatureFactors = wCE.HeatTransferToGroundProperty_ReferenceBuilding;
                            }

                            if (wCE.DIN13370Ground.bHasHighLosses)
                            {
                                wResults_theta_u_c.fLs += wTemperatureFactors.fL_s;
                                // High-loss ground elements add separate July and September ground
                                // flows to the two design cases.
                                wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fPhi_m += wTemperatureFactors.fPhi_G_jul;
                                wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fPhi_m += wTemperatureFactors.fPhi_G_sept;
                            }
                            else
                            {
                                wResults_theta_u_c.fH_T_us += wCE_FS_Results.Cooling.fH_T_s;
                            }
                        }
                        break;
                }
            }

            wfReferenz = wResults_theta_u_c.fH_T_ue + wResults_theta_u_c.fH_T_us + wResults_theta_u_c.fLs + wResults_theta_u_c.fH_T_iu + wResults_theta_u_c.fH_V_iu;
            // With almost no conductance both design temperatures keep their previous values.
            if (wfReferenz < 0.001F)
            {
                return;
            }

            wPhi_U = wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U;
            // Index 6 is the seventh month of the zero-based monthly array. It supplies the solar
            // terms for the July design case.
            var wTempJul = wResults_theta_u_c.theta_u_c[6];
            // Only the design case's own sink and source totals are summed here. The sub-totals
            // are not summed first, as they are in the monthly methods.
            wPhi_U.Phi_I_sink.AddUp();
            wPhi_U.Phi_I_Source.AddUp();
            // Solar gains and the solar transmission term are copied from the monthly entry, so
            // the cooling case must have filled them first.
            wPhi_U.fSum_Phi_S_u = wTempJul.Phi_U.fSum_Phi_S_u;
            wPhi_U.fSum_Q_s_tr_t = wTempJul.Phi_U.fSum_Q_s_tr_t;
            wPhi_U.fValue = wPhi_U.fSum_Phi_S_u - wPhi_U.fSum_Q_s_tr_t + wPhi_U.fPhi_m + (wPhi_U.Phi_I_Source.fValue - wPhi_U.Phi_I_sink.fValue);

            wfSum_theta = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_July.ftheta_e;
            // Weighted mean at the July dimensioning temperature, using the ventilation
            // coefficient of month index 6.
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.fValue = (wPhi_U.fValue + wResults_theta_u_c.theta_u_c_Max_CoolingPower_July.fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_c.fH_T_ue + wResults_theta_u_c.H_V_ue[6] + wResults_theta_u_c.fH_T_us)) / (wfReferenz + wResults_theta_u_c.H_V_ue[6]);

            wPhi_U = wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U;
            // wTempJul is reused to hold the monthly entry at index 8 for the September design
            // case.
            wTempJul = wResults_theta_u_c.theta_u_c[8];
            wPhi_U.Phi_I_sink.AddUp();
            wPhi_U.Phi_I_Source.AddUp();
            wPhi_U.fSum_Phi_S_u = wTempJul.Phi_U.fSum_Phi_S_u;
            wPhi_U.fSum_Q_s_tr_t = wTempJul.Phi_U.fSum_Q_s_tr_t;
            wPhi_U.fValue = wPhi_U.fSum_Phi_S_u - wPhi_U.fSum_Q_s_tr_t + wPhi_U.fPhi_m + (wPhi_U.Phi_I_Source.fValue - wPhi_U.Phi_I_sink.fValue);
            wfSum_theta = pBuild.ResultsParameterBuilding.ClimaticZone.Dimensioning_Cooling_September.ftheta_e;
            // Weighted mean at the September dimensioning temperature, using H_V_ue[8].
            wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.fValue = (wPhi_U.fValue + wResults_theta_u_c.theta_u_c_Max_CoolingPower_September.fSum_theta_i_mult_H + wfSum_theta * (wResults_theta_u_c.fH_T_ue + wResults_theta_u_c.H_V_ue[8] + wResults_theta_u_c.fH_T_us)) / (wfReferenz + wResults_theta_u_c.H_V_ue[8]);
        }

        /// <summary>
        /// Writes the monthly internal temperatures of a conditioned zone into its usage-time
        /// (Q_b_nutz) and non-operating-time (Q_b_we) balances. For heating it lowers the setpoint
        /// by the larger of two reductions. For cooling it uses a fixed offset from the setpoint.
        /// </summary>
        protected internal virtual void CalculateTemperatureInZone(DIN18599Building pBuild, P0Zone pZone)
        {
            float wfReduziertes_delta_Theta, wftau, wfX, wfKorrektur;
            float wftheta_i_h = 0; //Solltemperatur einer zeitlich nicht betrachteten Zone
            float wfSum_theta = 0;  //berechnete Solltemperatur einer zeitlich betrachteten Zone
            float wft_h_op, wfVerhältnisNormal_Reduzierterbetrieb, wfX1, wfX2, wfY1, wfY2;

            float[] wfOAT = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues;

            // The factor is the share of the day outside the daily hours ft_h_op_d. For example,
            // 17 hours give (24 − 17) / 24 ≈ 0.292.
            wfVerhältnisNormal_Reduzierterbetrieb = 24f - pZone.BoundaryCondition.UserProfile.ft_h_op_d;
            wft_h_op = wfVerhältnisNormal_Reduzierterbetrieb / 24f;
            wftheta_i_h = pZone.ResultsParameterZone.ftheta_i_h_setpoint;
            wfReduziertes_delta_Theta = pZone.BoundaryCondition.UserProfile.fdelta_theta_i_NA;

            float wftheta_i_c_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint;

            for (short wiIndex = 0; wiIndex < 12; wiIndex++) //Für alle zwölf Monate
            {

                // The heating temperatures need eta.ftau, so DetermineTimeConstant must have run
                // for this zone.
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    P2ResultsSinksAndSources wQ_b_nutz_P = pZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_nutz;
                    // Mode 0 keeps the setpoint. Modes 1 and 2 use the same formulas with the
                    // factors 0.13 and 0.26.
                    switch (pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes)
                    {
                        case 0:
                            //keine Änderung der SOLL-InnenRaumlufttemperatur (Raumklimamittelwert)
                            wfSum_theta = wftheta_i_h;
                            break;

                        case 1:
                            //Wohngebäude
                            wfKorrektur = 0.13f * wft_h_op * (float)Math.Exp(wQ_b_nutz_P.eta.ftau / -250f);
                            // For example, tau = 0, a factor of 0.292, a setpoint of 20 and an
                            // outside temperature of 0 give 0.13 × 0.292 × 1 ≈ 0.038 and X1 = 20 −
                            // 0.038 × 20 ≈ 19.24.
                            wfX1 = wftheta_i_h - wfKorrektur * (wftheta_i_h - wfOAT[wiIndex]);
                            wfX2 = wftheta_i_h - wfReduziertes_delta_Theta * wft_h_op;
                            // The higher candidate wins, so the reduction is limited by the
                            // smaller drop. With fdelta_theta_i_NA = 4, X2 = 20 − 4 × 0.292 ≈
                            // 18.83, and 19.24 is kept.
                            if (wfX1 > wfX2)
                            {
                                wfSum_theta = wfX1;
                            }
                            else
                            {
                                wfSum_theta = wfX2;
                            }
                            break;

                        case 2:
                            //Nichtwohngebäude
                            wfKorrektur = 0.26f * wft_h_op * (float)Math.Exp(wQ_b_nutz_P.eta.ftau / -250f);
                            // Same as mode 1 with twice the factor, so the outside-temperature
                            // candidate drops about twice as far.
                            wfX1 = wftheta_i_h - wfKorrektur * (wftheta_i_h - wfOAT[wiIndex]);
                            wfX2 = wftheta_i_h - wfReduziertes_delta_Theta * wft_h_op;
                            if (wfX1 > wfX2)
                            {
                                wfSum_theta = wfX1;
                            }
                            else
                            {
                                wfSum_theta = wfX2;
                            }
                            break;
                    }

                    // When partial heating applies, the temperature is moved further toward the
                    // outside temperature by a share that depends on the maximum heating load per
                    // floor area and on fa_tb squared.
                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed)
                    {
                        float wfPartial = 0;
                        // For example, a share of 0.1 moves 19.24 at an outside temperature of 0
                        // down to 19.24 − 0.1 × 19.24 ≈ 17.32.
                        wfPartial = 0.8f * (1F - (float)Math.Exp(pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000d / (pZone.ResultsParameterZone.fA_B * 35d))) * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        // A zero load over a zero area gives 0/0, and the NaN would spread into
                        // every temperature. It is replaced by 0, which means no further
                        // reduction.
                        if (float.IsNaN(wfPartial))
                        {
                            wfPartial = 0;
                        }

                        wfSum_theta -= (wfPartial * (wfSum_theta - wfOAT[wiIndex]));
                    }

                    // The usage-time result is stored before the variable is reused for the
                    // non-operating time.
                    wQ_b_nutz_P.ftheta_i = wfSum_theta;
                    P2ResultsSinksAndSources wQ_b_we_P = pZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_we;

                    switch (pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes)
                    {
                        case 0:
                            //keine Änderung der SOLL-InnenRaumlufttemperatur (Raumklimamittelwert)
                            wfSum_theta = wftheta_i_h;
                            break;

                        case 1:
                            // The factor falls linearly with the Q_b_we time constant. For
                            // example, tau = 50 gives 0.2 × (1 − 0.4 × 50 / 250) = 0.184.
                            // DetermineTimeConstant sets that tau only for zones with
                            // non-operating times.
                            wfKorrektur = 0.2f * (1 - 0.4f * wQ_b_we_P.eta.ftau / 250);
                            //Wohngebäude
                            wfX1 = wftheta_i_h - wfKorrektur * (wftheta_i_h - wfOAT[wiIndex]);
                            // For non-operating times the full reduction fdelta_theta_i_NA is
                            // used, not the share of the day.
                            wfX2 = wftheta_i_h - wfReduziertes_delta_Theta;
                            if (wfX1 > wfX2)
                            {
                                wfSum_theta = wfX1;
                            }
                            else
                            {
                                wfSum_theta = wfX2;
                            }
                            break;

                        case 2:
                            // The factor starts higher than in mode 1 but falls more slowly with
                            // tau. For example, tau = 50 gives 0.3 × 0.96 = 0.288.
                            wfKorrektur = 0.3f * (1 - 0.2f * wQ_b_we_P.eta.ftau / 250);
                            //Nichtwohngebäude
                            wfX1 = wftheta_i_h - wfKorrektur * (wftheta_i_h - wfOAT[wiIndex]);
                            wfX2 = wftheta_i_h - wfReduziertes_delta_Theta;
                            if (wfX1 > wfX2)
                            {
                                wfSum_theta = wfX1;
                            }
                            else
                            {
                                wfSum_theta = wfX2;
                            }
                            break;

                    }

                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed)
                    {
                        float wfPartial = 0;
                        wfPartial = 0.8f * (1 - (float)Math.Exp(pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000d / (pZone.ResultsParameterZone.fA_B * 35d))) * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        if (float.IsNaN(wfPartial))
                        {
                            wfPartial = 0;
                        }

                        wfSum_theta -= (wfPartial * (wfSum_theta - wfOAT[wiIndex]));
                    }

                    // The non-operating-time temperature gets the same partial-heating correction
                    // as the usage time.
                    wQ_b_we_P.ftheta_i = wfSum_theta;
                }

                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // Cooled zones use the cooling setpoint minus 2 for every month and both time
                    // periods. For example, 26 gives 24.
                    pZone.P2Results.Q_c_b_a.Q_b_mth[wiIndex].Q_b_nutz.ftheta_i = wftheta_i_c_setpoint - 2;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[wiIndex].Q_b_we.ftheta_i = wftheta_i_c_setpoint - 2;
                }
            }
        }

        /// <summary>
        /// Sets the zone's effective heat capacity either from an entered value or as the floor
        /// area times a fixed per-area factor.
        /// </summary>
        protected internal void DetermineThermalMass(DIN18599Building pBuild, P0Zone pZone)
        {
            switch (pZone.enumCalculateC_wirk)
            {
                case 0:
                    pZone.P2Results.fC_wirk = pZone.fC_wirk_DIN13768;
                    break;

                case 1:
                    // For example, fA_B = 200 gives 200 × 50 = 10000. Modes 2 and 3 would give
                    // 18000 and 26000.
                    pZone.P2Results.fC_wirk = pZone.ResultsParameterZone.fA_B * 50;
                    break;

                case 2:
                    pZone.P2Results.fC_wirk = pZone.ResultsParameterZone.fA_B * 90;
                    break;

                case 3:
                    pZone.P2Results.fC_wirk = pZone.ResultsParameterZone.fA_B * 130;
                    break;

                // Any other mode leaves the previously stored fC_wirk unchanged.
                default:
                    return;
                    
            }
        }

        /// <summary>
        /// Computes, per month, tau = C_wirk / (H_T + infiltration + window ventilation +
        /// mechanical ventilation). It does this for the heating and cooling usage balances and,
        /// when the zone has non-operating times, also for those balances. C_wirk must be set
        /// first.
        /// </summary>
        protected internal virtual void DetermineTimeConstant(DIN18599Building pBuild, P0Zone pZone)
        {
            P2ResultsSinksAndSources wQ_b_nutz_P;
            float wfC_wirk;
            float wf, wfH_T;

            wfC_wirk = pZone.P2Results.fC_wirk;
            wf = 0;
            for (short wiIndex = 0; wiIndex < 12; wiIndex++)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    wfH_T = pZone.P2Results.H_T_h.fValue;
                    wQ_b_nutz_P = pZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_nutz;
                    // AddUp is called only on the heating usage-time H_V before its components are
                    // read.
                    wQ_b_nutz_P.H_V.AddUp();
                    // For example, H_T = 200 and ventilation parts of 60, 30 and 10 give 300. With
                    // C_wirk = 18000, tau = 60.
                    wf = wfH_T + wQ_b_nutz_P.H_V.H_V_inf.fValue + wQ_b_nutz_P.H_V.H_V_win.fValue + wQ_b_nutz_P.H_V.fH_V_mech_theta;
                    // Totals below 0.0001 give tau = 0 instead of a division by near zero.
                    if (wf < 0.0001F)
                    {
                        wQ_b_nutz_P.eta.ftau = 0;
                    }
                    else
                    {
                        wQ_b_nutz_P.eta.ftau = wfC_wirk / wf;

                    }

                    // The non-operating balance uses the same H_T but its own ventilation
                    // components.
                    if (pZone.bHasNonOperatingTimes)
                    {
                        wQ_b_nutz_P = pZone.P2Results.Q_h_b_a.Q_b_mth[wiIndex].Q_b_we;
                        wf = wfH_T + wQ_b_nutz_P.H_V.H_V_inf.fValue + wQ_b_nutz_P.H_V.H_V_win.fValue + wQ_b_nutz_P.H_V.fH_V_mech_theta;
                        if (wf < 0.0001F)
                        {
                            wQ_b_nutz_P.eta.ftau = 0;
                        }
                        else
                        {
                            wQ_b_nutz_P.eta.ftau = wfC_wirk / wf;

                        }
                    }
                }

                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // The cooling time constants use the cooling transmission coefficient H_T_c
                    // with the same formula.
                    wfH_T = pZone.P2Results.H_T_c.fValue;
                    wQ_b_nutz_P = pZone.P2Results.Q_c_b_a.Q_b_mth[wiIndex].Q_b_nutz;
                    wf = wfH_T + wQ_b_nutz_P.H_V.H_V_inf.fValue + wQ_b_nutz_P.H_V.H_V_win.fValue + wQ_b_nutz_P.H_V.fH_V_mech_theta;
                    if (wf < 0.0001F)
                    {
                        wQ_b_nutz_P.eta.ftau = 0;
                    }
                    else
                    {
                        wQ_b_nutz_P.eta.ftau = wfC_wirk / wf;
                    }

                    if (pZone.bHasNonOperatingTimes)
                    {
                        wQ_b_nutz_P = pZone.P2Results.Q_c_b_a.Q_b_mth[wiIndex].Q_b_we;
                        wf = wfH_T + wQ_b_nutz_P.H_V.H_V_inf.fValue + wQ_b_nutz_P.H_V.H_V_win.fValue + wQ_b_nutz_P.H_V.fH_V_mech_theta;
                        if (wf < 0.0001F)
                        {
                            wQ_b_nutz_P.eta.ftau = 0;
                        }
                        else
                        {
                            wQ_b_nutz_P.eta.ftau = wfC_wirk / wf;
                        }
                    }
                }
            }
        }
    }
}
