/*
 * Combines the per-zone energy results of two building models, an existing building and its
 * reference building, into building-level figures for primary energy, final energy and envelope
 * heat transfer. Each figure is split into residential and non-residential shares.
 * CalculateFinalAndPrimaryEnergy walks the zones of both models, scales and sums each zone's
 * primary energy into the ResultsEnEV13 structures, turns fFactorX into a share, and then mirrors
 * results so both buildings carry both sets. CalculateTransmissionAndMeanUValues does the same for
 * heat transfer per envelope area and for area-weighted mean U-values, which it checks against
 * limits built by CreateMeanUValues. Most sums are added to with += and the copy steps add table
 * entries, so running either entry point twice on the same objects would add every zone a second
 * time.
 */
using P1Nav = DIN18599DataModel.P1Navigator;
using P0 = DIN18599DataModel.P0GeneralModel;
using EnEV = DIN18599DataModel.EnEV;
using P1 = DIN18599DataModel.P1Navigator;
using P0Enums = DIN18599DataModel.DIN18599Enumerations.P0Enums;
using P1Enums = DIN18599DataModel.DIN18599Enumerations.P1Enums;
using P2Enums = DIN18599DataModel.DIN18599Enumerations.P2Enums;


namespace VelvaFen
{
    /// <summary>
    /// Holds no calculation state of its own. Every result is written into the building and zone
    /// objects passed in, not returned.
    /// </summary>
    class FinalEnergyAndPrimaryEnergyCalculator
    {
        /// <summary>
        /// Used only for the cooled-service-area warning in
        /// CalculateNonResidentialZonePrimaryEnergy, where its theEvents member is null-checked
        /// before use.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theInterface;

        internal FinalEnergyAndPrimaryEnergyCalculator(BeldeRen.AdditionalInterfaces additionalInterfaces)
        {
            theInterface = additionalInterfaces;
        }

        /// <summary>
        /// Runs the existing building first, then the reference building, then copies results
        /// between them. The order matters: the production split reads the existing sums, the
        /// fFactorX normalisation reads the reference sums, and
        /// CopyResultsBetweenExistingAndReference needs both to be complete. The existing pass
        /// calls the primary-energy methods with fromKfwMaximal false, so the reference-only
        /// factors stay at 1 and fQ_p_max_neu is not touched. The EnEV16 start factor depends on
        /// IsReferenceBuilding instead. The reference pass passes true.
        /// </summary>
        internal void CalculateFinalAndPrimaryEnergy(P0.DIN18599Building existingBuilding, P0.DIN18599Building referenceBuilding, bool enevALowMappingIfOnlyACalculationModel, bool EnEV16, string strCalculationDoneAccordingTo, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            foreach(P0.P0Zone z in existingBuilding.Zones.Values)
            {
                // Three kinds of zone are left out entirely: zones without a user profile, zones
                // flagged as skipped under the article 9 chapter 5 rule, and zones that are
                // neither heated nor cooled.
                if (z.BoundaryCondition.UserProfile != null)
                {
                    if (!z.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 && !z.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    {
                        if (z.ResultsParameterZone.bIsNonResidentialZone == true)
                        {
                            // The building totals, the non-residential totals and the zone results
                            // are passed as separate arguments. This lets the same method write
                            // into Q_p_exist here and into Q_p_max for the reference building.
                            this.CalculateNonResidentialZonePrimaryEnergy(existingBuilding, false, existingBuilding.ResultsEnEV13, existingBuilding.ResultsEnEV13.Q_p_exist, existingBuilding.ResultsEnEV13.NonResidential, existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist, z, z.PrimaryEnergyNonRenewable, z.ResultsEnEV13, enevALowMappingIfOnlyACalculationModel, EnEV16, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
                            // The zone's net energy, final energy and unscaled primary energy go
                            // into the *_Exist fields and into the per-source table
                            // htFinalEnergyByEnergySource_Exist.
                            this.AddNonResidentialZoneExistingEnergies(existingBuilding, z, existingBuilding.ResultsEnEV13.NonResidential);
                        }
                        else
                        {
                            this.CalculateResidentialZonePrimaryEnergy(existingBuilding, false, existingBuilding.ResultsEnEV13, existingBuilding.ResultsEnEV13.Q_p_exist, existingBuilding.ResultsEnEV13.Residential, existingBuilding.ResultsEnEV13.Residential.Q_p_exist, z, z.PrimaryEnergyNonRenewable, z.ResultsEnEV13, enevALowMappingIfOnlyACalculationModel, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
                            // Residential final energy lands in Qf_tot and htQfByEnergySource. The
                            // reference pass has no counterpart to this call, so these values are
                            // later copied to the reference building.
                            this.AddResidentialZoneFinalEnergy(existingBuilding, z, existingBuilding.ResultsEnEV13.Residential);
                        }
                    }
                }
            }

            // Stays at 1 when the building's electrical energy source has no final-energy entry,
            // which leaves the production term in final-energy units.
            float fFactorConversionEnergySourceElectrical = 1.0f;
            if (existingBuilding.FinalEnergyHs.FinalEnergyByEnergySource.ContainsKey(existingBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID) == true)
            {
                fFactorConversionEnergySourceElectrical = (existingBuilding.FinalEnergyHs.FinalEnergyByEnergySource[existingBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID] as P1Nav.P1FinalEnergyValues).fConversionFactor;
            }
            
            // Overwrites the production term that the zone methods left in Q_p_exist.fProd. The
            // new value is the building's total Q_prod_x times the electricity conversion factor;
            // for example, 1200 with a factor of 1.8 gives 2160.
            existingBuilding.ResultsEnEV13.Q_p_exist.fProd = existingBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_prod_x.fValue * fFactorConversionEnergySourceElectrical;
            // Both shares are summed before the split so that their fValue totals can serve as
            // weights.
            existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist.AddUp();
            existingBuilding.ResultsEnEV13.Residential.Q_p_exist.AddUp();
            float fQfSumResidential = 0.0f; 
            // Residential share of the combined primary energy, used to split production. Example:
            // residential 300 and non-residential 100 give 0.75. When the combined total is 0.1 or
            // less, the share stays 0, which sends all production to the non-residential side.
            if ((existingBuilding.ResultsEnEV13.Residential.Q_p_exist.fValue + existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist.fValue) > 0.1f)
            {
                fQfSumResidential = existingBuilding.ResultsEnEV13.Residential.Q_p_exist.fValue / (existingBuilding.ResultsEnEV13.Residential.Q_p_exist.fValue + existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist.fValue);
                // Shares within a hair of either end snap to exactly 1 or exactly 0. The other
                // side then gets exactly zero instead of a tiny remainder.
                if (fQfSumResidential > 0.99991f)
                {
                    fQfSumResidential = 1.0f;
                }
                if (fQfSumResidential < 0.001f)
                {
                    fQfSumResidential = 0.0f;
                }
            }

            // Production is split by the share. With a share of 0.75 and a Q_prod_x of 400,
            // non-residential final energy gets 100 and residential Qf_tot gets 300. The
            // primary-energy production term is split the same way.
            existingBuilding.ResultsEnEV13.NonResidential.FinalEnergy_Exist.fQ_prod_x = existingBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_prod_x.fValue * (1.0f - fQfSumResidential);
            existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist.fProd = existingBuilding.ResultsEnEV13.Q_p_exist.fProd * (1.0f - fQfSumResidential);
            existingBuilding.ResultsEnEV13.Residential.Qf_tot.fQ_prod_x = existingBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_prod_x.fValue * fQfSumResidential;
            existingBuilding.ResultsEnEV13.Residential.Q_p_exist.fProd = existingBuilding.ResultsEnEV13.Q_p_exist.fProd * fQfSumResidential;

            // The fProd and fQ_prod_x fields were just assigned, so every affected total is summed
            // again. Without this step, the fValue totals would still reflect the earlier
            // production values.
            existingBuilding.ResultsEnEV13.Q_p_exist.AddUp();
            existingBuilding.ResultsEnEV13.Residential.Qf_tot.AddUp();
            existingBuilding.ResultsEnEV13.NonResidential.Q_p_exist.AddUp();
            existingBuilding.ResultsEnEV13.Residential.Q_p_exist.AddUp();
            existingBuilding.ResultsEnEV13.NonResidential.FinalEnergy_Exist.AddUp();

            // Reference pass, using the same zone filter, with results written into Q_p_max.
            // Residential zones add no final energy here, since their final-energy figures come
            // from the existing building during the copy step.
            foreach (P0.P0Zone z in referenceBuilding.Zones.Values)
            {
                if (z.BoundaryCondition.UserProfile != null)
                {
                    if (!z.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 && !z.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    {
                        if (z.ResultsParameterZone.bIsNonResidentialZone == true)
                        {
                            this.CalculateNonResidentialZonePrimaryEnergy(referenceBuilding, true, referenceBuilding.ResultsEnEV13, referenceBuilding.ResultsEnEV13.Q_p_max, referenceBuilding.ResultsEnEV13.NonResidential, referenceBuilding.ResultsEnEV13.NonResidential.Q_p_max, z, z.PrimaryEnergyNonRenewable, z.ResultsEnEV13, enevALowMappingIfOnlyACalculationModel, EnEV16, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
                            this.AddNonResidentialZoneReferenceEnergies(referenceBuilding, z, referenceBuilding.ResultsEnEV13.NonResidential);
                        }
                        else
                        {
                            this.CalculateResidentialZonePrimaryEnergy(referenceBuilding, true, referenceBuilding.ResultsEnEV13, referenceBuilding.ResultsEnEV13.Q_p_max, referenceBuilding.ResultsEnEV13.Residential, referenceBuilding.ResultsEnEV13.Residential.Q_p_max, z, z.PrimaryEnergyNonRenewable, z.ResultsEnEV13, enevALowMappingIfOnlyACalculationModel, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
                        }
                    }
                }
            }
            // Totals are summed once after all zones, because the zone methods only add to the
            // component fields.
            referenceBuilding.ResultsEnEV13.Q_p_max.AddUp();
            referenceBuilding.ResultsEnEV13.NonResidential.Q_p_max.AddUp();
            referenceBuilding.ResultsEnEV13.Residential.Q_p_max.AddUp();

            // At this point fFactorX holds the scaled primary energy of zones marked for
            // humidification, and fQ_p_max_neu holds that of all reference zones. Dividing turns
            // fFactorX into their share; for example, 200 / 800 = 0.25. A share under 0.001
            // becomes 0 and a share above 1 is capped at 1. A total or part of 0.1 or less gives
            // 0.
            if (referenceBuilding.ResultsEnEV13.fQ_p_max_neu > 0.1f && referenceBuilding.ResultsEnEV13.fFactorX > 0.1f)
            {
                referenceBuilding.ResultsEnEV13.fFactorX = referenceBuilding.ResultsEnEV13.fFactorX / referenceBuilding.ResultsEnEV13.fQ_p_max_neu;
                if (referenceBuilding.ResultsEnEV13.fFactorX < 0.001f)
                {
                    referenceBuilding.ResultsEnEV13.fFactorX = 0.0f;
                }
                if (referenceBuilding.ResultsEnEV13.fFactorX > 1.0f)
                {
                    referenceBuilding.ResultsEnEV13.fFactorX = 1.0f;
                }
            }
            else
            {
                referenceBuilding.ResultsEnEV13.fFactorX = 0.0f;
            }

            // Same normalisation for the non-residential part. The residential part gets no
            // fFactorX contribution from CalculateResidentialZonePrimaryEnergy and is not
            // normalised.
            if (referenceBuilding.ResultsEnEV13.NonResidential.fQ_p_max_neu > 0.1f && referenceBuilding.ResultsEnEV13.NonResidential.fFactorX > 0.1f)
            {
                referenceBuilding.ResultsEnEV13.NonResidential.fFactorX = referenceBuilding.ResultsEnEV13.NonResidential.fFactorX / referenceBuilding.ResultsEnEV13.NonResidential.fQ_p_max_neu;
                if (referenceBuilding.ResultsEnEV13.NonResidential.fFactorX < 0.001f)
                {
                    referenceBuilding.ResultsEnEV13.NonResidential.fFactorX = 0.0f;
                }
                if (referenceBuilding.ResultsEnEV13.NonResidential.fFactorX > 1.0f)
                {
                    referenceBuilding.ResultsEnEV13.NonResidential.fFactorX = 1.0f;
                }
            }
            else
            {
                referenceBuilding.ResultsEnEV13.NonResidential.fFactorX = 0.0f;
            }

            // Mirrors results so that each building carries both the existing values and the
            // maximum values.
            this.CopyResultsBetweenExistingAndReference(existingBuilding.ResultsEnEV13, referenceBuilding.ResultsEnEV13, existingBuilding.ResultsEnEV13.Residential, referenceBuilding.ResultsEnEV13.Residential, existingBuilding.ResultsEnEV13.NonResidential, referenceBuilding.ResultsEnEV13.NonResidential);
        }

        /// <summary>
        /// Scales one non-residential zone's primary energy by two factors and adds it to the zone,
        /// building and non-residential totals. temp holds each part scaled by fSummerBonusCooling,
        /// and that is the value stored. ftmp collects the same parts scaled by
        /// fSummerBonusExistingAndRef and feeds fQ_p_max_neu and fFactorX, only in the reference
        /// pass. Both factors start at 1, so the existing pass stores raw values unless the EnEV16
        /// rule below applies.
        /// </summary>
        private void CalculateNonResidentialZonePrimaryEnergy(P0.DIN18599Building building, bool fromKfwMaximal, EnEV.ResultsEnEV09Building buildingResults, EnEV.ResultsEnEVPrimaryEnergy primaryEnergy, EnEV.ResultsEnev09BuildingNonResidential nonResidentialResults, EnEV.ResultsEnEVPrimaryEnergy nonResidentialPrimaryEnergy, P0.P0Zone zone, P1.P1EnergySummary zonePrimaryEnergy, EnEV.ResultsEnEV09Zone zoneResults, bool enevALowMappingIfOnlyACalculationModel, bool EnEV16, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            float temp = 0f;
            float ftmp = 0f;
            float fReduceFinalEnergyFactor = 1.0f;
            bool bConsiderHumidification = false;
            float fSummerBonusCooling = 1f;
            float fSummerBonusExistingAndRef = 1f;

            // Under EnEV16, a reference building starts both factors at 0.9 before any further
            // multiplication.
            if (EnEV16 == true)
            {
                if (building.IsReferenceBuilding == true)
                {
                    fSummerBonusCooling = fSummerBonusExistingAndRef = 0.9f;
                }
            }
            

            // Factor rules that apply only in the reference pass. Worked case: an EnEV16 reference
            // building whose calculation is not marked EnEV13, with the mapping flag true, the
            // reduce rule off, and a zone without tall hall heating. The cooling factor becomes
            // 0.9 × 1.4 = 1.26 and the existing-and-reference factor becomes 0.9 × 0.75 = 0.675.
            if (fromKfwMaximal == true)
            {
                // For EnEV13, only the cooling factor can change, by 1.4, and only when the
                // mapping flag is set and the reduce rule is off. The other factor keeps its value
                // from above.
                if (building.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV13")
                {
                    if (enevALowMappingIfOnlyACalculationModel == true && bReduceFinalEnergyRateByReducePrimaryEnergyRule == false)
                    {
                        fSummerBonusCooling *= 1.4f;
                    }
                }
                else
                {
                    // When the reduce rule is on, neither factor changes on this branch and the
                    // zone is never marked for humidification.
                    if (bReduceFinalEnergyRateByReducePrimaryEnergyRule == false)
                    {
                        if (enevALowMappingIfOnlyACalculationModel == true)
                        {
                            fSummerBonusCooling *= 1.4f;
                            // A zone higher than 4 m with decentral hall heating keeps the
                            // existing-and-reference factor and is marked for the humidification
                            // share. Any other zone gets the 0.75 reduction on that factor.
                            if (zone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating == true)
                            {
                                bConsiderHumidification = true;
                            }
                            else
                            {
                                fSummerBonusExistingAndRef *= 0.75f;
                            }
                        }
                        else
                        {
                            // Without the mapping flag, both factors are multiplied by 0.75. An
                            // extension building, or a zone with tall hall heating, resets both to
                            // 1. Only the hall case marks the zone for humidification.
                            float fSummerBonusCoolingFactor = 0.75f;
                            float fSummerBonusExistingAndRefFactor = 0.75f;
                            if (building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 == true)
                            {
                                fSummerBonusCoolingFactor = 1.0f;
                                fSummerBonusExistingAndRefFactor = 1.0f;
                            }

                            if (zone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating == true)
                            {
                                fSummerBonusCoolingFactor = 1.0f;
                                fSummerBonusExistingAndRefFactor = 1.0f;
                                bConsiderHumidification = true;
                            }
                            
                            fSummerBonusCooling *= fSummerBonusCoolingFactor;
                            fSummerBonusExistingAndRef *= fSummerBonusExistingAndRefFactor;
                        }
                    }
                }

                // In the reference pass only, the listed user profiles halve the cooling part. The
                // 0.5 factor applies to cooling alone, not to humidification or any other use. An
                // unlisted profile keeps a factor of 1.
                switch (zone.BoundaryCondition.UserProfile.strObjectID)
                {
                    case "u01_Single_Office":
                    case "u02_office_small":
                    case "u03_office_big":
                    case "u08_classroom_school":
                    case "u18_auxiliary_spaces":
                    case "u19_circulation_area":
                    case "u10_bed_room":
                    case "u16_toilet_sanitary_facilities":
                    case "u17_miscellaneous_lounge":
                    case "u20_storage_plant_archive":
                    case "u31_sports_hall":
                        fReduceFinalEnergyFactor = 0.5f;
                        break;
                }
            }

            // Area and volume are added whichever uses are considered below. Both callers' loops
            // already exclude zones that are neither heated nor cooled, so this check does not
            // change their results.
            if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
            {
                nonResidentialResults.fA_NGF += zone.ResultsParameterZone.fA_NGF;
                buildingResults.fA_NGF += zone.ResultsParameterZone.fA_NGF;
                nonResidentialResults.fV_e += zone.Geometry.fV_e;
                buildingResults.fV_e_NonRes += zone.Geometry.fV_e;
            }

            // Each considered use follows the same pattern. ftmp gets the part times
            // fSummerBonusExistingAndRef, temp gets the part times fSummerBonusCooling, and temp
            // is stored in the zone result and added to both totals.
            if (zone.ResultsEnEV13.bConsiderHeating)
            {
                ftmp += zonePrimaryEnergy.GetTotalHeating() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalHeating() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fHeating = temp;
                primaryEnergy.fHeating += temp;
                nonResidentialPrimaryEnergy.fHeating += temp;
            }

            // With steam considered, humidification is added to cooling, but the profile reduction
            // applies only to the cooling portion. Cooling is counted here without any
            // bConsiderCooling check, unlike in the residential method.
            if (zone.ResultsEnEV13.bConsiderSteam == true)
            {
                ftmp += (zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusExistingAndRef * fReduceFinalEnergyFactor) + (zonePrimaryEnergy.GetTotalJustHumidification() * fSummerBonusExistingAndRef);
                temp = (zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusCooling * fReduceFinalEnergyFactor) + (zonePrimaryEnergy.GetTotalJustHumidification() * fSummerBonusCooling);
            }
            else
            {
                ftmp += zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusExistingAndRef * fReduceFinalEnergyFactor;
                temp = zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusCooling * fReduceFinalEnergyFactor;
            }

            // Under EnEV16, the stored cooling value drops the zone's computed cooling and uses 50
            // per unit of cooled service area instead, scaled by the cooling factor. ftmp keeps
            // the zone's cooling and adds the area term on top. Example: 200 m² with a factor of 1
            // stores 10000. The area is a building input, so every non-residential zone that
            // reaches this point adds the same term. An area of 0.0001 or less adds nothing.
            if (EnEV16 == true)
            {
                temp = 0f;

                if (building.InputEnEV.fAreaOfCooledServiceArea > 0.0001f)
                {
                    // An area above 450.01 is reported through the event interface when one is
                    // attached. The calculation still goes on with the full area.
                    if(building.InputEnEV.fAreaOfCooledServiceArea > 450.01f)
                    {
                        if (theInterface.theEvents != null)
                        {
                            theInterface.theEvents.TriggerError(building.strObjectID, (short)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.EnEV_Error_0006, "EnEV_Error_0006", "", true);
                        }
                    }

                    ftmp += building.InputEnEV.fAreaOfCooledServiceArea * 50f * fSummerBonusExistingAndRef;
                    temp += building.InputEnEV.fAreaOfCooledServiceArea * 50f * fSummerBonusCooling;
                }
            }

            // The cooling value is assigned unconditionally, so the zone result gets a cooling
            // value even when it is zero.
            zoneResults.Q_p_zone.fCooling = temp;
            primaryEnergy.fCooling += temp;
            nonResidentialPrimaryEnergy.fCooling += temp;

            // Under EnEV16, DHW is always counted; otherwise it is counted only when the zone
            // considers it.
            if (zone.ResultsEnEV13.bConsiderDHW == true || EnEV16 == true)
            {
                ftmp += zonePrimaryEnergy.GetTotalDHW() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalDHW() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fDHW = temp;
                primaryEnergy.fDHW += temp;
                nonResidentialPrimaryEnergy.fDHW += temp;
            }

            // Lighting is handled only in this non-residential method; residential zones never
            // contribute lighting primary energy.
            if (zone.ResultsEnEV13.bConsiderLigthing == true)
            {
                ftmp += zonePrimaryEnergy.GetTotalLighting() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalLighting() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fLighting = temp;
                primaryEnergy.fLighting += temp;
                nonResidentialPrimaryEnergy.fLighting += temp;
            }

            if (zone.ResultsEnEV13.bConsiderAuxVentilation == true)
            {
                ftmp += zonePrimaryEnergy.GetTotalVentilation() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalVentilation() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fVentilation = temp;
                primaryEnergy.fVentilation += temp;
                nonResidentialPrimaryEnergy.fVentilation += temp;
            }

            // The building-level Q_x term is assigned to fProd, replacing any value left by
            // earlier zones, and is subtracted from ftmp. The zone's own production is then added
            // to both. For the existing building, CalculateFinalAndPrimaryEnergy later overwrites
            // Q_p_exist.fProd.
            ftmp -= building.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fSummerBonusExistingAndRef;
            temp = building.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fSummerBonusCooling;

            primaryEnergy.fProd = temp;
            nonResidentialPrimaryEnergy.fProd = temp;

            ftmp += zonePrimaryEnergy.Prod.fValue * fSummerBonusExistingAndRef;
            temp = zonePrimaryEnergy.Prod.fValue * fSummerBonusCooling;

            zoneResults.Q_p_zone.fProd = temp;
            primaryEnergy.fProd += temp;
            nonResidentialPrimaryEnergy.fProd += temp;

            // Sums the zone's component fields into its own total.
            zoneResults.Q_p_zone.AddUp();

            // Only zones marked for humidification feed fFactorX, which
            // CalculateFinalAndPrimaryEnergy later divides by fQ_p_max_neu. Every zone handled in
            // the reference pass feeds fQ_p_max_neu.
            if (fromKfwMaximal == true && bConsiderHumidification == true)
            {
                nonResidentialResults.fFactorX += ftmp;
                buildingResults.fFactorX += ftmp;
            }

            if (fromKfwMaximal == true)
            {
                nonResidentialResults.fQ_p_max_neu += ftmp;
                buildingResults.fQ_p_max_neu += ftmp;
            }
        }

        /// <summary>
        /// Adds one non-residential zone of the existing building to the existing-side sums of net,
        /// final and primary energy. Only energy sources of type In count. Each is converted by 1 /
        /// ff_HS_HI when values are not shown on the lower calorific value and the ratio exceeds
        /// 0.01; otherwise by 1. Example: a ratio of 1.25 turns 100 into 80.
        /// </summary>
        private void AddNonResidentialZoneExistingEnergies(P0.DIN18599Building building, P0.P0Zone zone, EnEV.ResultsEnev09BuildingNonResidential nonResidentialResults)
        {
            // Returns early for residential zones, leaving every sum untouched.
            if (zone.ResultsParameterZone.bIsNonResidentialZone == false)
            {
                return;
            }

            // Net energy is taken without conversion; the per-source factor below applies only to
            // final energy.
            nonResidentialResults.NetEnergy_Exist.fValue += zone.NetEnergy.fValue;
            nonResidentialResults.NetEnergy_Exist.fHeating += zone.NetEnergy.Heating.fValue;
            nonResidentialResults.NetEnergy_Exist.fDHW += zone.NetEnergy.DHW.fValue;
            nonResidentialResults.NetEnergy_Exist.fLighting += zone.NetEnergy.Lighting.fValue;
            nonResidentialResults.NetEnergy_Exist.fCooling += zone.NetEnergy.Cooling.fValue;

            EnEV.ResultsEnEVEnergySummaryFinalEnergy fe_Exist;
            float fFactorConversionFinalEnergyToPE = 1.0f;

            foreach (P1.P1EnergySummary es in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (es.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
                {
                    if (zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false
                        && es.ff_HS_HI > 0.01f)
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f / es.ff_HS_HI;
                    }
                    else
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f;
                    }

                    // Sources are merged across zones by ID, so each source has one summary to
                    // which every zone adds its monthly values.
                    fe_Exist = this.GetOrAddFinalEnergySummary(nonResidentialResults, nonResidentialResults.htFinalEnergyByEnergySource_Exist, es);

                    if (fe_Exist != null)
                    {
                        // Twelve monthly values per use, including production. Cooling here
                        // includes humidification.
                        for (int count = 0; count < 12; count++)
                        {
                            fe_Exist.Heating[count] += es.GetTotalHeatingPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.DHW[count] += es.GetTotalDHWPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Lighting[count] += es.GetTotalLightingPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Ventilation[count] += es.GetTotalVentilationPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Cooling[count] += es.GetTotalCoolingIncludingHumidificationPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.fQ_prod_x[count] += es.GetTotalProdPerMonth(count) * fFactorConversionFinalEnergyToPE;
                        }

                        // Recomputes the source summary's totals after this zone's monthly
                        // additions.
                        fe_Exist.AddUp();

                        // Each annual per-use total adds the auxiliary energy of that use to its
                        // main energy. fValue uses the source's own total.
                        nonResidentialResults.FinalEnergy_Exist.fValue += es.fValue * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Exist.fHeating += (es.Heating.fValue + es.Aux.Heating.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Exist.fDHW += (es.DHW.fValue + es.Aux.DHW.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Exist.fLighting += (es.Lighting.fValue + es.Aux.Lighting.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Exist.fVentilation += (es.Ventilation.fValue + es.Aux.Ventilation.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Exist.fCooling += (es.Cooling.fValue + es.Aux.Cooling.fValue) * fFactorConversionFinalEnergyToPE;
                    }
                }
            }

            // Primary energy is taken without conversion and without the summer-bonus factors that
            // the Q_p values carry.
            nonResidentialResults.PrimaryEnergy_Exist.fValue += zone.PrimaryEnergyNonRenewable.fValue;
            nonResidentialResults.PrimaryEnergy_Exist.fHeating += zone.PrimaryEnergyNonRenewable.GetTotalHeating();
            nonResidentialResults.PrimaryEnergy_Exist.fDHW += zone.PrimaryEnergyNonRenewable.GetTotalDHW();
            nonResidentialResults.PrimaryEnergy_Exist.fLighting += zone.PrimaryEnergyNonRenewable.GetTotalLighting();
            nonResidentialResults.PrimaryEnergy_Exist.fVentilation += zone.PrimaryEnergyNonRenewable.GetTotalVentilation();
            nonResidentialResults.PrimaryEnergy_Exist.fCooling += zone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
            nonResidentialResults.PrimaryEnergy_Exist.fQ_prod_x += zone.PrimaryEnergyNonRenewable.GetTotalProd();
        }

        /// <summary>
        /// Reference counterpart of AddNonResidentialZoneExistingEnergies with identical
        /// arithmetic. It writes the *_Reference fields and htFinalEnergyByEnergySource_Reference.
        /// The local variable is named fe_Exist but holds the entry from the reference table.
        /// </summary>
        private void AddNonResidentialZoneReferenceEnergies(P0.DIN18599Building building, P0.P0Zone zone, EnEV.ResultsEnev09BuildingNonResidential nonResidentialResults)
        {
            if (zone.ResultsParameterZone.bIsNonResidentialZone == false)
            {
                return;
            }

            nonResidentialResults.NetEnergy_Reference.fValue += zone.NetEnergy.fValue;
            nonResidentialResults.NetEnergy_Reference.fHeating += zone.NetEnergy.Heating.fValue;
            nonResidentialResults.NetEnergy_Reference.fDHW += zone.NetEnergy.DHW.fValue;
            nonResidentialResults.NetEnergy_Reference.fLighting += zone.NetEnergy.Lighting.fValue;
            nonResidentialResults.NetEnergy_Reference.fCooling += zone.NetEnergy.Cooling.fValue;

            EnEV.ResultsEnEVEnergySummaryFinalEnergy fe_Exist;
            float fFactorConversionFinalEnergyToPE = 1.0f;

            foreach (P1.P1EnergySummary es in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (es.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
                {
                    if (zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false
                        && es.ff_HS_HI > 0.01f)
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f / es.ff_HS_HI;
                    }
                    else
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f;
                    }

                    fe_Exist = this.GetOrAddFinalEnergySummary(nonResidentialResults, nonResidentialResults.htFinalEnergyByEnergySource_Reference, es);

                    if (fe_Exist != null)
                    {
                        for (int count = 0; count < 12; count++)
                        {
                            fe_Exist.Heating[count] += es.GetTotalHeatingPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.DHW[count] += es.GetTotalDHWPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Lighting[count] += es.GetTotalLightingPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Ventilation[count] += es.GetTotalVentilationPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.Cooling[count] += es.GetTotalCoolingIncludingHumidificationPerMonth(count) * fFactorConversionFinalEnergyToPE;
                            fe_Exist.fQ_prod_x[count] += es.GetTotalProdPerMonth(count) * fFactorConversionFinalEnergyToPE;
                        }

                        fe_Exist.AddUp();

                        nonResidentialResults.FinalEnergy_Reference.fValue += es.fValue * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Reference.fHeating += (es.Heating.fValue + es.Aux.Heating.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Reference.fDHW += (es.DHW.fValue + es.Aux.DHW.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Reference.fLighting += (es.Lighting.fValue + es.Aux.Lighting.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Reference.fVentilation += (es.Ventilation.fValue + es.Aux.Ventilation.fValue) * fFactorConversionFinalEnergyToPE;
                        nonResidentialResults.FinalEnergy_Reference.fCooling += (es.Cooling.fValue + es.Aux.Cooling.fValue) * fFactorConversionFinalEnergyToPE;
                    }
                }
            }

            nonResidentialResults.PrimaryEnergy_Reference.fValue += zone.PrimaryEnergyNonRenewable.fValue;
            nonResidentialResults.PrimaryEnergy_Reference.fHeating += zone.PrimaryEnergyNonRenewable.GetTotalHeating();
            nonResidentialResults.PrimaryEnergy_Reference.fDHW += zone.PrimaryEnergyNonRenewable.GetTotalDHW();
            nonResidentialResults.PrimaryEnergy_Reference.fLighting += zone.PrimaryEnergyNonRenewable.GetTotalLighting();
            nonResidentialResults.PrimaryEnergy_Reference.fVentilation += zone.PrimaryEnergyNonRenewable.GetTotalVentilation();
            nonResidentialResults.PrimaryEnergy_Reference.fCooling += zone.PrimaryEnergyNonRenewable.GetTotalCoolingIncludingHumidification();
            nonResidentialResults.PrimaryEnergy_Reference.fQ_prod_x += zone.PrimaryEnergyNonRenewable.GetTotalProd();
        }

        /// <summary>
        /// Returns the summary stored for the source ID in the given table. If there is none, it
        /// creates one carrying the source's name, conversion factors, ff_HS_HI ratio and fCO2,
        /// stores it, and returns it. Sums in a new summary start from the object's defaults. If
        /// the stored entry is of another type, the as-cast yields null and the callers skip that
        /// source.
        /// </summary>
        private EnEV.ResultsEnEVEnergySummaryFinalEnergy GetOrAddFinalEnergySummary(EnEV.ResultsEnev09BuildingNonResidential nonResidentialResults, P0.SOLRETECHashtable finalEnergyByEnergySource, P1.P1EnergySummary energySummary)
        {
            if (finalEnergyByEnergySource.ContainsKey(energySummary.strEnergySourceID))
            {
                return (finalEnergyByEnergySource[energySummary.strEnergySourceID] as EnEV.ResultsEnEVEnergySummaryFinalEnergy);
            }
            else
            {
                EnEV.ResultsEnEVEnergySummaryFinalEnergy result = new EnEV.ResultsEnEVEnergySummaryFinalEnergy();
                result.strEnergySourceID = energySummary.strEnergySourceID;
                result.strEnergySourceName = energySummary.strEnergySourceName;
                result.fConversionFactor = energySummary.fConversionFactor;
                result.fConversionFactorTotal = energySummary.fConversionFactorTotal;
                result.ff_HS_HI = energySummary.ff_HS_HI;
                result.fCO2 = energySummary.fCO2;

                finalEnergyByEnergySource.Add(energySummary.strEnergySourceID, result);
                return result;
            }
        }

        /// <summary>
        /// Residential counterpart of CalculateNonResidentialZonePrimaryEnergy, using the same
        /// temp/ftmp pattern. It differs in several ways: other factor rules, no EnEV16 start
        /// factor, no lighting, DHW always counted, an electrical-DHW deduction, and no fFactorX
        /// contribution.
        /// </summary>
        private void CalculateResidentialZonePrimaryEnergy(P0.DIN18599Building building, bool fromKfwMaximal, EnEV.ResultsEnEV09Building buildingResults, EnEV.ResultsEnEVPrimaryEnergy primaryEnergy, EnEV.ResultsEnev09BuildingResidential residentialResults, EnEV.ResultsEnEVPrimaryEnergy residentialPrimaryEnergy, P0.P0Zone zone, P1.P1EnergySummary zonePrimaryEnergy, EnEV.ResultsEnEV09Zone zoneResults, bool enevALowMappingIfOnlyACalculationModel, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            float temp = 0f;
            float ftmp = 0f;
            float fSummerBonusCooling = 1f;
            float fSummerBonusExistingAndRef = 1f;

            if (fromKfwMaximal == true)
            {
                // For EnEV13, only the cooling factor changes, by 1.4, and only when the mapping
                // flag is set and the reduce rule is off.
                if (building.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV13")
                {
                    if (enevALowMappingIfOnlyACalculationModel == true && bReduceFinalEnergyRateByReducePrimaryEnergyRule == false)
                    {
                        fSummerBonusCooling *= 1.4f;
                    }
                }
                else
                {
                    // With the mapping flag set, this branch applies 1.4 to cooling and 0.75 to
                    // the other factor whether or not the reduce rule is on.
                    if (enevALowMappingIfOnlyACalculationModel)
                    {
                        fSummerBonusCooling *= 1.4f;
                        fSummerBonusExistingAndRef *= 0.75f;
                    }
                    else
                    {
                        // Without the mapping flag, both factors start at 0.75. An extension
                        // building resets both to 1, and the reduce rule then resets the cooling
                        // factor alone to 1. Example: no extension and the reduce rule on gives
                        // cooling 1.0 and existing-and-reference 0.75.
                        float fSummerBonusCoolingFactor = 0.75f;
                        float fSummerBonusExistingAndRefFactor = 0.75f;
                        if (building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 == true)
                        {
                            fSummerBonusCoolingFactor = 1.0f;
                            fSummerBonusExistingAndRefFactor = 1.0f;
                        }

                        if (bReduceFinalEnergyRateByReducePrimaryEnergyRule == true)
                        {
                            fSummerBonusCoolingFactor = 1.0f;
                        }

                        fSummerBonusCooling *= fSummerBonusCoolingFactor;
                        fSummerBonusExistingAndRef *= fSummerBonusExistingAndRefFactor;
                    }
                }
            }

            // Residential zones contribute fA_N from their EnEV results rather than fA_NGF, and
            // their volume goes into fV_e_Residential.
            if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
            {
                residentialResults.fA_N += zone.ResultsEnEV13.fA_N;
                buildingResults.fA_N += zone.ResultsEnEV13.fA_N;
                residentialResults.fV_e += zone.Geometry.fV_e;
                buildingResults.fV_e_Residential += zone.Geometry.fV_e;
            }

            if (zone.ResultsEnEV13.bConsiderHeating)
            {
                ftmp += zonePrimaryEnergy.GetTotalHeating() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalHeating() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fHeating = temp;
                primaryEnergy.fHeating += temp;
                residentialPrimaryEnergy.fHeating += temp;
            }

            if (zone.ResultsEnEV13.bConsiderCooling)
            {
                // With steam, cooling including humidification is taken as it is. Without steam,
                // ftmp adds just-cooling only above 0.001, and the stored value drops to 0 below
                // 0.1, so a tiny residual of cooling does not show in the results.
                if (zone.ResultsEnEV13.bConsiderSteam)
                {
                    ftmp += zonePrimaryEnergy.GetTotalCoolingIncludingHumidification() * fSummerBonusExistingAndRef;
                    temp = zonePrimaryEnergy.GetTotalCoolingIncludingHumidification() * fSummerBonusCooling;
                }
                else
                {
                    temp = zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusExistingAndRef; 
                    if (temp > 0.001f)
                    {
                        ftmp += temp;
                    }
                    temp = zonePrimaryEnergy.GetTotalJustCooling() * fSummerBonusCooling;
                    if (temp < 0.1f)
                    {
                        temp = 0f;
                    }
                }

                zoneResults.Q_p_zone.fCooling = temp;
                primaryEnergy.fCooling += temp;
                residentialPrimaryEnergy.fCooling += temp;
            }

            // DHW is counted for every residential zone, with no flag check. In the reference
            // pass, when the building has an electrical DHW system that is not exempt from the
            // reduction, 10 per unit of fA_N is deducted and the result is clamped at 0. Example:
            // 2500 with fA_N 150 gives 1000; with fA_N 300 it would reach −500, so it becomes 0.
            temp = zonePrimaryEnergy.GetTotalDHW();
            if (fromKfwMaximal == true && building.InputEnEV.bIsElectricalDHWSystemForResidential == true && building.InputEnEV.bIsElectricalDHWSystemForResidentialWithoutReductionOfPrimaryEnergy == false)
            {
                temp -= 10f * zone.ResultsEnEV13.fA_N;
                if (temp < 0.0001f)
                {
                    temp = 0f;
                }
            }

            // The deduction happens before scaling, so both factors act on the reduced value.
            ftmp += temp * fSummerBonusExistingAndRef;
            temp *= fSummerBonusCooling;

            zoneResults.Q_p_zone.fDHW = temp;
            primaryEnergy.fDHW += temp;
            residentialPrimaryEnergy.fDHW += temp;

            if (zone.ResultsEnEV13.bConsiderAuxVentilation)
            {
                ftmp += zonePrimaryEnergy.GetTotalVentilation() * fSummerBonusExistingAndRef;
                temp = zonePrimaryEnergy.GetTotalVentilation() * fSummerBonusCooling;

                zoneResults.Q_p_zone.fVentilation = temp;
                primaryEnergy.fVentilation += temp;
                residentialPrimaryEnergy.fVentilation += temp;
            }

            // Production is handled as in the non-residential method: the building Q_x term is
            // assigned to fProd and subtracted from ftmp, and then the zone's production is added.
            ftmp -= building.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fSummerBonusExistingAndRef;
            temp = building.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * fSummerBonusCooling;

            primaryEnergy.fProd = temp;
            residentialPrimaryEnergy.fProd = temp;

            ftmp += zonePrimaryEnergy.Prod.fValue * fSummerBonusExistingAndRef;
            temp = zonePrimaryEnergy.Prod.fValue * fSummerBonusCooling;

            zoneResults.Q_p_zone.fProd = temp;
            primaryEnergy.fProd += temp;
            residentialPrimaryEnergy.fProd += temp;

            zoneResults.Q_p_zone.AddUp();

            // Residential zones feed fQ_p_max_neu but never fFactorX.
            if (fromKfwMaximal == true)
            {
                buildingResults.fQ_p_max_neu += ftmp;
                residentialResults.fQ_p_max_neu += ftmp;
            }
        }

        /// <summary>
        /// Adds one residential zone's final energy from type In sources into Qf_tot and into the
        /// per-source monthly table. It uses the same 1 / ff_HS_HI conversion as the
        /// non-residential methods. Unlike them, it keeps heating, cooling, DHW and their auxiliary
        /// parts separate, and ventilation appears only as auxiliary energy.
        /// </summary>
        private void AddResidentialZoneFinalEnergy(P0.DIN18599Building building, P0.P0Zone zone, EnEV.ResultsEnev09BuildingResidential residentialResults)
        {
            EnEV.ResultsEnEVFinalEnergy qf_tot = residentialResults.Qf_tot;
            EnEV.ResultsEnEVFinalEnergyMonthly qf_es_exist;
            // Starts at 0 but is set in both branches before it is used.
            float fFactorConversionFinalEnergyToPE = 0.0f;

            foreach (P1.P1EnergySummary es in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (es.enTypeOfEnergySource == P1Enums.TypeOfEnergySource.In)
                {
                    if (zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false
                        && es.ff_HS_HI > 0.01f)
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f / es.ff_HS_HI;
                    }
                    else
                    {
                        fFactorConversionFinalEnergyToPE = 1.0f;
                    }

                    qf_es_exist = this.GetOrAddFinalEnergyMonthly(residentialResults, es);

                    if (qf_es_exist != null)
                    {
                        // Qf_tot is summed again after each source so that its total stays
                        // current.
                        qf_tot.fHeating += es.Heating.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fCooling += es.Cooling.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fAux_Cooling += es.Aux.Cooling.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fAux_Heating += es.Aux.Heating.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fDHW += es.DHW.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fAux_DHW += es.Aux.DHW.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fAux_Ventilation += es.Aux.Ventilation.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.fQ_prod_x += es.Prod.fValue * fFactorConversionFinalEnergyToPE;
                        qf_tot.AddUp();

                        // Months are read directly from the source's fValues arrays at indices 0
                        // to 11.
                        for (int count = 0; count < 12; count++)
                        {
                            qf_es_exist.Heating.fValues[count] += es.Heating.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.Cooling.fValues[count] += es.Cooling.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.Aux_Cooling.fValues[count] += es.Aux.Cooling.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.Aux_Heating.fValues[count] += es.Aux.Heating.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.DHW.fValues[count] += es.DHW.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.Aux_DHW.fValues[count] += es.Aux.DHW.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.Aux_Ventilation.fValues[count] += es.Aux.Ventilation.fValues[count] * fFactorConversionFinalEnergyToPE;
                            qf_es_exist.fQ_prod_x.fValues[count] += es.Prod.fValues[count] * fFactorConversionFinalEnergyToPE;
                        }
                        qf_es_exist.AddUp();
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same get-or-add rule as GetOrAddFinalEnergySummary, keyed by source ID in
        /// htQfByEnergySource and holding monthly records.
        /// </summary>
        private EnEV.ResultsEnEVFinalEnergyMonthly GetOrAddFinalEnergyMonthly(EnEV.ResultsEnev09BuildingResidential residentialResults, P1.P1EnergySummary energySummary)
        {
            if (residentialResults.htQfByEnergySource.ContainsKey(energySummary.strEnergySourceID))
            {
                return (residentialResults.htQfByEnergySource[energySummary.strEnergySourceID] as EnEV.ResultsEnEVFinalEnergyMonthly);
            }
            else
            {
                EnEV.ResultsEnEVFinalEnergyMonthly result = new EnEV.ResultsEnEVFinalEnergyMonthly();
                result.strEnergySourceID = energySummary.strEnergySourceID;
                result.strEnergySourceName = energySummary.strEnergySourceName;
                result.fConversionFactor = energySummary.fConversionFactor;
                result.fConversionFactorTotal = energySummary.fConversionFactorTotal;
                result.ff_HS_HI = energySummary.ff_HS_HI;
                result.fCO2 = energySummary.fCO2;

                residentialResults.htQfByEnergySource.Add(energySummary.strEnergySourceID, result);
                return result;
            }
        }

        /// <summary>
        /// Values computed only on the existing side are copied to the reference results:
        /// Q_p_exist, the residential Qf_tot and source table, and the non-residential *_Exist
        /// fields. Values computed only on the reference side are copied back: Q_p_max, the
        /// *_Reference fields, fFactorX and fQ_p_max_neu. The scalars fQ_p_exist and fQ_p_max are
        /// set on both sides from the summed totals.
        /// </summary>
        private void CopyResultsBetweenExistingAndReference(EnEV.ResultsEnEV09Building existingResults, EnEV.ResultsEnEV09Building referenceResults, EnEV.ResultsEnev09BuildingResidential existingResidential, EnEV.ResultsEnev09BuildingResidential referenceResidential, EnEV.ResultsEnev09BuildingNonResidential existingNonResidential, EnEV.ResultsEnev09BuildingNonResidential referenceNonResidential)
        {
            // Chained assignment, so both scalar fields get the summed total.
            existingResults.fQ_p_exist = referenceResults.fQ_p_exist = existingResults.Q_p_exist.fValue;
            referenceResults.Q_p_exist.fValue = existingResults.Q_p_exist.fValue;
            referenceResults.Q_p_exist.fHeating = existingResults.Q_p_exist.fHeating;
            referenceResults.Q_p_exist.fDHW = existingResults.Q_p_exist.fDHW;
            referenceResults.Q_p_exist.fLighting = existingResults.Q_p_exist.fLighting;
            referenceResults.Q_p_exist.fVentilation = existingResults.Q_p_exist.fVentilation;
            referenceResults.Q_p_exist.fCooling = existingResults.Q_p_exist.fCooling;
            referenceResults.Q_p_exist.fProd = existingResults.Q_p_exist.fProd;

            referenceResults.fQ_p_max = existingResults.fQ_p_max = referenceResults.Q_p_max.fValue;
            existingResults.Q_p_max.fValue = referenceResults.Q_p_max.fValue;
            existingResults.Q_p_max.fHeating = referenceResults.Q_p_max.fHeating;
            existingResults.Q_p_max.fDHW = referenceResults.Q_p_max.fDHW;
            existingResults.Q_p_max.fLighting = referenceResults.Q_p_max.fLighting;
            existingResults.Q_p_max.fVentilation = referenceResults.Q_p_max.fVentilation;
            existingResults.Q_p_max.fCooling = referenceResults.Q_p_max.fCooling;
            existingResults.Q_p_max.fProd = referenceResults.Q_p_max.fProd;

            referenceResidential.fQ_p_exist = existingResidential.fQ_p_exist = existingResidential.Q_p_exist.fValue;
            referenceResidential.Q_p_exist.fValue = existingResidential.Q_p_exist.fValue;
            referenceResidential.Q_p_exist.fHeating = existingResidential.Q_p_exist.fHeating;
            referenceResidential.Q_p_exist.fDHW = existingResidential.Q_p_exist.fDHW;
            referenceResidential.Q_p_exist.fLighting = existingResidential.Q_p_exist.fLighting;
            referenceResidential.Q_p_exist.fVentilation = existingResidential.Q_p_exist.fVentilation;
            referenceResidential.Q_p_exist.fCooling = existingResidential.Q_p_exist.fCooling;
            referenceResidential.Q_p_exist.fProd = existingResidential.Q_p_exist.fProd;

            referenceResidential.fQ_p_max = existingResidential.fQ_p_max = referenceResidential.Q_p_max.fValue;
            existingResidential.Q_p_max.fValue = referenceResidential.Q_p_max.fValue;
            existingResidential.Q_p_max.fHeating = referenceResidential.Q_p_max.fHeating;
            existingResidential.Q_p_max.fDHW = referenceResidential.Q_p_max.fDHW;
            existingResidential.Q_p_max.fLighting = referenceResidential.Q_p_max.fLighting;
            existingResidential.Q_p_max.fVentilation = referenceResidential.Q_p_max.fVentilation;
            existingResidential.Q_p_max.fCooling = referenceResidential.Q_p_max.fCooling;
            existingResidential.Q_p_max.fProd = referenceResidential.Q_p_max.fProd;

            referenceResidential.Qf_tot.fHeating = existingResidential.Qf_tot.fHeating;
            referenceResidential.Qf_tot.fCooling = existingResidential.Qf_tot.fCooling;
            referenceResidential.Qf_tot.fDHW = existingResidential.Qf_tot.fDHW;
            referenceResidential.Qf_tot.fAux_Heating = existingResidential.Qf_tot.fAux_Heating;
            referenceResidential.Qf_tot.fAux_DHW = existingResidential.Qf_tot.fAux_DHW;
            referenceResidential.Qf_tot.fAux_Ventilation = existingResidential.Qf_tot.fAux_Ventilation;
            referenceResidential.Qf_tot.fAux_Cooling = existingResidential.Qf_tot.fAux_Cooling;
            referenceResidential.Qf_tot.fQ_prod_x = existingResidential.Qf_tot.fQ_prod_x;
            // Qf_tot is re-summed because only its parts were copied.
            referenceResidential.Qf_tot.AddUp();

            EnEV.ResultsEnEVFinalEnergyMonthly temp;
            // Each per-source record is copied into a new object before it is added, so the two
            // buildings hold separate record objects.
            foreach (EnEV.ResultsEnEVFinalEnergyMonthly i2 in existingResidential.htQfByEnergySource.Values)
            {
                temp = new EnEV.ResultsEnEVFinalEnergyMonthly(i2);
                referenceResidential.htQfByEnergySource.Add(temp.strEnergySourceID, temp);
            }

            EnEV.ResultsEnEVEnergySummaryFinalEnergy temp2;
            referenceNonResidential.fQ_p_exist = existingNonResidential.fQ_p_exist = existingNonResidential.Q_p_exist.fValue;
            referenceNonResidential.Q_p_exist.fValue = existingNonResidential.Q_p_exist.fValue;
            referenceNonResidential.Q_p_exist.fHeating = existingNonResidential.Q_p_exist.fHeating;
            referenceNonResidential.Q_p_exist.fDHW = existingNonResidential.Q_p_exist.fDHW;
            referenceNonResidential.Q_p_exist.fLighting = existingNonResidential.Q_p_exist.fLighting;
            referenceNonResidential.Q_p_exist.fVentilation = existingNonResidential.Q_p_exist.fVentilation;
            referenceNonResidential.Q_p_exist.fCooling = existingNonResidential.Q_p_exist.fCooling;
            referenceNonResidential.Q_p_exist.fProd = existingNonResidential.Q_p_exist.fProd;

            referenceNonResidential.fQ_p_max = existingNonResidential.fQ_p_max = referenceNonResidential.Q_p_max.fValue;
            existingNonResidential.Q_p_max.fValue = referenceNonResidential.Q_p_max.fValue;
            existingNonResidential.Q_p_max.fHeating = referenceNonResidential.Q_p_max.fHeating;
            existingNonResidential.Q_p_max.fDHW = referenceNonResidential.Q_p_max.fDHW;
            existingNonResidential.Q_p_max.fLighting = referenceNonResidential.Q_p_max.fLighting;
            existingNonResidential.Q_p_max.fVentilation = referenceNonResidential.Q_p_max.fVentilation;
            existingNonResidential.Q_p_max.fCooling = referenceNonResidential.Q_p_max.fCooling;
            existingNonResidential.Q_p_max.fProd = referenceNonResidential.Q_p_max.fProd;

            // Net energy is exchanged in both directions: existing values go to the reference
            // object and reference values come back.
            referenceNonResidential.NetEnergy_Exist.fValue = existingNonResidential.NetEnergy_Exist.fValue;
            referenceNonResidential.NetEnergy_Exist.fHeating = existingNonResidential.NetEnergy_Exist.fHeating;
            referenceNonResidential.NetEnergy_Exist.fDHW = existingNonResidential.NetEnergy_Exist.fDHW;
            referenceNonResidential.NetEnergy_Exist.fLighting = existingNonResidential.NetEnergy_Exist.fLighting;
            referenceNonResidential.NetEnergy_Exist.fVentilation = existingNonResidential.NetEnergy_Exist.fVentilation;
            referenceNonResidential.NetEnergy_Exist.fCooling = existingNonResidential.NetEnergy_Exist.fCooling;
            referenceNonResidential.NetEnergy_Exist.fQ_f_x = existingNonResidential.NetEnergy_Exist.fQ_f_x;
            referenceNonResidential.NetEnergy_Exist.fQ_prod_x = existingNonResidential.NetEnergy_Exist.fQ_prod_x;
            existingNonResidential.NetEnergy_Reference.fValue = referenceNonResidential.NetEnergy_Reference.fValue;
            existingNonResidential.NetEnergy_Reference.fHeating = referenceNonResidential.NetEnergy_Reference.fHeating;
            existingNonResidential.NetEnergy_Reference.fDHW = referenceNonResidential.NetEnergy_Reference.fDHW;
            existingNonResidential.NetEnergy_Reference.fLighting = referenceNonResidential.NetEnergy_Reference.fLighting;
            existingNonResidential.NetEnergy_Reference.fVentilation = referenceNonResidential.NetEnergy_Reference.fVentilation;
            existingNonResidential.NetEnergy_Reference.fCooling = referenceNonResidential.NetEnergy_Reference.fCooling;
            existingNonResidential.NetEnergy_Reference.fQ_f_x = referenceNonResidential.NetEnergy_Reference.fQ_f_x;
            existingNonResidential.NetEnergy_Reference.fQ_prod_x = referenceNonResidential.NetEnergy_Reference.fQ_prod_x;

            referenceNonResidential.FinalEnergy_Exist.fValue = existingNonResidential.FinalEnergy_Exist.fValue;
            referenceNonResidential.FinalEnergy_Exist.fHeating = existingNonResidential.FinalEnergy_Exist.fHeating;
            referenceNonResidential.FinalEnergy_Exist.fDHW = existingNonResidential.FinalEnergy_Exist.fDHW;
            referenceNonResidential.FinalEnergy_Exist.fLighting = existingNonResidential.FinalEnergy_Exist.fLighting;
            referenceNonResidential.FinalEnergy_Exist.fVentilation = existingNonResidential.FinalEnergy_Exist.fVentilation;
            referenceNonResidential.FinalEnergy_Exist.fCooling = existingNonResidential.FinalEnergy_Exist.fCooling;
            referenceNonResidential.FinalEnergy_Exist.fQ_f_x = existingNonResidential.FinalEnergy_Exist.fQ_f_x;
            referenceNonResidential.FinalEnergy_Exist.fQ_prod_x = existingNonResidential.FinalEnergy_Exist.fQ_prod_x;
            existingNonResidential.FinalEnergy_Reference.fValue = referenceNonResidential.FinalEnergy_Reference.fValue;
            existingNonResidential.FinalEnergy_Reference.fHeating = referenceNonResidential.FinalEnergy_Reference.fHeating;
            existingNonResidential.FinalEnergy_Reference.fDHW = referenceNonResidential.FinalEnergy_Reference.fDHW;
            existingNonResidential.FinalEnergy_Reference.fLighting = referenceNonResidential.FinalEnergy_Reference.fLighting;
            existingNonResidential.FinalEnergy_Reference.fVentilation = referenceNonResidential.FinalEnergy_Reference.fVentilation;
            existingNonResidential.FinalEnergy_Reference.fCooling = referenceNonResidential.FinalEnergy_Reference.fCooling;
            existingNonResidential.FinalEnergy_Reference.fQ_f_x = referenceNonResidential.FinalEnergy_Reference.fQ_f_x;
            existingNonResidential.FinalEnergy_Reference.fQ_prod_x = referenceNonResidential.FinalEnergy_Reference.fQ_prod_x;
            // Per-source tables are copied the same way: the existing table goes forward and the
            // reference table comes back.
            foreach (EnEV.ResultsEnEVEnergySummaryFinalEnergy i2 in existingNonResidential.htFinalEnergyByEnergySource_Exist.Values)
            {
                temp2 = new EnEV.ResultsEnEVEnergySummaryFinalEnergy(i2);
                referenceNonResidential.htFinalEnergyByEnergySource_Exist.Add(temp2.strEnergySourceID, temp2);
            }
            foreach (EnEV.ResultsEnEVEnergySummaryFinalEnergy i2 in referenceNonResidential.htFinalEnergyByEnergySource_Reference.Values)
            {
                temp2 = new EnEV.ResultsEnEVEnergySummaryFinalEnergy(i2);
                existingNonResidential.htFinalEnergyByEnergySource_Reference.Add(temp2.strEnergySourceID, temp2);
            }

            referenceNonResidential.PrimaryEnergy_Exist.fValue = existingNonResidential.PrimaryEnergy_Exist.fValue;
            referenceNonResidential.PrimaryEnergy_Exist.fHeating = existingNonResidential.PrimaryEnergy_Exist.fHeating;
            referenceNonResidential.PrimaryEnergy_Exist.fDHW = existingNonResidential.PrimaryEnergy_Exist.fDHW;
            referenceNonResidential.PrimaryEnergy_Exist.fLighting = existingNonResidential.PrimaryEnergy_Exist.fLighting;
            referenceNonResidential.PrimaryEnergy_Exist.fVentilation = existingNonResidential.PrimaryEnergy_Exist.fVentilation;
            referenceNonResidential.PrimaryEnergy_Exist.fCooling = existingNonResidential.PrimaryEnergy_Exist.fCooling;
            referenceNonResidential.PrimaryEnergy_Exist.fQ_f_x = existingNonResidential.PrimaryEnergy_Exist.fQ_f_x;
            referenceNonResidential.PrimaryEnergy_Exist.fQ_prod_x = existingNonResidential.PrimaryEnergy_Exist.fQ_prod_x;
            existingNonResidential.PrimaryEnergy_Reference.fValue = referenceNonResidential.PrimaryEnergy_Reference.fValue;
            existingNonResidential.PrimaryEnergy_Reference.fHeating = referenceNonResidential.PrimaryEnergy_Reference.fHeating;
            existingNonResidential.PrimaryEnergy_Reference.fDHW = referenceNonResidential.PrimaryEnergy_Reference.fDHW;
            existingNonResidential.PrimaryEnergy_Reference.fLighting = referenceNonResidential.PrimaryEnergy_Reference.fLighting;
            existingNonResidential.PrimaryEnergy_Reference.fVentilation = referenceNonResidential.PrimaryEnergy_Reference.fVentilation;
            existingNonResidential.PrimaryEnergy_Reference.fCooling = referenceNonResidential.PrimaryEnergy_Reference.fCooling;
            existingNonResidential.PrimaryEnergy_Reference.fQ_f_x = referenceNonResidential.PrimaryEnergy_Reference.fQ_f_x;
            existingNonResidential.PrimaryEnergy_Reference.fQ_prod_x = referenceNonResidential.PrimaryEnergy_Reference.fQ_prod_x;
            // Only the building-level and non-residential fFactorX are copied back, while
            // fQ_p_max_neu is copied back for all three levels.
            existingResults.fFactorX = referenceResults.fFactorX;
            existingNonResidential.fFactorX = referenceNonResidential.fFactorX;
            existingResults.fQ_p_max_neu = referenceResults.fQ_p_max_neu;
            existingNonResidential.fQ_p_max_neu = referenceNonResidential.fQ_p_max_neu;
            existingResidential.fQ_p_max_neu = referenceResidential.fQ_p_max_neu;
        }

        /// <summary>
        /// Computes envelope heat transfer per area and mean U-values for both buildings, then sets
        /// limits and mirrors the figures. Zones of the existing building fill fH_T_exist and fA.
        /// Zones of the reference building fill fH_T_Ref_KfW, which is then divided by the existing
        /// building's area, so both ratios share one denominator.
        /// </summary>
        internal void CalculateTransmissionAndMeanUValues(P0.DIN18599Building existingBuilding, P0.DIN18599Building referenceBuilding, bool enevALowMappingIfOnlyACalculationModel)
        {
            // Three building-level mean-U containers hold the sums for low-temperature zones, for
            // normal zones that may get the stricter EnEV16 limits, and for normal zones with the
            // non-strict limits. Passing true for the tall-hall flag on the third forces the
            // non-strict limit set.
            existingBuilding.ResultsEnEV13.NonResidential.MeanUValueLowTemperature = this.CreateMeanUValues(false, existingBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", existingBuilding.InputEnEV.bIsExistingBuilding, false, false, enevALowMappingIfOnlyACalculationModel);
            existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature = this.CreateMeanUValues(true, existingBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", existingBuilding.InputEnEV.bIsExistingBuilding, false, false, enevALowMappingIfOnlyACalculationModel);
            existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperatureNotTightened = this.CreateMeanUValues(true, existingBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", existingBuilding.InputEnEV.bIsExistingBuilding, false, true, enevALowMappingIfOnlyACalculationModel);

            // Only heated, non-skipped zones of the existing building count. Non-residential zones
            // also get per-zone mean U-values.
            foreach (P0.P0Zone z2 in existingBuilding.Zones.Values)
            {
                if (z2.ResultsParameterZone.IsHeated == true)
                {
                    if (!z2.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                    {
                        if (z2.ResultsParameterZone.bIsNonResidentialZone == true)
                        {
                            this.NonResidentialCalculateMeanUValues(existingBuilding, z2, enevALowMappingIfOnlyACalculationModel);
                            this.NonResidentialCalculateExistingState(existingBuilding, z2);
                        }
                        else
                        {
                            this.ResidentialCalculateExistingState(existingBuilding, z2);
                        }
                    }
                }
            }

            // The reference building uses every heated zone, with no skip check.
            foreach (P0.P0Zone z in referenceBuilding.Zones.Values)
            {
                if (z.ResultsParameterZone.IsHeated)
                {
                    if (z.ResultsParameterZone.bIsNonResidentialZone == false)
                    {
                        this.ResidentialCalculateReferenceState(referenceBuilding, z, enevALowMappingIfOnlyACalculationModel);
                    }
                    else
                    {
                        this.NonResidentialCalculateReferenceState(referenceBuilding, z, enevALowMappingIfOnlyACalculationModel);
                    }
                }
            }

            // Turns the summed heat transfer into a per-area value. Example: 300 over 1000 m²
            // gives 0.3.
            if (existingBuilding.ResultsEnEV13.Residential.fA > 0.0001f)
            {
                existingBuilding.ResultsEnEV13.Residential.fH_T_exist = existingBuilding.ResultsEnEV13.Residential.fH_T_exist / existingBuilding.ResultsEnEV13.Residential.fA;
                referenceBuilding.ResultsEnEV13.Residential.fH_T_Ref_KfW = referenceBuilding.ResultsEnEV13.Residential.fH_T_Ref_KfW / existingBuilding.ResultsEnEV13.Residential.fA;
            }
            else
            {
                existingBuilding.ResultsEnEV13.Residential.fH_T_Ref_KfW = 0f;
            }

            // The reference non-residential area is set to the existing one, so both buildings
            // show the same area.
            if (existingBuilding.ResultsEnEV13.NonResidential.fA > 0.0001f)
            {
                existingBuilding.ResultsEnEV13.NonResidential.fH_T_exist = existingBuilding.ResultsEnEV13.NonResidential.fH_T_exist / existingBuilding.ResultsEnEV13.NonResidential.fA;
                referenceBuilding.ResultsEnEV13.NonResidential.fH_T_Ref_KfW = referenceBuilding.ResultsEnEV13.NonResidential.fH_T_Ref_KfW / existingBuilding.ResultsEnEV13.NonResidential.fA;
                referenceBuilding.ResultsEnEV13.NonResidential.fA = existingBuilding.ResultsEnEV13.NonResidential.fA;
            }
            else
            {
                existingBuilding.ResultsEnEV13.NonResidential.fH_T_exist = 0f;
                existingBuilding.ResultsEnEV13.NonResidential.fH_T_Ref_KfW = 0f;
            }

            // Existing buildings get limits 1.4 times higher.
            float fFactorUMaxExistingBuilding = 1f;

            if (existingBuilding.InputEnEV.bIsExistingBuilding == true)
            {
                fFactorUMaxExistingBuilding = 1.4f;
            }

            // A building type outside the four cases leaves fH_T_max as it was.
            switch (existingBuilding.InputEnEV.enumResidentialBuildingType)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.DetachedHouse: 
                    {
                        // fA_N is summed by CalculateResidentialZonePrimaryEnergy, so this
                        // threshold depends on CalculateFinalAndPrimaryEnergy having run first.
                        // Example: a detached existing building with fA_N 400 gets 0.5 × 1.4 =
                        // 0.7.
                        if (existingBuilding.ResultsEnEV13.Residential.fA_N > 350.0f)
                        {
                            existingBuilding.ResultsEnEV13.Residential.fH_T_max = 0.5f * fFactorUMaxExistingBuilding; //EFH > 350 m²
                        }
                        else
                        {
                            existingBuilding.ResultsEnEV13.Residential.fH_T_max = 0.4f * fFactorUMaxExistingBuilding; //EFH <= 350 m²
                        }

                        break;
                    }
                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.SemiDetachedHouse: 
                    {
                        existingBuilding.ResultsEnEV13.Residential.fH_T_max = 0.45f * fFactorUMaxExistingBuilding;
                        break;
                    }
                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.OtherResidentialBuildings: 
                    {
                        existingBuilding.ResultsEnEV13.Residential.fH_T_max = 0.65f * fFactorUMaxExistingBuilding;
                        break;
                    }
                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.ResidentialBuildingType.Extension:
                    {
                        existingBuilding.ResultsEnEV13.Residential.fH_T_max = 0.65f * fFactorUMaxExistingBuilding;
                        break;
                    }
            }

            // Figures are mirrored so that each building carries the existing value, the limit and
            // the reference value.
            referenceBuilding.ResultsEnEV13.Residential.fH_T_exist = existingBuilding.ResultsEnEV13.Residential.fH_T_exist;
            referenceBuilding.ResultsEnEV13.Residential.fH_T_max = existingBuilding.ResultsEnEV13.Residential.fH_T_max;
            existingBuilding.ResultsEnEV13.Residential.fH_T_Ref_KfW = referenceBuilding.ResultsEnEV13.Residential.fH_T_Ref_KfW;

            referenceBuilding.ResultsEnEV13.NonResidential.fH_T_exist = existingBuilding.ResultsEnEV13.NonResidential.fH_T_exist;
            existingBuilding.ResultsEnEV13.NonResidential.fH_T_Ref_KfW = referenceBuilding.ResultsEnEV13.NonResidential.fH_T_Ref_KfW;
            // The flag starts true and CheckMeanUValues can only clear it, so it ends true only
            // when none of the three containers has a category over its limit.
            existingBuilding.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = true;

            this.CheckMeanUValues(existingBuilding, existingBuilding.ResultsEnEV13.NonResidential.MeanUValueLowTemperature);
            this.CheckMeanUValues(existingBuilding, existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature);
            this.CheckMeanUValues(existingBuilding, existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperatureNotTightened);

            // The copies come after the checks, so the reference building receives the computed
            // means and flags.
            this.CopyMeanUValues(existingBuilding.ResultsEnEV13.NonResidential.MeanUValueLowTemperature, referenceBuilding.ResultsEnEV13.NonResidential.MeanUValueLowTemperature);
            this.CopyMeanUValues(existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature, referenceBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature);
            this.CopyMeanUValues(existingBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperatureNotTightened, referenceBuilding.ResultsEnEV13.NonResidential.MeanUValueNormalTemperatureNotTightened);

            referenceBuilding.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = existingBuilding.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded;
        }

        /// <summary>
        /// Adds one non-residential zone's envelope to two mean-U containers: a new per-zone one
        /// with its own limits, and the building-level one chosen by GetMeanUValuesOfBuilding. It
        /// then computes and checks the per-zone means. The building-level means are computed later
        /// in CheckMeanUValues.
        /// </summary>
        private void NonResidentialCalculateMeanUValues(P0.DIN18599Building building, P0.P0Zone zone, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            // Zones with a heating setpoint below 12 are left out of every mean-U sum.
            if (zone.ResultsParameterZone.ftheta_i_h_setpoint < 12.0f)
            {
                return;
            }

            // A setpoint below 19 selects the low-temperature limits. An extension counts only
            // when both the building and the zone are flagged.
            zone.ResultsEnEV13.MeanUValues = this.CreateMeanUValues(!zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, building.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", building.InputEnEV.bIsExistingBuilding, ((building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && zone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)), zone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
            EnEV.ResultsEnEV09MeanUandA MeanU_Ms_Exist = zone.ResultsEnEV13.MeanUValues;
            MeanU_Ms_Exist.alConsideredZones.Add(zone.strObjectID);
            MeanU_Ms_Exist.ftheta_i_h_setpoint = zone.ResultsParameterZone.ftheta_i_h_setpoint;

            EnEV.ResultsEnEV09MeanUandA MeanU_Ms_Max = this.GetMeanUValuesOfBuilding(building, !zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, building.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", building.InputEnEV.bIsExistingBuilding, ((building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && zone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)), zone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, bReduceFinalEnergyRateByReducePrimaryEnergyRule);
            MeanU_Ms_Max.alConsideredZones.Add(zone.strObjectID);

            float fXFactor = 1.0f;
            bool bApplyGroundReductionTerm = false;

            float temp = 0.0f;
            float fU = 0.0f;
            float fUmultAOpaqueCESum = 0.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement CeResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar ceTransAndSolarResults = null;

            foreach (P0.P0ConstructionElement ce in zone.ConstructionElements.Values)
            {
                CeResultsParameter = ce.ResultsParameter;
                ceTransAndSolarResults = ce.GetResultsForCe(zone.strObjectID);

                // Internal elements add nothing, and neither do their windows.
                if (ceTransAndSolarResults.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal)
                {
                    bApplyGroundReductionTerm = false;
                    fU = CeResultsParameter.fU;
                    if (fU < 0.0001f)
                    {
                        fU = 0.0f;
                    }

                    switch (ceTransAndSolarResults.enAdjacentToCaseHeating)
                    {
                        // Zone-to-zone elements are skipped with continue, which also skips their
                        // windows.
                        case P2Enums.AdjacentTo.ZoneZone:
                            continue;
                        case P2Enums.AdjacentTo.ZoneOutside:
                            { fXFactor = 1.0f; break; }
                        // Elements next to unconditioned space count at half weight, except
                        // ceilings and walls to an unheated attic, an Abseite or an unheated roof
                        // space, which count fully.
                        case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                            {
                                switch (ce.Fx.enumConstructionElementType)
                                {
                                    case (short)P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                                    case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                                    case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                                        { fXFactor = 1.0f; break; }
                                    default:
                                        { fXFactor = 0.5f; break; }
                                }

                                break;
                            }
                        // Ground elements count at half weight. A subtraction area above 0.0001 is
                        // removed from the area. A separately stored U replaces the element's U
                        // when bUseValueOfDIN13370 is set and that U is above 0.0001.
                        case P2Enums.AdjacentTo.ZoneGround:
                            {
                                bApplyGroundReductionTerm = (ce.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m > 0.0001f);
                                if (ceTransAndSolarResults.bUseValueOfDIN13370 == true && ce.fUValueForUMean_CEsToGround > 0.0001f)
                                {
                                    fU = ce.fUValueForUMean_CEsToGround;
                                }
                                fXFactor = 0.5f;
                                break;
                            }
                        case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                            {
                                break;
                            }
                    }

                    // Area after subtraction, clamped at 0. Example: 120 m² minus 20 m² gives 100.
                    // With U 0.4 and factor 0.5, the U×A sum gets 20 while the area sum gets the
                    // full 100, so the factor lowers the mean.
                    temp = ce.fA;

                    if (bApplyGroundReductionTerm == true)
                    {
                        temp -= ce.fSubtractionAreaForEnEV09_CEsToGround_MoreThan5m;
                    }

                    if (temp < 0.0001f)
                    {
                        temp = 0.0f;
                    }

                    fUmultAOpaqueCESum = temp * fU * fXFactor;


                    #region Resolve 
                    // Excluded element types add zero area and zero U×A. The window loop below
                    // still runs for them, using the element's adjacency factor.
                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined)
                    {
                        temp = 0.0f;
                        fUmultAOpaqueCESum = 0.0f;
                    }

                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
                    {
                        temp = 0.0f;
                        fUmultAOpaqueCESum = 0.0f;
                    }

                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)
                    {
                        temp = 0.0f;
                        fUmultAOpaqueCESum = 0.0f;
                    }

                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                    {
                        temp = 0.0f;
                        fUmultAOpaqueCESum = 0.0f;
                    }

                    if (ce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                    {
                        temp = 0.0f;
                        fUmultAOpaqueCESum = 0.0f;
                    }
                    #endregion

                    MeanU_Ms_Exist.OpaqueCEsToOutside.fSumA += temp;
                    MeanU_Ms_Exist.OpaqueCEsToOutside.fSumUmultA += fUmultAOpaqueCESum;
                    MeanU_Ms_Max.OpaqueCEsToOutside.fSumA += temp;
                    MeanU_Ms_Max.OpaqueCEsToOutside.fSumUmultA += fUmultAOpaqueCESum;

                    // Windows take the factor of the element they sit in and are grouped by type.
                    // Undefined or excluded types add nothing.
                    foreach (P0.P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        temp = fs.fA;
                        if (temp < 0.0001f)
                        {
                            temp = 0.0f;
                        }

                        fU = fs.ResultsParameter.fU;
                        if (fU < 0.0001f)
                        {
                            fU = 0.0f;
                        }

                        fUmultAOpaqueCESum = temp * fU * fXFactor;

                        switch (fs.enumEnEV09FenestrationSystemType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                                {
                                    MeanU_Ms_Exist.TransparentFenestrationSystems.fSumA += temp;
                                    MeanU_Ms_Exist.TransparentFenestrationSystems.fSumUmultA += fUmultAOpaqueCESum;
                                    MeanU_Ms_Max.TransparentFenestrationSystems.fSumA += temp;
                                    MeanU_Ms_Max.TransparentFenestrationSystems.fSumUmultA += fUmultAOpaqueCESum;
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                                {
                                    MeanU_Ms_Exist.CurtainWalls.fSumA += temp;
                                    MeanU_Ms_Exist.CurtainWalls.fSumUmultA += fUmultAOpaqueCESum;
                                    MeanU_Ms_Max.CurtainWalls.fSumA += temp;
                                    MeanU_Ms_Max.CurtainWalls.fSumUmultA += fUmultAOpaqueCESum;
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.GlassRoof:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightBand:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome:
                                {
                                    MeanU_Ms_Exist.Rooflights.fSumA += temp;
                                    MeanU_Ms_Exist.Rooflights.fSumUmultA += fUmultAOpaqueCESum;
                                    MeanU_Ms_Max.Rooflights.fSumA += temp;
                                    MeanU_Ms_Max.Rooflights.fSumUmultA += fUmultAOpaqueCESum;
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined:
                            case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV:
                            default:
                                break;
                        }
                    }
                }
            }

            // The per-zone mean is the summed U×A over the summed area, rounded by
            // RoundF2ValueDigits, or 0 when there is no area. Example: a 100 m² wall with U 0.3
            // (30) and 50 m² of ground with U 0.4 at half weight (10) give 40 over 150 m², about
            // 0.267 before rounding.
            if (MeanU_Ms_Exist.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                MeanU_Ms_Exist.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(MeanU_Ms_Exist.OpaqueCEsToOutside.fSumUmultA / MeanU_Ms_Exist.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                MeanU_Ms_Exist.OpaqueCEsToOutside.MeanUValue = 0.0f;
            }

            // Here the mean is compared directly with the limit, and the result goes only into the
            // per-zone container.
            if (MeanU_Ms_Exist.OpaqueCEsToOutside.MeanUValue > MeanU_Ms_Exist.OpaqueCEsToOutside.MaxMeanUValue)
            {
                MeanU_Ms_Exist.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                MeanU_Ms_Exist.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;
            }

            if (MeanU_Ms_Exist.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                MeanU_Ms_Exist.TransparentFenestrationSystems.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(MeanU_Ms_Exist.TransparentFenestrationSystems.fSumUmultA / MeanU_Ms_Exist.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                MeanU_Ms_Exist.TransparentFenestrationSystems.MeanUValue = 0.0f;
            }

            if (MeanU_Ms_Exist.TransparentFenestrationSystems.MeanUValue > MeanU_Ms_Exist.TransparentFenestrationSystems.MaxMeanUValue)
            {
                MeanU_Ms_Exist.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                MeanU_Ms_Exist.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;
            }

            //CurtainWalls
            if (MeanU_Ms_Exist.CurtainWalls.fSumA > 0.0001f)
            {
                MeanU_Ms_Exist.CurtainWalls.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(MeanU_Ms_Exist.CurtainWalls.fSumUmultA / MeanU_Ms_Exist.CurtainWalls.fSumA);
            }
            else
            {
                MeanU_Ms_Exist.CurtainWalls.MeanUValue = 0.0f;
            }

            if (MeanU_Ms_Exist.CurtainWalls.MeanUValue > MeanU_Ms_Exist.CurtainWalls.MaxMeanUValue)
            {
                MeanU_Ms_Exist.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                MeanU_Ms_Exist.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;
            }

            //Rooflights
            if (MeanU_Ms_Exist.Rooflights.fSumA > 0.0001f)
            {
                MeanU_Ms_Exist.Rooflights.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(MeanU_Ms_Exist.Rooflights.fSumUmultA / MeanU_Ms_Exist.Rooflights.fSumA);
            }
            else
            {
                MeanU_Ms_Exist.Rooflights.MeanUValue = 0.0f;
            }

            if (MeanU_Ms_Exist.Rooflights.MeanUValue > MeanU_Ms_Exist.Rooflights.MaxMeanUValue)
            {
                MeanU_Ms_Exist.Rooflights.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                MeanU_Ms_Exist.Rooflights.bIsMaxMeanUValueNotExceeded = true;
            }

        }

        /// <summary>
        /// Computes and checks the building-level means of one container. A category over its limit
        /// clears its own flag and the building's non-residential flag. A category within its limit
        /// sets its own flag true but never sets the building flag back.
        /// </summary>
        private void CheckMeanUValues(P0.DIN18599Building building, EnEV.ResultsEnEV09MeanUandA meanUValues)
        {
            if (meanUValues.OpaqueCEsToOutside.fSumA > 0.0001f)
            {
                meanUValues.OpaqueCEsToOutside.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(meanUValues.OpaqueCEsToOutside.fSumUmultA / meanUValues.OpaqueCEsToOutside.fSumA);
            }
            else
            {
                meanUValues.OpaqueCEsToOutside.MeanUValue = 0.0f;
            }

            // The mean may exceed the limit by up to 0.0001 before the check fails.
            if ((meanUValues.OpaqueCEsToOutside.MeanUValue - meanUValues.OpaqueCEsToOutside.MaxMeanUValue) > 0.0001f)
            {
                meanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.OpaqueCEsToOutside.bIsMaxMeanUValueNotExceeded = true;
            }

            if (meanUValues.TransparentFenestrationSystems.fSumA > 0.0001f)
            {
                meanUValues.TransparentFenestrationSystems.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(meanUValues.TransparentFenestrationSystems.fSumUmultA / meanUValues.TransparentFenestrationSystems.fSumA);
            }
            else
            {
                meanUValues.TransparentFenestrationSystems.MeanUValue = 0.0f;
            }

            if ((meanUValues.TransparentFenestrationSystems.MeanUValue - meanUValues.TransparentFenestrationSystems.MaxMeanUValue) > 0.0001f)
            {
                meanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.TransparentFenestrationSystems.bIsMaxMeanUValueNotExceeded = true;
            }

            //CurtainWalls
            if (meanUValues.CurtainWalls.fSumA > 0.0001f)
            {
                meanUValues.CurtainWalls.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(meanUValues.CurtainWalls.fSumUmultA / meanUValues.CurtainWalls.fSumA);
            }
            else
            {
                meanUValues.CurtainWalls.MeanUValue = 0.0f;
            }

            if (meanUValues.CurtainWalls.MeanUValue > meanUValues.CurtainWalls.MaxMeanUValue)
            {
                meanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.CurtainWalls.bIsMaxMeanUValueNotExceeded = true;
            }

            //Rooflights
            if (meanUValues.Rooflights.fSumA > 0.0001f)
            {
                meanUValues.Rooflights.MeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(meanUValues.Rooflights.fSumUmultA / meanUValues.Rooflights.fSumA);
            }
            else
            {
                meanUValues.Rooflights.MeanUValue = 0.0f;
            }

            if ((meanUValues.Rooflights.MeanUValue - meanUValues.Rooflights.MaxMeanUValue) > 0.0001f)
            {
                meanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = false;
                building.ResultsEnEV13.NonResidential.bIsMaxMeanUValueNotExceeded = false;
            }
            else
            {
                meanUValues.Rooflights.bIsMaxMeanUValueNotExceeded = true;
            }
        }

        /// <summary>
        /// Builds an empty mean-U container carrying the limits for one case. Low-temperature
        /// limits are 0.5, 2.8, 3.0 and 3.1. Normal limits are 0.35, 1.9, 1.9 and 3.1. Under EnEV16
        /// with the reduce rule off, the stricter 0.28, 1.5, 1.5 and 2.5 apply instead, unless the
        /// building is existing, the zone is an extension or the zone has tall hall heating.
        /// </summary>
        public EnEV.ResultsEnEV09MeanUandA CreateMeanUValues(bool fFromNormalTemp, bool bIsEnEV16, bool bIsExistingBuilding, bool bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5AndZoneIsExtension, bool bZoneHigherThan4mAndHasDecentralHallHeating, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            float factorUMaxValueNormTemp = 1.0f;

            // Existing buildings raise every non-strict limit by 1.4 unless the reduce rule is on.
            // Example: 0.35 × 1.4 = 0.49 and 1.9 × 1.4 = 2.66.
            if (bReduceFinalEnergyRateByReducePrimaryEnergyRule == false && bIsExistingBuilding == true)
            {
                factorUMaxValueNormTemp = 1.4f;
            }

            EnEV.ResultsEnEV09MeanUandA theResult = new EnEV.ResultsEnEV09MeanUandA();
            // The low-temperature limits are not rounded; the normal non-strict ones go through
            // RoundF2ValueDigits.
            if (fFromNormalTemp == false)
            {
                theResult.OpaqueCEsToOutside.MaxMeanUValue = 0.5f * factorUMaxValueNormTemp;
                theResult.TransparentFenestrationSystems.MaxMeanUValue = 2.8f * factorUMaxValueNormTemp;
                theResult.CurtainWalls.MaxMeanUValue = 3.0f * factorUMaxValueNormTemp;
                theResult.Rooflights.MaxMeanUValue = 3.1f * factorUMaxValueNormTemp;
            }
            else
            {
                if (bIsEnEV16 == true && bReduceFinalEnergyRateByReducePrimaryEnergyRule == false)
                {
                    bool bApplyStricterMaxUValues = bIsEnEV16;
                    if (bApplyStricterMaxUValues == true)
                    {
                        if (bIsExistingBuilding == true) { bApplyStricterMaxUValues = false; }
                        if (bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5AndZoneIsExtension == true) { bApplyStricterMaxUValues = false; }
                        if (bZoneHigherThan4mAndHasDecentralHallHeating == true) { bApplyStricterMaxUValues = false; }
                    }

                    // The strict limits are never multiplied by 1.4, since they apply only when
                    // the building is not existing.
                    if (bApplyStricterMaxUValues == true)
                    {
                        theResult.OpaqueCEsToOutside.MaxMeanUValue = 0.28f;
                        theResult.TransparentFenestrationSystems.MaxMeanUValue = 1.5f;
                        theResult.CurtainWalls.MaxMeanUValue = 1.5f;
                        theResult.Rooflights.MaxMeanUValue = 2.5f;
                    }
                    else
                    {
                        theResult.OpaqueCEsToOutside.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(0.35f * factorUMaxValueNormTemp);
                        theResult.TransparentFenestrationSystems.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * factorUMaxValueNormTemp);
                        theResult.CurtainWalls.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * factorUMaxValueNormTemp);
                        theResult.Rooflights.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(3.1f * factorUMaxValueNormTemp);
                    }
                }
                else
                {
                    theResult.OpaqueCEsToOutside.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(0.35f * factorUMaxValueNormTemp);
                    theResult.TransparentFenestrationSystems.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * factorUMaxValueNormTemp);
                    theResult.CurtainWalls.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(1.9f * factorUMaxValueNormTemp);
                    theResult.Rooflights.MaxMeanUValue = DIN18599DataModel.DIN18599Utilities.Utilities.RoundF2ValueDigits(3.1f * factorUMaxValueNormTemp);
                }
            }

            return theResult;
        }

        /// <summary>
        /// Picks the building-level container for a zone's sums, using the same decision as
        /// CreateMeanUValues so the zone lands where the limits match its case. A setpoint below 19
        /// picks the low-temperature container. Strict EnEV16 cases pick NormalTemperature. Other
        /// EnEV16 cases with the reduce rule off pick NotTightened. Every remaining case picks
        /// NormalTemperature.
        /// </summary>
        public EnEV.ResultsEnEV09MeanUandA GetMeanUValuesOfBuilding(P0.DIN18599Building building, bool fFromNormalTemp, bool bIsEnEV16, bool bIsExistingBuilding, bool bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5AndZoneIsExtension, bool bZoneHigherThan4mAndHasDecentralHallHeating, bool bReduceFinalEnergyRateByReducePrimaryEnergyRule)
        {
            if (fFromNormalTemp == false)
            {
                return (building.ResultsEnEV13.NonResidential.MeanUValueLowTemperature);
            }

            if (bIsEnEV16 == true && bReduceFinalEnergyRateByReducePrimaryEnergyRule == false)
            {
                bool bApplyStricterMaxUValues = bIsEnEV16;
                if (bApplyStricterMaxUValues == true)
                {
                    if (bIsExistingBuilding == true) { bApplyStricterMaxUValues = false; }
                    if (bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5AndZoneIsExtension == true) { bApplyStricterMaxUValues = false; }
                    if (bZoneHigherThan4mAndHasDecentralHallHeating == true) { bApplyStricterMaxUValues = false; }
                }

                if (bApplyStricterMaxUValues == true)
                {
                    return (building.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature);
                }

                return (building.ResultsEnEV13.NonResidential.MeanUValueNormalTemperatureNotTightened);
            }

            return (building.ResultsEnEV13.NonResidential.MeanUValueNormalTemperature);
        }

        /// <summary>
        /// Zone IDs are appended rather than replacing existing entries. All other fields are
        /// overwritten.
        /// </summary>
        private void CopyMeanUValues(EnEV.ResultsEnEV09MeanUandA source, EnEV.ResultsEnEV09MeanUandA target)
        {
            foreach (string zoneId in source.alConsideredZones)
            {
                target.alConsideredZones.Add(zoneId);
            }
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
        /// Sums one residential zone's heat transfer and area for the existing building. Each
        /// counted element adds Fx × U × A plus its fH_T_wb term, and its windows add the same
        /// using the element's Fx. Example: a 100 m² wall with U 0.25, Fx 1 and fH_T_wb 5 gives 30.
        /// A 20 m² window with U 1.3 and fH_T_wb 0 adds 26. The zone then gets 56 over 120 m²,
        /// about 0.467.
        /// </summary>
        private void ResidentialCalculateExistingState(P0.DIN18599Building building, P0.P0Zone zone)
        {
            // The zone fields are reset because this method assigns them fresh, while the building
            // sums are only added to.
            zone.ResultsEnEV13.fA = 0.0f;
            zone.ResultsEnEV13.fH_T = 0.0f;
            zone.ResultsEnEV13.fH_T_strich = 0.0f;
            float fSumA = 0.0f;
            float fSumHT = 0.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement CeResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar ceTransAndSolarResults = null;
            float fFXFactor = 1.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem FsResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar fsTransAndSolarResults = null;

            foreach (P0.P0ConstructionElement pce in zone.ConstructionElements.Values)
            {
                CeResultsParameter = pce.ResultsParameter;
                ceTransAndSolarResults = pce.GetResultsForCe(zone.strObjectID);

                // Internal elements and the four excluded types are left out, together with all
                // their windows.
                if (ceTransAndSolarResults.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                {
                    fFXFactor = CeResultsParameter.fFx;
                    fSumHT += fFXFactor * CeResultsParameter.fU * pce.fA;
                    fSumHT += ceTransAndSolarResults.fH_T_wb;

                    fSumA += pce.fA;

                    foreach (P0.P0FenestrationSystem fs in pce.FenestrationSystems)
                    {
                        FsResultsParameter = fs.ResultsParameter;
                        fsTransAndSolarResults = fs.GetResultsForFs(zone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined
                            && fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fSumHT += fFXFactor * FsResultsParameter.fU * fs.fA;
                            fSumHT += fsTransAndSolarResults.fH_T_wb;

                            fSumA += fs.fA;
                        }
                    }
                }
            }

            zone.ResultsEnEV13.fA = fSumA;
            zone.ResultsEnEV13.fH_T = fSumHT;

            // With no area, the per-area value stays at the 0 set above.
            if (fSumA > 0.0001f) { zone.ResultsEnEV13.fH_T_strich = fSumHT / fSumA; }

            building.ResultsEnEV13.Residential.fH_T_exist += fSumHT;
            building.ResultsEnEV13.Residential.fA += fSumA;
        }

        /// <summary>
        /// Non-residential version of the existing-state sum. Instead of U × A it takes the heating
        /// transmission results: fH_T_D at full weight plus fH_T_iu and fH_T_s scaled by the
        /// element's Fx, for each element and its windows.
        /// </summary>
        private void NonResidentialCalculateExistingState(P0.DIN18599Building building, P0.P0Zone zone)
        {
            zone.ResultsEnEV13.fA = 0.0f;
            zone.ResultsEnEV13.fH_T = 0.0f;
            zone.ResultsEnEV13.fH_T_strich = 0.0f;
            float fSumA = 0.0f;
            float fSumHT = 0.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement CeResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar ceTransAndSolarResults = null;
            float fFXFactor = 1.0f;

            foreach (P0.P0ConstructionElement pce in zone.ConstructionElements.Values)
            {
                CeResultsParameter = pce.ResultsParameter;
                ceTransAndSolarResults = pce.GetResultsForCe(zone.strObjectID);

                if (ceTransAndSolarResults.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                {
                    fFXFactor = CeResultsParameter.fFx;
                    fSumHT += ceTransAndSolarResults.Heating.fH_T_D;
                    fSumHT += fFXFactor * ceTransAndSolarResults.Heating.fH_T_iu;
                    fSumHT += fFXFactor * ceTransAndSolarResults.Heating.fH_T_s;

                    fSumA += pce.fA;

                    foreach (P0.P0FenestrationSystem fs in pce.FenestrationSystems)
                    {
                        DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar fsTransAndSolarResults = fs.GetResultsForFs(zone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined
                            && fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fSumHT += fsTransAndSolarResults.Heating.fH_T_D;
                            fSumHT += fFXFactor * fsTransAndSolarResults.Heating.fH_T_iu;
                            fSumHT += fFXFactor * fsTransAndSolarResults.Heating.fH_T_s;

                            fSumA += fs.fA;
                        }
                    }
                }
            }

            zone.ResultsEnEV13.fA = fSumA;
            zone.ResultsEnEV13.fH_T = fSumHT;

            if (fSumA > 0.0001f) { zone.ResultsEnEV13.fH_T_strich = fSumHT / fSumA; }

            building.ResultsEnEV13.NonResidential.fH_T_exist += fSumHT;
            building.ResultsEnEV13.NonResidential.fA += fSumA;
        }

        /// <summary>
        /// Sums the reference heat transfer of one residential zone of the reference building. Each
        /// element uses its fU_Ref, except roof, upper-ceiling and Abseite-wall types, which keep
        /// their actual U. Ground and unheated-room elements are included here, unlike in the
        /// existing-state sum: they use fU_Ref when the flag is true and their actual U otherwise.
        /// Skylights keep their actual U.
        /// </summary>
        private void ResidentialCalculateReferenceState(P0.DIN18599Building building, P0.P0Zone zone, bool bSummerBonusUsageOfUmaxValues)
        {
            float fSumA = 0.0f;
            float fSumHT = 0.0f;
            float fU_Ref;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement CeResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar ceTransAndSolarResults = null;
            float fFXFactor = 1.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem FsResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar fsTransAndSolarResults = null;

            
            foreach (P0.P0ConstructionElement pce in zone.ConstructionElements.Values)
            {
                CeResultsParameter = pce.ResultsParameter;
                ceTransAndSolarResults = pce.GetResultsForCe(zone.strObjectID);

                if (ceTransAndSolarResults.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                {
                    fFXFactor = CeResultsParameter.fFx;

                    fU_Ref = CeResultsParameter.fU_Ref;
                    if (pce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite)
                    {
                        fU_Ref = CeResultsParameter.fU;
                    }

                    if (pce.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms)
                    {
                        if (bSummerBonusUsageOfUmaxValues == true)
                        {
                            fU_Ref = CeResultsParameter.fU_Ref;
                        }
                        else
                        {
                            fU_Ref = CeResultsParameter.fU;
                        }
                    }

                    // Example: 80 m² with fU_Ref 0.24 and Fx 0.6 adds 11.52, plus the element's
                    // fH_T_wb term.
                    fSumHT += fFXFactor * fU_Ref * pce.fA;
                    fSumHT += ceTransAndSolarResults.fH_T_wb;

                    fSumA += pce.fA;

                    foreach (P0.P0FenestrationSystem fs in pce.FenestrationSystems)
                    {
                        FsResultsParameter = fs.ResultsParameter;
                        fsTransAndSolarResults = fs.GetResultsForFs(zone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined
                            && fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fU_Ref = FsResultsParameter.fU_Ref;
                            if (fs.enumEnEV09FenestrationSystemType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                            {
                                fU_Ref = FsResultsParameter.fU;
                            }

                            fSumHT += fFXFactor * fU_Ref * fs.fA;
                            fSumHT += fsTransAndSolarResults.fH_T_wb;

                            fSumA += fs.fA;

                        }
                    }
                }
            }

            // The zone value is per the zone's own area. The building sum gets only the heat
            // transfer, because the caller divides it by the existing building's area.
            if (fSumA > 0.0001f) { zone.ResultsEnEV13.fH_T_Ref_KfW = fSumHT / fSumA; }

            building.ResultsEnEV13.Residential.fH_T_Ref_KfW += fSumHT;
        }

        /// <summary>
        /// Reference counterpart of NonResidentialCalculateExistingState, using the reference
        /// building's transmission results. Ground and unheated-room elements are included here.
        /// Only heat transfer is added to the building, because the caller divides by the existing
        /// building's area.
        /// </summary>
        private void NonResidentialCalculateReferenceState(P0.DIN18599Building building, P0.P0Zone zone, bool bSummerBonusUsageOfUmaxValues)
        {
            float fSumA = 0.0f;
            float fSumHT = 0.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement CeResultsParameter = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar ceTransAndSolarResults = null;
            float fFXFactor = 1.0f;

            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar fsTransAndSolarResults = null;

            foreach (P0.P0ConstructionElement pce in zone.ConstructionElements.Values)
            {
                CeResultsParameter = pce.ResultsParameter;
                ceTransAndSolarResults = pce.GetResultsForCe(zone.strObjectID);

                if (ceTransAndSolarResults.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined
                    && pce.enumEnEV09ConstructionElementType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
                {
                    fFXFactor = CeResultsParameter.fFx;

                    fSumHT += ceTransAndSolarResults.Heating.fH_T_D;
                    fSumHT += fFXFactor * ceTransAndSolarResults.Heating.fH_T_iu;
                    fSumHT += fFXFactor * ceTransAndSolarResults.Heating.fH_T_s;
                    fSumA += pce.fA;

                    foreach (P0.P0FenestrationSystem fs in pce.FenestrationSystems)
                    {
                        fsTransAndSolarResults = fs.GetResultsForFs(zone.strObjectID);

                        if (fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined
                            && fs.enumEnEV09FenestrationSystemType != (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
                        {
                            fSumHT += fsTransAndSolarResults.Heating.fH_T_D;
                            fSumHT += fFXFactor * fsTransAndSolarResults.Heating.fH_T_iu;
                            fSumHT += fFXFactor * fsTransAndSolarResults.Heating.fH_T_s;
                            fSumA += fs.fA;
                        }
                    }
                }
            }

            if (fSumA > 0.0001f) { zone.ResultsEnEV13.fH_T_Ref_KfW = fSumHT / fSumA; }

            building.ResultsEnEV13.NonResidential.fH_T_Ref_KfW += fSumHT;
        }
    }
}
