/*
 * Supplies the GEG-specific factors and results for the P1 energy calculation by overriding
 * methods of P1Calc2018. It covers primary energy and CO2 factors per energy source, the specific
 * transmission heat loss per zone and per building, and a few hooks that are switched off or
 * skipped. The two factor methods first pick a value, either from the source's stored data or from
 * fixed numbers chosen by building input flags. They then blend in a separate biogenic source by
 * its share, calling themselves for that source. GetHt reads zone and element results that must
 * already be filled before it runs, and writes relative values into the zone and building result
 * parameters.
 */
using BeldeRen;
using SyraTia.P1Calculator2018;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace TalveLio.P1CalculatorGEG20
{
    class P1CalcGEG20 : P1Calc2018
    {
        internal P1CalcGEG20(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            //overwrite the check methods
            this.CheckConsistency = new P1CheckConsistencyGEG20(pAdditionalInterfaces, pCalculatorsInterfaces);
        }

        protected internal override float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            // Starts from the non-renewable factor; only the Total type switches to the total
            // factor, and every other type keeps the non-renewable one.
            float fval = pESrc.ff_p_notRenewable;

            if (pTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
            {
                fval = pESrc.ff_p_total;
            }

            //GEG Paragraph 73
            string strID = pESrc.strObjectID;
            // For these two IDs the stored factors are ignored for every factor type and a fixed
            // value is used instead. The flags are checked in order and each true one overwrites
            // the previous value, so the last true flag wins: with both the condensing boiler flag
            // and the locally used flag true, the result is 0.3.
            if (strID == "id_Biomass_BioGas" || strID == "id_Biomass_BioOil")
            {
                fval = 1.1f;//default
                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a == true)
                {
                    fval = 0.7f;
                }
                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a == true)
                {
                    fval = 0.7f;
                }
                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b == true)
                {
                    fval = 0.5f;
                }
                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b == true)
                {
                    fval = 0.5f;
                }
                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 == true)
                {
                    fval = 0.3f;
                }
            }
            // if biomethan is mixed in with natural gas...
            if (pESrc.enTypeOfEnergySource == TypeOfEnergySource.In && pESrc.fa_bio > 0.01f &&
                pESrc.strIDofEnergySourceforBiogenicComponent != null && pESrc.strIDofEnergySourceforBiogenicComponent != "" && pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent)
            {
                // Blending needs an In-type source whose share is above 0.01 and whose biogenic ID
                // is set and differs from its own ID, which stops a source from mixing with
                // itself. If the biogenic source is not found, the value stays unblended.
                P1EnergySource pESrc_bio = pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                float fa_bio = pESrc.fa_bio;
                // Shares above 1 are capped so that the weight of the source's own factor never
                // goes negative; a share of exactly 1 yields the pure biogenic factor.
                if (fa_bio > 1)
                {
                    fa_bio = 1;
                }
                if (pESrc_bio != null)
                {
                    // Weighted mix that uses the same factor type for the biogenic source, e.g.
                    // own factor 1.1, biogenic factor 0.5 and share 0.2 give 1.1*0.8 + 0.5*0.2 =
                    // 0.98.
                    fval = fval * (1 - fa_bio) +
                                        GetPrimaryEnergyFactor(pBuilding, pESrc_bio, pTypeOfPrimaryEnergyFactor) * fa_bio;
                }
            }
            return fval;
        }

        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            // Returns false for every building; pBuilding is not read.
            return false;
        }

        internal override bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            // Returns false for every building; pBuilding is not read.
            return false;
        }

        /// <summary>
        /// Empty override, so nothing is added here for any zone.
        /// </summary>
        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
            //nothing to do here...
        }

        protected internal override float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            // Sources whose ID is not in the switch keep their stored fCO2; the listed IDs get a
            // fixed value in place of fCO2.
            float fval = pESrc.fCO2;

            switch (pESrc.strObjectID)
            {
                //numbers are copied from DIN V 18599-9:2011 Table V.1 and Table V.2 below
                //paragraph numbers refer to gebäudeenergiegesetz GEG which is applicable law in that regard
                case "id_Biomass_BioGas":
                    //paragraph 73 Absatz 3: CO2e-Emissionsfaktor von Biomasse für Biomethan gemäß der Stallungsmethode,
                    //      zur Biomethanbereitstellung eingesetzte Materialien gemäß der Anlage 9 anbauen – 105 g CO2e/kWh (statt des Wertes gemäß Tabelle V.1)
                    fval = 140; //default
                    // Each of these three flags sets the same 75, so any one of them being true
                    // lowers the default of 140 to 75.
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 == true)
                    {
                        fval = 75;
                    }
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a == true)
                    {
                        fval = 75;
                    }
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b == true)
                    {
                        fval = 75;
                    }

                    // Checked last, so when this flag is true it overrides any 75 set above and
                    // the result is 180.
                    if (pBuilding.InputEnEV.bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9 == true)
                    {
                        //DIN V 18599-9:2011 Table V.1
                        fval = 180;
                    }
                    break;
                case "id_Biomass_BioOil":
                    //DIN V 18599-9:2011 Tabelle V.1
                    fval = 210;
                    //paragraph 22 Absatz 3: CO2e-Emissionsfaktor von Biomasse für Stallungsmethode – 105 g CO2e/kWh (statt des Wertes gemäß Tabelle V.1)
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1 == true)
                    {
                        fval = 105;
                    }
                    break;

                case "id_Wood":
                    //DIN V 18599-9:2011 Tabelle V.2
                    fval = 20;//g CO2/kWh gemäß V2OI 19   id_wood
                    break;
                case "id_Electrical":
                    //DIN V 18599-9:2011 Tabelle 1
                    fval = 560; //          id_electrical-CHPmix2005(PEF-AND)
                    break;
                // A single coal flag chooses between two values, both here and for fossil heat
                // plants below: 300 or 180 for CoGen, and 400 or 300 for heat plants.
                case "id_CoGen_Fossil":
                    //DIN V 18599-9:2011 Tabelle 1
                    //CEN_TR_16799-9_NA Table 1
                    if (pBuilding.InputEnEV.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal == true)
                    {
                        fval = 300;
                    }
                    else
                    {
                        fval = 180;
                    }
                    break;
                case "id_CoGen_Renewable":
                    //DIN V 18599-9:2011 Tabelle 1
                    fval = 40;//gwood_CHP
                    break;
                case "id_HeatPlant_Fossil":
                    //DIN V 18599-9:2011 Tabelle 2
                    //CEN_TR_16799-9_NA Table 2
                    if (pBuilding.InputEnEV.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal == true)
                    {
                        fval = 400;
                    }
                    else
                    {
                        fval = 300;
                    }
                    break;
                case "id_HeatPlant_Renewable":
                    //DIN V 18599-9:2011 Tabelle 2
                    fval = 60;//gwood_DH
                    break;
            }

            // if biomethan is mixed in with natural gas...
            if (pESrc.enTypeOfEnergySource == TypeOfEnergySource.In && pESrc.fa_bio > 0.01f &&
                pESrc.strIDofEnergySourceforBiogenicComponent != null && pESrc.strIDofEnergySourceforBiogenicComponent != "" && pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent)
            {
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc_bio =
                        pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                float fa_bio = pESrc.fa_bio;
                if (fa_bio > 1)
                {
                    fa_bio = 1;
                }
                if (pESrc_bio != null)
                {
                    // Same blending as for the primary energy factor, recursing for the biogenic
                    // source; e.g. own factor 240, biogenic factor 140 and share 0.25 give
                    // 240*0.75 + 140*0.25 = 215.
                    fval = fval * (1 - fa_bio) +
                        GetCO2EmissionFactor(pBuilding, pESrc_bio) * fa_bio;
                }
            }
            return fval;
        }

        /// <summary>
        /// Calculation of heat lost as a specific quantity - for heating case
        /// </summary>
        /// <param name="pBuilding"></param>
        protected internal override void GetHt(DIN18599Building pBuilding)
        {
            // fSumHT_D accumulates the counted area of all zones. fSumHT_D_WF accumulates each
            // zone's fHTD, and fSumHT_D_FX each zone's fHTD_WF.
            float fSumArea = 0;
            float fSumHT_D = 0;
            float fSumHT_D_WF = 0;
            float fSumHT_D_FX = 0;
            float fHTD = 0;
            float fHTD_WF = 0;

            float fFx = 1;

            P2ResultsParameterConstructionElement pResCE = null;
            P2ResultsTransmissionAndSolar pCeRes = null;
            P2ResultsParameterFenestrationSystem pResFS = null;
            P2ResultsTransmissionAndSolar pFsRes = null;

            foreach (P0Zone Zone in pBuilding.Zones.Values)
            {
                // Zones that are neither heated nor cooled add nothing to any sum and keep
                // whatever relative values they already had.
                if (Zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    continue;
                }
                // Both zone sums start from the zone's fH_T_WB, which is included whether or not
                // the zone has any counted area.
                fHTD = Zone.P2Results.H_T_h.fH_T_WB;
                fHTD_WF = Zone.P2Results.H_T_h.fH_T_WB;
                // Area is reset for each zone, while the three building sums carry across all
                // zones.
                fSumArea = 0;
                foreach (P0ConstructionElement pCe in Zone.ConstructionElements.Values)
                {
                    pResCE = pCe.ResultsParameter;
                    fFx = pResCE.fFx;
                    pCeRes = pCe.GetResultsForCe(Zone.strObjectID);

                    // Elements adjacent to an internal space are skipped together with all their
                    // fenestration systems, because this continue comes before the window loop.
                    if (pCeRes.enAdjacentToCaseHeating == AdjacentTo.Internal)
                    {
                        continue;
                    }

                    //18599:2018 Table 24 1. Row (the model's element typology marks the elements left out as not yet defined / not to be considered, as in GetHt of EnEV 2013)
                    if (pCe.enumEnEV09ConstructionElementType != (short)EnEVEnums.EnEV09ConstructionElementType.NotYetDefined
                        && pCe.enumEnEV09ConstructionElementType != (short)EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // fHTD takes D and iu unweighted and takes s weighted by Fx unless the
                        // element uses the DIN 13370 value. fHTD_WF differs only in weighting iu
                        // by Fx, and it treats s the same way as fHTD.
                        fHTD += pCeRes.Heating.fH_T_D;
                        fHTD_WF += pCeRes.Heating.fH_T_D; //no fx is taken into account
                        fHTD += pCeRes.Heating.fH_T_iu;
                        fHTD_WF += fFx * pCeRes.Heating.fH_T_iu;
                        if (pCeRes.bUseValueOfDIN13370 == true)
                        {
                            fHTD += pCeRes.Heating.fH_T_s;
                            fHTD_WF += pCeRes.Heating.fH_T_s; //no fx is taken into account
                        }
                        else
                        {
                            fHTD += fFx * pCeRes.Heating.fH_T_s;
                            fHTD_WF += fFx * pCeRes.Heating.fH_T_s;
                        }

                        fSumArea += pCe.fA;
                    }

                    // Windows are visited even when the parent element's type kept it out of the
                    // sums above. They use the parent element's Fx for their iu term and have no s
                    // term.
                    foreach (P0FenestrationSystem pFS in pCe.FenestrationSystems)
                    {
                        pResFS = pFS.ResultsParameter;

                        pFsRes = pFS.GetResultsForFs(Zone.strObjectID);

                        //18599:2018 Table 24 2. Row (likewise for the fenestration typology)
                        if (pFS.enumEnEV09FenestrationSystemType == (short)EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined
                            || pFS.enumEnEV09FenestrationSystemType == (short)EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            continue;
                        }

                        fHTD += pFsRes.Heating.fH_T_D;
                        fHTD_WF += pFsRes.Heating.fH_T_D; //no fx is taken into account
                        fHTD += pFsRes.Heating.fH_T_iu;
                        fHTD_WF += fFx * pFsRes.Heating.fH_T_iu;

                        fSumArea += pFS.fA;
                    }


                }
                // With no counted area the zone's relative values are not written, which avoids a
                // division by zero. The zone's heat loss still goes into the building sums.
                if (fSumArea > 0.0001f)
                {
                    // Example: fH_T_WB 10 and one element with fH_T_D 50, fH_T_iu 20, Fx 0.5, no
                    // fH_T_s and area 200 give fHTD 80 and fHTD_WF 70, so the results are 0.4 and
                    // 0.35.
                    Zone.ResultsParameterZone.fH_T_rel_18599 = fHTD / fSumArea;
                    Zone.ResultsParameterZone.fH_T_rel_IncludingFX = fHTD_WF / fSumArea;
                }
                fSumHT_D += fSumArea;
                fSumHT_D_WF += fHTD;
                fSumHT_D_FX += fHTD_WF;
            }

            //calculate building values
            if (fSumHT_D > 0.0001f)
            {
                // Building values are total heat loss over total area across zones, not an average
                // of the zone ratios.
                pBuilding.ResultsParameterBuilding.fH_T_rel_18599 = fSumHT_D_WF / fSumHT_D;
                pBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX = fSumHT_D_FX / fSumHT_D;
            }
        }

        protected internal override void CalculateBatteryDefaults(DIN18599Building pBuilding, P0MonthlyValue pElInBuilding = null)
        {
            // For BEG21 results the battery values stay as they are and the base calculation is
            // not called; CalculateBattery below follows the same rule.
            if (pBuilding.ResultsGEG20.bIsForBEG21 == true)
            {
                //nothing do to -> stay with defaults
                return;
            }
            base.CalculateBatteryDefaults(pBuilding, pElInBuilding);
        }

        protected internal override void CalculateBattery(DIN18599Building pBuilding)
        {
            if (pBuilding.ResultsGEG20.bIsForBEG21 == true)
            {
                //nothing do to -> stay with defaults
                return;
            }
            base.CalculateBattery(pBuilding);
        }

    }
}
