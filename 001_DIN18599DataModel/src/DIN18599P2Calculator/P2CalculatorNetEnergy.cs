/*
 * Computes a zone's monthly net heating and cooling energy from its heat sinks and sources, and
 * spreads the internal gains of the building's service systems onto operating and non-operating
 * days. DistributeInternalGainsForHeatinCoolingSystem walks every zone and month, converts monthly
 * system gains into mean values for unconditioned zones and hands conditioned zones to
 * DistributeInternalGainsHVAC, which writes per-day gains into the zone's heating and cooling
 * results. The two Calculate_ methods then total those sinks and sources and get a utilization
 * factor from Determine_UtilizationFactor. They weight the per-day balances by d_nutz and d_we
 * days and add each zone's yearly sum to the building total for the iteration step. For heating,
 * the non-operating pass must run before the operating pass, because the operating pass reads
 * Q_b_we.fValue and the non-operating pass writes a heat transfer into the operating-day sinks.
 */
using System;
using System.Linq;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599P2Calculator
{
    internal class P2CalculatorNetEnergy
    {
        internal P2CalculatorVentilation m_P2CalculatorVentilation;


        internal P2CalculatorNetEnergy(P2CalculatorVentilation pP2CalculatorVentilation)
        {
            this.m_P2CalculatorVentilation = pP2CalculatorVentilation;
        }

  

        #region Quellen und Senken

        /// <summary>
        /// Handles one day type per call, chosen by pOperatingMode. For each of the 12 months it
        /// totals sinks and sources, sets eta, and stores sinks minus utilized sources as that day
        /// type's per-day net heating. Only the operating-mode call writes the monthly day-weighted
        /// value and adds a non-zero amount to the building total. The non-operating call reports 0
        /// for this iteration step.
        /// </summary>
        protected internal virtual
            void Calculate_NetHeatingEnergyZone(DIN18599Building pBuilding,
                                                P0Zone pZone,
                                                P2NetEnergyAnnual pP2Results,
                                                DIN18599DataModel.DIN18599Enumerations.P2Enums.Operating pOperatingMode,
                                                int pIterationStep)
        {
            // Sinks and sources
            P2ResultsSinksAndSources lSinksAndSources;
            P2NetEnergyPerMonth lNetEnergyPerMonth;
            float lfHelp;
            float lfBuildingNetHeatingAndCooling = 0.0f;


            // j is the month index 0..11, which indexes Q_b_mth, d_nutz and d_we alike.
            for (short j = 0; j < 12; j++)
            {
                // What do we need: nutzung or we?
                if (pOperatingMode ==
                    DIN18599DataModel.DIN18599Enumerations.P2Enums.Operating.NonOperating)
                {
                    lSinksAndSources = pP2Results.Q_b_mth[j].Q_b_we;
                }
                else
                {
                    lSinksAndSources = pP2Results.Q_b_mth[j].Q_b_nutz;
                }

                // The internal-gain sub-totals are summed before the overall sink and source
                // totals, because Determine_UtilizationFactor reads the overall Q_sink and
                // Q_source values.
                lSinksAndSources.Q_sink.Q_I_sink.AddUp();
                lSinksAndSources.Q_sink.AddUp();
                lSinksAndSources.Q_source.Q_I_source.AddUp();
                lSinksAndSources.Q_source.AddUp();

                Determine_UtilizationFactor(pZone,
                                            j,
                                            lSinksAndSources);

                // The transfer has to be set before the next line, which subtracts fdelta_Q_C_b,
                // and it needs the eta just computed. Example: Q_sink 1000, eta 0.9, Q_source 800,
                // fdelta_Q_C_b 50 gives 1000 - 720 - 50 = 230.
                if(pOperatingMode == DIN18599DataModel.DIN18599Enumerations.P2Enums.Operating.NonOperating)
                {
                    // We have to transfer the internal gains from non-operating to operating period
                    DetermineTransferNonOperatingToOperatingForHeating(pBuilding, pZone, pP2Results, lSinksAndSources, j);
                    lSinksAndSources.fValue = lSinksAndSources.Q_sink.fValue - lSinksAndSources.eta.fValue * lSinksAndSources.Q_source.fValue - lSinksAndSources.fdelta_Q_C_b;
                    // A value below 0.00001, including any negative one, means the utilized
                    // sources cover the sinks, so there is no heating demand on that day type.
                    if(lSinksAndSources.fValue < 0.00001f)
                    {
                        lSinksAndSources.fValue = 0.0f;
                    }
                }
                else
                {
                    // Operating days get no transfer term here. The transfer reaches them as
                    // fdelta_Q_C_sink inside their sinks, written during the non-operating pass.
                    lSinksAndSources.fValue = lSinksAndSources.Q_sink.fValue - lSinksAndSources.eta.fValue * lSinksAndSources.Q_source.fValue;
                    if (lSinksAndSources.fValue < 0.00001f)
                    {
                        lSinksAndSources.fValue = 0.0f;
                    }

                    lNetEnergyPerMonth = pP2Results.Q_b_mth[j];
                    // Per-day values become a monthly value by weighting with day counts. Example:
                    // Q_b_nutz 10 over 22 days plus Q_b_we 15 over 9 days gives 220 + 135 = 355.
                    // Q_b_we.fValue here is whatever the non-operating pass stored.
                    if(pZone.bHasNonOperatingTimes)
                    {
                        lfHelp = lNetEnergyPerMonth.Q_b_nutz.fValue * pZone.ResultsParameterZone.d_nutz[j] + lNetEnergyPerMonth.Q_b_we.fValue * pZone.ResultsParameterZone.d_we[j];
                    }
                    else
                    {
                        // A zone without non-operating times has its month made up only of
                        // operating days.
                        lfHelp = lNetEnergyPerMonth.Q_b_nutz.fValue * pZone.ResultsParameterZone.d_nutz[j];
                    }
                    lNetEnergyPerMonth.fValue = lfHelp;
                    lfBuildingNetHeatingAndCooling += lfHelp;
                }
            } // months
            // The annual sum is formed only after all twelve monthly values are set.
            pP2Results.AddUp();
            pBuilding.ResultsParameterBuilding.StatusOfCalculation.AddToNetEnergyHeatingForIterationStep(pIterationStep, lfBuildingNetHeatingAndCooling);
        }


        /// <summary>
        /// Net cooling is the share of sources the sinks cannot use, (1 - eta) * Q_source, computed
        /// per day for each day type and weighted by day counts. Example: eta 0.8 and Q_source 500
        /// give 100 per day. Unlike heating, one call handles both day types.
        /// </summary>
        protected internal virtual
            void Calculate_NetCoolingEnergyZone(DIN18599Building pBuilding,
                                                P0Zone pZone,
                                                P2NetEnergyAnnual pP2Results,
                                                int pIterationStep)
        {

            P2ResultsSinksAndSources lSinksAndSources;
            P2ResultsSinksAndSources lSinksAndSourcesWe;
            float lfHelp;
            float lfBuildingNetHeatingAndCooling = 0.0f;


            // This decides whether non-operating days get their own cooling balance. For a zone
            // cooled by an air system, they are skipped only if both cooling and mechanical
            // ventilation are switched off outside operating times. For any other zone, they are
            // skipped if cooling is switched off.
            bool lbCoolingcalculationNeeded = true;
            if (pZone.ResultsParameterZone.IsCooledByACSystem)
            {
                if ((pZone.bCoolingSwitchedOffWhileNonOperatingTimes) && (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes))
                {
                    lbCoolingcalculationNeeded = false;
                }
            }
            else
            {
                if (pZone.bCoolingSwitchedOffWhileNonOperatingTimes)
                {
                    lbCoolingcalculationNeeded = false;
                }
            }

            // The non-short-circuit & evaluates both booleans; the result is the same as with &&.
            if (pZone.bHasNonOperatingTimes & lbCoolingcalculationNeeded)
            {
                for (short j = 0; j < 12; j++)
                {
                    lSinksAndSources = pP2Results.Q_b_mth[j].Q_b_nutz;
                    lSinksAndSources.Q_sink.Q_I_sink.AddUp();
                    lSinksAndSources.Q_sink.AddUp();
                    lSinksAndSources.Q_source.Q_I_source.AddUp();
                    lSinksAndSources.Q_source.AddUp();

                    Determine_UtilizationFactor(pZone,
                                                j,
                                                lSinksAndSources);

                    // Per-day cooling need on operating days. The heating sinks-minus-sources form
                    // is not used here.
                    lSinksAndSources.fValue = (1 - lSinksAndSources.eta.fValue) * lSinksAndSources.Q_source.fValue;



                    lSinksAndSourcesWe = pP2Results.Q_b_mth[j].Q_b_we;
                    lSinksAndSourcesWe.Q_sink.Q_I_sink.AddUp();
                    lSinksAndSourcesWe.Q_sink.AddUp();
                    lSinksAndSourcesWe.Q_source.Q_I_source.AddUp();
                    lSinksAndSourcesWe.Q_source.AddUp();

                    Determine_UtilizationFactor(pZone,
                                                j,
                                                lSinksAndSourcesWe);

                    // The same per-day cooling formula is applied to the non-operating balance.
                    lSinksAndSourcesWe.fValue = (1 - lSinksAndSourcesWe.eta.fValue) * lSinksAndSourcesWe.Q_source.fValue;


                    // Example: operating 4 per day over 22 days plus non-operating 2 per day over
                    // 9 days gives 88 + 18 = 106 for the month.
                    lfHelp = lSinksAndSources.fValue * pZone.ResultsParameterZone.d_nutz[j] + lSinksAndSourcesWe.fValue * pZone.ResultsParameterZone.d_we[j];

                    pP2Results.Q_b_mth[j].fValue = lfHelp;
                    lfBuildingNetHeatingAndCooling += lfHelp;
                } // month
            }
            else
            {
                for (short j = 0; j < 12; j++)
                {
                    lSinksAndSources = pP2Results.Q_b_mth[j].Q_b_nutz;
                    // In this branch non-operating days contribute nothing. Their results are
                    // reset so that earlier values do not remain beside a month built only from
                    // operating days.
                    pP2Results.Q_b_mth[j].Q_b_we.Reset();
                    lSinksAndSources.Q_sink.Q_I_sink.AddUp();
                    lSinksAndSources.Q_sink.AddUp();
                    lSinksAndSources.Q_source.Q_I_source.AddUp();
                    lSinksAndSources.Q_source.AddUp();

                    Determine_UtilizationFactor(pZone,
                                                j,
                                                lSinksAndSources);

                    lSinksAndSources.fValue = (1 - lSinksAndSources.eta.fValue) * lSinksAndSources.Q_source.fValue;

                    // Only operating days are counted: d_we is not added, even when the zone has
                    // non-operating days whose cooling calculation was skipped.
                    lfHelp = lSinksAndSources.fValue * pZone.ResultsParameterZone.d_nutz[j];
             
                    pP2Results.Q_b_mth[j].fValue = lfHelp;
                    lfBuildingNetHeatingAndCooling += lfHelp;
                } // month
            }
            pP2Results.AddUp();
            pBuilding.ResultsParameterBuilding.StatusOfCalculation.AddToNetEnergyCoolingForIterationStep(pIterationStep, lfBuildingNetHeatingAndCooling);
        }


        /// <summary>
        /// Sets eta from gamma = Q_source / Q_sink and a = 1 + tau / 16. It uses eta = (1 -
        /// gamma^a) / (1 - gamma^(a+1)), or a / (a + 1) when gamma compares equal to 1. Example:
        /// tau 32 gives a = 3. With gamma 0.5, eta = 0.875 / 0.9375 ≈ 0.933. With gamma 1, eta =
        /// 0.75.
        /// </summary>
        protected internal void Determine_UtilizationFactor(P0Zone pZone,
                                                        int pMonth,
                                                        P2ResultsSinksAndSources pSinksAndSources)
        {

            // With no sinks, gamma would divide by zero, so eta is 0 and the method returns early.
            // gamma and a then keep their earlier values, and the cooling and ventilation rule
            // below is not applied.
            if (Utilities.CompareFloats3(pSinksAndSources.Q_sink.fValue, 0.0f))
            {
                pSinksAndSources.eta.fValue = 0.0f;
                return;
            }


            pSinksAndSources.eta.fgamma = pSinksAndSources.Q_source.fValue / pSinksAndSources.Q_sink.fValue;

            pSinksAndSources.eta.fa = 1 + (pSinksAndSources.eta.ftau / 16.0f);

            if (Utilities.CompareFloats3(pSinksAndSources.eta.fgamma, 1.0f))
            {
                pSinksAndSources.eta.fValue = pSinksAndSources.eta.fa / (pSinksAndSources.eta.fa + 1.0f);
            }
            else
            {
                // The denominator is computed in double, because gamma raised to a + 1 can
                // overflow for large gamma.
                double dNenner = 1 - Math.Pow(pSinksAndSources.eta.fgamma, pSinksAndSources.eta.fa + (double)1);

                // A very large gamma makes the power infinite, so 1 minus it is negative infinity.
                // eta is then set to 1.
                if (double.IsInfinity(dNenner))
                {
                    pSinksAndSources.eta.fValue = 1.0f;
                }
                else if (!Utilities.CompareDoubles3(dNenner, 0.0))
                {
                    pSinksAndSources.eta.fValue = (float)((1 - Math.Pow(pSinksAndSources.eta.fgamma, pSinksAndSources.eta.fa)) / dNenner);
                }
                else
                {
                    pSinksAndSources.eta.fValue = 1.0f;
                }

            }

            if (pSinksAndSources.enumTypeNetEnergy == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.NetEnergyType.Heating)
            {
                // If the utilized sources eta * gamma would nearly reach or pass the sinks, eta is
                // set to 1 / gamma, so utilized sources equal the sinks exactly. Example: a 3 and
                // gamma 10 give eta ≈ 0.0999 and 1 - 0.999 = 0.001 < 0.01, so eta becomes 0.1.
                if ((1 - (pSinksAndSources.eta.fValue * pSinksAndSources.eta.fgamma)) < 0.01f)
                {
                    pSinksAndSources.eta.fValue = 1.0f / pSinksAndSources.eta.fgamma;
                }
            }
            else
            {
                // For cooling, unused sources (1 - eta) * gamma below 0.01 are rounded away by
                // setting eta to 1, which makes the cooling need in Calculate_NetCoolingEnergyZone
                // zero. Example: a 3 and gamma 0.1 give eta ≈ 0.9991 and 0.00009 < 0.01.
                if ((1 - pSinksAndSources.eta.fValue) * pSinksAndSources.eta.fgamma < 0.01f)
                {
                    pSinksAndSources.eta.fValue = 1;
                }
            }

            // Sonderregelungen bei Kühlung und Lüftung
            if (pZone.ResultsParameterZone.IsCooled && pZone.ResultsParameterZone.IsVentilated)
            {
                // Applies to heating and cooling balances alike, whenever the zone is cooled and
                // ventilated. Nothing happens unless the cooling setpoint lies above the
                // mechanical supply temperature.
                float lfDelta = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint - pSinksAndSources.H_V.ftheta_V_mech;
                if (lfDelta > 0.0001f)
                {
                    // This is the air flow at which the supply air alone carries Qdot_c_max.
                    // Example: Qdot_c_max 2 and a difference of 5 give 2000 / 1.7 ≈ 1176.5. A
                    // larger mechanical flow in this month forces eta to 1.
                    float lfVdotMechMax = 1000f * pZone.P2Results.Qdot_c_max.fQdot_c_max / (0.34f * lfDelta);
                    if(pZone.P3Results.ResultsAC_nutz[pMonth].fVdot_mech_b_m >   lfVdotMechMax)
                    {
                        pSinksAndSources.eta.fValue = 1.0f;
                    }
                }
            }

        }

        /// <summary>
        /// Computes how much heat the zone's effective capacity (fC_wirk) delivers on non-operating
        /// days and stores it as fdelta_Q_C_b. It then books the same monthly amount as an extra
        /// sink on operating days. It needs the eta already set for the non-operating balance.
        /// </summary>
        protected internal void DetermineTransferNonOperatingToOperatingForHeating(DIN18599Building pBuilding, P0Zone pZone, P2NetEnergyAnnual pNetEnergy, P2ResultsSinksAndSources pSinksAndSources, short pMonth)
        {
            float lfHelp2;
            // First we need the temperatur in the zone for the calculation of delta
            if (pZone.ResultsParameterZone.d_we[pMonth] > 0.0001f)
            {
                // A non-operating zone temperature at or above the heating setpoint gives no
                // transfer.
                if(pZone.ResultsParameterZone.ftheta_i_h_setpoint < pSinksAndSources.ftheta_i)
                {
                    lfHelp2 = 0.0f;
                }
                else
                {
                    // delta_theta_iH
                    lfHelp2 = pZone.P2Results.fC_wirk * 0.001f * 2.0f * (pZone.ResultsParameterZone.ftheta_i_h_setpoint - pSinksAndSources.ftheta_i) / pZone.ResultsParameterZone.a_we[pMonth];

                    float lfHelp2a = pZone.P2Results.fC_wirk * 0.001f * pZone.BoundaryCondition.UserProfile.fdelta_theta_i_NA / pZone.ResultsParameterZone.a_we[pMonth];
  
 
                    if(lfHelp2 > lfHelp2a)
                    {
                        lfHelp2 = lfHelp2a;
                    }

                    lfHelp2a = pSinksAndSources.Q_sink.fValue - pSinksAndSources.eta.fValue * pSinksAndSources.Q_source.fValue;
                    if(lfHelp2 > lfHelp2a)
                    {
                        lfHelp2 = lfHelp2a;
                    }

                    // The result is floored at zero, for example when the sources already exceed
                    // the sinks.
                    if (lfHelp2 < 0.0f)
                    {
                        lfHelp2 = 0.0f;
                    }
                }
 
            }
            else
            {
                lfHelp2 = 0.0f;
            }

            pSinksAndSources.fdelta_Q_C_b = lfHelp2;

            // The per-day amount is rescaled so the monthly total is unchanged. Example: 10 per
            // non-operating day over 8 days gives 80 / 22 ≈ 3.64 per day over 22 operating days.
            if(pZone.ResultsParameterZone.d_nutz[pMonth] > 0.0001f)
            {
                pNetEnergy.Q_b_mth[pMonth].Q_b_nutz.Q_sink.fdelta_Q_C_sink = lfHelp2 * pZone.ResultsParameterZone.d_we[pMonth] / pZone.ResultsParameterZone.d_nutz[pMonth];
            }
            else
            {
                pNetEnergy.Q_b_mth[pMonth].Q_b_nutz.Q_sink.fdelta_Q_C_sink = 0.0f;
            }
        }

  


        /// <summary>
        /// For every zone and month, computes the conversion factor and calls
        /// DistributeInternalGainsHVAC for conditioned zones. For unheated zones, and for uncooled
        /// zones taking part in the uncooled-zone calculation of a building with cooled zones, it
        /// writes mean system gains and sinks into the unconditioned-zone results Theta_u_h and
        /// Theta_u_c.
        /// </summary>
        protected internal void DistributeInternalGainsForHeatinCoolingSystem(DIN18599Building pBuilding)
        {
            float lf_d_Month;
            float lf_d_Nutz;
            float lf_d_We;
            float lfHelp;

            P2ResultsUnconditionedZoneCaseHeating lP2ResultsHeating = null;
            P2ResultsUnconditionedZoneCaseCooling lP2ResultsCooling = null;


            float lfFactWtoW = 0.0f;


            foreach (P0Zone lZone in pBuilding.Zones.Values)
            {
                lP2ResultsHeating = lZone.P2Results.Theta_u_h;
                lP2ResultsCooling = lZone.P2Results.Theta_u_c;

                for (short j = 0; j < 12; j++)
                {
                    lf_d_Month = Utilities.GetDaysPerMonth()[j];
                    lf_d_Nutz = lZone.ResultsParameterZone.d_nutz[j];
                    lf_d_We = lZone.ResultsParameterZone.d_we[j];

                    // I_W | I_H | I_VH | I_CH
                    // Source

                    lfFactWtoW = 1000.0f / (lf_d_Month * 24.0f);

                    // The heating and cooling flags are passed through; the callee returns at once
                    // when both are false.
                    DistributeInternalGainsHVAC(lZone, j, lf_d_Month, lf_d_Nutz, lf_d_We, lZone.ResultsParameterZone.IsHeated, lZone.ResultsParameterZone.IsCooled);

                    if (!lZone.ResultsParameterZone.IsHeated)
                    {
                        #region Heat -> Heat
                        // Source W, H, VH
                        lfHelp = lZone.P8ResultsDHW.Monthly[j].fQ_I_w * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_w = lfHelp;



                        lfHelp = lZone.P5ResultsHeating.Monthly[j].fQ_I_h * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_h = lfHelp;

                        // Source and Sink VH, c, sink h
                        lfHelp = lZone.P7ResultsAC.Monthly[j].fQ_I_vh * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_vh = lfHelp;

                        lfHelp = lZone.P7ResultsCooling.Monthly[j].fQ_I_ch * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_ch = lfHelp;

                        lfHelp = lZone.P7ResultsAC.Monthly[j].fQ_I_vc * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_sink.Q_I_sink_c.fQ_I_vc = lfHelp;

                        lfHelp = lZone.P7ResultsCooling.Monthly[j].fQ_I_cc * lfFactWtoW;
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_sink.Q_I_sink_c.fQ_I_c = lfHelp;

                        // Inner sub-totals are summed before the level above them, so each total
                        // sees the values just written.
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.Q_I_source_h.AddUp();
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_Source.AddUp();
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_sink.Q_I_sink_c.AddUp();
                        lP2ResultsHeating.theta_u_h[j].Phi_U.Phi_I_sink.AddUp();
                        #endregion
                    }
                    // Only zones that are not cooled and are flagged for the uncooled-zone
                    // calculation are filled, and only when the building has at least one cooled
                    // zone.
                    if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0 && !lZone.ResultsParameterZone.IsCooled && lZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                    {
                        #region Cool -> Cool
                        // Source W, H, VH
                        lfHelp = lZone.P8ResultsDHW.Monthly[j].fQ_I_w * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_w = lfHelp;



                        lfHelp = lZone.P5ResultsHeating.Monthly[j].fQ_I_h * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_h = lfHelp;

                        // Source and Sink VH, c, sink h
                        lfHelp = lZone.P7ResultsAC.Monthly[j].fQ_I_vh * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_vh = lfHelp;

                        lfHelp = lZone.P7ResultsCooling.Monthly[j].fQ_I_ch * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.Q_I_source_h.fQ_I_ch = lfHelp;

                        lfHelp = lZone.P7ResultsAC.Monthly[j].fQ_I_vc * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_sink.Q_I_sink_c.fQ_I_vc = lfHelp;

                        lfHelp = lZone.P7ResultsCooling.Monthly[j].fQ_I_cc * lfFactWtoW;
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_sink.Q_I_sink_c.fQ_I_c = lfHelp;

                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.Q_I_source_h.AddUp();
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_Source.AddUp();
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_sink.Q_I_sink_c.AddUp();
                        lP2ResultsCooling.theta_u_c[j].Phi_U.Phi_I_sink.AddUp();
                        #endregion
                    }
                } // Months
            } // Zone
        }


        /// <summary>
        /// Splits each monthly system gain between operating and non-operating days with a share
        /// fPart, then divides by the day count to get a per-day value. Example: 300 with fPart
        /// 0.8, 20 operating and 10 non-operating days gives 12 and 6, and 12·20 + 6·10 = 300. The
        /// share is based on net energy values already stored in the results.
        /// </summary>
        protected internal void DistributeInternalGainsHVAC(P0Zone pZone, short pMonth,
                                                        float pd_mth, float pd_nutz, float pd_we,
                                                        bool pHasResHeat, bool pHasResCool)
        {


            if (!pHasResHeat && !pHasResCool) return;

            float Q_I_temp;
            float fPart;

            bool lbHasNutz = false;
            bool lbHasWe = false;
            bool lbNoResidentialZone = pZone.ResultsParameterZone.bIsNonResidentialZone;

            // Day counts at or below 0.0001 count as absent, and no per-day value is written for
            // that day type, which avoids division by zero.
            if (pd_nutz > 0.0001f) lbHasNutz = true;
            if (pd_we > 0.0001f) lbHasWe = true;


            P2NetEnergyPerMonth lQ_h_b = null;
            P2NetEnergyPerMonth lQ_c_b = null;
            if (pHasResHeat) lQ_h_b = pZone.P2Results.Q_h_b_a.Q_b_mth[pMonth];
            if (pHasResCool) lQ_c_b = pZone.P2Results.Q_c_b_a.Q_b_mth[pMonth];

            // W
            if (pHasResHeat)
            {
                // Hot-water gains go only to operating days, as the full monthly amount divided by
                // d_nutz. Non-operating days get no share.
                if (pZone.ResultsParameterZone.d_nutz[pMonth] == 0f)
                {
                    // Internal heat gain only during non-operating times
                    lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w = 0f;
                }
                else if (lbHasNutz)
                {
                    lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w =
                    (pZone.P8ResultsDHW.Monthly[pMonth].fQ_I_w) / pd_nutz;
            }
            }

            if (pHasResCool)
            {
                if (lbHasNutz)
                {
                    lQ_c_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w =
                    (pZone.P8ResultsDHW.Monthly[pMonth].fQ_I_w) / pd_nutz;
                }
            }
            // H
            Q_I_temp = pZone.P5ResultsHeating.Monthly[pMonth].fQ_I_h;
            // The heating-system gain is split by the day-weighted stored net heating. Example: 10
            // over 20 days and 5 over 10 days give fPart 200 / 250 = 0.8.
            if (Q_I_temp > 0.0001f)
            {
                fPart = 1f;

                if (pHasResHeat)
                {
                    if (lQ_h_b.Q_b_nutz.fValue+ lQ_h_b.Q_b_we.fValue < 0.0001f)
                    {
                    fPart = 1f;
                }
                else
                {
                        fPart = lQ_h_b.Q_b_nutz.fValue * pd_nutz / (lQ_h_b.Q_b_nutz.fValue * pd_nutz + lQ_h_b.Q_b_we.fValue * pd_we);
                        if (lQ_h_b.Q_b_nutz.fValue * pd_nutz + lQ_h_b.Q_b_we.fValue * pd_we == 0f)
                            fPart = 1f;
                    }
                    // This check comes after the ones above and wins: a weighted total below
                    // 0.0001 leaves fPart at 0, so the whole gain goes to non-operating days, if
                    // any.
                    if (lQ_h_b.Q_b_nutz.fValue * pd_nutz + lQ_h_b.Q_b_we.fValue * pd_we < 0.0001f)
                    {
                    fPart = 0f;
                }

                    // Truncate
                    if (fPart > 1f) fPart = 1f;
                    if (fPart < 0f) fPart = 0f;

                    // Internal gain part active in useage
                    // Operation - Nutzung
                    if (lbHasNutz)
                    {
                        lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h = Q_I_temp * fPart / pd_nutz;
                    }
                    if (lbHasWe)
                    {
                        lQ_h_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h = Q_I_temp * (1 - fPart) / pd_we;
                    }
                }
                if (pHasResCool)
                {
                    // Cooling reuses the heating share. It works out its own share only when the
                    // zone is not heated, or when the heating share is 0. That own share is the
                    // unweighted ratio of operating to total per-day cooling need.
                    if (!pHasResHeat || fPart == 0f)
                    {
                        if (lQ_c_b.Q_b_nutz.fValue + lQ_c_b.Q_b_we.fValue < 0.0001f)
                        {
                        fPart = 1f;
                    }
                    else
                        {
                            fPart = lQ_c_b.Q_b_nutz.fValue / (lQ_c_b.Q_b_nutz.fValue + lQ_c_b.Q_b_we.fValue);
                            if (lQ_c_b.Q_b_nutz.fValue + lQ_c_b.Q_b_we.fValue == 0f)
                                fPart = 1f;
                        }

                        // Truncate
                        if (fPart > 1f) fPart = 1f;
                        if (fPart < 0f) fPart = 0f;
                    }

                    if (lbHasNutz)
                    {
                        lQ_c_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h = Q_I_temp * fPart / pd_nutz;
                    }
                    if (lbHasWe)
                    {
                        lQ_c_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h = Q_I_temp * (1 - fPart) / pd_we;
                    }
                }
            }


            // Ventilation gains depend on P3Results and are skipped without it.
            if (pZone.P3Results != null)
            {
                Q_I_temp = pZone.P7ResultsAC.Monthly[pMonth].fQ_I_vh;
                if (Q_I_temp > 0.0001f)
                {
                    // Any stored ventilation heating need above 0.0001 puts the whole gain on
                    // operating days. Otherwise the formula reduces to d_nutz / (d_nutz + d_we),
                    // for example 20 / 30 ≈ 0.667. An exact zero gives 0/0, and the check below
                    // then sets the share to 1.
                    if (pZone.P3Results.fQ_V_h_b[pMonth] > 0.0001f)
                    {
                        fPart = 1f;
                    }
                    else
                    {
                        fPart = pZone.P3Results.fQ_V_h_b[pMonth] * pd_nutz / (pZone.P3Results.fQ_V_h_b[pMonth] * (pd_nutz + pd_we));
                        if (pZone.P3Results.fQ_V_h_b[pMonth] * (pd_nutz + pd_we) == 0f)
                            fPart = 1f;
                    }

                    // Truncate
                    if (fPart > 1f) fPart = 1f;
                    if (fPart < 0f) fPart = 0f;

                    if (pHasResHeat)
                    {
                        if (lbHasNutz)
                        {
                            // Internal gain part active in useage
                            lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_vh = Q_I_temp * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_h_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_vh = Q_I_temp * (1 - fPart) / pd_we;
                        }
                    }
                    if (pHasResCool)
                    {
                        if (lbHasNutz)
                        {
                            // Internal gain part active in useage
                            lQ_c_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_vh = Q_I_temp * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_c_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_vh = Q_I_temp * (1 - fPart) / pd_we;
                        }
                    }
                }
            }


            // Cooling-system gains and sinks below 0.0001, including negative ones, are treated as
            // zero.
            Q_I_temp = pZone.P7ResultsCooling.Monthly[pMonth].fQ_I_cc;
            float Q_I_temp2 = pZone.P7ResultsCooling.Monthly[pMonth].fQ_I_ch;
            if (Q_I_temp < 0.0001f)
                Q_I_temp = 0f;
            if (Q_I_temp2 < 0.0001f)
                Q_I_temp2 = 0f;


            if (lbNoResidentialZone)
            {

                if (Q_I_temp > 0.0001f || Q_I_temp2 > 0.0001f)
                {
                    // Leaves the method when the zone has no cooling results, because the share
                    // below is derived from cooling net energy.
                    if (lQ_c_b == null) return;

                    if (lQ_c_b.Q_b_nutz.fValue + lQ_c_b.Q_b_we.fValue == 0f)
                    {
                        fPart = 1f;
                    }
                    else
                    {
                        // The share follows the day-weighted cooling need. fQ_I_cc is booked as a
                        // sink and fQ_I_ch as a source, in both the heating and the cooling
                        // balance.
                        fPart = lQ_c_b.Q_b_nutz.fValue * pd_nutz / (lQ_c_b.Q_b_nutz.fValue * pd_nutz + lQ_c_b.Q_b_we.fValue * pd_we);
                        if (lQ_c_b.Q_b_nutz.fValue * pd_nutz + lQ_c_b.Q_b_we.fValue * pd_we == 0f)
                            fPart = 1f;


                        // Truncate
                        if (fPart > 1f) fPart = 1f;
                        if (fPart < 0f) fPart = 0f;
                    }
                    if (pHasResHeat)
                    {
                        if (lbHasNutz)
                        {
                            lQ_h_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_c = Q_I_temp * fPart / pd_nutz;
                            lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_ch = Q_I_temp2 * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_h_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_c = Q_I_temp * (1 - fPart) / pd_we;
                            lQ_h_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_ch = Q_I_temp2 * (1 - fPart) / pd_we;
                        }
                    }
                    if (pHasResCool)
                    {
                        if (lbHasNutz)
                        {
                            lQ_c_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_c = Q_I_temp * fPart / pd_nutz;
                            lQ_c_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_ch = Q_I_temp2 * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_c_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_c = Q_I_temp * (1 - fPart) / pd_we;
                            lQ_c_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_ch = Q_I_temp2 * (1 - fPart) / pd_we;
                        }
                    }
                }
            }


            if (lbNoResidentialZone && pZone.P3Results != null)
            {
                Q_I_temp = pZone.P7ResultsAC.Monthly[pMonth].fQ_I_vc;
                if (Q_I_temp > 0.0001f)
                {
                    // With stored ventilation cooling need, the share reduces to d_nutz / (d_nutz
                    // + d_we). Without it, the share is d_nutz over the month's days, for example
                    // 20 / 31 ≈ 0.645 against 20 / 30 ≈ 0.667.
                    if (pZone.P3Results.fQ_V_c_b[pMonth] > 0.0001f)
                    {
                        fPart = pZone.P3Results.fQ_V_c_b[pMonth] * pd_nutz / (pZone.P3Results.fQ_V_c_b[pMonth] * (pd_nutz + pd_we));
                        if (pZone.P3Results.fQ_V_c_b[pMonth] * (pd_nutz + pd_we) == 0f)
                            fPart = 1f;
                    }
                    else
                    {
                        fPart = pd_nutz / pd_mth;
                        if (pd_mth == 0f)
                            fPart = 1f;
                    }

                    // Truncate
                    if (fPart > 1f) fPart = 1f;
                    if (fPart < 0f) fPart = 0f;

                    if (pHasResHeat)
                    {
                        if (lbHasNutz)
                        {
                            // Internal gain part active in useage
                            lQ_h_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_vc = Q_I_temp * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_h_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_vc = Q_I_temp * (1 - fPart) / pd_we;
                        }
                    }

                    if (pHasResCool)
                    {
                        if (lbHasNutz)
                        {
                            lQ_c_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_vc = Q_I_temp * fPart / pd_nutz;
                        }
                        if (lbHasWe)
                        {
                            lQ_c_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.fQ_I_vc = Q_I_temp * (1 - fPart) / pd_we;
                        }
                    }
                }
            }

            // Refreshes the innermost source and sink sub-totals for both day types. The net
            // energy methods then add up the levels above them.
            if (pHasResHeat)
            {
                lQ_h_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.AddUp();
                lQ_h_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.AddUp();
                lQ_h_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.AddUp();
                lQ_h_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.AddUp();
            }
            if (pHasResCool)
            {
                lQ_c_b.Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.AddUp();
                lQ_c_b.Q_b_we.Q_source.Q_I_source.Q_I_source_h.AddUp();
                lQ_c_b.Q_b_nutz.Q_sink.Q_I_sink.Q_I_sink_c.AddUp();
                lQ_c_b.Q_b_we.Q_sink.Q_I_sink.Q_I_sink_c.AddUp();
            }

        }
        #endregion
    }
}
