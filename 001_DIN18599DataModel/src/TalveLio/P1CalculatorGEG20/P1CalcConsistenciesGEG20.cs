/*
 * Fills each zone's calculation values from its user profile and then assigns the zone a specific
 * additional electrical power value, fq_el_b, looked up from its user profile ID.
 * GetValuesFromUserProfile copies the profile's non-residential flag or reports a missing profile.
 * It then runs setpoint, operating-day, internal-load, automation and additional-power steps in a
 * fixed order. The operating-day step depends on whether the building is the reference building
 * and whether it is an extension. GetSpecificAdditionalPower replaces the base class version,
 * which always writes zero, with a table of per-profile values scaled by one shared factor. For
 * residential profiles the value depends on whether the building also has heated non-residential
 * zones. P1CalcLCA later turns fq_el_b into monthly electricity demand.
 */
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.P1Navigator;
using BeldeRen;

namespace TalveLio.P1CalculatorGEG20
{
    class P1CalcConsistenciesGEG20 : P1CalcConsistenciesGEG20Base
    {
        protected internal P1CalcConsistenciesGEG20(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
        }
        /// <summary>
        /// Runs once per zone and writes its results into pZone.ResultsParameterZone; later steps
        /// read the non-residential flag and the neither-heated-nor-cooled flag set here.
        /// </summary>
        protected internal override void GetValuesFromUserProfile(DIN18599Building pBuilding, P0Zone pZone)
        {
            // A zone without a user profile is an error only if it is conditioned; an
            // unconditioned zone without a profile is accepted and passes through the same later
            // steps.
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // The error is only raised when an event handler is attached, so without one a
                    // missing profile passes silently.
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, MethodParametersBase.eventHandleIds.UserProfileIsMissingForZone, "P1_Calculator_Error_0002", true);
                    }
                }
                else
                {
                    pZone.ResultsParameterZone.IsNeitherHeatedNorCooled = true;
                }

            }
            else
            {
                // The residential/non-residential split is taken from the profile only when a
                // profile exists; otherwise the flag keeps its previous value.
                pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;                
            }
            // The setpoint, internal-load, automation and additional-power steps run for every
            // zone, including zones without a profile.
            GetSetpointTemperature(pZone);
            // Operating days are set as follows: extension building and reference building means
            // only zones flagged to be skipped; extension building and actual building means every
            // zone; otherwise only the actual building. The reference building of a non-extension
            // project never reaches DetermineOperatingDays here.
            if (pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
            {
                if (pBuilding.IsReferenceBuilding)
                {
                    if (pZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                    {
                        DetermineOperatingDays(pBuilding, pZone); //use GEG default values
                    }
                }
                else
                {
                    DetermineOperatingDays(pBuilding, pZone);
                }
            }
            else if (!pBuilding.IsReferenceBuilding)
            {
                DetermineOperatingDays(pBuilding, pZone);
            }
            // Runs after the operating days are set, and GetSpecificAdditionalPower comes last, so
            // it sees the final IsNeitherHeatedNorCooled flag.
            DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);
            DetermineAutomationValues(pBuilding, pZone);
            GetSpecificAdditionalPower(pBuilding, pZone);
        }
        /// <summary>
        /// Picks one base value per user profile ID and multiplies it by a single shared factor.
        /// Residential profiles instead use building-level data, either the count of heated
        /// non-residential zones or the heated NRF.
        /// </summary>
        protected internal override void GetSpecificAdditionalPower(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Every table entry is multiplied by this one local factor, so changing it rescales
            // all profiles at once; for example, 10.5 for a single office becomes about 28.767.
            float theGEGCorrectionFactor = 2.739726f;

            // Returns before the reset below, so an unconditioned zone keeps whatever fq_el_b it
            // already had instead of getting 0.
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }
            // Any profile ID not listed below, including a null ID, leaves the value at 0 because
            // the switch has no default branch.
            pZone.ResultsParameterZone.fq_el_b = 0; //default value = 0
            // The switch on a string compares IDs exactly and is case-sensitive, so an ID that
            // differs only in case falls through to the 0 default.
            switch (pZone.BoundaryCondition.strUserProfileID)
            {
                case "u01_Single_Office":
                    pZone.ResultsParameterZone.fq_el_b = 10.5f * theGEGCorrectionFactor;
                    break;
                case "u02_office_small":
                    pZone.ResultsParameterZone.fq_el_b = 10.5f * theGEGCorrectionFactor;
                    break;
                case "u03_office_big":
                    pZone.ResultsParameterZone.fq_el_b = 15f * theGEGCorrectionFactor;
                    break;
                case "u04_meeting_room":
                    pZone.ResultsParameterZone.fq_el_b = 2f * theGEGCorrectionFactor;
                    break;
                case "u05_counter_area":
                    pZone.ResultsParameterZone.fq_el_b = 6f * theGEGCorrectionFactor;
                    break;
                case "u06_retail_store_no_cooling":
                    pZone.ResultsParameterZone.fq_el_b = 7.2f * theGEGCorrectionFactor;
                    break;
                case "u07_retail_store_with_cooling":
                    pZone.ResultsParameterZone.fq_el_b = 25.5f * theGEGCorrectionFactor;
                    break;
                case "u08_classroom_school":
                    pZone.ResultsParameterZone.fq_el_b = 4f * theGEGCorrectionFactor;
                    break;
                case "u09_auditorium":
                    pZone.ResultsParameterZone.fq_el_b = 3.6f * theGEGCorrectionFactor;
                    break;
                case "u10_bed_room":
                    pZone.ResultsParameterZone.fq_el_b = 8.8f * theGEGCorrectionFactor;
                    break;
                case "u11_hotel_room":
                    pZone.ResultsParameterZone.fq_el_b = 16.1f * theGEGCorrectionFactor;
                    break;
                case "u12_canteen":
                    pZone.ResultsParameterZone.fq_el_b = 2.5f * theGEGCorrectionFactor;
                    break;
                case "u13_restaurant":
                    pZone.ResultsParameterZone.fq_el_b = 4.2f * theGEGCorrectionFactor;
                    break;
                case "u14_kitchen_in_nonresidental_buildings":
                    // The kitchen entry is one of the largest in the table: 540 times the factor
                    // gives about 1479.45.
                    pZone.ResultsParameterZone.fq_el_b = 540f * theGEGCorrectionFactor;
                    break;
                case "u15_kitchen_prearrangement_storage":
                    pZone.ResultsParameterZone.fq_el_b = 54f * theGEGCorrectionFactor;
                    break;
                case "u16_toilet_sanitary_facilities":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u17_miscellaneous_lounge":
                    pZone.ResultsParameterZone.fq_el_b = 2f * theGEGCorrectionFactor;
                    break;
                case "u18_auxiliary_spaces":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u19_circulation_area":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u20_storage_plant_archive":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u21_computer_centre":
                    pZone.ResultsParameterZone.fq_el_b = 657f * theGEGCorrectionFactor;
                    break;
                case "u22_workshop_assembly_production":
                    pZone.ResultsParameterZone.fq_el_b = 70f * theGEGCorrectionFactor;
                    break;
                // The three hall subtypes share the 70 of the generic workshop entry, so splitting
                // them changes nothing in this value.
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                    pZone.ResultsParameterZone.fq_el_b = 70f * theGEGCorrectionFactor;
                    break;
                case "u22_2_CommercialAndIndustrialHall_MediumWork":
                    pZone.ResultsParameterZone.fq_el_b = 70f * theGEGCorrectionFactor;
                    break;
                case "u22_3_CommercialAndIndustrialHall_FineWork":
                    pZone.ResultsParameterZone.fq_el_b = 70f * theGEGCorrectionFactor;
                    break;
                case "u23_spectator_area":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u24_foyer":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u25_stage":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u26_fair_congress":
                    pZone.ResultsParameterZone.fq_el_b = 1.8f * theGEGCorrectionFactor;
                    break;
                case "u27_exhibition_room_museum":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u28_library_reading_room":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u29_library_freehand":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u30_library_repository":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u31_sports_hall":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u32_parking_garage_private_office_use":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u33_parking_garage_public_use":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u34_Sauna":
                    pZone.ResultsParameterZone.fq_el_b = 182.5f * theGEGCorrectionFactor;
                    break;
                case "u35_FitnessRoom":
                    pZone.ResultsParameterZone.fq_el_b = 8.8f * theGEGCorrectionFactor;
                    break;
                case "u36_Laboratory":
                    pZone.ResultsParameterZone.fq_el_b = 27f * theGEGCorrectionFactor;
                    break;
                case "u37_ExaminationAndTreatmentRooms":
                    pZone.ResultsParameterZone.fq_el_b = 8.8f * theGEGCorrectionFactor;
                    break;
                case "u38_SpecialCare":
                    pZone.ResultsParameterZone.fq_el_b = 83.2f * theGEGCorrectionFactor;
                    break;
                case "u39_CorridorsOfGeneralCareAreas":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                    pZone.ResultsParameterZone.fq_el_b = 6.3f * theGEGCorrectionFactor;
                    break;
                case "u41_StorehousesAndLogisticsBuildings":
                    pZone.ResultsParameterZone.fq_el_b = 0f * theGEGCorrectionFactor;
                    break;
                // A single-family residential zone gets a fixed value when the building also has
                // heated non-residential zones. Otherwise its value is scaled by the building's
                // heated NRF relative to the zone's own area.
                case "w01_ResidentialBuilding_EFH":
                    if (pBuilding.ResultsParameterBuilding.iNumberOfHeatedNonResidentialZones > 0)
                    {
                        // For a mixed building this gives 24.5 × 2.739726 ≈ 67.12, regardless of
                        // the zone's area.
                        pZone.ResultsParameterZone.fq_el_b = 24.5f * theGEGCorrectionFactor;
                    }
                    else
                    {
                        // A heated NRF below 0.1 counts as not set and raises an error. This call
                        // checks theEvents for null, like the missing-profile branch.
                        if (pBuilding.theAdditionalInputLCA.fArea_nrf_heated < 0.1f && theAdditionalInterfaces.theEvents != null)
                        { 
                            theAdditionalInterfaces.theEvents.TriggerErrorAndGetDescriptionFromErrorCode(eventIdsGeneralized.NRFAtHeatedZonesWasNotSet, "QNG_Error_0002", true);
                        }
                        // The division needs a positive NRF and a zone area above 0.01. If either
                        // check fails, fq_el_b stays 0. Example: NRF 150 and zone area 120 give 20
                        // × 2.739726 × 150 / 120 ≈ 68.49. An NRF between 0 and 0.1 raises the
                        // error above and still gets a value here.
                        if ((pBuilding.theAdditionalInputLCA.fArea_nrf_heated > 0) && (pZone.ResultsParameterZone.fA_NGF > 0.01f))
                        {
                            pZone.ResultsParameterZone.fq_el_b = 20f * theGEGCorrectionFactor * pBuilding.theAdditionalInputLCA.fArea_nrf_heated / pZone.Geometry.fA_NGF;
                        }
                    }
                    break;
                // Multi-family zones follow the same rules as single-family ones: 36.8 for a mixed
                // building (≈ 100.82 after scaling), otherwise the same NRF-scaled formula with 20
                // as its base.
                case "w02_ResidentialBuilding_MFH":
                    if (pBuilding.ResultsParameterBuilding.iNumberOfHeatedNonResidentialZones > 0)
                    {
                        pZone.ResultsParameterZone.fq_el_b = 36.8f * theGEGCorrectionFactor;
                    }
                    else
                    {
                        if (pBuilding.theAdditionalInputLCA.fArea_nrf_heated < 0.1f && theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerErrorAndGetDescriptionFromErrorCode(eventIdsGeneralized.NRFAtHeatedZonesWasNotSet, "QNG_Error_0002", true);
                        }
                        if ((pBuilding.theAdditionalInputLCA.fArea_nrf_heated > 0) && (pZone.ResultsParameterZone.fA_NGF > 0.01f))
                        {
                        pZone.ResultsParameterZone.fq_el_b = 20f * theGEGCorrectionFactor * pBuilding.theAdditionalInputLCA.fArea_nrf_heated / pZone.Geometry.fA_NGF;
                            }
                        }
                    break;

            }

        }
    }
}
