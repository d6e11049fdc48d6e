/*
 * Computes a building's monthly renewable electricity from PV and wind generators, and splits the
 * heat of combined heat and power generators between the CHP share and the remaining share.
 * CalculateRenewableUnit resets the building's renewable results, runs CalculatePV or
 * CalculateWind for each generator and adds the twelve monthly values, then adds the Q_f_prod_CHP
 * months of every CHP generator in the heating and DHW units. Those CHP months are written by
 * CalculateCombinedHeatPowerGeneration, so it has to run first for the sums to be current.
 * CalculateCombinedHeatPowerGeneration gathers monthly heat need from operating data, corrects it
 * by the network efficiency, finds beta by CHP type (handing fuel cells to CalculateFuelCell), and
 * spreads the annual results over the months. Both paths apply the same rule: CHP electricity
 * counts as production only when bAccountElectricalEnergyCHPInP1 is set and ResultsGEG20 is null;
 * otherwise it becomes a credit in the generator's ff_p and fCO2.
 */
using System;
using System.Linq;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P9Renewable;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Utilities;
using BeldeRen;
using static DIN18599DataModel.DIN18599Globals;

namespace VelteVo.P9Calculator2025
{
    /// <summary>
    /// Implements the P9Calculator with extended functionality based on the 2018 calculator.
    /// </summary>
    public class P9Calc2025 : SyraTia.P9Calculator2018.P9Calc2018
    {
        /// <summary>
        /// Only derived types and the same assembly can create the calculator; the interfaces
        /// object goes straight to the base constructor.
        /// </summary>
        protected internal P9Calc2025(AdditionalInterfaces pIF) : base(pIF)
        { }

        /// <summary>
        /// Rebuilds the building's renewable totals on every call. Generators that are neither PV
        /// nor wind are skipped. CHP electricity is added under the same condition that makes
        /// CalculateCombinedHeatPowerGeneration fill Q_f_prod_CHP, namely the account flag set and
        /// ResultsGEG20 null.
        /// </summary>
        protected internal override void CalculateRenewableUnit(DIN18599Building pBuilding)
        {
            // The reset is required because every later step adds with +=, so without it a second
            // run would double the monthly values.
            pBuilding.UnitRenewable.ResultsEnergy.Reset();

            foreach (P9RenewableGenerator generator in pBuilding.UnitRenewable.Generators)
            {
                if (generator is P9RenewableGeneratorPV)
                {
                    // The building's results climate zone is the default; the building's own zone
                    // replaces it only when CanUseLocalClimateForPV returns true and that zone is
                    // not null.
                    P10ClimaticZone climateForPV = pBuilding.ResultsParameterBuilding.ClimaticZone;

                    if (CanUseLocalClimateForPV(pBuilding))
                    {
                        if (pBuilding.ClimaticZone != null)
                        {
                            climateForPV = pBuilding.ClimaticZone;
                        }
                    }

                    // CalculatePV fills generator.ResultsEnergy, whose twelve months are added
                    // here into Q_f_prod_PV.
                    CalculatePV(generator as P9RenewableGeneratorPV, climateForPV);

                    for (int i = 0; i < 12; i++)
                    {
                        pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV[i] += generator.ResultsEnergy.fValues[i];
                    }
                }
                else if (generator is P9RenewableGeneratorWind)
                {
                    // Wind always uses the results climate zone, with no local override as PV has.
                    CalculateWind(generator as P9RenewableGeneratorWind, pBuilding.ResultsParameterBuilding.ClimaticZone);

                    for (int i = 0; i < 12; i++)
                    {
                        pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_WEA[i] += generator.ResultsEnergy.fValues[i];
                    }
                }
            }


            // Only components of type P9CombinedHeatPowerGeneration contribute; their Q_f_prod_CHP
            // months come from the CHP calculation.
            foreach (P5HeatGenerationUnit hgu in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent gen in hgu.Generators)
                {
                    if (gen is P9CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration hg = gen as P9CombinedHeatPowerGeneration;

                        if (hg.bAccountElectricalEnergyCHPInP1)
                        {
                            // With ResultsGEG20 present nothing is added here; the CHP calculation
                            // also treats that case as not accounted and sets its Q_f_prod_CHP
                            // months to zero.
                            if (pBuilding.ResultsGEG20 == null)
                            {
                                for (int i = 0; i < 12; i++)
                                {
                                    pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[i] += hg.Q_f_prod_CHP[i];
                                }
                            }
                        }

                    }
                }
            }

            // DHW units are scanned in the same way as heating units, under the same flag and
            // ResultsGEG20 condition.
            foreach (P8DHWGenerationUnit hgu in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gen in hgu.Generators)
                {
                    if (gen is P9CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration hg = gen as P9CombinedHeatPowerGeneration;

                        if (hg.bAccountElectricalEnergyCHPInP1)
                        {
                            if (pBuilding.ResultsGEG20 == null)
                            {
                                for (int i = 0; i < 12; i++)
                                {
                                    pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[i] += hg.Q_f_prod_CHP[i];
                                }
                            }

                        }

                    }
                }
            }

            // AddUp builds the totals from the monthly sums filled above.
            pBuilding.UnitRenewable.AddUp();
        }

        /// <summary>
        /// Collects monthly heat need, sums it, and converts it to generator output using feta_HN.
        /// It then chooses beta (the CHP share of that output) by CHP type and splits the annual
        /// heat. Electricity is fE_CHP_a = C × CHP heat. It sets the fuel figure and either reports
        /// electricity as production or folds it into ff_p and fCO2, and finally spreads everything
        /// over the months. Fuel cells go through CalculateFuelCell but still pass through the
        /// monthly distribution at the end.
        /// </summary>
        protected internal override void CalculateCombinedHeatPowerGeneration(P9CombinedHeatPowerGeneration pGenerator, P58OperatingData pOP, DIN18599Building pBuilding, HeatingDHW pType, P58GenerationUnit pUnit)
        {
            P5OperatingData opH;
            P8OperatingData opW;

            P0MonthlyValue Q_need_h = new P0MonthlyValue();
            P0MonthlyValue Q_need_w = new P0MonthlyValue();
            float fQ_h_a = 0;
            float fQ_outg_g = 0;
            float fd_h_rB = 0;
            float[] fV_h = new float[12];

            // True means electricity is reported month by month in Q_f_prod_CHP and fQ_h_f_a
            // covers heat and power. False means Q_f_prod_CHP stays zero and the electricity
            // reduces the generator's ff_p and fCO2 instead.
            bool bEnergyFromCHP = pGenerator.bAccountElectricalEnergyCHPInP1;

            // When ResultsGEG20 is present, the credit path is forced whatever the generator flag
            // says.
            if (pBuilding.ResultsGEG20 != null)
            {
                bEnergyFromCHP = false;
            }

            // The generator's own energy source is used, with the building's heating source given
            // as the default. Its ff_HS_HI is stored on the generator because the eta conversions
            // further down divide or multiply by it.
            P1EnergySource sourceToUseHeat = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
            pGenerator.ff_HsHi = sourceToUseHeat.ff_HS_HI;

            if (pType == HeatingDHW.Heating)
            {
                // The cast throws if pOP is not P5OperatingData. AddUpMonth runs before the
                // monthly fQ_x_outg values are read.
                opH = (P5OperatingData)pOP;
                opH.AddUpMonth();
                opH.Configuration.bCHP = true;

                for (short i = 0; i < Constants.cnTwelve; i++)
                {
                    Q_need_h[i] = opH.Monthly[i].fQ_x_outg;
                }
                fQ_h_a = opH.ft_h_rL;

                // A linked DHW unit means this generator serves both, so that unit's DHW output
                // fills Q_need_w next to the heating need.
                if (pGenerator.LinkedDHWUnit != null)
                {
                    pGenerator.bCombinedHeatingDHW = true;

                    opW = pGenerator.LinkedDHWUnit.OperatingData;
                    opW.AddUpMonth();
                    opW.bCHP = true;
                    for (short i = 0; i < Constants.cnTwelve; i++)
                    {
                        Q_need_w[i] = opW.Monthly[i].fQ_w_outg;
                    }
                    fQ_h_a += (opW.ft_nutz_d - opW.fd_h_rB) * opW.ft_nutz_d;
                }

                // With a linked DHW unit, fd_h_rB still comes from the heating operating data.
                fd_h_rB = opH.fd_h_rB;
            }
            else if (pType == HeatingDHW.DHW)
            {
                // DHW-only case: Q_need_h stays all zero, so every share below comes from DHW
                // need.
                opW = (P8OperatingData)pOP;
                opW.AddUpMonth();
                opW.bCHP = true;
                for (short i = 0; i < Constants.cnTwelve; i++)
                {
                    Q_need_w[i] = opW.Monthly[i].fQ_w_outg;
                }
                fQ_h_a += (opW.ft_nutz_d - opW.fd_h_rB) * opW.ft_nutz_d;

                fd_h_rB = opW.fd_h_rB;
            }

            // AddUp fills fValue, which the annual sum below reads.
            Q_need_h.AddUp();
            Q_need_w.AddUp();

            // When the annual sum is zero, fV_h stays all zero and the monthly distribution at the
            // end is skipped.
            fQ_outg_g = Q_need_h.fValue + Q_need_w.fValue;
            if(fQ_outg_g > 0)
            { 
                for (short i = 0; i < Constants.cnTwelve; i++)
                {
                    // fV_h is the month's share of combined need. Example: January heating 3000
                    // plus DHW 500 over an annual 35000 gives 0.1.
                    fV_h[i] = (Q_need_h[i] + Q_need_w[i]) / fQ_outg_g;
                }
            }            

            // A design value below 0.0001 counts as not given, and feta_HN is derived from the
            // network losses. Example: need 40000 and fQ_Netz_a 10000 give 0.8.
            if (pGenerator.feta_HN_design < 0.0001f)
            {
                pGenerator.feta_HN = fQ_outg_g / (fQ_outg_g + pGenerator.fQ_Netz_a);
            }
            else
            {
                pGenerator.feta_HN = pGenerator.feta_HN_design;
            }

            // Continuing the example, 40000 / 0.8 = 50000, the output the generator must deliver
            // including network losses.
            fQ_outg_g /= pGenerator.feta_HN;
                       
            // The fuel cell path sets beta, fuel and electricity itself and bypasses the C-based
            // logic below.
            if (pGenerator.enumCHPType == (short)HgCHPType.FuelCell)
            {
                CalculateFuelCell(pGenerator, pBuilding, Q_need_w, fQ_outg_g, fd_h_rB, bEnergyFromCHP);
            }
            else
            {
                float fvk;

                if (pGenerator.enumCHPType == (short)HgCHPType.OtherCHP)
                {
                    // For OtherCHP, beta and C come from the standard values when their flags ask
                    // for it, otherwise from the stored inputs.
                    pGenerator.fbeta = Standard_beta_CombinedHeatPowerGeneration(pGenerator.bbeta_Standard, pGenerator.fbeta);
                    pGenerator.fC = Standard_C_CombinedHeatPowerGeneration_2018(pGenerator.bC_Standard, pGenerator.fC, pGenerator.fP_el_CHP);

                    // When the loading level is to be calculated, beta = eta × fuel rating ×
                    // fd_h_rB / ((1 + C) × output), capped at 1. Example: 0.85 × 10 × 200 / (1.5 ×
                    // 5000) ≈ 0.227.
                    if (pGenerator.bCalculateLoadingLevelCHP && (1 - pGenerator.fC) * fQ_outg_g > 0)
                    {
                        pGenerator.fbeta = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fd_h_rB / ((1 + pGenerator.fC) * fQ_outg_g);
                        if (pGenerator.fbeta > 1)
                        {
                            pGenerator.fbeta = 1;
                        }
                    }
                }
                else
                {
                    // All types other than OtherCHP and FuelCell reach this branch. These range
                    // checks only raise error events and never stop the calculation. MicroCHP gets
                    // both these checks and its own set below.
                    if (pGenerator.fV_PS < 0.3f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0035", "VPS");
                        }
                    }

                    if (pGenerator.fP_th_CHP > 20)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0035", "Pth,CHP");
                        }
                    }

                    if (pGenerator.enumCHPType == (short)HgCHPType.MicroCHP)
                    {
                        if (fQ_outg_g > 50000 || fQ_outg_g < 4000)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Qoutg,a");
                            }
                        }

                        // The DHW range check runs only when there is DHW need.
                        if(Q_need_w.fValue>0)
                        {
                            if (Q_need_w.fValue > 10000 || Q_need_w.fValue < 1000)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Qw,outg,a");
                                }
                            }
                        }

                        if (pGenerator.fV_PS > 3 || pGenerator.fV_PS < 0.3f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "VPS");
                            }
                        }

                        if (pGenerator.fP_th_CHP > 20 || pGenerator.fP_th_CHP < 2)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0034", "Pth,CHP");
                            }
                        }

                        // MicroCHP beta comes from an empirical formula in output, DHW need (both
                        // scaled by 10000), fV_PS and fP_th_CHP. In this branch fC and feta_CHP
                        // keep the values already stored on the generator.
                        float fTerm1 = (0.14f * fQ_outg_g / 10000f - 0.45f * fQ_outg_g / 10000f * fQ_outg_g / 10000f / pGenerator.fP_th_CHP);
                        float fTerm2 = -0.15f / (pGenerator.fV_PS * fQ_outg_g / 10000f * Q_need_w.fValue / 10000f);
                        float fTerm3 = (float)Math.Pow(Q_need_w.fValue / 10000f / 1.25f, 7.39f / pGenerator.fP_th_CHP);
                        float fTerm4 = 0.22f * pGenerator.fP_th_CHP * (float)Math.Pow((Q_need_w.fValue / 1.25f / 10000f), 0.02f * fQ_outg_g / 10000f);

                        // beta = 1 − (1 − e^T1 + (1 − e^T2) × T3) / e^T4, using the four terms
                        // above.
                        pGenerator.fbeta = 1 - (1 - (float)Math.Exp(fTerm1) + (1 - (float)Math.Exp(fTerm2)) * fTerm3) / (float)Math.Exp(fTerm4);
                    }
                    else
                    {
                        // For the remaining types, beta, C and eta are read from the method
                        // parameters table by type at indexes 0, 1 and 2. Eta is divided by
                        // ff_HsHi, the factor set from the energy source.
                        pGenerator.fbeta = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 0);
                        pGenerator.fC = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 1);
                        pGenerator.feta_CHP = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 2) / pGenerator.ff_HsHi;
                    }
                }

                // An overlarge beta only raises a warning and is not capped here.
                if (pGenerator.fbeta > 1)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_WarningEvent_SingleError, "P58_Calculator_Warning_0007", "BHKW: der Nutzungsgrad ist zu hoch angegeben, d.h. es ergibt sich ein Belastungsgrad KWK-Anlage > 1.");
                    }
                }

                // Example: output 50000 and beta 0.6 give 30000 CHP heat and 20000 for the other
                // share. With C 0.5, fE_CHP_a is 15000.
                pGenerator.fQ_h_outg_HP_a = (1 - pGenerator.fbeta) * fQ_outg_g;
                pGenerator.fQ_h_outg_CHP_a = (pGenerator.fbeta) * fQ_outg_g;

                pGenerator.fE_CHP_a = pGenerator.fC * pGenerator.fQ_h_outg_CHP_a;

                // In capacity mode without loading-level calculation, eta is derived back from the
                // fuel rating. Continuing the example, (15000 + 30000) / 200 / 300 = 0.75.
                if (pGenerator.bCapacityInsteadOfUtilisationLevel && pGenerator.fQ_h_f_CHP_a > 0 && fd_h_rB > 0 && pGenerator.bCalculateLoadingLevelCHP == false)
                {
                    pGenerator.feta_CHP = (pGenerator.fE_CHP_a + pGenerator.fQ_h_outg_CHP_a) / fd_h_rB / pGenerator.fQ_h_f_CHP_a;
                    if (pGenerator.feta_CHP > 1)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0021", "BHKW: die Feuerungsleistung ist zu niedrig angegeben, d.h. es ergibt sich ein Nutzungsgrad KWK-Anlage > 1.");
                        }
                    }
                }

                // fvk repeats the loading formula used for OtherCHP and serves only the over-100%
                // warning below.
                fvk = 0;
                if ((1 - pGenerator.fC) * fQ_outg_g > 0 && pGenerator.bCapacityInsteadOfUtilisationLevel)
                {
                    fvk = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fd_h_rB / ((1 + pGenerator.fC) * fQ_outg_g);
                }

                // Eta is checked when it was entered directly (not capacity mode) or when the
                // loading level is calculated.
                if (!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP)
                {
                    if (pGenerator.feta_CHP > 1)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0004", "BHKW: die Feuerungsleistung ist zu niedrig angegeben bzw. passt nicht zum angegebenen Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta).");
                        }
                    }
                }

                if (!pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP)
                {
                    if (pGenerator.feta_CHP <= 0)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0005", "BHKW: der Nutzungsgrad (eta_CHP) ist nicht angegeben.");
                        }
                    }
                }


                // A positive fuel rating is required whenever capacity mode or the loading-level
                // calculation depends on it.
                if (pGenerator.bCapacityInsteadOfUtilisationLevel || pGenerator.bCalculateLoadingLevelCHP)
                {
                    if (pGenerator.fQ_h_f_CHP_a <= 0)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_ErrorEvent_SingleError, "P58_Calculator_Error_0006", "BHKW: die Feuerungsleistung (Q_h_f_CHP) ist nicht angegeben.");
                        }
                    }
                }

                if (fvk > 1)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, ErrWarnMessageType.P58_WarningEvent_SingleError, "P58_Calculator_Warning_0005", "BHKW: der Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta) ist größer 100%.");
                    }
                }

                // This product is the denominator of the primary-energy and CO2 credit below.
                float fEta_LeistTauschg = pGenerator.feta_CHP * pGenerator.ff_HsHi;
                float ff_p_erneutKWP = 0;
                float fCO2_erneutKWP = 0;
                float ff_p_erneutEHP = 0;
                float fCO2_erneutEHP = 0;

                // When the feed-in source is null, its factors stay 0 and the credit is zero.
                sourceToUseHeat = pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP;
                if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
                {
                    if (sourceToUseHeat != null)
                    {
                        ff_p_erneutKWP = sourceToUseHeat.ff_p_total;
                    }
                }
                else
                {
                    if (sourceToUseHeat != null)
                    {
                        ff_p_erneutKWP = sourceToUseHeat.ff_p_notRenewable;
                    }
                }

                if (sourceToUseHeat != null)
                {
                    fCO2_erneutKWP = sourceToUseHeat.fCO2;
                }

                // The heating source is read again because the variable was reused for the feed-in
                // source. Unlike that source, it is not checked for null here.
                sourceToUseHeat = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);

                if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
                {
                    ff_p_erneutEHP = sourceToUseHeat.ff_p_total;
                }
                else
                {
                    ff_p_erneutEHP = sourceToUseHeat.ff_p_notRenewable;
                }

                fCO2_erneutEHP = sourceToUseHeat.fCO2;

                if (bEnergyFromCHP)
                {
                    pGenerator.fQ_f_Bonus_a = 0;
                    if (pGenerator.feta_CHP > 0)
                    {
                        // Example: C 0.5, beta 0.6, eta 0.9 give factor 1.5 × 0.6 / 0.9 = 1.0, so
                        // fuel equals output. ff_p and fCO2 are not touched on this path.
                        pGenerator.fQ_h_f_a = (0 + (1 + pGenerator.fC) * pGenerator.fbeta / pGenerator.feta_CHP) * fQ_outg_g;
                    }
                }
                else
                {
                    pGenerator.fQ_f_Bonus_a = 0;
                    if (pGenerator.feta_CHP > 0)
                    {
                        pGenerator.fQ_h_f_a = pGenerator.fQ_h_outg_CHP_a;

                        // Credit: heating factor × (1 + C) / (eta × ff_HsHi) − feed-in factor × C,
                        // with negatives clamped to 0. Example: 1.1 × 1.5 / 0.99 − 2.8 × 0.5 ≈
                        // 0.267.
                        pGenerator.ff_p = ff_p_erneutEHP * (1 + pGenerator.fC) / fEta_LeistTauschg - ff_p_erneutKWP * pGenerator.fC;
                        pGenerator.fCO2 = fCO2_erneutEHP * (1 + pGenerator.fC) / fEta_LeistTauschg - fCO2_erneutKWP * pGenerator.fC;

                        if (pGenerator.ff_p < 0)
                        {
                            pGenerator.ff_p = 0;
                        }

                        if (pGenerator.fCO2 < 0)
                        {
                            pGenerator.fCO2 = 0;
                        }
                    }
                }
            }

            // fQ_outg_g was divided by feta_HN, so need / fQ_outg_g / feta_HN equals the month's
            // share of the original need. Heating and DHW months therefore add back to the annual
            // figure.
            if (fQ_outg_g > 0)
            { 
                for (short i = 0; i < Constants.cnTwelve; i++)
                {
                    pGenerator.fQ_f_Bonus[i] = 0;

                    pGenerator.fQ_h_f[i] = pGenerator.fQ_h_f_a * Q_need_h[i] / fQ_outg_g / pGenerator.feta_HN;
                    pGenerator.fQ_w_f[i] = pGenerator.fQ_h_f_a * Q_need_w[i] / fQ_outg_g / pGenerator.feta_HN;

                    if (bEnergyFromCHP)
                    {
                        // Monthly electricity follows the combined heat share fV_h; these are the
                        // values CalculateRenewableUnit adds up.
                        pGenerator.Q_f_prod_CHP[i] = pGenerator.fE_CHP_a * fV_h[i];
                    }
                    else
                    {
                        pGenerator.Q_f_prod_CHP[i] = 0;
                    }

                    pGenerator.fQ_h_outg_CHP[i] = pGenerator.fQ_h_outg_CHP_a * Q_need_h[i] / fQ_outg_g / pGenerator.feta_HN;
                    pGenerator.fQ_w_outg_CHP[i] = pGenerator.fQ_h_outg_CHP_a * Q_need_w[i] / fQ_outg_g / pGenerator.feta_HN;

                    pGenerator.fQ_h_outg_HP[i] = pGenerator.fQ_h_outg_HP_a * Q_need_h[i] / fQ_outg_g / pGenerator.feta_HN;
                    pGenerator.fQ_w_outg_HP[i] = pGenerator.fQ_h_outg_HP_a * Q_need_w[i] / fQ_outg_g / pGenerator.feta_HN;

                    pGenerator.fQ_outg_h_g[i] = Q_need_h[i];
                    // The DHW output takes the CHP DHW part rather than Q_need_w, and the total is
                    // heating need plus that part.
                    pGenerator.fQ_outg_w_g[i] = pGenerator.fQ_w_outg_CHP[i];
                    pGenerator.fQ_outg_g[i] = Q_need_h[i] + pGenerator.fQ_outg_w_g[i];
                }
            }

            // AddUp forms the annual totals from the months just written.
            pGenerator.AddUp();
        }

        /// <summary>
        /// Sets beta, the heat split, fuel and either fE_CHP_a (accounted path, which returns
        /// early) or the ff_p and fCO2 credit. Monthly values are left to the caller, which spreads
        /// fQ_h_f_a and fE_CHP_a over the months.
        /// </summary>
        private void CalculateFuelCell(P9CombinedHeatPowerGeneration pGenerator, DIN18599Building pBuilding, P0MonthlyValue Q_need_w, float fQ_outg_g, float fd_h_rB, bool bEnergyFromCHP)
        {
            float feta_el_CHP_BOL_f = 1; //1 da ansonsten irgendwas hiermit getan werden müsste
            float feta_CHP_BOL_f = 1;//1 da ansonsten irgendwas hiermit getan werden müsste
            float fP_el_CHP_BOL_f = 1;//1 da ansonsten irgendwas hiermit getan werden müsste         

            // With the factors at 1 the BOL values pass through unchanged. Thermal eta is total
            // minus electrical; example 0.9 − 0.35 = 0.55.
            pGenerator.feta_el_CHP = feta_el_CHP_BOL_f * pGenerator.feta_el_CHP_BOL;
            pGenerator.feta_th_CHP = feta_CHP_BOL_f * pGenerator.feta_CHP_BOL - pGenerator.feta_el_CHP;
            // This reduces to el × fP_w_th_CHP_BOL / fP_el_CHP_BOL. Example: 0.35 × 1.0 / 0.7 =
            // 0.5.
            pGenerator.feta_w_th_CHP = feta_CHP_BOL_f * (pGenerator.feta_el_CHP_BOL * (1 + pGenerator.fP_w_th_CHP_BOL / pGenerator.fP_el_CHP_BOL)) - pGenerator.feta_el_CHP;

            pGenerator.fP_el_CHP = fP_el_CHP_BOL_f * pGenerator.fP_el_CHP_BOL;
            // Thermal powers follow the eta ratio times electrical power. Example: 0.55 / 0.35 ×
            // 0.7 = 1.1.
            pGenerator.fP_th_CHP = pGenerator.feta_th_CHP / pGenerator.feta_el_CHP * pGenerator.fP_el_CHP;
            pGenerator.fP_th_CHP_w = pGenerator.feta_w_th_CHP / pGenerator.feta_el_CHP * pGenerator.fP_el_CHP;

            if (pGenerator.bFuelCellModulates)
            {
                if (pGenerator.bFuelCellModulatesWithUnknownEtas)
                {
                    // s is the lower-limit ratio of DHW thermal power. The quadratic, clamped at
                    // 0, gives the electrical fraction at that limit; example s = 0.5 gives about
                    // 0.525.
                    float s = pGenerator.fP_w_th_CHP_Pint_lower_BOL / pGenerator.fP_w_th_CHP_BOL;
                    pGenerator.fP_el_CHP_Pint_lower = Math.Max(-0.905f * s * s + 2.307f * s - 0.402f, 0f) * pGenerator.fP_el_CHP;
                    pGenerator.fP_w_th_CHP_Pint_lower = pGenerator.feta_w_th_CHP / pGenerator.feta_el_CHP * pGenerator.fP_el_CHP_Pint_lower;
                }
                else
                {
                    // With known lower-limit etas, lower thermal power is derived from them and
                    // the BOL lower electrical power, and the lower electrical power is the design
                    // value.
                    pGenerator.feta_w_CHP_Pint_lower = feta_CHP_BOL_f * pGenerator.feta_w_th_CHP_Pint_lower_BOL;
                    pGenerator.feta_el_CHP_Pint_lower = feta_el_CHP_BOL_f * pGenerator.feta_el_CHP_Pint_lower_BOL;
                    pGenerator.fP_w_th_CHP_Pint_lower = pGenerator.feta_w_CHP_Pint_lower / pGenerator.feta_el_CHP_Pint_lower * fP_el_CHP_BOL_f * pGenerator.fP_el_CHP_Pint_lower_BOL;
                    pGenerator.fP_el_CHP_Pint_lower = pGenerator.fP_el_CHP_Pint_lower_design;
                }
            }

            float fd_CHP_non_zero = pGenerator.fd_CHP / 24.0f;

            // Calculates the factors f_start, f_Schalt and finally f_Schalt_and_Start
            // The factors are applied to correct the values of (P* and beta)
            float fP_th_CHP_div_fV_PS = pGenerator.fV_PS / pGenerator.fP_th_CHP;
            // The annual DHW need divided by 8760 (365 × 24) gives its mean per hour.
            float fWarmearbeitHerUndBedarf = Q_need_w.fValue / 8760;
            // The variable holds fV_PS divided by fP_th_CHP, whatever its name says. The factor is
            // 0.9 only when that ratio is at most 150 and hourly DHW need reaches 0.3 × fP_th_CHP.
            // Example: 100 / 1 and 3000 / 8760 ≈ 0.34 give 0.9.
            float f_Schalt_and_Start = fP_th_CHP_div_fV_PS <= 150
                                         && fWarmearbeitHerUndBedarf >= 0.3f * pGenerator.fP_th_CHP ? 0.9f : 1.0f;

            pGenerator.fP_star_th_CHP = fd_CHP_non_zero * f_Schalt_and_Start * pGenerator.fP_th_CHP;

            float A_beta, B_beta, C_beta, D_beta, E_beta, F_beta;
            // The coefficient set is chosen by whether DHW thermal power is at most 0.7 of thermal
            // power, and the same test picks the eta formula further down.
            if (pGenerator.fP_th_CHP_w <= 0.7f * pGenerator.fP_th_CHP)
            {
                A_beta = 3493;
                B_beta = 0.5474f;
                C_beta = -2.2064f;
                D_beta = 291.6988f;
                E_beta = 0.52633f;
                F_beta = -0.1505f;
            }
            else
            {
                A_beta = 906.0732f;
                B_beta = 0.4139f;
                C_beta = -1.8707f;
                D_beta = 84.5226f;
                E_beta = 0.3263f;
                F_beta = -0.30f;
            }

            // beta is the smallest of three values: the empirical fit, thermal power × min(fd_CHP
            // × 365, 8700) / output, and 1.
            pGenerator.fbeta = Math.Min(
                Math.Min((Utilities.Pow(A_beta * pGenerator.fP_th_CHP, B_beta)
                        + Utilities.Pow(pGenerator.ftheta_RA, C_beta) * Utilities.Pow(D_beta * Q_need_w.fValue / fQ_outg_g, 2)) / Utilities.Pow(fQ_outg_g, E_beta) + F_beta,
                        pGenerator.fP_th_CHP * Math.Min(pGenerator.fd_CHP * 365, 8700) / fQ_outg_g), 1.0f);

            //f_Grenz
            float fFactorCloseDown = theAdditionalInterfaces.theP9MethodParameters.GetFuelCell_fGrenz(pGenerator.ftheta_RA - pGenerator.fTheta_Grenz);

            // beta is scaled by a factor looked up for the difference ftheta_RA − fTheta_Grenz.
            pGenerator.fbeta *= fFactorCloseDown;

            if (pGenerator.bFuelCellModulates)
            {
                // A design minimum above 0.0001 wins; otherwise the lower modulated DHW power is
                // used, or P* when the unit does not modulate.
                pGenerator.fP_min = pGenerator.fP_min_design > 0.0001f ? pGenerator.fP_min_design : pGenerator.fP_w_th_CHP_Pint_lower;
            }
            else
            {
                pGenerator.fP_min = pGenerator.fP_min_design > 0.0001f ? pGenerator.fP_min_design : pGenerator.fP_star_th_CHP;
            }

            float fWarmearbeit = Q_need_w.fValue / 8760;
            // When minimum power exceeds the mean hourly DHW need, beta is reduced by fterm × 24 ×
            // that need / output, and the result is then clamped at 0.
            if (fWarmearbeit > 0 && pGenerator.fP_min > fWarmearbeit)
            {
                float fterm = 365 - fd_h_rB - pGenerator.fV_PS / 100 * 0.49f * (1 / (pGenerator.fP_min - fWarmearbeit) + 1 / fWarmearbeit);
                pGenerator.fbeta -= fterm * 24 * fWarmearbeit / fQ_outg_g;
            }

            pGenerator.fbeta = Math.Max(pGenerator.fbeta, 0);

            float fW_el_CHP_a;
            if (pGenerator.bFuelCellModulates)
            {
                // The part-load ratio sets an operating electrical power, interpolated between
                // full power and the lower limit. Annual electricity counts full power for fd_h_rB
                // × 24 hours and operating power for the rest of 8700.
                pGenerator.fChi_mod_op = pGenerator.fP_w_outg / pGenerator.fP_th_CHP_w;
                pGenerator.fP_el_CHP_Pint_op = pGenerator.fP_el_CHP - (pGenerator.fP_el_CHP - pGenerator.fP_el_CHP_Pint_lower / (1 - pGenerator.fP_w_th_CHP_Pint_lower / pGenerator.fP_th_CHP_w)) * (1 - pGenerator.fChi_mod_op);
                fW_el_CHP_a = pGenerator.fP_el_CHP * (fd_h_rB * 24) + (8700 - fd_h_rB * 24) * pGenerator.fP_el_CHP_Pint_op;
            }
            else
            {
                fW_el_CHP_a = pGenerator.fP_el_CHP * 8700;
            }

            pGenerator.fQ_h_f_CHP_a = fW_el_CHP_a / pGenerator.feta_el_CHP;

            float F_th_CHP;
            float G_th_CHP;
            float J_th_CHP;
            float K_th_CHP;
            float M_th_CHP;

            if (pGenerator.bFuelCellModulates)
            {
                F_th_CHP = -0.0002f;
                G_th_CHP = -2.4556f;
                J_th_CHP = -0.0174f;
                K_th_CHP = 15.2744f;
                M_th_CHP = -0.3051f;
                // The modulating thermal power is an empirical fit in CHP heat (output × beta) and
                // fP_th_CHP.
                pGenerator.fP_th_CHP_m = Utilities.Pow(F_th_CHP * fQ_outg_g * pGenerator.fbeta + G_th_CHP, 2)
                                                                                                            / (J_th_CHP * pGenerator.fP_th_CHP + K_th_CHP) + M_th_CHP;

                if (pGenerator.fP_th_CHP_w <= 0.7f * pGenerator.fP_th_CHP)
                {
                    pGenerator.feta_th_CHP_m = pGenerator.fP_th_CHP_m * pGenerator.feta_th_CHP / 0.94f / pGenerator.fP_th_CHP - 0.0005f;
                }
                else
                {
                    float HB_th_CHP = 0.92f;
                    float IB_th_CHP = 0.0009f;
                    // Mean thermal eta weights heating and DHW etas by their shares of output,
                    // plus a term in 30 − ftheta_RA.
                    pGenerator.feta_th_CHP_m = pGenerator.feta_th_CHP * (HB_th_CHP * (fQ_outg_g - Q_need_w.fValue) / fQ_outg_g + IB_th_CHP * (30 - pGenerator.ftheta_RA))
                                             + pGenerator.feta_w_th_CHP * (Q_need_w.fValue / fQ_outg_g);
                }
            }
            else
            {
                // A non-modulating unit uses its nominal thermal eta and power.
                pGenerator.feta_th_CHP_m = pGenerator.feta_th_CHP;
                pGenerator.fP_th_CHP_m = pGenerator.fP_th_CHP;
            }

            pGenerator.fW_f_CHP_a = 365 * pGenerator.fW_f_CHP;
            // Electricity is the smaller of heat-based output (using total output, not beta ×
            // output) and time-limited output, minus fW_f_CHP_a.
            fW_el_CHP_a = Math.Min(pGenerator.feta_el_CHP / pGenerator.feta_th_CHP_m * fQ_outg_g, Math.Min(pGenerator.fd_CHP * 365, 8700) * pGenerator.fP_el_CHP) - pGenerator.fW_f_CHP_a;
            pGenerator.fQ_h_outg_CHP_a = pGenerator.fbeta * fQ_outg_g;
            pGenerator.fQ_h_f_CHP_a = (pGenerator.fQ_h_outg_CHP_a ) / pGenerator.feta_th_CHP_m;
            // Fuel is CHP heat divided by the mean thermal eta and is stored as fQ_h_f_a, which
            // the caller spreads over the months.
            pGenerator.fQ_h_f_a = (pGenerator.fQ_h_outg_CHP_a) / pGenerator.feta_th_CHP_m;

            var sourceToUseHeat = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
            P1EnergySource sourceToUseCHPProd;
            // Production source order: an explicit non-empty strEnergySourceProd, then the
            // building feed-in source, then the fixed ID when both are null.
            if (pGenerator.strEnergySourceProd != null && pGenerator.strEnergySourceProd != "")
            {
                sourceToUseCHPProd = pBuilding.GetEnergySource(pGenerator.strEnergySourceProd);
            }
            else
            {
                sourceToUseCHPProd = pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP;
            }

            if (sourceToUseCHPProd == null)
            {
                sourceToUseCHPProd = pBuilding.GetEnergySource("id_FeedIn_MicroCHP");
            }

                // The other generator covers whatever output beta leaves.
                pGenerator.fQ_h_outg_HP_a = fQ_outg_g - pGenerator.fQ_h_outg_CHP_a;

            if (bEnergyFromCHP)
            {
                // Accounted path: the electricity becomes fE_CHP_a and the method returns before
                // the credit, so ff_p and fCO2 keep their prior values.
                pGenerator.fE_CHP_a = fW_el_CHP_a;
                return;
            }

            // Non-renewable factors are the default, and total factors replace them when the
            // building asks for them.
            float f_p_mixForCHPEnh = sourceToUseHeat.ff_p_notRenewable;
            float f_p_srcForCHPProd = sourceToUseCHPProd.ff_p_notRenewable;

            if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
            {
                f_p_mixForCHPEnh = sourceToUseHeat.ff_p_total;
                f_p_srcForCHPProd = sourceToUseCHPProd.ff_p_total;
            }
            // The credit divides by fQ_outg_g, and the feed-in credit uses the electricity from
            // which fW_f_CHP_a has already been subtracted above.
            pGenerator.ff_p = (f_p_mixForCHPEnh * pGenerator.fQ_h_f_CHP_a - f_p_srcForCHPProd * fW_el_CHP_a) / fQ_outg_g;
            pGenerator.fCO2 = (sourceToUseHeat.fCO2 * pGenerator.fQ_h_f_CHP_a - sourceToUseCHPProd.fCO2 * fW_el_CHP_a) / fQ_outg_g;

            // Both factors are clamped at 0, so a credit larger than the fuel burden yields 0,
            // never a negative value.
            pGenerator.ff_p = Math.Max(pGenerator.ff_p, 0);
            pGenerator.fCO2 = Math.Max(pGenerator.fCO2, 0);

        }

        /// <summary>
        /// With the standard flag set, C = 0.1 × ln(fP_el) + 0.2, and 0.75 when fP_el is not
        /// positive; otherwise the given pC is returned. Example: fP_el 50 gives about 0.591. Below
        /// 1 the log is negative, so C falls under 0.2.
        /// </summary>
        public float Standard_C_CombinedHeatPowerGeneration_2018(bool pStandard, float pC, float fP_el)
        {
            if (pStandard)
            {
                if (fP_el > 0)
                {
                    return 0.1f * (float)Math.Log(fP_el) + 0.2f;
                }
                else
                {
                    return 0.75f;
                }
            }
            else
            {
                return pC;
            }
        }

        /// <summary>
        /// Design monthly production overrides everything. Otherwise production comes from peak
        /// power, radiation, mean degradation, the performance factor and monthly shading.
        /// </summary>
        protected internal override void CalculatePV(P9RenewableGeneratorPV pGen, P10ClimaticZone pClimate)
        {
            if (pGen.Q_f_prod_PV_design == null)
            {
                // Design values above −0.0001 count as given, so 0 is given. Peak power then sets
                // area = P / K; example 5 / 0.2 = 25.
                if (pGen.fP_pk_design > -0.0001f)
                {
                    pGen.fP_pk = pGen.fP_pk_design;
                    pGen.fK_pk = theAdditionalInterfaces.theP9MethodParameters.GetKpK_2016(pGen.enumPVType, pGen.sGeneratorAge);
                    pGen.fA = pGen.fP_pk / pGen.fK_pk;
                }
                else
                {
                    // Without a peak-power design, area is taken from design and peak power = K ×
                    // area.
                    pGen.fK_pk = theAdditionalInterfaces.theP9MethodParameters.GetKpK_2016(pGen.enumPVType, pGen.sGeneratorAge);
                    pGen.fA = pGen.fA_design;
                    pGen.fP_pk = pGen.fK_pk * pGen.fA;
                }

                if (pGen.ff_perf_design > -0.0001f)
                {
                    pGen.ff_perf = pGen.ff_perf_design;
                }
                else
                {
                    pGen.ff_perf = theAdditionalInterfaces.theP58MethodParameters.Get_PV_f_perf(pGen.enumTechnology, pGen.enumVentilation);
                }

                if (pGen.fDegradationAfter25Years_design > -0.0001f)
                {
                    pGen.fDegradationAfter25Years = pGen.fDegradationAfter25Years_design;
                }
                else
                {
                    // 0.8 is used when no degradation after 25 years is given.
                    pGen.fDegradationAfter25Years = 0.8f;
                }

                P0MonthlyValue I_rad_tilted_sol_m = new P0MonthlyValue();
                float[] radSplit = pClimate.GetRadiation(pGen.enumOrientation, pGen.fIncline);
                I_rad_tilted_sol_m.ImportFloatArray(radSplit);
                for (int i = 0; i < 12; i++)
                {
                    float days = Utilities.GetDaysPerMonth()[i];
                    // Monthly irradiance × days × 24 / 1000. Example: 100 in a 31-day month gives
                    // 74.4.
                    pGen.E_sol.fValues[i] = I_rad_tilted_sol_m.fValues[i] * days * 24 / 1000;
                }
                pGen.E_sol.AddUpAverage();

                // This is the mean of new and degraded peak power. Example: 10 × 1.8 / 2 = 9.
                float fD_PVMod_persp = pGen.fP_pk * (1 + pGen.fDegradationAfter25Years) / 2;
                for (int i = 0; i < 12; i++)
                {
                    // Example: 74.4 × 9 × 0.8 × (1 − 0.1) ≈ 482.1.
                    pGen.Q_f_prod_PV[i] = pGen.E_sol.fValues[i] * fD_PVMod_persp * pGen.ff_perf * (1 - pGen.Shading[i]);
                }
            }
            else
            {
                // The design path copies the monthly production and fP_pk_design only; area and
                // the other fields are not recomputed.
                pGen.Q_f_prod_PV.ImportFloatArray(pGen.Q_f_prod_PV_design.fValues);
                pGen.fP_pk = pGen.fP_pk_design;
            }

            pGen.Q_f_prod_PV.AddUp();

            // ResultsEnergy is what CalculateRenewableUnit adds into the building totals.
            pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_PV.fValues);
            pGen.ResultsEnergy.AddUp();
        }

        protected internal override void CalculateWind(P9RenewableGeneratorWind pGen, P10ClimaticZone pClimate)
        {
            if (pGen.Q_f_prod_WEA_design == null)
            {
                // Climate wind speeds are taken at reference height 10. A design wind series uses
                // the generator's fReferenceHeight.
                float vReferenceAdjusted = 10;
                if (pGen.WindSpeed_design != null)
                {
                    pGen.WindSpeed.ImportFloatArray(pGen.WindSpeed_design.fValues);
                    vReferenceAdjusted = pGen.fReferenceHeight;
                }
                else
                {
                    pGen.WindSpeed.ImportFloatArray(pClimate.WindSpeed.fValues);
                }
                pGen.WindSpeed.AddUpAverage();

                float a = 0.14f;

                P0MonthlyValue v_m_h = new P0MonthlyValue();
                // Power-law scaling to hub height with exponent a. Example: hub 40 over 10 gives
                // 4^0.14 ≈ 1.214.
                v_m_h = pGen.WindSpeed * (float)Math.Pow((pGen.fHubHeight / vReferenceAdjusted), a);

                float k = 2.0f;  // Rayleigh distribution
                float c_v = 1.128f;

                // The reset is needed because production and fP_WEA are summed with += across the
                // bins.
                pGen.Q_f_prod_WEA.Reset();
                pGen.WindSpeedBins.Clear();
                pGen.fP_WEA = 0;

                // Thirteen bins, at integer speeds 4 to 16 inclusive.
                for (int i = 4; i <= 16; i++)
                {
                    P9WindSpeedBin b = new P9WindSpeedBin(i);
                    float v_j = i;

                    for (int m = 0; m < 12; m++)
                    {
                        float vm = c_v * v_m_h.fValues[m];

                        // Weibull density with shape k and scale vm. Example: vm = 6 and v = 6
                        // give (2/6) × e^−1 ≈ 0.123.
                        b.f.fValues[m] = (k / vm) * (float)Math.Pow(v_j / vm, k - 1.0) * (float)Math.Exp(-1 * (float)Math.Pow(v_j / vm, k));
                        float fRho_air = 1.2041f;

                        // 0.5 × air density × rotor area × v³ is the wind power through the rotor,
                        // and a fixed 0.2 of it is taken as turbine power.
                        b.P_Wind.fValues[m] = 0.5f * fRho_air * pGen.fA_Rotor * (float)Math.Pow(v_j, 3.0);
                        b.P_WEA.fValues[m] = 0.2f * b.P_Wind.fValues[m];

                        // Hours per month in the bin are 24 × days × density.
                        b.t.fValues[m] = 24f * Utilities.GetDaysPerMonth()[m] * b.f.fValues[m];

                        pGen.Q_f_prod_WEA.fValues[m] += b.t.fValues[m] * b.P_WEA.fValues[m] / 1000f;
                        // fP_WEA adds each bin's power for all twelve months, so every bin counts
                        // twelve times.
                        pGen.fP_WEA += b.P_WEA.fValues[m] / 1000f;
                    }

                    pGen.WindSpeedBins.Add(b);
                }
            }
            else
            {
                // Design production is copied without computing bins or wind speeds.
                pGen.Q_f_prod_WEA.ImportFloatArray(pGen.Q_f_prod_WEA_design.fValues);
            }

            pGen.Q_f_prod_WEA.AddUp();

            // ResultsEnergy mirrors Q_f_prod_WEA for CalculateRenewableUnit to add up.
            pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_WEA.fValues);
            pGen.ResultsEnergy.AddUp();
        }

    }
}
