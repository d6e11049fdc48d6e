/*
 * Accumulates life-cycle impact figures (PENRT and GWP) for a building into result sets and
 * per-item calculation records. It also derives the maximum permitted reference values the
 * building is compared against. The B1, B6_1, B6_2, B6_3 and product methods add their
 * contributions into a ResultSetLCA and, where given, into an LCACalculationData that keeps the
 * item's own running totals. CalculateImpactEnergyDemandB6 then combines the B6 parts, so it has
 * to run after them. CalculateRequiredMaximumImpactsNonResidentialBuildings fills the reference
 * building by calling the ambition-level, material, PV and reduction-factor helpers in turn, while
 * the residential variant sets its limits directly from floor area. Most methods add with += to
 * the values they are handed, so callers decide when those values start from zero.
 */
using DIN18599DataModel.LCA;
using System.Collections.Generic;
using System;
using static DIN18599DataModel.LCA.LCAEnums;
using CalreBex.DataModel.Database;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599EventHandling;

namespace CalreBex.Calculation
{
    /// <summary>
    /// Holds no state of its own; every result lives in the objects passed in, so one instance can
    /// serve any number of buildings.
    /// </summary>
    public class CalculateImpact
    {
        /// <summary>
        /// Adds each cooling fluid's B1 GWP into lResults; PENRT and any per-item totals are left
        /// unchanged. The leakage rate is multiplied by 50, while recycling is weighted by the
        /// fluid's replacement count. For example, leakage 0.02, recycling 0.1, 1 replacement, 5 kg
        /// and GWP100 2000 give (1.0 + 0.1) * 5 * 2000 = 11000. An empty list adds nothing.
        /// </summary>
        public void CalculateImpactB1(ResultSetLCA lResults, List<LCACoolingFluids> listCoolingFluids)
        {
            foreach (LCACoolingFluids lCC in listCoolingFluids)
            {
                lResults.GWP.B1 += ((lCC.fLeckageRate * 50.0f) + (lCC.fRecyclingRate * lCC.fReplacements)) * lCC.fAmountInKG * lCC.fGWP100; // from 003_2022_12_05_Calculation-document_cycing-and-leakage-rates_De_DIN_v3.docx  
            }
        }

        /// <summary>
        /// Adds the B6_1 share for one dataset to both the building-wide result and lcaCalcData's
        /// own totals. The quantity used depends on whether the dataset id text begins with the
        /// annotated electrical dataset id. The electrical dataset takes the building's whole B6_1
        /// electrical final energy; any other dataset takes lcaCalcData.fAmount.
        /// </summary>
        public void CalculateImpactEnergyDemandB6_1(ResultsLCABuilding lResultsLCA, ResultSetLCA lResults, DBRechenwerttabelle rechenwert, DBRechenwerttabelleWithAnnotations rechenwertWithAnnotations, LCACalculationData lcaCalcData)
        {
            // The test is a plain prefix match on the id's string form, so any id that starts with
            // DatasetID_Electrical counts as electrical.
            if (rechenwert.id.ToString().StartsWith(rechenwertWithAnnotations.DatasetID_Electrical))
            {
                // The same product goes into the result set and into the per-item totals, so the
                // two stay in step.
                lResults.PENRT.B6_1 += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 * (rechenwert.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ 
                lcaCalcData.fPENRT += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 * (rechenwert.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ 
                lResults.GWP.B6_1 += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 * rechenwert.impactIndicators_GWP.B6;                    // from kWh to kg
                lcaCalcData.fGWP += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 * rechenwert.impactIndicators_GWP.B6;                    // from kWh to kg
            }
            else
            {
                // For example, fAmount 1000 with a B6 PENRT factor of 3.6 adds 1000 to PENRT.B6_1
                // and the same figure to lcaCalcData.fPENRT.
                lResults.PENRT.B6_1 += lcaCalcData.fAmount * (rechenwert.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ
                lcaCalcData.fPENRT += lcaCalcData.fAmount * (rechenwert.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ 
                lResults.GWP.B6_1 += lcaCalcData.fAmount * rechenwert.impactIndicators_GWP.B6;                    // from kWh to kg
                lcaCalcData.fGWP += lcaCalcData.fAmount * rechenwert.impactIndicators_GWP.B6;                    // from kWh to kg
            }
        }

        /// <summary>
        /// Adds B6_2 from the building's electrical final energy, depending on the type flags in
        /// pBuilding.ResultsParameterBuilding. A building with neither flag set leaves every value
        /// untouched.
        /// </summary>
        public void CalculateImpactEnergyDemandB6_2(DIN18599Building pBuilding, ResultSetLCA lResults, DBRechenwerttabelle rechenwertElectricity, LCACalculationData lcaCalcData)
        {
            if (pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding)
            {
                // Priced with the electricity dataset passed in, whatever dataset the item itself
                // uses.
                lResults.PENRT.B6_2 += pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ
                lcaCalcData.fPENRT += pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ              
                lResults.GWP.B6_2 += pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2 * rechenwertElectricity.impactIndicators_GWP.B6;                    // from kWh to kg
                lcaCalcData.fGWP += pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2 * rechenwertElectricity.impactIndicators_GWP.B6;                    // from kWh to kg              
            }
            // For a purely residential building, B6_2 is overwritten with zero, discarding
            // anything accumulated earlier, and the per-item totals stay as they were.
            if (pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding)
            {
                lResults.PENRT.B6_2 = 0.0f;
                lcaCalcData.fPENRT += 0.0f;
                lResults.GWP.B6_2 = 0.0f;
                lcaCalcData.fGWP += 0.0f;
            }
        }

        /// <summary>
        /// Adds B6_3 unconditionally, using the same electricity factors as B6_1 and B6_2, to both
        /// the result set and the per-item totals.
        /// </summary>
        public void CalculateImpactEnergyDemandB6_3(ResultsLCABuilding lResultsLCA, ResultSetLCA lResults, DBRechenwerttabelle rechenwertElectricity, LCACalculationData lcaCalcData)
        {
            lResults.PENRT.B6_3 += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ
            lcaCalcData.fPENRT += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f);// from kWh to MJ      
            lResults.GWP.B6_3 += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3 * rechenwertElectricity.impactIndicators_GWP.B6;                    // from kWh to kg
            lcaCalcData.fGWP += lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3 * rechenwertElectricity.impactIndicators_GWP.B6;                    // from kWh to kg      
        }

        /// <summary>
        /// Combines the B6 parts into the B6 total, so it must run after the B6_1, B6_2 and B6_3
        /// methods have added their shares. The self-used figures are assigned rather than added,
        /// so they reflect only the latest call, while B6 itself is accumulated.
        /// </summary>
        public void CalculateImpactEnergyDemandB6(ResultsLCABuilding lResultsLCA, ResultSetLCA lResults, DBRechenwerttabelle rechenwertElectricity)
        {
            lResults.PENRT.ElectricalEnergy_SelfUsed = (lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f));// from kWh to MJ
            lResults.GWP.ElectricalEnergy_SelfUsed = (lResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite * rechenwertElectricity.impactIndicators_GWP.B6);  // from kWh to kg

            // Self-used on-site electricity is subtracted from the sum. For example, B6_1 100,
            // B6_2 20, B6_3 10 and self-used 30 add 100 to PENRT.B6. Calling this twice adds the
            // sum a second time.
            lResults.PENRT.B6 += (lResults.PENRT.B6_1 + lResults.PENRT.B6_2 + lResults.PENRT.B6_3 - lResults.PENRT.ElectricalEnergy_SelfUsed);// from kWh to MJ
            lResults.GWP.B6 += (lResults.GWP.B6_1 + lResults.GWP.B6_2 + lResults.GWP.B6_3 - lResults.GWP.ElectricalEnergy_SelfUsed);// from kWh to kg
        }

        /// <summary>
        /// Adds one product's A1_3, C3, C4, B4 and D1 contributions to lResults and, except for D1,
        /// to calcData's own PENRT and GWP totals. It also writes back into calcData the
        /// replacement count, scaled amount, weight, UUID and the renewable-mass flag, so calcData
        /// is both input and output.
        /// </summary>
        public void CalculateImpactProducts(ResultSetLCA lResults, DBRechenwerttabelle rechenwert, LCACalculationData calcData, Boolean pResetValuesBeforeAdding)
        {
            // Without a dataset nothing is changed, not even the replacement count in calcData.
            if (rechenwert == null)
                return;

            // Derived from the item's lifetime within 50 years; see GetReplaceIn50a.
            float fNumberOfReplacements = GetReplaceIn50a(calcData);
            // The value is already a whole number no larger than 50, so the short cast loses
            // nothing.
            calcData.sNumberOfReplacements = (short)fNumberOfReplacements;


            //correction for user-defined thickness
            float fFactor = 1.0f;
            // Scales the amount when both thicknesses are positive. For example, an item thickness
            // of 0.24 against a defined 0.12 gives a factor of 2 and doubles fAmount. The change
            // is made to calcData.fAmount itself, so each call on the same record multiplies it
            // again.
            if (rechenwert.definedThickness > 0.00001f && calcData.fThickness > 0.00001f)
            {
                fFactor = calcData.fThickness / rechenwert.definedThickness;
                // A ratio this small falls back to 1, leaving the amount as it is.
                if (fFactor < 0.00001f)
                {
                    fFactor = 1.0f;
                }
                calcData.fAmount *= fFactor;
            }
            // Weight comes from volume and density and is not affected by the thickness factor
            // above.
            calcData.fWeight = (calcData.fVolume * rechenwert.density);

            // When false, the per-item totals keep what earlier calls added, letting several
            // datasets build up one record.
            if (pResetValuesBeforeAdding)
            {
                calcData.ResetGWPPENRT();
            }

            calcData.strUUID = rechenwert.UUID;
            // Set only when the A1_3 PENRT factor exceeds 0.01, so zero or negative factors leave
            // the item out of that mass.
            calcData.IsConsideredForBuildingMassOfRenewableRawMaterials = rechenwert.impactIndicators_PENRT.A1_3 > 0.01f;

            // Every indicator below is multiplied by the already scaled fAmount, so the thickness
            // correction reaches all modules.
            lResults.PENRT.A1_3 += (calcData.fAmount * rechenwert.impactIndicators_PENRT.A1_3 / 3.6f);// from kWh to MJ
            calcData.fPENRT += (calcData.fAmount * rechenwert.impactIndicators_PENRT.A1_3 / 3.6f);// from kWh to MJ

            lResults.PENRT.C3 += (calcData.fAmount * rechenwert.impactIndicators_PENRT.C3 / 3.6f);// from kWh to MJ
            calcData.fPENRT += (calcData.fAmount * rechenwert.impactIndicators_PENRT.C3 / 3.6f);// from kWh to MJ

            lResults.PENRT.C4 += (calcData.fAmount * rechenwert.impactIndicators_PENRT.C4 / 3.6f);// from kWh to MJ
            calcData.fPENRT += (calcData.fAmount * rechenwert.impactIndicators_PENRT.C4 / 3.6f);// from kWh to MJ

            // B4 repeats the production and end-of-life figures once per replacement. For example,
            // amount 10, factors A1_3 5, C3 1, C4 0.5 and 2 replacements give (50 + 10 + 5) * 2 /
            // 3.6 ≈ 36.1. With zero replacements nothing is added.
            lResults.PENRT.B4 += ((calcData.fAmount * rechenwert.impactIndicators_PENRT.A1_3 + calcData.fAmount * rechenwert.impactIndicators_PENRT.C3 + calcData.fAmount * rechenwert.impactIndicators_PENRT.C4) * fNumberOfReplacements / 3.6f);// from kWh to MJ
            calcData.fPENRT += ((calcData.fAmount * rechenwert.impactIndicators_PENRT.A1_3 + calcData.fAmount * rechenwert.impactIndicators_PENRT.C3 + calcData.fAmount * rechenwert.impactIndicators_PENRT.C4) * fNumberOfReplacements / 3.6f);// from kWh to MJ

            // D1 goes into the result set only and is not part of calcData.fPENRT.
            lResults.PENRT.D1 += (calcData.fAmount * rechenwert.impactIndicators_PENRT.D1 / 3.6f);// from kWh to MJ
            
            lResults.GWP.A1_3 += (calcData.fAmount * rechenwert.impactIndicators_GWP.A1_3);       // from kWh to kg
            calcData.fGWP += (calcData.fAmount * rechenwert.impactIndicators_GWP.A1_3);       // from kWh to kg

            lResults.GWP.C3 += (calcData.fAmount * rechenwert.impactIndicators_GWP.C3);       // from kWh to kg
            calcData.fGWP += (calcData.fAmount * rechenwert.impactIndicators_GWP.C3);       // from kWh to kg

            lResults.GWP.C4 += (calcData.fAmount * rechenwert.impactIndicators_GWP.C4);       // from kWh to kg
            calcData.fGWP += (calcData.fAmount * rechenwert.impactIndicators_GWP.C4);       // from kWh to kg

            lResults.GWP.B4 += ((calcData.fAmount * rechenwert.impactIndicators_GWP.A1_3 + calcData.fAmount * rechenwert.impactIndicators_GWP.C3 + calcData.fAmount * rechenwert.impactIndicators_GWP.C4) * fNumberOfReplacements);// from kWh to kg
            calcData.fGWP += ((calcData.fAmount * rechenwert.impactIndicators_GWP.A1_3 + calcData.fAmount * rechenwert.impactIndicators_GWP.C3 + calcData.fAmount * rechenwert.impactIndicators_GWP.C4) * fNumberOfReplacements);// from kWh to kg

            // As with PENRT, D1 is kept out of calcData.fGWP.
            lResults.GWP.D1 += (calcData.fAmount * rechenwert.impactIndicators_GWP.D1);       // from kWh to kg

        }

        /// <summary>
        /// Returns how many times an item is replaced within 50 years. A positive design lifetime
        /// takes precedence over iTechnicalLifetime. Otherwise the plain lifetime is used, and a
        /// value below 1 yields 0.
        /// </summary>
        public float GetReplaceIn50a(LCACalculationData pCalcData)
        {
            if (pCalcData.iTechnicalLifetime_design > 0)
            {
                if (pCalcData.iTechnicalLifetime_design < 1)
                    return 0.0f;

                // A lifetime of exactly 50 needs no replacement, and 5 gives 9 rather than the 10
                // the division would yield.
                if (pCalcData.iTechnicalLifetime_design == 50)
                    return 0.0f;
                if (pCalcData.iTechnicalLifetime_design == 5)
                    return 9.0f;


                // Other lifetimes round down: 20 gives floor(2.5) = 2, 30 gives 1, and anything
                // above 50 gives 0.
                return (float)Math.Floor(50.0f / pCalcData.iTechnicalLifetime_design);
            }

            if (pCalcData.iTechnicalLifetime < 1)
                return 0.0f;
            if (pCalcData.iTechnicalLifetime == 50)
                return 0.0f;
            if (pCalcData.iTechnicalLifetime == 5)
                return 9.0f;

            // The same rule applied to the plain lifetime, e.g. 10 gives 5.
            return (float)Math.Floor(50.0f / pCalcData.iTechnicalLifetime);
        }

        /// <summary>
        /// Builds the non-residential reference limits in theResultsReferenceBuilding. The helpers
        /// run first because the totals below add B6 to the A_C requirements they accumulate. Those
        /// helpers add with +=, so repeated calls on the same lResults add the area and PV terms
        /// again.
        /// </summary>
        public void CalculateRequiredMaximumImpactsNonResidentialBuildings(DIN18599Building pBuildingAsIs, EventHandling pEventHandling, AdditionalInputLCA pAdditionalInputLCA, ResultsLCABuilding lResults, DBRechenwerttabelle rechenwertElectricity, DBRechenwerttabelle rechenwertGas)
        {
            // A level of NotSet only raises an error here; the calculation below still continues.
            SetAmbitionLevel(pBuildingAsIs, pEventHandling, pAdditionalInputLCA, lResults.theResultsReferenceBuilding);
            GetRequiredMaximumImpactMaterialsAndTechnicalUnits(pAdditionalInputLCA, lResults);
            GetRequiredMaximumImpactPV(pAdditionalInputLCA, lResults);
            // The factor applies only to B6_1 and the other-energy term; B6_2 and B6_3 are taken
            // at full value.
            float fReductionFactor = GetReductionFactor(pBuildingAsIs, pAdditionalInputLCA);

            // Reference B6 values are annual figures scaled to 50 years and assigned with =,
            // replacing earlier values. For example, 10000 kWh with a GWP factor of 0.4 and a
            // reduction of 0.45 gives 10000 * 0.4 * 0.45 * 50 = 90000.
            lResults.theResultsReferenceBuilding.PENRT.B6_1 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f) * fReductionFactor) * 50.0f;    // 3.6 from kWh to MJ, 50 years
            lResults.theResultsReferenceBuilding.GWP.B6_1 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1 * rechenwertElectricity.impactIndicators_GWP.B6 * fReductionFactor) * 50.0f;            // 1 kWh * kg/kWh, 50 years
            // The ingoing demand of other energy sources is priced with the gas dataset and added
            // into the same B6_1 figure.
            lResults.theResultsReferenceBuilding.PENRT.B6_1 += (lResults.theResultsReferenceBuilding.fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand * (rechenwertGas.impactIndicators_PENRT.B6 / 3.6f) * fReductionFactor) * 50.0f;    // 3.6 from kWh to MJ, 50 years
            lResults.theResultsReferenceBuilding.GWP.B6_1 += (lResults.theResultsReferenceBuilding.fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand * rechenwertGas.impactIndicators_GWP.B6 * fReductionFactor) * 50.0f;            // 1 kWh * kg/kWh, 50 years

            lResults.theResultsReferenceBuilding.PENRT.B6_2 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_2 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f)) * 50.0f;
            lResults.theResultsReferenceBuilding.GWP.B6_2 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_2 * rechenwertElectricity.impactIndicators_GWP.B6) * 50.0f;

            lResults.theResultsReferenceBuilding.PENRT.B6_3 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_3 * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f)) * 50.0f;
            lResults.theResultsReferenceBuilding.GWP.B6_3 = (lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_3 * rechenwertElectricity.impactIndicators_GWP.B6) * 50.0f;

            // On-site produced and used electricity is subtracted at the electricity factor over
            // 50 years, without the reduction factor.
            lResults.theResultsReferenceBuilding.PENRT.B6 = (lResults.theResultsReferenceBuilding.PENRT.B6_1 + lResults.theResultsReferenceBuilding.PENRT.B6_2 + lResults.theResultsReferenceBuilding.PENRT.B6_3 - lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite * (rechenwertElectricity.impactIndicators_PENRT.B6 / 3.6f) * 50.0f);// from kWh to MJ
            lResults.theResultsReferenceBuilding.GWP.B6 = (lResults.theResultsReferenceBuilding.GWP.B6_1 + lResults.theResultsReferenceBuilding.GWP.B6_2 + lResults.theResultsReferenceBuilding.GWP.B6_3 - lResults.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite * rechenwertElectricity.impactIndicators_GWP.B6 * 50.0f);// from kWh to kg

            // Each total is the A_C requirement plus the reference B6; the D1 requirements are not
            // part of it.
            lResults.theResultsReferenceBuilding.GWP.requirement_Plus_total = lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C + lResults.theResultsReferenceBuilding.GWP.B6;
            lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_total = lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C + lResults.theResultsReferenceBuilding.PENRT.B6;
            lResults.theResultsReferenceBuilding.GWP.requirement_Premium_total = lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C + lResults.theResultsReferenceBuilding.GWP.B6;
            lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_total = lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C + lResults.theResultsReferenceBuilding.PENRT.B6;

            // The Total fields mirror the requirement totals for both levels.
            lResults.theResultsReferenceBuilding.GWP.Total_Premium = lResults.theResultsReferenceBuilding.GWP.requirement_Premium_total;
            lResults.theResultsReferenceBuilding.PENRT.Total_Premium = lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_total;
            lResults.theResultsReferenceBuilding.GWP.Total_Plus = lResults.theResultsReferenceBuilding.GWP.requirement_Plus_total;
            lResults.theResultsReferenceBuilding.PENRT.Total_Plus = lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_total;
        }

        /// <summary>
        /// Sets residential reference limits from floor area alone, with no operational B6 part, so
        /// each total equals its A_C value. Values are assigned, not added, so repeated calls give
        /// the same result.
        /// </summary>
        public void CalculateRequiredMaximumImpactsResidentialBuildings(AdditionalInputLCA pAdditionalInputLCA, ResultsLCABuilding lResults)
        {
            // Area times 50 years. For example, an area of 100 gives 5000, so the Plus limits are
            // 96 * 5000 = 480000 PENRT and 24 * 5000 = 120000 GWP, and the Premium limits are
            // 320000 and 100000.
            float fReferenceHousingArea50 = 50.0f * pAdditionalInputLCA.fArea_nrf;

            lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C = 96.0f * fReferenceHousingArea50;
            lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C = 24.0f * fReferenceHousingArea50;
            lResults.theResultsReferenceBuilding.GWP.requirement_Plus_total = lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C;
            lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_total = lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C;

            lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C = 64.0f * fReferenceHousingArea50;
            lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C = 20.0f * fReferenceHousingArea50;
            lResults.theResultsReferenceBuilding.GWP.requirement_Premium_total = lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C;
            lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_total = lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C;


            lResults.theResultsReferenceBuilding.GWP.Total_Premium = lResults.theResultsReferenceBuilding.GWP.requirement_Premium_total;
            lResults.theResultsReferenceBuilding.PENRT.Total_Premium = lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_total;
            lResults.theResultsReferenceBuilding.GWP.Total_Plus = lResults.theResultsReferenceBuilding.GWP.requirement_Plus_total;
            lResults.theResultsReferenceBuilding.PENRT.Total_Plus = lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_total;
        }

        /// <summary>
        /// New buildings get 0.45 whatever the level; existing buildings get 0.9 for Plus and 0.6
        /// for Premium. An existing building with any other level keeps 0, which removes the B6_1
        /// reference terms entirely.
        /// </summary>
        public float GetReductionFactor(DIN18599Building pBuildingAsIs, AdditionalInputLCA pAdditionalInputLCA)
        {
            float fReductionFactor = 0.0f;

            if (pBuildingAsIs.InputEnEV.bIsExistingBuilding == false) //new residential or non-residential building
            {
                fReductionFactor = 0.45f;
            }
            else
            {
                if (pAdditionalInputLCA.enumLevelOfRequirement == LevelQNG.Plus)
                {
                    fReductionFactor = 0.9f;
                }
                if (pAdditionalInputLCA.enumLevelOfRequirement == LevelQNG.Premium)
                {
                    fReductionFactor = 0.6f;
                }
            }

            return fReductionFactor;
        }

        /// <summary>
        /// Adds the PV allowance equally to the A_C requirements of both levels when the reference
        /// building has a peak output.
        /// </summary>
        public void GetRequiredMaximumImpactPV(AdditionalInputLCA pAdditionalInputLCA, ResultsLCABuilding lResults)
        {
            SetkWPeakPVReferenceBuilding(pAdditionalInputLCA, lResults);

            // For example, 10 kWp adds 292 * 10 * 0.4 = 1168 to each PENRT requirement and 81.4 *
            // 10 * 0.4 = 325.6 to each GWP requirement. At or below 0.001 nothing is added.
            if (lResults.theResultsReferenceBuilding.fKWPeakPV > 0.001f)
            {
                lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (292.0f * lResults.theResultsReferenceBuilding.fKWPeakPV * 0.4f);
                lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (81.4f * lResults.theResultsReferenceBuilding.fKWPeakPV * 0.4f);

                lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (292.0f * lResults.theResultsReferenceBuilding.fKWPeakPV * 0.4f);
                lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (81.4f * lResults.theResultsReferenceBuilding.fKWPeakPV * 0.4f);
            }
        }

        /// <summary>
        /// Adds per-area limits for every building usage according to its class, each multiplied by
        /// the usage's area and by 50 years. Plus and Premium both receive values in a single pass.
        /// The D1 limits are negative, so they lower those totals.
        /// </summary>
        public void GetRequiredMaximumImpactMaterialsAndTechnicalUnits(AdditionalInputLCA pAdditionalInputLCA, ResultsLCABuilding lResults)
        {
            float fArea = 0.0f;
            foreach (LCAUsage u in pAdditionalInputLCA.BuildingUsages)
            {
                fArea += u.fArea;

                switch (u.enumClass)
                {
                    case (LCAClass.K1):
                        // For example, a K1 usage of area 1000 adds 35.6 * 1000 * 50 = 1780000 to
                        // the Plus PENRT A_C limit and -7.8 * 1000 * 50 = -390000 to its D1 limit.
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (35.6f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-7.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (12.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-2.4f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (30.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-13.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (9.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-3.5f * u.fArea * 50.0f);
                        break;
                    case (LCAClass.K2):
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (37.2f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-8.2f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (12.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-2.5f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (32.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-14.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (10.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-3.8f * u.fArea * 50.0f);
                        break;
                    case (LCAClass.K3):
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (39.6f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-8.7f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (13.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-2.7f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (34.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-15.7f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (11.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-4.0f * u.fArea * 50.0f);
                        break;
                    case (LCAClass.K4):
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (26.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-5.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (9.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-1.8f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (22.7f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-10.3f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (7.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-2.8f * u.fArea * 50.0f);
                        break;
                    case (LCAClass.K5):
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (30.6f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-6.7f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (10.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-2.1f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (27.7f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-12.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (9.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-3.2f * u.fArea * 50.0f);
                        break;
                    // K6 shares its factors with any class not listed above.
                    case (LCAClass.K6):
                    default:
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_A_C += (28.1f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Plus_D1 += (-6.2f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_A_C += (10.5f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Plus_D1 += (-2.1f * u.fArea * 50.0f);

                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_A_C += (26.1f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.PENRT.requirement_Premium_D1 += (-11.8f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_A_C += (9.0f * u.fArea * 50.0f);
                        lResults.theResultsReferenceBuilding.GWP.requirement_Premium_D1 += (-3.2f * u.fArea * 50.0f);
                        break;
                }
            }
        }

        /// <summary>
        /// Sets the ambition level on the reference result set. With level NotSet, it reports error
        /// 48 through pEventHandling, if one is given, and returns without touching
        /// enumAmbitionLevel.
        /// </summary>
        public void SetAmbitionLevel(DIN18599Building pBuildingAsIs, EventHandling pEventHandling, AdditionalInputLCA theAdditionalInput, ResultSetLCA lResults)
        {
            if (theAdditionalInput.enumLevelOfRequirement == LevelQNG.NotSet)
            {
                pEventHandling?.TriggerErrorAndGetDescriptionFromErrorCode((short)48, "QNG_Error_0003", true);
                return;
            }

            // Only a new building at level Plus reaches AmbitionLevel1; new buildings at any other
            // level and every existing building get AmbitionLevel2.
            if (pBuildingAsIs.InputEnEV.bIsExistingBuilding == false)
            {
                if (theAdditionalInput.enumLevelOfRequirement == LevelQNG.Plus)
                    lResults.enumAmbitionLevel = AmbitionLevel.AmbitionLevel1;
                else
                    lResults.enumAmbitionLevel = AmbitionLevel.AmbitionLevel2;
            }
            else
            {
                lResults.enumAmbitionLevel = AmbitionLevel.AmbitionLevel2;
            }
        }

        /// <summary>
        /// Derives the reference peak output from half the horizontal roof area divided by 5.5,
        /// e.g. 110 gives 110 * 0.5 / 5.5 = 10. With no positive roof area, fKWPeakPV is not
        /// written and keeps whatever it already held.
        /// </summary>
        public void SetkWPeakPVReferenceBuilding(AdditionalInputLCA theAdditionalInput, ResultsLCABuilding lResults)
        {

            if (theAdditionalInput.fA_RoofHorizontalArea > 0.0f)
            {
                lResults.theResultsReferenceBuilding.fKWPeakPV = (theAdditionalInput.fA_RoofHorizontalArea * 0.5f) / 5.5f;
            }
        }



    }
}
