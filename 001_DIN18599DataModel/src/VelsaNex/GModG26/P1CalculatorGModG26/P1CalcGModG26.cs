/*
 * Overrides parts of the inherited P1 calculation with fixed energy-source factors, area-related
 * transmission values and battery gating. GetPrimaryEnergyFactor and GetCO2EmissionFactor both
 * start from the source's stored value and replace it for specific object IDs depending on
 * building input flags. Each then blends in a linked biogenic source by its share fa_bio, calling
 * itself for that source. GetHt walks the heated or cooled zones with their construction elements
 * and windows, writing values per zone and for the building, once plain and once with fFx
 * reductions. The battery overrides defer to the base class unless the building is flagged
 * bIsForBEG21.
 */
using System.Linq;

using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;
using System.Runtime.Serialization.Formatters.Soap;

namespace VelsaNex.GModG26.P1CalculatorGModG26
{
    /// <summary>
    /// Derives from P1Calc2025 and changes only the members overridden below; everything else runs
    /// as inherited.
    /// </summary>
    class P1CalcGModG26 : VelteVo.P1Calculator2025.P1Calc2025
    {
        internal P1CalcGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces,pCalculatorsInterfaces)
        {
            // Assigned after the base constructor has run, so this GModG26 checker replaces any
            // checker the base constructor assigned.
            CheckConsistency = new P1CheckConsistencyGModG26(pAdditionalInterfaces, pCalculatorsInterfaces);
    }

        /// <summary>
        /// setting the defaults for the values of primary energy consumption depending on the energy sources, if not available
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pESrc"></param>
        /// <param name="pTypeOfPrimaryEnergyFactor"></param>
        /// <returns></returns>
        protected internal override float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            // Starts from the non-renewable factor and switches to ff_p_total only when Total is
            // requested; any other enum value keeps the non-renewable one.
            float tmpfPrimaryEnergyFactor = pESrc.ff_p_notRenewable;
            if (pTypeOfPrimaryEnergyFactor == P1Enums.TypeOfPrimaryEnergyFactor.Total)
            {
                tmpfPrimaryEnergyFactor = pESrc.ff_p_total;
            }

            string s = pESrc.strObjectID;

            // These two biomass IDs ignore their stored factors and start at 1.1. The flag checks
            // run in order, so the last true flag wins: with the condensing-boiler biomethane flag
            // and the locally-used biomass flag both set, the result is 0.3, not 0.7.
            if (s == "id_Biomass_BioGas" || s == "id_Biomass_BioOil")
            {
                tmpfPrimaryEnergyFactor = 1.1f;

                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a)
                {
                    tmpfPrimaryEnergyFactor = 0.7f;
                }

                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInCondensingBoilerAccordingGEGParagraph22_1_3a)
                {
                    tmpfPrimaryEnergyFactor = 0.7f;
                }

                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b)
                {
                    tmpfPrimaryEnergyFactor = 0.5f;
                }

                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiogenicLiquidGasInHighlyEfficientCHPAccordingGEGParagraph22_1_3b)
                {
                    tmpfPrimaryEnergyFactor = 0.5f;
                }

                if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1)
                {
                    tmpfPrimaryEnergyFactor = 0.3f;
                }

            }

            // Blending applies only to sources of type In whose biogenic share is above 0.01 and
            // which name a non-empty ID other than their own, so the method never calls itself
            // with the same source.
            if (pESrc.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
            {
                if ((pESrc.fa_bio > 0.01f)
                     && (pESrc.strIDofEnergySourceforBiogenicComponent != null)
                     && (pESrc.strIDofEnergySourceforBiogenicComponent != "")
                     && (pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent))
                {
                    P1EnergySource TheESrc = pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                    float tmpfa = pESrc.fa_bio;
                    // Shares above 1 are capped, so the weight of the own factor, 1 - tmpfa, never
                    // turns negative.
                    if (tmpfa > 1.0f) tmpfa = 1.0f;

                    // If the referenced ID is not found, the unblended factor is kept.
                    if (TheESrc != null)
                    {
                        // Weighted mean of the own factor and the biogenic source's factor, which
                        // this method computes with the same factor type: 1.1 with fa_bio 0.2
                        // against a biogenic factor of 0.5 gives 1.1 × 0.8 + 0.5 × 0.2 = 0.98.
                        tmpfPrimaryEnergyFactor = tmpfPrimaryEnergyFactor * (1.0f - tmpfa) + this.GetPrimaryEnergyFactor(pBuilding, TheESrc, pTypeOfPrimaryEnergyFactor) * tmpfa;
                    }
                }
            }
            return tmpfPrimaryEnergyFactor;
        }
        
        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            //default is false
            // set "true" here if you want your electricity demand for light and fans
            // added to the total demand for lighting and fans
            return false;
        }

        internal override bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            // default is false
            // set "true" here if you want the calculation of the self of PV is
            // calculated like in DIN V 18599-9:2012-12 MELTAVIK-Tool
            return false;
        }

        /// <summary>
        /// adds up the internal electrical gains, value of VTF
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pZone"></param>
        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {

        }

        /// <summary>
        /// Works like GetPrimaryEnergyFactor for CO2: the stored fCO2 is used unless the object ID
        /// has a fixed value below, and the same biogenic blending follows.
        /// </summary>
        protected internal override float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            float tmpCO2 = pESrc.fCO2;
            switch (pESrc.strObjectID)
            {
                // Biogas starts at 140, and any of the three reduction flags lowers it to 75. The
                // Appendix9 liquid-gas flag is tested last and sets 180 even when a reduction flag
                // is also set.
                case "id_Biomass_BioGas":
                    tmpCO2 = 140;
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1)
                        tmpCO2 = 75.0f; 

                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInCondensingBoilerAccordingGEGParagraph22_1_2a)
                        tmpCO2 = 75.0f;

                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomethanInHighlyEfficientCHPAccordingGEGParagraph22_1_2b)
                        tmpCO2 = 75.0f;

                    if (pBuilding.InputEnEV.bIsBiogenicLiquidGasForCO2EmissionfactorAccordingAppendix9)
                        tmpCO2 = 180.0f;


                    break;
                // Bio oil has a single reduction flag, which lowers 210 to 105.
                case "id_Biomass_BioOil":
                    tmpCO2 = 210f;
                    if (pBuilding.InputEnEV.bUseReducedPrimaryEnergyfactorBiomassLocallyUsedAccordingGEGParagraph22_1)
                        tmpCO2 = 105f;
                    break;
                case "id_Wood":
                    tmpCO2 = 20f;
                    break;
                case "id_Electrical":
                    tmpCO2 = 560f;
                    break;
                // The fossil co-generation and fossil heat plant IDs both choose by
                // bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal: 300 or 180 here, 400 or 300 for
                // the heat plant.
                case "id_CoGen_Fossil":
                    if (pBuilding.InputEnEV.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal)
                        tmpCO2 = 300f;
                    else
                        tmpCO2 = 180f;
                    break;
                case "id_CoGen_Renewable":
                    tmpCO2 = 40f;
                    break;
                case "id_HeatPlant_Fossil":
                    if (pBuilding.InputEnEV.bCO2FactorForCoGenOrHeatPlantFossilFuelsIsCoal)
                        tmpCO2 = 400f;
                    else
                        tmpCO2 = 300f;
                    break;
                case "id_HeatPlant_Renewable":
                    tmpCO2 = 60f;
                    break;
                // Any other ID keeps the source's stored fCO2.
                default:
                    break;
            }


            if (pESrc.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
            {
                if ((pESrc.fa_bio > 0.01f)
                     && (pESrc.strIDofEnergySourceforBiogenicComponent != null)
                     && (pESrc.strIDofEnergySourceforBiogenicComponent != "")
                     && (pESrc.strObjectID != pESrc.strIDofEnergySourceforBiogenicComponent))
                {
                    P1EnergySource TheESrc = pBuilding.GetEnergySource(pESrc.strIDofEnergySourceforBiogenicComponent);
                    float tmpfa = pESrc.fa_bio;
                    if (tmpfa > 1.0f) tmpfa = 1.0f;

                    if (TheESrc != null)
                    {
                        // Same weighting as for the primary energy factor: 560 with fa_bio 0.25
                        // and a biogenic source at 40 gives 560 × 0.75 + 40 × 0.25 = 430.
                        tmpCO2 = tmpCO2 * (1.0f - tmpfa) + this.GetCO2EmissionFactor(pBuilding, TheESrc) * tmpfa;
                    }
                }
            }
            return tmpCO2;
        }
        /// <summary>
        /// Computes area-related transmission values: the sum of the counted coefficients divided
        /// by their area, once in tmpHt18599 and once in tmpHtFX, where fFx reduces more terms. The
        /// results go into the ResultsParameter fields of each zone and of the building; nothing is
        /// returned.
        /// </summary>
        protected internal override void GetHt(DIN18599Building pBuilding)
        {
            float tmpSumAZone = 0.0f;
            float tmpSumHtZone = 0.0f;
            float tmpSumHt18599Building = 0.0f;
            float tmpSumHtFXBuilding = 0.0f;

            float tmpHt18599 = 0.0f;
            float tmpHtFX = 0.0f;

            float fFx = 1.0f;

            P2ResultsParameterConstructionElement pRPCe = null;
            P2ResultsTransmissionAndSolar pRTS = null;
            P2ResultsParameterFenestrationSystem pRPFs = null;
            P2ResultsTransmissionAndSolar pRTSfs = null;

            foreach (P0Zone pZone in pBuilding.Zones.Values)
            {
                // Zones flagged IsNeitherHeatedNorCooled add neither coefficients nor area.
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // The zone's fH_T_WB enters both building sums but not the zone's own relative
                    // values, and it adds no area.
                    tmpSumHt18599Building += pZone.P2Results.H_T_h.fH_T_WB;
                    tmpSumHtFXBuilding += pZone.P2Results.H_T_h.fH_T_WB;
                    // The per-zone accumulators restart for each zone while the building sums
                    // carry on.
                    tmpSumAZone = 0.0f;
                    tmpHt18599 = 0.0f;
                    tmpHtFX = 0.0f;
                    foreach (P0ConstructionElement ce in pZone.ConstructionElements.Values)
                    {
                        pRPCe = ce.ResultsParameter;
                        // This element's fFx is also applied to the windows inside it in the inner
                        // loop.
                        fFx = pRPCe.fFx;
                        pRTS = ce.GetResultsForCe(pZone.strObjectID);
                        // Elements adjacent to Internal in the heating case are skipped entirely,
                        // including their windows.
                        if (pRTS.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal)
                        {
                            // Only the element's own terms and area need a defined type that is
                            // not NotToBeConsideredForEnEV. Its windows are checked separately
                            // below, so a window can count even when its parent element does not.
                            if ((ce.enumEnEV09ConstructionElementType != (short)EnEVEnums.EnEV09ConstructionElementType.NotYetDefined) && (ce.enumEnEV09ConstructionElementType != (short)EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)) // not for adiabatic surfaces
                            {
                                tmpHt18599 += pRTS.Heating.fH_T_D;
                                tmpHtFX += pRTS.Heating.fH_T_D;

                                // fH_T_iu counts in full for tmpHt18599 and times fFx for tmpHtFX:
                                // with fFx 0.5 and fH_T_iu 10, the sums grow by 10 and 5.
                                tmpHt18599 += pRTS.Heating.fH_T_iu;
                                tmpHtFX += fFx * pRTS.Heating.fH_T_iu;
                                // fH_T_s is added unreduced to both sums when bUseValueOfDIN13370
                                // is set; otherwise it is reduced by fFx in both.
                                if (pRTS.bUseValueOfDIN13370)
                                {
                                    tmpHt18599 += pRTS.Heating.fH_T_s;
                                    tmpHtFX += pRTS.Heating.fH_T_s;
                                }
                                else
                                {
                                    tmpHt18599 += fFx * pRTS.Heating.fH_T_s;
                                    tmpHtFX += fFx * pRTS.Heating.fH_T_s;
                                }

                                tmpSumAZone += ce.fA;
                            }

                            foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                            {
                                pRPFs = fs.ResultsParameter;
                                pRTSfs = fs.GetResultsForFs(pZone.strObjectID);
                                // Windows add fH_T_D in full to both sums and fH_T_iu in the same
                                // way as the element, using the parent's fFx; they have no fH_T_s
                                // term.
                                if ((fs.enumEnEV09FenestrationSystemType != (short)EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined) && (fs.enumEnEV09FenestrationSystemType != (short)EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV))
                                {
                                    tmpHt18599 += pRTSfs.Heating.fH_T_D;
                                    tmpHtFX += pRTSfs.Heating.fH_T_D;

                                    tmpHt18599 += pRTSfs.Heating.fH_T_iu;
                                    tmpHtFX += fFx * pRTSfs.Heating.fH_T_iu;

                                    tmpSumAZone += fs.fA;

                                }
                            }
                        }
                    }

                    // Zone values are written only when the counted area exceeds 0.0001, so a zone
                    // without counted area leaves these fields unchanged and avoids a division by
                    // zero.
                    if (tmpSumAZone > 0.0001f)
                    {
                        pZone.ResultsParameterZone.fH_T_rel_18599 = tmpHt18599 / tmpSumAZone;
                        pZone.ResultsParameterZone.fH_T_rel_IncludingFX = tmpHtFX / tmpSumAZone;
                    }
                    // tmpSumHtZone collects the counted area of all zones and is the building
                    // divisor below.
                    tmpSumHtZone += tmpSumAZone;
                    tmpSumHt18599Building += tmpHt18599;
                    tmpSumHtFXBuilding += tmpHtFX;
                }
            }

            // Building values divide the sums, fH_T_WB included, by the total area, again only
            // above 0.0001: fH_T_WB 20 plus coefficients 180 over 400 m² gives 0.5.
            if (tmpSumHtZone > 0.0001f)
            {
                pBuilding.ResultsParameterBuilding.fH_T_rel_18599 = tmpSumHt18599Building / tmpSumHtZone;
                pBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX = tmpSumHtFXBuilding / tmpSumHtZone;
            }
        }
        #region Battery

        /// <summary>
        /// calculates the battery default values
        /// can be reimplemented if there is a different calculation required
        /// </summary>
        /// <param name="pBuilding">Building calculated</param>
        /// <param name="pElInBuilding">contains value from an optional simulation, should be null if not given</param>
        protected internal override void CalculateBatteryDefaults(DIN18599Building pBuilding, P0MonthlyValue pElInBuilding = null)
        {
            // When bIsForBEG21 is set, no battery defaults are computed; otherwise the base
            // calculation runs with the optional simulation values.
            if (pBuilding.ResultsGEG20.bIsForBEG21)
                return;
            base.CalculateBatteryDefaults(pBuilding, pElInBuilding);
        }
        protected internal override void CalculateBattery(DIN18599Building pBuilding)
        {
            // The same gate applies to the battery calculation itself, so both steps are skipped
            // together for such buildings.
            if (pBuilding.ResultsGEG20.bIsForBEG21)
                return;
            base.CalculateBattery(pBuilding);
        }
        #endregion
    }
}
