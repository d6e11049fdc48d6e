/*
 * Works out the monthly solar share of the domestic hot water output for a solar component, and
 * the boundary weighting factors for heat-pump temperature bins. For the solar share there are
 * three paths. If external simulation values total above zero, they are used directly. If a target
 * DHW share is set, the collector area is rescaled over repeated yield calculations. Otherwise the
 * collector yield is calculated once. The target and single-pass paths then fill the same
 * per-month result arrays. The two boundary-factor methods return 2 when a bin edge coincides with
 * ftheta_HG or with the neighbouring bin's edge, and 1 otherwise.
 */
using System;
using DIN18599DataModel.P58HeatingDHWSystems;



namespace DIN18599P58Calculator
{
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
	{
        /// <summary>
        /// Overrides the base DHW solar step and writes only into pSolar's monthly arrays;
        /// bCombinedHeatingDHW is not read here. The cast of pSolar.Generator to
        /// P58HeatGeneratorSolar throws if the generator is of another type.
        /// </summary>
        protected internal override void Calculate_Solar_DHW(P58HeatGeneratorSolarComponent pSolar
                                , P8OperatingData pOP
                                , DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding
                                , bool bCombinedHeatingDHW = false)
        {

            P58HeatGeneratorSolar gSolar = (P58HeatGeneratorSolar)pSolar.Generator;

            if (pSolar.ExternalDataFromSimulation_DHW != null)
            {
                pSolar.ExternalDataFromSimulation_DHW.AddUp();
            }
            // External values take over only when their fValue is positive; an empty or all-zero
            // series falls through to the collector model.
            if (pSolar.ExternalDataFromSimulation_DHW != null && pSolar.ExternalDataFromSimulation_DHW.fValue > 0)
            {
                for (short h = 0; h < 12; h++)
                {
                    // Each month's solar share is capped at that month's DHW output, so external
                    // 500 against output 400 gives 400.
                    pSolar.fQ_w_sol[h] = Math.Min(pSolar.ExternalDataFromSimulation_DHW[h]
                                                                    , pOP.Monthly[h].fQ_w_outg);
                }
            }
            else
            {
                if (pSolar.fContributionTargetDHW > 0)
                {
                    bool bSolarCollectorAreaStandard = pSolar.bA_c_Standard;
                    bool bDoNotCheckArea = pBuilding.BuildingParameters.bDoNotCheckSolarthermalAreaAgainstBoundaries;
                    // The area-boundary check is switched off while the area is being rescaled,
                    // and restored after the loop.
                    pBuilding.BuildingParameters.bDoNotCheckSolarthermalAreaAgainstBoundaries = true;
                    bool bolSolarResultsSufficientlyClose = false;
                    int iLoopCount = 0;
                    // The standard-area flag is held true for the first yield pass and cleared
                    // once an explicit area is set.
                    pSolar.bA_c_Standard = true;
                    // The loop runs at most six passes: one initial yield calculation, then up to
                    // five checks, each of which may rescale the area and recalculate.
                    while (!bolSolarResultsSufficientlyClose)
                    {
                        if (iLoopCount > 0)
                        {
                            for (short h = 0; h < 12; h++)
                            {
                                pSolar.fQ_w_sol[h] = Math.Min(pSolar.fQ_K_sol[h]
                                                                        , pOP.Monthly[h].fQ_w_outg);
                            }
                            pSolar.AddUp();
                            // The annual share is the summed capped solar output over the annual
                            // DHW output, so 3000 over 10000 gives 0.3.
                            float fFractionDHW = pSolar.fQ_w_sol.fValue / pOP.fQ_w_outg;
                            // Within 0.01 of the target counts as converged.
                            if (Math.Abs(fFractionDHW - pSolar.fContributionTargetDHW) < .01F)
                            {
                                bolSolarResultsSufficientlyClose = true;
                            }
                            else
                            {
                                pSolar.bA_c_Standard = false;
                                // The area is scaled linearly toward the target: area 10 with
                                // share 0.4 and target 0.6 becomes 15. A share that rises less
                                // than linearly is why further passes may be needed.
                                pSolar.fA_c = (pSolar.fA_c / fFractionDHW) * pSolar.fContributionTargetDHW;
                                this.CalculateCollectorYield(pSolar, null, pOP, pBuilding);
                            }
                        }
                        else
                        {
                            this.CalculateCollectorYield(pSolar, null, pOP, pBuilding);
                        }
                        iLoopCount += 1;
                        // Stops after the sixth pass even if not converged. The last yield
                        // calculated is then used below, whatever its share.
                        if (iLoopCount > 5)
                        {
                            bolSolarResultsSufficientlyClose = true;
                        }
                    }

                    for (short h = 0; h < 12; h++)
                    {
                        // Heating gets no solar contribution on this path, so fQ_x and the heating
                        // fractions are zero.
                        pSolar.fQ_h_sol[h] = 0;
                        pSolar.fQ_w_sol[h] = Math.Min(pSolar.fQ_K_sol[h]
                                                                , pOP.Monthly[h].fQ_w_outg);
                        pSolar.fGeneratorFractionHeating[h] = 0;
                        // A month with zero DHW output gets a share of zero.
                        pSolar.fGeneratorFractionDHW[h] = pOP.Monthly[h].fQ_w_outg > 0f ? pSolar.fQ_w_sol[h] / pOP.Monthly[h].fQ_w_outg : 0f;

                        pSolar.ResultsEnergy.fQ_x[h] = pSolar.fQ_h_sol[h];
                        // The generator output totals are set to the full DHW output, not just the
                        // solar part.
                        pSolar.fQ_outg_g[h] = pOP.Monthly[h].fQ_w_outg;
                        pSolar.fQ_outg_h_g[h] = 0;
                        pSolar.fQ_outg_w_g[h] = pOP.Monthly[h].fQ_w_outg;
                        if (pSolar.ExternalDataFromSimulation_Aux_Heating != null)
                        {
                            pSolar.ResultsEnergy.fQ_x_aux[h] = pSolar.ExternalDataFromSimulation_Aux_Heating[h];
                        }
                        else
                        {
                            if (gSolar.bQ_w_g_aux_Standard)
                            {
                                // Standard auxiliary energy is 2.5 percent of the solar output, so
                                // 400 gives 10.
                                pSolar.ResultsEnergy.fQ_x_aux[h] = 0.025F * pSolar.fQ_w_sol[h];
                            }
                            else
                            {
                                // Otherwise auxiliary energy comes from fP_P_sol times ft_P_sol
                                // scaled by 0.001, so 50 and 300 give 15.
                                pSolar.ResultsEnergy.fQ_x_aux[h] = 0.001F * pSolar.fP_P_sol * pSolar.ft_P_sol[h];
                            }
                        }
                    }
                    // Restores both flags changed before the loop so later calculations see the
                    // caller's settings.
                    pSolar.bA_c_Standard = bSolarCollectorAreaStandard;
                    pBuilding.BuildingParameters.bDoNotCheckSolarthermalAreaAgainstBoundaries = bDoNotCheckArea;
                }
                else
                {
                    // With no target share, the yield is calculated once with the area as
                    // configured and then capped month by month.
                    this.CalculateCollectorYield(pSolar, null, pOP, pBuilding);

                    for (short h = 0; h < 12; h++)
                    {
                        pSolar.fQ_h_sol[h] = 0;
                        pSolar.fQ_w_sol[h] = Math.Min(pSolar.fQ_K_sol[h]
                                                                , pOP.Monthly[h].fQ_w_outg);
                        pSolar.fGeneratorFractionHeating[h] = 0;
                        pSolar.fGeneratorFractionDHW[h] = pOP.Monthly[h].fQ_w_outg > 0f ? pSolar.fQ_w_sol[h] / pOP.Monthly[h].fQ_w_outg : 0f;

                        pSolar.ResultsEnergy.fQ_x[h] = pSolar.fQ_h_sol[h];
                        pSolar.fQ_outg_g[h] = pOP.Monthly[h].fQ_w_outg;
                        pSolar.fQ_outg_h_g[h] = 0;
                        pSolar.fQ_outg_w_g[h] = pOP.Monthly[h].fQ_w_outg;
                        if (pSolar.ExternalDataFromSimulation_Aux_Heating != null)
                        {
                            pSolar.ResultsEnergy.fQ_x_aux[h] = pSolar.ExternalDataFromSimulation_Aux_Heating[h];
                        }
                        else
                        {
                            if (gSolar.bQ_w_g_aux_Standard)
                            {
                                pSolar.ResultsEnergy.fQ_x_aux[h] = 0.025F * pSolar.fQ_w_sol[h];
                            }
                            else
                            {
                                pSolar.ResultsEnergy.fQ_x_aux[h] = 0.001F * pSolar.fP_P_sol * pSolar.ft_P_sol[h];
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Compares the bin's lower edge ftheta_uG with ftheta_HG, then with the upper edge of the
        /// previous bin. Bin 0 has no predecessor, so it gets 1 unless it matches ftheta_HG.
        /// Example: bin 2 with ftheta_uG -5 and bin 1 with ftheta_oG -5 gives 2.
        /// </summary>
        protected internal Single Calculate_Heat_Pump_Boundary_Factor_Heating(P58HeatGeneratorHeatPumpComponent pHeatPump
                                                                            , Int16 iBinNumber)
        {
            P58ResultsHeatPumpPerBin BinResults = pHeatPump.bin[iBinNumber];
            if (BinResults.ftheta_uG == pHeatPump.ftheta_HG)
            {
                return 2;
            }
            else
            {
                if (iBinNumber == 0)
                {
                    return 1f;
                }
                else
                {
                    if (BinResults.ftheta_uG == pHeatPump.bin[iBinNumber - 1].ftheta_oG)
                    {
                        return 2f;
                    }
                    else
                    {
                        return 1f;
                    }
                }
            }
        }

        /// <summary>
        /// Mirrors the heating version on the upper edge ftheta_oG, checked against ftheta_HG and
        /// then the next bin's lower edge. The last bin has no successor, so it gets 1 unless it
        /// matches ftheta_HG.
        /// </summary>
        protected internal Single Calculate_Heat_Pump_Boundary_Factor_DHW(P58HeatGeneratorHeatPumpComponent pHeatPump
                                                                        , Int16 iBinNumber)
        {
            P58ResultsHeatPumpPerBin BinResults = pHeatPump.bin[iBinNumber];
            if (BinResults.ftheta_oG == pHeatPump.ftheta_HG)
            {
                return 2;
            }
            else
            {
                if (iBinNumber == pHeatPump.bin.Length - 1)
                {
                    return 1f;
                }
                else
                {
                    if (BinResults.ftheta_oG == pHeatPump.bin[iBinNumber + 1].ftheta_uG)
                    {
                        return 2F;
                    }
                    else
                    {
                        return 1f;
                    }
                }
            }
        }
    }
}
