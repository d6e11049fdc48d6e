/*
 * Decides whether a building's heat generation meets the GEG 65% renewable-heat rule and stores
 * the outcome in the GEG20 result object taken from the building. CalculateUseOfRenewableEnergies
 * walks every generator of the heating and DHW units. CollectDataOf turns each generator into a
 * GEGResultHeatGenerator record by choosing a type-specific collector from its generation type.
 * CalculateResults then sums the records into total and renewable output, a renewable ratio and a
 * fulfilment grade, and fills either the simple or the detailed report block. A second group of
 * methods builds Supplement2 measure objects (heat pumps, biomass, CHP, solar, district heating,
 * PV, heat recovery, envelope), some of them from a cloned building kept in a field, and
 * calcSupplement2EnEV turns those measures into fulfilment shares that must add up to at least 1.
 */
using System;
using System.Linq;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV.Supplement2;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;
using VelsaNex.GModG26.UseOfRenewableEnergiesGModG26;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;

namespace VelsaNex.GModG26.UseOfRenewableEnergiesGModG26
{
    /// <summary>
    /// This class calculates the share of renewable energies to fulfill the GEG65% rule.
    /// </summary>
    internal class UseOfRenewableEnergiesGModG26
    {
        
        /// <summary>
        /// Interfaces fetched from the kernel once, in the constructor. CollectDataHeatPump uses
        /// their event sink, when one is present, to raise a warning for a heat pump whose energy
        /// source cannot be resolved in the building.
        /// </summary>
        protected AdditionalInterfaces tools;

        /// <summary>
        /// Building given as input. Will be saved as local variable for code readability reason.
        /// </summary>
        protected DIN18599Building localDIN18599Building;
        /// <summary>
        /// Clone of the building given as input. Will be changed to calculate results of inner booleans. No save file!
        /// </summary>
        private DIN18599Building clonedBuildingForIntBoolCalculation;

        /// <summary>
        /// Input values for Supplement 2 to the Energy Saving Ordinance.
        /// </summary>
        protected internal Supplement2Input supplement2InputValues;
        /// <summary>
        /// Result values for Supplement 2 to the Energy Saving Ordinance. The results are saved in the building.
        /// </summary>
        protected Supplement2Result supplement2ResultValues;

        /// <summary>
        /// Residential switch read by the measure collectors for PV, envelope and solar heat. It is
        /// separate from bIsPureResidential, which the 65% path sets from the building's results at
        /// the start of each run.
        /// </summary>
        protected bool bIsResidential;
        /// <summary>
        /// Zone whose geometry supplies the dwelling count for the collector area check in
        /// CollectDataSolarHeat. When it is null, that check is skipped and no area-based solar
        /// measure is added.
        /// </summary>
        protected P0Zone pMainZone;
        /// <summary>
        /// GEG20 result object that CollectDataSolarHeat reads for the reference area fA_N. The
        /// other methods read their results through the building instead of through this field.
        /// </summary>
        protected ResultsGEG20Building ResultsGEG20;
        /// <summary>
        /// Kernel used to run building calculations and to reach event handling and the additional
        /// interfaces, including the error reporting in cloneBuilding.
        /// </summary>
        internal KernelGModG26 kernelGModG26;


        /// <summary>
        /// Per-run flags copied from the building at the start of CalculateUseOfRenewableEnergies.
        /// They choose the reference aperture factors, the direct-electric thresholds, the U-value
        /// divisor and the report flags, so every collector uses the values of the building
        /// currently being evaluated.
        /// </summary>
        private bool bIsPureResidential, bIsNewBuilding;

        /// <summary>
        /// GEG24 block of the current result, cleared at the start of each run. During collection
        /// the collectors add warning keys to it; afterwards CalculateResults fills either its
        /// simple report values or its detailed ones.
        /// </summary>
        private Supplement2ResultsForGEG24 localResultsGEG24;

        /// <summary>
        /// Stores the kernel and fetches its additional interfaces once. The tools field is not
        /// assigned anywhere else in this class, so the kernel must already provide these
        /// interfaces when the object is created.
        /// </summary>
        protected internal UseOfRenewableEnergiesGModG26(KernelGModG26 kernel)
        {
            kernelGModG26 = kernel;
            tools = kernelGModG26.GetAdditionalInterfaces();
        }

        /// <summary>
        /// This function generates a GEG65% calculation only based on the passed input. No sizing results will be taken into account.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        protected internal virtual bool CalculateUseOfRenewableEnergies(DIN18599Building pBuilding)
        {
            // The passed building is read through this local for the whole run. The collectors
            // receive it as a parameter, so it is not read from the class field of the same name.
            DIN18599Building localDIN18599Building = pBuilding;
            

            // Pure-residential status chooses which branch of the GEG20 results (residential or
            // non-residential) receives the output. It also chooses which reference areas and
            // thresholds the collectors use later.
            bIsPureResidential = pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding;
            bIsNewBuilding = !pBuilding.InputEnEV.bIsExistingBuilding;

            // All further writes of this run go to the UseOfRenewableEnergies object of the
            // matching branch, so the outcome is read from the building's GEG20 results
            // afterwards.
            supplement2ResultValues = bIsPureResidential? localDIN18599Building.ResultsGEG20.Residential.UseOfRenewableEnergies
                : localDIN18599Building.ResultsGEG20.NonResidential.UseOfRenewableEnergies;

            // Reset before collecting, because CollectDataOf appends one record per generator and
            // CollectDataDecentralFuel adds to fDA_Kamin with +=. Without the reset, values from
            // an earlier run on the same object would add to this one.
            supplement2ResultValues.Clear();

            // Input flags read from here by CalculateResults and the collectors include the
            // generic, hall-heating, gas and direct-electric exceptions, the acceptance flags for
            // hybrids, district heating and biomass, and the Solar Keymark flag.
            supplement2InputValues = localDIN18599Building.InputEnEV.Supplement2;

            localResultsGEG24 = supplement2ResultValues.ResultsGEG24;
            // The GEG24 block is cleared on its own because it collects warning keys during
            // collection. Afterwards the detailed report adds to it with += sums, which need a
            // fresh start.
            localResultsGEG24.Clear();

            // Heating units are walked first and DHW units second. Each generator of each unit
            // passes through CollectDataOf, which adds at most one record, so the records come out
            // in this unit order.
            foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    CollectDataOf(generator, unit, localDIN18599Building, true);
                }
            }
            foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    CollectDataOf(generator, unit, localDIN18599Building, false);
                }
            }

            // Ergebnisse berechnen
            CalculateResults();
            // Always reports success. The fulfilment outcome is read from the result object, not
            // from this return value.
            return true;
        }

        /// <summary>
        /// Runs the kernel's GModG26 calculation on the given building with error and warning
        /// events switched off, then switches them back on. The order matters: the switch must be
        /// turned off after the calculation so that later calculations report events again.
        /// </summary>
        protected virtual void CalculateBuilding(DIN18599Building pBuilding)
        {
            kernelGModG26.GetEventHandling().SwitchOffErrorsAndWarnings(true);
            kernelGModG26.CalculateForGModG26(pBuilding);
            kernelGModG26.GetEventHandling().SwitchOffErrorsAndWarnings(false);
        }

        /// <summary>
        /// Function to check if the calculation of possible heat recovery measures can be calculated.
        /// </summary>
        /// <returns></returns>
        protected virtual bool CanCalculateWRG()
        {
            // Heat recovery measures are offered only when the GEG20 results are not marked for
            // BEG21. CollectDataHeatRecovery makes the same check before it builds its measure.
            return !localDIN18599Building.ResultsGEG20.bIsForBEG21;
        }

        /// <summary>
        /// The actual calculation of use of renewable energies.
        /// </summary>
        private void CalculateResults()
        {
            // The four sums are zeroed here because the loop below adds every record to them with
            // +=.
            supplement2ResultValues.fQ_outg = 0f;
            supplement2ResultValues.fQ_h_outg = 0f;
            supplement2ResultValues.fQ_w_outg = 0f;
            supplement2ResultValues.fQ_outg_Renewable = 0f;

            // Starts as true, so any single record that is neither Complete nor Excepted turns it
            // false for good. With no records at all it stays true and the building takes the
            // complete branch.
            bool bIsCompleteFulfillment = true;
            foreach (GEGResultHeatGenerator genResult in supplement2ResultValues.ResultsGEG24HeatGeneration)
            {
                // Total output is the sum of each record's combined heating and DHW output. It is
                // the denominator of the renewable ratio computed further down.
                supplement2ResultValues.fQ_outg += genResult.fQ_outg_total;
                // The variables fQ_outg_Renewable, fQ_h_outg and fQ_w_outg are (probably) only used in the BEG21 context. In the GEG24 context
                // their values are not checked. Therefore they can also be calculated here.
                supplement2ResultValues.fQ_outg_Renewable += genResult.fQ_outg_renewable;
                // Heating and DHW parts are summed separately because CollectDataGesetzoption uses
                // them to decide which certification flags apply.
                supplement2ResultValues.fQ_h_outg += genResult.fQ_outg_h;
                supplement2ResultValues.fQ_w_outg += genResult.fQ_outg_w;

                // Excepted records count as fulfilling. Example: one heat pump graded Complete and
                // one hall heater graded Excepted keep the flag true. A third record graded
                // Partial or None turns it false.
                bIsCompleteFulfillment = bIsCompleteFulfillment && (genResult.enumFulfillsGEG65PercentResult ==
                    GEG65PercentFulfillmentResult.Complete 
                    || genResult.enumFulfillsGEG65PercentResult == GEG65PercentFulfillmentResult.Excepted);
            }

            // Checked before the complete case, so when the generic exception is set the result is
            // Excepted even if every generator is also complete.
            if(supplement2InputValues.bGEG24ExceptionGeneric)
            {
                supplement2ResultValues.bSupplement2Fulfilled = true;
                supplement2ResultValues.enGEG65PercentFulfillmentResult = GEG65PercentFulfillmentResult.Excepted;
                supplement2ResultValues.fRatio_Renewable = 1.0f;
                // We dont need reports here. We only calculate the use of renewable energies to allow an excemption for the whole building.
                return;
            }
            else if(bIsCompleteFulfillment)
            {
                // Complete fulfilment needs no computed ratio. The simple report flags are filled
                // instead of the detailed breakdown.
                supplement2ResultValues.bSupplement2Fulfilled = true;
                supplement2ResultValues.enGEG65PercentFulfillmentResult = GEG65PercentFulfillmentResult.Complete;
                
                // Not required for calculation to be fulfilled. However, this needs to bee calculated for the 
                // reports and for GMod.
                CollectDataGesetzoption();

                // Set this only for reports
                supplement2ResultValues.fRatio_Renewable = 1.0f;
            }
            else
            {
                // Renewable share of the output plus the area-weighted share that
                // CollectDataDecentralFuel adds for biomass decentral fuel systems. Example:
                // fQ_outg 10000, fQ_outg_Renewable 5500 and fDA_Kamin 0.12 give 0.55 + 0.12 =
                // 0.67.
                supplement2ResultValues.fRatio_Renewable = (supplement2ResultValues.fQ_outg_Renewable / supplement2ResultValues.fQ_outg) + supplement2ResultValues.fDA_Kamin;

                // Capped at 1 because the added fDA_Kamin share can push the sum past full
                // coverage. Example: 0.95 + 0.12 = 1.07 becomes 1.
                supplement2ResultValues.fRatio_Renewable = Math.Min(supplement2ResultValues.fRatio_Renewable, 1.0f);

                // Compared with the 65% threshold. The 0.67 from the example above passes and
                // gives Partial, while 0.64 gives None.
                if(supplement2ResultValues.fRatio_Renewable >= 0.65f)
                {
                    // Partial means the building reaches the threshold through the sum of its
                    // systems rather than through each generator, so the detailed per-system
                    // breakdown is collected for the report.
                    supplement2ResultValues.enGEG65PercentFulfillmentResult = GEG65PercentFulfillmentResult.Partial;
                    supplement2ResultValues.bSupplement2Fulfilled = true;
                    CollectDetailledResult();
                }
                else
                {
                    // None sets no fulfilment flag and collects no report block.
                    // bSupplement2Fulfilled keeps the value it had after the reset at the start of
                    // the run.
                    supplement2ResultValues.enGEG65PercentFulfillmentResult = GEG65PercentFulfillmentResult.None;
                }
            }
        }

        /// <summary>
        /// Fills the detailed GEG24 report for the Partial case. It records the output totals, adds
        /// each record's renewable output into a bucket chosen by its system type, and finally
        /// builds the renewable sums with and without renewable fuels. The buckets are added to
        /// with +=, so they depend on the GEG24 block having been cleared at the start of the run.
        /// </summary>
        private void CollectDetailledResult()
        {
            localResultsGEG24.bDetailledResult = true;

            // Required share recorded for the report. It is the same 0.65 that CalculateResults
            // uses as its threshold.
            localResultsGEG24.fDetailledPA = 0.65f;

            localResultsGEG24.fDetailledQhoutg = supplement2ResultValues.fQ_h_outg;
            localResultsGEG24.fDetailledQwoutg = supplement2ResultValues.fQ_w_outg;
            // The air-handling heating part comes from fQ_h_ac_outg, which is not among the sums
            // CalculateResults builds from the generator records.
            localResultsGEG24.fDetailledQhoutg_RLT = supplement2ResultValues.fQ_h_ac_outg;
            // Total is heating plus DHW plus air-handling heating. Example: 8000 + 2000 + 0 =
            // 10000.
            localResultsGEG24.fDetailledQoutgTotal = localResultsGEG24.fDetailledQhoutg + localResultsGEG24.fDetailledQwoutg + localResultsGEG24.fDetailledQhoutg_RLT;

            foreach (GEGResultHeatGenerator genGEGResult in supplement2ResultValues.ResultsGEG24HeatGeneration)
            {
                // Records whose type has no case here, for example Other from hall heating, add to
                // no bucket. Their output is still part of the totals above.
                switch(genGEGResult.enumFulfillsGEG65PercentType)
                {
                    case GEG65PercentFulfillmentTypeOfSystem.DistrictHeating:
                        localResultsGEG24.fDetailledQoutg_Waermenetz+=genGEGResult.fQ_outg_renewable;
                        break;
                    // Plain electric heat pumps and hybrid heat pumps (case below) add to the same
                    // heat pump bucket.
                    case GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump:
                        localResultsGEG24.fDetailledQoutgWP += genGEGResult.fQ_outg_renewable;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating:
                        localResultsGEG24.fDetailledQoutg_Strom += genGEGResult.fQ_outg_renewable;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.SolarThermal:
                        localResultsGEG24.fDetailledQsol += genGEGResult.fQ_outg_renewable;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.Biogas:
                        localResultsGEG24.fDetailledQoutg_Bio += genGEGResult.fQ_outg_renewable;
                        break;
                    // Biomass goes to the renewable-fuel bucket. That bucket enters fDetailledQ_EE
                    // but not fDetailledQ_EE_star.
                    case GEG65PercentFulfillmentTypeOfSystem.Biomass:
                        localResultsGEG24.fDetailledQoutg_EE_Brennstoff += genGEGResult.fQ_outg_renewable;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid:
                        localResultsGEG24.fDetailledQoutgWP += genGEGResult.fQ_outg_renewable;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid:
                        localResultsGEG24.bSimpleSolarthermalHybrid = true;
                        localResultsGEG24.fSimpleSolarthermalApertureArea = genGEGResult.fSolarthermalApertureArea;
                        localResultsGEG24.fSimpleSolarthermalRefApertureArea = genGEGResult.fSolarthermalRefApertureArea;
                        // The remaining area is clamped at zero. Example: a reference of 11.2 and
                        // an aperture of 12 give 0, not -0.8. Only one hybrid solar record is
                        // kept; a later one in the list overwrites these values.
                        localResultsGEG24.fSimpleSolarthermalRemainingRatio = Math.Max(0,(genGEGResult.fSolarthermalRefApertureArea-genGEGResult.fSolarthermalApertureArea));
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric:
                        // Decentral DHW records set one of two flags, depending on whether the
                        // flow heater is marked electric. The same flags are set by the simple
                        // report.
                        if(genGEGResult.bFlowHeaterIsElectric)
                        {
                            localResultsGEG24.bSimpleDecentralElFlowHeaterDHWElect = true;
                        }
                        else
                        {
                            localResultsGEG24.bSimpleDecentralElFlowHeaterDHWOther = true;
                        }
                        break;
                }
            }

            // Renewable output without renewable fuels. Some of the added fields (fDetailledQin,
            // fDetailledQoutWP_RLT, fDetailledQoutg_Abwaerme) are not written in this method, so
            // they enter with the values they already hold.
            localResultsGEG24.fDetailledQ_EE_star = localResultsGEG24.fDetailledQsol + localResultsGEG24.fDetailledQoutgWP + localResultsGEG24.fDetailledQin + localResultsGEG24.fDetailledQoutWP_RLT + localResultsGEG24.fDetailledQoutg_Strom + localResultsGEG24.fDetailledQoutg_Abwaerme + localResultsGEG24.fDetailledQoutg_Waermenetz + localResultsGEG24.fDetailledQoutg_Bio;
            // Adding the renewable-fuel bucket gives the full renewable output. Example: 5000 +
            // 1500 = 6500.
            localResultsGEG24.fDetailledQ_EE = localResultsGEG24.fDetailledQ_EE_star + localResultsGEG24.fDetailledQoutg_EE_Brennstoff;
            // The biomass decentral-fuel share is added to both calculated shares as a ratio, not
            // as an amount of energy, matching the way CalculateResults adds it to
            // fRatio_Renewable.
            localResultsGEG24.fCalcDAstar_EE += supplement2ResultValues.fDA_Kamin;
            localResultsGEG24.fCalcDA_EE_Brennstoff += supplement2ResultValues.fDA_Kamin;
        }

        /// <summary>
        /// Fills the simple report, which is used when every generator is complete. It records
        /// which certification applies (heating, DHW or combined) and one flag or ratio for each
        /// system type found among the records. Flags are only ever set to true here, so if several
        /// generators share a type, one qualifying generator is enough to set the flag.
        /// </summary>
        private void CollectDataGesetzoption()
        {
            localResultsGEG24.bSimpleResult = true;

            // Whether heating or DHW output exists is judged from the sums built in
            // CalculateResults, so this method must run after that loop.
            bool bHasDHWHeatGeneration = supplement2ResultValues.fQ_w_outg > 0.0f;
            bool bHasHeatingHeatGeneration = supplement2ResultValues.fQ_h_outg > 0.0f;

            // When both kinds of output are present, only the combined certification is set.
            // Otherwise each separate flag is set from its own sum, so both can stay false when
            // there is no output.
            if (bHasHeatingHeatGeneration && bHasDHWHeatGeneration)
            {
                localResultsGEG24.bCertificationForCombinedHeatingAndDHW = true;
            }
            else
            {
                localResultsGEG24.bCertificationForHeating = bHasHeatingHeatGeneration;
                localResultsGEG24.bCertificationForDHW = bHasDHWHeatGeneration;
            }

            // Output and renewable output of the bio gas and bio oil generators, for their ratios.
            float fBioQ_outg_h = 0.0f, fBioQ_outg_renewable_h = 0.0f, fBioQ_outg_w = 0.0f, fBioQ_outg_renewable_w = 0.0f;
            // Walks the same records in the same order as CalculateResults. For fields that are
            // overwritten rather than ORed, the later record wins.
            foreach (GEGResultHeatGenerator genGEGResult in supplement2ResultValues.ResultsGEG24HeatGeneration)
            {
                switch (genGEGResult.enumFulfillsGEG65PercentType)
                {
                    case GEG65PercentFulfillmentTypeOfSystem.DistrictHeating:
                        // District heating sets its heating flag and its DHW flag separately, each
                        // only when the record delivers that kind of output.
                        if(genGEGResult.fQ_outg_h>0.0f)
                        {
                            localResultsGEG24.bSimpleDistrict = true;
                        }
                        if(genGEGResult.fQ_outg_w>0.0f)
                        {
                            localResultsGEG24.bSimpleDistrictDHW = true;
                        }
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump:
                        // Electric heat pumps are split by output in the same way as district
                        // heating, into a heating flag and a DHW flag.
                        if(genGEGResult.fQ_outg_h>0.0f)
                        {
                            localResultsGEG24.bSimpleHeatpump = true;
                        }
                        if(genGEGResult.fQ_outg_w>0.0f)
                        {
                            localResultsGEG24.bSimpleHeatpumpDHW = true;
                        }
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating:
                        // Direct electric heating picks one of three flags: new building; existing
                        // building that had water-based heating; or existing building without it.
                        // Pure residential buildings and other buildings reach the same three
                        // flags by the same rule.
                        if(bIsPureResidential)
                        {
                            if(bIsNewBuilding)
                            {
                                localResultsGEG24.bSimpleElectricityResNewBuilding = true;
                            }
                            else
                            {
                                if (supplement2InputValues.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                                {
                                    localResultsGEG24.bSimpleElectricityResExistingNewSystems = true;
                                }
                                else
                                {
                                    localResultsGEG24.bSimpleElectricityResExistingOldSystems = true;
                                }
                            }
                        }
                        else
                        {
                            if (bIsNewBuilding)
                            {
                                localResultsGEG24.bSimpleElectricityResNewBuilding = true;
                            }
                            else
                            {
                                if (supplement2InputValues.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                                {
                                    localResultsGEG24.bSimpleElectricityResExistingNewSystems = true;
                                }
                                else
                                {
                                    localResultsGEG24.bSimpleElectricityResExistingOldSystems = true;
                                }
                            }
                        }
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.SolarThermal:
                        // Solar thermal sets its flag whenever such a record exists, however small
                        // its output.
                        localResultsGEG24.bSimpleSolarthermal = true;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.Biomass:
                        // The biomass flags are ORed with a positive renewable heating or DHW
                        // output, so once any biomass record has such output the flag stays set.
                        localResultsGEG24.bSimpleBiomassHeating |= genGEGResult.fQ_outg_renewable_h > 0.0f;
                        localResultsGEG24.bSimpleBiomassDHW |= genGEGResult.fQ_outg_renewable_w > 0.0f;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.Biogas:
                        // The bio ratio is taken over the output of all bio gas and bio oil
                        // generators. With two such generators each at 0.3, the report shows 0.3.
                        if (genGEGResult.fQ_outg_h > 0.0f)
                        {
                            // Running sums over all biogas and bio-oil records with heating
                            // output. Example: 4000 at 0.2 (800 renewable) and 6000 at 0.5 (3000)
                            // give 3800 / 10000 = 0.38, not the mean 0.35. The ratio is rewritten
                            // after each record, so after the last one it covers all of them.
                            fBioQ_outg_h += genGEGResult.fQ_outg_h; fBioQ_outg_renewable_h += genGEGResult.fQ_outg_renewable_h;
                            localResultsGEG24.fSimpleBiogasBiooilRatioHeating = fBioQ_outg_renewable_h / fBioQ_outg_h;
                        }
                        if (genGEGResult.fQ_outg_w > 0.0f)
                        {
                            fBioQ_outg_w += genGEGResult.fQ_outg_w; fBioQ_outg_renewable_w += genGEGResult.fQ_outg_renewable_w;
                            // The DHW ratio uses its own running sums in the same way, so records
                            // without DHW output do not dilute it.
                            localResultsGEG24.fSimpleBiogasBiooilRatioDHW = fBioQ_outg_renewable_w / fBioQ_outg_w;
                        }
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid:
                        // The ratio is copied straight from the record. With several hybrid heat
                        // pump records, the last one in the list sets it.
                        localResultsGEG24.fSimpleHybridHeatPumpRatio = genGEGResult.fHybridHeatPumpRatio;
                        // bHybridHeatPumpAlternative chooses between the alternative-bivalent
                        // flags and the parallel-bivalent flags. Each pair is then split into
                        // heating and DHW by output.
                        if(!genGEGResult.bHybridHeatPumpAlternative)
                        {
                            if (genGEGResult.fQ_outg_h > 0.0f)
                            {
                                localResultsGEG24.bSimpleHybridHeatPumpBivParallel = true;
                            }
                            if (genGEGResult.fQ_outg_w > 0.0f)
                            {
                                localResultsGEG24.bSimpleHybridHeatPumpBivParallelDHW = true;
                            }
                        }
                        else
                        {
                            if (genGEGResult.fQ_outg_h > 0.0f)
                            {
                                localResultsGEG24.bSimpleHybridHeatPumpBivAlt = true;
                            }
                            if (genGEGResult.fQ_outg_w > 0.0f)
                            {
                                localResultsGEG24.bSimpleHybridHeatPumpBivAltDHW = true;
                            }
                        }
                        
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid:
                        localResultsGEG24.bSimpleSolarthermalHybrid = true;
                        localResultsGEG24.fSimpleSolarthermalApertureArea = genGEGResult.fSolarthermalApertureArea;
                        localResultsGEG24.fSimpleSolarthermalRefApertureArea = genGEGResult.fSolarthermalRefApertureArea;
                        // Unlike the detailed report, this difference is not clamped. An aperture
                        // above the reference gives a negative value, for example 11.2 - 12 =
                        // -0.8.
                        localResultsGEG24.fSimpleSolarthermalRemainingRatio = genGEGResult.fSolarthermalRefApertureArea-genGEGResult.fSolarthermalApertureArea;
                        break;
                    case GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric:
                        // Same two flags as in the detailed report: electric flow heaters and the
                        // other kind are reported separately.
                        if(genGEGResult.bFlowHeaterIsElectric)
                        {
                            localResultsGEG24.bSimpleDecentralElFlowHeaterDHWElect = true;
                        }
                        else
                        {
                            localResultsGEG24.bSimpleDecentralElFlowHeaterDHWOther = true;
                        }
                        break;
                }
            }
        }

        /// <summary>
        /// Internal function to collect the returned values from other classes. Without this function the code would be much longer and not 
        /// pretty to look at.
        /// </summary>
        /// <param name="pGenerator"></param>
        /// <param name="pUnit"></param>
        /// <param name="pBuilding"></param>
        /// <param name="bIsHeating"></param>
        private void CollectDataOf(P58HeatGeneratorComponent pGenerator, P58GenerationUnit pUnit, DIN18599Building pBuilding, bool bIsHeating)
        {
            // DHW generators linked to heating return before a record is created, so they add
            // neither output nor a grade to the totals.
            if(pGenerator is P8DHWGeneratorLinkedToHeating)
            {
                return;
            }

            // Each record starts with the generator's own heating plus DHW output. The type
            // collectors below then set the system type, the grade and the renewable parts, and
            // some of them overwrite these outputs.
            GEGResultHeatGenerator resultGenerator = new GEGResultHeatGenerator
            {
                strGeneratorID = pGenerator.strObjectID,
                strGeneratorName = pGenerator.strName,
                fQ_outg_total = pGenerator.fQ_outg_h_g.fValue + pGenerator.fQ_outg_w_g.fValue,
                fQ_outg_h = pGenerator.fQ_outg_h_g.fValue,
                fQ_outg_w = pGenerator.fQ_outg_w_g.fValue
            };

            // The generation type is cast to HgHeatGenerationType to pick the collector. The "as"
            // casts in the calls give null when the component is not of the named class.
            switch ((HgHeatGenerationType)pGenerator.enumGenerationType)
            {
                case HgHeatGenerationType.Boiler:
                    CollectDataBoiler(resultGenerator, pGenerator as P58HeatGeneratorBoilerComponent, pUnit, pBuilding);
                    break;
                // District heating is judged only by the district-heating acceptance flag in the
                // input. The generator itself adds no detail.
                case HgHeatGenerationType.DistrictHeating: 
                    CollectDataDistrict(resultGenerator, pGenerator, pBuilding);
                    break;
                case HgHeatGenerationType.DecentralFuelSystem:
                    CollectDataDecentralFuel(resultGenerator, pGenerator, pBuilding, pUnit);
                    break;
                case HgHeatGenerationType.ElectricHeating:
                    CollectDataElectrical(resultGenerator, pGenerator as P58HeatGeneratorComponent, pBuilding);
                    break;
                // Heat pumps first check their energy source. A non-electric source sends them
                // down the fuel path, and an electric one is checked for bivalent and hybrid
                // operation.
                case HgHeatGenerationType.HeatPump:

                    CollectDataHeatPump(resultGenerator, pGenerator as P58HeatGeneratorHeatPumpComponent, pUnit, pBuilding);
                    break;
                case HgHeatGenerationType.HeatPumpRV:
                    CollectDataHeatPumpRV(resultGenerator, pGenerator as P6HeatGeneratorHeatPumpComponent, pUnit);
                    break;
                case HgHeatGenerationType.CombinedHeatPowerGeneration:
                    CollectDataCHPGas(resultGenerator, pGenerator, pBuilding);
                    break;
                case HgHeatGenerationType.Solar:
                    CollectDataSolarheat(resultGenerator, pGenerator as P58HeatGeneratorSolarComponent, pUnit, pBuilding);
                    break;
                case HgHeatGenerationType.DHWElectric:
                    CollectDataInDecentralElectricFlowHeater(resultGenerator, pGenerator, pUnit, pBuilding);
                    break;
                case HgHeatGenerationType.HallHeatingDecentral:
                    CollectDataHallHeating(resultGenerator, pGenerator, pBuilding);                    
                    break;
                // Sorption gas heat pumps and gas flow heaters skip a collector of their own and
                // are judged only by their fuel.
                case HgHeatGenerationType.SorptionGasHeatPump:
                case HgHeatGenerationType.DHWGasFlowHeater:
                    GasHeatGeneratorGeneric(resultGenerator,pGenerator.strEnergySource, pGenerator, pBuilding);
                    break;
                // These types end the method before the record is added, so they contribute
                // neither output nor a grade. A type that appears in no case skips the collectors
                // but still adds its record, with only the outputs set.
                case HgHeatGenerationType.NotDefined:
                case HgHeatGenerationType.BiomassManuallyLoaded:
                case HgHeatGenerationType.DHWLinkedToHeating:
                case HgHeatGenerationType.DHWStation:
                    return;
            }

            // This is a whole building option. If a section of the building does not fulfill the GEG65% rule, but all
            // renewable enegiries add up to 65% the building as whole should still be accepted. 'bGEG24ExceptionGeneric'
            // is ment as Ausnahme gemäß Gebäudetyo as it is a space saving solution.
            if (pBuilding.InputEnEV.Supplement2.bGEG24ExceptionGeneric)
            {
                // The generic exception overwrites whatever grade the collector set, including
                // None and no grade at all.
                resultGenerator.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Excepted;
            }

            // Records are appended in unit order, heating units first. CalculateResults and both
            // report methods read them in this order.
            supplement2ResultValues.ResultsGEG24HeatGeneration.Add(resultGenerator);
        }

        /// <summary>
        /// Handles decentral fuel systems. Only a biomass source with biomass acceptance set
        /// counts, and it does so not through a grade but by adding an area-weighted share to
        /// fDA_Kamin, which CalculateResults adds to the ratio. Any other case adds warning key
        /// GEG_Warning_0005 and leaves the record without a type or grade from this method.
        /// </summary>
        private void CollectDataDecentralFuel(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding, P58GenerationUnit pGenerationUnit)
        {
            P1EnergySource es = pBuilding.GetEnergySource(pGenerator.strEnergySource);
            if(es.enCategory == P1Enums.CategoryEnergySource.Biomass && pBuilding.InputEnEV.Supplement2.bGEG24BiomassFulfillsRequirement)
            {
                pResultGEG24.fA_Kamin = pGenerationUnit.Geometry.fA_NGF;
                pResultGEG24.fA_Total = pBuilding.BuildingGeometry.fA_NGF;

                // Share = (direct + indirect heating share of the generator) × unit floor area /
                // building floor area. Example: (0.6 + 0.2) × 80 / 320 = 0.2. Because of +=, two
                // qualifying units of 0.2 each give 0.4.
                supplement2ResultValues.fDA_Kamin += ((pGenerator.Generator as P5HeatGeneratorFuelDecentral).falpha_h_gen_direct
                    + (pGenerator.Generator as P5HeatGeneratorFuelDecentral).falpha_h_gen_indirect)
                    * pResultGEG24.fA_Kamin / pResultGEG24.fA_Total;
            }
            else
            {
                localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0005");
            }
        }

        /// <summary>
        /// CHP units are judged only by their fuel through GasHeatGeneratorGeneric. A CHP on fossil
        /// gas with no biogenic share and no accepted exception gets no grade here.
        /// </summary>
        private void CollectDataCHPGas(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding)
        {
            GasHeatGeneratorGeneric(pResultGEG24, pGenerator.strEnergySource, pGenerator, pBuilding);
        }


        /// <summary>
        /// Hall heating is typed Other first, so it adds to no bucket in the detailed report unless
        /// GasHeatGeneratorGeneric retypes it as Biogas or Biomass. With the hall-heating exception
        /// it is Excepted; otherwise a fuel that does not qualify makes it None.
        /// </summary>
        private void CollectDataHallHeating(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding)
        {
            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.Other;

            if(pBuilding.InputEnEV.Supplement2.bGEG24ExceptionHallHeating)
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Excepted;
            }
            else
            {
                if (!GasHeatGeneratorGeneric(pResultGEG24, pGenerator.strEnergySource, pGenerator, pBuilding))
                {
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.None;
                }
            }
        }


        /// <summary>
        /// Grades a boiler. First its fuel is tested; if the fuel does not qualify, the other
        /// generators of the same unit are searched for a heat pump or a solar collector that would
        /// make the boiler part of an accepted hybrid. If neither applies, the record stays without
        /// a type or grade from this method.
        /// </summary>
        private void CollectDataBoiler(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorBoilerComponent pGenerator, P58GenerationUnit pGenerationUnit, DIN18599Building pBuilding)
        {
            // A boiler whose fuel already qualifies, through a biogenic share, an accepted gas
            // exception or biomass, needs no hybrid check.
            if(GasHeatGeneratorGeneric(pResultGEG24, pGenerator.strEnergySource, pGenerator, pBuilding))
            {
                return;
            }

            bool bHybridHeatpump = false;
            bool bHybridSolarthermal = false;
            P58HeatGeneratorSolarComponent solarGenerator = null;
            P58HeatGeneratorHeatPumpComponent hpGenerator = null;
            P6HeatGeneratorHeatPumpComponent rvHPGenerator = null;

            // Generation types 5 and 12 are cast to heat pump component classes and mark a hybrid
            // heat pump. Type 7 is cast to a solar component and counts only with the keymark. The
            // hybrid flags stay set once found, so the checks below run again for every later
            // generator in the unit and can add the same warning more than once.
            foreach (P58HeatGeneratorComponent generator in pGenerationUnit.Generators)
            {
                if(generator.enumGenerationType==5)
                {
                    bHybridHeatpump = true;
                    hpGenerator = generator as P58HeatGeneratorHeatPumpComponent;
                }
                if(generator.enumGenerationType == 12)
                {
                    bHybridHeatpump = true;
                    rvHPGenerator = generator as P6HeatGeneratorHeatPumpComponent;

                }
                if(generator.enumGenerationType == 7)
                {
                    if(supplement2InputValues.bSolarKeymark)
                    {
                        bHybridSolarthermal = true;
                        solarGenerator = generator as P58HeatGeneratorSolarComponent;
                    }
                    else
                    {
                        localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0001"); // Fallback to a messages that lets know the user that hyprid is not allowed because it has no keymark.
                    }
                }

                if (bHybridHeatpump)
                {
                    // An accepted hybrid heat pump makes the boiler record fully compliant and
                    // ends the search. The record's renewable output is left unset here, so the
                    // hybrid adds nothing to fQ_outg_Renewable.
                    if(pBuilding.InputEnEV.Supplement2.bGEG24HybridHeatPumpFulfillsRequirement)
                    {
                        pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid;
                        pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                        return;
                    }
                    else
                    {
                        localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0004"); // Fallback to a messages that lets know the user that hyprid is not allowed because its not quickly enough.
                    }
                }
                if(bHybridSolarthermal)
                {
                    if (pBuilding.InputEnEV.Supplement2.bGEG24HybridSolarthermalFulfillsRequirement)
                    {
                        float fRefAperture = 0.0f;
                        // The reference aperture is a fraction of the reference area. Pure
                        // residential buildings use 0.07 of fA_N with at most two dwellings
                        // (sn_we) and 0.06 of fA_N with more. Other buildings use 0.06 of fA_NGF.
                        // Example: fA_N 200 with two dwellings gives 14.
                        if (bIsPureResidential)
                        {
                            if(pBuilding.BuildingGeometry.sn_we <= 2)
                            {
                                fRefAperture = 0.07f * pBuilding.ResultsGEG20.Residential.fA_N;
                            }
                            else
                            {
                                fRefAperture = 0.06f * pBuilding.ResultsGEG20.Residential.fA_N;
                            }
                        }
                        else
                        {
                            fRefAperture = 0.06f * pBuilding.ResultsGEG20.NonResidential.fA_NGF;
                        }
                        // Collector type 1 cuts the reference to four fifths, so 14 becomes 11.2.
                        if((solarGenerator.Generator as P58HeatGeneratorSolar).enumCollectorType == 1)
                        {
                            fRefAperture *= 0.8f; // Vakuumröhrenkollektor
                        }

                        // Only a collector area at or above the reference grades the record. A
                        // smaller one sets nothing and adds no warning, so the record stays
                        // ungraded unless a later pass of the loop changes it.
                        if (solarGenerator.fA_c >= fRefAperture)
                        {
                            // only to allow for result checking
                            pResultGEG24.fSolarthermalApertureArea = solarGenerator.fA_c;
                            pResultGEG24.fSolarthermalRefApertureArea = fRefAperture;

                            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid;
                            pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                        }
                    }
                    else
                    {
                        localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0003"); // Fallback to a messages that lets know the user that hyprid is not allowed because its not allowed for residential buildings
                    }
                }
            }
        }

        /// <summary>
        /// With the Solar Keymark input set, the whole solar yield counts as renewable. The
        /// record's outputs are replaced by the collector's solar yields, so its total and
        /// renewable output are equal; for example 1200 for DHW and 800 for heating give 2000 for
        /// both. Without the keymark only warning GEG_Warning_0001 is added and the record gets no
        /// type or grade here.
        /// </summary>
        private void CollectDataSolarheat(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, P58GenerationUnit pGenerationUnit, DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if(pBuilding.InputEnEV.Supplement2.bSolarKeymark)
            {
                pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.SolarThermal;
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                pResultGEG24.fQ_outg_renewable_w = (pGenerator as P58HeatGeneratorSolarComponent).fQ_w_sol.fValue;
                pResultGEG24.fQ_outg_renewable_h = (pGenerator as P58HeatGeneratorSolarComponent).fQ_h_sol.fValue;
                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_renewable_w + pResultGEG24.fQ_outg_renewable_h;
                pResultGEG24.fQ_outg_h = pResultGEG24.fQ_outg_renewable_h;
                pResultGEG24.fQ_outg_w = pResultGEG24.fQ_outg_renewable_w;
                pResultGEG24.fQ_outg_total = pResultGEG24.fQ_outg_renewable_w + pResultGEG24.fQ_outg_renewable_h;

            }
            else
            {
                localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0001"); // Fallback to a messages that lets know the user that a solarthermal system does not have the keymark.
            }
        }

        /// <summary>
        /// The targeted systems counds as a ventilation unit. Therefore P6.
        /// </summary>
        /// <param name="pResultGEG24"></param>
        /// <param name="pGenerator"></param>
        /// <param name="pGenerationUnit"></param>
        private void CollectDataHeatPumpRV(GEGResultHeatGenerator pResultGEG24, P6HeatGeneratorHeatPumpComponent pGenerator, P58GenerationUnit pGenerationUnit)
        {
            // Ventilation heat pumps count as fully renewable electric heat pumps. Heating and DHW
            // outputs are replaced by the ventilation unit's values, while fQ_outg_total keeps the
            // sum set in CollectDataOf.
            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
            pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
            pResultGEG24.fQ_outg_renewable_h = pGenerator.fQ_rv_h_outg.fValue;
            pResultGEG24.fQ_outg_renewable_w = pGenerator.fQ_rv_w_outg.fValue;
            pResultGEG24.fQ_outg_w = pResultGEG24.fQ_outg_renewable_w;
            pResultGEG24.fQ_outg_h = pResultGEG24.fQ_outg_renewable_h;
            pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_renewable_w + pResultGEG24.fQ_outg_renewable_h;
        }

        /// <summary>
        /// Grades a heat pump. An unresolved energy source raises a warning and leaves the record
        /// ungraded. A non-electric source is judged by its fuel. A monovalent electric heat pump
        /// is complete. A bivalent one is complete as well unless its backup makes it a hybrid, in
        /// which case the hybrid acceptance flag decides between HeatpumpHybrid and a Partial
        /// grade.
        /// </summary>
        private void CollectDataHeatPump(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorHeatPumpComponent pGenerator, P58GenerationUnit pGenerationUnit, DIN18599Building pBuilding)
        {
            
            P1EnergySource es = pBuilding.GetEnergySource(pGenerator.strEnergySource);
            
            // Must be checked as it is a virtual energy source (i.e., null if virtual)
            if (es==null)
            {
                // The warning is raised only when an event sink exists. In both cases the method
                // returns without setting a type or grade.
                if (tools.theEvents != null)
                {
                    tools.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID,
                        pGenerator.strName, (short)30, "P58_DataModel_Warning_0006",
                        "Ungültiger Energieträger");
                }
                return;
            }

            // A heat pump on a non-electric source is judged like a fuel-fired generator, by its
            // source alone.
            if (es.enCategory!=P1Enums.CategoryEnergySource.Electrical)
            {
                GasHeatGeneratorGeneric(pResultGEG24, pGenerator.strEnergySource, pGenerator, pBuilding);
                return;
            }

            // Without bivalent operation the heat pump is the only source, so its own heating and
            // DHW outputs become both the outputs and the renewable output.
            if (!pGenerator.bBivalentOperationDHW && !pGenerator.bBivalentOperationHeating)
            {
                pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                pResultGEG24.fQ_outg_renewable_w = pGenerator.fQ_outg_w_WP.fValue;
                pResultGEG24.fQ_outg_renewable_h = pGenerator.fQ_outg_h_WP.fValue;
                pResultGEG24.fQ_outg_w = pResultGEG24.fQ_outg_renewable_w;
                pResultGEG24.fQ_outg_h = pResultGEG24.fQ_outg_renewable_h;
                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_renewable_w + pResultGEG24.fQ_outg_renewable_h;
                return;
            }
            else
            {
                bool bHybrid = false;
                bool bExternalBackup = pGenerator.bElectricBackupHeatingIsExternal; // not used rn as this option is not supported in Kernel

                // Bivalent operation with a backup that is not integrated makes the system a
                // hybrid, checked separately for heating and for DHW.
                if (pGenerator.bBivalentOperationHeating && !pGenerator.bIntegratedBackupSystemHeating)
                {
                    bHybrid = true;
                }
                if( pGenerator.bBivalentOperationDHW && !pGenerator.bIntegratedBackupSystemDHW)
                {
                    bHybrid = true;
                }

                // This checks is only included for completeness reasons as the Kernel does not support and external electric backup system.
                // But a valid error message can be shipped.
                if (pGenerator.bBivalentOperationHeating && pGenerator.bIntegratedBackupSystemHeating && pGenerator.bElectricBackupHeatingIsExternal)
                {
                    bHybrid = true;
                }
                if (pGenerator.bBivalentOperationDHW && pGenerator.bIntegratedBackupSystemDHW && pGenerator.bElectricBackupHeatingIsExternal)
                {
                    bHybrid = true;
                }

                // Bivalent operation with integrated backups only (and not external) counts the
                // whole record output as renewable, backup included.
                if(!bHybrid)
                {
                    pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                    pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                    return;
                }

                // An accepted hybrid is graded Complete without a renewable output being set, in
                // the same way as the hybrid case in CollectDataBoiler.
                if (pBuilding.InputEnEV.Supplement2.bGEG24HybridHeatPumpFulfillsRequirement)
                {
                    pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid;
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                }
                else
                {
                    // Without hybrid acceptance only the heat pump's own share counts, graded
                    // Partial. Example: 7000 heating + 1000 DHW from the heat pump against a total
                    // of 10000 gives 8000 renewable, 80%. With an integrated heating backup the
                    // total is reduced to that renewable amount.
                    pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Partial;
                    pResultGEG24.fQ_outg_renewable = pGenerator.fQ_outg_h_WP.fValue+pGenerator.fQ_outg_w_WP.fValue;
                    if(pGenerator.bIntegratedBackupSystemHeating)
                    {
                        pResultGEG24.fQ_outg_total = pResultGEG24.fQ_outg_renewable;
                    }
                }
            }
        }
        
        /// <summary>
        /// Static because it uses no per-run field, only the acceptance flag read from the
        /// building. With acceptance, every output of the record is renewable; without it, the
        /// record is graded None.
        /// </summary>
        private static void CollectDataDistrict(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding)
        {
            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.DistrictHeating;
            if (pBuilding.InputEnEV.Supplement2.bGEG24DistrictHeatingFulfillsRequirement)
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                pResultGEG24.fQ_outg_renewable_h = pResultGEG24.fQ_outg_h;
                pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w;
            }
            else
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.None;
            }
        }

        /// <summary>
        /// Grades a decentral electric DHW flow heater. Any DHW circuit of the unit with central
        /// distribution makes the record None, without a type. Otherwise the generator's control
        /// type decides between Complete and None plus warning GEG_Warning_0006.
        /// </summary>
        private void CollectDataInDecentralElectricFlowHeater(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, P58GenerationUnit pGenerationUnit, DIN18599Building pBuilding)
        {
            if(!IsOnlyDecentralized(pGenerationUnit,pBuilding))
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.None;
                return;
            }

            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric;
            // The "as" cast gives null when the generator is not a P8DHWGeneratorElectric. With
            // control type 1 all output counts as renewable and the record is flagged electric for
            // the reports.
            if((pGenerator.Generator as P8DHWGeneratorElectric).enumControlType == 1)
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w;
                pResultGEG24.bFlowHeaterIsElectric = true;
                return;
            }
            else
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.None;
                pResultGEG24.bFlowHeaterIsElectric = false;
                localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0006"); // Fallback to a messages that lets know the user that a decentral flow heater is not supported for the GEG65% rule.
            }
        }

        /// <summary>
        /// Returns true unless a DHW circuit linked to the unit has central distribution. Circuits
        /// of other kinds and DHW circuits without distributions do not count, so a unit with no
        /// linked circuits also returns true.
        /// </summary>
        private bool IsOnlyDecentralized(P58GenerationUnit pGenerationUnit, DIN18599Building pBuilding)
        {
            var connectedCircuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuits(pGenerationUnit.strObjectID);

            bool bOnlyDecentralized = true;

            foreach (P0CircuitHVAC circuit in connectedCircuits)
            {
                if(circuit is P8DHWCircuit)
                {
                    if((circuit as P8DHWCircuit).Distributions.Count>0)
                    {
                        // Only the first distribution of each circuit is checked. Distribution
                        // type 0 marks the unit as not purely decentral and ends the search.
                        if( (short)((circuit as P8DHWCircuit).Distributions[0] as P8DHWDistribution).enDistributionType == 0)
                        {
                            bOnlyDecentralized = false;
                            break;
                        }
                    }
                }
            }

            return bOnlyDecentralized;
        }

        /// <summary>
        /// Grades direct electric heating by how far the building envelope is better than the
        /// reference. It compares that margin with a threshold set by building age and prior
        /// heating; an existing building that already had direct electric heating is excepted
        /// without the comparison. Meeting the threshold makes all output renewable, missing it
        /// gives None.
        /// </summary>
        private void CollectDataElectrical(GEGResultHeatGenerator pResultGEG24, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding)
        {
            pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating;

            if(pBuilding.InputEnEV.Supplement2.bGEG24Exception_DirectElectricHeating)
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Excepted;
                return;
            }

            float fAHU = 0;
            float fAHU_KfW = 0;

            if (bIsPureResidential)
            {
                // For pure residential buildings the margin is how far the actual transmission
                // loss stays below the KfW reference. Example: 0.33 against 0.6 gives 1 - 0.55 =
                // 0.45.
                fAHU = 1.0f - (pBuilding.ResultsGEG20.Residential.fH_T_exist / pBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW);
            }
            else
            {
                fAHU = GetAHU(pBuilding);
            }

            // Thresholds: 0.45 for new buildings and for existing buildings that had water-based
            // heating, 0.3 for other existing buildings. An existing building that had direct
            // electric heating returns as Excepted before any comparison.
            if(bIsNewBuilding)
            {
                fAHU_KfW = 0.45f;
            }
            else
            {
                if(pBuilding.InputEnEV.Supplement2.bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating)
                {
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Excepted;
                    return;
                }
                else if(pBuilding.InputEnEV.Supplement2.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                {
                    fAHU_KfW = 0.45f;
                }
                else
                {
                    fAHU_KfW = 0.3f;
                }
            }

            // Equality passes, so the 0.45 from the example meets the 0.45 threshold for a new
            // building.
            if (fAHU >= fAHU_KfW)
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                pResultGEG24.fQ_outg_renewable_h = pResultGEG24.fQ_outg_h;
                pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w;
            }
            else
            {
                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.None;
            }
        }

        /// <summary>
        /// Calculates the ANtL value for non-residential buildings according to the GEG guidlines.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        private float GetAHU(DIN18599Building pBuilding)
        {
            // The non-residential margin is one minus the worst ratio of mean U-value to its
            // limit. It is taken over the four envelope categories of both the low-temperature and
            // the normal-temperature zones, so the single worst category decides.
            ResultsEnEV09MeanUandA uValueLTRoom = pBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
            ResultsEnEV09MeanUandA uValueHTRoom = pBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;

            float fMaxFraction = 0;

            fMaxFraction = calculateMaxAHU(fMaxFraction, uValueLTRoom.OpaqueCEsToOutside);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueLTRoom.Rooflights);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueLTRoom.TransparentFenestrationSystems);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueLTRoom.CurtainWalls);

            fMaxFraction = calculateMaxAHU(fMaxFraction, uValueHTRoom.OpaqueCEsToOutside);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueHTRoom.Rooflights);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueHTRoom.TransparentFenestrationSystems);
	        fMaxFraction = calculateMaxAHU(fMaxFraction, uValueHTRoom.CurtainWalls);

            // Example: a worst ratio of 0.8 gives a margin of 0.2, which misses both thresholds in
            // CollectDataElectrical. When no category is counted the maximum stays 0 and the
            // margin is 1.
            return 1.0f - fMaxFraction;
        }
        /// <summary>
        /// Calculates the ratio for one system of the ANtL value for non-residential buildings according to the GEG guidlines.
        /// </summary>
        /// <param name="uValueTemp"></param>
        /// <returns></returns>
        protected internal float calculateMaxAHU(float fBefore, ResultsEnEV09MeanUandASingleCategory uValueTemp)
        {
	        // Categories with practically no area or no limit leave the running maximum unchanged.
	        // This also keeps the division below away from a zero limit.
	        if (uValueTemp.fSumA < 0.0001f || uValueTemp.MaxMeanUValue < 0.0001f)
	        {
		        return fBefore;
	        }

	        float fMaxFactor = 1.0f;

	        // New buildings compare with the limit itself, existing buildings with the limit
	        // divided by 1.4. Example: mean 0.28 against limit 0.35 gives 0.8 for a new building
	        // and 0.28 / 0.25 = 1.12 for an existing one.
	        if (bIsNewBuilding)
	        {
                fMaxFactor = uValueTemp.MeanUValue / uValueTemp.MaxMeanUValue;
	        }
	        else
	        {
                fMaxFactor = uValueTemp.MeanUValue / (uValueTemp.MaxMeanUValue / 1.4f);
	        }
	        // Returning the larger of the two values keeps a running maximum across the chained
	        // calls in GetAHU.
	        return Math.Max(fBefore, fMaxFactor);
        }


        /// <summary>
        /// Evaluates the energy source of a fuel based heat generator for the GEG65% rule. Returns true if the generator
        /// fulfills the rule by its share of biogas or bio oil, or burns biomass.
        /// </summary>
        /// <param name="pResultGEG24"></param>
        /// <param name="strEnergySource"></param>
        /// <param name="pGenerator"></param>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        private bool GasHeatGeneratorGeneric(GEGResultHeatGenerator pResultGEG24, string strEnergySource, P58HeatGeneratorComponent pGenerator, DIN18599Building pBuilding)
        {
            // The source is looked up in the building by its ID. The boolean result tells
            // CollectDataBoiler and CollectDataHallHeating whether a grade was set.
            P1EnergySource es = pBuilding.GetEnergySource(strEnergySource);

            switch((P1Enums.CategoryEnergySource)es.enCategory)
            {
                case P1Enums.CategoryEnergySource.Gas:
                case P1Enums.CategoryEnergySource.Biogas:
                case P1Enums.CategoryEnergySource.Biooil:
                    // Any positive biogenic share makes the record Complete, with that share of
                    // each output counted as renewable. Example: fa_bio 0.3 on a total of 10000
                    // gives 3000, and the same share applies to the heating and DHW parts.
                    if(es.fa_bio>0.0f)
                    {
                        pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.Biogas;
                        pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                        pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total * es.fa_bio;
                        pResultGEG24.fQ_outg_renewable_h = pResultGEG24.fQ_outg_h * es.fa_bio;
                        pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w * es.fa_bio;
                        return true;
                    }
                    else
                    {
                        // Fossil gas without a biogenic share qualifies only when both the gas
                        // exception and biomass acceptance are set. Then the whole output counts
                        // as renewable under the Biogas type.
                        if(es.enCategory == P1Enums.CategoryEnergySource.Gas && pBuilding.InputEnEV.Supplement2.bGEG24ExceptionGasHeating)
                        {
                            if(pBuilding.InputEnEV.Supplement2.bGEG24BiomassFulfillsRequirement)
                            {
                                pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.Biogas;
                                pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                                pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                                pResultGEG24.fQ_outg_renewable_h = pResultGEG24.fQ_outg_h;
                                pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w;
                                return true;
                            }
                            else
                            {
                                localResultsGEG24.ListOfWarnings.Add("GEG_Warning_0005"); // Fallback to a messages that lets know the user that the emefficient heat generator does not fullfil any such criterion sets
                            }
                        }
                    }

                    // Gas, biogas or bio-oil that does not qualify leaves the switch and returns
                    // false, with the record unchanged.
                    break;
                // A biomass fuel is fully renewable.
                case P1Enums.CategoryEnergySource.Biomass:
                    pResultGEG24.enumFulfillsGEG65PercentType = GEG65PercentFulfillmentTypeOfSystem.Biomass;
                    pResultGEG24.enumFulfillsGEG65PercentResult = GEG65PercentFulfillmentResult.Complete;
                    pResultGEG24.fQ_outg_renewable = pResultGEG24.fQ_outg_total;
                    pResultGEG24.fQ_outg_renewable_h = pResultGEG24.fQ_outg_h;
                    pResultGEG24.fQ_outg_renewable_w = pResultGEG24.fQ_outg_w;
                    return true;
            }

            // Any category without a case above also returns false without changing the record.
            return false;
        }

        private void CollectDataSolarAndCooling()
        {
            // Reads the cooling units of the cloned building, so
            // clonedBuildingForIntBoolCalculation must be set before this runs. Each ground-probe
            // or groundwater cold generator becomes one regenerative cooling measure whose BEG
            // renewable output equals its regenerative cooling output.
            foreach (P7ColdGenerationUnit unit in clonedBuildingForIntBoolCalculation.UnitCooling.Values)
            {
                foreach (P7ColdGeneratorComponent gen in unit.Generators)
                {
                    if (gen is P7ColdGeneratorComponentGroundProbes)
                    {
                        Supplement2MeasureRegCooling measure = new Supplement2MeasureRegCooling(supplement2InputValues.bIsExistingPublicBuilding);
                        measure.fQ_outg_regK = (gen as P7ColdGeneratorComponentGroundProbes).QC_reg_GS.fValue;
                        measure.fQ_outg_renewable_BEG = measure.fQ_outg_regK;
                        supplement2ResultValues.Measures.Add(measure);
                    }
                    else if (gen is P7ColdGeneratorComponentGroundWater)
                    {
                        Supplement2MeasureRegCooling measure = new Supplement2MeasureRegCooling(supplement2InputValues.bIsExistingPublicBuilding);
                        measure.fQ_outg_regK = (gen as P7ColdGeneratorComponentGroundWater).QC_reg_GW.fValue;
                        measure.fQ_outg_renewable_BEG = measure.fQ_outg_regK;
                        supplement2ResultValues.Measures.Add(measure);
                    }
                }
            }
        }

        private void CollectDataPV()
        {
            // Outside BEG21, PV counts only when the building's renewable unit produces any
            // electricity at all.
            if(!localDIN18599Building.ResultsGEG20.bIsForBEG21)
            {
                if (localDIN18599Building.UnitRenewable.ResultsEnergy.Q_f_prod.fValue > 0.0f)
                {
                    if (bIsResidential)
                    {
                        // For residential buildings, installed PV power above 0.03 × fA_N / sn_G
                        // records the power, which calcEGElectricity treats as full fulfilment.
                        // Otherwise the used PV electricity is recorded as an energy share.
                        // Example: fA_N 300 and sn_G 3 give a threshold of 3.
                        if (localDIN18599Building.ResultsGEG20.Residential.PVResults.fP_total > (localDIN18599Building.ResultsGEG20.Residential.fA_N * 0.03f / localDIN18599Building.BuildingGeometry.sn_G))
                        {
                            Supplement2MeasureElectricity measurePV = new Supplement2MeasureElectricity();
                            measurePV.fP_Total = localDIN18599Building.ResultsGEG20.Residential.PVResults.fP_total;
                            supplement2ResultValues.Measures.Add(measurePV);
                        }
                        else
                        {
                            Supplement2MeasureElectricity measurePV = new Supplement2MeasureElectricity();
                            measurePV.fQ_outg_PV = localDIN18599Building.FinalEnergyHs.TotalFinalEnergy.Q_f_prod_used.Q_f_prod_PV.fValue;
                            supplement2ResultValues.Measures.Add(measurePV);
                        }
                    }
                    else
                    {
                        // Non-residential buildings always record the used PV electricity, never
                        // the installed power.
                        Supplement2MeasureElectricity measurePV = new Supplement2MeasureElectricity();
                        measurePV.fQ_outg_PV = localDIN18599Building.FinalEnergyHs.TotalFinalEnergy.Q_f_prod_used.Q_f_prod_PV.fValue;
                        supplement2ResultValues.Measures.Add(measurePV);
                    }
                }
            }
            else
            {
                // For BEG21 the creditable PV is the building's electric final energy for DHW,
                // heating, ventilation and cooling services. It is compared month by month with
                // the PV production.
                Supplement2MeasureElectricity measurePV = new Supplement2MeasureElectricity();
                P1EnergySource es;
                foreach (P1FinalEnergyValues finalEnergy in localDIN18599Building.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    // Only final energies with type 0 and an electrical energy source add to the
                    // creditable amount.
                    if ((short)finalEnergy.enTypeOfEnergySource == 0)
                    {
                        es = localDIN18599Building.GetEnergySource(finalEnergy.strEnergySourceID);
                        if(es!=null && es.enCategory == P1Enums.CategoryEnergySource.Electrical)
                        {
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_w;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_h;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_h_r;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_rv;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_h_ac;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_c;
                            measurePV.PVAnrechenbar += finalEnergy.Q_f.Q_c_ac;
                        }
                    }
                }

                measurePV.PVVerfuegbar = localDIN18599Building.UnitRenewable.ResultsEnergy.Q_f_prod;

                // For each of the twelve months the credited amount is the smaller of available
                // and creditable; for example 500 available against 300 creditable credits 300.
                // AddUp then forms the annual value that becomes fQ_outg_PV.
                for (int i = 0; i < 12; i++)
                {
                    if (measurePV.PVVerfuegbar[i]>measurePV.PVAnrechenbar[i])
                    {
                        measurePV.PVAngerechnet[i] = measurePV.PVAnrechenbar[i];
                    }else
                    {
                        measurePV.PVAngerechnet[i] = measurePV.PVVerfuegbar[i];
                    }
                }
                measurePV.PVAngerechnet.AddUp();
                measurePV.fQ_outg_PV = measurePV.PVAngerechnet.fValue;
                supplement2ResultValues.Measures.Add(measurePV);

            }
        }

        /// <summary>
        /// Adds one envelope measure when the input states that the building overfulfils the
        /// requirements. Residential buildings supply actual and reference transmission loss,
        /// others their mean U-value sets, and existing public buildings also the primary energy
        /// pair. calcEGEnEVDegQ turns it into a share later.
        /// </summary>
        private void CollectDataSuppl2Measures(DIN18599Building pBuilding)
        {
            if (supplement2InputValues.bBuildingFulfillsRequirementsForEnEVOverfulfillment)
            {
                Supplement2MeasureEnEV measure = new Supplement2MeasureEnEV(
                supplement2InputValues.bIsExistingPublicBuilding, supplement2InputValues.bIsNewPublicBuilding);

                if(bIsResidential)
                {
                    measure.fHT_Ist = localDIN18599Building.ResultsGEG20.Residential.fH_T_exist;
                    measure.fHT_Ref = localDIN18599Building.ResultsGEG20.Residential.fH_T_Ref_KfW;
                }
                else
                {
                    measure.MeanUValueLowTemperature = localDIN18599Building.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
                    measure.MeanUValueNormalTemperature = localDIN18599Building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;
                    measure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating = null; // optional
                }
                
                if(supplement2InputValues.bIsExistingPublicBuilding)
                {
                    if(bIsResidential)
                    {
                        measure.fQP_Ist = localDIN18599Building.ResultsGEG20.Residential.fQ_p_exist;
                        measure.fQP_Ref = localDIN18599Building.ResultsGEG20.Residential.fQ_p_max_NewBuildings;
                    }
                    else
                    {
                        measure.fQP_Ist = localDIN18599Building.ResultsGEG20.NonResidential.fQ_p_exist;
                        measure.fQP_Ref = localDIN18599Building.ResultsGEG20.NonResidential.fQ_p_max_NewBuildings;
                    }
                    
                }

                supplement2ResultValues.Measures.Add(measure);
            }
        }

        /// <summary>
        /// Adds nothing in this class. A derived class can override it.
        /// </summary>
        protected virtual void CollectDataFuelCell()
        {
        }

        /// <summary>
        /// Adds a heat recovery measure if the building uses heat recovery and it reduces the generated heat.
        /// </summary>
        protected virtual void CollectDataHeatRecovery()
        {
            // Runs marked for BEG21 get no heat recovery measure.
            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
            {
                return;
            }

            // A measure is considered only when some AC or ventilation unit of the building
            // actually uses heat recovery.
            if (IsAdequateForWRGMeasure())
            {
                Supplement2MeasureHeatRecovery measure = new Supplement2MeasureHeatRecovery(supplement2InputValues.bIsExistingPublicBuilding);
                // The output with heat recovery is the building's gross generation. The measure is
                // kept only when that is below fQ_outg, that is, when there is a saving to credit.
                // Example: 42000 against 50000 keeps it, and calcEGHeatRecovery credits (50000 -
                // 42000) / 50000 = 0.16.
                measure.fQ_outg_mitWRG = CollectDataOfQGenBrutto(localDIN18599Building);
                if (measure.fQ_outg_mitWRG < supplement2ResultValues.fQ_outg)
                {
                    supplement2ResultValues.Measures.Add(measure);
                }
            }
        }

        /// <summary>
        /// With the heat-pump requirement flag set, adds one heat-pump measure for every
        /// compression, sorption or ventilation heat pump in heating and DHW units. The credited
        /// output excludes backup output that is not part of the heat pump. For BEG21 the renewable
        /// part is also stored.
        /// </summary>
        private void CollectDataHeatPumps()
        {
            if (supplement2InputValues.bHeatPumpFulfillsRequirements)
            {
                // heating units
                foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        if (generator is P58HeatGeneratorHeatPumpComponent)
                        {
                            P58HeatGeneratorHeatPumpComponent hpGenerator = (P58HeatGeneratorHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            // Example: 9000 total output minus 1500 from a heating backup that is
                            // not integrated leaves 7500 credited to the heat pump.
                            measure.fQ_outg_WP = generator.fQ_outg_h_g.fValue + generator.fQ_outg_w_g.fValue;
                            if (!hpGenerator.bIntegratedBackupSystemHeating)
                            {
                                measure.fQ_outg_WP -= hpGenerator.fQ_h_outg_bu.fValue;
                            }
                            if (!hpGenerator.bIntegratedBackupSystemDHW)
                            {
                                measure.fQ_outg_WP -= hpGenerator.fQ_w_outg_bu.fValue;
                            }
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                // For BEG21 the renewable part is the environmental heat input for
                                // heating plus DHW.
                                measure.fQ_outg_renewable_BEG = hpGenerator.fQ_h_in.fValue + hpGenerator.fQ_w_in.fValue;
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                        else if (generator is P58HeatGeneratorSorptionHeatPumpComponent)
                        {
                            P58HeatGeneratorSorptionHeatPumpComponent sorptionGenerator = (P58HeatGeneratorSorptionHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            measure.fQ_outg_WP = generator.fQ_outg_h_g.fValue + generator.fQ_outg_w_g.fValue;
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                // For sorption heat pumps the BEG21 renewable part is the output
                                // minus fuel and auxiliary input, floored at 0 separately for
                                // heating and DHW.
                                measure.fQ_outg_renewable_BEG = Math.Max(0f, sorptionGenerator.fQ_outg_h_g.fValue - sorptionGenerator.Qh_f.fValue - sorptionGenerator.Qh_aux.fValue);
                                measure.fQ_outg_renewable_BEG += Math.Max(0f, sorptionGenerator.fQ_outg_w_g.fValue - sorptionGenerator.Qw_f.fValue - sorptionGenerator.Qw_aux.fValue);
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                        else if (generator is P6HeatGeneratorHeatPumpComponent)
                        {
                            P6HeatGeneratorHeatPumpComponent rvGenerator = (P6HeatGeneratorHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            measure.fQ_outg_WP = generator.fQ_outg_h_g.fValue + generator.fQ_outg_w_g.fValue;
                            // The remaining output of a ventilation heat pump is subtracted only
                            // when its reheating is not electric.
                            if (!rvGenerator.bReheatingElectric)
                            {
                                measure.fQ_outg_WP -= rvGenerator.fQ_h_outg_remaining.fValue;
                                measure.fQ_outg_WP -= rvGenerator.fQ_w_outg_remaining.fValue;
                            }
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                // The BEG21 renewable part subtracts remaining output, the heat
                                // pump's final energy and, for heating, the auxiliary energy,
                                // again floored at 0 for each service.
                                measure.fQ_outg_renewable_BEG = Math.Max(0f, rvGenerator.fQ_outg_h_g.fValue - rvGenerator.fQ_h_outg_remaining.fValue - rvGenerator.fQ_rv_h_f_WP.fValue - rvGenerator.ResultsEnergy.fQ_x_aux.fValue);
                                measure.fQ_outg_renewable_BEG += Math.Max(0f, rvGenerator.fQ_outg_w_g.fValue - rvGenerator.fQ_w_outg_remaining.fValue - rvGenerator.fQ_rv_w_f_WP.fValue);
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
                // DHW units
                foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        if (generator is P58HeatGeneratorHeatPumpComponent)
                        {
                            P58HeatGeneratorHeatPumpComponent hpGenerator = (P58HeatGeneratorHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            // DHW units credit only the DHW output and take off only the DHW
                            // backup.
                            measure.fQ_outg_WP = generator.fQ_outg_w_g.fValue;
                            if (!hpGenerator.bIntegratedBackupSystemDHW)
                            {
                                measure.fQ_outg_WP -= hpGenerator.fQ_w_outg_bu.fValue;
                            }
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                measure.fQ_outg_renewable_BEG = hpGenerator.fQ_w_in.fValue;
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                        else if (generator is P58HeatGeneratorSorptionHeatPumpComponent)
                        {
                            P58HeatGeneratorSorptionHeatPumpComponent sorptionGenerator = (P58HeatGeneratorSorptionHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            measure.fQ_outg_WP = generator.fQ_outg_w_g.fValue;
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                measure.fQ_outg_renewable_BEG = Math.Max(0f, sorptionGenerator.fQ_outg_w_g.fValue - sorptionGenerator.Qw_f.fValue - sorptionGenerator.Qw_aux.fValue);
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                        else if (generator is P6HeatGeneratorHeatPumpComponent)
                        {
                            P6HeatGeneratorHeatPumpComponent rvGenerator = (P6HeatGeneratorHeatPumpComponent)generator;
                            Supplement2MeasureHeatPump measure = new Supplement2MeasureHeatPump(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            measure.fQ_outg_WP = generator.fQ_outg_w_g.fValue;
                            if (!rvGenerator.bReheatingElectric)
                            {
                                measure.fQ_outg_WP -= rvGenerator.fQ_w_outg_remaining.fValue;
                            }
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                measure.fQ_outg_renewable_BEG = Math.Max(0f, rvGenerator.fQ_outg_w_g.fValue - rvGenerator.fQ_w_outg_remaining.fValue - rvGenerator.fQ_rv_w_f_WP.fValue);
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// With the best-available-technology boiler flag set, adds biomass measures for boilers
        /// and manually loaded biomass generators. The energy source category chooses the solid,
        /// oil or gas bucket, and the bio ratio fa_Bio is stored for later weighting. For BEG21
        /// some buckets already hold the reduced amount and some are left empty.
        /// </summary>
        private void CollectDataBiomassBoilers()
        {
            if (supplement2InputValues.bBoilerIsBestAvailableTech)
            {
                // heating units
                foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        if (generator is P58HeatGeneratorBoilerComponent)
                        {
                            P58HeatGeneratorBoilerComponent boiler = generator as P58HeatGeneratorBoilerComponent;
                            Supplement2MeasureBiomassBoiler measure = new Supplement2MeasureBiomassBoiler(supplement2InputValues.bIsExistingPublicBuilding);
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            // Zeta for this generator's unit, taken from the chillers fed by it in
                            // the cloned building.
                            measure.fZeta_AV = GetZetaAV(generator, unit);

                            // Category 10 fills the solid bucket with the full output. Categories
                            // 9 and 6 fill the oil bucket for condensing liquid boilers, 8 and 5
                            // the gas bucket for condensing gas boilers. Any other combination
                            // adds no measure.
                            if (es.enumCategory == 10)
                            {
                                measure.fQ_outg_Bio_fest = generator.fQ_outg_g.fValue;
                            }
                            else if (es.enumCategory == 9 && boiler.bCondensingBoilerLiquid)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_Oel = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = 1.0f;
                                }
                            }
                            else if (es.enumCategory == 6 && es.fa_bio > 0.0f && boiler.bCondensingBoilerLiquid)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_Oel = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = es.fa_bio;
                                }
                            }
                            else if (es.enumCategory == 8 && boiler.bCondensingBoilerGas)
                            {
                                // The bio ratio defaults to 1 and takes the source's fa_bio only
                                // when a biogenic component is referenced and 0 < fa_bio < 1. For
                                // BEG21 the output is reduced by it (10000 × 0.4 = 4000).
                                // Otherwise the full output is stored and fa_Bio carries the 0.4,
                                // which calcEGBiomassBoiler multiplies in.
                                float fBioRatio = 1.0f;
                                if (es.strIDofEnergySourceforBiogenicComponent != null && es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    fBioRatio = es.fa_bio;
                                }
                                if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue * fBioRatio;
                                }
                                else
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue;
                                }
                                measure.fa_Bio = fBioRatio;
                            }
                            else if (es.enumCategory == 5 && es.fa_bio > 0.0f && boiler.bCondensingBoilerGas)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue;
                                }
                                else
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue * es.fa_bio;
                                }
                                measure.fa_Bio = es.fa_bio;
                            }
                            else
                            {
                                // Skips adding the measure that was just created, so boilers on
                                // other fuels leave no trace in Measures.
                                continue;
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                        else if (generator is P5HeatGeneratorBiomassManuallyComponent)
                        {
                            // Manually loaded biomass generators add their measure even when no
                            // category matches, in which case every bucket is left empty.
                            Supplement2MeasureBiomassBoiler measure = new Supplement2MeasureBiomassBoiler(supplement2InputValues.bIsExistingPublicBuilding);
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;

                            if (es.enumCategory == 10)
                            {
                                measure.fQ_outg_Bio_fest = generator.fQ_outg_g.fValue;
                            }
                            else if (es.enumCategory == 9)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_Oel = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = es.fa_bio;
                                }
                            }
                            else if (es.enumCategory == 8)
                            {
                                float fBioRatio = 1.0f;
                                if (es.strIDofEnergySourceforBiogenicComponent != null && es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    fBioRatio = es.fa_bio;
                                }
                                if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue * fBioRatio;
                                }
                                else
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue;
                                }
                                measure.fa_Bio = fBioRatio;
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
                // DHW units
                foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        if (generator is P58HeatGeneratorBoilerComponent)
                        {
                            P58HeatGeneratorBoilerComponent boiler = generator as P58HeatGeneratorBoilerComponent;
                            Supplement2MeasureBiomassBoiler measure = new Supplement2MeasureBiomassBoiler(supplement2InputValues.bIsExistingPublicBuilding);
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;

                            if (es.enumCategory == 10)
                            {
                                measure.fQ_outg_Bio_fest = generator.fQ_outg_g.fValue;
                            }
                            else if (es.enumCategory == 9 && boiler.bCondensingBoilerLiquid)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_Oel = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = 1.0f;
                                }
                            }
                            else if (es.enumCategory == 6 && es.fa_bio > 0.0f && boiler.bCondensingBoilerLiquid)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_Oel = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = es.fa_bio;
                                }
                            }
                            else if (es.enumCategory == 8 && boiler.bCondensingBoilerGas)
                            {
                                // In DHW units a condensing gas boiler on category 8 counts in
                                // full with bio ratio 1; the biogenic-component check of the
                                // heating loop is not made here.
                                measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue;
                                measure.fa_Bio = 1.0f;
                            }
                            else if (es.enumCategory == 5 && es.fa_bio > 0.0f && boiler.bCondensingBoilerGas)
                            {
                                if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue;
                                    measure.fa_Bio = es.fa_bio;
                                }
                                else
                                {
                                    measure.fQ_outg_Bio_gas = generator.fQ_outg_g.fValue * es.fa_bio;
                                }
                            }
                            else
                            {
                                continue;
                            }
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// With the high-efficiency CHP flag set, adds biogas CHP measures. In heating units the
        /// CHP heat is split into the part feeding absorption cooling, weighted by zeta, and the
        /// rest, both scaled by the bio ratio. DHW units add the CHP heat without a cooling split.
        /// CollectDataKWKOther later skips the generators added here.
        /// </summary>
        private void CollectDataKWKBiogas()
        {
            if (supplement2InputValues.bCoGenIsHighEfficient)
            {
                float biogasRatio = 0.0f;
                P1EnergySource es = null;

                // heating units
                foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        if (generator is P9CombinedHeatPowerGeneration)
                        {
                            es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                            {
                                // For BEG21 the ratio is 1 for category 8 unless a biogenic
                                // component gives a ratio strictly between 0 and 1. Category 5
                                // counts only with such a component.
                                biogasRatio = 0.0f;
                                if (es.enumCategory == 8)
                                {
                                    biogasRatio = 1.0f;
                                    if (es.strIDofEnergySourceforBiogenicComponent != null && es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                    {
                                        biogasRatio = es.fa_bio;
                                    }
                                }
                                if (es.enumCategory == 5 && es.strIDofEnergySourceforBiogenicComponent != null && es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    biogasRatio = es.fa_bio;
                                }
                                if (biogasRatio > 0.0f)
                                {
                                    P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;
                                    Supplement2MeasureCoGenBiogas measure = new Supplement2MeasureCoGenBiogas(supplement2InputValues.bIsExistingPublicBuilding);
                                    measure.strGeneratorID = generator.strObjectID;
                                    measure.strGeneratorName = generator.strName;
                                    measure.fZeta_AV = GetZetaAV(generator, unit);
                                    // Share of the unit's annual output that goes to absorption
                                    // cooling. Example: heat 10000, share 0.2, zeta 0.7 and ratio
                                    // 1 give 1400 for cooling and 8000 for heating.
                                    measure.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
                                    measure.fQ_c_outg_Bio_gas = chpGenerator.fQ_h_outg_CHP_a * measure.fRatioAbsorptionCooling * measure.fZeta_AV * biogasRatio;
                                    measure.fQ_outg_CHP = chpGenerator.fQ_h_outg_CHP_a * (1.0f - measure.fRatioAbsorptionCooling) * biogasRatio;
                                    measure.fa_Bio = biogasRatio;
                                    supplement2ResultValues.Measures.Add(measure);
                                }
                            }
                            else
                            {
                                // Outside BEG21 category 8 counts in full and category 5 with its
                                // fa_bio. Values above 1 are capped.
                                float fBioRatio = 0.0f;
                                if (es.enumCategory == 8)
                                {
                                    fBioRatio = 1.0f;
                                }
                                if (es.enumCategory == 5 && es.fa_bio > 0.0f)
                                {
                                    fBioRatio = es.fa_bio;
                                }
                                if (fBioRatio > 1.0f)
                                {
                                    fBioRatio = 1.0f;
                                }
                                // Ratios of 1% or less add no measure.
                                if (fBioRatio > 0.01f)
                                {
                                    P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;
                                    Supplement2MeasureCoGenBiogas measure = new Supplement2MeasureCoGenBiogas(supplement2InputValues.bIsExistingPublicBuilding);
                                    measure.strGeneratorID = generator.strObjectID;
                                    measure.strGeneratorName = generator.strName;
                                    measure.fZeta_AV = GetZetaAV(generator, unit);
                                    measure.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
                                    measure.fQ_c_outg_Bio_gas = chpGenerator.fQ_h_outg_CHP_a * measure.fRatioAbsorptionCooling * measure.fZeta_AV * fBioRatio;
                                    measure.fQ_outg_CHP = chpGenerator.fQ_h_outg_CHP_a * (1.0f - measure.fRatioAbsorptionCooling) * fBioRatio;
                                    measure.fa_Bio = fBioRatio;
                                    supplement2ResultValues.Measures.Add(measure);
                                }
                            }
                        }
                    }
                }
                // DHW units
                foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                        if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                        {
                            // The DHW loop looks up the source before checking that the generator
                            // is a CHP. Under BEG21 both categories 8 and 5 qualify, with the same
                            // ratio rule as above.
                            if (generator is P9CombinedHeatPowerGeneration && (es.enumCategory == 8 || es.enumCategory == 5))
                            {
                                P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;
                                Supplement2MeasureCoGenBiogas measure = new Supplement2MeasureCoGenBiogas(supplement2InputValues.bIsExistingPublicBuilding);
                                measure.strGeneratorID = generator.strObjectID;
                                measure.strGeneratorName = generator.strName;
                                biogasRatio = 1.0f;
                                if (es.strIDofEnergySourceforBiogenicComponent != null && es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    biogasRatio = es.fa_bio;
                                }
                                measure.fQ_outg_CHP = chpGenerator.fQ_h_outg_CHP_a * biogasRatio;
                                measure.fa_Bio = biogasRatio;
                                supplement2ResultValues.Measures.Add(measure);
                            }
                        }
                        else if (generator is P9CombinedHeatPowerGeneration && es.enumCategory == 8)
                        {
                            P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;
                            Supplement2MeasureCoGenBiogas measure = new Supplement2MeasureCoGenBiogas(supplement2InputValues.bIsExistingPublicBuilding);
                            measure.strGeneratorID = generator.strObjectID;
                            measure.strGeneratorName = generator.strName;
                            // Outside BEG21 only category 8 counts in DHW units, with the full CHP
                            // heat and no fa_Bio set.
                            measure.fQ_outg_CHP = chpGenerator.fQ_h_outg_CHP_a;
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Some measures allow for a CHP unit to be used. This function returns true if a really effecient CHP unit
        /// is already handled by those measures, so that the code does not handle it a second time.
        /// </summary>
        /// <param name="sGeneratorID"></param>
        /// <returns></returns>
        protected bool handledMeasureCoGenBiogas(string sGeneratorID)
        {
            Supplement2MeasureCoGenBiogas biogasKWKMeasure;

            // Scans only the measures collected so far, so CollectDataKWKBiogas must run before
            // CollectDataKWKOther for the exclusion by generator ID to take effect.
            foreach (Supplement2Measure measure in supplement2ResultValues.Measures)
            {
                if (measure is Supplement2MeasureCoGenBiogas)
                {
                    biogasKWKMeasure = measure as Supplement2MeasureCoGenBiogas;

                    if (biogasKWKMeasure.strGeneratorID == sGeneratorID)
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// This function collects the remaining KWK Units that have not been handled by any other Measure.
        /// </summary>
        protected internal virtual void CollectDataKWKOther()
        {
            // With the high-efficiency CHP flag set, adds one other-CHP measure for each CHP unit
            // whose source is not category 8. The CHP heat goes into a solid, oil or gas bucket by
            // category. Heating units weight the absorption-cooling part by zeta; DHW units take
            // the heat unweighted.
            if(supplement2InputValues.bCoGenIsHighEfficient)
            {
                P1EnergySource es = null;
                float biogasRatio = 0.0f;

                // heating units
                foreach(P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
                {
                    foreach(P58HeatGeneratorComponent generator in unit.Generators)
                    {
                        // CHP units not yet handled by another measure
                        if(!handledMeasureCoGenBiogas(generator.strObjectID) && generator is P9CombinedHeatPowerGeneration)
                        {
                            es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            
                            // Category 8 is left to CollectDataKWKBiogas. The heating loop also
                            // skips generators that function already handled.
                            if (es.enumCategory != 8)
                            {
                                // Reset for each generator. It keeps fa_bio only when that lies
                                // strictly between 0 and 1.
                                biogasRatio = 0.0f;
                                // always add biomass ratio if exists
                                if (es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    biogasRatio = es.fa_bio;
                                }

                                P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;

                                // The measure is told whether the CHP type equals 4, which the
                                // measure class evaluates.
                                Supplement2MeasureCoGenOther measure = new Supplement2MeasureCoGenOther(supplement2InputValues.bIsExistingPublicBuilding, chpGenerator.enumCHPType == 4);
                                measure.strGeneratorID = generator.strObjectID;
                                measure.strGeneratorName = generator.strName;
                                measure.IsForHeating = true;
                                measure.fZeta_AV = GetZetaAV(generator, unit);
                                // The cooling share is computed only when the unit has annual
                                // output; otherwise it stays at the measure's initial value.
                                if (unit.ResultsEnergy.Annual.fValue > 0.0001f)
                                {
                                    measure.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
                                }
                                if (es.enumCategory == 10)
                                {
                                    // Weighted output = heat × (cooling share × zeta + rest).
                                    // Example: 10000 × (0.2 × 0.7 + 0.8) = 9400.
                                    measure.fQ_outg_SolidKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                }
                                else if (es.enumCategory == 9)
                                {
                                    if(!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                    }
                                }
                                else if (es.enumCategory == 0)
                                {
                                    measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                }
                                else if (es.enumCategory == 5)
                                {
                                    if(localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        // Under BEG21 a biogenic ratio below 1% drops the measure
                                        // through continue, so it is never added.
                                        if(biogasRatio<0.01f)
                                        { // if <1% biomass for GEG then dont add anything
                                            continue;
                                        }
                                        biogasRatio = es.fa_bio;
                                        measure.fQ_outg_GasKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling))
                                        * biogasRatio; // if <1% biomass for GEG then biogasRatio ist 0, otherwise it is es.fa_bio
                                    }
                                    else
                                    {
                                        // Outside BEG21 the whole weighted heat goes into the gas
                                        // bucket; calcEGHeightEfficientCoGenOther later applies 1
                                        // - fa_Bio to it.
                                        measure.fQ_outg_GasKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                    }
                                }
                                else if (es.enumCategory == 6)
                                {
                                    if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        if (biogasRatio < 0.01f)
                                        { // if <1% biomass for GEG then dont add anything
                                            continue;
                                        }
                                        biogasRatio = es.fa_bio;
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling))
                                        * biogasRatio; // if <1% biomass for GEG then biogasRatio ist 0, otherwise it is es.fa_bio
                                    }
                                    else
                                    {
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                    }
                                }
                                else if (es.enumCategory == 7)
                                {
                                    measure.fQ_outg_SolidKWK = chpGenerator.fQ_h_outg_CHP_a
                                        * ((measure.fRatioAbsorptionCooling * measure.fZeta_AV) + (1.0f - measure.fRatioAbsorptionCooling));
                                }

                                supplement2ResultValues.Measures.Add(measure);
                            }
                        }
                    }
                }
                // DHW Units
                foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent generator in unit.Generators)
                    {

                        if (generator is P9CombinedHeatPowerGeneration)
                        {
                            es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            // The DHW loop does not check handledMeasureCoGenBiogas and uses the
                            // full CHP heat without cooling weighting.
                            if (es.enumCategory != 8)
                            {
                                biogasRatio = 0.0f;
                                if (es.fa_bio > 0.0f && es.fa_bio < 1.0f)
                                {
                                    biogasRatio = es.fa_bio;
                                }
                                P9CombinedHeatPowerGeneration chpGenerator = generator as P9CombinedHeatPowerGeneration;

                                Supplement2MeasureCoGenOther measure = new Supplement2MeasureCoGenOther(supplement2InputValues.bIsExistingPublicBuilding, chpGenerator.enumCHPType == 4);
                                measure.strGeneratorID = generator.strObjectID;
                                measure.strGeneratorName = generator.strName;
                                measure.IsForDHW = true;
                                if (es.enumCategory == 10)
                                {
                                    measure.fQ_outg_SolidKWK = chpGenerator.fQ_h_outg_CHP_a;
                                }
                                else if (es.enumCategory == 9)
                                {
                                    if (!localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a;
                                    }
                                }
                                else if (es.enumCategory == 0)
                                {
                                    measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a;
                                }
                                else if (es.enumCategory == 5)
                                {
                                    if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        if (biogasRatio < 0.01f)
                                        { // if <1% biomass for GEG then dont add anything
                                            continue;
                                        }
                                        biogasRatio = es.fa_bio;
                                        measure.fQ_outg_GasKWK = chpGenerator.fQ_h_outg_CHP_a * biogasRatio; // if <1% biomass for GEG then biogasRatio ist 0, otherwise it is es.fa_bio
                                    }
                                    else
                                    {
                                        measure.fQ_outg_GasKWK = chpGenerator.fQ_h_outg_CHP_a;
                                    }
                                }
                                else if (es.enumCategory == 6)
                                {
                                    if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                                    {
                                        if (biogasRatio < 0.01f)
                                        { // if <1% biomass for GEG then dont add anything
                                            continue;
                                        }
                                        biogasRatio = es.fa_bio;
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a * biogasRatio; // if <1% biomass for GEG then biogasRatio ist 0, otherwise it is es.fa_bio
                                    }
                                    else
                                    {
                                        measure.fQ_outg_OilKWK = chpGenerator.fQ_h_outg_CHP_a;
                                    }
                                }
                                else if (es.enumCategory == 7)
                                {
                                    measure.fQ_outg_SolidKWK = chpGenerator.fQ_h_outg_CHP_a; // The variable for solid and this variable are not used in the GEG24 rule
                                }
                                // fa_Bio is set from the source for DHW measures.
                                // calcEGHeightEfficientCoGenOther weights their gas bucket by 1 -
                                // fa_Bio.
                                measure.fa_Bio = es.fa_bio;
                                supplement2ResultValues.Measures.Add(measure);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// With the Solar Keymark set, adds one solar measure for each collector in heating and DHW
        /// units and sums their collector areas. For residential buildings outside BEG21 with a
        /// main zone, it adds a summary measure when the total area reaches the required share of
        /// fA_N. calcEGSolar treats that measure as full fulfilment.
        /// </summary>
        private void CollectDataSolarHeat()
        {
            if (supplement2InputValues.bSolarKeymark)
            {
                float gesamt = 0;

                foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent gen in unit.Generators)
                    {
                        if (gen is P58HeatGeneratorSolarComponent)
                        {
                            Supplement2MeasureSolar solarMeasure = new Supplement2MeasureSolar();
                            P58HeatGeneratorSolarComponent solarComponent = gen as P58HeatGeneratorSolarComponent;
                            solarMeasure.strGeneratorID = gen.strObjectID;
                            solarMeasure.strGeneratorName = gen.strName;
                            solarMeasure.fZeta_AV = GetZetaAV(gen, unit);
                            // Collectors in heating units split their heating yield into the part
                            // feeding absorption cooling, weighted by zeta, and the rest.
                            solarMeasure.fRatioAbsorptionCooling = unit.ResultsEnergy.Annual.fQ_h_r.outg / unit.ResultsEnergy.Annual.fValue;
                            solarMeasure.fQ_w_sol = solarComponent.fQ_w_sol.fValue;
                            solarMeasure.fQ_h_sol = solarComponent.fQ_h_sol.fValue * (1.0f - solarMeasure.fRatioAbsorptionCooling);
                            solarMeasure.fQ_c_outg_sol = solarComponent.fQ_h_sol.fValue * solarMeasure.fRatioAbsorptionCooling * solarMeasure.fZeta_AV;

                            
                            supplement2ResultValues.Measures.Add(solarMeasure);

                            // The collector areas of heating and DHW units are added into one
                            // total for the area check below.
                            gesamt += solarComponent.fA_c;
                        }
                    }
                }

                
                foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
                {
                    foreach (P58HeatGeneratorComponent gen in unit.Generators)
                    {
                        if (gen is P58HeatGeneratorSolarComponent)
                        {
                            Supplement2MeasureSolar solarMeasure = new Supplement2MeasureSolar();
                            P58HeatGeneratorSolarComponent solarComponent = gen as P58HeatGeneratorSolarComponent;
                            solarMeasure.strGeneratorID = gen.strObjectID;
                            solarMeasure.strGeneratorName = gen.strName;
                            solarMeasure.fQ_w_sol = solarComponent.fQ_w_sol.fValue;
                            
                            supplement2ResultValues.Measures.Add(solarMeasure);
                            gesamt += solarComponent.fA_c;
                        }
                    }
                }
                // The area check needs residential use, a run outside BEG21 and a set main zone.
                if (bIsResidential && !localDIN18599Building.ResultsGEG20.bIsForBEG21 && pMainZone != null)
                {
                    // Check if the solar thermal system is extensiv enough
                    if (pMainZone.Geometry.sn_we <= 2)
                    {
                        // At most two dwellings need 4% of fA_N, more dwellings 3%. Example: fA_N
                        // 250 gives 10 and 7.5; a total of 12 passes both.
                        if (gesamt >= ResultsGEG20.Residential.fA_N * 0.04f)
                        {
                            Supplement2MeasureSolar solarMeasure = new Supplement2MeasureSolar();
                            solarMeasure.fA_c_total = gesamt;
                            solarMeasure.fA_c_required = ResultsGEG20.Residential.fA_N * 0.04f;
                            supplement2ResultValues.Measures.Add(solarMeasure);
                        }
                    }
                    else
                    {
                        if (gesamt >= ResultsGEG20.Residential.fA_N * 0.03f)
                        {
                            Supplement2MeasureSolar solarMeasure = new Supplement2MeasureSolar();
                            solarMeasure.fA_c_total = gesamt;
                            solarMeasure.fA_c_required = ResultsGEG20.Residential.fA_N * 0.03f;
                            supplement2ResultValues.Measures.Add(solarMeasure);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds district heating measures for heating and DHW units, and district cooling measures
        /// from the cooling units of the cloned building. Each measure records the delivered output
        /// and its renewable share fEG. calcEGDistrict credits a measure only when fEG exceeds 0.5.
        /// </summary>
        private void CollectDataDistrictHeatingCooling()
        {
            // district heating for heating
            foreach (P5HeatGenerationUnit unit in localDIN18599Building.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    if (generator is P58HeatGeneratorDistrictComponent)
                    {
                        Supplement2MeasureDistrictHeatingCooling measure = new Supplement2MeasureDistrictHeatingCooling();
                        measure.IsForHeating = true;
                        measure.strGeneratorID = generator.strObjectID;
                        measure.strGeneratorName = generator.strName;
                        measure.fQ_outg_NFW = generator.fQ_outg_g.fValue;
                        // fEG comes from the source's fa_bio for BEG21, or 0 when the source is
                        // missing. Otherwise it comes from the source's own GEG district value or
                        // from the single input value. With bUseEnergySourcesEG set and no source
                        // found, fEG is left unset.
                        if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fa_bio;
                            }
                            else
                            {
                                measure.fEG = 0.0f;
                            }
                        }
                        else if (supplement2InputValues.bUseEnergySourcesEG)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fEGforGEGforDistrictHeatingCooling;
                            }
                        }
                        else
                        {
                            measure.fEG = supplement2InputValues.fEG_DistrictHeating;
                        }
                        // Heating measures are kept only with a positive share. The DHW and
                        // cooling measures below are added even at 0.
                        if (measure.fEG > 0.0f)
                        {
                            supplement2ResultValues.Measures.Add(measure);
                        }
                    }
                }
            }
            // district heating for DHW
            foreach (P8DHWGenerationUnit unit in localDIN18599Building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    if (generator is P58HeatGeneratorDistrictComponent)
                    {
                        Supplement2MeasureDistrictHeatingCooling measure = new Supplement2MeasureDistrictHeatingCooling();
                        measure.IsForDHW = true;
                        measure.strGeneratorID = generator.strObjectID;
                        measure.strGeneratorName = generator.strName;
                        measure.fQ_outg_NFW = generator.fQ_outg_g.fValue;
                        if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fa_bio;
                            }
                            else
                            {
                                measure.fEG = 0.0f;
                            }
                        }
                        else if (supplement2InputValues.bUseEnergySourcesEG)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fEGforGEGforDistrictHeatingCooling;
                            }
                        }
                        else
                        {
                            measure.fEG = supplement2InputValues.fEG_DistrictHeating;
                        }
                        supplement2ResultValues.Measures.Add(measure);
                    }
                }
            }
            // district cooling
            foreach (P7ColdGenerationUnit unit in clonedBuildingForIntBoolCalculation.UnitCooling.Values)
            {
                foreach (P7ColdGeneratorComponent generator in unit.Generators)
                {
                    if (generator is P7ColdGeneratorComponentCompressionChiller && (generator as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                    {
                        Supplement2MeasureDistrictHeatingCooling measure = new Supplement2MeasureDistrictHeatingCooling();
                        measure.IsForCooling = true;
                        measure.fQ_outg_FK = generator.fQ_C_outg.fValue;
                        if (localDIN18599Building.ResultsGEG20.bIsForBEG21)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fa_bio;
                            }
                            else
                            {
                                measure.fEG = 0.0f;
                            }
                        }
                        else if (supplement2InputValues.bUseEnergySourcesEG)
                        {
                            P1EnergySource es = localDIN18599Building.GetEnergySource(generator.strEnergySource);
                            if (es != null)
                            {
                                measure.fEG = es.fEGforGEGforDistrictHeatingCooling;
                            }
                        }
                        else
                        {
                            measure.fEG = supplement2InputValues.fEG_DistrictCooling;
                        }
                        supplement2ResultValues.Measures.Add(measure);
                    }
                }
            }
        }

        private void calcSupplement2EnEV(DIN18599Building pBuilding, Supplement2Result pResult)
        {
            // Each measure type adds its fulfilment share to its own sum in pResult, and most also
            // add their BEG renewable output to fQ_outg_Renewable. Envelope measures add no
            // renewable output. The sums are added to, so they must start at their reset values.
            foreach (Supplement2Measure measure in pResult.Measures)
            {
                if (measure is Supplement2MeasureBiomassBoiler)
                {
                    calcEGBiomassBoiler((Supplement2MeasureBiomassBoiler)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureBiomassBoiler).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureCoGenBiogas)
                {
                    calcEGHeightEfficientCoGenBiogas((Supplement2MeasureCoGenBiogas)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureCoGenBiogas).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureCoGenOther)
                {
                    calcEGHeightEfficientCoGenOther((Supplement2MeasureCoGenOther)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureCoGenOther).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureEnEV)
                {
                    calcEGEnEVDegQ((Supplement2MeasureEnEV)measure, pResult);
                }
                else if (measure is Supplement2MeasureHeatPump)
                {
                    calcEGHeatPump((Supplement2MeasureHeatPump)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureHeatPump).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureHeatRecovery)
                {
                    calcEGHeatRecovery((Supplement2MeasureHeatRecovery)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureHeatRecovery).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureRegCooling)
                {
                    calcEGRegCooling((Supplement2MeasureRegCooling)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureRegCooling).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureSolar)
                {
                    calcEGSolar(pBuilding, (Supplement2MeasureSolar)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureSolar).fQ_outg_renewable_BEG;
                }
                else if (measure is Supplement2MeasureDistrictHeatingCooling)
                {
                    calcEGDistrict((Supplement2MeasureDistrictHeatingCooling)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureDistrictHeatingCooling).fQ_outg_renewable_BEG;
                } else if (measure is Supplement2MeasureElectricity)
                {
                    calcEGElectricity((Supplement2MeasureElectricity)measure, pResult);
                    pResult.fQ_outg_Renewable += (measure as Supplement2MeasureElectricity).fQ_outg_renewable_BEG;
                } 
            }

            // Total fulfilment. Example: fEG_WP 0.6 + fEG_Solar 0.5 = 1.1, which meets the bar of
            // 1.
            pResult.fEG_total = pResult.fEG_Bio_fest + pResult.fEG_Bio_gasKWK + pResult.fEG_Bio_oel + pResult.fEG_EnEV + pResult.fEG_FK + pResult.fEG_KWK + pResult.fEG_NFW + pResult.fEG_regK + pResult.fEG_Solar + pResult.fEG_WP + pResult.fEG_Electricity + pResult.fEG_WRG;

            pResult.bSupplement2Fulfilled = pResult.fEG_total >= 1.0f;

            // Existing public buildings with the exception input count as fulfilled whatever their
            // total.
            if (supplement2InputValues.bIsExistingPublicBuilding && supplement2InputValues.bPublicBuildingWithException)
            {
                pResult.bSupplement2Fulfilled = true;
            }

            // The BEG21 renewable ratio is formed only when the output exceeds 0.01.
            if(localDIN18599Building.ResultsGEG20.bIsForBEG21 && pResult.fQ_outg > 0.01f)
            {
                pResult.fRatio_Renewable = pResult.fQ_outg_Renewable / pResult.fQ_outg;
            }
        }

        private void calcEGDistrict(Supplement2MeasureDistrictHeatingCooling measure, Supplement2Result pResult)
        {
            // Example: 30000 district heat out of fQ_outg 60000 with fEG 0.6 gives fDG_NFW 0.5 and
            // adds 0.5 × 0.6 = 0.3 to fEG_NFW.
            measure.fDG_NFW = measure.fQ_outg_NFW / pResult.fQ_outg;
            measure.fQ_outg_renewable_NFW = measure.fQ_outg_NFW * measure.fEG;
            if (measure.fEG > 0.5f)
            {
                pResult.fEG_NFW += measure.fDG_NFW * measure.fEG;
            }
            else
            {
                measure.strAdditionalInformation = "Anteil erneuerbarer Energien aus dem Wärmenetz erfüllt nicht den Mindestanteil von 50% nach GEG §44";
            }

            // The cooling part follows the same rule; for heating-only measures fQ_outg_FK adds a
            // share of 0.
            measure.fDG_FK = measure.fQ_outg_FK / pResult.fQ_outg;
            measure.fQ_outg_renewable_FK = measure.fQ_outg_FK * measure.fEG;
            if (measure.fEG > 0.5f)
            {
                pResult.fEG_FK += measure.fDG_FK * measure.fEG;
            }
            else
            {
                measure.strAdditionalInformation = "Anteil erneuerbarer Energien aus dem Kältenetz erfüllt nicht den Mindestanteil von 50% nach GEG §44";
            }

            measure.fDG = measure.fDG_FK + measure.fDG_NFW;

            // Required share is the inverse of the renewable share, e.g. fEG 0.6 gives about 1.67.
            measure.fPA = 1.0f / measure.fEG;
        }

        private void calcEGSolar(DIN18599Building pBuilding, Supplement2MeasureSolar measure, Supplement2Result pResult)
        {
            // For BEG21 the credited solar heat is heating + DHW + cooling yield, divided by the
            // total output and by fPA.
            if (pBuilding.ResultsGEG20.bIsForBEG21)
            {
                measure.fQ_Solar = measure.fQ_h_sol + measure.fQ_w_sol + measure.fQ_c_outg_sol;

                measure.fDG = measure.fQ_Solar / pResult.fQ_outg;

                pResult.fEG_Solar += measure.fDG / measure.fPA;
            }
            else
            {
                // A summary measure from the area check sets fDG to fPA and raises fEG_Solar to at
                // least 1, without adding to it; per-collector measures take the share path in the
                // else branch.
                if (measure.fA_c_total > 0.0f) // means solar thermal system has a sufficient area
                {
                    measure.fDG = measure.fPA;
                    if (pResult.fEG_Solar < 1.0f)
                    {
                        pResult.fEG_Solar = 1.0f;
                    }
                }
                else
                {
                    measure.fQ_Solar = measure.fQ_h_sol + measure.fQ_w_sol + measure.fQ_c_outg_sol;
                    measure.fDG = measure.fQ_Solar / pResult.fQ_outg;
                    pResult.fEG_Solar += measure.fDG / measure.fPA;
                }
            }
        }

        private void calcEGElectricity(Supplement2MeasureElectricity measure, Supplement2Result pResult)
        {
            // A measure with installed power sets fDG to fPA, so it adds exactly 1. Otherwise the
            // PV output share is divided by fPA.
            if (measure.fP_Total > 0.0f)
            {
                measure.fDG = measure.fPA;
                pResult.fEG_Electricity += measure.fDG / measure.fPA;
            }
            else
            {
                measure.fDG = measure.fQ_outg_PV / pResult.fQ_outg;
                pResult.fEG_Electricity += measure.fDG / measure.fPA;
            }
        }


        private void calcEGRegCooling(Supplement2MeasureRegCooling measure, Supplement2Result pResult)
        {
            // Regenerative cooling share of the total output, divided by the measure's required
            // share.
            measure.fDG = measure.fQ_outg_regK / pResult.fQ_outg;

            pResult.fEG_regK += measure.fDG / measure.fPA;
        }

        private void calcEGHeatPump(Supplement2MeasureHeatPump measure, Supplement2Result pResult)
        {
            // Example: 30000 heat-pump output against 60000 total gives 0.5. With an fPA of 0.5
            // that adds 1.0 to fEG_WP.
            measure.fDG = measure.fQ_outg_WP / pResult.fQ_outg;

            pResult.fEG_WP += measure.fDG / measure.fPA;
        }

        private void calcEGHeatRecovery(Supplement2MeasureHeatRecovery measure, Supplement2Result pResult)
        {
            // The saving from heat recovery, as a share of the total, is credited. The saving
            // itself is stored as the BEG renewable output afterwards, so the value
            // calcSupplement2EnEV adds to fQ_outg_Renewable is the one set here.
            measure.fDG = (pResult.fQ_outg - measure.fQ_outg_mitWRG) / pResult.fQ_outg;

            pResult.fEG_WRG += measure.fDG / measure.fPA;
            measure.fQ_outg_renewable_BEG = pResult.fQ_outg - measure.fQ_outg_mitWRG;
        }

        protected internal void calcEGEnEVDegQ(Supplement2MeasureEnEV measure, Supplement2Result pResult)
        {
            // Existing public buildings use the worst U-value ratio and the primary energy margin
            // fDG_QP = 1 - actual / reference.
            if (supplement2InputValues.bIsExistingPublicBuilding)
            {
                float fMaxFactor = 0;

                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.OpaqueCEsToOutside);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.Rooflights);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.TransparentFenestrationSystems);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.CurtainWalls);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.OpaqueCEsToOutside);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.Rooflights);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.TransparentFenestrationSystems);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.CurtainWalls);

                measure.fDG_QP = 1.0f - measure.fQP_Ist / measure.fQP_Ref;

                // Worst ratio at most 1 with a non-negative primary energy margin gives full
                // fulfilment. A ratio below 1 with a negative margin credits 1 - ratio divided by
                // fPA_HT. A ratio above 1 changes neither value.
                if (fMaxFactor <= 1 && measure.fDG_QP >= 0.0f)
                {
                    measure.fDG_HT = measure.fDG_HT;
                    measure.fEG_HT = 1.0f;
                }
                else if (fMaxFactor < 1)
                {
                    measure.fDG_HT = 1.0f - fMaxFactor;
                    measure.fEG_HT = measure.fDG_HT / measure.fPA_HT;
                }

                // The other-fulfilment input for public buildings overrides both values with full
                // fulfilment.
                if (supplement2InputValues.bPublicBuildingOtherFulfillment)
                {
                    measure.fDG_HT = measure.fPA_HT;
                    measure.fEG_HT = 1.0f;
                }

                measure.fDG = measure.fDG_HT;
                pResult.fEG_EnEV = measure.fEG_HT;
            }
            else if(bIsResidential)
            {
                // Residential: margin = 1 - actual / reference transmission loss. Example: 0.4 /
                // 0.5 gives 0.2, divided by fPA_HT. It is stored in the result only when positive.
                measure.fDG_HT = 1.0f - measure.fHT_Ist / measure.fHT_Ref;
                measure.fEG_HT = measure.fDG_HT / measure.fPA_HT;
                if (measure.fDG_HT > 0.0f)
                {
                    measure.fDG = measure.fDG_HT;
                    pResult.fEG_EnEV = measure.fEG_HT;
                }
            }
            else
            {
                float fMaxFactor = 0;

                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.OpaqueCEsToOutside);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.Rooflights);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.TransparentFenestrationSystems);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueLowTemperature.CurtainWalls);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.OpaqueCEsToOutside);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.Rooflights);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.TransparentFenestrationSystems);
                fMaxFactor = calcMaxFactor(fMaxFactor, measure.MeanUValueNormalTemperature.CurtainWalls);

                // Non-residential: the worst U-value ratio below 1 credits 1 - ratio, e.g. 0.85
                // gives 0.15. This branch adds to fEG_EnEV, while the two above assign it.
                if (fMaxFactor < 1)
                {
                    measure.fDG = 1.0f - fMaxFactor;
                    pResult.fEG_EnEV += measure.fDG / measure.fPA_HT;
                }
            }
        }

        private void calcEGHeightEfficientCoGenOther(Supplement2MeasureCoGenOther measure, Supplement2Result pResult)
        {
            // Gas CHP heat counts with its non-biogenic part, oil and solid heat in full. Example:
            // fa_Bio 0.2, gas 10000 and total 50000 give 0.8 × 0.2 = 0.16.
            measure.fDG = (1.0f - measure.fa_Bio) * measure.fQ_outg_GasKWK / pResult.fQ_outg + measure.fQ_outg_OilKWK / pResult.fQ_outg + measure.fQ_outg_SolidKWK / pResult.fQ_outg;

            pResult.fEG_KWK += measure.fDG / measure.fPA;
        }

        private void calcEGHeightEfficientCoGenBiogas(Supplement2MeasureCoGenBiogas measure, Supplement2Result pResult)
        {
            // Biogas CHP heat is the cooling part plus the direct part, weighted by fa_Bio.
            // Example: 1400 + 8000 with fa_Bio 1 over 47000 gives 0.2.
            measure.fQ_outg_Gas_KWK = measure.fQ_c_outg_Bio_gas + measure.fQ_outg_CHP;

            measure.fDG = measure.fa_Bio * measure.fQ_outg_Gas_KWK / pResult.fQ_outg;

            pResult.fEG_Bio_gasKWK += measure.fDG / measure.fPA;
        }

        private void calcEGBiomassBoiler(Supplement2MeasureBiomassBoiler measure, Supplement2Result pResult)
        {
            // Solid biomass counts in full, oil and gas with fa_Bio. Example: gas 10000 at 0.4
            // over 50000 gives 0.08.
            measure.fDG_fest = measure.fQ_outg_Bio_fest / pResult.fQ_outg;

            measure.fDG_oel = measure.fa_Bio * measure.fQ_outg_Bio_Oel / pResult.fQ_outg;

            measure.fDG_gas = measure.fa_Bio * measure.fQ_outg_Bio_gas / pResult.fQ_outg;

            pResult.fEG_Bio_fest += measure.fDG_fest / measure.fPA;
            pResult.fEG_Bio_oel += measure.fDG_oel / measure.fPA;
            // The gas part is divided by its own required share fPA_gas and added to the same sum
            // as biogas CHP.
            pResult.fEG_Bio_gasKWK += measure.fDG_gas / measure.fPA_gas;

            measure.fDG = measure.fDG_fest + measure.fDG_oel + measure.fDG_gas;
        }


        protected internal float calcMaxFactor(float fBefore, ResultsEnEV09MeanUandASingleCategory meanUAndA)
        {
            // Categories with practically no area or no limit keep the previous maximum. Unlike
            // calculateMaxAHU there is no 1.4 divisor for existing buildings.
            if(meanUAndA.fSumA<0.0001f || meanUAndA.MaxMeanUValue<0.0001f)
            {
                return fBefore;
            }

            // Example: mean 0.3 against limit 0.4 gives 0.75; a running maximum of 0.8 stays 0.8.
            float fMaxFactor = meanUAndA.MeanUValue / meanUAndA.MaxMeanUValue;

            return Math.Max(fBefore, fMaxFactor);
        }

        /// <summary>
        /// CoolingGroup: calculates the part/ratio of cooling from AC or cooling unit produced by chiller and the rest calculated by heat recovery.
        /// For calculating the ratio of heat production used for cooling it is nesccary to know the collection of all terminals (device with temerature differences)
        /// of a hvac system unit and how they are distributed. 
        /// Wärmenutzungsgrad aus Systembetrachtungen berechnen.Es muss das Verhältnis der effektiven Wärmeerzeugung abzüglich Rekuperatorleistung aus lutfüchtige Geräte
        /// anteilsmäßig den Kälteerzeugungsgeräten mit Wärmerückgewinnung zugeordnet werden.
        /// </summary>
        /// <returns></returns>
        private float GetZetaAV(P58HeatGeneratorComponent pGenerator, P58GenerationUnit pHVACSystemUnit)
        {
            // Weighted mean of the chillers' zeta. Each chiller's weight is its cooling output
            // times the unit's contribution to the circuit and the emission's share. It reads the
            // cloned building.
            float fZeta = 0.0f;
            float nenner = 0.0f; // i.e., the Q_C_outg
            foreach(P0UnitCircuitInterrelationElement interrelation in clonedBuildingForIntBoolCalculation.UnitCircuitInterrelation.Interrelations.Values)
            {
                if(interrelation.strIDUnit == pHVACSystemUnit.strObjectID)
                {
                    // Only circuits that are heat-water-for-chiller circuits count; other circuits
                    // linked to the unit give null and are skipped.
                    P5HeatWaterForChillerCircuit heatWaterCircuit = clonedBuildingForIntBoolCalculation.CircuitHeatWaterChiller[interrelation.strIDCircuit] as P5HeatWaterForChillerCircuit;

                    if(heatWaterCircuit!=null)
                    {
                        // Zähler = sum ( Beitrag_Kreislauf_zu_Lufttechnik * Beitrag_Kälteerzeugung  Fraktion der Kälte für die HW-Erzeugung  * tatsächlicher Bedarf der Lufttechnik)
                        float fFractionChillingHW = interrelation.fContribution;

                        foreach(P5HeatEmissionComponent emission in heatWaterCircuit.Emissions)
                        {
                            float fFraction = emission.fContribution;
                            P7ColdGenerationUnit unit = clonedBuildingForIntBoolCalculation.GetUnitCooling(emission.strIDLink);

                            foreach(P7ColdGeneratorComponent generator in unit.Generators)
                            {
                                // Example: chillers with zeta 0.8 at 1000 and 0.6 at 3000, all
                                // fractions 1, give (800 + 1800) / 4000 = 0.65.
                                fZeta += generator.fzeta_AV * generator.fQ_C_outg.fValue * fFractionChillingHW * fFraction;
                                nenner += generator.fQ_C_outg.fValue * fFractionChillingHW * fFraction;
                            }
                        }
                    }
                }
            }

            // A zero numerator returns 0, which also covers units without chiller circuits, where
            // the divisor is 0 as well.
            if(fZeta ==0f)
            {
                return 0f;
            }

            return fZeta / nenner;
        }

        /// <summary>
        /// Switches off heat recovery in the AC and ventilation units of the building it receives,
        /// changing them in place. It returns whether any unit had heat recovery on, so the caller
        /// can decide whether a recalculation without heat recovery is needed.
        /// </summary>
        private bool SetHRAndWRGIntBoolIfUsedInClone(DIN18599Building pBuilding)
        {
            bool bIsUsed = false;
            foreach(P7ACSystemUnit unit in pBuilding.UnitAC.Values)
            {
                if (unit.enumTypeHeatRecovery != 0)
                {
                    unit.fHeatRecoveryRate = 0.0f;
                    unit.enumTypeHeatRecovery = 0;
                    bIsUsed = true;
                }
            }
            foreach (P6RVSystemUnit unit in pBuilding.UnitRV.Values)
            {
                if (unit.bRVHeatExchanger && unit.feta_WRG > 0.0001f)
                {
                    unit.bRVHeatExchanger = false;
                    unit.feta_WRG = 0;
                    bIsUsed = true;
                }
            }
            return bIsUsed;
        }

        /// <summary>
        /// Checks if a building is fullfilling the criteria that make a heat recovery measure possible.
        /// </summary>
        /// <returns></returns>
        protected bool IsAdequateForWRGMeasure()
        {
            // True as soon as one AC unit has a heat recovery type and a rate above 0.0001, or one
            // ventilation unit has an active exchanger with efficiency above 0.0001. It reads the
            // class field localDIN18599Building.
            foreach (P7ACSystemUnit unit in localDIN18599Building.UnitAC.Values)
            {
                if (unit.enumTypeHeatRecovery != 0 && unit.fHeatRecoveryRate > 0.0001f)
                {
                    return true;
                }
            }
            foreach (P6RVSystemUnit unit in localDIN18599Building.UnitRV.Values)
            {
                if (unit.bRVHeatExchanger && unit.feta_WRG > 0.0001f)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Sums the building's gross generation. Heating units add heating, air-handling,
        /// ventilation and DHW parts; DHW units add their DHW parts; cooling units add their
        /// cooling outputs; AC units add their outputs. CollectDataHeatRecovery compares the result
        /// with fQ_outg.
        /// </summary>
        protected float CollectDataOfQGenBrutto(DIN18599Building pBuilding)
        {
            float fQ_gen = 0;
            foreach (P5HeatGenerationUnit unit in pBuilding.GetAllHeatGenerationUnits())
            {
                fQ_gen += unit.ResultsEnergy.Annual.fQ_h.b
                    + unit.ResultsEnergy.Annual.fQ_h.d
                    + unit.ResultsEnergy.Annual.fQ_h.ce
                    + unit.ResultsEnergy.Annual.fQ_h.s
                    + unit.ResultsEnergy.Annual.fQ_h_r.outg
                    + unit.ResultsEnergy.Annual.fQ_h_ac.b
                    + unit.ResultsEnergy.Annual.fQ_h_ac.d
                    + unit.ResultsEnergy.Annual.fQ_h_ac.ce
                    + unit.ResultsEnergy.Annual.fQ_h_ac.s
                    + unit.ResultsEnergy.Annual.fQ_rv.b
                    + unit.ResultsEnergy.Annual.fQ_rv.d
                    + unit.ResultsEnergy.Annual.fQ_rv.ce
                    + unit.ResultsEnergy.Annual.fQ_rv.s
                    + unit.ResultsEnergy.Annual.fQ_w.d
                    + unit.ResultsEnergy.Annual.fQ_w.ce
                    + unit.ResultsEnergy.Annual.fQ_w.s;
            }
            foreach (P8DHWGenerationUnit unit in pBuilding.GetAllDHWGenerationUnits())
            {
                fQ_gen += unit.ResultsEnergy.Annual.fQ_w.b
                    + unit.ResultsEnergy.Annual.fQ_w.d
                    + unit.ResultsEnergy.Annual.fQ_w.ce
                    + unit.ResultsEnergy.Annual.fQ_w.s;
            }

            foreach (P7ColdGenerationUnit unit in pBuilding.GetAllColdGenerationUnits())
            {
                fQ_gen += unit.ResultsEnergy.Annual.fQ_c.outg
                    + unit.ResultsEnergy.Annual.fQ_c_ac.outg
                    + unit.ResultsEnergy.Annual.fQ_c_rc.outg;
            }
            foreach (P7ACSystemUnit unit in pBuilding.GetAllACUnits())
            {
                fQ_gen += unit.ResultsEnergy.Annual.fQ_m_ac.outg;
            }

            return fQ_gen;

        }

        /// <summary>
        /// A generic function to collect all possible heat generation values. This function will not write the fQ_h_outg_r and fQ_h_aux.
        /// </summary>
        /// <param name="pResultGEG24"></param>
        private void CollectDataOfQGenFromAllGenerationSources(Supplement2Result pResultGEG24)
        {
            // Clears the result and rebuilds the output sums from the cloned building. Heating
            // units contribute DHW without the b part, while DHW units include it. The final
            // fQ_outg adds all eight partial sums.
            pResultGEG24.Clear();

            foreach (P5HeatGenerationUnit unit in clonedBuildingForIntBoolCalculation.GetAllHeatGenerationUnits())
            {
                pResultGEG24.fQ_h_outg += unit.ResultsEnergy.Annual.fQ_h.b
                    + unit.ResultsEnergy.Annual.fQ_h.d
                    + unit.ResultsEnergy.Annual.fQ_h.ce
                    + unit.ResultsEnergy.Annual.fQ_h.s + unit.ResultsEnergy.Annual.fQ_h_r.outg;
                pResultGEG24.fQ_h_ac_outg += unit.ResultsEnergy.Annual.fQ_h_ac.b
                    + unit.ResultsEnergy.Annual.fQ_h_ac.d
                    + unit.ResultsEnergy.Annual.fQ_h_ac.ce
                    + unit.ResultsEnergy.Annual.fQ_h_ac.s;
                pResultGEG24.fQ_rv_outg += unit.ResultsEnergy.Annual.fQ_rv.b
                    + unit.ResultsEnergy.Annual.fQ_rv.d
                    + unit.ResultsEnergy.Annual.fQ_rv.ce
                    + unit.ResultsEnergy.Annual.fQ_rv.s;
                pResultGEG24.fQ_w_outg += unit.ResultsEnergy.Annual.fQ_w.d + unit.ResultsEnergy.Annual.fQ_w.ce + unit.ResultsEnergy.Annual.fQ_w.s;
            }
            foreach (P8DHWGenerationUnit unit in clonedBuildingForIntBoolCalculation.GetAllDHWGenerationUnits())
            {
                pResultGEG24.fQ_w_outg += unit.ResultsEnergy.Annual.fQ_w.b
                    + unit.ResultsEnergy.Annual.fQ_w.d
                    + unit.ResultsEnergy.Annual.fQ_w.ce
                    + unit.ResultsEnergy.Annual.fQ_w.s;
            }
            foreach (P7ColdGenerationUnit unit in clonedBuildingForIntBoolCalculation.GetAllColdGenerationUnits())
            {
                pResultGEG24.fQ_c_outg += unit.ResultsEnergy.Annual.fQ_c.outg;
                pResultGEG24.fQ_c_ac_outg += unit.ResultsEnergy.Annual.fQ_c_ac.outg;
                pResultGEG24.fQ_rc_outg += unit.ResultsEnergy.Annual.fQ_c_rc.outg;
            }
            foreach (P7ACSystemUnit unit in clonedBuildingForIntBoolCalculation.GetAllACUnits())
            {
                pResultGEG24.fQ_m_outg += unit.ResultsEnergy.Annual.fQ_m_ac.outg;
            }

            // Example: heating 40000 + DHW 8000 + cooling 5000 + other parts 0 gives 53000.
            pResultGEG24.fQ_outg = pResultGEG24.fQ_h_outg + pResultGEG24.fQ_h_ac_outg + pResultGEG24.fQ_c_outg
                + pResultGEG24.fQ_c_ac_outg + pResultGEG24.fQ_w_outg + pResultGEG24.fQ_m_outg + pResultGEG24.fQ_rv_outg
                + pResultGEG24.fQ_rc_outg;
        }

        /// <summary>
        /// Clones the building without saving and xml export.
        /// </summary>
        /// <param name="pBuilding">Building to clone</param>
        /// <returns></returns>
        protected DIN18599Building cloneBuilding(DIN18599Building pBuilding)
        {
            // With copy-constructor cloning enabled in the building settings, CloneThis is used
            // and no serialization happens.
            if (pBuilding.Settings.UseCopyConstructorForCloning)
            {
                return pBuilding.CloneThis() as DIN18599Building;
            }

            MemoryStream ms = null;
            BinaryFormatter b = new BinaryFormatter();
            // The binary formatter records assemblies by simple name for the round trip through
            // the memory stream.
            b.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple;

            Object obj;
            DIN18599Building cloneBuilding;

            try
            {
                ms = new MemoryStream();
                // A serialization error raises error 42 through the event sink, when one exists,
                // and returns null, so callers must handle a null clone.
                b.Serialize(ms, pBuilding);
            }catch(Exception ex)
            {
                if (kernelGModG26.GetAdditionalInterfaces() != null && kernelGModG26.GetAdditionalInterfaces().theEvents != null)
                {
                    kernelGModG26.GetAdditionalInterfaces().theEvents.TriggerError((short)42,
                         "general_error_0001", ex.Message + "\r\n" + ex.StackTrace, false);
                }
                ms.Close();
                return null;
            }

            obj = null;
            try
            {
                // The stream is rewound before deserializing, so the copy is read from the bytes
                // just written.
                ms.Position = 0;
                obj = b.Deserialize(ms);

            }
            catch (Exception ex)
            {
                if (kernelGModG26.GetAdditionalInterfaces() != null && kernelGModG26.GetAdditionalInterfaces().theEvents != null)
                {
                    kernelGModG26.GetAdditionalInterfaces().theEvents.TriggerError((short)42,
                         "general_error_0001", ex.Message + "\r\n" + ex.StackTrace, false);
                }
                ms.Close();
                return null;
            }
            ms.Close();
            cloneBuilding = (DIN18599Building)obj;
            // Returns the deserialized copy, which is a separate object graph from the passed
            // building.
            return (DIN18599Building)obj;
        }
    }

}
