/*
 * Prepares a DIN 18599 building and its reference building for the GEG20 results.
 * DetermineServicesToConsider sets per-zone and building-wide flags for which services count, and
 * may swap a zone's user profile for the simplified non-residential method.
 * RestoreOriginalUserProfiles later writes the stored profile ID back. MarkExtensionZones and
 * AdjustConditioningOfZones set skip and conditioning data that the reference preparation reads.
 * PrepareReferenceBuilding or PrepareReferenceZones then pair each zone with the reference zone of
 * the same object ID and overwrite ventilation, envelope, thermal bridge, lighting and automation
 * settings with reference values. Errors and warnings go to an optional event sink.
 */
using System.Linq;

using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace TalveLio
{
	/// <summary>
	/// Hides this class from COM clients, even when the assembly as a whole is COM-visible.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
	class BuildingPreparationGEG20
    {
		#region atributes:
		/// <summary>
		/// Services supplied by the caller. theEvents receives errors and warnings and is checked
		/// for null before each use, so it may be absent. theIIO clones lighting systems and must
		/// be set whenever PrepareReferenceBuilding handles an extension building.
		/// </summary>
		internal BeldeRen.AdditionalInterfaces theInterfaces;
		#endregion

		#region constructor and destructor:
		/// <summary>
		/// Only keeps the reference; nothing is read from it until one of the methods runs.
		/// </summary>
		public BuildingPreparationGEG20(BeldeRen.AdditionalInterfaces interfaces)
		{
			this.theInterfaces = interfaces;
		}
		#endregion
		#region public methods:

		#region calculation of parameters after calculation in order to give full output without using the WUFI reader:
		
		/// <summary>
		/// Replaces building.ResultsGEG20 with a new object, so flags from an earlier run are
		/// dropped, then dispatches each zone by its type. The zone methods only ever raise the
		/// building-level flags, so each one ends as the OR over all zones. The flags set here are
		/// copied by PrepareReferenceBuilding and the zone preparation methods. The profile ID
		/// stored here is read by RestoreOriginalUserProfiles, so this method must run before
		/// those.
		/// </summary>
		internal void DetermineServicesToConsider(DIN18599DataModel.P0GeneralModel.DIN18599Building building, bool isForBEG21)
		{
			building.ResultsGEG20 = new DIN18599DataModel.EnEV.ResultsGEG20Building();
			// bIsForBEG21 is only raised here and never cleared; when the argument is false, the
			// new results object supplies its value.
			if (isForBEG21) { building.ResultsGEG20.bIsForBEG21 = true; }
			#region initialisation of variables
			DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource enSourceForElectric = building.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy;
			#endregion

			foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
			{
				// The dispatch uses the zone's computed non-residential flag, not the user
				// profile's own flag that AdjustConditioningOfZones tests.
				if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					this.DetermineServicesToConsiderNonResidential(building, tmpZone);
				}
				else
				{
					this.DetermineServicesToConsiderResidential(building, tmpZone);
				}
			}
		}

        /// <summary>
        /// A residential zone that is heated or cooled counts heating, DHW, auxiliary ventilation,
        /// cooling and steam, and excludes lighting. A zone that is neither heated nor cooled keeps
        /// whatever flags it already carries, and the building flags are not touched for it.
        /// </summary>
        private void DetermineServicesToConsiderResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.P0Zone zone)
        {
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                zone.ResultsEnEV13.bConsiderHeating = true;
                building.ResultsGEG20.bConsiderHeating = true;

                zone.ResultsEnEV13.bConsiderDHW = true;
                building.ResultsGEG20.bConsiderDHW = true;

                // Only the zone flag is cleared; the building lighting flag keeps whatever
                // non-residential zones have set.
                zone.ResultsEnEV13.bConsiderLigthing = false;

                zone.ResultsEnEV13.bConsiderAuxVentilation = true;
                building.ResultsGEG20.bConsiderAuxVentilation = true;

                zone.ResultsEnEV13.bConsiderCooling = true;
                building.ResultsGEG20.bConsiderCooling = true;

                zone.ResultsEnEV13.bConsiderSteam = true;
                building.ResultsGEG20.bConsiderSteam = true;
            }
        }

        /// <summary>
        /// Decides each service for one non-residential zone from its user profile and heating
        /// setpoint. Zone flags are set to true or false explicitly, while building flags are only
        /// raised. For a single-zone building that requests it, the method then applies the
        /// simplified method by swapping the zone's user profile for a standard one chosen by
        /// building type.
        /// </summary>
        private void DetermineServicesToConsiderNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.P0Zone zone)
        {
            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile enUserProfile = zone.BoundaryCondition.UserProfile;
            // Without a user profile the zone keeps its current flags. Neither the service tests
            // nor the simplified-method profile swap run for it.
            if (enUserProfile == null)
            {
                return;
            }

            // The service tests run only for heated or cooled zones. Other zones go straight to
            // the profile swap below, which then sees whatever value the building's simplified
            // flag already holds.
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                /// heating:
                if (zone.ResultsParameterZone.ftheta_i_h_setpoint >= 12 && (enUserProfile.fd_op_a / 30) > 4f)
                {
                    // Reached when the setpoint is at least 12 and fd_op_a divided by 30 exceeds
                    // 4. For example, setpoint 20 with fd_op_a 250 gives about 8 and counts
                    // heating. Setpoint 10 fails, and so does fd_op_a 120, because 120/30 is
                    // exactly 4, which is not above 4.
                    zone.ResultsEnEV13.bConsiderHeating = true;
                    building.ResultsGEG20.bConsiderHeating = true;
                }
                else
                {
                    // The zone flag is cleared explicitly, but the building flag is never lowered,
                    // so one qualifying zone keeps building heating on.
                    zone.ResultsEnEV13.bConsiderHeating = false;
                }

                /// cooling:
                if (((enUserProfile.fd_op_a / 30) > 2f) && (enUserProfile.ft_v_op_d > 2f))
                {
                    // Cooling needs fd_op_a/30 above 2 and ft_v_op_d above 2. For example, fd_op_a
                    // 90 gives 3 and with ft_v_op_d 10 it passes, while fd_op_a 60 gives exactly 2
                    // and fails. Steam and auxiliary ventilation below use the same two tests, so
                    // these three zone flags always agree.
                    zone.ResultsEnEV13.bConsiderCooling = true;
                    building.ResultsGEG20.bConsiderCooling = true;
                }
                else
                {
                    zone.ResultsEnEV13.bConsiderCooling = false;
                }

                /// steam:
                if (((enUserProfile.fd_op_a / 30) > 2f) && (enUserProfile.ft_v_op_d > 2f))
                {
                    zone.ResultsEnEV13.bConsiderSteam = true;
                    building.ResultsGEG20.bConsiderSteam = true;
                }
                else
                {
                    zone.ResultsEnEV13.bConsiderSteam = false;
                }

                /// DHW:
                zone.ResultsEnEV13.bConsiderDHW = false;
                // Scans the zone's own DHW demands; the first demand that meets a threshold sets
                // the flag. An external demand above 0.2 counts and ends the scan. An external
                // demand between 0.00001 and 0.2 counts nothing and does not fall through to the
                // other tests. With no external demand, an area-based demand always counts, and a
                // use-based one counts when its approximate value exceeds 0.2.
                foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemand tmpDHWDemand in zone.BoundaryCondition.alDHWDemand)
                {
                    if (tmpDHWDemand.fExternalDHWDemand > 0.00001f) // means the DHW must be supplied from an external DHW-Generator -> therefore the DHW-Generator must be considered!
                    {
                        // Example: 0.5 sets the flag and ends the loop. 0.1 passes the outer test
                        // but not this one, so that demand adds nothing and the scan goes on.
                        if (tmpDHWDemand.fExternalDHWDemand > 0.2f)
                        {
                            zone.ResultsEnEV13.bConsiderDHW = true;
                            building.ResultsGEG20.bConsiderDHW = true;
                            break; // form foreach
                        }
                    }
                    else
                    {
                        if (tmpDHWDemand.enumBasedOn == (short)DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area) // the DHW-demand at the DHW-Outlet must be taken into account!
                        {
                            // This branch does not break, but later iterations can only set the
                            // flag to true again, so the result is the same.
                            zone.ResultsEnEV13.bConsiderDHW = true;
                            building.ResultsGEG20.bConsiderDHW = true;
                        }
                        else
                        {
                            // Use-based demand: an approximate value of 0.3 sets the flag and ends
                            // the scan, while exactly 0.2 does not.
                            if (tmpDHWDemand.ApproxDHWDemand.fValueBasedOnUse > 0.2f)
                            {
                                zone.ResultsEnEV13.bConsiderDHW = true;
                                building.ResultsGEG20.bConsiderDHW = true;
                                break; // form foreach
                            }
                        }
                    }
                }

                // Demands referenced from other zones are consulted only when none of the zone's
                // own demands has already set the flag.
                if (!zone.ResultsEnEV13.bConsiderDHW)
                {
                    foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemandDefinedInAnotherZone tmpDHWDemandDefinedInAnotherZone in zone.BoundaryCondition.alDHWDemandsFromOtherZones)
                    {
                        // A reference to a zone ID the building does not contain is skipped
                        // without a message; GetZone is only called for keys that are present.
                        if (building.Zones.ContainsKey(tmpDHWDemandDefinedInAnotherZone.strZoneIDWhereDemandIsDefined))
                        {
                            DIN18599DataModel.P0GeneralModel.P0Zone tmpZone2 = building.GetZone(tmpDHWDemandDefinedInAnotherZone.strZoneIDWhereDemandIsDefined);
                            DIN18599DataModel.P10BoundaryConditions.P10DHWDemand tmpDHWDemand2 = tmpZone2.BoundaryCondition.GetDHWDemand(tmpDHWDemandDefinedInAnotherZone.strDHWDemandID);
                            
                            // A DHW demand ID that the other zone cannot resolve is likewise
                            // skipped.
                            if(tmpDHWDemand2 != null)
                            {
                                // For a referenced demand, any external demand above 0.002 counts,
                                // a lower threshold than the 0.2 applied to the zone's own
                                // external demands. For example, 0.05 sets the flag here but would
                                // not in the first loop.
                                if (tmpDHWDemand2.fExternalDHWDemand > 0.002)
                                {
                                    zone.ResultsEnEV13.bConsiderDHW = true;
                                    building.ResultsGEG20.bConsiderDHW = true;
                                    break; // form foreach
                                }
                                else
                                {
                                    // A referenced demand without an approximate demand object
                                    // counts nothing, and the scan moves on to the next reference.
                                    if (tmpDHWDemand2.ApproxDHWDemand != null)
                                    {
                                        if (tmpDHWDemand2.ApproxDHWDemand.fValueBasedOnUse > 0.2f)
                                        {
                                            zone.ResultsEnEV13.bConsiderDHW = true;
                                            building.ResultsGEG20.bConsiderDHW = true;
                                            break; // form foreach
                                        }
                                    }
                                }
                            }
                        }
                    }
                }

                // Lighting counts when fE_m is at least 75, fd_op_a/30 exceeds 2 and fd_nutz_a
                // exceeds 2. For example, fE_m 500 with fd_op_a 250 and fd_nutz_a 250 passes,
                // while fE_m 50 fails whatever the other values are.
                if (enUserProfile.fE_m >= 75 && (enUserProfile.fd_op_a / 30f) > 2f && enUserProfile.fd_nutz_a > 2f)
                {
                    zone.ResultsEnEV13.bConsiderLigthing = true;
                    building.ResultsGEG20.bConsiderLigthing = true;
                }
                else
                {
                    zone.ResultsEnEV13.bConsiderLigthing = false;
                }

                // Same two tests as cooling and steam above.
                if (((enUserProfile.fd_op_a / 30) > 2f) && (enUserProfile.ft_v_op_d > 2f))
                {
                    zone.ResultsEnEV13.bConsiderAuxVentilation = true;
                    building.ResultsGEG20.bConsiderAuxVentilation = true;
                }
                else
                {
                    zone.ResultsEnEV13.bConsiderAuxVentilation = false;
                }

                // Cleared for each heated or cooled non-residential zone and then re-evaluated, so
                // the last such zone decides. IsSimplifiedCalculationPossible only returns true
                // for a building with exactly one zone, so in a larger building each such zone
                // raises its warning again and the flag stays false.
                building.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied = false;
                // Attempted only when the input asks for the simplified method; the check itself
                // raises a warning whenever it refuses.
                if (building.InputEnEV.bApplyIfPossibleSimplifiedCalculationForNRBuildings)
                {
                    if (this.IsSimplifiedCalculationPossible(building))
                    {
                        building.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied = true;
                        // Building types not listed in this switch keep the DHW flag computed
                        // above.
                        switch (building.InputEnEV.enumBuildingTypesForSimplifiedCalculation)
                        {
                            case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
                            case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
                            case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
                            case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.WorkshopUpTo1000sm:
                            case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Gym:
                                // because there is DHW always considered, we must say this due to the performed calculation above in this method:
                                zone.ResultsEnEV13.bConsiderDHW = true;
                                building.ResultsGEG20.bConsiderDHW = true;
                                break;

                            default:
                                break;
                        }
                    }
                }
            }

            // Runs for every zone that has a user profile while the building flag is set, whether
            // or not the zone is heated. The original profile ID is stored first so
            // RestoreOriginalUserProfileNonResidential can write it back later; the ID is then
            // replaced by the standard profile for the building type.
            if (building.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied)
            {
                zone.ResultsEnEV13.strUserIDForSimplifiedCalculation = zone.BoundaryCondition.strUserProfileID;

                switch (building.InputEnEV.enumBuildingTypesForSimplifiedCalculation)
                {
                    // All three office building types map to the single office profile.
                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding:
                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithBusiness:
                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u01_Single_Office;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u08_classroom_school;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u11_hotel_room;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.RetailStoreUpTo1000sm:
                        // An fA_NGF above 1000 raises error 0009 when an event sink exists. The
                        // profile is still replaced and processing continues.
                        if (zone.Geometry.fA_NGF > 1000f && this.theInterfaces.theEvents != null)
                        {
                            this.theInterfaces.theEvents.TriggerError(building.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0009", "A_NGF = " + zone.Geometry.fA_NGF.ToString("n2") + "m²", true);
                        }
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u06_retail_store_no_cooling;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.WorkshopUpTo1000sm:
                        // Same area check and error as for the retail store case, followed by the
                        // fine-work hall profile.
                        if (zone.Geometry.fA_NGF > 1000f && this.theInterfaces.theEvents != null)
                        {
                            this.theInterfaces.theEvents.TriggerError(building.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0009", "A_NGF = " + zone.Geometry.fA_NGF.ToString("n2") + "m²", true);
                        }
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u22_3_CommercialAndIndustrialHall_FineWork;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Gym:
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u31_sports_hall;
                        break;

                    case (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.Library:
                        zone.BoundaryCondition.strUserProfileID = new DIN18599DataModel.DIN18599Enumerations.P10StandardUserProfileIDs().u28_library_reading_room;
                        break;

                    // Any building type not listed here, including values outside the enumeration,
                    // raises error 0004 and leaves the profile ID unchanged. The original ID has
                    // already been stored above, so the restore step writes back the same ID.
                    default:
                        if (this.theInterfaces.theEvents != null)
                        {
                            this.theInterfaces.theEvents.TriggerError(building.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0004", "DIN18599Building.InputEnEV.enumBuildingTypesForSimplifiedCalculation", true);
                        }
                        break;
                }

                // Each lighting domain receives the boundary condition's UserProfile as read after
                // the ID change. The same step in the restore method reverses it.
                foreach (DIN18599DataModel.P4Lighting.P4LightingDomain tmpLRef in zone.LightingDomains.Values)
                {
                    tmpLRef.SetUserProfile(zone.BoundaryCondition.UserProfile);
                }
            }
        }

        /// <summary>
        /// Decides whether the simplified non-residential method can run. It returns false with
        /// warning 0001 unless the building has exactly one zone, so an empty building also fails.
        /// It returns false with warning 0002 when that zone's static conditioning ranks above
        /// Only_Heated or its air conditioning ranks above
        /// SimpleACWithHeatExchangersWithoutControls. Both comparisons depend on the numeric order
        /// of the enumeration members. A restaurant office building with fewer than one seat only
        /// produces warning 0003 and still returns true.
        /// </summary>
        private bool IsSimplifiedCalculationPossible(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            if (building.Zones.Count != 1)
            {
                if (this.theInterfaces.theEvents != null)
                {
                    this.theInterfaces.theEvents.TriggerWarning(building.strObjectID, building.strObjectID, building.strName, (short)DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0001");
                }

                return false;
            }

            // Safe only because the count check above guarantees exactly one zone, which is taken
            // from the values.
            DIN18599DataModel.P0GeneralModel.P0Zone tmpZone = building.Zones.Values.OfType<DIN18599DataModel.P0GeneralModel.P0Zone>().First();

            if (tmpZone.enumConditioningByStaticSystems > (short)DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Heated || tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning > DIN18599Enumerations.P2Enums.AirConditioning.SimpleACWithHeatExchangersWithoutControls)
            {
                if (this.theInterfaces.theEvents != null)
                {
                    this.theInterfaces.theEvents.TriggerWarning(building.strObjectID, tmpZone.strObjectID, tmpZone.strName, (short)DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0002");
                }

                return false;
            }

            if (building.InputEnEV.enumBuildingTypesForSimplifiedCalculation == (short)DIN18599Enumerations.EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant)
            {
                if (building.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant < 1)
                {
                    if (this.theInterfaces.theEvents != null)
                    {
                        this.theInterfaces.theEvents.TriggerWarning(building.strObjectID, tmpZone.strObjectID, tmpZone.strName, (short)DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0003");
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Reverses the profile substitution made by DetermineServicesToConsider. It must therefore
        /// run after that method and after any calculation that should use the standard profiles.
        /// Only heated or cooled zones are visited, each dispatched by its type.
        /// </summary>
        internal void RestoreOriginalUserProfiles(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            #region initialisation of variables
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource enSourceForElectric = building.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy;
            #endregion

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                if (!tmpZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.RestoreOriginalUserProfileNonResidential(building, tmpZone);
                    }
                    else
                    {
                        this.RestoreOriginalUserProfileResidential(building, tmpZone);
                    }
                }
            }
        }

        internal void RestoreOriginalUserProfileResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.P0Zone zone)
        {
            if (zone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
            {
                return;
            }
        }

        /// <summary>
        /// Does nothing for zones skipped under the extension rule, or when the simplified method
        /// was not applied to the building. Otherwise it writes the profile ID stored by
        /// DetermineServicesToConsiderNonResidential back into the boundary condition. It then
        /// refreshes the profile of every lighting domain, so lighting uses the original profile
        /// again.
        /// </summary>
        internal void RestoreOriginalUserProfileNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.P0Zone zone)
        {
            if (zone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
            {
                return;
            }

            string str = "";
            if (building.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied)
            {
                str = zone.ResultsEnEV13.strUserIDForSimplifiedCalculation;
                zone.BoundaryCondition.strUserProfileID = zone.ResultsEnEV13.strUserIDForSimplifiedCalculation;
                zone.ResultsEnEV13.strUserIDForSimplifiedCalculation = str;
                foreach (DIN18599DataModel.P4Lighting.P4LightingDomain tmpLightingDomain in zone.LightingDomains.Values)
                {
                    tmpLightingDomain.SetUserProfile(zone.BoundaryCondition.UserProfile);
                }
            }
        }

        /// <summary>
        /// Changes conditioning of input zones before the reference calculation. Zones without a
        /// user profile, or skipped under the extension rule, stay unchanged. A zone with a
        /// residential profile but any static conditioning or any air conditioning is set to heated
        /// only with simple AC. A zone with a non-residential profile and temperature-controlled AC
        /// that includes heating gets static heating added when its room height exceeds 4.
        /// </summary>
        internal void AdjustConditioningOfZones(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            bool blnRes = false;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                // Reset for each zone, so one zone's result does not carry over to the next.
                blnRes = false;
                if (tmpZone.BoundaryCondition.UserProfile != null && !tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {
                    if (!tmpZone.BoundaryCondition.UserProfile.bIsNonResidential)
                    {
                        //letzter Check, falls eine der Bedingungen erfüllt ist, muss trotzdem eine NR-Zone erstellt werden.
                        if (tmpZone.enumConditioningByStaticSystems != (short)DIN18599Enumerations.P2Enums.ConditioningStatic.NotConditionioned)
                        {
                            blnRes = true;
                        }
                        if (tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned)
                        {
                            blnRes = true;
                        }
                        if (!blnRes)
                        {
                            if (tmpZone.enumConditioningByStaticSystems == (short)DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled)
                            {
                                blnRes = true;
                            }
                            if (tmpZone.enumConditioningByStaticSystems == (short)DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)
                            {
                                blnRes = true;
                            }
                        }
                        // Example: a residential-profile zone with static HeatedAndCooled and no
                        // AC becomes Only_Heated with SimpleACWithHeatExchangersWithoutControls. A
                        // zone with neither static conditioning nor AC is left as it is.
                        if (blnRes)
                        {
                            tmpZone.enumConditioningByStaticSystems = (short)DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Heated;
                            tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning = DIN18599Enumerations.P2Enums.AirConditioning.SimpleACWithHeatExchangersWithoutControls;
                        }
                    }
                    else
                    {
                        if (tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction || tmpZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                        {
                            // A stored room height below -0.01 is treated as not given and
                            // replaced by the zone geometry's fh_G. For example, -1 with fh_G 5.5
                            // gives 5.5, which exceeds 4 and adds heating; 3.0 leaves the zone
                            // unchanged.
                            float f = tmpZone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
                            if (f < -0.01f)
                            {
                                f = tmpZone.Geometry.fh_G;
                            }

                            if (f > 4)
                            {
                                // Heating is added while cooling is kept: NotConditionioned
                                // becomes Only_Heated and Only_Cooled becomes HeatedAndCooled.
                                // Zones that are already heated are left alone.
                                if (tmpZone.enumConditioningByStaticSystems == (short)DIN18599Enumerations.P2Enums.ConditioningStatic.NotConditionioned)
                                {
                                    tmpZone.enumConditioningByStaticSystems = (short)DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Heated;
                                }
                                else if (tmpZone.enumConditioningByStaticSystems == (short)DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled)
                                {
                                    tmpZone.enumConditioningByStaticSystems = (short)DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Copies extension-rule markers onto each zone and onto its reference twin with the same
        /// object ID; zones without a twin are ignored. When the building is not an extension case,
        /// every matched pair is unskipped. In an extension case, zones marked as extension are
        /// unskipped and flagged, and all others are skipped. The skip flag set here is read by
        /// AdjustConditioningOfZones, the restore methods and both reference preparation paths.
        /// </summary>
        internal void MarkExtensionZones(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding)
        {
            DIN18599DataModel.P0GeneralModel.P0Zone tmpZone2;

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                tmpZone2 = (DIN18599DataModel.P0GeneralModel.P0Zone)referenceBuilding.GetZone(tmpZone.strObjectID);

                if (tmpZone2 != null)
                {
                    if (building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
                    {
                        if (tmpZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5)
                        {
                            tmpZone.ResultsEnEV13.bIsExtensionZoneAccordingEnEVArticle9Chapter5 = true;
                            tmpZone2.ResultsEnEV13.bIsExtensionZoneAccordingEnEVArticle9Chapter5 = true;
                            tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = false;
                            tmpZone2.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = false;
                            // The twin's ventilation is replaced by the reference system only when
                            // the extension zone renews its ventilation with heat recovery.
                            // Otherwise the skip flag makes the residential preparation methods
                            // leave the twin's ventilation as it is.
                            if (tmpZone.InputForEnEV.bRenewalOfVentilationSystemWithHeatRecovery)
                            {
                                tmpZone.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery = false;
                                tmpZone2.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery = false;
                            }
                            else
                            {
                                tmpZone.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery = true;
                                tmpZone2.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery = true;
                            }
                        }
                        else
                        {
                            // Non-extension zones only receive the skip flag; their extension
                            // marker is not reset here.
                            tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = true;
                            tmpZone2.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = true;
                        }
                    }
                    else
                    {
                        tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = false;
                        tmpZone2.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5 = false;
                    }
                }
            }
        }

        /// <summary>
        /// Puts the reference building into its reference state. It copies the building-level
        /// service flags and converts or clones lighting systems to tabular LED. It creates one
        /// reference lighting system and four lighting controls, prepares each unskipped zone pair
        /// by type, and finally recomputes the supply areas from the input zones.
        /// </summary>
        internal void PrepareReferenceBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, bool applyShadingByBuildings)
        {
            DIN18599DataModel.P0GeneralModel.P0Zone tmpZone2;
            DIN18599DataModel.EnEV.ResultsGEG20Building tmpResults = building.ResultsGEG20;
            DIN18599DataModel.EnEV.ResultsGEG20Building tmpResultsRF = referenceBuilding.ResultsGEG20;
            // The reference building copies these flags rather than deriving its own, so
            // DetermineServicesToConsider must already have run on the input building.
            tmpResultsRF.bConsiderHeating = tmpResults.bConsiderHeating;
            tmpResultsRF.bConsiderCooling = tmpResults.bConsiderCooling;
            tmpResultsRF.bConsiderSteam = tmpResults.bConsiderSteam;
            tmpResultsRF.bConsiderDHW = tmpResults.bConsiderDHW;
            tmpResultsRF.bConsiderLigthing = tmpResults.bConsiderLigthing;
            tmpResultsRF.bConsiderAuxVentilation = tmpResults.bConsiderAuxVentilation;
            tmpResultsRF.bSimplifiedCalculationForNRBuildingsIsApplied = tmpResults.bSimplifiedCalculationForNRBuildingsIsApplied;

            DIN18599DataModel.P4Lighting.P4ArtificialLighting tmpAL;
            DIN18599DataModel.P4Lighting.P4LightingControl pLightingControlWODP_WODLDC;
            DIN18599DataModel.P4Lighting.P4LightingControl pLightingControlWODP_WLDC;
            DIN18599DataModel.P4Lighting.P4LightingControl pLightingControlWPD_WODLDC;
            DIN18599DataModel.P4Lighting.P4LightingControl pLightingControlWPD_WLDC;

            // In an extension case every existing reference lighting system is kept, and a tabular
            // LED copy with the suffix _Extension is added beside it. Otherwise the existing
            // systems themselves are switched to tabular LED.
            if (building.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
            {
                DIN18599DataModel.P4Lighting.P4ArtificialLighting tmpALExtension = null;
                DIN18599DataModel.P0GeneralModel.SOLRETECArrayList alLightngExtensionMustBeAdded = new DIN18599DataModel.P0GeneralModel.SOLRETECArrayList();

                foreach (DIN18599DataModel.P4Lighting.P4ArtificialLighting tmpALExisting in referenceBuilding.ArtificialLightings.Values)
                {
                    // The copy comes from theIIO. A result that is not a P4ArtificialLighting
                    // becomes null through the as-cast and produces no extension copy.
                    tmpALExtension = this.theInterfaces.theIIO.CloneObject(tmpALExisting) as DIN18599DataModel.P4Lighting.P4ArtificialLighting;
                    if (tmpALExtension != null)
                    {
                        tmpALExtension.strObjectID = tmpALExisting.strObjectID + "_Extension";
                        tmpALExtension.strName = tmpALExisting.strName + "_Extension";
                        // The copy is listed before its mode and lamp are set. The list holds the
                        // same object, so those later changes still apply to what is added.
                        alLightngExtensionMustBeAdded.Add(tmpALExtension);

                        tmpALExtension.enumArtificialLightingMode = (short)DIN18599Enumerations.P4Enums.ArtificialLightingMode.Tabular;
						 //set the technology for the geometric extension area to LED:
                        tmpALExtension.enumLamp = (short)DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers;
                    }
                }

                // now we must add the alLightngExtensionMustBeAdded to the lighting-inventory of the reference building:
                foreach (DIN18599DataModel.P4Lighting.P4ArtificialLighting tmpALExtension2 in alLightngExtensionMustBeAdded)
                {
                    // Copies are added only after the enumeration has finished, so
                    // ArtificialLightings is not modified while its Values are being iterated. An
                    // ID that already exists, for example from an earlier call, is not added
                    // twice.
                    if (!referenceBuilding.ArtificialLightings.ContainsKey(tmpALExtension2.strObjectID))
                    {
                        referenceBuilding.ArtificialLightings.Add(tmpALExtension2.strObjectID, tmpALExtension2);
                    }
                }
            }
            else
            {/// das eigentliche RF bekommt nur noch LED's:
                foreach (DIN18599DataModel.P4Lighting.P4ArtificialLighting tmpALExisting in referenceBuilding.ArtificialLightings.Values)
                {
                    tmpALExisting.enumArtificialLightingMode = (short)DIN18599Enumerations.P4Enums.ArtificialLightingMode.Tabular;
                    tmpALExisting.enumLamp = (short)DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers;
                }
            }

            // A single system is created here, and PrepareNonResidentialReferenceZone assigns this
            // same instance to every lighting domain of every non-residential reference zone.
            tmpAL = referenceBuilding.NewArtificialLighting("id_AL_Ref", "Referenz-Beleuchtungssystem gemäß EnEV 09");
            tmpAL.enumArtificialLightingMode = (short)DIN18599Enumerations.P4Enums.ArtificialLightingMode.Tabular;
            tmpAL.enumLamp = (short)DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers;
            tmpAL.enumLigthingType = (short)DIN18599Enumerations.P4Enums.LightingType.DirectIndirect;

            //Create all possible lighting types, depending on the mode the control will be explicitly changed in each lighting domain depending on the alignment with the initial lighting domain
            pLightingControlWODP_WODLDC = referenceBuilding.NewLightingControl("id_LC_Ref_NoPresenceDetection_NoDLDependendControl", "Beleuchtungsregelung gemäß EnEV 13: ohne Präsenzdetektion, keine TL abhängige Steuerung");
            // The four controls cover each combination of presence control (manual or automatic)
            // and daylight control (manual, or dimmed without switch-off).
            // PrepareNonResidentialReferenceZone chooses one per lighting domain from its user
            // profile.
            pLightingControlWODP_WODLDC.enumC_prae_kon = (short)DIN18599Enumerations.P4Enums.PresenceControlType.Manual;
            pLightingControlWODP_WODLDC.enumDaylightDependingControl = (short)DIN18599Enumerations.P4Enums.DaylightDependingControl.Manual;

            pLightingControlWODP_WLDC = referenceBuilding.NewLightingControl("id_LC_Ref_NoPresenceDetection_WithDLDependendControl", "Beleuchtungsregelung gemäß EnEV 13: ohne Präsenzdetektion, TL abhängige Steuerung");
            pLightingControlWODP_WLDC.enumC_prae_kon = (short)DIN18599Enumerations.P4Enums.PresenceControlType.Manual;
            pLightingControlWODP_WLDC.enumDaylightDependingControl = (short)DIN18599Enumerations.P4Enums.DaylightDependingControl.DaylightDependingDimmed_NoSwitchOff_Restarting;

            pLightingControlWPD_WODLDC = referenceBuilding.NewLightingControl("id_LC_Ref_AutoPresenceDetection_NoDLDependendControl", "Beleuchtungsregelung gemäß EnEV 13: automatische Präsenzdetektion, keine TL abhängige Steuerung");
            pLightingControlWPD_WODLDC.enumC_prae_kon = (short)DIN18599Enumerations.P4Enums.PresenceControlType.Automatic;
            pLightingControlWPD_WODLDC.enumDaylightDependingControl = (short)DIN18599Enumerations.P4Enums.DaylightDependingControl.Manual;

            pLightingControlWPD_WLDC = referenceBuilding.NewLightingControl("id_LC_Ref_AutoPresenceDetection_WithDLDependendControl", "Beleuchtungsregelung gemäß EnEV 13: automatische Präsenzdetektion, TL abhängige Steuerung");
            pLightingControlWPD_WLDC.enumC_prae_kon = (short)DIN18599Enumerations.P4Enums.PresenceControlType.Automatic;
            pLightingControlWPD_WLDC.enumDaylightDependingControl = (short)DIN18599Enumerations.P4Enums.DaylightDependingControl.DaylightDependingDimmed_NoSwitchOff_Restarting;

            ///Jede der LichtZonen wird geprüft, sollte die Zone im RF des Gebäudes also im Gebäude berechnet werden, so wird sie jetzt hier bearbeitet.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                // Zones are paired by object ID. Zones missing from the reference building, or
                // skipped under the extension rule, are not prepared.
                tmpZone2 = (DIN18599DataModel.P0GeneralModel.P0Zone)referenceBuilding.GetZone(tmpZone.strObjectID);
                if (tmpZone2 != null && !tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {
                    if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.PrepareNonResidentialReferenceZone(building, referenceBuilding, tmpZone, tmpZone2, tmpAL, pLightingControlWODP_WODLDC, pLightingControlWODP_WLDC, pLightingControlWPD_WODLDC, pLightingControlWPD_WLDC);
                    }
                    else
                    {
                        this.PrepareResidentialReferenceZone(building, referenceBuilding, tmpZone, tmpZone2, applyShadingByBuildings);
                    }
                }
            }

            //Adoption of general key figures of the reference building
            this.AdoptGeneralKeyFigures(building, referenceBuilding);
        }

        /// <summary>
        /// Prepares zone pairs in the same way as PrepareReferenceBuilding, but without copying the
        /// building-level flags, without any lighting changes and without recomputing supply areas.
        /// Non-residential zones go to PrepareNonResidentialZone, which leaves lighting domains
        /// untouched, and residential zones go to PrepareResidentialZone.
        /// </summary>
        internal void PrepareReferenceZones(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, bool applyShadingByBuildings)
        {
            DIN18599DataModel.P0GeneralModel.P0Zone tmpZone2;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                tmpZone2 = (DIN18599DataModel.P0GeneralModel.P0Zone)referenceBuilding.GetZone(tmpZone.strObjectID);
                if (tmpZone2 != null && !tmpZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
                {
                    if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.PrepareNonResidentialZone(building, referenceBuilding, tmpZone, tmpZone2);
                    }
                    else
                    {
                        this.PrepareResidentialZone(building, referenceBuilding, tmpZone, tmpZone2, applyShadingByBuildings);
                    }
                }
            }
        }

		/// <summary>
		/// Adoption of general key figures of the reference building 
		/// </summary>
		/// <param name="building">input building</param>
		/// <param name="referenceBuilding">reference building</param>
		private void AdoptGeneralKeyFigures(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding)
        {
            // The totals are reset first, so repeated calls do not accumulate. Areas come from the
            // input building's zones, not from the reference zones, and rely on
            // ResultsParameterZone values that were already computed. For example, non-residential
            // heated zones of 200 m² with fQ_w_b_d 0.5 and 100 m² with no DHW give a heat supply
            // area of 300 and a DHW supply area of 200.
            referenceBuilding.InputEnEV.GeometryHeatSupply.fA_NGF = 0;
            referenceBuilding.InputEnEV.GeometryDHWSupply.fA_NGF = 0;
            referenceBuilding.InputEnEV.GeometryHeatSupplyResidential.fA_NGF = 0;
            referenceBuilding.InputEnEV.GeometryDHWSupplyResidential.fA_NGF = 0;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone tmpZone in building.Zones.Values)
            {
                if (tmpZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (tmpZone.ResultsParameterZone.IsHeated)
                    {
                        referenceBuilding.InputEnEV.GeometryHeatSupply.fA_NGF += tmpZone.Geometry.fA_NGF;
                    }

                    if (tmpZone.ResultsParameterZone.fQ_w_b_d > 0.0001f)
                    {
                        referenceBuilding.InputEnEV.GeometryDHWSupply.fA_NGF += tmpZone.Geometry.fA_NGF;
                    }
                }
                else
                {
                    if (tmpZone.ResultsParameterZone.IsHeated)
                    {
                        referenceBuilding.InputEnEV.GeometryHeatSupplyResidential.fA_NGF += tmpZone.Geometry.fA_NGF;
                    }

                    // Residential DHW is tested on fQ_w_b.fValue rather than fQ_w_b_d, with the
                    // same 0.0001 threshold.
                    if (tmpZone.ResultsParameterZone.fQ_w_b.fValue > 0.0001f)
                    {
                        referenceBuilding.InputEnEV.GeometryDHWSupplyResidential.fA_NGF += tmpZone.Geometry.fA_NGF;
                    }
                }
            }
        }
        /// <summary>
        /// Puts a residential reference zone into its reference state. It copies the service flags
        /// and, unless the twin is marked to keep it, replaces the ventilation with one exhaust
        /// system. It clears the airtightness design values and makes the zone ventilated. For
        /// heated or cooled zones it sets reference coefficients and thermal bridges, and on
        /// request it sets simplified shading by buildings.
        /// </summary>
        private void PrepareResidentialZone(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, DIN18599DataModel.P0GeneralModel.P0Zone zone, DIN18599DataModel.P0GeneralModel.P0Zone referenceZone, bool applyShadingByBuildings)

        {
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResults = zone.ResultsEnEV13;
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResultsRF = referenceZone.ResultsEnEV13;
            // DHW, lighting and auxiliary ventilation flags are copied for every zone. Heating,
            // cooling and steam are copied only when the input zone is heated or cooled, so other
            // twins keep their existing values.
            referenceZone.ResultsEnEV13.bConsiderDHW = zone.ResultsEnEV13.bConsiderDHW;
            referenceZone.ResultsEnEV13.bConsiderLigthing = zone.ResultsEnEV13.bConsiderLigthing;
            referenceZone.ResultsEnEV13.bConsiderAuxVentilation = zone.ResultsEnEV13.bConsiderAuxVentilation;
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                tmpResultsRF.bConsiderHeating = tmpResults.bConsiderHeating;
                tmpResultsRF.bConsiderCooling = tmpResults.bConsiderCooling;
                tmpResultsRF.bConsiderSteam = tmpResults.bConsiderSteam;
            }//end:!tmpZone.ResultsParameterZone.IsNeitherHeatedNorCooled
            #region residential ventilation systems:
            if (!referenceZone.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery)
            {
                // An air-heating system in the input zone forces heating on for the twin and adds
                // static heating before all domains are replaced below. For example, a twin with
                // Only_Cooled becomes HeatedAndCooled, and one with NotConditionioned becomes
                // Only_Heated.
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVDomain in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    //Prüfung DLK-Vergleich: Zeigt erheblich große Abweichungen!
                    if (tmpRVDomain.enRVSystem == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
                    {
                        tmpResultsRF.bConsiderHeating = true;
                        if (referenceZone.enConditioningByStaticSystems == DIN18599Enumerations.P2Enums.ConditioningStatic.NotConditionioned)
                        {
                            referenceZone.enConditioningByStaticSystems = DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Heated;
                        }
                        if (referenceZone.enConditioningByStaticSystems == DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled)
                        {
                            referenceZone.enConditioningByStaticSystems = DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled;
                        }
                    }
                }

                // All existing domains are removed first, so the loop that follows visits only the
                // single GEGRVDomain just added.
                referenceZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Clear();

                DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVD = referenceZone.ZoneVentilation.AddDomainForMechanicalVentilationForResidentialZone("GEGRVDomain", "GEGRVDomain");
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVDomain in referenceZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    //eigentlich soll in $8 (3) die lüftungstechnische Anlage mit Abluft 0,4 m³/hm² Raum ausgelegt werden. Da Abluft-Systeme nicht wärmeübertragen und TestRef wiederum bedingungsabhängig austauscht, Zulüft aus.
                    tmpRVDomain.fn_mech_ABL_design = 0.4f;
                    tmpRVDomain.fn_mech_ZUL_design = -1f;

                    ///Das Referenzgebäude wird mit mechanischer Abluft-Anlage geplant
                    tmpRVDomain.enRVSystem = DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem;
                }
                //In test-REF oder MECH Defaultrechnung u_mech_ABL(t) und u_mech_ZUL(t) grundsätzlich mit Regelung auf 'dynamisch-bedarfsabhängig' stets außer in Sonderfällen.
                referenceZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending = false;
                // Together with the line above, this means the reference system runs without
                // demand control and with an air transfer device, whatever the input zone had.
                referenceZone.ZoneVentilation.bHasAirTransferDevice = true;
            }//end:!tmpZone2.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery
            #endregion
            #region ventilation:
            // Both airtightness design values are overwritten with -1 for every residential twin,
            // heated or not.
            referenceZone.ZoneVentilation.fn_50_design = -1;
            referenceZone.ZoneVentilation.fq_50_design = -1;

            // A twin that was not ventilated now has a mechanical exhaust system, so it is marked
            // ventilated and given empty result containers. Each mechanical heat transfer
            // coefficient array gets twelve fresh entries, and the zone gets new P3 results. The
            // ventilated-zone count rises once per zone switched, and the flag check stops a
            // second call from counting the same zone again.
            if (!referenceZone.ResultsParameterZone.IsVentilated)
            {
                referenceZone.ResultsParameterZone.IsVentilated = true;
                referenceZone.P2Results.H_V_mech_nutz = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical[12];
                referenceZone.P2Results.H_V_mech_we = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical[12];
                for (short i = 0; i < 12; i++)
                {
                    referenceZone.P2Results.H_V_mech_nutz[i] = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical();
                    referenceZone.P2Results.H_V_mech_we[i] = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical();
                }
                referenceBuilding.ResultsParameterBuilding.NumberOfZonesVentilated += 1;
                referenceZone.P3Results = new DIN18599DataModel.P3AirConditioning.P3ResultsZone();
            }
            #endregion

            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                //Change to LTB and window construction 
                referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.EncounteredLinearAndPointwise;
                // Every construction element and window of the twin uses the reference heat
                // transfer coefficients. Element Rx design values are reset to -1, and solar
                // protection is removed from the windows.
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    tmpConstructionElement.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    tmpConstructionElement.Fx.fRx_design = -1;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                        tmpFenestrationSystem.enumTypeSolarProtection = (short)DIN18599DataModel.P0GeneralModel.P0FenestrationSystem.enumFenestrationSolarProtection.None;
                        tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    }
                }
            }

            //B.3.1.10 (3)
            if (applyShadingByBuildings)
            {
                // Applies to every window of the twin, heated or not, whenever the caller requests
                // shading by buildings.
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumCalculationShadingByBuildings = (short)DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.Simplified;
                    }
                }
            }
        }

        /// <summary>
        /// Performs the same steps as PrepareResidentialZone. This variant is called from
        /// PrepareReferenceBuilding, while PrepareResidentialZone is called from
        /// PrepareReferenceZones, so a change to one normally has to be repeated in the other.
        /// </summary>
        private void PrepareResidentialReferenceZone(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, DIN18599DataModel.P0GeneralModel.P0Zone zone, DIN18599DataModel.P0GeneralModel.P0Zone referenceZone, bool applyShadingByBuildings)
        {
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResults = zone.ResultsEnEV13;
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResultsRF = referenceZone.ResultsEnEV13;
            referenceZone.ResultsEnEV13.bConsiderDHW = zone.ResultsEnEV13.bConsiderDHW;
            referenceZone.ResultsEnEV13.bConsiderLigthing = zone.ResultsEnEV13.bConsiderLigthing;
            referenceZone.ResultsEnEV13.bConsiderAuxVentilation = zone.ResultsEnEV13.bConsiderAuxVentilation;
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                tmpResultsRF.bConsiderHeating = tmpResults.bConsiderHeating;
                tmpResultsRF.bConsiderCooling = tmpResults.bConsiderCooling;
                tmpResultsRF.bConsiderSteam = tmpResults.bConsiderSteam;
            }//end:!tmpZone.ResultsParameterZone.IsNeitherHeatedNorCooled

            #region residential ventilation systems:
            if (!referenceZone.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery)
            {
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVDomain in zone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    ///Prüfung DLK-Vergleich: Zeigt erheblich große Abweichungen!
                    if (tmpRVDomain.enRVSystem == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
                    {
                        tmpResultsRF.bConsiderHeating = true;
                        if (referenceZone.enConditioningByStaticSystems == DIN18599Enumerations.P2Enums.ConditioningStatic.NotConditionioned)
                        {
                            referenceZone.enConditioningByStaticSystems = DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Heated;
                        }
                        if (referenceZone.enConditioningByStaticSystems == DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled)
                        {
                            referenceZone.enConditioningByStaticSystems = DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled;
                        }
                    }
                }
                // As in the sibling method, clearing first leaves only the new GEGRVDomain for the
                // loop below to configure.
                referenceZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Clear();

                DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVD = referenceZone.ZoneVentilation.AddDomainForMechanicalVentilationForResidentialZone("GEGRVDomain", "GEGRVDomain");
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain tmpRVDomain in referenceZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
                {
                    //eigentlich soll in $8 (3) die lüftungstechnische Anlage mit Abluft 0,4 m³/hm² Raum ausgelegt werden. Da Abluft-Systeme nicht wärmeübertragen und TestRef wiederum bedingungsabhängig austauscht, Zulüft aus.
                    tmpRVDomain.fn_mech_ABL_design = 0.4f;
                    tmpRVDomain.fn_mech_ZUL_design = -1f;

                    //Das Referenzgebäude wird mit mechanischer Abluft-Anlage geplant
                    tmpRVDomain.enRVSystem = DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem;
                }
                //In test-REF oder MECH Defaultrechnung u_mech_ABL(t) und u_mech_ZUL(t) grundsätzlich mit Regelung auf 'dynamisch-bedarfsabhängig' stets außer in Sonderfällen.
                referenceZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending = false;
                referenceZone.ZoneVentilation.bHasAirTransferDevice = true;
            }//end:!tmpZone2.ResultsEnEV13.bSkipChangeToReference_VentilationSystemWithHeatRecovery
            #endregion

            #region ventilation:
            referenceZone.ZoneVentilation.fn_50_design = -1;
            referenceZone.ZoneVentilation.fq_50_design = -1;

            // Guarded by IsVentilated, so NumberOfZonesVentilated rises at most once per twin.
            if (!referenceZone.ResultsParameterZone.IsVentilated)
            {
                referenceZone.ResultsParameterZone.IsVentilated = true;
                referenceZone.P2Results.H_V_mech_nutz = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical[12];
                referenceZone.P2Results.H_V_mech_we = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical[12];
                for (short i = 0; i < 12; i++)
                {
                    referenceZone.P2Results.H_V_mech_nutz[i] = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical();
                    referenceZone.P2Results.H_V_mech_we[i] = new DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationMechanical();
                }
                referenceBuilding.ResultsParameterBuilding.NumberOfZonesVentilated += 1;
                referenceZone.P3Results = new DIN18599DataModel.P3AirConditioning.P3ResultsZone();
            }
            #endregion

            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                //Change to LTB and window construction 
                referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.EncounteredLinearAndPointwise;
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    tmpConstructionElement.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    tmpConstructionElement.Fx.fRx_design = -1;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                        tmpFenestrationSystem.enumTypeSolarProtection = (short)DIN18599DataModel.P0GeneralModel.P0FenestrationSystem.enumFenestrationSolarProtection.None;
                        tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    }
                }
            }

            //B.3.1.10 (3)
            if (applyShadingByBuildings)
            {
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumCalculationShadingByBuildings = (short)DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.Simplified;
                    }
                }
            }
        }

        /// <summary>
        /// Puts a non-residential reference zone into its reference state. It copies the service
        /// flags, resets the envelope coefficients, clears the ventilation design values and may
        /// set an occupancy sensor class. It then sets thermal bridge modes, gives every lighting
        /// domain the shared reference lighting system and one of the four shared controls, and
        /// sets automation class 1. The lighting objects come from PrepareReferenceBuilding and are
        /// assigned as references, so all zones point at the same instances.
        /// </summary>
        private void PrepareNonResidentialReferenceZone(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, DIN18599DataModel.P0GeneralModel.P0Zone zone, DIN18599DataModel.P0GeneralModel.P0Zone referenceZone, DIN18599DataModel.P4Lighting.P4ArtificialLighting artificialLighting, DIN18599DataModel.P4Lighting.P4LightingControl controlNoPresenceNoDaylight, DIN18599DataModel.P4Lighting.P4LightingControl controlNoPresenceWithDaylight, DIN18599DataModel.P4Lighting.P4LightingControl controlPresenceNoDaylight, DIN18599DataModel.P4Lighting.P4LightingControl controlPresenceWithDaylight)
        {
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResults = zone.ResultsEnEV13;
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResultsRF = referenceZone.ResultsEnEV13;
            tmpResultsRF.bConsiderAuxVentilation = tmpResults.bConsiderAuxVentilation;

            referenceZone.ResultsEnEV13.bConsiderDHW = zone.ResultsEnEV13.bConsiderDHW;
            referenceZone.ResultsEnEV13.bConsiderLigthing = zone.ResultsEnEV13.bConsiderLigthing;
            referenceZone.ResultsEnEV13.bConsiderAuxVentilation = zone.ResultsEnEV13.bConsiderAuxVentilation;
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                tmpResultsRF.bConsiderHeating = tmpResults.bConsiderHeating;
                tmpResultsRF.bConsiderCooling = tmpResults.bConsiderCooling;
                tmpResultsRF.bConsiderSteam = tmpResults.bConsiderSteam;
            }//end:!tmpZone.ResultsParameterZone.IsNeitherHeatedNorCooled

            #region reset of wall and window heat transfer coefficient
            //Change to LTB and window construction 
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                // This first pass runs only for heated or cooled zones. The thermal bridge block
                // below sets the same coefficient mode again for every zone.
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    tmpConstructionElement.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    tmpConstructionElement.Fx.fRx_design = -1;

                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    }
                }
            }
            #endregion

            #region ventilation and supply with fresh air:
            bool blnUseHeatRecovery = false;

            #region design values and sensor class:
            // When a non-residential ventilation object exists, the user-entered supply and
            // exhaust design flows are replaced by -1.
            if (referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone != null)
            {
                referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design = -1;
                referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design = -1;
            }

            referenceZone.ZoneVentilation.fn_50_design = -1;
            referenceZone.ZoneVentilation.fq_50_design = -1;

            // Only twins with air conditioning and a supply-and-exhaust system get the
            // occupancy-based sensor class, and only for the listed profiles. The profile ID is
            // read from the input zone's user profile, not from the twin.
            if (referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned && referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
            {
                switch (zone.BoundaryCondition.UserProfile.strObjectID)
                {
                    case "u04_meeting_room":
                    case "u08_classroom_school":
                    case "u09_auditorium":
                    case "u13_restaurant":
                    case "u12_canteen":
                    case "u23_spectator_area":
                    case "u24_foyer":
                    case "u35_FitnessRoom":
                    case "u37_ExaminationAndTreatmentRooms":
                    case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                        referenceZone.ZoneVentilation.enSensorClassDemandControlledVentilation = DIN18599DataModel.DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C4_OccupancyControl;
                        break;

                    default:
                        break;
                }
            }
            #endregion
            #endregion

            #region thermal bridge handling:
            // The twin's thermal bridge mode is stored before being overwritten, so curtain walls
            // can keep it. Example: a twin with GeneralSurcharge and a setpoint of 19 or above
            // ends with EncounteredLinearAndPointwise for the zone, EN 10211 for ordinary windows
            // and GeneralSurcharge for curtain walls.
            short shMTB = referenceZone.enumModeThermalBridge;
            //Temperature check in order to prevent collacps of utilization fraction calculation in method Core_L2
            if (zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19)
            {
                referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.GeneralSurcharge;
            }
            else
            {
                referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.EncounteredLinearAndPointwise;
            }
            foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
            {
                tmpConstructionElement.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                {
                    tmpFenestrationSystem.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    tmpFenestrationSystem.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    if (tmpFenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall ||
                        tmpFenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing)
                    {
                        // The window was set to EN 10211 just before this test, so for curtain
                        // walls it always holds, and each curtain wall takes the stored previous
                        // mode.
                        if (tmpFenestrationSystem.enumModeThermalBridge == (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211)
                        {
                            tmpFenestrationSystem.enumModeThermalBridge = shMTB;
                        }
                    }
                }
            }
            #endregion

            bool blflTypeLightingControlWithDLD;
            bool blflTypeLightingControlWithPD;
            //Change Lighting-Parameters to New lamp und Lightning control
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain tmpLightingDomain in referenceZone.LightingDomains.Values)
            {
                blflTypeLightingControlWithDLD = false;
                blflTypeLightingControlWithPD = false;
                // Every domain gets the shared reference lighting system, whatever it used before.
                tmpLightingDomain.ArtificialLighting = artificialLighting;

                // Profiles listed in the first switch get presence detection, those of the second
                // switch's last group daylight-dependent control (the flags are named the other way
                // round, so the branches below cross them); the second switch also sets constant
                // lighting control. Some profiles appear in both.
                switch (tmpLightingDomain.strIDUserProfile)
                {
                    #region daylight depending control:
                    case "u04_meeting_room": // continous control:
                    case "u15_kitchen_prearrangement_storage":
                    case "u16_toilet_sanitary_facilities":
                    case "u17_miscellaneous_lounge":
                    case "u18_auxiliary_spaces":
                    case "u19_circulation_area":
                    case "u21_computer_centre":
                    case "u31_sports_hall":
                        // u04_meeting_room and u31_sports_hall are also in the second switch's
                        // presence-detection group, so both flags end up true for them.
                        blflTypeLightingControlWithDLD = true;
                        break;
                    #endregion

                    default:
                        blflTypeLightingControlWithDLD = false;
                        break;
                }

                // This switch sets constant lighting control for both listed groups and clears it
                // for every other profile. It also decides the value of
                // blflTypeLightingControlWithPD.
                switch (tmpLightingDomain.strIDUserProfile)
                {
                    #region constant lighting control without presence detection:
                    case "u05_counter_area":
                    case "u09_auditorium":
                    case "u10_bed_room":
                    case "u14_kitchen_in_nonresidental_buildings":
                    case "u22_workshop_assembly_production":
                    case "u37_ExaminationAndTreatmentRooms":

                    case "u22_1_CommercialAndIndustrialHall_RoughWork":
                    case "u22_2_CommercialAndIndustrialHall_FineWork":
                    case "u22_3_CommercialAndIndustrialHall_FineWork":
                    case "u22_2_CommercialAndIndustrialHall_MediumWork":

                    case "u40_DoctorsSurgeriesAndTreatmentInstitutions":

                    case "u29_library_freehand":
                    case "u38_SpecialCare":
                    case "u39_CorridorsOfGeneralCareAreas":
                        tmpLightingDomain.bHasConstantLightingControlMode = true;
                        //no PresenceDetection_UseCompleteArtificialLighting according 2.1.4 (2) -> LightingControl nach DIN 18599-10
                        blflTypeLightingControlWithPD = false;
                        break;
                    #endregion

                    #region constant lighting control with presence detection:
                    case "u02_office_small":
                    case "u04_meeting_room":
                    case "u03_office_big":
                    case "u36_Laboratory":
                    case "u08_classroom_school":
                    case "u31_sports_hall":
                    case "u01_Single_Office":
                    case "u12_canteen":
                    case "u28_library_reading_room":
                        tmpLightingDomain.bHasConstantLightingControlMode = true;
                        //LightingControl nach EnEV
                        blflTypeLightingControlWithPD = true;
                        break;
                    #endregion

                    default:
                        tmpLightingDomain.bHasConstantLightingControlMode = false;
                        //LightingControl nach DIN 18599-10
                        blflTypeLightingControlWithPD = false;
                        break;
                }

                //Change to daylight depending control: mode 1 or mode 2 or no DD)
                if (blflTypeLightingControlWithDLD)
                {
                    //Change to presence detection control: mode 1 or mode 2 
                    if (blflTypeLightingControlWithPD)
                    {
                        // Example: u04_meeting_room sets both flags and gets automatic presence
                        // detection with daylight-dimmed control.
                        tmpLightingDomain.LightingControl = controlPresenceWithDaylight;
                    }
                    else
                    {
                        // Example: u18_auxiliary_spaces sets only the first flag and gets
                        // automatic presence detection without daylight control.
                        tmpLightingDomain.LightingControl = controlPresenceNoDaylight;
                    }
                }
                else
                {
                    //Change to presence detection control: mode 1 or mode 2 
                    if (blflTypeLightingControlWithPD)
                    {
                        // Example: u02_office_small sets only the second flag and gets manual
                        // presence control with daylight dimming.
                        tmpLightingDomain.LightingControl = controlNoPresenceWithDaylight;
                    }
                    else
                    {
                        // Example: u09_auditorium sets neither flag and gets manual control for
                        // both, as does any profile listed in neither switch.
                        tmpLightingDomain.LightingControl = controlNoPresenceNoDaylight;
                    }
                }

                //Sofern im Gebäude das Lichtlenkungssystem für Tageslicht als A_TL konstant eingetragen worden ist, so ist auch das Lichtlenkungssystem für A_TL im RF gleichermaßen anzunehmen:
                if (tmpLightingDomain.enumMode == (short)DIN18599Enumerations.P4Enums.OperationMode.A_TLandF_TL_external)
                {
                    // When the zone's configured reference mode is itself A_TLandF_TL_external,
                    // there is nothing to switch to, so error 0010 is raised and the domain keeps
                    // its mode. Otherwise the domain takes the configured mode.
                    if (zone.InputForEnEV.enumLDModeForReferenceBuildingIfA_TLandF_TL_external == (short)DIN18599Enumerations.P4Enums.OperationMode.A_TLandF_TL_external)
                    {
                        if (this.theInterfaces.theEvents != null)
                        {
                            this.theInterfaces.theEvents.TriggerError(building.strObjectID, tmpLightingDomain.strObjectID, tmpLightingDomain.strName, (short)44, "EnEV_Error_0010", "EnEVRelatedInputZones.enumLDModeForReferenceBuildingIfA_TLandF_TL_external", true);
                        }
                    }
                    else
                    {
                        tmpLightingDomain.enumMode = zone.InputForEnEV.enumLDModeForReferenceBuildingIfA_TLandF_TL_external;
                    }
                }

                // Set to 1: there is in TestREF no other room present, set to 1 in order to reset capacity factor
                tmpLightingDomain.enumRoomIndex = 1;
            }

            #region automation factors:
            // Heating and cooling automation classes are set to 1 for every non-residential twin.
            referenceZone.AutomationClassForZone.enumAutomationClassHeating = 1;
            referenceZone.AutomationClassForZone.enumAutomationClassCooling = 1;
            #endregion
        }

        /// <summary>
        /// Non-residential counterpart used by PrepareReferenceZones. It has the same flag copy,
        /// ventilation design reset and sensor class rule as PrepareNonResidentialReferenceZone.
        /// Envelope and thermal bridge changes are made only for heated or cooled zones, and
        /// lighting domains are left untouched.
        /// </summary>
        private void PrepareNonResidentialZone(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P0GeneralModel.DIN18599Building referenceBuilding, DIN18599DataModel.P0GeneralModel.P0Zone zone, DIN18599DataModel.P0GeneralModel.P0Zone referenceZone)
        {
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResults = zone.ResultsEnEV13;
            DIN18599DataModel.EnEV.ResultsEnEV09Zone tmpResultsRF = referenceZone.ResultsEnEV13;
            tmpResultsRF.bConsiderAuxVentilation = tmpResults.bConsiderAuxVentilation; 
            referenceZone.ResultsEnEV13.bConsiderDHW = zone.ResultsEnEV13.bConsiderDHW;
            referenceZone.ResultsEnEV13.bConsiderLigthing = zone.ResultsEnEV13.bConsiderLigthing;
            referenceZone.ResultsEnEV13.bConsiderAuxVentilation = zone.ResultsEnEV13.bConsiderAuxVentilation;
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                tmpResultsRF.bConsiderHeating = tmpResults.bConsiderHeating;
                tmpResultsRF.bConsiderCooling = tmpResults.bConsiderCooling;
                tmpResultsRF.bConsiderSteam = tmpResults.bConsiderSteam;
            }//end:!tmpZone.ResultsParameterZone.IsNeitherHeatedNorCooled

            #region ventilation:
            //Vom Anwender eingetragene Auslegungswerte löschen
            if (referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone != null) // can be used when rebuilding a old project -> there were still all other values defined an only the mecVentNonRes were equal to null!
            {
                referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design = -1;
                referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design = -1;
            }

            referenceZone.ZoneVentilation.fn_50_design = -1;
            referenceZone.ZoneVentilation.fq_50_design = -1;

            //Sofern die Lüftungsanlage eine Anlage für NWG ist, so soll für Schull-/Nach geprüft werden ob IAQ zutrifft. Dazu wird an der
            //Stelle die Sensorklasse auf C-4 initiert:
            if (referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned && referenceZone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
            {
                // Same profile list and sensor class as in PrepareNonResidentialReferenceZone;
                // other profiles keep the twin's existing sensor class.
                switch (zone.BoundaryCondition.UserProfile.strObjectID)
                {
                    case "u04_meeting_room":
                    case "u08_classroom_school":
                    case "u09_auditorium":
                    case "u13_restaurant":
                    case "u12_canteen":
                    case "u23_spectator_area":
                    case "u24_foyer":
                    case "u35_FitnessRoom":
                    case "u37_ExaminationAndTreatmentRooms":
                    case "u40_DoctorsSurgeriesAndTreatmentInstitutions":
                        referenceZone.ZoneVentilation.enSensorClassDemandControlledVentilation = DIN18599DataModel.DIN18599Enumerations.P7Enums.SensorCategoryDemandControlIndoorAirQuality.IDA_C4_OccupancyControl;
                        break;

                    default:
                        break;
                }
            }
            #endregion
            #region thermal bridge handling:
            // The previous mode is kept for curtain walls, as in the reference variant. Here the
            // whole block is skipped for zones that are neither heated nor cooled, so their
            // envelope settings stay as given.
            short shMTB = referenceZone.enumModeThermalBridge;

            //Temperature check in order to prevent collacps of utilization fraction calculation in method Core_L2
            if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                if (zone.ResultsParameterZone.btheta_i_h_setpointIsBelow19)
                {
                    // A setpoint below 19 gets the general surcharge; otherwise linear and point
                    // thermal bridges are counted.
                    referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.GeneralSurcharge;
                }
                else
                {
                    referenceZone.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.EncounteredLinearAndPointwise;
                }

                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement tmpConstructionElement in referenceZone.ConstructionElements.Values)
                {
                    tmpConstructionElement.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                    tmpConstructionElement.Fx.fRx_design = -1;
                    tmpConstructionElement.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                    foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem tmpFenestrationSystem in tmpConstructionElement.FenestrationSystems)
                    {
                        tmpFenestrationSystem.enumUseWhichHeatTransferCoefficient = (short)DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                        tmpFenestrationSystem.enumModeThermalBridge = (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211;
                        if (tmpFenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall ||
                            tmpFenestrationSystem.enumEnEV09FenestrationSystemType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing)
                        {
                            if (tmpFenestrationSystem.enumModeThermalBridge == (short)DIN18599Enumerations.P0Enums.ThermalBridge.CalculatingAccordingEN10211)
                            {
                                tmpFenestrationSystem.enumModeThermalBridge = shMTB;
                            }
                        }
                    }
                }
            }
            #endregion

            //Der Automationsfaktor kann mit in die Protokollausgabe einfließen. Im Referenzzustand soll die Automatisierungsstufe 1 sein.
            referenceZone.AutomationClassForZone.enumAutomationClassHeating = 1;
            referenceZone.AutomationClassForZone.enumAutomationClassCooling = 1;
        }
		#endregion
		#endregion
	}
}
