/*
 * Computes a zone's monthly net heating demand as heat sinks minus utilized heat sources, for
 * either the operating or the non-operating case. For ventilated residential zones whose
 * mechanical ventilation runs only in the heating period, it then recomputes each month without
 * mechanical ventilation. In months that then need no heating, it switches that ventilation off.
 * Per-month results live in the shared P2NetEnergyAnnual object: a non-operating pass fills
 * Q_b_we, and an operating pass fills Q_b_nutz and weights both parts into each month's value.
 * Every pass ends by totalling the annual results and reporting the summed demand for the current
 * iteration step to the building's calculation status.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P6ResidentialVentilation;

namespace SyraTia.P2Calculator2018 
{
    internal class P2CalculatorNetEnergy2018 : DIN18599P2Calculator.P2CalculatorNetEnergy
    {
        #region constructor

        internal P2CalculatorNetEnergy2018(DIN18599P2Calculator.P2CalculatorVentilation pVentilationCalculator)
            : base(pVentilationCalculator)
        {
        }

        #endregion

        /// <summary>
        /// Calculate heating energy demand for residential building
        /// </summary>
        /// <param name="pBuilding">building</param>
        /// <param name="pZone">zone</param>
        /// <param name="pP2Results">results</param>
        /// <param name="pOperatingMode">operating mode</param>
        /// <param name="pIterationStep">iteration step</param>
        protected internal override void Calculate_NetHeatingEnergyZone(DIN18599Building pBuilding, P0Zone pZone,
            P2NetEnergyAnnual pP2Results, DIN18599DataModel.DIN18599Enumerations.P2Enums.Operating pOperatingMode, int pIterationStep)
        {
            float fHelp;
            float fSum = 0f;
            P2ResultsSinksAndSources src;
            // One pass per month with h from 0 to 11. The operating mode picks which half of the
            // month result is computed: non-operating Q_b_we or operating Q_b_nutz.
            for (short h = 0; h < 12; h++)
            {
                if (pOperatingMode == P2Enums.Operating.NonOperating)
                {
                    src = pP2Results.Q_b_mth[h].Q_b_we;
                }
                else
                {
                    src = pP2Results.Q_b_mth[h].Q_b_nutz;
                }
                // Inner sink and source totals are added up before the outer totals, so the outer
                // sums include the current internal parts. The utilization factor determined next
                // needs both final totals.
                src.Q_sink.Q_I_sink.AddUp();
                src.Q_sink.AddUp();
                src.Q_source.Q_I_source.AddUp();
                src.Q_source.AddUp();
                Determine_UtilizationFactor(pZone, h, src);
                if (pOperatingMode == P2Enums.Operating.NonOperating)
                {
                    // The non-operating case first determines fdelta_Q_C_b, the transfer to
                    // operating time, and subtracts it. For example, sink 500, eta 0.9, source 400
                    // and transfer 20 give 500 − 360 − 20 = 120.
                    DetermineTransferNonOperatingToOperatingForHeating(pBuilding, pZone, pP2Results, src, h);
                    src.fValue = src.Q_sink.fValue - src.eta.fValue * src.Q_source.fValue - src.fdelta_Q_C_b;
                    // Results below 0.00001 are clamped to zero, including negative ones where
                    // utilized gains exceed losses, so a month never reports negative heating
                    // demand.
                    if (src.fValue < 0.00001f)
                    {
                        src.fValue = 0f;
                    }
                }
                else
                {
                    src.fValue = src.Q_sink.fValue - src.eta.fValue * src.Q_source.fValue;
                    if (src.fValue < 0.00001f)
                    {
                        src.fValue = 0f;
                    }
                    // The month value weights the operating result by d_nutz and the non-operating
                    // result by d_we, for example 280 × 20 + 100 × 10 = 6600. Q_b_we.fValue is
                    // read as it stands in the results, so a non-operating pass must have run on
                    // the same results for it to be current. Only this branch adds to fSum.
                    P2NetEnergyPerMonth monthResult = pP2Results.Q_b_mth[h];
                    if (pZone.bHasNonOperatingTimes)
                    {
                        fHelp = (monthResult.Q_b_nutz.fValue * pZone.ResultsParameterZone.d_nutz[h]) + (monthResult.Q_b_we.fValue * pZone.ResultsParameterZone.d_we[h]);
                    }
                    else
                    {
                        fHelp = monthResult.Q_b_nutz.fValue * pZone.ResultsParameterZone.d_nutz[h];
                    }
                    monthResult.fValue = fHelp;
                    fSum += fHelp;
                }
            }
            #region recalculation ventilation

            if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                if (pZone.ResultsParameterZone.IsVentilated)
                {
                    if (ResidentialAirHeatingWithheatingPeriodOperationHasToBeonsidered(pBuilding, pZone))
                    {
                        // The recalculation works on a copy of the annual results, so the original
                        // months stay unchanged. Only when a month is found to need no heating is
                        // the copy's Q_b_nutz moved into the original.
                        P2NetEnergyAnnual clone = new P2NetEnergyAnnual(pP2Results);
                        float fValue = 0;
                        for (short h = 0; h < 12; h++)
                        {
                            src = clone.Q_b_mth[h].Q_b_nutz;
                            // Mechanical ventilation is removed from the transfer coefficient and
                            // from both ventilation heat flows, and the mechanical factor is set
                            // to 1. Infiltration is recomputed as fn_50 × fe_wind; for example, 3
                            // and 0.07 give a rate of 0.21.
                            src.H_V.fH_V_mech_theta = 0f;
                            src.H_V.fH_V_mech = 0f;
                            src.H_V.H_V_inf.ff_V_mech = 1f;
                            src.Q_sink.Q_V.fQ_V_mech = 0f;
                            src.Q_source.Q_V.fQ_V_mech = 0f;
                            src.H_V.H_V_inf.fn_inf = src.H_V.H_V_inf.fn_inf_0 = pZone.ResultsParameterZone.fn_50 * pZone.ResultsParameterZone.fe_wind;
                            src.H_V.H_V_inf.fValue = src.H_V.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
                            // Window air exchange is recomputed only when a ventilation calculator
                            // exists; otherwise H_V_win keeps whatever value the copy holds.
                            if (m_P2CalculatorVentilation != null)
                            {
                                m_P2CalculatorVentilation.Determine_n_win(pBuilding, pZone, h, src.H_V,
                                false, pZone.ResultsParameterZone.fn_nutz, pZone.ResultsParameterZone.ft_nutz_d,
                                pZone.ResultsParameterZone.ft_nutz_d / 24f,
                                pZone.ResultsParameterZone.ft_v_op_d, pZone.ResultsParameterZone.fn_50,
                                pZone.ResultsParameterZone.fe_wind, src.H_V.H_V_inf.ff_V_mech,
                                pZone.ResultsParameterZone.fn_z_ZUL_tot, pZone.ResultsParameterZone.fn_z_ABL_tot);
                            }
                            src.H_V.AddUp();
                            // A positive inside-minus-outside temperature difference books
                            // infiltration and window ventilation as sinks. Otherwise they become
                            // sources with the sign flipped, so the booked values stay
                            // non-negative.
                            fValue = src.ftheta_i - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[h];
                            if (fValue > 0.0001f)
                            {
                                src.Q_sink.Q_V.fQ_V_inf = src.H_V.H_V_inf.fValue * fValue * 0.024f;
                                src.Q_sink.Q_V.fQ_V_win = src.H_V.H_V_win.fValue * fValue * 0.024f;
                                src.Q_sink.Q_V.AddUp();
                                src.Q_sink.AddUp();
                            }
                            else
                            {
                                src.Q_source.Q_V.fQ_V_inf = src.H_V.H_V_inf.fValue * -1f * fValue * 0.024f;
                                src.Q_source.Q_V.fQ_V_win = src.H_V.H_V_win.fValue * -1f * fValue * 0.024f;
                                src.Q_source.Q_V.AddUp();
                                src.Q_source.AddUp();
                            }
                            // With the balance now free of mechanical ventilation, the utilization
                            // factor and net demand are determined again for the month.
                            Determine_UtilizationFactor(pZone, h, src);
                            src.fValue = src.Q_sink.fValue - src.eta.fValue * src.Q_source.fValue;                          
                            // A month needing no heating without mechanical ventilation gets zero
                            // demand. fSum swaps the old month value for the new zero, the copy
                            // replaces the operating result, and the zone's mechanical transfer
                            // coefficient and airflow are zeroed. Months that still need heating
                            // keep their original results.
                            if (src.fValue < 0.00001f)
                            {
                                src.fValue = 0f;
                                fSum -= pP2Results.Q_b_mth[h].fValue;
                                pP2Results.Q_b_mth[h].Q_b_nutz=src;
                                pP2Results.Q_b_mth[h].fValue = src.fValue;
                                fSum += pP2Results.Q_b_mth[h].fValue;
                                pZone.P2Results.H_V_mech_nutz[h].fValue = pZone.P2Results.H_V_mech_nutz[h].fVdot_mech_b = 0f;
                                // Only the first residential ventilation domain is checked. If it
                                // runs only in the heating period, its air change rates and
                                // mechanical factor for this month are zeroed as well.
                                if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count > 0)
                                {
                                    P6RVDomain dv = pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones[0] as P6RVDomain;
                                    if (dv != null && dv.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod)
                                    {
                                        pZone.P2Results.H_V_mech_nutz[h].ff_V_mech =
                                                pZone.P2Results.H_V_mech_nutz[h].fn_mech_ABL = pZone.P2Results.H_V_mech_nutz[h].fn_mech_ZUL =
                                                pZone.P2Results.H_V_mech_nutz[h].fn_mech = 0f;
                                    }
                                }
                            }
                        }
                    }
                }
            }
            #endregion

            // Annual totals are rebuilt from the updated months before the summed demand is stored
            // for this iteration step.
            pP2Results.AddUp();
            pBuilding.ResultsParameterBuilding.StatusOfCalculation.AddToNetEnergyHeatingForIterationStep(pIterationStep, fSum);
        }

        /// <summary>
        /// Check if Residential air heating system has to be considered
        /// </summary>
        /// <param name="pBuilding">building</param>
        /// <param name="pZone">Zone</param>
        /// <returns>bool</returns>
        protected internal virtual bool ResidentialAirHeatingWithheatingPeriodOperationHasToBeonsidered(DIN18599Building pBuilding, P0Zone pZone)
        {
            // The first domain whose system is air heating, supply and exhaust, supply, or exhaust
            // decides the result through its heating-period-only flag. Domains with other systems
            // are skipped, and an empty list or no match returns false.
            foreach (P6RVDomain item in pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
            {
                if (item.enRVSystem == P6Enums.RVSystem.AirHeatingSystem)
                {
                    return item.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod;
                }
                if (item.enRVSystem == P6Enums.RVSystem.SupplyAndExhaustVentilationSystem)
                {
                    return item.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod;
                }
                if (item.enRVSystem == P6Enums.RVSystem.SupplySystem)
                {
                    return item.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod;
                }
                if (item.enRVSystem == P6Enums.RVSystem.ExhaustSystem)
                {
                    return item.ResultsParameterRVDomain.bOperatedOnlyInHeatingPeriod;
                }
            }
            return false;
        }
    }
}
