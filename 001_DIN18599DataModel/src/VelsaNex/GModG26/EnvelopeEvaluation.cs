/*
 * Computes envelope figures for a building and its reference building. CalculateEnvelopeResults
 * walks the heated zones of both. Non-residential zones yield area-weighted mean U-values per
 * element group, and residential and non-residential zones yield transmission heat transfer
 * totals. It then divides the totals by envelope area, sets the residential maximum and flags any
 * exceeded mean U limit. CalculateEnvelopeResultsForExtension does the same for extension zones
 * only, against the extension limit tables. Limits come from CreateMeanUValueLimits, and zone sums
 * are added into the building's own result objects returned by GetBuildingMeanUValues.
 * GetPrimaryEnergyExistAndRef_EnEV separately totals zone floor areas and volumes.
 */
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.GModG;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;
using DIN18599DataModel.P2HeatingCooling;
using System;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P2HeatingCooling = DIN18599DataModel.P2HeatingCooling;
using EnEV = DIN18599DataModel.EnEV;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace VelsaNex.GModG26
{
    /// <summary>
    /// Holds no per-building state of its own: every result is written into the building, zone and
    /// element objects passed to its methods, so one instance can serve several calculations in
    /// turn.
    /// </summary>
    internal class EnvelopeEvaluation
    {

        /// <summary>
        /// Interfaces object handed in by the constructor and kept for the lifetime of this
        /// instance.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces oAI;

        internal EnvelopeEvaluation(BeldeRen.AdditionalInterfaces additionalInterfaces)
		{
            oAI = additionalInterfaces;


        }


        /// <summary>
        /// Rebuilds the ResultsGModG totals of the original building from its zones. Conditioned
        /// zones add net floor area, net volume and gross volume; zones that are neither heated nor
        /// cooled add only to the total floor area. Of the parameters, only pOriginalBuilding is
        /// read. Being virtual, the method can be replaced by a derived evaluation.
        /// </summary>
        internal virtual void GetPrimaryEnergyExistAndRef_EnEV(P0GeneralModel.DIN18599Building pOriginalBuilding, P0GeneralModel.DIN18599Building pReferenceBuilding, bool pForExistingBuilding, bool bIsSimplifiedCalculation)
        {
           

            // Replacing the result object first drops any sums left from an earlier call, so the
            // += style additions below always start from the fresh object's initial values.
            pOriginalBuilding.ResultsGModG = new ResultsGModGBuilding();



            foreach (P0GeneralModel.P0Zone Zone in pOriginalBuilding.Zones.Values)
            {

                // A zone without a user profile adds nothing to any of the totals.
                if (Zone.BoundaryCondition.UserProfile == null)
                {
                    continue;
                }


                // Only a zone flagged as neither heated nor cooled lands here; a zone that is
                // heated, cooled or both takes the other branch.
                if (Zone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
                {


                    pOriginalBuilding.ResultsGModG.A_NRF_Total = pOriginalBuilding.ResultsGModG.A_NRF_Total + Zone.ResultsParameterZone.fA_NGF;

                }
                else
                {


                    // Conditioned zones are not added to A_NRF_Total, so that total holds only the
                    // unconditioned floor area. Example: a 200 m² heated zone and a 50 m² unheated
                    // store give A_NRF_Thermally_Conditioned 200 and A_NRF_Total 50.
                    pOriginalBuilding.ResultsGModG.A_NRF_Thermally_Conditioned = pOriginalBuilding.ResultsGModG.A_NRF_Thermally_Conditioned + Zone.ResultsParameterZone.fA_NGF;
                    pOriginalBuilding.ResultsGModG.V_net = pOriginalBuilding.ResultsGModG.V_net + Zone.ResultsParameterZone.fV;
                    pOriginalBuilding.ResultsGModG.V_gross = pOriginalBuilding.ResultsGModG.V_gross + Zone.Geometry.fV_e;

                }



            }

        }



        /// <summary>
        /// Main envelope evaluation for the actual building and its reference building. The order
        /// matters: zone loops first fill the sums, the sums are then divided by area, the
        /// residential maximum is set, results are mirrored between the two buildings, and only
        /// then are mean U-values evaluated and copied. Transmission and area totals are added with
        /// +=, so they must hold zero on entry; a second call on the same objects would double
        /// them.
        /// </summary>
        internal void CalculateEnvelopeResults(P0GeneralModel.DIN18599Building building, P0GeneralModel.DIN18599Building referenceBuilding, bool bForBEG)
        {
            // Fresh limit objects are created here, so their area and U·A sums start empty and are
            // filled by CalculateMeanUValuesOfZone in the zone loop below. The first argument
            // chooses the normal-temperature (true) or low-temperature (false) limit table.
            building.ResultsGEG20.NonResidential.MeanUValueLowTemperature = this.CreateMeanUValueLimits(false, building.InputEnEV.bIsExistingBuilding, bForBEG, false);
            building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature = this.CreateMeanUValueLimits(true, building.InputEnEV.bIsExistingBuilding, bForBEG, false);
            // The without-halls groups get the same limits as the full groups. They differ only in
            // which zones CalculateMeanUValuesOfZone adds to them.
            building.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG = this.CreateMeanUValueLimits(false, building.InputEnEV.bIsExistingBuilding, bForBEG, false);
            building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG = this.CreateMeanUValueLimits(true, building.InputEnEV.bIsExistingBuilding, bForBEG, false);

            foreach (P0GeneralModel.P0Zone zone1 in building.Zones.Values)
            {
                // Zones marked to be skipped under the article 9 chapter 5 flag are left out of
                // the actual building only. The reference loop below checks IsHeated alone.
                if (zone1.ResultsParameterZone.IsHeated && !zone1.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {

                    if (zone1.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // Non-residential zones feed both the mean U-value groups and the
                        // non-residential H_T total; residential zones feed only the residential
                        // H_T total.
                        this.CalculateMeanUValuesOfZone(building, zone1, bForBEG);
                        this.CalculateHTNonResidential(building, zone1);
                    }
                    else
                    {
                        this.CalculateHTResidential(building, zone1);
                    }
                }
            }
            // The reference building contributes only H_T sums. Its area is not summed here; the
            // normalisation below divides it by the actual building's area, so both specific
            // values refer to the same envelope area.
            foreach (P0GeneralModel.P0Zone zone2 in referenceBuilding.Zones.Values)
            {
                if (zone2.ResultsParameterZone.IsHeated)
                {
                    if (zone2.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.CalculateHTReferenceNonResidential(referenceBuilding, zone2, bForBEG);
                    }
                    else
                    {
                        this.CalculateHTReferenceResidential(referenceBuilding, zone2, bForBEG);
                    }
                }
            }
            // The 1E-04 guard avoids dividing by zero when no residential zone had envelope area.
            // Example: fH_T_exist 61 W/K over fA 120 m² becomes about 0.508 W/(m²K).
            if (building.ResultsGEG20.Residential.fA > 1E-04f)
            {
                building.ResultsGEG20.Residential.fH_T_exist /= building.ResultsGEG20.Residential.fA;
                // The reference sum is divided by the actual building's residential area, because
                // CalculateHTReferenceResidential never adds to the reference building's fA.
                referenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW /= building.ResultsGEG20.Residential.fA;
            }
            else
            {
                building.ResultsGEG20.Residential.fH_T_Ref_KfW = 0f;
            }
            // Same normalisation for the non-residential totals. The actual area is then copied
            // onto the reference building so its result object shows the area used for the
            // division.
            if (building.ResultsGEG20.NonResidential.fA > 1E-04f)
            {
                building.ResultsGEG20.NonResidential.fH_T_exist /= building.ResultsGEG20.NonResidential.fA;
                referenceBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW /= building.ResultsGEG20.NonResidential.fA;
                referenceBuilding.ResultsGEG20.NonResidential.fA = building.ResultsGEG20.NonResidential.fA;
            }
            else
            {
                building.ResultsGEG20.NonResidential.fH_T_exist = 0f;
                building.ResultsGEG20.NonResidential.fH_T_Ref_KfW = 0f;
            }
            // For a new building the residential maximum is the reference building's specific
            // value, which was normalised just above. For an existing building it comes from a
            // fixed table per building type.
            if (!building.InputEnEV.bIsExistingBuilding)
            {
                building.ResultsGEG20.Residential.fH_T_max = referenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW;
            }
            else
            {
                // The table values are scaled by 1.4. Example: a semi-detached house gets 0.45 ×
                // 1.4 = 0.63. A building type not listed in the switch leaves fH_T_max as it was.
                float fFactorExisting = 1.4f;
                switch (building.InputEnEV.enumResidentialBuildingType)
                {
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.DetachedHouse:
                        // Detached houses above 350 m² of fA_N get the higher base value: 0.5 ×
                        // 1.4 = 0.7 against 0.4 × 1.4 = 0.56 otherwise.
                        if (building.ResultsGEG20.Residential.fA_N > 350f)
                        {
                            building.ResultsGEG20.Residential.fH_T_max = 0.5f * fFactorExisting;
                            break;
                        }
                        building.ResultsGEG20.Residential.fH_T_max = 0.4f * fFactorExisting;
                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.SemiDetachedHouse:
                        building.ResultsGEG20.Residential.fH_T_max = 0.45f * fFactorExisting;
                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.OtherResidentialBuildings:
                        building.ResultsGEG20.Residential.fH_T_max = 0.65f * fFactorExisting;
                        break;
                    case (short)DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.Extension:
                        building.ResultsGEG20.Residential.fH_T_max = 0.65f * fFactorExisting;
                        break;
                                        
                }
            }
            // From here both result objects are given the same actual, maximum and reference
            // figures, so each building's results carry the complete comparison.
            referenceBuilding.ResultsGEG20.Residential.fH_T_exist = building.ResultsGEG20.Residential.fH_T_exist;
            referenceBuilding.ResultsGEG20.Residential.fH_T_max = building.ResultsGEG20.Residential.fH_T_max;

            
            
            building.ResultsGEG20.Residential.fH_T_Ref_KfW = referenceBuilding.ResultsGEG20.Residential.fH_T_Ref_KfW;
            referenceBuilding.ResultsGEG20.NonResidential.fH_T_exist = building.ResultsGEG20.NonResidential.fH_T_exist;
            building.ResultsGEG20.NonResidential.fH_T_Ref_KfW = referenceBuilding.ResultsGEG20.NonResidential.fH_T_Ref_KfW;
            // The building-wide flag is set to true before the four evaluations.
            // EvaluateMeanUValues can only clear it, so one exceeded group in any of them leaves
            // it false.
            building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = true;
            // Each evaluation turns the sums gathered by CalculateMeanUValuesOfZone into rounded
            // means and checks them against the limits set at the top of this method.
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG);
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG);

            // The copies run after evaluation so the reference building receives finished means
            // and flags, not raw sums.
            this.CopyMeanUValues(building.ResultsGEG20.NonResidential.MeanUValueLowTemperature, referenceBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            this.CopyMeanUValues(building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature, referenceBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);
            this.CopyMeanUValues(building.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG, referenceBuilding.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG);
            this.CopyMeanUValues(building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG, referenceBuilding.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG);
            referenceBuilding.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded;
        }

        /// <summary>
        /// Evaluates only the heated zones flagged as extensions. Non-residential extension zones
        /// are checked against the extension mean U limits; residential extension zones give an
        /// actual H_T and a reference-based maximum. Floor areas and volumes are summed alongside.
        /// All sums use +=, so the building's ResultsGEG20 must start at zero.
        /// </summary>
        internal void CalculateEnvelopeResultsForExtension(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // With bIsExtension true and bForBEG false, the normal-temperature table gives
            // 0.4/1.9/1.9/3.1 and the low-temperature table gives 0.6/3.5/3.8/3.9, with no
            // existing-building factor.
            building.ResultsGEG20.NonResidential.MeanUValueLowTemperature = this.CreateMeanUValueLimits(false, false, false, true);
            building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature = this.CreateMeanUValueLimits(true, false, false, true);
            foreach (P0GeneralModel.P0Zone zone in building.Zones.Values)
            {
                if (zone.ResultsParameterZone.IsHeated && zone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.CalculateMeanUValuesOfZone(building, zone, false);
                        // Zone floor area and gross volume are added both to the non-residential
                        // group and to the building-wide total, so the building totals cover both
                        // usage types.
                        building.ResultsGEG20.NonResidential.fA_NGF += zone.ResultsParameterZone.fA_NGF;
                        building.ResultsGEG20.fA_NGF += zone.ResultsParameterZone.fA_NGF;
                        building.ResultsGEG20.NonResidential.fV_e += zone.Geometry.fV_e;
                        building.ResultsGEG20.fV_e_NonRes += zone.Geometry.fV_e;
                    }
                    else
                    {
                        // CalculateHTResidentialExtension adds the actual H_T to fH_T_exist and
                        // the reference-based H_T to fH_T_max, both still unnormalised.
                        this.CalculateHTResidentialExtension(building, zone);
                        building.ResultsGEG20.Residential.fA_N += zone.ResultsParameterZone.fA_NGF;
                        building.ResultsGEG20.fA_NGF += zone.ResultsParameterZone.fA_NGF;
                        building.ResultsGEG20.Residential.fV_e += zone.Geometry.fV_e;
                        building.ResultsGEG20.fV_e_Residential += zone.Geometry.fV_e;
                    }
                }
            }
            // Both totals are divided by the same summed envelope area. With no area both are set
            // to zero, so the rounding below yields 0.
            if (building.ResultsGEG20.Residential.fA > 1E-04f)
            {
                building.ResultsGEG20.Residential.fH_T_exist /= building.ResultsGEG20.Residential.fA;
                building.ResultsGEG20.Residential.fH_T_max /= building.ResultsGEG20.Residential.fA;
            }
            else
            {
                building.ResultsGEG20.Residential.fH_T_exist = 0f;
                building.ResultsGEG20.Residential.fH_T_max = 0f;
            }
            // The maximum is 1.2 times the reference-based specific value, rounded to one decimal.
            // Example: 60 W/K over 120 m² gives 0.5, and 1.2 × 0.5 = 0.6. A value of 0.43 gives
            // 0.516, which rounds to 0.5.
            building.ResultsGEG20.Residential.fH_T_max = (float)Math.Round((double)(1.2f * building.ResultsGEG20.Residential.fH_T_max), 1);
            // Only the two full groups are evaluated here; the without-halls groups are not
            // created by this method.
            building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = true;
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueLowTemperature);
            this.EvaluateMeanUValues(building, building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature);
        }

        /// <summary>
        /// Adds a non-residential zone's envelope elements to three sets of group sums: the zone's
        /// own mean U result, the building group for its temperature class and, unless the zone is
        /// a hall, the building's without-halls group. Elements are split into opaque, transparent,
        /// curtain wall and rooflight groups. Each group gathers area and Fx·U·A, and its mean is
        /// the ratio of the two. The zone's own means are finished here; the building groups are
        /// finished later by EvaluateMeanUValues.
        /// </summary>
        private void CalculateMeanUValuesOfZone(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone, bool bForBEG)
        {
            // Zones with a heating setpoint below 12 °C contribute to no mean U group and get no
            // MeanUValues object from this method.
            if (zone.ResultsParameterZone.ftheta_i_h_setpoint < 12f)
            {
                return;
            }
            // A setpoint of 19 °C or more selects the normal-temperature limits, anything lower
            // the low-temperature limits. The same choice picks the building groups below, so a
            // zone never mixes into both temperature classes.
            zone.ResultsEnEV13.MeanUValues = this.CreateMeanUValueLimits(!zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, building.InputEnEV.bIsExistingBuilding, bForBEG, false);
            ResultsEnEV09MeanUandA zoneMeanUValues = zone.ResultsEnEV13.MeanUValues;
            zoneMeanUValues.alConsideredZones.Add(zone.strObjectID);
            zoneMeanUValues.ftheta_i_h_setpoint = zone.ResultsParameterZone.ftheta_i_h_setpoint;
            // The returned object is the building's own result object, so every sum added to
            // buildingMeanUValues lands directly in building.ResultsGEG20.
            ResultsEnEV09MeanUandA buildingMeanUValues = this.GetBuildingMeanUValues(building, !zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false);
            buildingMeanUValues.alConsideredZones.Add(zone.strObjectID);
            ResultsEnEV09MeanUandA buildingMeanUValuesWithoutHalls = null;
            // Zones higher than 4 m with decentral hall heating stay out of the without-halls
            // group. Its reference then remains null, and every addition to it below is guarded by
            // a null check.
            if (!zone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating)
            {
                buildingMeanUValuesWithoutHalls = this.GetBuildingMeanUValues(building, !zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, true);
                buildingMeanUValuesWithoutHalls.alConsideredZones.Add(zone.strObjectID);
            }
            // These working values are declared once and overwritten for each element and each
            // fenestration system in the loop.
            float fFx = 1f;
            bool bSubtractAreaToGround = false;
            float fArea = 0f;
            float fU = 0f;
            float fFxUA = 0f;
            float fUMax = 0f;
            float fUMaxA = 0f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P0GeneralModel.Results.P0LineOfResultsHTorUQuer p0LineOfResultsHTorUQuer = null;
            bool bCountAsRooflight = false;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                bCountAsRooflight = false;
                // Elements inside the zone are not part of the envelope and are skipped, together
                // with their fenestration systems.
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    bSubtractAreaToGround = false;
                    fU = p2ResultsParameterConstructionElement.fU;
                    // U-values below 0.0001 are treated as zero, so tiny or negative inputs add no
                    // loss.
                    if (fU < 0.0001f)
                    {
                        fU = 0f;
                    }
                    DIN18599Enumerations.P2Enums.AdjacentTo enAdjacentToCaseHeating = p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating;
                    switch (enAdjacentToCaseHeating)
                    {
                        // Zone-to-zone elements leave the element loop iteration at once, so
                        // neither they nor their windows reach any group.
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                            continue;
                        // Fx weights each element's U·A: 1 toward outside air, 0.5 toward ground,
                        // and toward unconditioned zones depending on the element type code.
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                            fFx = 1f;
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                            // Construction element type codes 2, 3 and 23 keep the full factor 1
                            // toward an unconditioned zone; every other code gets 0.5.
                            short enumConstructionElementType = p0ConstructionElement.Fx.enumConstructionElementType;
                            switch (enumConstructionElementType)
                            {
                                case 2:
                                case 3:
                                case 23:
                                    fFx = 1f;
                                    break;
                                default:
                                    fFx = 0.5f;
                                    break;
                            }
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                            // Ground elements may have part of their area removed, but only when
                            // the stored subtraction area is above 0.0001.
                            bSubtractAreaToGround = p0ConstructionElement.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m > 0.0001f;
                            // A ground element's U is replaced by its separate mean-U value only
                            // when the DIN 13370 flag is set and that value is positive; otherwise
                            // the element's own U stays.
                            if (p2ResultsTransmissionAndSolar.bUseValueOfDIN13370 && p0ConstructionElement.fUValueForUMean_CEsToGround > 0.0001f)
                            {
                                fU = p0ConstructionElement.fUValueForUMean_CEsToGround;
                            }
                            fFx = 0.5f;
                            break;
                        case DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                    }
                    // The area is clamped at zero after the subtraction, so a subtraction larger
                    // than the element cannot give a negative area.
                    fArea = p0ConstructionElement.fA;
                    if (bSubtractAreaToGround)
                    {
                        fArea -= p0ConstructionElement.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
                    }
                    if (fArea < 0.0001f)
                    {
                        fArea = 0f;
                    }
                    // Example: a 20 m² ground slab with 5 m² subtracted, U 0.3 and Fx 0.5 gives
                    // fArea 15 and fFxUA 15 × 0.3 × 0.5 = 2.25.
                    fFxUA = fArea * fU * fFx;
                    fUMax = p2ResultsParameterConstructionElement.fU_Max;
                    if (fU < 0.0001f)
                    {
                        fU = 0f;
                    }
                    fUMaxA = fArea * fUMax;
                    // A fresh report line per element lists its U, area, Fx and the maximum-U
                    // products. These values are computed before the exclusion checks that follow.
                    p0LineOfResultsHTorUQuer = new P0GeneralModel.Results.P0LineOfResultsHTorUQuer();
                    p0LineOfResultsHTorUQuer.strName = p0ConstructionElement.strName;
                    p0LineOfResultsHTorUQuer.strObjectID = p0ConstructionElement.strObjectID;
                    p0LineOfResultsHTorUQuer.fUValue = fU;
                    p0LineOfResultsHTorUQuer.fArea = fArea;
                    p0LineOfResultsHTorUQuer.fU_A = fU * fArea;
                    p0LineOfResultsHTorUQuer.fFx = fFx;
                    p0LineOfResultsHTorUQuer.fFx_U_A = fU * fArea * fFx;
                    p0LineOfResultsHTorUQuer.fUMax = fUMax;
                    p0LineOfResultsHTorUQuer.fUmax_A = fUMax * fArea;
                    p0LineOfResultsHTorUQuer.fFx_Umax_A = fUMax * fArea * fFx;
                    // Elements with an undefined type, or marked as not to be considered, keep
                    // their report line but add zero area and zero U·A. Their fU_A is set to zero
                    // so the listing checks below leave them out. Their fenestration systems are
                    // still processed.
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    {
                        fArea = 0f;
                        fFxUA = 0f;
                        fUMaxA = 0f;
                        p0LineOfResultsHTorUQuer.fU_A = 0f;
                    }
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fArea = 0f;
                        fFxUA = 0f;
                        fUMaxA = 0f;
                        p0LineOfResultsHTorUQuer.fU_A = 0f;
                    }
                    // Only in the BEG case can external doors and gates marked with the rooflight
                    // option move into the rooflight group instead of the opaque group.
                    if (bForBEG)
                    {
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalDoor && p0ConstructionElement.bConsiderExternalDoorsOrGateAsRoofLightForBEG)
                        {
                            bCountAsRooflight = true;
                        }
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU && p0ConstructionElement.bConsiderExternalDoorsOrGateAsRoofLightForBEG)
                        {
                            bCountAsRooflight = true;
                        }
                    }
                    if (bCountAsRooflight)
                    {
                        zoneMeanUValues.Rooflights.fSumA += fArea;
                        zoneMeanUValues.Rooflights.fSumUmultA += fFxUA;
                        buildingMeanUValues.Rooflights.fSumA += fArea;
                        buildingMeanUValues.Rooflights.fSumUmultA += fFxUA;
                        if (buildingMeanUValuesWithoutHalls != null)
                        {
                            buildingMeanUValuesWithoutHalls.Rooflights.fSumA += fArea;
                            buildingMeanUValuesWithoutHalls.Rooflights.fSumUmultA += fFxUA;
                        }
                        // An element is listed in a group only when its U·A is above 0.001, so
                        // excluded or zero-U elements add to the sums but are not listed. The
                        // without-halls group gets sums only, never listed lines.
                        if (p0LineOfResultsHTorUQuer.fU_A > 0.001f)
                        {
                            zoneMeanUValues.Rooflights.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                            buildingMeanUValues.Rooflights.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                        }
                    }
                    else
                    {
                        zoneMeanUValues.OpaqueCEsToOutside.fSumA += fArea;
                        zoneMeanUValues.OpaqueCEsToOutside.fSumUmultA += fFxUA;
                        buildingMeanUValues.OpaqueCEsToOutside.fSumA += fArea;
                        buildingMeanUValues.OpaqueCEsToOutside.fSumUmultA += fFxUA;
                        if (buildingMeanUValuesWithoutHalls != null)
                        {
                            buildingMeanUValuesWithoutHalls.OpaqueCEsToOutside.fSumA += fArea;
                            buildingMeanUValuesWithoutHalls.OpaqueCEsToOutside.fSumUmultA += fFxUA;
                        }
                        if (p0LineOfResultsHTorUQuer.fU_A > 0.001f)
                        {
                            zoneMeanUValues.OpaqueCEsToOutside.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                            buildingMeanUValues.OpaqueCEsToOutside.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                        }
                    }
                    // Fenestration systems use the Fx of their parent element and their own area
                    // and U. They are sorted by their own type, independent of the parent's type.
                    foreach (P0GeneralModel.P0FenestrationSystem fenestration in p0ConstructionElement.FenestrationSystems)
                    {
                        fArea = fenestration.fA;
                        if (fArea < 0.0001f)
                        {
                            fArea = 0f;
                        }
                        fU = fenestration.ResultsParameter.fU;
                        if (fU < 0.0001f)
                        {
                            fU = 0f;
                        }
                        // Example: a 2 m² window with U 1.3 in a wall to outside air (Fx 1) adds 2
                        // to the area sum and 2.6 to the U·A sum of the transparent group.
                        fFxUA = fArea * fU * fFx;
                        fUMax = fenestration.ResultsParameter.fU_Max;
                        if (fU < 0.0001f)
                        {
                            fU = 0f;
                        }
                        fUMaxA = fArea * fUMax;
                        p0LineOfResultsHTorUQuer = new P0GeneralModel.Results.P0LineOfResultsHTorUQuer();
                        p0LineOfResultsHTorUQuer.strName = fenestration.strName;
                        p0LineOfResultsHTorUQuer.strObjectID = fenestration.strObjectID;
                        p0LineOfResultsHTorUQuer.strNameOfParentElement = p0ConstructionElement.strName;
                        p0LineOfResultsHTorUQuer.strIDofParentElement = p0ConstructionElement.strObjectID;
                        p0LineOfResultsHTorUQuer.fUValue = fU;
                        p0LineOfResultsHTorUQuer.fArea = fArea;
                        p0LineOfResultsHTorUQuer.fU_A = fU * fArea;
                        p0LineOfResultsHTorUQuer.fFx = fFx;
                        p0LineOfResultsHTorUQuer.fFx_U_A = fU * fArea * fFx;
                        p0LineOfResultsHTorUQuer.fUMax = fUMax;
                        p0LineOfResultsHTorUQuer.fUmax_A = fUMax * fArea;
                        p0LineOfResultsHTorUQuer.fFx_Umax_A = fUMax * fArea * fFx;
                        // Fenestration types not handled by any case, and those marked undefined
                        // or not to be considered, add nothing.
                        switch (fenestration.enumEnEV09FenestrationSystemType)
                        {
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall:
                                zoneMeanUValues.CurtainWalls.fSumA += fArea;
                                zoneMeanUValues.CurtainWalls.fSumUmultA += fFxUA;
                                buildingMeanUValues.CurtainWalls.fSumA += fArea;
                                buildingMeanUValues.CurtainWalls.fSumUmultA += fFxUA;
                                if (buildingMeanUValuesWithoutHalls != null)
                                {
                                    buildingMeanUValuesWithoutHalls.CurtainWalls.fSumA += fArea;
                                    buildingMeanUValuesWithoutHalls.CurtainWalls.fSumUmultA += fFxUA;
                                }
                                // Unlike opaque elements, fenestration report lines are listed
                                // whatever their U·A.
                                zoneMeanUValues.CurtainWalls.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                buildingMeanUValues.CurtainWalls.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.GlassRoof:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightBand:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome:
                                zoneMeanUValues.Rooflights.fSumA += fArea;
                                zoneMeanUValues.Rooflights.fSumUmultA += fFxUA;
                                buildingMeanUValues.Rooflights.fSumA += fArea;
                                buildingMeanUValues.Rooflights.fSumUmultA += fFxUA;
                                if (buildingMeanUValuesWithoutHalls != null)
                                {
                                    buildingMeanUValuesWithoutHalls.Rooflights.fSumA += fArea;
                                    buildingMeanUValuesWithoutHalls.Rooflights.fSumUmultA += fFxUA;
                                }
                                zoneMeanUValues.Rooflights.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                buildingMeanUValues.Rooflights.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                                zoneMeanUValues.TransparentFenestrationSystems.fSumA += fArea;
                                zoneMeanUValues.TransparentFenestrationSystems.fSumUmultA += fFxUA;
                                buildingMeanUValues.TransparentFenestrationSystems.fSumA += fArea;
                                buildingMeanUValues.TransparentFenestrationSystems.fSumUmultA += fFxUA;
                                if (buildingMeanUValuesWithoutHalls != null)
                                {
                                    buildingMeanUValuesWithoutHalls.TransparentFenestrationSystems.fSumA += fArea;
                                    buildingMeanUValuesWithoutHalls.TransparentFenestrationSystems.fSumUmultA += fFxUA;
                                }
                                zoneMeanUValues.TransparentFenestrationSystems.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                buildingMeanUValues.TransparentFenestrationSystems.ElementsConsideredInThisGroup.Add(p0LineOfResultsHTorUQuer);
                                break;
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined:
                            case (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV:
                                break;
                        }
                    }
                }
            }
            // The zone means are computed and checked here, since EvaluateMeanUValues is called
            // only for the building groups. A group with no area gets mean 0, which can never
            // exceed a limit. Example: 30 m² with ΣFx·U·A 10.5 gives a mean of 0.35 before
            // rounding by Utilities.RoundF2ValueDigits.
            if (zoneMeanUValues.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                zoneMeanUValues.OpaqueCEsToOutside.MeanUValue = Utilities.RoundF2ValueDigits(zoneMeanUValues.OpaqueCEsToOutside.fSumUmultA / zoneMeanUValues.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                zoneMeanUValues.OpaqueCEsToOutside.MeanUValue = 0f;
            }
            // The zone-level check is a plain greater-than on the rounded mean. Its result stays
            // on the zone and does not touch the building-wide flag.
            if (zoneMeanUValues.OpaqueCEsToOutside.MeanUValue > zoneMeanUValues.OpaqueCEsToOutside.MaxMeanUValue)
            {
                zoneMeanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                zoneMeanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;
            }
            if (zoneMeanUValues.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                zoneMeanUValues.TransparentFenestrationSystems.MeanUValue = Utilities.RoundF2ValueDigits(zoneMeanUValues.TransparentFenestrationSystems.fSumUmultA / zoneMeanUValues.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                zoneMeanUValues.TransparentFenestrationSystems.MeanUValue = 0f;
            }
            if (zoneMeanUValues.TransparentFenestrationSystems.MeanUValue > zoneMeanUValues.TransparentFenestrationSystems.MaxMeanUValue)
            {
                zoneMeanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                zoneMeanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;
            }
            if (zoneMeanUValues.CurtainWalls.fSumA > 0.0001f)
            {
                zoneMeanUValues.CurtainWalls.MeanUValue = Utilities.RoundF2ValueDigits(zoneMeanUValues.CurtainWalls.fSumUmultA / zoneMeanUValues.CurtainWalls.fSumA);
            }
            else
            {
                zoneMeanUValues.CurtainWalls.MeanUValue = 0f;
            }
            if (zoneMeanUValues.CurtainWalls.MeanUValue > zoneMeanUValues.CurtainWalls.MaxMeanUValue)
            {
                zoneMeanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                zoneMeanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;
            }
            if (zoneMeanUValues.Rooflights.fSumA > 0.0001f)
            {
                zoneMeanUValues.Rooflights.MeanUValue = Utilities.RoundF2ValueDigits(zoneMeanUValues.Rooflights.fSumUmultA / zoneMeanUValues.Rooflights.fSumA);
            }
            else
            {
                zoneMeanUValues.Rooflights.MeanUValue = 0f;
            }
            if (zoneMeanUValues.Rooflights.MeanUValue > zoneMeanUValues.Rooflights.MaxMeanUValue)
            {
                zoneMeanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                zoneMeanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = true;
            }
        }

        /// <summary>
        /// Finishes one building-level mean U object. For each of the four groups it divides the
        /// summed Fx·U·A by the summed area, rounds the result, compares it with the group's limit
        /// and records pass or fail. Any failure also clears
        /// building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded. The caller must set
        /// that flag to true beforehand, since nothing here sets it back.
        /// </summary>
        private void EvaluateMeanUValues(P0GeneralModel.DIN18599Building building, ResultsEnEV09MeanUandA meanUValues)
        {
            if (meanUValues.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                meanUValues.OpaqueCEsToOutside.MeanUValue = Utilities.RoundF2ValueDigits(meanUValues.OpaqueCEsToOutside.fSumUmultA / meanUValues.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                meanUValues.OpaqueCEsToOutside.MeanUValue = 0f;
            }
            // Opaque, transparent and rooflight groups fail only when the mean exceeds the limit
            // by more than 0.0001. The curtain wall check further down fails on any excess.
            if (meanUValues.OpaqueCEsToOutside.MeanUValue - meanUValues.OpaqueCEsToOutside.MaxMeanUValue > 0.0001f)
            {
                meanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;
            }
            if (meanUValues.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                meanUValues.TransparentFenestrationSystems.MeanUValue = Utilities.RoundF2ValueDigits(meanUValues.TransparentFenestrationSystems.fSumUmultA / meanUValues.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                meanUValues.TransparentFenestrationSystems.MeanUValue = 0f;
            }
            if (meanUValues.TransparentFenestrationSystems.MeanUValue - meanUValues.TransparentFenestrationSystems.MaxMeanUValue > 0.0001f)
            {
                meanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;
            }
            if (meanUValues.CurtainWalls.fSumA > 0.0001f)
            {
                meanUValues.CurtainWalls.MeanUValue = Utilities.RoundF2ValueDigits(meanUValues.CurtainWalls.fSumUmultA / meanUValues.CurtainWalls.fSumA);
            }
            else
            {
                meanUValues.CurtainWalls.MeanUValue = 0f;
            }
            // Example: a curtain wall mean of 1.60 against a limit of 1.5 fails and clears the
            // building-wide flag.
            if (meanUValues.CurtainWalls.MeanUValue > meanUValues.CurtainWalls.MaxMeanUValue)
            {
                meanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;
            }
            if (meanUValues.Rooflights.fSumA > 0.0001f)
            {
                meanUValues.Rooflights.MeanUValue = Utilities.RoundF2ValueDigits(meanUValues.Rooflights.fSumUmultA / meanUValues.Rooflights.fSumA);
            }
            else
            {
                meanUValues.Rooflights.MeanUValue = 0f;
            }
            if (meanUValues.Rooflights.MeanUValue - meanUValues.Rooflights.MaxMeanUValue > 0.0001f)
            {
                meanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsGEG20.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = true;
            }
        }

        /// <summary>
        /// Builds a new mean U result object whose four groups carry only their maximum mean U; the
        /// area and U·A sums stay at the object's initial values. The table depends on the
        /// temperature class, the existing-building and BEG flags, and the extension flag.
        /// </summary>
        public EnEV.ResultsEnEV09MeanUandA CreateMeanUValueLimits(bool bNormalTemperature, bool bIsExistingBuilding, bool bForBEG, bool bIsExtension)
        {
            // The 1.4 factor applies only to existing buildings outside BEG. Whenever bForBEG is
            // true the factor stays 1.
            float fFactorExisting = 1f;
            if (!bForBEG & bIsExistingBuilding)
            {
                fFactorExisting = 1.4f;
            }
            EnEV.ResultsEnEV09MeanUandA resultsEnEV09MeanUandA = new ResultsEnEV09MeanUandA();
            // Low-temperature branch. Here the extension flag is checked first and BEG has no
            // separate table, so a low-temperature BEG calculation for a new building gets
            // 0.5/2.8/3.0/3.1.
            if (!bNormalTemperature)
            {
                if (bIsExtension)
                {
                    resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.6f;
                    resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 3.5f;
                    resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 3.8f;
                    resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 3.9f;
                }
                else if (bIsExistingBuilding)
                {
                    // Example: an existing building outside BEG gets an opaque limit of 0.6 × 1.4
                    // = 0.84. Under BEG the factor is 1, so it stays 0.6.
                    resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.6f * fFactorExisting;
                    resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 3.5f * fFactorExisting;
                    resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 3.8f * fFactorExisting;
                    resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 3.9f * fFactorExisting;
                }
                else
                {
                    // Reached only for non-existing buildings, where the factor is always 1, so
                    // these limits are the plain table values.
                    resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.5f * fFactorExisting;
                    resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 2.8f * fFactorExisting;
                    resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 3f * fFactorExisting;
                    resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 3.1f * fFactorExisting;
                }
            }
            else if (bForBEG)
            {
                // In the normal-temperature branch BEG takes precedence over the extension and
                // existing-building cases. The factor is 1 here, so the rounded limits are 0.35,
                // 1.9, 1.9 and 3.1.
                resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = Utilities.RoundF2ValueDigits(0.35f * fFactorExisting);
                resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = Utilities.RoundF2ValueDigits(1.9f * fFactorExisting);
                resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = Utilities.RoundF2ValueDigits(1.9f * fFactorExisting);
                resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = Utilities.RoundF2ValueDigits(3.1f * fFactorExisting);
            }
            else if (bIsExtension)
            {
                // Extension limits are fixed and carry no existing-building factor.
                resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.4f;
                resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 1.9f;
                resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 1.9f;
                resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 3.1f;
            }
            else if (bIsExistingBuilding)
            {
                // Example: opaque 0.4 × 1.4 = 0.56, transparent and curtain walls 1.9 × 1.4 =
                // 2.66, rooflights 3.1 × 1.4 = 4.34, all unrounded.
                resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.4f * fFactorExisting;
                resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 1.9f * fFactorExisting;
                resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 1.9f * fFactorExisting;
                resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 3.1f * fFactorExisting;
            }
            else
            {
                // New buildings at normal temperature outside BEG get the strictest table.
                resultsEnEV09MeanUandA.OpaqueCEsToOutside.MaxMeanUValue = 0.28f;
                resultsEnEV09MeanUandA.TransparentFenestrationSystems.MaxMeanUValue = 1.5f;
                resultsEnEV09MeanUandA.CurtainWalls.MaxMeanUValue = 1.5f;
                resultsEnEV09MeanUandA.Rooflights.MaxMeanUValue = 2.5f;
            }
            return resultsEnEV09MeanUandA;
        }

        /// <summary>
        /// Selects one of the building's four non-residential mean U objects by temperature class
        /// and without-halls choice. It returns the stored object itself, so callers add their sums
        /// straight into the building's results. The objects must have been created beforehand;
        /// CalculateEnvelopeResults does this at its start.
        /// </summary>
        public ResultsEnEV09MeanUandA GetBuildingMeanUValues(P0GeneralModel.DIN18599Building building, bool bNormalTemperature, bool bWithoutHalls)
        {
            if (!bWithoutHalls)
            {
                if (!bNormalTemperature)
                {
                    return building.ResultsGEG20.NonResidential.MeanUValueLowTemperature;
                }
                return building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature;
            }
            if (!bNormalTemperature)
            {
                return building.ResultsGEG20.NonResidential.MeanUValueLowTemperature_WithoutHalls_OnlyForParagraph45GEG;
            }
            return building.ResultsGEG20.NonResidential.MeanUValueNormalTemperature_WithoutHalls_OnlyForParagraph45GEG;
        }

        /// <summary>
        /// Copies finished group values from one mean U object to another. Zone IDs are appended to
        /// the target list rather than replacing it, while all scalar sums, limits, means and flags
        /// are overwritten. The lists of considered elements are not copied.
        /// </summary>
        private void CopyMeanUValues(ResultsEnEV09MeanUandA source, ResultsEnEV09MeanUandA target)
        {
            foreach (string text in source.alConsideredZones)
            {
                target.alConsideredZones.Add(text);
            }
            // Only the last recorded setpoint is carried over; the source object keeps a single
            // value, not one per zone.
            target.ftheta_i_h_setpoint = source.ftheta_i_h_setpoint;
            target.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = source.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded;
            target.OpaqueCEsToOutside.fSumA = source.OpaqueCEsToOutside.fSumA;
            target.OpaqueCEsToOutside.fSumUmultA = source.OpaqueCEsToOutside.fSumUmultA;
            target.OpaqueCEsToOutside.MaxMeanUValue = source.OpaqueCEsToOutside.MaxMeanUValue;
            target.OpaqueCEsToOutside.MeanUValue = source.OpaqueCEsToOutside.MeanUValue;
            target.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = source.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded;
            target.TransparentFenestrationSystems.fSumA = source.TransparentFenestrationSystems.fSumA;
            target.TransparentFenestrationSystems.fSumUmultA = source.TransparentFenestrationSystems.fSumUmultA;
            target.TransparentFenestrationSystems.MaxMeanUValue = source.TransparentFenestrationSystems.MaxMeanUValue;
            target.TransparentFenestrationSystems.MeanUValue = source.TransparentFenestrationSystems.MeanUValue;
            target.CurtainWalls.bIsMaxMeanUValueNotExceeded = source.CurtainWalls.bIsMaxMeanUValueNotExceeded;
            target.CurtainWalls.fSumA = source.CurtainWalls.fSumA;
            target.CurtainWalls.fSumUmultA = source.CurtainWalls.fSumUmultA;
            target.CurtainWalls.MaxMeanUValue = source.CurtainWalls.MaxMeanUValue;
            target.CurtainWalls.MeanUValue = source.CurtainWalls.MeanUValue;
            target.Rooflights.bIsMaxMeanUValueNotExceeded = source.Rooflights.bIsMaxMeanUValueNotExceeded;
            target.Rooflights.fSumA = source.Rooflights.fSumA;
            target.Rooflights.fSumUmultA = source.Rooflights.fSumUmultA;
            target.Rooflights.MaxMeanUValue = source.Rooflights.MaxMeanUValue;
            target.Rooflights.MeanUValue = source.Rooflights.MeanUValue;
        }

        /// <summary>
        /// Adds a residential zone's transmission heat transfer to the building. Envelope elements
        /// contribute Fx·U·A, or the stored fH_T_net when the DIN 13370 flag is set, and their
        /// windows contribute Fx·U·A with the parent's Fx. The zone keeps its total, its area and
        /// H_T divided by area. The building totals stay unnormalised until
        /// CalculateEnvelopeResults divides them.
        /// </summary>
        private void CalculateHTResidential(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone)
        {
            zone.ResultsEnEV13.fA = 0f;
            zone.ResultsEnEV13.fH_T = 0f;
            zone.ResultsEnEV13.fH_T_strich = 0f;
            float fSumA = 0f;
            // The sum starts from the zone's fH_T_WB value from P2Results, so that value is
            // counted even if the zone has no considered elements.
            float fH_T = zone.P2Results.H_T_h.fH_T_WB;
            float fFx = 1f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P2HeatingCooling.P2ResultsParameterFenestrationSystem p2ResultsParameterFenestrationSystem = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolarFs = null;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                // Here Fx is read from the element's results rather than derived from its
                // adjacency as in CalculateMeanUValuesOfZone.
                fFx = p2ResultsParameterConstructionElement.fFx;
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    // Undefined or excluded element types add neither H_T nor area, but their
                    // fenestration systems are still checked on their own type below.
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // With the DIN 13370 flag the element's stored fH_T_net replaces Fx·U·A,
                        // while its full area still counts toward fSumA.
                        if (p2ResultsTransmissionAndSolar.bUseValueOfDIN13370)
                        {
                            fH_T += p2ResultsTransmissionAndSolar.fH_T_net;
                        }
                        else
                        {
                            fH_T += fFx * p2ResultsParameterConstructionElement.fU * p0ConstructionElement.fA;
                        }
                        fSumA += p0ConstructionElement.fA;
                    }
                    // Windows are weighted with the parent element's Fx. Example: Fx 1, U 1.3, 20
                    // m² adds 26 W/K and 20 m².
                    foreach (P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement.FenestrationSystems)
                    {
                        p2ResultsParameterFenestrationSystem = p0FenestrationSystem.ResultsParameter;
                        p2ResultsTransmissionAndSolarFs = p0FenestrationSystem.GetResultsForFs(zone.strObjectID);
                        if (p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined && p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fH_T += fFx * p2ResultsParameterFenestrationSystem.fU * p0FenestrationSystem.fA;
                            fSumA += p0FenestrationSystem.fA;
                        }
                    }
                }
            }
            zone.ResultsEnEV13.fA = fSumA;
            zone.ResultsEnEV13.fH_T = fH_T;
            // With no area, fH_T_strich keeps the zero set at the top. Example: fH_T_WB 10, a wall
            // with U 0.25 and 100 m², and the window above give 61 W/K over 120 m², so fH_T_strich
            // is about 0.508.
            if (fSumA > 0.0001f)
            {
                zone.ResultsEnEV13.fH_T_strich = fH_T / fSumA;
            }
            // The building totals add over all residential zones; the caller divides them once
            // after the loop.
            building.ResultsGEG20.Residential.fH_T_exist += fH_T;
            building.ResultsGEG20.Residential.fA += fSumA;
        }

        /// <summary>
        /// Non-residential counterpart of CalculateHTResidential. Each element's transmission is
        /// built from the heating results' fH_T_D, fH_T_iu and fH_T_s terms instead of U·A. Totals
        /// go to the non-residential building results, which are normalised by the caller.
        /// </summary>
        private void CalculateHTNonResidential(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone)
        {
            zone.ResultsEnEV13.fA = 0f;
            zone.ResultsEnEV13.fH_T = 0f;
            zone.ResultsEnEV13.fH_T_strich = 0f;
            float fSumA = 0f;
            // As in the residential case, the zone's fH_T_WB value is the starting value of the
            // sum.
            float fH_T = zone.P2Results.H_T_h.fH_T_WB;
            float fFx = 1f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P2HeatingCooling.P2ResultsParameterFenestrationSystem p2ResultsParameterFenestrationSystem = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolarFs = null;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                fFx = p2ResultsParameterConstructionElement.fFx;
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // fH_T_D is added unweighted and fH_T_iu is weighted with Fx.
                        fH_T += p2ResultsTransmissionAndSolar.Heating.fH_T_D;
                        fH_T += fFx * p2ResultsTransmissionAndSolar.Heating.fH_T_iu;
                        // With the DIN 13370 flag, fH_T_s is added as stored; otherwise it is
                        // weighted with Fx.
                        if (p2ResultsTransmissionAndSolar.bUseValueOfDIN13370)
                        {
                            fH_T += p2ResultsTransmissionAndSolar.Heating.fH_T_s;

                        }
                        else
                        {
                            fH_T += fFx * p2ResultsTransmissionAndSolar.Heating.fH_T_s;
                        }
                        fSumA += p0ConstructionElement.fA;
                    }
                    foreach (P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement.FenestrationSystems)
                    {
                        p2ResultsParameterFenestrationSystem = p0FenestrationSystem.ResultsParameter;
                        p2ResultsTransmissionAndSolarFs = p0FenestrationSystem.GetResultsForFs(zone.strObjectID);
                        // For fenestration systems all three terms follow the same rule, with
                        // fH_T_iu and fH_T_s always weighted by the parent's Fx, whatever the DIN
                        // 13370 flag.
                        if (p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined && p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fH_T += p2ResultsTransmissionAndSolarFs.Heating.fH_T_D;
                            fH_T += fFx * p2ResultsTransmissionAndSolarFs.Heating.fH_T_iu;
                            fH_T += fFx * p2ResultsTransmissionAndSolarFs.Heating.fH_T_s;
                            fSumA += p0FenestrationSystem.fA;
                        }
                    }
                }
            }
            zone.ResultsEnEV13.fA = fSumA;
            zone.ResultsEnEV13.fH_T = fH_T;
            if (fSumA > 0.0001f)
            {
                zone.ResultsEnEV13.fH_T_strich = fH_T / fSumA;
            }
            // Unnormalised totals; CalculateEnvelopeResults divides them by the summed
            // non-residential area.
            building.ResultsGEG20.NonResidential.fH_T_exist += fH_T;
            building.ResultsGEG20.NonResidential.fA += fSumA;
        }

        /// <summary>
        /// Computes a residential extension zone's actual H_T and a reference-based H_T in one pass
        /// over the same elements and areas. The zone gets both as per-area values, while the
        /// building receives the unnormalised sums in fH_T_exist and fH_T_max.
        /// CalculateEnvelopeResultsForExtension later divides those and scales the maximum.
        /// </summary>
        private void CalculateHTResidentialExtension(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone)
        {
            float fSumA = 0f;
            float fH_T = zone.P2Results.H_T_h.fH_T_WB;
            // Both sums start from the same fH_T_WB value, so that part is identical on both sides
            // of the comparison.
            float fH_T_Ref = zone.P2Results.H_T_h.fH_T_WB;
            float fFx = 1f;
            float fU = 0f;
            float fU_Ref = 0f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P2HeatingCooling.P2ResultsParameterFenestrationSystem p2ResultsParameterFenestrationSystem = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolarFs = null;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                fFx = p2ResultsParameterConstructionElement.fFx;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fU = p2ResultsParameterConstructionElement.fU;
                        fU_Ref = p2ResultsParameterConstructionElement.fU_Ref;
                        // Roof, upper ceiling and Abseite wall elements use their actual U on the
                        // reference side as well, so they add the same amount to both sums.
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                        {
                            fU_Ref = p2ResultsParameterConstructionElement.fU;
                        }
                        // With the DIN 13370 flag both sums take the same fH_T_net, so such
                        // elements cannot change the gap between actual and reference.
                        if (p2ResultsTransmissionAndSolar.bUseValueOfDIN13370)
                        {
                            fH_T += p2ResultsTransmissionAndSolar.fH_T_net;
                            fH_T_Ref += p2ResultsTransmissionAndSolar.fH_T_net;
                        }
                        else
                        {
                            fH_T += fFx * fU * p0ConstructionElement.fA;
                            fH_T_Ref += fFx * fU_Ref * p0ConstructionElement.fA;
                        }
                        fSumA += p0ConstructionElement.fA;
                    }
                    foreach (P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement.FenestrationSystems)
                    {
                        p2ResultsParameterFenestrationSystem = p0FenestrationSystem.ResultsParameter;
                        p2ResultsTransmissionAndSolarFs = p0FenestrationSystem.GetResultsForFs(zone.strObjectID);
                        if (p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined && p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fU = p2ResultsParameterFenestrationSystem.fU;
                            // Plain skylights use their actual U on the reference side; all other
                            // considered fenestration types use fU_Ref.
                            if (p0FenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU;
                            }
                            else
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU_Ref;
                            }
                            fH_T += fFx * fU * p0FenestrationSystem.fA;
                            fH_T_Ref += fFx * fU_Ref * p0FenestrationSystem.fA;
                            fSumA += p0FenestrationSystem.fA;
                        }
                    }
                }
            }
            // With no considered area the zone's per-area values are not written, but the building
            // sums still receive the fH_T_WB starting values.
            if (fSumA > 0.0001f)
            {
                zone.ResultsEnEV13.fH_T = fH_T / fSumA;
                zone.ResultsEnEV13.fH_T_Ref_KfW = fH_T_Ref / fSumA;
            }
            // fH_T_max receives the reference-based sum here, so it is only a raw total until the
            // caller divides it by area and multiplies by 1.2.
            building.ResultsGEG20.Residential.fH_T_exist += fH_T;
            building.ResultsGEG20.Residential.fH_T_max += fH_T_Ref;
            building.ResultsGEG20.Residential.fA += fSumA;
        }

        /// <summary>
        /// Adds a reference building residential zone's H_T, built from reference U-values, to the
        /// reference building's fH_T_Ref_KfW. No area is added to the building totals; the caller
        /// divides by the actual building's residential area. The zone keeps both its total and its
        /// per-area value.
        /// </summary>
        private void CalculateHTReferenceResidential(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone, bool bForBEG)
        {
            float fSumA = 0f;
            // The sum starts from the zone's fH_T_WB value.
            float fH_T = zone.P2Results.H_T_h.fH_T_WB;
            float fFx = 1f;
            float fU_Ref = 0f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P2HeatingCooling.P2ResultsParameterFenestrationSystem p2ResultsParameterFenestrationSystem = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolarFs = null;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                fFx = p2ResultsParameterConstructionElement.fFx;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        // Elements normally use their reference U. Roof-type elements use the
                        // actual U instead, as in CalculateHTResidentialExtension.
                        fU_Ref = p2ResultsParameterConstructionElement.fU_Ref;
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                        {
                            fU_Ref = p2ResultsParameterConstructionElement.fU;
                        }
                        // Walls to ground, ground plates and elements toward unheated rooms use
                        // the reference U only in the BEG case; otherwise they use the actual U.
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                        {
                            if (bForBEG)
                            {
                                fU_Ref = p2ResultsParameterConstructionElement.fU_Ref;
                            }
                            else
                            {
                                fU_Ref = p2ResultsParameterConstructionElement.fU;
                            }
                        }
                        // With the DIN 13370 flag, fH_T_net is added as stored and the chosen U is
                        // not used for that element.
                        if (p2ResultsTransmissionAndSolar.bUseValueOfDIN13370)
                        {
                            fH_T += p2ResultsTransmissionAndSolar.fH_T_net;
                        }
                        else
                        {
                            fH_T += fFx * fU_Ref * p0ConstructionElement.fA;
                        }
                        fSumA += p0ConstructionElement.fA;
                    }
                    foreach (P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement.FenestrationSystems)
                    {
                        p2ResultsParameterFenestrationSystem = p0FenestrationSystem.ResultsParameter;
                        p2ResultsTransmissionAndSolarFs = p0FenestrationSystem.GetResultsForFs(zone.strObjectID);
                        if (p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined && p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            // Plain skylights use their actual U; other considered fenestration
                            // types use their reference U, weighted with the parent's Fx.
                            if (p0FenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU;
                            }
                            else
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU_Ref;
                            }
                            fH_T += fFx * fU_Ref * p0FenestrationSystem.fA;
                            fSumA += p0FenestrationSystem.fA;
                        }
                    }
                }
            }
            // fH_T keeps the absolute total, while fH_T_Ref_KfW receives the per-area value only
            // when the zone has considered area.
            zone.ResultsEnEV13.fH_T = fH_T;
            if (fSumA > 0.0001f)
            {
                zone.ResultsEnEV13.fH_T_Ref_KfW = fH_T / fSumA;
            }
            // Only the absolute sum goes to the building, to be divided later by the actual
            // building's area.
            building.ResultsGEG20.Residential.fH_T_Ref_KfW += fH_T;
        }

        /// <summary>
        /// Adds a reference building non-residential zone's H_T to its non-residential
        /// fH_T_Ref_KfW. The sum uses the heating results' fH_T_D, fH_T_iu and fH_T_s terms of the
        /// reference building's elements, with fH_T_iu and fH_T_s weighted by Fx. Normalisation by
        /// area happens in CalculateEnvelopeResults.
        /// </summary>
        private void CalculateHTReferenceNonResidential(P0GeneralModel.DIN18599Building building, P0GeneralModel.P0Zone zone, bool bForBEG)
        {
            float fSumA = 0f;
            float fH_T = zone.P2Results.H_T_h.fH_T_WB;
            float fFx = 1f;
            float fU_Ref = 0f;
            P2HeatingCooling.P2ResultsParameterConstructionElement p2ResultsParameterConstructionElement = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolar = null;
            P2HeatingCooling.P2ResultsParameterFenestrationSystem p2ResultsParameterFenestrationSystem = null;
            P2HeatingCooling.P2ResultsTransmissionAndSolar p2ResultsTransmissionAndSolarFs = null;
            foreach (P0GeneralModel.P0ConstructionElement p0ConstructionElement in zone.ConstructionElements.Values)
            {
                p2ResultsParameterConstructionElement = p0ConstructionElement.ResultsParameter;
                fFx = p2ResultsParameterConstructionElement.fFx;
                p2ResultsTransmissionAndSolar = p0ConstructionElement.GetResultsForCe(zone.strObjectID);
                if (p2ResultsTransmissionAndSolar.enAdjacentToCaseHeating != DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                {
                    if (p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && p0ConstructionElement.enumEnEV09ConstructionElementType != (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        fU_Ref = p2ResultsParameterConstructionElement.fU_Ref;
                        if (p0ConstructionElement.enumEnEV09ConstructionElementType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                        {
                            fU_Ref = p2ResultsParameterConstructionElement.fU;
                        }
                        // Here fH_T_s is always weighted with Fx, whatever the DIN 13370 flag,
                        // which differs from CalculateHTNonResidential.
                        fH_T += p2ResultsTransmissionAndSolar.Heating.fH_T_D;
                        fH_T += fFx * p2ResultsTransmissionAndSolar.Heating.fH_T_iu;
                        fH_T += fFx * p2ResultsTransmissionAndSolar.Heating.fH_T_s;
                        fSumA += p0ConstructionElement.fA;
                    }
                    foreach (P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement.FenestrationSystems)
                    {
                        p2ResultsParameterFenestrationSystem = p0FenestrationSystem.ResultsParameter;
                        p2ResultsTransmissionAndSolarFs = p0FenestrationSystem.GetResultsForFs(zone.strObjectID);
                        if (p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined && p0FenestrationSystem.enumEnEV09FenestrationSystemType != (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            if (p0FenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU;
                            }
                            else
                            {
                                fU_Ref = p2ResultsParameterFenestrationSystem.fU_Ref;
                            }
                            fH_T += p2ResultsTransmissionAndSolarFs.Heating.fH_T_D;
                            fH_T += fFx * p2ResultsTransmissionAndSolarFs.Heating.fH_T_iu;
                            fH_T += fFx * p2ResultsTransmissionAndSolarFs.Heating.fH_T_s;
                            fSumA += p0FenestrationSystem.fA;
                        }
                    }
                }
            }
            // The zone keeps the absolute total and, when it has considered area, the per-area
            // value.
            zone.ResultsEnEV13.fH_T = fH_T;
            if (fSumA > 0.0001f)
            {
                zone.ResultsEnEV13.fH_T_Ref_KfW = fH_T / fSumA;
            }
            // The building receives the unnormalised total; the caller divides it by the actual
            // building's non-residential area.
            building.ResultsGEG20.NonResidential.fH_T_Ref_KfW += fH_T;
        }
    }
}
