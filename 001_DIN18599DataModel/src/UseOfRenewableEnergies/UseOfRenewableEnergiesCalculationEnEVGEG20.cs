/*
 * Decides whether a building's heating and hot-water generators meet the GEG 65 percent renewable
 * requirement, and fills the §74 result record. CalculateUseOfRenewableEnergies picks the
 * residential or non-residential result set and clears it. It then passes every generator of the
 * heating units, and then of the DHW units, to CheckHeatGenerator. That method turns on the
 * generation type to a type-specific check, and each check fills one GEGResultHeatGenerator with a
 * system type, a fulfillment result and its renewable output. CheckSummarizedResults then sums
 * that list, judges the whole building, and writes either the simple or the detailed §74 fields.
 * The instance fields set at the start of CalculateUseOfRenewableEnergies are read by every later
 * check, so the helpers only work after that call has set them.
 */
using System;

using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;

using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
using P6ResidentialVentilation = DIN18599DataModel.P6ResidentialVentilation;
using EnEV = DIN18599DataModel.EnEV;

namespace UseOfRenewableEnergies
{
    /// <summary>
    /// Source Code for Algorithm of Use of Renewable Energies. This is class UseOfRenewableEnergiesCalculationEnEVGEG20.
    /// </summary>
    /// <remarks>
    /// This class checks the use of renewable energies for heating and DHW according to GEG (65 percent rule)
    /// </remarks>
    class UseOfRenewableEnergiesCalculationEnEVGEG20 : UseOfRenewableEnergiesGeneral
    {
        // if the building is residential. This is used to select the appropriate GEG parameters in CalculateUseOfRenewableEnergies
        private bool bSummaryResourceEfficiency_IsResidential;

        // if the building is a new building. This is used to select the appropriate GEG parameters in CalculateUseOfRenewableEnergies
        private bool bSummaryResourceEfficiency_IsNewBuilding;

        // results of GEG according to §74 GEG
        private Supplement2ResultsForGEG24 m_ListSummaryResourceEfficiency_GEG74;

        /// <summary>
        /// Only hands the kernel to the base class. The fields of this class stay at their defaults
        /// until CalculateUseOfRenewableEnergies sets them for a building.
        /// </summary>
        protected internal UseOfRenewableEnergiesCalculationEnEVGEG20(TalveLio.KernelGEG20 kernel)
            : base(kernel)
        {
        }

        /// <summary>
        /// Runs the whole check for one building in a fixed order: set the flags and result
        /// references, check the heating generators, check the DHW generators, then summarize. In
        /// the shown code every path ends in true, so the outcome is read from the result objects
        /// and not from the return value.
        /// </summary>
        protected internal override bool CalculateUseOfRenewableEnergies(P0GeneralModel.DIN18599Building pBuilding)
        {
            P0GeneralModel.DIN18599Building theBuilding = pBuilding;

            // A pure residential building selects the residential result branch below, the
            // residential thresholds in the electric and solar checks, and the H_T based
            // comparison in CheckHeatGenerator_Electro.
            bSummaryResourceEfficiency_IsResidential   = pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding;
            // New building is the negation of the existing-building input flag. It sets the 0.45
            // threshold in CheckHeatGenerator_Electro and the divisor used in
            // CheckHeatGenerator_Electro_CalcMeanUAverageValue.
            bSummaryResourceEfficiency_IsNewBuilding   = !pBuilding.InputEnEV.bIsExistingBuilding;

            // This must be assigned before any generator is checked, because every check and the
            // summary read and write the shared supplement2Result field rather than taking the
            // result set as a parameter.
            supplement2Result = (this.bSummaryResourceEfficiency_IsResidential ? theBuilding.ResultsGEG20.Residential.UseOfRenewableEnergies : theBuilding.ResultsGEG20.NonResidential.UseOfRenewableEnergies);
            // Cleared before the checks run, because the checks only append generator entries to
            // this set and add to its sums.
            supplement2Result.Clear();

            // The input flags read here, such as the generic exception, solar keymark and the
            // hybrid, district and biomass flags, steer both the per-generator checks and the
            // summary.
            supplement2Input = theBuilding.InputEnEV.Supplement2;
            
            // results of GEG according to §74 GEG
            m_ListSummaryResourceEfficiency_GEG74 = supplement2Result. ResultsGEG24;
            // The §74 record gets the warnings from the checks and the simple or detailed fields
            // from the summary. DoDetailledResults adds to several of its sums with +=, so it is
            // cleared here first.
            m_ListSummaryResourceEfficiency_GEG74.Clear();


            //--- check the heat generators
            foreach (P58HeatingDHWSystems.P58GenerationUnit generationUnit in theBuilding.UnitHeating.Values)
            {
                // Heating units are checked first. Each generator produces at most one entry in
                // ResultsGEG24HeatGeneration.
                foreach (P58HeatingDHWSystems.P58HeatGeneratorComponent generator in generationUnit.Generators)
                {
                    CheckHeatGenerator(generator, generationUnit, theBuilding, true);
                }
            }

            //--- check the heat generators for DHW
            foreach (P58HeatingDHWSystems.P58GenerationUnit generationUnit in theBuilding.UnitDHW.Values)
            {
                foreach (P58HeatingDHWSystems.P58HeatGeneratorComponent generator in generationUnit.Generators)
                {
                    // DHW units are checked after heating. A generator listed in both a heating
                    // unit and a DHW unit would be checked, and entered, once for each.
                    CheckHeatGenerator(generator, generationUnit, theBuilding, false);
                }
            }

            //--- check the summarized results
            CheckSummarizedResults();

            // The result is reported through supplement2Result and the §74 record, not through
            // this value.
            return true;
        }



        /// <summary>
        /// summarize and prepare the results
        /// </summary>
        private void CheckSummarizedResults()
        {
            // The four totals are reset before summing, so they reflect only the entries now in
            // the list. fDA_Kamin is not reset here, because CheckHeatGenerator_Fuel has already
            // added to it during the generator checks.
            supplement2Result.fQ_outg = 0.0f;
            supplement2Result.fQ_h_outg = 0.0f;
            supplement2Result.fQ_w_outg = 0.0f;
            supplement2Result.fQ_outg_Renewable = 0.0f;

            //--- sum up the generated energy and check the 65% rule for all heat sources
            bool BoolAllGeneratorsOK = true;
            // A single pass builds the energy totals and, at the same time, the
            // all-generators-fulfil flag.
            foreach (var HeatGen in supplement2Result.ResultsGEG24HeatGeneration)
            {
                supplement2Result.fQ_outg            += HeatGen.fQ_outg_total;
                supplement2Result.fQ_outg_Renewable  += HeatGen.fQ_outg_renewable;
                supplement2Result.fQ_h_outg          += HeatGen.fQ_outg_h;
                supplement2Result.fQ_w_outg          += HeatGen.fQ_outg_w;

                // A generator counts as fulfilling only when its result is Complete or Excepted;
                // Partial or None turns the flag false for good. With no entries at all, the flag
                // stays true and the simple path runs with zero totals.
                BoolAllGeneratorsOK &=  ((HeatGen.enumFulfillsGEG65PercentResult == EnEVEnums.GEG65PercentFulfillmentResult.Complete) || (HeatGen.enumFulfillsGEG65PercentResult == EnEVEnums.GEG65PercentFulfillmentResult.Excepted));
            }

            // check the exception flag
            if (supplement2Input.bGEG24ExceptionGeneric)
            {
                // The generic exception wins over every generator result. The ratio is reported as
                // 1, and neither simple nor detailed §74 fields are written.
                supplement2Result.bSupplement2Fulfilled           = true;
                supplement2Result.enGEG65PercentFulfillmentResult = EnEVEnums.GEG65PercentFulfillmentResult.Excepted;
                supplement2Result.fRatio_Renewable                = 1.0f;
                return;
            }


            // now check if we may use the simple results or need to do the detailled certification
            // This is done, if there is any heat generator which only fulfills the requirement by applying the 65 rule (f.e. not biomass, district heating, heat pump, solar thermal
            if (BoolAllGeneratorsOK)
            {
                // When every generator fulfils on its own, the building is Complete and the simple
                // certification fields are filled. The ratio is fixed at 1 rather than computed.
                supplement2Result.bSupplement2Fulfilled           = true;
                supplement2Result.enGEG65PercentFulfillmentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                DoSimpleResults();
                supplement2Result.fRatio_Renewable = 1.0f;
                return;
            }

            // Renewable share of the summed output plus the fireplace area share. For example,
            // 6000 renewable of 10000 total plus fDA_Kamin 0.1 gives 0.6 + 0.1 = 0.7.
            supplement2Result.fRatio_Renewable = (supplement2Result.fQ_outg_Renewable / supplement2Result.fQ_outg) + supplement2Result.fDA_Kamin;
            // Capped at 1, so a large fireplace share cannot push the ratio above full coverage.
            supplement2Result.fRatio_Renewable = Math.Min(supplement2Result.fRatio_Renewable, 1.0f);

            // At 0.65 or more, the building passes as Partial and the detailed §74 breakdown is
            // written. With the example above, 0.7 passes.
            if (supplement2Result.fRatio_Renewable >= 0.65f)
            {
                supplement2Result.enGEG65PercentFulfillmentResult = EnEVEnums.GEG65PercentFulfillmentResult.Partial;
                supplement2Result.bSupplement2Fulfilled = true;
                DoDetailledResults();
            }
            else
            {
                // Below 0.65 only the result enum is set here. No simple or detailed §74 fields
                // are written.
                supplement2Result.enGEG65PercentFulfillmentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
            }
        }



        /// <summary>
        /// in this method, we calculate the detailed results as requested by new GEG (that is basically the old 65 rule)
        /// </summary>
        private void DoDetailledResults()
        {
            //--- we have the detailled results
            m_ListSummaryResourceEfficiency_GEG74.bDetailledResult  = true;

            m_ListSummaryResourceEfficiency_GEG74.fDetailledPA      =  0.65f; // value is 0.5 if simplified calculation is applied for the reference building, but this is not used for GEG anyhow

            // now distribute the values as required by GEG
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQhoutg      = supplement2Result.fQ_h_outg;
            // The DHW and heating totals come from the sums built in CheckSummarizedResults. This
            // is why DoDetailledResults must only be called after that summing loop.
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQwoutg      = supplement2Result.fQ_w_outg;
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQhoutg_RLT  = supplement2Result.fQ_h_ac_outg;
            // The detailed total is heating plus DHW plus air-handling heating output, for example
            // 7000 + 2000 + 1000 = 10000.
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutgTotal  = m_ListSummaryResourceEfficiency_GEG74.fDetailledQhoutg + m_ListSummaryResourceEfficiency_GEG74.fDetailledQwoutg + m_ListSummaryResourceEfficiency_GEG74.fDetailledQhoutg_RLT;

            // now distribute the individual values in the different system types

            foreach (var HeatGen in supplement2Result.ResultsGEG24HeatGeneration)
            {


                // Each entry's renewable output is added to the bucket for its system type, so two
                // heat pumps add up in one field. Types without a case here, such as Other,
                // contribute nothing to the breakdown.
                switch (HeatGen.enumFulfillsGEG65PercentType)
                {
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DistrictHeating:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Waermenetz += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutgWP          += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Strom      += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQsol             += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biogas:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Bio        += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biomass:
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_EE_Brennstoff += HeatGen.fQ_outg_renewable; // this is the part which will be placed outside the 65% rule
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid:
                        // Hybrid heat pumps add to the same heat-pump field as plain electric heat
                        // pumps.
                        m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutgWP          += HeatGen.fQ_outg_renewable;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid:
                        // A solar hybrid adds no energy. It only records the aperture areas, and
                        // when there are several such entries the last one processed wins.
                        m_ListSummaryResourceEfficiency_GEG74.bSimpleSolarthermalHybrid          = true;
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalApertureArea    = HeatGen.fSolarthermalApertureArea;    
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalRefApertureArea = HeatGen.fSolarthermalRefApertureArea;
                        // Reference minus actual aperture area, clamped at zero. For example, a
                        // reference of 10 and an actual area of 8 give 2, while 12 and 10 give 0.
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalRemainingRatio  = Math.Max(0.0f, HeatGen.fSolarthermalRefApertureArea - HeatGen.fSolarthermalApertureArea);
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric:
                        // Only one of the two flags is set per entry, based on the flow heater
                        // flag that CheckHeatGenerator_DHWElectric recorded.
                        if (HeatGen.bFlowHeaterIsElectric)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDecentralElFlowHeaterDHWElect = true;
                        }
                        else
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDecentralElFlowHeaterDHWOther = true;
                        }
                        break;
                }
            }

            // Q_EE_star is the sum of the renewable buckets counted inside the 65 percent rule.
            // Biomass fuel is kept out of it.
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQ_EE_star       = m_ListSummaryResourceEfficiency_GEG74.fDetailledQsol
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutgWP
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQin
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutWP_RLT
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Strom
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Abwaerme
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Waermenetz
                                                                            + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_Bio;
            // Q_EE adds the biomass fuel bucket on top of Q_EE_star, so it is always at least
            // Q_EE_star when that bucket is non-negative.
            m_ListSummaryResourceEfficiency_GEG74.fDetailledQ_EE             = m_ListSummaryResourceEfficiency_GEG74.fDetailledQ_EE_star
                                                                             + m_ListSummaryResourceEfficiency_GEG74.fDetailledQoutg_EE_Brennstoff;

            // finally, add the fireplace to the total sum
            m_ListSummaryResourceEfficiency_GEG74.fCalcDAstar_EE += supplement2Result.fDA_Kamin;
            // The fireplace share is added to both the star share and the fuel share, matching how
            // it was added to fRatio_Renewable in the summary.
            m_ListSummaryResourceEfficiency_GEG74.fCalcDA_EE_Brennstoff += supplement2Result.fDA_Kamin;
        }



        /// <summary>
        /// in this method, we calculate the simple results as requested by new GEG (ie everything is fulfilled with the 65 rule)
        /// </summary>
        private void DoSimpleResults()
        {
            // Marks the §74 record as using the simple certification, which DoSimpleResults fills
            // instead of the detailed sums.
            m_ListSummaryResourceEfficiency_GEG74.bSimpleResult = true;

            // Heating and DHW presence come from the summed outputs of all entries, not from any
            // one generator.
            bool bDHW  = (supplement2Result.fQ_w_outg > 0.0f);
            bool bHeat = (supplement2Result.fQ_h_outg > 0.0f);


            // When both are present, only the combined flag is set and the two single flags stay
            // at whatever Clear left.
            if(bHeat && bDHW)
            {
                // both, we do combined
                m_ListSummaryResourceEfficiency_GEG74.bCertificationForCombinedHeatingAndDHW  = true;
            }
            else
            {
                // Exactly one of these is true when only one service has output. Both are false
                // when neither has output.
                m_ListSummaryResourceEfficiency_GEG74.bCertificationForHeating = bHeat;
                m_ListSummaryResourceEfficiency_GEG74.bCertificationForDHW     = bDHW;
            }

            // Output and renewable output of the bio gas and bio oil generators, for their ratios.
            float fBioQ_outg_h = 0.0f, fBioQ_outg_renewable_h = 0.0f, fBioQ_outg_w = 0.0f, fBioQ_outg_renewable_w = 0.0f;
            // Sets one or more simple-certification flags per entry, based on its system type and
            // on which services it delivers.
            foreach (var HeatGen in supplement2Result.ResultsGEG24HeatGeneration)
            {
                switch (HeatGen.enumFulfillsGEG65PercentType)
                {
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DistrictHeating:
                        // A district entry sets the heating flag and the DHW flag independently,
                        // depending on which part has output.
                        if(HeatGen.fQ_outg_h > 0.0f)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDistrict = true;
                        }
                        if(HeatGen.fQ_outg_w > 0.0f)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDistrictDHW = true;
                        }
                        break;
                    // As with district heating, the heat-pump flags follow which part, heating or
                    // DHW, has output.
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump:
                        if (HeatGen.fQ_outg_h > 0.0f)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleHeatpump = true;
                        }
                        if (HeatGen.fQ_outg_w > 0.0f)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleHeatpumpDHW = true;
                        }
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating:
                        // For direct electric heating, a new building sets the new-building flag.
                        // For an existing building, the flag depends on whether the old system was
                        // water-based, as entered by the user.
                        if(bSummaryResourceEfficiency_IsResidential)
                        {
                            if(bSummaryResourceEfficiency_IsNewBuilding)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResNewBuilding              = true;
                            }
                            else
                            {
                                if(supplement2Input.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                                {
                                    m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResExistingNewSystems   = true;
                                }
                                else
                                {
                                    m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResExistingOldSystems   = true;
                                }
                            }
                        }
                        else
                        {
                            // Non-residential buildings set the same three flags, chosen by the
                            // same rules as the residential branch above.
                            if (bSummaryResourceEfficiency_IsNewBuilding)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResNewBuilding              = true;
                            }
                            else
                            {
                                if (supplement2Input.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                                {
                                    m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResExistingNewSystems   = true;
                                }
                                else
                                {
                                    m_ListSummaryResourceEfficiency_GEG74.bSimpleElectricityResExistingOldSystems   = true;
                                }
                            }
                        }

                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal:
                        // Set for any solar entry, whether or not it has output.
                        m_ListSummaryResourceEfficiency_GEG74.bSimpleSolarthermal = true;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biomass:
                        // The |= keeps the flag true once any biomass entry has renewable heating
                        // output, whatever the later entries hold. The same applies to DHW on the
                        // next line.
                        m_ListSummaryResourceEfficiency_GEG74.bSimpleBiomassHeating |= (HeatGen.fQ_outg_renewable_h > 0.0f);
                        m_ListSummaryResourceEfficiency_GEG74.bSimpleBiomassDHW     |= (HeatGen.fQ_outg_renewable_w > 0.0f);
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biogas:
                        // The heating ratio is recomputed after each biogas entry from the running
                        // sums, so after the loop it covers every biogas entry that has heating
                        // output.
                        if (HeatGen.fQ_outg_h > 0.0f)
                        {
                            // The ratio is taken over the output of all such generators, e.g. two
                            // biogas units at 0.5 each give 0.5.
                            fBioQ_outg_h += HeatGen.fQ_outg_h; fBioQ_outg_renewable_h += HeatGen.fQ_outg_renewable_h;
                            m_ListSummaryResourceEfficiency_GEG74.fSimpleBiogasBiooilRatioHeating = (fBioQ_outg_renewable_h / fBioQ_outg_h);
                        }
                        // Same running ratio for DHW. Entries with no DHW output leave both DHW
                        // sums and the ratio unchanged.
                        if (HeatGen.fQ_outg_w > 0.0f)
                        {
                            fBioQ_outg_w += HeatGen.fQ_outg_w; fBioQ_outg_renewable_w += HeatGen.fQ_outg_renewable_w;
                            m_ListSummaryResourceEfficiency_GEG74.fSimpleBiogasBiooilRatioDHW     = (fBioQ_outg_renewable_w / fBioQ_outg_w);
                        }
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid:
                        // Copied from the entry, so with several hybrid heat pumps the last one
                        // processed sets the ratio.
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleHybridHeatPumpRatio = HeatGen.fHybridHeatPumpRatio;
                        // An alternative hybrid sets the BivAlt flags; otherwise the parallel
                        // flags are set. In each case heating and DHW are flagged separately by
                        // their output.
                        if (HeatGen.bHybridHeatPumpAlternative)
                        {
                            if(HeatGen.fQ_outg_h > 0.0f)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleHybridHeatPumpBivAlt    = true;
                            }
                            if(HeatGen.fQ_outg_w > 0.0f)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleHybridHeatPumpBivAltDHW = true;
                            }
                        }
                        else
                        {
                            if(HeatGen.fQ_outg_h > 0.0f)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleHybridHeatPumpBivParallel    = true;
                            }
                            if(HeatGen.fQ_outg_w > 0.0f)
                            {
                                m_ListSummaryResourceEfficiency_GEG74.bSimpleHybridHeatPumpBivParallelDHW = true;
                            }
                        }
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid:
                        m_ListSummaryResourceEfficiency_GEG74.bSimpleSolarthermalHybrid          = true;
                        // These areas come from CheckHeatGenerator_Boiler, which only sets the
                        // SolarthermalHybrid type after the actual aperture area has reached the
                        // reference area.
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalApertureArea    = HeatGen.fSolarthermalApertureArea;                                                      
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalRefApertureArea = HeatGen.fSolarthermalRefApertureArea;
                        m_ListSummaryResourceEfficiency_GEG74.fSimpleSolarthermalRemainingRatio  = HeatGen.fSolarthermalRefApertureArea - HeatGen.fSolarthermalApertureArea;
                        break;
                    case EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric:
                        // Same flow-heater split as in the detailed path.
                        if (HeatGen.bFlowHeaterIsElectric)
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDecentralElFlowHeaterDHWElect = true;
                        }
                        else
                        {
                            m_ListSummaryResourceEfficiency_GEG74.bSimpleDecentralElFlowHeaterDHWOther = true;
                        }
                        break;
                }

            }
        }


        /// <summary>
        /// Builds one result entry for a single generator, fills its output totals, hands it to the
        /// type-specific check, and appends it to the shared list that CheckSummarizedResults
        /// reads.
        /// </summary>
        private void CheckHeatGenerator(P58HeatingDHWSystems.P58HeatGeneratorComponent  GeneratorComponent, P58HeatingDHWSystems.P58GenerationUnit  GenerationUnit, P0GeneralModel.DIN18599Building Building, bool bHeating)
        {
            // if this is an DHW heat repcovery, just skip it, it is within the generator which is linked to heating
            if (GeneratorComponent is P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating)
            {
                // Returns before any entry is created, so this generator adds nothing to the
                // totals and nothing to the all-fulfil test.
                return;
            }
            

            //--- create result set for this generator
            EnEV.Supplement2.GEGResultHeatGenerator  NewHeatGenerator = new EnEV.Supplement2.GEGResultHeatGenerator();
            // The ID and name let the §74 output show which generator each entry belongs to.
            NewHeatGenerator.strGeneratorID   = GeneratorComponent.strObjectID;
            NewHeatGenerator.strGeneratorName = GeneratorComponent.strName;


            // total generated energy is the sum of the heating and the DHW part
            NewHeatGenerator.fQ_outg_total = GeneratorComponent.fQ_outg_h_g.fValue + GeneratorComponent.fQ_outg_w_g.fValue;
            NewHeatGenerator.fQ_outg_h     = GeneratorComponent.fQ_outg_h_g.fValue;
            NewHeatGenerator.fQ_outg_w     = GeneratorComponent.fQ_outg_w_g.fValue;


            //--- depending on the generator type we need to check it differently
            switch ((P58Enums.HgHeatGenerationType)GeneratorComponent.enumGenerationType)
            {
                case P58Enums.HgHeatGenerationType.Boiler:                   
                    // The generic component is cast to its boiler subtype for the boiler check.
                    // The heat pump and ventilation heat pump cases do the same for their
                    // subtypes.
                    CheckHeatGenerator_Boiler(NewHeatGenerator, GeneratorComponent as P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent, GenerationUnit, Building);
                    break;
                case P58Enums.HgHeatGenerationType.DistrictHeating:
                    CheckHeatGenerator_District(NewHeatGenerator, GeneratorComponent, Building);
                    break;
                case P58Enums.HgHeatGenerationType.DecentralFuelSystem:
                    CheckHeatGenerator_Fuel(NewHeatGenerator, GeneratorComponent, Building, GenerationUnit);
                    break;
                case P58Enums.HgHeatGenerationType.ElectricHeating:
                    CheckHeatGenerator_Electro(NewHeatGenerator, GeneratorComponent, Building);
                    break;
                case P58Enums.HgHeatGenerationType.HeatPump:
                    CheckHeatGenerator_HeatPump(NewHeatGenerator, GeneratorComponent as P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent, GenerationUnit, Building);
                    break;
                case P58Enums.HgHeatGenerationType.HeatPumpRV:
                    CheckHeatGenerator_HeatPumpRV(NewHeatGenerator, GeneratorComponent as P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent, GenerationUnit);
                    break;
                case P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                    CheckHeatGenerator_KWKK(NewHeatGenerator, GeneratorComponent, Building);
                    break;
                case P58Enums.HgHeatGenerationType.Solar:
                    CheckHeatGenerator_SolarThermal(NewHeatGenerator, GeneratorComponent, GenerationUnit, Building);
                    break;
                case P58Enums.HgHeatGenerationType.DHWElectric:
                    CheckHeatGenerator_DHWElectric(NewHeatGenerator, GeneratorComponent, GenerationUnit, Building);
                    break;
                case P58Enums.HgHeatGenerationType.HallHeatingDecentral:
                    CheckHeatGenerator_HallHeating(NewHeatGenerator, GeneratorComponent, Building);
                    break;
                case P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                case P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                    // These two types are judged by their energy source alone, through the same
                    // helper that boilers try first.
                    CheckHeatGenerator_Energysource(NewHeatGenerator, GeneratorComponent.strEnergySource, GeneratorComponent, Building);
                    break;
                    // these are not considered
                case P58Enums.HgHeatGenerationType.NotDefined: 
                case P58Enums.HgHeatGenerationType.BiomassManuallyLoaded: 
                case P58Enums.HgHeatGenerationType.DHWLinkedToHeating: 
                case P58Enums.HgHeatGenerationType.DHWStation: 
                    // These types are not added to the list, so they count neither as fulfilling
                    // nor as failing.
                    return;
            }


            // With the generic exception set, every added entry is marked Excepted, overriding
            // whatever the type check decided.
            if(Building.InputEnEV.Supplement2.bGEG24ExceptionGeneric)
            {
                NewHeatGenerator.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Excepted;
            }

            // Only entries that reach this line take part in the sums and in the all-fulfil test.
            supplement2Result.ResultsGEG24HeatGeneration.Add(NewHeatGenerator);
        }

        // wood
        private void CheckHeatGenerator_Fuel(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent HeatGen, P0GeneralModel.DIN18599Building Building, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit)
        {
            // The fuel energy source is looked up by name from the building to read its category.
            P1EnergySource EnergySource = Building.GetEnergySource(HeatGen.strEnergySource);

            // Both conditions are needed: a biomass fuel, and the user flag that biomass fulfils
            // the requirement. Otherwise only warning 0005 is added and the entry keeps its
            // default result.
            if ((EnergySource.enCategory == P1Enums.CategoryEnergySource.Biomass) && (Building.InputEnEV.Supplement2.bGEG24BiomassFulfillsRequirement) )
            {
                // Unit floor area and whole-building floor area, used to weight this stove's
                // share.
                Results.fA_Kamin   = GenerationUnit.Geometry.fA_NGF;
                Results.fA_Total   = Building.BuildingGeometry.fA_NGF;

                // Adds this stove's covered share to the building-wide fDA_Kamin. For example,
                // direct plus indirect share 0.3 + 0.2 = 0.5, times 40 / 200 m², adds 0.1. The
                // entry itself gets no type or renewable output.
                supplement2Result.fDA_Kamin += (((HeatGen.Generator as P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral).falpha_h_gen_direct + (HeatGen.Generator as P58HeatingDHWSystems.P5HeatGeneratorFuelDecentral).falpha_h_gen_indirect) * Results.fA_Kamin / Results.fA_Total);

            }
            else
            {
                m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0005");
            }

        }


        // combined heat and power: only the energy source is checked
        private void CheckHeatGenerator_KWKK(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent HeatGen, P0GeneralModel.DIN18599Building Building)
        {
            // Combined heat and power is judged only through CheckHeatGenerator_Energysource, and
            // its return value is not used here.
            CheckHeatGenerator_Energysource(Results, HeatGen.strEnergySource, HeatGen, Building);
        }

        // hall heating
        private void CheckHeatGenerator_HallHeating(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent HeatGen, P0GeneralModel.DIN18599Building Building)
        {
            // Type Other has no case in either the simple or the detailed distribution, so hall
            // heating energy is not put into any §74 bucket.
            Results.enumFulfillsGEG65PercentType = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Other;

            // The hall-heating exception makes the entry Excepted before the energy source is even
            // looked at.
            if(Building.InputEnEV.Supplement2.bGEG24ExceptionHallHeating)  // only in exception case...
            {
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Excepted;
                return;
            }

            // A renewable energy source lets the helper set the type and result, replacing Other.
            if (CheckHeatGenerator_Energysource(Results, HeatGen.strEnergySource, HeatGen, Building) == true)
            {
                return;
            }
            else
            {
                // A non-renewable source is marked None, which makes the all-fulfil test false in
                // the summary.
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
            }
        }

        //boiler
        private void CheckHeatGenerator_Boiler(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent BoilerComponent, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit, P0GeneralModel.DIN18599Building Building)
        {
            // check if the energy source has enough  renewable energy...
            if (CheckHeatGenerator_Energysource(Results, BoilerComponent.strEnergySource, BoilerComponent, Building) == true)
            {
                // yes, we are done
                return;
            }
            else
            {
                // Reached only when the boiler's own fuel does not qualify. The boiler may still
                // pass as a hybrid if its unit also contains a heat pump or a keymarked solar
                // system.
                bool   bHeatPumpFound = false;
                bool   bSolarFound    = false;

                P58HeatingDHWSystems.P58HeatGeneratorSolarComponent            HGenSolarComponent  = null;
                P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent         HGenHeatPump        = null;
                P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent      HGenHeatPumpRV      = null;

                // The loop runs over every generator in the same unit, including this boiler, and
                // checks each one in turn.
                foreach (P58HeatingDHWSystems.P58HeatGeneratorComponent HGen in GenerationUnit.Generators)
                {
                    if (HGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        bHeatPumpFound = true;
                        HGenHeatPump = (HGen as P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent);
                    }

                    // A ventilation heat pump counts as a heat pump for the hybrid test just as a
                    // normal one does.
                    if (HGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.HeatPumpRV)
                    {
                        bHeatPumpFound = true;
                        HGenHeatPumpRV = (HGen as P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent);
                    }

                    if (HGen.enumGenerationType == (int)P58Enums.HgHeatGenerationType.Solar)
                    {
                        //must check if this is keymarked (GEG68:a)
                        if (supplement2Input.bSolarKeymark)
                        {
                            bSolarFound = true;
                            HGenSolarComponent = (HGen as P58HeatingDHWSystems.P58HeatGeneratorSolarComponent);
                        }
                        else
                        {
                            m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0001"); //Solar keymark or test certificate of quality is requested according to §68 abs. 1 a) or §70 abs. 1 a) GEG
                        }
                    }

                    // bHeatPumpFound stays true for the rest of the loop, so this block runs again
                    // for every later generator in the unit.
                    if (bHeatPumpFound) 
                    {
                        if (Building.InputEnEV.Supplement2.bGEG24HybridHeatPumpFulfillsRequirement)
                        {
                            // With the hybrid flag set, the boiler entry becomes a Complete hybrid
                            // heat pump and the loop ends. Its renewable output is not set here.
                            Results.enumFulfillsGEG65PercentType   = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid;
                            Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                            return;
                        }
                        else
                        {
                            m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0004");  // No enough energy generated by the heat pump in hours. Please check GEG 72 / DIN V 18599-2 Abschnitt 6.5.1.2. 
                        }
                    }

                    // Like the heat-pump flag, bSolarFound stays true for the rest of the loop
                    // once a keymarked collector has been seen.
                    if (bSolarFound) 
                    {
                        if (Building.InputEnEV.Supplement2.bGEG24HybridSolarthermalFulfillsRequirement)
                        {

                            // The reference collector area, which the actual aperture area must
                            // reach.
                            float fA_c_Ref = 0.0f;

                            if (this.bSummaryResourceEfficiency_IsResidential)
                            {
                                // Residential buildings with at most two sn_we use 7 percent of
                                // A_N, others 6 percent. For example, A_N 150 m² gives 10.5 m² or
                                // 9 m².
                                if (Building.BuildingGeometry.sn_we <= 2)
                                {
                                    fA_c_Ref = 0.07f * Building.ResultsGEG20.Residential.fA_N;
                                }
                                else
                                {
                                    fA_c_Ref = 0.06f * Building.ResultsGEG20.Residential.fA_N;
                                }
                            }
                            else
                            {
                                // Non-residential buildings use 6 percent of the net floor area,
                                // for example 0.06 × 500 = 30 m².
                                fA_c_Ref = 0.06f * Building.ResultsGEG20.NonResidential.fA_NGF;
                            }

                            // A collector type of 1 lowers the reference by 20 percent, for
                            // example 10.5 m² becomes 8.4 m².
                            if ((HGenSolarComponent.Generator as P58HeatingDHWSystems.P58HeatGeneratorSolar).enumCollectorType == 1)
                            {
                                fA_c_Ref = fA_c_Ref * 0.8f;
                            }

                            // A collector below the reference leaves the entry unchanged and adds
                            // no warning. The loop then goes on to the next generator.
                            if(HGenSolarComponent.fA_c >= fA_c_Ref)
                            {
                                // Both areas are stored so that DoSimpleResults and
                                // DoDetailledResults can report them.
                                Results.fSolarthermalApertureArea       = HGenSolarComponent.fA_c;
                                Results.fSolarthermalRefApertureArea    = fA_c_Ref;
                                Results.enumFulfillsGEG65PercentType    = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarthermalHybrid;
                                Results.enumFulfillsGEG65PercentResult  = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                            }
                        }
                        else
                        {
                            m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0003"); //"Not enough solar thermal aperture area and/or missing solar usage proofing provided. Please check GEG 72 / DIN V 18599-2 Abschnitt 6.5.1.2.
                        }
                    }
                }
            }
        }


        // solar

        private void CheckHeatGenerator_SolarThermal(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent SolarComponent, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit, P0GeneralModel.DIN18599Building Building)
        {

            // A solar entry only fulfils when the building's keymark flag is set. Otherwise it
            // keeps its default result and warning 0001 is added.
            if (Building.InputEnEV.Supplement2.bSolarKeymark)
            {
                // solar is ok in any case
                Results.enumFulfillsGEG65PercentType   = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.SolarThermal;
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;

                // The renewable parts are the solar yields for DHW and for heating, taken from the
                // solar subtype.
                Results.fQ_outg_renewable_w            = (SolarComponent as P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fQ_w_sol.fValue;
                Results.fQ_outg_renewable_h            = (SolarComponent as P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fQ_h_sol.fValue;
                Results.fQ_outg_renewable              = Results.fQ_outg_renewable_w + Results.fQ_outg_renewable_h;
                // All output figures are replaced by the solar yields, discarding the totals
                // CheckHeatGenerator set from fQ_outg_h_g and fQ_outg_w_g.
                Results.fQ_outg_h                      = Results.fQ_outg_renewable_h;
                Results.fQ_outg_w                      = Results.fQ_outg_renewable_w;
                Results.fQ_outg_total                  = Results.fQ_outg_renewable_w + Results.fQ_outg_renewable_h;
            }
            else
            {
                m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0001"); //Solar keymark or test certificate of quality is requested according to §68 abs. 1 a) or §70 abs. 1 a) GEG
            }
        }

        // Heatpump connected to a gebäude lüftung
        private void CheckHeatGenerator_HeatPumpRV(EnEV.Supplement2.GEGResultHeatGenerator Results, P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent HeatPumpRVComponent, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit)
        {
            // A ventilation heat pump is always accepted as a Complete electric heat pump, with no
            // further condition.
            Results.enumFulfillsGEG65PercentType   = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
            Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;

            // Renewable heating and DHW come from the ventilation outputs, and the heating and DHW
            // outputs are set equal to them. fQ_outg_total is left as CheckHeatGenerator computed
            // it.
            Results.fQ_outg_renewable_h            = HeatPumpRVComponent.fQ_rv_h_outg.fValue;
            Results.fQ_outg_renewable_w            = HeatPumpRVComponent.fQ_rv_w_outg.fValue; 
            Results.fQ_outg_w                      = Results.fQ_outg_renewable_w;
            Results.fQ_outg_h                      = Results.fQ_outg_renewable_h;
            Results.fQ_outg_renewable              = Results.fQ_outg_renewable_w + Results.fQ_outg_renewable_h;

        }

        // heat pump
        private void CheckHeatGenerator_HeatPump(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent HeatPumpComponent, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit, P0GeneralModel.DIN18599Building Building)
        {
            // The source is looked up first because a missing one stops the check before any
            // category is read.
            P1EnergySource EnergySource = Building.GetEnergySource(HeatPumpComponent.strEnergySource);

            // With no matching energy source, a warning event is raised if an event sink is
            // present. The entry is still added by the caller with its default result.
            if (EnergySource == null)
            {
                if (this.additionalInterfaces.theEvents != null)
                {
                    this.additionalInterfaces.theEvents.TriggerWarning(Building.strObjectID, HeatPumpComponent.strObjectID, HeatPumpComponent.strName, (short)30, "P58_DataModel_Warning_0006", "Ungültiger Energieträger");
                }
                return;
            }

            // Heat pumps driven by something other than electricity, such as gas, are judged by
            // their energy source alone.
            if (EnergySource.enCategory != P1Enums.CategoryEnergySource.Electrical)
            {
                // heat pump with non electric driving force
                if (CheckHeatGenerator_Energysource(Results, HeatPumpComponent.strEnergySource, HeatPumpComponent, Building))
                {
                    // fine, done
                    return;
                }
                else
                {
                    // energy source as well not sufficient
                    return;
                }
            }
            else
            {
                // heat pump with electric driving force
                if (HeatPumpComponent.bBivalentOperationDHW || HeatPumpComponent.bBivalentOperationHeating) 
                {
                    // hybrid might be needed, but must check!

                    bool bNonCompleteHybrid = false;

                    // heating is hybrid, and there is no internal backup out for it, so this cant be full fledged hybrid
                    if (HeatPumpComponent.bBivalentOperationHeating && !HeatPumpComponent.bIntegratedBackupSystemHeating)
                    {
                        // Any one of these four conditions marks the hybrid as incomplete. Once
                        // set, the flag is never reset back to false.
                        bNonCompleteHybrid = true;
                    }

                    // DHW is hybrid, and there is no internal backup out for it, so this cant be full fledged hybrid
                    if(HeatPumpComponent.bBivalentOperationDHW && !HeatPumpComponent.bIntegratedBackupSystemDHW)
                    {
                        bNonCompleteHybrid = true;
                    }

                    // heating is hybrid, there is an internal backup system, but its also electric, so this cant be full fledged hybrid
                    if (HeatPumpComponent.bBivalentOperationHeating && HeatPumpComponent.bIntegratedBackupSystemHeating && HeatPumpComponent.bElectricBackupHeatingIsExternal)
                    {
                        // An integrated backup whose electric backup is flagged external counts as
                        // incomplete, just like having no integrated backup.
                        bNonCompleteHybrid = true;
                    }

                    // DHW is hybrid, there is an internal backup system, but its also electric, so this cant be full fledged hybrid
                    if (HeatPumpComponent.bBivalentOperationDHW && HeatPumpComponent.bIntegratedBackupSystemDHW && HeatPumpComponent.bElectricBackupHeatingIsExternal)
                    {
                        bNonCompleteHybrid = true;
                    }
                    

                    // With every bivalent part backed inside the unit, the whole output counts as
                    // renewable.
                    if (bNonCompleteHybrid == false)
                    {
                        // completely OK, the backup is integrated in the heat pump
                        Results.enumFulfillsGEG65PercentType      = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                        Results.enumFulfillsGEG65PercentResult    = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                        // Only the total renewable output is set. The separate heating and DHW
                        // renewable parts are left as they were.
                        Results.fQ_outg_renewable                 = Results.fQ_outg_total;
                        return;
                    }
                    else
                    {
                        //  partially OK, incomplete hybrid
                        if(Building.InputEnEV.Supplement2.bGEG24HybridHeatPumpFulfillsRequirement)
                        {
                            Results.enumFulfillsGEG65PercentType    = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.HeatpumpHybrid;
                            Results.enumFulfillsGEG65PercentResult  = EnEVEnums.GEG65PercentFulfillmentResult.Complete;

                            return;
                        }
                        else
                        { 
                            Results.enumFulfillsGEG65PercentType      = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                            // Without that flag the entry is Partial, which sends the building
                            // summary to the ratio test.
                            Results.enumFulfillsGEG65PercentResult    = EnEVEnums.GEG65PercentFulfillmentResult.Partial;

                            // Only the heat pump's own output counts as renewable. For example,
                            // 5000 heating plus 1000 DHW gives 6000 against a total of 9000.
                            Results.fQ_outg_renewable                 = HeatPumpComponent.fQ_outg_h_WP.fValue + HeatPumpComponent.fQ_outg_w_WP.fValue;
                            if (HeatPumpComponent.bIntegratedBackupSystemHeating)
                            {
                                // With an integrated heating backup, the total is cut to the
                                // heat-pump output, so the entry alone shows a ratio of 1.
                                Results.fQ_outg_total = Results.fQ_outg_renewable;
                            }

                        }
                    }  
                }
                else
                {
                    // no hybrid at all, its full electric heat pump
                    Results.enumFulfillsGEG65PercentType   = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.ElectricHeatPump;
                    // A monovalent electric heat pump is Complete. Its renewable parts come from
                    // the heat-pump output fields, while fQ_outg_total keeps the value
                    // CheckHeatGenerator set.
                    Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;

                    Results.fQ_outg_renewable_w            = HeatPumpComponent.fQ_outg_w_WP.fValue;
                    Results.fQ_outg_renewable_h            = HeatPumpComponent.fQ_outg_h_WP.fValue;
                    Results.fQ_outg_w                      = Results.fQ_outg_renewable_w;
                    Results.fQ_outg_h                      = Results.fQ_outg_renewable_h;
                    Results.fQ_outg_renewable              = Results.fQ_outg_renewable_w + Results.fQ_outg_renewable_h;
                    return;
                }
            }
        }



        // Fernwärmequelle
        static private void CheckHeatGenerator_District(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent DistrictComponent, P0GeneralModel.DIN18599Building Building)
        {
            // Static because it reads only its parameters. The type is set before the flag test,
            // so a failing district entry still shows as district heating.
            Results.enumFulfillsGEG65PercentType = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DistrictHeating;

            // The user flag alone decides. When it is set, all output, both total and each part,
            // counts as renewable.
            if (Building.InputEnEV.Supplement2.bGEG24DistrictHeatingFulfillsRequirement) 
            {
                Results.enumFulfillsGEG65PercentResult  = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                Results.fQ_outg_renewable               = Results.fQ_outg_total;
                Results.fQ_outg_renewable_h             = Results.fQ_outg_h;
                Results.fQ_outg_renewable_w             = Results.fQ_outg_w;
            }
            else
            {
                // None makes the all-fulfil test false and adds nothing renewable to the ratio.
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
            }
        }


        // DHW electric
        private void CheckHeatGenerator_DHWElectric(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent DHWComponent, P58HeatingDHWSystems.P58GenerationUnit GenerationUnit, P0GeneralModel.DIN18599Building Building)
        {
            // check if distribution ist free or thermal (we have to get hold of all circuits )
            if (CheckHeatGenerator_DHWElectric_IsDistributionFree(GenerationUnit, Building) == false)
            {
                // A hot-water unit that serves piped circuits fails at once, and its type is left
                // unset.
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
                return;
            }

            // either a tap-typetap with a small amount of water or a flow heater with modulating power control
            Results.enumFulfillsGEG65PercentType   = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DHWDecentralElectric;
            // The generator is read as the electric DHW subtype. Only a modulating control counts
            // as fulfilling.
            if((DHWComponent.Generator as P58HeatingDHWSystems.P8DHWGeneratorElectric).enumControlType == (short)P58Enums.P8DHWElectricState.Modulating)
            {
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                Results.fQ_outg_renewable              = Results.fQ_outg_total;
                Results.fQ_outg_renewable_w            = Results.fQ_outg_w;
                // The flow heater flag selects the electric flag in both the simple and the
                // detailed results.
                Results.bFlowHeaterIsElectric          = true;
            }
            else
            {
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
                // A non-modulating heater keeps the DHWDecentralElectric type but fails, and its
                // flag selects the Other flag in the results.
                Results.bFlowHeaterIsElectric          = false;
                m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0006"); //The use of a modulating gas flow heater according to §73 abs. 3 GEG is requested.
            }
        }

        // dhw electric helper
        private bool CheckHeatGenerator_DHWElectric_IsDistributionFree(P58HeatingDHWSystems.P58GenerationUnit GenerationUnit, P0GeneralModel.DIN18599Building Building)
        {
            // check if this a free or a piping distribution system...
            P0GeneralModel.P0CircuitHVAC[] Circuits = Building.UnitCircuitInterrelation.GetAllRelatedCircuits(GenerationUnit.strObjectID);

            // Starts as free, so a unit with no related circuits, or with no DHW circuit that has
            // a distribution, counts as free.
            bool isFree = true;
            foreach (var circ in Circuits)
            {
                // Only DHW circuits are examined. Other circuit types linked to the unit are
                // ignored.
                if (circ is P58HeatingDHWSystems.P8DHWCircuit)
                {
                    // this is a DHW circuit. find the type of distribution
                    if ((circ as P58HeatingDHWSystems.P8DHWCircuit).Distributions.Count > 0)
                    {
                        // Only the first distribution of each circuit is read. Type 0 is treated
                        // as piping, and one piped circuit is enough to stop the search.
                        if ((short)((circ as P58HeatingDHWSystems.P8DHWCircuit).Distributions[0] as P58HeatingDHWSystems.P8DHWDistribution).enDistributionType == 0)
                        {
                            // piping
                            isFree = false;
                            break;
                        }
                    }
                }
            }

            // True only if no DHW circuit had a piped first distribution.
            return isFree;
        }

        // el radiator heater
        private void CheckHeatGenerator_Electro(EnEV.Supplement2.GEGResultHeatGenerator Results, P58HeatingDHWSystems.P58HeatGeneratorComponent ElectroComponent, P0GeneralModel.DIN18599Building Building)
        {
            // The type is set first, so excepted and failing entries are also counted as direct
            // electric heating in the §74 switches.
            Results.enumFulfillsGEG65PercentType = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.DirectElectricHeating;

            // first check for exceptions            
            if (Building.InputEnEV.Supplement2.bGEG24Exception_DirectElectricHeating)
            {
                // The direct electric exception makes the entry Excepted before any envelope
                // values are compared.
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Excepted;
                return;
            }

            // now check the u w and u f values
            float faValueToCompareW = 0.0f;
            if(bSummaryResourceEfficiency_IsResidential) 
            {
                // Residential buildings compare transmission loss against a reference. For
                // example, H_T 0.33 against a reference of 0.6 gives 1 − 0.55 = 0.45.
                faValueToCompareW = 1.0f - ((Building.ResultsGEG20.Residential.fH_T_exist) / (Building.ResultsGEG20.Residential.fH_T_Ref_KfW));
            }
            else
            {
                // Non-residential buildings use 1 minus the worst ratio of mean U-values to their
                // limits, computed over all envelope categories.
                faValueToCompareW= CheckHeatGenerator_Electro_GetAveragedUWall(Building);
            }
            

            float faValueToCompareMinimumW = 0.0f;
            if (bSummaryResourceEfficiency_IsNewBuilding)
            {
                // New buildings need at least 0.45, so the residential example above just passes.
                faValueToCompareMinimumW = 0.45f;
            }
            else 
            {
                // old building, we must use special flags to make electric resistance heating, gas, district, zero oil,... into consideration
                
                if (Building.InputEnEV.Supplement2.bGEG24DirectElectricHeating_OldBuilingHadDirectElectricHeating)
                {
                    // we had electric heating before, so "Weiterbetrieb" of any heating type is possible
                    Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Excepted;
                    return;
                }
                else
                {
                    // An existing building that had no electric heating before needs 0.45 if its
                    // old system was water-based, and 0.3 otherwise.
                    if (Building.InputEnEV.Supplement2.bGEG24DirectElectricHeating_OldBuilingHadWaterBasedHeating)
                    {
                        // old heating is gas, district, oil or similar, means it has a water based distribution system. 
                        faValueToCompareMinimumW = 0.45f;
                    }
                    else
                    {
                        // instead, it has an air based distribution system. Means, oil ofen, brick oven, bio oven, wood, pellets,... 
                        faValueToCompareMinimumW = 0.3f;
                    }
                }
            }


            // The comparison is inclusive. For example, 0.45 against 0.45 passes and all output
            // counts as renewable.
            if (faValueToCompareW >= faValueToCompareMinimumW)
            {
                Results.enumFulfillsGEG65PercentResult  = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                Results.fQ_outg_renewable               = Results.fQ_outg_total;
                Results.fQ_outg_renewable_h             = Results.fQ_outg_h;
                Results.fQ_outg_renewable_w             = Results.fQ_outg_w;
            }
            else
            {
                // Below the threshold the entry fails, with no warning added.
                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.None;
            }
        }


        // averaged U value comparison for non residential buildings
        private float CheckHeatGenerator_Electro_GetAveragedUWall(P0GeneralModel.DIN18599Building Building)
        {
            // return 1 - max(u_exist / u_ref) over all categories
            EnEV.ResultsEnEV09MeanUandA MeanValLowTerp = Building.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
            // Low-temperature and normal-temperature zones are both included, each contributing
            // four envelope categories.
            EnEV.ResultsEnEV09MeanUandA MeanValNormTemp = Building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;

            // Starting at zero means that with every category skipped the method returns 1, which
            // passes any threshold.
            float fOutputVal = 0.0f;

            // Each call keeps the largest ratio seen so far, so after eight calls fOutputVal is
            // the worst ratio across all categories.
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValLowTerp.OpaqueCEsToOutside);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValLowTerp.Rooflights);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValLowTerp.TransparentFenestrationSystems);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValLowTerp.CurtainWalls);

            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValNormTemp.OpaqueCEsToOutside);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValNormTemp.Rooflights);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValNormTemp.TransparentFenestrationSystems);
            fOutputVal = CheckHeatGenerator_Electro_CalcMeanUAverageValue(fOutputVal, MeanValNormTemp.CurtainWalls);

            // For example, a worst ratio of 0.6 gives 0.4, which fails the 0.45 threshold for new
            // buildings.
            return (1.0f - fOutputVal);
        }


        // find the maximum fraction o ref to actual u 
        protected internal float CheckHeatGenerator_Electro_CalcMeanUAverageValue(float fInputMax, EnEV.ResultsEnEV09MeanUandASingleCategory ResultValues)
        {
            // A category with almost no area or no limit value is skipped and the running maximum
            // passes through unchanged; this also keeps the division below away from zero.
            if ((ResultValues.fSumA < 0.0001f) || (ResultValues.MaxMeanUValue < 0.0001f))
            {
                return fInputMax;
            }


            float fNewVal = 1.0f;
            if(bSummaryResourceEfficiency_IsNewBuilding) 
            {
                // A new building divides the mean U-value by its limit. For example, 0.35 / 0.7 =
                // 0.5.
                fNewVal = ResultValues.MeanUValue / ResultValues.MaxMeanUValue;
            }
            else
            {
                // An existing building relaxes the limit by dividing it by 1.4. For example, 0.5 /
                // (0.7 / 1.4) = 0.5 / 0.5 = 1.0, which makes the final value 0.
                fNewVal = ResultValues.MeanUValue / (ResultValues.MaxMeanUValue / 1.4f); // existing building
            }

            // Keeps the larger of the running maximum and this category's ratio.
            return Math.Max(fInputMax, fNewVal);
        }


        // this checks if the energy source fits. If not, we need another method...

        private bool CheckHeatGenerator_Energysource(EnEV.Supplement2.GEGResultHeatGenerator Results, string strEnergySource, P58HeatingDHWSystems.P58HeatGeneratorComponent HeatGen, P0GeneralModel.DIN18599Building Building)
        {
            // The category of the named source decides the outcome. Returning true tells the
            // callers that Results has been filled.
            P1EnergySource SingleHeatSourceEnergySource = Building.GetEnergySource(strEnergySource);

            // Categories other than the four handled here return false and leave Results
            // unchanged.
            switch (SingleHeatSourceEnergySource.enCategory)
            {
                case P1Enums.CategoryEnergySource.Gas:
                case P1Enums.CategoryEnergySource.Biogas:
                case P1Enums.CategoryEnergySource.Biooil:

                    // Any bio share marks the entry as a Complete biogas system, with renewable
                    // output in proportion. For example, a bio share of 0.5 on 8000 gives 4000.
                    if (SingleHeatSourceEnergySource.fa_bio > 0.0f)
                    {
                        // biogas...
                        Results.enumFulfillsGEG65PercentType    = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biogas;
                        Results.enumFulfillsGEG65PercentResult  = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                        Results.fQ_outg_renewable               = Results.fQ_outg_total * SingleHeatSourceEnergySource.fa_bio;
                        Results.fQ_outg_renewable_h             = Results.fQ_outg_h * SingleHeatSourceEnergySource.fa_bio;
                        Results.fQ_outg_renewable_w             = Results.fQ_outg_w * SingleHeatSourceEnergySource.fa_bio;
                        return true;
                    }
                    else // no biogas...
                    {
                        // Fossil gas only qualifies with both the gas exception and the biomass
                        // flag. Then all output counts as renewable.
                        if ((SingleHeatSourceEnergySource.enCategory == P1Enums.CategoryEnergySource.Gas) && (Building.InputEnEV.Supplement2.bGEG24ExceptionGasHeating))
                        {
                            // fossile gas with exception
                            if (Building.InputEnEV.Supplement2.bGEG24BiomassFulfillsRequirement)
                            {
                                Results.enumFulfillsGEG65PercentType = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biogas;
                                Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                                Results.fQ_outg_renewable = Results.fQ_outg_total;
                                Results.fQ_outg_renewable_h = Results.fQ_outg_h;
                                Results.fQ_outg_renewable_w = Results.fQ_outg_w;

                                return true;
                            }
                            else
                            {
                                // With the gas exception but no biomass flag, warning 0005 is
                                // added and the method falls through to return false.
                                m_ListSummaryResourceEfficiency_GEG74.ListOfWarnings.Add("GEG_Warning_0005");
                            }
                        }                       
                    }

                    // no biogas, fossile gas: we do not support this for the moment
                    break;

                // A biomass source is always a Complete biomass system with all output renewable,
                // and needs no extra flag in this method.
                case P1Enums.CategoryEnergySource.Biomass:
                    // this works...
                    Results.enumFulfillsGEG65PercentType = EnEVEnums.GEG65PercentFulfillmentTypeOfSystem.Biomass;
                    Results.enumFulfillsGEG65PercentResult = EnEVEnums.GEG65PercentFulfillmentResult.Complete;
                    Results.fQ_outg_renewable = Results.fQ_outg_total;
                    Results.fQ_outg_renewable_h = Results.fQ_outg_h;
                    Results.fQ_outg_renewable_w = Results.fQ_outg_w;

                    return true;
            }

            // Reached for fossil gas without the qualifying flags and for any other category.
            // Callers then apply their own fallback.
            return false;
        }
    }
}
