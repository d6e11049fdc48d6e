/*
 * Computes primary energy and CO2 results for an existing building and its reference building,
 * zone by zone, then combines them into building-level values. Each zone that has a user profile
 * and is heated or cooled goes to the inherited non-residential or residential calculator,
 * followed by the matching final-energy and CO2 step. The original building's zones receive the
 * Q_p_exist totals and the reference building's zones the Q_p_max totals. Sums are formed only
 * after each loop. After that come the PV flag, the district step, the CO2 roll-up and
 * CopyResultsGEG20, in that order.
 */
namespace TalveLio
{
    using DIN18599DataModel.P0GeneralModel;
    using BeldeRen;

    internal class ReducedReferenceEnergyBalance : ResultsCalculatorGEG20
    {
        /// <summary>
        /// Keeps its own reference to the interfaces as well as passing them to the base class.
        /// </summary>
        internal ReducedReferenceEnergyBalance(BeldeRen.AdditionalInterfaces additionalInterfaces) : base(additionalInterfaces)
        {
            this.theAdditionalInterfaces = additionalInterfaces;
        }

        internal override void GetPrimaryEnergyExistAndRef_EnEV(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding, bool pForExistingBuilding, bool bIsSimplifiedCalculation, string pESrcIDSafedBeforeRestore, bool pWithOverrulingByKfW)
        {
            foreach (P0Zone zone in pOriginalBuilding.Zones.Values)
            {
                // Zones without a user profile, and zones that are neither heated nor cooled, add
                // nothing to any total.
                if (((zone.BoundaryCondition.UserProfile != null) && !zone.ResultsParameterZone.IsNeitherHeatedNorCooled))
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.CalculatePrimaryEnergy(pOriginalBuilding, false, pOriginalBuilding.ResultsGEG20, pOriginalBuilding.ResultsGEG20.Q_p_exist, pOriginalBuilding.ResultsGEG20.NonResidential, pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist, zone, zone.PrimaryEnergyNonRenewable, zone.ResultsEnEV13, pForExistingBuilding, bIsSimplifiedCalculation, pWithOverrulingByKfW);
                        this.fillResultsForFinalEnergyAndCo2_OriginalBuilding(pOriginalBuilding, zone, pOriginalBuilding.ResultsGEG20.NonResidential);
                    }
                    else
                    {
                        this.CalculatePrimaryEnergy_Residential(pOriginalBuilding, false, pOriginalBuilding.ResultsGEG20, pOriginalBuilding.ResultsGEG20.Q_p_exist, pOriginalBuilding.ResultsGEG20.Residential, pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist, zone, zone.PrimaryEnergyNonRenewable, zone.ResultsEnEV13, pForExistingBuilding, pWithOverrulingByKfW);
                        this.fillResultsForFinalEnergyAndCo2_Residential_OriginalBuilding(pOriginalBuilding, zone, pOriginalBuilding.ResultsGEG20.Residential);
                    }
                }
            }
            // AddUp runs once, after every zone has been passed in, for the building total and for
            // each usage total.
            pOriginalBuilding.ResultsGEG20.Q_p_exist.AddUp();
            pOriginalBuilding.ResultsGEG20.NonResidential.Q_p_exist.AddUp();
            pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.AddUp();
            foreach (P0Zone zone in pReferenceBuilding.Zones.Values)
            {
                // Unlike the loop over the original building, this loop also skips reference zones
                // flagged bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5.
                if ((((zone.BoundaryCondition.UserProfile != null) && !zone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5) && !zone.ResultsParameterZone.IsNeitherHeatedNorCooled))
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.CalculatePrimaryEnergy(pReferenceBuilding, true, pReferenceBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20.Q_p_max, pReferenceBuilding.ResultsGEG20.NonResidential, pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max, zone, zone.PrimaryEnergyNonRenewable, zone.ResultsEnEV13, pForExistingBuilding, bIsSimplifiedCalculation, pWithOverrulingByKfW);
                        this.fillResultsForFinalEnergyAndCo2_ReferenceBuilding(pReferenceBuilding, zone, pReferenceBuilding.ResultsGEG20.NonResidential);
                    }
                    else
                    {
                        this.CalculatePrimaryEnergy_Residential(pReferenceBuilding, true, pReferenceBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20.Q_p_max, pReferenceBuilding.ResultsGEG20.Residential, pReferenceBuilding.ResultsGEG20.Residential.Q_p_max, zone, zone.PrimaryEnergyNonRenewable, zone.ResultsEnEV13, pForExistingBuilding, pWithOverrulingByKfW);
                        this.fillResultsForFinalEnergyAndCo2_Residential_ReferenceBuilding(pReferenceBuilding, zone, pOriginalBuilding.ResultsGEG20.Residential);
                    }
                }
            }
            pReferenceBuilding.ResultsGEG20.Q_p_max.AddUp();
            pReferenceBuilding.ResultsGEG20.NonResidential.Q_p_max.AddUp();
            pReferenceBuilding.ResultsGEG20.Residential.Q_p_max.AddUp();
            // Both PV flags are set before CalculateQuartierParagraph45 and the copy below run.
            pOriginalBuilding.ResultsGEG20.Residential.PVResults.bUseDetailedMethod = true;
            pOriginalBuilding.ResultsGEG20.NonResidential.PVResults.bUseDetailedMethod = true;
            this.CalculateQuartierParagraph45(pOriginalBuilding);
            // The building's fQ_p_exist is taken from the residential Q_p_exist total.
            pOriginalBuilding.ResultsGEG20.fQ_p_exist = pOriginalBuilding.ResultsGEG20.Residential.Q_p_exist.fValue;
            pOriginalBuilding.ResultsGEG20.Residential.fCO2_exist = pOriginalBuilding.ResultsGEG20.Residential.CO2_tot.fValue;
            // The building CO2 value starts as the residential share, and the non-residential
            // share is added to it further down. For example, residential 20 and non-residential
            // 30 give fCO2_exist = 50.
            pOriginalBuilding.ResultsGEG20.fCO2_exist = pOriginalBuilding.ResultsGEG20.Residential.fCO2_exist;
            // The reference building's residential CO2 maximum is read from the original
            // building's CO2_tot_Reference result.
            pReferenceBuilding.ResultsGEG20.Residential.fCO2_max = pOriginalBuilding.ResultsGEG20.Residential.CO2_tot_Reference.fValue;
            pReferenceBuilding.ResultsGEG20.fCO2_max = pReferenceBuilding.ResultsGEG20.Residential.fCO2_max;
            // This adds rather than assigns, so any value already in the non-residential field
            // stays part of the sum.
            pOriginalBuilding.ResultsGEG20.NonResidential.fCO2_exist += pOriginalBuilding.ResultsGEG20.NonResidential.CO2_Exist.fValue;
            pOriginalBuilding.ResultsGEG20.fCO2_exist += pOriginalBuilding.ResultsGEG20.NonResidential.fCO2_exist;
            pReferenceBuilding.ResultsGEG20.NonResidential.fCO2_max += pReferenceBuilding.ResultsGEG20.NonResidential.CO2_Reference.fValue;
            pReferenceBuilding.ResultsGEG20.fCO2_max += pReferenceBuilding.ResultsGEG20.NonResidential.fCO2_max;
            // Runs last, once every original and reference field above has been filled.
            this.CopyResultsGEG20(pOriginalBuilding.ResultsGEG20, pReferenceBuilding.ResultsGEG20, pOriginalBuilding.ResultsGEG20.Residential, pReferenceBuilding.ResultsGEG20.Residential, pOriginalBuilding.ResultsGEG20.NonResidential, pReferenceBuilding.ResultsGEG20.NonResidential);
        }

        /// <summary>
        /// Fixed factor of 0.55 for the notional building, in place of the one the base class
        /// supplies.
        /// </summary>
        private protected override float GetReductionFactorForNotionalBuilding()
        {
            return 0.55f;
        }
        protected override void CalculateBonusForPVAndSubstractFromResults(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding)
        {
        }
    }
}
