using System;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using BeldeRen;

namespace DIN18599P1Calculator
{
	/// <summary>
	/// Holds no calculation state of its own beyond the two interface references; every method
	/// reads and writes the building and zone objects passed to it.
	/// </summary>
	public class P1CheckConsistency
	{
		/// <summary>
		/// Supplies the event sink used for the errors and warnings raised here, which is checked
		/// for null before each use so events are optional. It also supplies the method parameters
		/// whose standard energy sources back up failed lookups in GetTheDefaultEnergySources.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;
		internal CalculatorsInterfaces theCalculatorsInterfaces;

		/// <summary>
		/// Both references are stored as given. The constructor is protected internal, so instances
		/// come from this assembly or from derived calculators.
		/// </summary>
		protected internal P1CheckConsistency(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
			theCalculatorsInterfaces = pCalculatorsInterfaces;
		}

		#region preparation

		/// <summary>
		/// Gives every zone a fresh result-parameter object and drops the stored EnEV results, so
		/// values from a previous run or iteration do not carry over. CheckConditioning runs after
		/// the new object is in place, so it starts from the fresh results.
		/// </summary>
		protected internal virtual void ResetResultsBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			pBuilding.ResetBuildingResultObjects();

			foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
			{
				theZone.ResultsParameterZone = new DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter();
				theZone.ResultsEnEV07 = null;
				theZone.ResultsEnEV09 = null;
				theZone.ResultsEnEV13 = null;
				theZone.CheckConditioning(); 
			}
		}


		/// <summary>
		/// Resets the results, takes over the primary energy type and the climatic zone and checks the energy sources of the building.
		/// </summary>
		/// <param name="pBuilding"></param>
		protected internal virtual void PrepareCalculationBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, int pMaxNumberOfIterations)
		{
			// The reset must come first, because the later steps here and the zone preparation
			// write into the recreated result objects.
			ResetResultsBuilding(pBuilding);

			// Starts the calculation status over, using the iteration limit the caller passes in.
			pBuilding.ResultsParameterBuilding.StatusOfCalculation.Reset(pMaxNumberOfIterations);

			GetTypeOfPrimaryEnergy(pBuilding);
			// GetClimaticZone already falls back to a standard climate, so a null below means that
			// lookup also failed.
			GetClimaticZone(pBuilding);

			if (pBuilding.ResultsParameterBuilding.ClimaticZone == null)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, (short)DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0004", true);

                }
				// Returning here leaves the energy source slots and the main use profile of this
				// building unresolved.
				return;
			}

			CheckConsistencyEnergySourcesAndDefaultEnergySources(pBuilding);

			// DetermineOperatingDays reads this profile for zones that borrow the main use's
			// operating times, so this method has to run before the zones are prepared. If the
			// profile is null there, those zones use their own profile instead.
			pBuilding.ResultsParameterBuilding.MainUseUserProfile = pBuilding.GetUserProfile(pBuilding.BuildingParameters.strMainUseUserProfileID);
		}
		
		/// <summary>
		/// Prepares all zones of the building and takes over the values of their user profiles.
		/// </summary>
		/// <param name="pBuilding"></param>
		protected internal virtual void PrepareCalculationZonesAndGetValuesFromUserProfiles(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// The temperature check runs for every zone in its own loop before any zone is handled
			// below, so no zone is processed while another still lacks that check.
			foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
			{
				theZone.CheckIfTemperatureMustBeCalculatedInUncooledZones();
			}

			foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
			{
				foreach (DIN18599DataModel.P6ResidentialVentilation.P6RVDomain theDomain in theZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones)
				{
					// Each residential ventilation domain and the non-residential mechanical
					// ventilation get new, empty result objects for this run.
					theDomain.ResultsParameterRVDomain = new DIN18599DataModel.P6ResidentialVentilation.P6RVDomainResultsParameter();
				}
                theZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation = new DIN18599DataModel.P3AirConditioning.P3ResultsParameterMechanicalVentilationNonResidential();

                // A zone without a user profile is reported as an error but is still processed.
                // The steps below test the profile for null themselves.
                if (theZone.BoundaryCondition.UserProfile == null && theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, theZone.strObjectID, theZone.strName, (short)DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
				}
										
				//without this line, the temperatur will be set to non office buildings for zones, which should be a residential zone e.g. fs_heat =0.18 as the result of this a line in P7
				//here at an position after the line theZone.BoundaryCondition.UserProfile = pBuilding.GetUserProfile(theZone.BoundaryCondition.strUserProfileID);
				if (theZone.BoundaryCondition.UserProfile != null)
				{
					theZone.ResultsParameterZone.bIsNonResidentialZone = theZone.BoundaryCondition.UserProfile.bIsNonResidential;
				}
				
				// Geometry comes before the profile values. CheckZoneGeometry sets fA_B and fV,
				// which DetermineInternalLoadsAndExternalAirFlow divides by, and it branches on
				// the residential flag set just above.
				CheckZoneGeometry(pBuilding, theZone, true);

                // The heating operation modes for operating and non-operating times are copied
                // from the zone input into its results unchanged.
                theZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes = theZone.enumOperationModeHeatingOperatingTimes;
                theZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes = theZone.enumOperationModeHeatingNonOperatingTimes;

                // DeterminePartialHeating receives the whole building because it counts the heated
                // zones of the same kind as this zone.
                DeterminePartialHeating(pBuilding, theZone);
                GetValuesFromUserProfile(pBuilding, theZone);
			}
		}


		#endregion

		/// <summary>
		/// Passes fixed fallback identifiers, one per slot, in the parameter order of
		/// GetTheDefaultEnergySources. The produced thermal heating and cooling slots share one
		/// identifier, and the produced electrical slot and both feed-in slots share another.
		/// Because the method is virtual, a derived calculator can pass other fallbacks.
		/// </summary>
		protected internal virtual void CheckConsistencyEnergySourcesAndDefaultEnergySources(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			GetTheDefaultEnergySources(pBuilding, 
                "id_Electrical", "id_LiquidGas", "id_Environmental", "id_Environmental",
				"id_RenewableElectricalProduced", "id_RenewableElectricalProduced", "id_RenewableElectricalProduced");
		}


		/// <summary>
		/// Resolves seven building-level energy source slots in the results, one block per slot.
		/// The input ID is taken if the building has it and is then checked by category and type. A
		/// slot whose input is missing or fails a check gets the matching fallback ID instead.
		/// </summary>
		protected void GetTheDefaultEnergySources(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, 
			string pStandardEnergySourceIDForElectricalEnergy, string pStandardEnergySourceIDForHeating, 
			string pStandardEnergySourceIDForProducedThermalHeatingEnergy, string pStandardEnergySourceIDForProducedThermalCoolingEnergy, 
			string pStandardEnergySourceIDForProducedElectricalEnergy, string pStandardEnergySourceIDForFeedInPVOrWind, 
			string pStandardEnergySourceIDForFeedInCHP)
		{
            DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource tempEnergySource = null;
			bool GetStandardEnergySource = false;

			#region  some consistency checks

            // Electrical energy must have category Electrical and type In. Either mismatch sets
            // the flag.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy))
			{
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy);
                // If the input ID finds no source, the standard source from the method parameters
                // is looked up, but only for the checks below. The result slot is still assigned
                // from the input ID. Every later block repeats this pattern.
                if (tempEnergySource == null)
                {
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForElectricalEnergy);
                }
                pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy);
                if (tempEnergySource.enumCategory != (short)CategoryEnergySource.Electrical)
                {
					GetStandardEnergySource = true;
				}
				
				if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.In)
				{
					GetStandardEnergySource = true;
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
            
            if (GetStandardEnergySource)
			{
                // The fallback overwrites whatever the lookup from the input ID stored above.
                pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy = pBuilding.GetEnergySource(pStandardEnergySourceIDForElectricalEnergy);

            }

			// The flag is cleared before each slot, so a failure in one slot does not force the
			// fallback on the next.
			GetStandardEnergySource = false;
            // Heating is checked only for type In, with no category check.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForHeating))
			{
		
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForHeating);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForHeating);
				}
                pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForHeating);
                if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.In)
				{
					GetStandardEnergySource = true;
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating = pBuilding.GetEnergySource(pStandardEnergySourceIDForHeating);

            }

			GetStandardEnergySource = false;
            // Produced thermal heating energy must have type Produced.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalHeatingEnergy))
			{
	
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalHeatingEnergy);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForProducedThermalHeatingEnergy);
				}
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalHeatingEnergy);
				if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Produced)
				{
					GetStandardEnergySource = true;
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy = pBuilding.GetEnergySource(pStandardEnergySourceIDForProducedThermalHeatingEnergy);

            }

			GetStandardEnergySource = false;
            // Produced thermal cooling energy gets the same Produced type check as thermal
            // heating.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalCoolingEnergy))
			{
			
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalCoolingEnergy);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForProducedThermalCoolingEnergy);
				}
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalCoolingEnergy = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedThermalCoolingEnergy);
				if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Produced)
				{
					GetStandardEnergySource = true;
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalCoolingEnergy = pBuilding.GetEnergySource(pStandardEnergySourceIDForProducedThermalCoolingEnergy);

            }

			GetStandardEnergySource = false;
            // Produced electrical energy must have category Electrical and type Produced.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForProducedElectricalEnergy))
			{
			
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedElectricalEnergy);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForProducedElectricalEnergy);
				}
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedElectricalEnergy = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForProducedElectricalEnergy);
				if (tempEnergySource.enCategory != CategoryEnergySource.Electrical) 
				{
					GetStandardEnergySource = true;
				}
				if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Produced)
				{
					GetStandardEnergySource = true;
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedElectricalEnergy = pBuilding.GetEnergySource(pStandardEnergySourceIDForProducedElectricalEnergy);

            }

			GetStandardEnergySource = false;
            // The feed-in slots must have category Electrical and type Exported. Unlike the
            // earlier blocks, they skip both assignment and checks when neither lookup finds a
            // source. The flag then stays false, and the slot keeps whatever value it already
            // held.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForFeedInPVOrWind))
			{
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForFeedInPVOrWind);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForFeedInPVOrWind);
				}
				if (tempEnergySource != null)
				{
                    pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInPVOrWind = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForFeedInPVOrWind);
					if (tempEnergySource.enumCategory != (short)CategoryEnergySource.Electrical)
					{
						GetStandardEnergySource = true;
					}
					if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Exported)
					{
						GetStandardEnergySource = true;
					}
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInPVOrWind = pBuilding.GetEnergySource(pStandardEnergySourceIDForFeedInPVOrWind);

            }

			GetStandardEnergySource = false;
            // CHP feed-in follows the same rules and null handling as the PV or wind feed-in
            // above.
            if (pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForFeedInCHP))
			{
				tempEnergySource = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForFeedInCHP);
				if (tempEnergySource == null)
				{
                    tempEnergySource = pBuilding.GetEnergySource(theAdditionalInterfaces.theP1MethodParameters.m_Data.theStandardEnergySources.strStandardEnergySourceForFeedInCHP);
				}
				if (tempEnergySource!=null)
				{
                    pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP = pBuilding.GetEnergySource(pBuilding.BuildingParameters.strEnergySourceIDForFeedInCHP);
					if (tempEnergySource.enumCategory != (short)CategoryEnergySource.Electrical)
					{
						GetStandardEnergySource = true;
					}
					if (tempEnergySource.enTypeOfEnergySource != TypeOfEnergySource.Exported)
					{
						GetStandardEnergySource = true;
					}
				}
			}
			else 
			{
				GetStandardEnergySource = true;
			}
			
			if (GetStandardEnergySource)
			{
                pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP = pBuilding.GetEnergySource(pStandardEnergySourceIDForFeedInCHP);
			}

		
			#endregion
		}

	

		#region preparation

		/// <summary>
		/// The primary energy factor type is copied straight from the building input into the
		/// results.
		/// </summary>
		protected internal virtual void GetTypeOfPrimaryEnergy(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor = pBuilding.BuildingParameters.enTypeOfPrimaryEnergyFactor;
		}

		/// <summary>
		/// Calculates all area and volume sums of the building
		/// </summary>
		/// <param name="pBuilding"></param>
		protected internal void SumUpBuildingGeometry(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// Sums zone areas and volumes into three groups of building totals: all zones, all
			// conditioned zones, and only thermally conditioned zones.
			DIN18599DataModel.P0GeneralModel.P0Geometry thebuilding_geometry = pBuilding.BuildingGeometry;
			DIN18599DataModel.P0GeneralModel.P0BuildingAreaAndVolume thebuilding_areaandvolume = pBuilding.BuildingAreaAndVolume;

			//reinitialisation == required for iterations during the power calc
            thebuilding_geometry.fV_design = 0;
            thebuilding_geometry.fV_e = 0;

            DIN18599DataModel.P0GeneralModel.P0Geometry tempZoneGeometry;
            DIN18599DataModel.P0GeneralModel.Results.P0ZoneResultsParameter tempZoneResults;
            
			// An area is added only when it exceeds 0.0001, so zero or negative entries never
			// change a total. The volumes fV and fV_e are added without that check.
			foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
			{
				tempZoneGeometry = theZone.Geometry;
				// fA_NGF, fA_Wfl and fV are read from the zone results written by
				// CheckZoneGeometry. fA_tot and fV_e come straight from the zone geometry input.
				tempZoneResults = theZone.ResultsParameterZone;
                //DIN V 18599-10:2016-10 13.7 Table 11
                if (tempZoneResults.fA_NGF > 0.0001f)
                    {thebuilding_areaandvolume.AreaVolume_total.fA_NGF += tempZoneResults.fA_NGF;}
				
                if (tempZoneResults.fA_Wfl > 0.0001f)
                    {thebuilding_areaandvolume.AreaVolume_total.fA_Wfl += tempZoneResults.fA_Wfl;}

                if (theZone.Geometry.fA_tot > 0.0001f)
                    {thebuilding_areaandvolume.AreaVolume_total.fA_tot += theZone.Geometry.fA_tot;}

                thebuilding_areaandvolume.AreaVolume_total.fV += tempZoneResults.fV;
                thebuilding_areaandvolume.AreaVolume_total.fV_e += tempZoneGeometry.fV_e;

				//this distinction is necessary, as not heated or cooled or ventilated zones are used as an area for the lighting energy.
				//these zones aren´t however heated, and therefor counting them in the thermal energy would falsify the result
                //DIN V 18599-10:2016-10 13.5.2 Table 8 & 13.5.3 Table 9
                if (theZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					// A zone that is neither heated nor cooled counts toward the conditioned
					// totals only when it has lighting domains or is ventilated. It never counts
					// toward the thermally conditioned totals. Example: an unheated, lit 50 m²
					// zone adds 50 to the total and conditioned NGF but nothing to the thermally
					// conditioned NGF.
					if (theZone.LightingDomains.Count > 0 || theZone.ResultsParameterZone.IsVentilated)
					{
                        if (tempZoneResults.fA_NGF > 0.0001f)
                        {
                            thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_NGF += tempZoneResults.fA_NGF;
                        }

                        if (tempZoneResults.fA_Wfl > 0.0001f)
                        {
                            thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_Wfl += tempZoneResults.fA_Wfl;
                        }

                        if (theZone.Geometry.fA_tot > 0.0001f)
                        {
                            thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_tot += theZone.Geometry.fA_tot;
                        }

                        thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fV += tempZoneResults.fV;
						thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fV_e += tempZoneGeometry.fV_e;

					}
				}
				else
				{
                    // Heated or cooled zones go into both the conditioned and the thermally
                    // conditioned totals.
                    if (tempZoneResults.fA_NGF > 0.0001f)
                    {
                        thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_NGF += tempZoneResults.fA_NGF;
                        thebuilding_areaandvolume.AreaVolume_OnlyThermallyConditioned.fA_NGF += tempZoneResults.fA_NGF;
                    }

                    if (tempZoneResults.fA_Wfl > 0.0001f)
                    {
                        thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_Wfl += tempZoneResults.fA_Wfl;
                        thebuilding_areaandvolume.AreaVolume_OnlyThermallyConditioned.fA_Wfl += tempZoneResults.fA_Wfl;
                    }

                    if (theZone.Geometry.fA_tot > 0.0001f)
                    {
                        thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fA_tot += theZone.Geometry.fA_tot;
                        thebuilding_areaandvolume.AreaVolume_OnlyThermallyConditioned.fA_tot += theZone.Geometry.fA_tot;
                    }

                    thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fV += tempZoneResults.fV;
					thebuilding_areaandvolume.AreaVolume_OnlyThermallyConditioned.fV += tempZoneResults.fV;


					thebuilding_areaandvolume.AreaVolume_AllConditionedZones.fV_e += tempZoneGeometry.fV_e;
					thebuilding_areaandvolume.AreaVolume_OnlyThermallyConditioned.fV_e += tempZoneGeometry.fV_e;
				}
			} //foreach (P0Zone theZone in theBuilding.Zones)
		}


		/// <summary>
		/// Any exception inside this method goes on to the caller, which reports it and stops the
		/// calculation, so no geometry after the failing circuit or unit is used with stale values.
		/// </summary>
		protected internal void ProcessAllBuildingGeometries(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			
			try
			{
				// A building group of -1 counts as unset and is replaced by Group1, for heating
				// and hot water alike.
				short ze_gr_h = pBuilding.BuildingParameters.enumBuildingGroupForHeating;
				short ze_gr_tw = pBuilding.BuildingParameters.enumBuildingGroupForDHW;

                if (ze_gr_h == -1)
                {
                    ze_gr_h = (short)DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup.Group1;
                }

                if (ze_gr_tw == -1)
                {
                    ze_gr_tw = (short)DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup.Group1;
                }
				
				// Running sums over all zones: net floor area, height times area (for the
				// area-weighted mean height), and areas split by residential or non-residential
				// use and by heating or hot water demand.
				float sum_a_ngf = 0;
                float sum_h_a_ngf = 0;		//Height multiplied with reference area
				
				float sum_a_ngf_heat = 0;
                float sum_a_ngf_tw_h = 0;
				
				float sum_a_ngf_heat_residential = 0;
                float sum_a_ngf_tw_nonh = 0;
				
				foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
				{
                    // Every zone adds to these two sums, whether heated or not.
                    sum_a_ngf += theZone.Geometry.fA_NGF;
                    sum_h_a_ngf += theZone.Geometry.fh_G * theZone.Geometry.fA_NGF;

                    // A non-residential zone counts toward the hot water area only when fQ_w_b
                    // already holds a positive yearly demand, so DetermineNetEnergyForDHW has to
                    // run before this method. A residential zone counts toward its hot water area
                    // in any case.
                    if (theZone.ResultsParameterZone.bIsNonResidentialZone)
					{
						if (theZone.ResultsParameterZone.IsHeated)
						{
							sum_a_ngf_heat += theZone.Geometry.fA_NGF;
						}
						if (theZone.ResultsParameterZone.fQ_w_b.fValue > 0)
						{
							sum_a_ngf_tw_h += theZone.Geometry.fA_NGF;
						}
					}
					else
					{
						if (theZone.ResultsParameterZone.IsHeated)
						{
							sum_a_ngf_heat_residential += theZone.Geometry.fA_NGF;
						}
						sum_a_ngf_tw_nonh += theZone.Geometry.fA_NGF;
					}
				}

				//brutto volume / reference area
				float mean_h = sum_h_a_ngf / sum_a_ngf;

                // The whole-building geometry gets the mean height, while the supply geometries
                // below keep the building's own fh_G. Each call changes nothing unless the target
                // geometry is marked for the simplified approach.
                ProcessSimplifiedGeometryP1(pBuilding, pBuilding.BuildingGeometry, sum_a_ngf, mean_h, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                ProcessSimplifiedGeometryP1(pBuilding, pBuilding.InputEnEV.GeometryHeatSupply, sum_a_ngf_heat, pBuilding.BuildingGeometry.fh_G, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                ProcessSimplifiedGeometryP1(pBuilding, pBuilding.InputEnEV.GeometryHeatSupplyResidential, sum_a_ngf_heat_residential, pBuilding.BuildingGeometry.fh_G, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
				
				// The hot water geometries are derived only when the matching area is positive.
				// They pass true, so the hot water row of the tables is used together with the hot
				// water building group.
				if (sum_a_ngf_tw_h > 0)
				{
                    ProcessSimplifiedGeometryP1(pBuilding, pBuilding.InputEnEV.GeometryDHWSupply, sum_a_ngf_tw_h, pBuilding.BuildingGeometry.fh_G, pBuilding.BuildingGeometry.sn_G, ze_gr_tw, true);
                }

				if (sum_a_ngf_tw_nonh > 0)
				{
                    ProcessSimplifiedGeometryP1(pBuilding, pBuilding.InputEnEV.GeometryDHWSupplyResidential, sum_a_ngf_tw_nonh, pBuilding.BuildingGeometry.fh_G, pBuilding.BuildingGeometry.sn_G, ze_gr_tw, true);
                }

				// Netze
				foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit circ in pBuilding.CircuitHeatWater.Values)
				{
					// For each heating circuit, only the zones its emissions serve count.
					// temp_zones stops a zone linked by several emissions from being added twice.
					// Example: two emissions in the same 80 m² zone add 80 m², not 160 m².
					float sum_a_ngf_netz = 0.0f;
                    float sum_h_a_ngf_netz = 0.0f;		//Height multiplied with reference area
					
					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent theemission in circ.Emissions)
					{
						DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
						
						if (!temp_zones.Contains(theEmissionZone))
						{
							sum_a_ngf_netz += theEmissionZone.Geometry.fA_NGF;
                            sum_h_a_ngf_netz += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
							temp_zones.Add(theEmissionZone);
						}
					}
					
					// A circuit without served area keeps its geometry unchanged. Otherwise the
					// circuit either copies the building geometry with its own area and mean
					// height (bAdoptGeometry) or is rebuilt by the simplified approach.
					if (sum_a_ngf_netz > 0)
					{
						//get geometry from the data model
						//used e.g. if generator and circuit geometry is define in them and tehrefor this information isn´t required fromt he building parameters
						if (circ.bAdoptGeometry)
						{
                            // The circuit takes the building's length, width and floor counts, but
                            // its own served area and area-weighted mean height.
                            AdoptGeometry(circ.Geometry, pBuilding.BuildingGeometry, sum_a_ngf_netz, sum_h_a_ngf_netz / sum_a_ngf_netz);
						}
                        else if (circ.Geometry.bGetLandBFromSimplificationP1)
                        {
                            ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_netz, sum_h_a_ngf_netz / sum_a_ngf_netz, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        } //if (circ.Geometry.bGetLandBFromSimplificationP1)
					} //if (sum_a_ngf_netz > 0)

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatDistribution vert in circ.Distributions)
					{
						// A distribution with no design building group takes the building's
						// heating group. Otherwise its design group is copied into the group in
						// use.
						if (vert.enBuildingGroup_design == BuildingGroup.Undefined)
						{
								vert.enumBuildingGroup = ze_gr_h;
						}
						else
						{
							vert.enBuildingGroup = vert.enBuildingGroup_design;	  
						}

						// Pipes and pumps that adopt geometry copy the circuit geometry, so the
						// circuit has to be finished above before this loop runs.
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent p in vert.Pipes)
						{
							if (p.bAdoptGeometry)
							{
								AdoptGeometry(p.Geometry, circ.Geometry, null, null);
							}
						}

						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in vert.Pumps)
						{
							if (pump.bAdoptGeometry)
							{
								AdoptGeometry(pump.Geometry, circ.Geometry, null, null);
							}
						}

					} //foreach (P5HeatDistribution distribution in circ.Distributions)
				}//foreach (P5HeatWaterCircuit circ in pBuilding.CircuitHeatWater.Values)

				// Erzeuger
				foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit generator in pBuilding.UnitHeating.Values)
				{
					float sum_a_ngf_generator = 0.0f;
                    float sum_h_a_ngf_generator = 0.0f;		//Height multiplied with reference area

					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

					// A heat generation unit takes its area from the distinct zones served by all
					// circuits linked to it through UnitCircuitInterrelation. A zone served by two
					// of its circuits counts once.
					DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit[] circuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatWater(generator.strObjectID);
					
					foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit circ in circuits)
					{
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatEmissionComponent theemission in circ.Emissions)
						{
							DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
                            if (!temp_zones.Contains(theEmissionZone))
                            {
                                temp_zones.Add(theEmissionZone);
                                sum_a_ngf_generator += theEmissionZone.Geometry.fA_NGF;
                                sum_h_a_ngf_generator += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
                            }
						}
					}
					if (sum_a_ngf_generator > 0)
					{
						if (generator.bAdoptGeometry)
						{
							//when all sorts of different systems are used together, then there would be an mixture between the systems, which would falsify the result
                            AdoptGeometry(generator.Geometry, pBuilding.BuildingGeometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator);
                        }
						else if (generator.Geometry.bGetLandBFromSimplificationP1)
						{
                            ProcessSimplifiedGeometryP1(pBuilding, generator.Geometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        }
					}

					// Storages, biomass and solar generators, and storage-side pumps and pipes
					// copy the unit geometry only after it has been set above.
					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent storage in generator.Storage)
					{
						if (storage.bAdoptGeometry)
						{
							AdoptGeometry(storage.Geometry, generator.Geometry, null, null);
						}
					}

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent theGenerator in generator.Generators)
					{
						// Only these two generator types are cast and may adopt geometry. Other
						// generator types are left untouched.
						if (theGenerator.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P5Enums.HeatGeneratorType.Biomass_Manually)
						{
							DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyComponent temp_generator = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyComponent)theGenerator;
							if (temp_generator.bAdoptGeometry)
							{
								AdoptGeometry(temp_generator.Geometry, generator.Geometry, null, null);
							}
						}
                        if (theGenerator.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P5Enums.HeatGeneratorType.SolarThermalCollector)
                        {
                            DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent temp_generatorSolar = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)theGenerator;
                            if (temp_generatorSolar.bAdoptGeometry)
                            {
                                AdoptGeometry(temp_generatorSolar.Geometry, generator.Geometry, null, null);
                            }
                        }
                    }

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58Distribution theDistribution in generator.StorageDistribution)
					{
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in theDistribution.Pumps)
						{
							if (pump.bAdoptGeometry)
							{
								AdoptGeometry(pump.Geometry, generator.Geometry, null, null);
							}
						}

						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipeWP in theDistribution.Pipes)
						{
							if (pipeWP.bAdoptGeometry)
							{
								AdoptGeometry(pipeWP.Geometry, generator.Geometry, null, null);
							}
						}
					}

                    // Air conditioning heat circuits linked to this unit either copy the unit
                    // geometry or are simplified with the unit's own area sums. They then pass
                    // geometry on to their pumps and pipes.
                    DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit[] circutisForAC;
                    circutisForAC = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatWaterForAC(generator.strObjectID);
                    foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit circ in circutisForAC)
                    {
                        if (circ.bAdoptGeometry)
                        {
                            AdoptGeometry(circ.Geometry, generator.Geometry, null, null);
                        }
                        else if (circ.Geometry.bGetLandBFromSimplificationP1 && sum_a_ngf_generator > 0)
                        {
                            // This is skipped when the generator has no linked area, so the sums
                            // never give 0/0 here.
                            ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        }

                        foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatDistribution theDistribution in circ.Distributions)
                        {
							
                                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in theDistribution.Pumps)
                                {
                                    if (pump.bAdoptGeometry)
                                    {
                                        AdoptGeometry(pump.Geometry, circ.Geometry, null, null);
                                    }
                                }

                                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in theDistribution.Pipes)
                                {
                                    if (pipe.bAdoptGeometry)
                                    {
                                        AdoptGeometry(pipe.Geometry, generator.Geometry, null, null);
                                    }
                                }
                        }

                    }
				}//foreach (P5HeatGenerationUnit generator in pBuilding.UnitHeating.Values)


				// WW-Netz
				foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit circ in pBuilding.CircuitDHW.Values)
				{
					// Hot water circuits follow the heating circuit pattern, but they use the hot
					// water building group and the hot water row in the simplified approach.
					float sum_a_ngf_netz = 0;
                    float sum_h_a_ngf_netz = 0;		//Height multiplied with reference area
					
					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmissionComponent theemission in circ.Emissions)
					{
						DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
						
						if (!temp_zones.Contains(theEmissionZone))
						{
							sum_a_ngf_netz += theEmissionZone.Geometry.fA_NGF;
                            sum_h_a_ngf_netz += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
							temp_zones.Add(theEmissionZone);
						}
					}
					if (sum_a_ngf_netz > 0)
					{
						if (circ.bAdoptGeometry)
						{
                            AdoptGeometry(circ.Geometry, pBuilding.BuildingGeometry, sum_a_ngf_netz, sum_h_a_ngf_netz / sum_a_ngf_netz);
                        }
						else if (circ.Geometry.bGetLandBFromSimplificationP1)
						{
							ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_netz, sum_h_a_ngf_netz / sum_a_ngf_netz, pBuilding.BuildingGeometry.sn_G, ze_gr_tw, true);
						}
					}

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution vert in circ.Distributions)
					{
						// Hot water distributions without a design group take the hot water
						// building group.
						if (vert.enBuildingGroup_design == BuildingGroup.Undefined)
						{
							vert.enumBuildingGroup = ze_gr_tw;
                        }
						else
						{
							vert.enBuildingGroup = vert.enBuildingGroup_design;	  
						}

						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in vert.Pipes)
						{
							if (pipe.bAdoptGeometry)
							{
                                AdoptGeometry(pipe.Geometry, circ.Geometry, null, null);
                            }
						}

						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in vert.Pumps)
						{
							if (pump.bAdoptGeometry)
							{
								AdoptGeometry(pump.Geometry, circ.Geometry, null, null);
							}
						}
					}

				}//foreach (P8DHWCircuit circ in pBuilding.CircuitDHW.Values)

				// WW-Erzeuger
				foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit generator in pBuilding.UnitDHW.Values)
				{
					// Hot water units sum the distinct zones of all linked hot water circuits, the
					// same way heating units do.
					float sum_a_ngf_generator = 0.0f;
                    float sum_h_a_ngf_generator = 0.0f;		//Height multiplied with reference area

					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

					DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit[] circuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsDHW(generator.strObjectID);
					foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit circ in circuits)
					{
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWEmissionComponent theemission in circ.Emissions)
						{
							DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
                            if (!temp_zones.Contains(theEmissionZone))
                            {
                                temp_zones.Add(theEmissionZone);
                                sum_a_ngf_generator += theEmissionZone.Geometry.fA_NGF;
                                sum_h_a_ngf_generator += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
                            }
						}

					}

					if (sum_a_ngf_generator > 0)
					{
						if (generator.bAdoptGeometry)
						{
							AdoptGeometry(generator.Geometry, pBuilding.BuildingGeometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator);
						}
						else if (generator.Geometry.bGetLandBFromSimplificationP1)
						{
							ProcessSimplifiedGeometryP1(pBuilding, generator.Geometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator, pBuilding.BuildingGeometry.sn_G, ze_gr_tw, true);
						}
					}

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent storage in generator.Storage)
					{
						if (storage.bAdoptGeometry)
						{
							AdoptGeometry(storage.Geometry, generator.Geometry, null, null);
						}
					}

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent theGenerator in generator.Generators)
					{
						if (theGenerator.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P5Enums.HeatGeneratorType.Biomass_Manually)
						{
							DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyComponent temp_generator = (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorBiomassManuallyComponent)theGenerator;
							if (temp_generator.bAdoptGeometry)
							{
								AdoptGeometry(temp_generator.Geometry, generator.Geometry, null, null);
							}
                        }
						
						if (theGenerator.enumGenerationType == (short)DIN18599DataModel.DIN18599Enumerations.P5Enums.HeatGeneratorType.SolarThermalCollector)
						{
							DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent temp_generator = (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)theGenerator;
							if (temp_generator.bAdoptGeometry)
							{
								AdoptGeometry(temp_generator.Geometry, generator.Geometry, null, null);
							}
						}
					}

					foreach (DIN18599DataModel.P58HeatingDHWSystems.P58Distribution theDistribution in generator.StorageDistribution)
					{
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent pump in theDistribution.Pumps)
						{
							if (pump.bAdoptGeometry)
							{
                                AdoptGeometry(pump.Geometry, generator.Geometry, null, null);
							}
						}
						foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipeWP in theDistribution.Pipes)
						{
							if (pipeWP.bAdoptGeometry)
							{
								AdoptGeometry(pipeWP.Geometry, generator.Geometry, null, null);
							}
						}
					}
				}//foreach (P0GenerationUnit generator in pBuilding.UnitDHW.Values)

                // heat air circuits
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit circ in pBuilding.CircuitHeatAirRV.Values)
                {
                    // Heat-air circuits skip emissions whose linked zone is not found in the
                    // building. The circuit then either copies the building geometry with its
                    // served area and mean height or is simplified with the heating group.
                    float sum_a_ngf_circ = 0.0f;
                    float sum_h_a_ngf_circ = 0.0f;		//Height multiplied with reference area

                    System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

                    foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmissionComponent theemission in circ.Emissions)
                    {
                        DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
						if (theEmissionZone == null)
						{
							continue;
						}
                        if (!temp_zones.Contains(theEmissionZone))
                        {
                            sum_a_ngf_circ += theEmissionZone.Geometry.fA_NGF;
                            sum_h_a_ngf_circ += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
                            temp_zones.Add(theEmissionZone);
                        }
                    }

                    if (circ.bAdoptGeometry)
                    {
                        AdoptGeometry(circ.Geometry, pBuilding.BuildingGeometry, sum_a_ngf_circ, sum_h_a_ngf_circ / sum_a_ngf_circ);
                    }
                    else if (circ.Geometry.bGetLandBFromSimplificationP1)
                    {
                        // Uses the heating group with the default substituted above for an
                        // unset value of -1.
                        ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_circ, sum_h_a_ngf_circ / sum_a_ngf_circ, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                    }
                }

                // KNG
                foreach (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit circ in pBuilding.CircuitColdWater.Values)
                {
                    // Cold water circuits have no bAdoptGeometry branch. They are only simplified,
                    // and only when their served area is positive.
                    float sum_a_ngf_netz = 0.0f;
                    float sum_h_a_ngf_netz = 0.0f;		//Height multiplied with reference area
					
					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

                    foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent theemission in circ.Emissions)
                    {
                        DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
						
						if (!temp_zones.Contains(theEmissionZone))
						{
							sum_a_ngf_netz += theEmissionZone.Geometry.fA_NGF;
                            sum_h_a_ngf_netz += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
							temp_zones.Add(theEmissionZone);
						}
					}
					if (sum_a_ngf_netz > 0)
                    {
                        if (circ.Geometry.bGetLandBFromSimplificationP1)
                        {
                            ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_netz, sum_h_a_ngf_netz / sum_a_ngf_netz, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        } //if (circ.Geometry.bGetLandBFromSimplificationP1)
					} //if (sum_a_ngf_netz > 0)

					foreach (DIN18599DataModel.P7Cooling.P7ColdWaterDistribution vert in circ.Distributions)
					{
						// In cold water distributions, only the pumps adopt the circuit geometry.
						foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in vert.Pumps)
						{
							if (pump.bAdoptGeometry)
							{
								AdoptGeometry(pump.Geometry, circ.Geometry, null, null);
							}
						}

					} //foreach (P7ColdWaterDistribution distribution in circ.Distributions)
                }//foreach (P7ColdWaterCircuit circ in pBuilding.CircuitColdWater.Values)

				// KKE
				foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit kkalt in pBuilding.UnitCooling.Values)
				{
					// Cooling units sum the distinct zones of their linked cold water circuits.
					// Primary and recooling circuit pumps may then copy the unit geometry.
					float sum_a_ngf_kkalt = 0.0f;
                    float sum_h_a_ngf_kkalt = 0.0f;		//Height multiplied with reference area

					System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

					DIN18599DataModel.P7Cooling.P7ColdWaterCircuit[] circuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsColdWater(kkalt.strObjectID);
					
					foreach (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit circ in circuits)
					{
						foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent theemission in circ.Emissions)
						{
							DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
                            if (!temp_zones.Contains(theEmissionZone))
                            {
                                temp_zones.Add(theEmissionZone);
                                sum_a_ngf_kkalt += theEmissionZone.Geometry.fA_NGF;
                                sum_h_a_ngf_kkalt += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
                            }
						}
					}
					if (sum_a_ngf_kkalt > 0)
					{
						if (kkalt.Geometry.bGetLandBFromSimplificationP1)
						{
                            ProcessSimplifiedGeometryP1(pBuilding, kkalt.Geometry, sum_a_ngf_kkalt, sum_h_a_ngf_kkalt / sum_a_ngf_kkalt, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        }
					}

					foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in kkalt.PrimaryCircuitPumps)
					{
						if (pump.bAdoptGeometry)
						{
							AdoptGeometry(pump.Geometry, kkalt.Geometry, null, null);
						}
					}
					foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in kkalt.RecoolingCircuitPumps)
					{
						if (pump.bAdoptGeometry)
						{
                            AdoptGeometry(pump.Geometry, kkalt.Geometry, null, null);
                        }
					}
				}//foreach (P7ColdGenerationUnit kkalt in pBuilding.UnitCooling.Values)

                // Air conditioning
                foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit generator in pBuilding.UnitAC.Values)
                {
                    // Air conditioning units take their area from the distinct zones served by
                    // their linked air circuits.
                    float sum_a_ngf_generator = 0.0f;
                    float sum_h_a_ngf_generator = 0.0f;		//Height multiplied with reference area

                    System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone> temp_zones = new System.Collections.Generic.List<DIN18599DataModel.P0GeneralModel.P0Zone>(0);

                    DIN18599DataModel.P7Cooling.P7AirCircuit[] circuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsAir(generator.strObjectID);
                    foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circ in circuits)
                    {
                        foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent theemission in circ.Emissions)
                        {
                            DIN18599DataModel.P0GeneralModel.P0Zone theEmissionZone = pBuilding.GetZone(theemission.strIDLink);
                            if (!temp_zones.Contains(theEmissionZone))
                            {
                                temp_zones.Add(theEmissionZone);
                                sum_a_ngf_generator += theEmissionZone.Geometry.fA_NGF;
                                sum_h_a_ngf_generator += theEmissionZone.Geometry.fh_G * theEmissionZone.Geometry.fA_NGF;
                            }
                        }

                    }

                    if (sum_a_ngf_generator > 0)
                    {
                        //accdording to ISO this cannot be used as there is nor circuit, but this line was historically added because
                        //for residential buildings there are some issues with circuits for ACC
                        if (generator.Geometry.bGetLandBFromSimplificationP1)
                        {
                            ProcessSimplifiedGeometryP1(pBuilding, generator.Geometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        }
                    }

                    // The humidifier and the heat recovery are optional, so their pumps are
                    // visited only when that part exists.
                    if (generator.WaterMoistener != null)
                    {
                        foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in generator.WaterMoistener.Pumps)
                        {
                            if (pump.bAdoptGeometry)
                            {
                                AdoptGeometry(pump.Geometry, generator.Geometry, null, null);
                            }
                        }
                    }

                    if (generator.HeatRecovery != null)
                    {
                        foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in generator.HeatRecovery.Pumps)
                        {
                            if (pump.bAdoptGeometry)
                            {
                                AdoptGeometry(pump.Geometry, generator.Geometry, null, null);
                            }
                        }
                    }

                    DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit[] circutisForAC;

                    // Cold water circuits for air conditioning copy the unit geometry when
                    // bAdoptUnitGeometry is set, and otherwise may be simplified with the unit's
                    // sums. Their pumps then copy the circuit geometry.
                    circutisForAC = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsColdWaterForAC(generator.strObjectID);
                    foreach (DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit circ in circutisForAC)
                    {
                        if (circ.bAdoptUnitGeometry)
                        {
                            AdoptGeometry(circ.Geometry, generator.Geometry, null, null);
                        }
                        else if (circ.Geometry.bGetLandBFromSimplificationP1)
                        {
                            ProcessSimplifiedGeometryP1(pBuilding, circ.Geometry, sum_a_ngf_generator, sum_h_a_ngf_generator / sum_a_ngf_generator, pBuilding.BuildingGeometry.sn_G, ze_gr_h, false);
                        }

                        foreach (DIN18599DataModel.P7Cooling.P7DistributionWithPump theDistribution in circ.Distributions)
                        {
                            foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pump in theDistribution.Pumps)
                            {
                                if (pump.bAdoptGeometry)
                                {
                                    AdoptGeometry(pump.Geometry, circ.Geometry, null, null);
                                }
                            }
                        }
                    }
                }
                //foreach (P7ACSystemUnit generator in pBuilding.UnitAC.Values)
			}
			catch (Exception)
			{
				throw;
			}

		}//ProcessAllBuildingGeometries(DIN18599Building pBuilding)


		/// <summary>
		/// Derives length and width from floor area, floor count and a factor pair taken from the
		/// tables: fL = sqrt(A_NGF / n_G / ft) and fB = fL times the width factor. Example with row
		/// 0 and column 0: A_NGF 1000 and n_G 2 give sqrt(1000 / 2 / 0.392) = 35.71, and fB = 35.71
		/// * 0.31 = 11.07. The area, height and floor count passed in are stored as given.
		/// </summary>
		public void ProcessSimplifiedGeometryP1(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, float fA_NGF, float pfh_G, short psn_G, int sBuildingGroup, bool pbDHW)
		{
			// Geometries not marked for the simplified approach keep their entered values; none of
			// the fields below is touched.
			if (pGeometry.bGetLandBFromSimplificationP1 == false)
			{
				return;
			}

			int iWarmColumn = 0;
			if (pbDHW)
			{
				iWarmColumn = 1;
			}

			// The row is 0 for heating and 1 for hot water, and the column is the building group,
			// which must lie from 0 to 4. For hot water, groups above 4 are shifted down by 4.
			// Example: group 6 uses column 2.
			if (pbDHW && sBuildingGroup > 4)
			{
				sBuildingGroup = sBuildingGroup - 4;
			}

			// Each table has one row for heating and one for hot water, with one factor per
			// building group column.
			float[,] fSimpleBL = new float[2, 5] {
				{ 0.31f, 0.27f, 0.37f, 0.41f, 0.24f }, { 0.22f, 0.33f, 0.43f, 0.22f, 1.0f}};

			float[,] fSimpleL2B = new float[2, 5] {
				{ 0.392f, 0.325f, 0.407f, 0.439f, 0.275f }, { 0.277f, 0.391f, 0.484f, 0.235f, 1.0f}};

			// ft and fSimpleL are read from the same row and column of the two tables.
			float ft = fSimpleL2B[iWarmColumn, sBuildingGroup];

			float fSimpleL = fSimpleBL[iWarmColumn, sBuildingGroup];

			pGeometry.fA_NGF = fA_NGF;
			pGeometry.fh_G = pfh_G;
			pGeometry.sn_G = psn_G;
			// n_G is the psn_G just stored; a floor count of 0 makes the float quotient infinite.
			pGeometry.fL = (float)System.Math.Sqrt(fA_NGF / pGeometry.sn_G / ft);
			pGeometry.fB = pGeometry.fL * fSimpleL;
		}
										
		/// <summary>
		/// Copies width, length, height and both floor counts from the source geometry, then lets
		/// an optional height and area override the copied values. With both left null, the new
		/// geometry matches the source in these six fields. Calls that copy from the building
		/// geometry pass area and mean height; components copying their circuit or unit pass
		/// neither.
		/// </summary>
		protected internal void AdoptGeometry(DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry_new, DIN18599DataModel.P0GeneralModel.P0Geometry pGeometry, float? fA_NGF = null, float? fHeight = null)
		{
            pGeometry_new.fB = pGeometry.fB;
            pGeometry_new.fL = pGeometry.fL;
            pGeometry_new.fh_G = pGeometry.fh_G;
            pGeometry_new.sn_G = pGeometry.sn_G;
            pGeometry_new.sn_we = pGeometry.sn_we;

            // The overrides are applied after the plain copy, so a value that is given wins over
            // the source's value.
            if (fHeight != null)
            { pGeometry_new.fh_G = (float)fHeight; }
            else
            { pGeometry_new.fh_G = pGeometry.fh_G; }

            if (fA_NGF != null)
            { pGeometry_new.fA_NGF = (float)fA_NGF; }
            else
            { pGeometry_new.fA_NGF = pGeometry.fA_NGF; }
		}
        #endregion
        #region usual checks

        /// <summary>
        /// Rebuilds each zone's list of air-circuit emissions. All lists are cleared first, so
        /// repeated calls do not pile up entries. Then every emission of every air circuit is added
        /// to the zone it links to.
        /// </summary>
        protected internal virtual void CheckConsistencyAndCheckRelations(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			DIN18599DataModel.P0GeneralModel.P0Zone tempZone = null;
            
			foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
			{
				zone.alLinkedEmissionsAC.Clear();
			}

			//creating a list of emissions , which are used inside an air circuit in the zones
			//this list is used for checking if an air circuit is used without the existence of any ventialtion
			foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circ in pBuilding.CircuitAir.Values)
			{
				foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent theemission in circ.Emissions)
				{
                    // Emissions with a null or empty link are skipped before the zone lookup.
                    // Unknown zones and emissions already listed are skipped as well.
                    if (theemission.strIDLink != null && theemission.strIDLink != "")
                    {
                        tempZone = pBuilding.GetZone(theemission.strIDLink);

                        if (tempZone != null)
                        {
                            if (!tempZone.alLinkedEmissionsAC.Contains(theemission))
                            {
                                tempZone.alLinkedEmissionsAC.Add(theemission);
                            }
                        }
                    }
				}
			}

		}
		
		#endregion

        //Distinction between all or reference buildings is in ISO 13 and 14, but not 12 and 11
		internal void DetermineTypeOfBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // All three flags are cleared and then set only from zones that are heated or cooled.
            // A building with both kinds becomes mixed, with both pure flags cleared. Example: one
            // heated residential zone plus one cooled non-residential zone give IsMixedBuilding.
            // The zone counters are incremented on top of their current values.
            pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding = false;
            pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding = false;
            pBuilding.ResultsParameterBuilding.IsMixedBuilding = false;

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in pBuilding.Zones.Values)
            {
                if (!z.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (z.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding = true;
                        pBuilding.ResultsParameterBuilding.iNumberOfHeatedNonResidentialZones = pBuilding.ResultsParameterBuilding.iNumberOfHeatedNonResidentialZones + 1;
                    }
                    else
                    {
                        pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding = true;
                        pBuilding.ResultsParameterBuilding.iNumberOfHeatedResidentialZones = pBuilding.ResultsParameterBuilding.iNumberOfHeatedResidentialZones + 1;
                    }
                }
            }

            if (pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding && pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding)
            {
                pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding = false;
                pBuilding.ResultsParameterBuilding.IsPureNonResidentialBuilding = false;
                pBuilding.ResultsParameterBuilding.IsMixedBuilding = true;
            }

        } //void DetermineTypeOfBuilding(DIN18599Building pBuilding)

        /// <summary>
        /// Empty hook; being virtual, it can be overridden by a derived calculator.
        /// </summary>
        protected internal virtual void GetSpecificAdditionalPower(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {

        }


        /// <summary>
        /// Checks that a zone has the area and volume it needs, then derives its result areas and
        /// volume. Non-residential zones need fA_NGF, residential zones need fA_NGF or fA_Wfl, and
        /// every zone needs fV_design or fV_e. Missing items are collected into one message and
        /// reported once, with pAsError passed on. The method then returns false, but the
        /// derivations below still run with whatever values exist.
        /// </summary>
        protected internal virtual bool CheckZoneGeometry(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, bool pAsError)
		{
			bool bExists = true;
			string strNotExists = "Folgende Elemente wurden nicht definiert: ";
			
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				if (pZone.Geometry.fA_NGF < 0.0001f )
				{
					strNotExists = strNotExists + "A_NGF, ";
					bExists = false;
				}
			}
			else
			{
				if (pZone.Geometry.fA_NGF < 0.0001f & pZone.Geometry.fA_Wfl < 0.0001f)
				{
					strNotExists = strNotExists + "A_NGF oder A_Wfl, ";
					bExists = false;
				}
			}
			
			// The volume check fails only when both volumes are missing.
			if (pZone.Geometry.fV_design < 0.0001f & pZone.Geometry.fV_e < 0.0001f)
			{
				strNotExists = strNotExists + "V oder V_e, ";
				bExists = false;
			}
			
			if (!bExists)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.DefaultValueUsed, "P0_DataModel_Warning_0013", strNotExists, pAsError);
				}
			}

            // Non-residential zones copy both areas as entered, even when fA_Wfl is 0.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
			}
			else
			{
				// Residential zones fill a missing area from the other one with a factor of 1.1.
				// Example: fA_Wfl 100 with no fA_NGF gives fA_NGF 110, and fA_NGF 110 with no
				// fA_Wfl gives fA_Wfl 100. With both missing, both stay 0.
				if (pZone.Geometry.fA_NGF < 0.0001f )
				{
					pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_Wfl * 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_NGF = pZone.Geometry.fA_NGF;
				}

				if (pZone.Geometry.fA_Wfl < 0.0001f )
				{
					pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_NGF / 1.1f;
				}
				else
				{
					pZone.ResultsParameterZone.fA_Wfl = pZone.Geometry.fA_Wfl;
				}
				
				// A height of 0.1 or less counts as unset, and 2.8 is used instead.
				float temphighth = 2.8f;

				if (pZone.Geometry.fh_G > 0.1f)
				{
					temphighth = pZone.Geometry.fh_G;
				}

				// fA_N is 0.32 times fV_e for heights from 2.5 to 3.0, and (1/h - 0.04) times fV_e
				// outside that range. Example: h 3.2 and fV_e 400 give (0.3125 - 0.04) * 400 =
				// 109, while h 2.8 gives 0.32 * 400 = 128.
				if (temphighth < 2.5 || temphighth > 3.0)
				{
					pZone.ResultsParameterZone.fA_N = (1.0f / temphighth - 0.04f) * pZone.Geometry.fV_e;
				}
				else
				{
					pZone.ResultsParameterZone.fA_N = 0.32f * pZone.Geometry.fV_e;
				}

			}
			
			
			// Without a design volume, the net volume is 0.8 of fV_e. Example: fV_e 500 gives fV
			// 400.
			if (pZone.Geometry.fV_design < 0.0001f)
			{
				pZone.ResultsParameterZone.fV = pZone.Geometry.fV_e * 0.8f;
			}
			else
			{
				pZone.ResultsParameterZone.fV = pZone.Geometry.fV_design;
			}
			
            // GetReferenceArea runs last because it reads the fA_NGF or fA_Wfl just stored.
            GetReferenceArea(pZone);
			return bExists;
		}
		
		
		protected internal virtual void GetReferenceArea(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
            // The reference area fA_B is the net floor area for non-residential zones and the
            // living area for residential ones. The air flow and hot water steps later use it.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
			{
				pZone.ResultsParameterZone.fA_B = pZone.ResultsParameterZone.fA_NGF;
			}
			else 
			{
				pZone.ResultsParameterZone.fA_B = pZone.ResultsParameterZone.fA_Wfl;
			} 
		}
											
		protected internal virtual void GetValuesFromUserProfile(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
            // A missing profile is an error only for heated or cooled zones; otherwise the zone is
            // marked neither heated nor cooled. When a profile exists, the residential flag is
            // taken from it again.
            if (pZone.BoundaryCondition.UserProfile == null)
            {
                if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0002", true);
                    }
                }
                else
                {
                    pZone.ResultsParameterZone.IsNeitherHeatedNorCooled = true;
                }
            }
            else
                pZone.ResultsParameterZone.bIsNonResidentialZone = pZone.BoundaryCondition.UserProfile.bIsNonResidential;

            // DetermineOperatingDays fills d_nutz, which DetermineNetEnergyForDHW reads later, so
            // the hot water demand has to follow this method.
            GetSetpointTemperature(pZone);
            DetermineOperatingDays(pBuilding, pZone);
            DetermineInternalLoadsAndExternalAirFlow(pBuilding, pZone);
            DeterminePVSelfUse(pBuilding, pZone);
        }
											
		/// <summary>
		/// Only delegates. The hot water demand needs the use days from DetermineOperatingDays, so
		/// this has to run after GetValuesFromUserProfile.
		/// </summary>
		protected internal virtual void GetDHWDemand(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			DetermineNetEnergyForDHW(pBuilding, pZone);
		}
																
		/// <summary>
		/// Splits each of the 12 months into use days d_nutz and non-use days d_we, stores a_we
		/// (non-use days per week), and then totals the three arrays. It returns at once only for a
		/// zone that is neither heated nor cooled and has no profile.
		/// </summary>
		protected internal virtual void DetermineOperatingDays(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pZone.BoundaryCondition.UserProfile == null)
			{
				return;
			}
								
			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition tempBC = pZone.BoundaryCondition;
			float c_nenn_d;	//not rounded sum of days for particular month
			float c_nenn;
			float c_we;
            float a_we;
            float fRelativeWorkDays;
          
                
            // With individual holidays, each month's holidays are its non-use days and the
            // remaining days are use days. A month with more holidays than days gets 0 use days,
            // while its non-use days stay equal to the holidays. Example: 31 days and 10 holidays
            // give d_nutz 21 and d_we 10. bHasNonOperatingTimes becomes true if any month has
            // non-use days.
            if (tempBC.HasIndividualHolidays)
            {
                pZone.bHasNonOperatingTimes = false;

                //getting complete number of holidays during a year divided by 365
                //it will be assumed, a weekend is a weekend also for holidays in we days
                //assumption needs to be double checked, there isn´t clear given in ISO
                //however it is important due the transfer energy, which is calculated depending on this method and therefor it´s always an assumption
                //due monthly calculation anyway

                fRelativeWorkDays = pZone.BoundaryCondition.UserProfile.fd_nutz_a / 365f;

                // a_we is the yearly share of non-use days spread over a 7-day week. Example:
                // fd_nutz_a 250 gives 250 / 365 = 0.685, so a_we = 0.315 * 7 = 2.21.
                a_we = (1f - fRelativeWorkDays) * 7f;
                
                for (short i = 0; i < 12; i++)
                {
                    c_nenn_d = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth()[i];

                    c_nenn = c_nenn_d - tempBC.d_individual_holidays[i];
                    c_we = tempBC.d_individual_holidays[i];
                    
                    if (c_nenn < 0)
                    {
                        //individual holidays are equivalent to "kalendarische Anzahl an Wochenendtagen"
                        c_nenn = 0;
                        c_we = tempBC.d_individual_holidays[i];
                    }

                    if (c_we > 0)
                        pZone.bHasNonOperatingTimes = true;
                                  
                    // Values are written into the zone results under month index 0 to 11.
                    pZone.ResultsParameterZone.d_nutz[i] = c_nenn;
                    pZone.ResultsParameterZone.d_we[i] = c_we;
                    pZone.ResultsParameterZone.a_we[i] = a_we;
                                

                }//for (short i=0; i<12; i++)
            } //if (tempBC.HasIndividualHolidays)
            else
            {
                // Without individual holidays, each month's days are split by the yearly share of
                // use days. That share comes from the building's main use profile when the zone
                // asks for it and one exists. Example: fd_nutz_a 250 and a 31-day month give
                // d_nutz 21.23 and d_we 9.77.
                if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding && pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
                {
                    fRelativeWorkDays = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a / 365f;
                }
                else
                {
                    fRelativeWorkDays = pZone.BoundaryCondition.UserProfile.fd_nutz_a / 365f;
                }
                a_we = (1f - fRelativeWorkDays) * 7f;
                pZone.bHasNonOperatingTimes = false;
                for (short i = 0; i < 12; i++)
                {
                    c_nenn_d = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth()[i];
                    c_nenn = fRelativeWorkDays * c_nenn_d;
                    c_we = c_nenn_d - c_nenn;
                    pZone.ResultsParameterZone.d_nutz[i] = c_nenn;
                    pZone.ResultsParameterZone.d_we[i] = c_we;
                    pZone.ResultsParameterZone.a_we[i] = a_we;
                    
                    if (c_we > 0)
                        pZone.bHasNonOperatingTimes = true;
                }//for (short i=0; i<12; i++)
            }//else from if (tempBC.HasIndividualHolidays)

			// Each monthly array is totalled with AddUp only after all 12 months have been
			// written.
			pZone.ResultsParameterZone.d_nutz.AddUp();
			pZone.ResultsParameterZone.d_we.AddUp();
			pZone.ResultsParameterZone.a_we.AddUp();

            // The daily times and yearly day counts come from the same source as the day split
            // above: the main use profile when borrowed and present, else the zone's own profile.
            if (pZone.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding && pBuilding.ResultsParameterBuilding.MainUseUserProfile != null)
            {
                pZone.ResultsParameterZone.ft_h_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_h_op_d;
                pZone.ResultsParameterZone.ft_day = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_day;
                pZone.ResultsParameterZone.ft_night = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_night;
                pZone.ResultsParameterZone.fd_nutz_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_nutz_a;
                pZone.ResultsParameterZone.fd_op_a = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fd_op_a;
                pZone.ResultsParameterZone.ft_nutz_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_nutz_d;
                pZone.ResultsParameterZone.ft_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.ft_v_op_d;

                pZone.ResultsParameterZone.fBegin_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fBegin_v_op_d;
                pZone.ResultsParameterZone.fEnd_v_op_d = pBuilding.ResultsParameterBuilding.MainUseUserProfile.fEnd_v_op_d;
            }
            else
            {
                pZone.ResultsParameterZone.ft_h_op_d = tempBC.UserProfile.ft_h_op_d;
                pZone.ResultsParameterZone.ft_day = tempBC.UserProfile.ft_day;
                pZone.ResultsParameterZone.ft_night = tempBC.UserProfile.ft_night;
                pZone.ResultsParameterZone.fd_nutz_a = tempBC.UserProfile.fd_nutz_a;
                pZone.ResultsParameterZone.fd_op_a = tempBC.UserProfile.fd_op_a;
                
                //if there are no indivudal holidays, the ISO doesn´t tell anyting about what is belonging to we days, so the ISO assuming that all "we days" are weekend
                pZone.ResultsParameterZone.ft_nutz_d = tempBC.UserProfile.ft_nutz_d;
                //calculating the orignal time for ventilation during one day
                pZone.ResultsParameterZone.ft_v_op_d = tempBC.UserProfile.ft_v_op_d;

                pZone.ResultsParameterZone.fBegin_v_op_d = tempBC.UserProfile.fBegin_v_op_d;
                pZone.ResultsParameterZone.fEnd_v_op_d = tempBC.UserProfile.fEnd_v_op_d;
            }
        }
				
		/// <summary>
		/// Sets the internal gains from persons and from facilities and the outside air flow per
		/// reference area for a zone. It returns without changes when the zone has no profile.
		/// </summary>
		protected internal virtual void DetermineInternalLoadsAndExternalAirFlow(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if (pZone.BoundaryCondition.UserProfile == null)
			{
				return;
			}
			float q_i_fac = 0;
			float q_i_p = 0;	
			float q_i_p_temp = 0;
			float q_i_fac_temp = 0;
			float n_dot_temp = 0;
			float n_dot = 0;
					
			float A_NGF_sum; //side note: the standard is not exactly explaining when we need to use A_NGF and A_Wfl
			float perc_use;
			DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition tempBC = pZone.BoundaryCondition;
			DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile tempUP = tempBC.UserProfile;

			// With partial uses, each partial profile is weighted by its area's share of fA_B, and
			// the main profile by the area left over. Example: fA_B 1000 with one 200 m² partial
			// use gives weights 0.2 and 0.8, so q_i_p = 0.2 * q_partial + 0.8 * q_main. A
			// residential main or partial profile is reported as an error but still weighted in.
			if (tempBC.alPartialUse.Count > 0)
			{
				//If Partialuse for 1 Profile exists, take all profiles as partial curves.
                float A_NGF = pZone.ResultsParameterZone.fA_B;
                //running A_NGF
				A_NGF_sum = A_NGF;
				
				if (tempUP.bIsNonResidential == false && theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
				}

				foreach (DIN18599DataModel.P10BoundaryConditions.P10PartialUse therow in tempBC.alPartialUse)
				{
					if (therow.UserProfile.bIsNonResidential == false && theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0002", true);
					}

					// When the partial areas exceed the zone's area, the main profile's weight
					// becomes negative. This is reported, but the weighting still runs.
					A_NGF_sum -= therow.fArea;
					if (A_NGF_sum < 0.0001f && theAdditionalInterfaces.theEvents != null) //if the sum of profiles takes the whole area, then there would be no area left for the main usage, beccause it will become 0, so no heating and cooling would be calculated
					{
						theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.GetParameterInvalid, "P10_DataModel_Error_0001", true);
					}

					// Each share is taken against the full fA_B, not against the area still left.
					perc_use = therow.fArea / A_NGF;
					//Standard is assuming, that parital use only influences reference area, thats why internal gains per person, for example, is the same for the sub profiles as for the main profls
					q_i_p_temp = GetInternalGainsForPersons(tempBC, therow.UserProfile);
					q_i_fac_temp = GetInternalGainsForFacilities(tempBC, therow.UserProfile);
					// Partial profiles use the non-residential air flow method, whatever their own
					// residential flag says.
					n_dot_temp = GetExternalAirFlowNonResidential(pBuild, pZone, tempBC, therow.UserProfile);

                    q_i_p += q_i_p_temp * perc_use;
					q_i_fac += q_i_fac_temp * perc_use;
					n_dot += n_dot_temp * perc_use;
				}


				// The main profile takes whatever share is left after all partial uses.
				perc_use = A_NGF_sum / A_NGF;

				q_i_p_temp = GetInternalGainsForPersons(tempBC, tempUP);
				q_i_fac_temp = GetInternalGainsForFacilities(tempBC, tempUP);
				n_dot_temp = GetExternalAirFlowNonResidential(pBuild, pZone, tempBC, tempUP);

                q_i_p += q_i_p_temp * perc_use;
				q_i_fac += q_i_fac_temp * perc_use;
				n_dot += n_dot_temp * perc_use;
			}
			else
			{
                q_i_p = GetInternalGainsForPersons(tempBC, tempUP);
				q_i_fac = GetInternalGainsForFacilities(tempBC, tempUP);
                // Without partial uses, the main profile's residential flag chooses between the
                // non-residential air flow method and the residential air change rate.
                if (tempUP.bIsNonResidential)
                {
                    n_dot = GetExternalAirFlowNonResidential(pBuild, pZone, tempBC, tempUP);
                }
                else
                {
                    // Residential flow is the air change rate times fV over fA_B, so the
                    // conversion at the end returns the same rate. Example: n_nutz 0.5, fV 400 and
                    // fA_B 160 give 1.25 per m², and 1.25 * 160 / 400 = 0.5.
                    n_dot = Get_n_nutzResidential(pBuild, pZone, tempBC, tempUP) * pZone.ResultsParameterZone.fV / pZone.ResultsParameterZone.fA_B;
                }
            }

			pZone.ResultsParameterZone.fq_I_p = q_i_p;
			pZone.ResultsParameterZone.fq_I_fac = q_i_fac;
			// The total gain is the sum of the person part and the facility part.
			pZone.ResultsParameterZone.fq_I = q_i_p + q_i_fac;

			pZone.ResultsParameterZone.fVdot_a = n_dot;
            // fn_nutz is also computed for non-residential zones, turning their flow per area into
            // an air change rate. Example: 2 per m² with fA_B 100 and fV 300 gives 0.67.
            pZone.ResultsParameterZone.fn_nutz = n_dot * pZone.ResultsParameterZone.fA_B / pZone.ResultsParameterZone.fV;
        }//DetermineInternalLoadsAndExternalAirFlow()
						
		/// <summary>
		/// Person gains come from the profile value when bUseValuesOfP10Table4 is set. Otherwise
		/// they are the chosen occupancy density's value times the full operating hours for people.
		/// A residential profile that uses a total value for internal heat sources returns its
		/// fq_I_p directly.
		/// </summary>
		protected internal virtual float GetInternalGainsForPersons(DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            if (pUP.bIsNonResidential || !pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse)
            {
                if (pBC.bUseValuesOfP10Table4)
                {
                    return pUP.fq_I_p;
                }
                else
                {
                    return pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fq_I_p * pUP.fFullOperatingHoursPeople;
                }
            }
            else
            {
                return pUP.fq_I_p;
            }
        }
				
		/// <summary>
		/// Facility gains follow the same branches. An alternative value replaces the standard one
		/// when the boundary condition asks for it and the value is not -1. Residential profiles
		/// that use a total value get 0 here, so their whole value comes from
		/// GetInternalGainsForPersons.
		/// </summary>
		protected internal virtual float GetInternalGainsForFacilities(DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{
            if (pUP.bIsNonResidential || !pUP.bUseTotalValueForInternalHeatSourcesAndDoNotCalculateLightingForResidentialUse)
            {
                if (pBC.bUseValuesOfP10Table4)
                {
                    if (pBC.bUseAlternativeValueForInternalGainsDueToFacilities && !DIN18599DataModel.DIN18599Utilities.Utilities.CompareFloats3(pUP.fq_I_fac_Alternative, -1f))
                    {
                        return pUP.fq_I_fac_Alternative;
                    }
                    else
                    {
                        return pUP.fq_I_fac;
                    }

                }
                else
                {
                    // std is the alternative facility value of the chosen occupancy density. A
                    // value of -1 there makes the code fall back to the standard density value.
                    float std = pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fq_I_fac_Alternative;
                    if (pBC.bUseAlternativeValueForInternalGainsDueToFacilities && !DIN18599DataModel.DIN18599Utilities.Utilities.CompareFloats3(std, -1f))
                    {
                        return std * pUP.fFullOperatingHoursFacilities;
                    }
                    else
                    {
                        return pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fq_I_fac * pUP.fFullOperatingHoursFacilities;
                    }

                }
            }
            else
            {
                return 0;
            }
        }

        /// <summary>
        /// For the calculation of minimal air flow for non residential buildings there are 3 options which
        /// might used. Dependening on the selected option there might be needed to check some static default
        /// paramters from the profile also
        /// </summary>
        /// <param name="pBC"></param>
        /// <param name="pUP"></param>
        /// <returns></returns>
        protected internal virtual float GetExternalAirFlowNonResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
		{

			// With bUseValuesOfP10Table4, the profile's fixed air flow is returned. Otherwise
			// enumMinimumExternalAirFlowCouldBeBasedOn picks area (1), people (0) or either (2),
			// and any other value gives 0.
			if (pBC.bUseValuesOfP10Table4)
			{
				return pUP.fV_dot_a;
			}
			else
			{
				switch (pUP.enumMinimumExternalAirFlowCouldBeBasedOn)
				{
					case 1: //area
						// An alternative area value is used only when it is requested and above
						// 0.0001; otherwise the standard area value applies.
						if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea)
						{
							if (pUP.fV_dot_a_area_Alternative > 0.0001f)
							{
								return pUP.fV_dot_a_area_Alternative;
							}
							else
							{
								return pUP.fV_dot_a_area;
							}
						}
						else
						{
							return pUP.fV_dot_a_area;
						}
					case 0: //people
						// The per-person flow is divided by the occupancy density value of the
						// chosen class. Example: 30 and a density value of 10 give 3. A density of
						// 0 gives an infinite float result.
						float density = pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;
                        return pUP.fV_dot_a_people / density;
						
					case 2: //areas and people
						float density_ap = 0;
						// For profiles that allow either basis, the boundary condition's
						// enumMinimumExternalAirFlowBasedOn chooses: 1 takes the area branch as in
						// case 1, and any other value takes the people branch.
						if (pBC.enumMinimumExternalAirFlowBasedOn == 1)
						{
							if (pBC.bUseAlternativeValueForMinimalExternalAirFlowBasedOnArea)
							{
								if (pUP.fV_dot_a_area_Alternative > 0.0001f)
								{
									return pUP.fV_dot_a_area_Alternative;
								}
								else
								{
									return pUP.fV_dot_a_area;
								}
							}
							else
							{
								return pUP.fV_dot_a_area;
							}
						}
						else
						{
							density_ap = pUP.GetOccupancyDensity(pBC.enumOccupancyDensity).fOccupancyDensity;
                            return pUP.fV_dot_a_people / density_ap;
						}
					default:
						return 0;
				}
			}
		}

        /// <summary>
        /// A design air change rate above 0.0001 on the zone wins. Otherwise the profile rate is
        /// used, and its demand-dependent variant applies only when the zone is ventilated and the
        /// boundary condition marks the ventilation as demand-dependent.
        /// </summary>
        protected internal virtual float Get_n_nutzResidential(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {
            if (pZone.ZoneVentilation.fn_nutzResidential_design > 0.0001f)
            {
                return pZone.ZoneVentilation.fn_nutzResidential_design;
            }
            else
            {
                if (!pZone.ResultsParameterZone.IsVentilated)
                {
                    return pUP.fn_nutz;
                }
                else
                {
                    //DIN V 18599-2:2016-10; B3.1/2 (50) --> Standard-operation not as per demand
                    if (pBC.bIsResidentialVentilationSystemIsDemandDepending)
                        return pUP.fn_nutz_demand_depending;
                    else
                        return pUP.fn_nutz;
                }
            }
        }

        /// <summary>
        /// As there is also essential information needed from user profile, than this functionis called in the P1Calculator class, which is having all information about the profile is existing
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        protected internal virtual void DetermineNetEnergyForDHW(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			//for the reference building the method "P1GetValuesForReferenceBuilding" in the class P1RefCalculator is used
            if (pBuild.IsReferenceBuilding)
			{
				return;
			}

			if (pZone.BoundaryCondition.UserProfile == null)
			{
				return;
			}
			// Fills fQ_w_b month by month as daily demand times use days, and stores the daily
			// demand in fQ_w_b_d. Values are added to the monthly array, so this relies on the
			// zone results having been recreated since the last run. Non-residential zones take
			// their demand from demand rows and from demands defined in other zones. Residential
			// zones that are heated or cooled use the profile's yearly value per area.
			float tempQWB = 0f;
			
			DIN18599DataModel.P0GeneralModel.P0MonthlyValue tempFloatArray = pZone.ResultsParameterZone.fQ_w_b;
			
			// sn_sp ends as the largest sn_sp among the standard demand values used.
			pZone.ResultsParameterZone.sn_sp = 0;
			if (pZone.BoundaryCondition.UserProfile.bIsNonResidential)
			{
				pZone.ResultsParameterZone.fQ_w_b_d = 0;
				if (pZone.BoundaryCondition.alDHWDemand == null)
				{
					return;
				}
				
				// With both lists empty there is nothing to add, and neither the yearly total nor
				// HasDHWDemand is updated.
				if (pZone.BoundaryCondition.alDHWDemand.Count == 0 && pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0)
				{
					return;
				}
				
				foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemand therow in pZone.BoundaryCondition.alDHWDemand)
				{
					if (therow.strZoneIDWhereDemandIsCovered != "" && therow.strZoneIDWhereDemandIsCovered != null) //if it is another zone, then it wouldn´t be calculated here
					{
						if (!therow.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID))
						{
							continue;
						}
					}
					
					// A directly given daily demand is used as it is. Example: 40 in a month with
					// 21 use days adds 840 to that month.
					if (therow.fExternalDHWDemand > 0.00001f)
					{
						tempQWB = therow.fExternalDHWDemand;
						pZone.ResultsParameterZone.fQ_w_b_d += tempQWB;
						for (short i = 0; i < 12; i++)
						{
							tempFloatArray[i] += tempQWB * pZone.ResultsParameterZone.d_nutz[i];
						}
					}
					else if (therow.ApproxDHWDemand == null)
					{
						if (theAdditionalInterfaces.theEvents != null)
						{
							theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, therow.strObjectID, therow.strName, (short)DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005", therow.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
						}
					}
					else
					{
						// The largest sn_sp seen so far is kept.
						if (pZone.ResultsParameterZone.sn_sp < therow.ApproxDHWDemand.sn_sp)
						{
							pZone.ResultsParameterZone.sn_sp = therow.ApproxDHWDemand.sn_sp;
						}
						// Area-based standard values are scaled by the row's reference area, or by
						// the zone's fA_B when none is given, times 0.001. Example: value 100 and
						// 500 m² give 50 per day.
						if (therow.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area || therow.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area)
						{
							if (therow.fReferenceArea > 0.0001f)
							{
								tempQWB = therow.ApproxDHWDemand.fValueBasedOnArea * therow.fReferenceArea * 0.001f;
							}
							else
							{
                                tempQWB = therow.ApproxDHWDemand.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * 0.001f;
                            }
						}
						else
						{
							tempQWB = 0f;
							// A use-based value needs a multiplier above 0.0001.
							if (therow.fMultiplier > 0.0001f)
							{
								tempQWB = therow.ApproxDHWDemand.fValueBasedOnUse * therow.fMultiplier;
							}
							else if (theAdditionalInterfaces.theEvents != null)
							{
								// With no multiplier, tempQWB is 0, so nothing is added below.
								theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0004", therow.strObjectID, true);
							}
						}
						
						pZone.ResultsParameterZone.fQ_w_b_d += tempQWB;
						for (short i = 0; i < 12; i++)
						{
							tempFloatArray[i] += tempQWB * pZone.ResultsParameterZone.d_nutz[i];
						}

						tempFloatArray.AddUp();
						pZone.ResultsParameterZone.HasDHWDemand = (tempFloatArray.fValue > 0);			
						return;
					}//else from if (therow.fExternalDHWDemand > 0.00001f)
				}//foreach (P10DHWDemand therow in pZone.BoundaryCondition.alDHWDemand)

				foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemandDefinedInAnotherZone therow in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
				{
					// Rows naming a zone that is not in the building are skipped without a
					// message.
					if (pBuild.Zones.ContainsKey(therow.strZoneIDWhereDemandIsDefined))
					{
						DIN18599DataModel.P0GeneralModel.P0Zone othersZone = pBuild.GetZone(therow.strZoneIDWhereDemandIsDefined);
						// Demands defined in another zone use that zone's fA_B and use days, not
						// this zone's.
						DIN18599DataModel.P10BoundaryConditions.P10DHWDemand otherDHWDemand = othersZone.BoundaryCondition.GetDHWDemand(therow.strDHWDemandID);
						
						if (otherDHWDemand == null)
						{
							if (theAdditionalInterfaces.theEvents != null)
							{
								theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0005", therow.strDHWDemandID, true);
							}
						}
						else if (otherDHWDemand.fExternalDHWDemand > 0.0001f)
						{
							tempQWB = otherDHWDemand.fExternalDHWDemand;
							pZone.ResultsParameterZone.fQ_w_b_d += tempQWB;
							for (short i = 0; i < 12; i++)
							{
								tempFloatArray[i] += tempQWB * othersZone.ResultsParameterZone.d_nutz[i];
							}
						}
						else if (otherDHWDemand.ApproxDHWDemand == null)
						{
							if (theAdditionalInterfaces.theEvents != null)
							{
								theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, otherDHWDemand.strObjectID, otherDHWDemand.strName, (short)DIN18599EnumsError.AnotherObjectWarning, "MethodParameters_Error_0005", otherDHWDemand.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");
							}
						}
						else
						{
							if (pZone.ResultsParameterZone.sn_sp < otherDHWDemand.ApproxDHWDemand.sn_sp)
							{
								pZone.ResultsParameterZone.sn_sp = otherDHWDemand.ApproxDHWDemand.sn_sp;
							}
							if (otherDHWDemand.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Area || otherDHWDemand.enBasedOn == DIN18599DataModel.DIN18599Enumerations.P10Enums.DHWDemandBasedOn.Use_Area)
							{
								if (otherDHWDemand.fReferenceArea > 0.0001f)
								{
									tempQWB = otherDHWDemand.ApproxDHWDemand.fValueBasedOnArea * otherDHWDemand.fReferenceArea * 0.001f;
								}
								else
								{
									tempQWB = otherDHWDemand.ApproxDHWDemand.fValueBasedOnArea * othersZone.ResultsParameterZone.fA_B * 0.001f;
								}
							}
							else
							{
								tempQWB = 0f;
								if (otherDHWDemand.fMultiplier > 0.0001f)
								{
									tempQWB = otherDHWDemand.ApproxDHWDemand.fValueBasedOnUse * otherDHWDemand.fMultiplier;
								}
								else if (theAdditionalInterfaces.theEvents != null)
								{
									theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.ResultParameterNotInDataModel, "P1_Calculator_Error_0004", otherDHWDemand.strObjectID, true);
								}
							}

                            pZone.ResultsParameterZone.fQ_w_b_d += tempQWB;
                            for (short i = 0; i < 12; i++)
                            {
                                tempFloatArray[i] += tempQWB * othersZone.ResultsParameterZone.d_nutz[i];
                            }

                        }//else from if (otherDHWDemand.fExternalDHWDemand > 0.0001)
					}//if (pBuild.Zones.ContainsKey(therow.strZoneIDWhereDemandIsDefined))
                }//foreach
            }
            else if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
			{
				// Residential zones spread the profile's yearly value per area over 365 days.
				// Example: fq_w_b 12 and fA_B 150 give 4.93 per day, so a month with 31 use days
				// gets 152.9. Results below 0.0001 are set to 0.
				tempQWB = pZone.BoundaryCondition.UserProfile.fq_w_b * pZone.ResultsParameterZone.fA_B / 365f;
				if (tempQWB < 0.0001f)
				{
					tempQWB = 0;
				}
				pZone.ResultsParameterZone.fQ_w_b_d = tempQWB;
				for (short i = 0; i < 12; i++)
				{
					tempFloatArray[i] += tempQWB * pZone.ResultsParameterZone.d_nutz[i];
				}
			}
			// HasDHWDemand is true only when the yearly total after AddUp is positive.
			tempFloatArray.AddUp();			
			pZone.ResultsParameterZone.HasDHWDemand = (tempFloatArray.fValue > 0);
		}//DetermineNetEnergyForDHW()
		
		
		/// <summary>
		/// Applies partial heating for single-zone buildings only when the boundary condition asks
		/// for it. The share fa_tb comes from the design value, or for residential zones from the
		/// profile, and is limited to 0.5. bPartialHeatingForSingleZoneBuildingsIsUsed records
		/// whether partial heating ends up applied.
		/// </summary>
		protected internal virtual void DeterminePartialHeating(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			float valFaulEmp = 0;
			bool bFilled = false; 

			//DIN V 18599-5  
			bool zoneTypInBuilding = pZone.ResultsParameterZone.bIsNonResidentialZone;
			
			if (pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings)
			{
				int  iNumber = 0;
				// Counts the heated zones of the same kind as this zone, this zone included. More
				// than one gives a warning, but the option still applies.
				foreach (DIN18599DataModel.P0GeneralModel.P0Zone theOtherZone in pBuilding.Zones.Values)
				{
					if (zoneTypInBuilding) // first all nonresZonesCount
					{
						if (theOtherZone.ResultsParameterZone.bIsNonResidentialZone && theOtherZone.ResultsParameterZone.IsHeated)
						{
							iNumber = iNumber + 1;
						}
					}
					else
					{
						if (theOtherZone.ResultsParameterZone.bIsNonResidentialZone == false && theOtherZone.ResultsParameterZone.IsHeated)
						{
							iNumber = iNumber + 1;
						}
					}
				}//foreach (P0Zone theOtherZone in pBuilding.Zones.Values)
			
				bFilled = true;
	
				if (iNumber > 1 && theAdditionalInterfaces.theEvents != null)
				{//gefundene Warnungen 
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0029");
				}	//If iAnzahl > 1 Then	
			}

			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = bFilled;
			// When the option is off, the flag is stored as false and nothing else changes.
			if (bFilled == false)
			{
				return;
			}

			valFaulEmp = pZone.BoundaryCondition.fa_tb_design;
			// A design share of 0.0001 or less counts as unset. Non-residential zones then raise a
			// warning and switch partial heating off, while residential zones take fa_TB from
			// their profile.
			if (valFaulEmp < 0.0001f)
			{
				if (pZone.ResultsParameterZone.bIsNonResidentialZone)
				{
					if (theAdditionalInterfaces.theEvents != null)
					{ //gefundene Warnungen 
						theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0015", "P0Zone.BoundaryCondition.fa_tb");
					}

					pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = false;
					return;
				}
				else
				{
					valFaulEmp = pZone.BoundaryCondition.UserProfile.fa_TB;
				}
			}

			// Negative or tiny values from the profile are treated as 0.
			if (valFaulEmp < 0.0001f)
				valFaulEmp = 0;

			// Shares above 0.5 raise a warning and are capped. Example: 0.7 becomes 0.5.
			if (valFaulEmp > 0.5f)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.P2_Aufruf, "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");
				}
				valFaulEmp = 0.5f;
			}
			pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
			
			pZone.ResultsParameterZone.fa_tb = valFaulEmp;
		}//DeterminePartialHeating()


		/// <summary>
		/// Computes the hot water demand for each zone, skipping zones whose EnEV 13 results mark
		/// them to be left out.
		/// </summary>
		protected internal virtual void DetermineNetEnergyForDHWForRefBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			foreach (DIN18599DataModel.P0GeneralModel.P0Zone theZone in pBuilding.Zones.Values)
			{
				if (theZone.ResultsEnEV13.bSkipThisZoneForCalculationAccordingEnEVArticle9Chapter5)
				{
					continue;
				}

				DetermineNetEnergyForDHW(pBuilding, theZone);
			}
		}//DetermineNetEnergyForDHWForRefBuilding(DIN18599Building pBuilding)
		
		
		
        /// <summary>
        /// Creates the building results object if it is missing, then takes the building's climatic
        /// zone. When none is set, it uses the standard climate with a fixed ID.
        /// PrepareCalculationBuilding reports an error if this still yields null.
        /// </summary>
        protected internal virtual void GetClimaticZone(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			if (pBuilding.ResultsParameterBuilding == null)
			{
				pBuilding.ResultsParameterBuilding = new DIN18599DataModel.P0GeneralModel.Results.DIN18599BuildingResultsParameter();
			}
			
			pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.ClimaticZone;
			if (pBuilding.ResultsParameterBuilding.ClimaticZone == null)
			{
				pBuilding.ResultsParameterBuilding.ClimaticZone = pBuilding.GetStandardClimaticZone("c_RefClimate_Dtl");
			}
		}


		#region UnitsWarnings
		/// <summary>
		/// Only raises a warning, for a non-residential zone when self-use of renewable power is
		/// requested; it changes no value.
		/// </summary>
		private void DeterminePVSelfUse(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
            if (pZone.ResultsParameterZone.bIsNonResidentialZone && pBuilding.UnitRenewable.bCalculateSelfUse)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)DIN18599EnumsError.Renewables_Erzeugeraufruf_ist_unwirksam, "P1_Calculator_Warning_0009", "");
				}
			}
		}

		/// <summary>
		/// Without a profile, a fixed setpoint of 21 and a minimum of 20 are used. A zone using the
		/// standard profile for low-heated zones is capped at 17 for both setpoint and minimum when
		/// its profile is higher. Otherwise both come from the profile, and
		/// btheta_i_h_setpointIsBelow19 records whether the setpoint is under 19.
		/// </summary>
		protected internal virtual void GetSetpointTemperature(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			if (pZone.BoundaryCondition.UserProfile == null)
			{
				pZone.ResultsParameterZone.ftheta_i_h_setpoint = 21.0f;
				pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = false;
				pZone.ResultsParameterZone.ftheta_i_h_min = 20f;
				return;
			} 

			if (pZone.BoundaryCondition.bIsStandardProfileUsedForLowHeatedZone && pZone.BoundaryCondition.UserProfile.ftheta_i_h_setpoint > 17.0f)
			{
				pZone.ResultsParameterZone.ftheta_i_h_setpoint = 17.0f;
				pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = true;
				pZone.ResultsParameterZone.ftheta_i_h_min = 17.0f;
			}
			else
			{
				pZone.ResultsParameterZone.ftheta_i_h_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_h_setpoint;
				pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19 = (pZone.ResultsParameterZone.ftheta_i_h_setpoint < 19.0f);
				pZone.ResultsParameterZone.ftheta_i_h_min = pZone.BoundaryCondition.UserProfile.ftheta_i_h_min;
			}

		}
		#endregion


		#region unused
		/// <summary>
		/// Empty virtual method; a derived calculator can override it.
		/// </summary>
		public virtual void UpdatePartialHeatingIfDependingOnMaxPower(DIN18599DataModel.P0GeneralModel.P0Zone pZone)
		{
			
		}
		#endregion
	}//class
}
