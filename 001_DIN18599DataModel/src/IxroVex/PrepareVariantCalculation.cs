/*
 * Prepares a building for an EnEV variant calculation and fills the EnEV result objects of the
 * building and its zones. PrepareCalculation decides which services each non-residential zone and
 * the building consider, using profile, setpoint and hot-water data. It may also swap the single
 * zone's user profile ID for a standard one, which Cleanup restores. PreparePostProcessing sums
 * element transfer values and volumes per zone. PrepareReference and CalculateSpecificH_T then
 * group zones by whether the heating setpoint is below 19, divide by those volumes and derive
 * limit values. The only shared state is the event holder; all results live in the buildings
 * passed in.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.EnEV;
using BeldeRen;

namespace IxroVex
{
	/// <summary>
	/// Within this class the order on one building is PrepareCalculation before Cleanup, and
	/// PreparePostProcessing before PrepareReference or CalculateSpecificH_T, because only
	/// PreparePostProcessing writes the zone fV_e that those two divide by.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
	internal class PrepareVariantCalculation
	{
		/// <summary>
		/// Source of theEvents for warnings and errors; every use checks theEvents for null first,
		/// so without an event sink the messages are simply not raised.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;
		public PrepareVariantCalculation(AdditionalInterfaces pAdditionalInterfaces)
		{
			theAdditionalInterfaces = pAdditionalInterfaces;
		}
		/// <summary>
		/// Runs before the variant calculation and is paired with Cleanup afterwards. The
		/// building's EnEV results are replaced by a new object, and the building-level consider
		/// flags below are only ever switched on. They therefore act as an OR over all
		/// non-residential zones, while the zone-level flags are written zone by zone.
		/// </summary>
		internal void PrepareCalculation(DIN18599Building pBuilding)
		{
			// Define EnEV-Building
			pBuilding.ResultsEnEV07 = new ResultsEnEVBuilding();

			// Strom ist immer verfügbar
			pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy);

			P10UserProfile userProfile;
			P1EnergySource electricalEnergySource = pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy;

			// nicht erneurebarer Primärenergiefaktor wird ausgewertet
			pBuilding.BuildingParameters.enTypeOfPrimaryEnergyFactor = TypeOfPrimaryEnergyFactor.NonRenewable;

			// ZonenParameter
			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				// Only non-residential zones get consider flags here; residential zones keep
				// whatever their zone results already hold.
				if (zone.ResultsParameterZone.bIsNonResidentialZone == true)
				{
					userProfile = zone.BoundaryCondition.UserProfile;

					// BetrZeit
					if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
					{
						// An unconditioned zone considers none of heating, cooling or steam, but
						// still goes through the hot-water, lighting and auxiliary checks below.
						zone.ResultsEnEV07.bConsiderHeating = false;
						zone.ResultsEnEV07.bConsiderCooling = false;
						zone.ResultsEnEV07.bConsiderSteam = false;
					}
					else
					{
						#region Heizen

						// Heating counts only when the setpoint is at least 12 and fd_op_a/30
						// exceeds 4, i.e. fd_op_a above 120; e.g. 250 gives 8.33 and passes, 100
						// gives 3.33 and fails.
						if ((zone.ResultsParameterZone.ftheta_i_h_setpoint >= 12f) && ((userProfile.fd_op_a/30f) > 4))
						{
							zone.ResultsEnEV07.bConsiderHeating = true;
							pBuilding.ResultsEnEV07.bConsiderHeating = true;
						}
						else
						{							
							zone.ResultsEnEV07.bConsiderHeating = false;
						}
						#endregion
						#region Kühlen
						// Cooling needs fd_op_a/30 above 2 (fd_op_a over 60) and ft_v_op_d above
						// 2; both tests are strict, so an ft_v_op_d of exactly 2 fails.
						if (((userProfile.fd_op_a/30f) > 2) && userProfile.ft_v_op_d > 2)
						{
							zone.ResultsEnEV07.bConsiderCooling = true;
							pBuilding.ResultsEnEV07.bConsiderCooling = true;
						}
						else
						{
							zone.ResultsEnEV07.bConsiderCooling = false;
						}
						#endregion
						#region Dampf
						// Steam uses the same two profile tests as cooling, so for a conditioned
						// zone both flags always end up equal.
						if (((userProfile.fd_op_a/30f) > 2) && userProfile.ft_v_op_d > 2)
						{
							zone.ResultsEnEV07.bConsiderSteam = true;
							pBuilding.ResultsEnEV07.bConsiderSteam = true;
						}
						else
						{
							zone.ResultsEnEV07.bConsiderSteam = false;
						}
						#endregion
					}


					#region Trinkwarmwasser
					// Hot water starts as not considered and is switched on by the first matching
					// demand of the zone itself; once set, nothing in the loop clears it again.
					zone.ResultsEnEV07.bConsiderDHW = false;
					foreach (P10DHWDemand dhw in zone.BoundaryCondition.alDHWDemand)
					{
						// A demand with an external value above 1e-05 is judged on that value
						// alone: it counts only above 0.2, and a value between the two neither
						// sets the flag nor reaches the other tests.
						if (dhw.fExternalDHWDemand > 1e-05f)
						{
							if (dhw.fExternalDHWDemand > 0.2f)
							{
								zone.ResultsEnEV07.bConsiderDHW = true;
								pBuilding.ResultsEnEV07.bConsiderDHW = true;
								break;
							}
						}
						else if (dhw.enumBasedOn == (short)P10Enums.DHWDemandBasedOn.Area)
						{
							// Area-based demands count regardless of size; the loop does not break
							// here, but later demands cannot switch the flag back off.
							zone.ResultsEnEV07.bConsiderDHW = true;
							pBuilding.ResultsEnEV07.bConsiderDHW = true;
						}
						else
						{
							// Otherwise the use-based approximate value decides with a threshold
							// of 0.2; e.g. 0.5 counts, 0.2 does not.
							if (dhw.ApproxDHWDemand.fValueBasedOnUse > 0.2f)
							{
								zone.ResultsEnEV07.bConsiderDHW = true;
								pBuilding.ResultsEnEV07.bConsiderDHW = true;
								break;
							}
						}
					}

					// Demands defined in other zones are only checked when the zone's own demands
					// did not already switch hot water on.
					if (zone.ResultsEnEV07.bConsiderDHW == false)
					{
						foreach (P10DHWDemandDefinedInAnotherZone dhw in zone.BoundaryCondition.alDHWDemandsFromOtherZones)
						{
							// A reference to a zone ID not in the building, or to a demand ID that
							// zone does not return, is skipped without raising an event.
							if (pBuilding.Zones.ContainsKey(dhw.strZoneIDWhereDemandIsDefined))
							{
								P0Zone defZone = pBuilding.GetZone(dhw.strZoneIDWhereDemandIsDefined);
								P10DHWDemand dhwDemand = defZone.BoundaryCondition.GetDHWDemand(dhw.strDHWDemandID);
								if (dhwDemand != null)
								{
									// The referenced demand counts on its external value or,
									// failing that, its use-based approximate value; unlike the
									// own-demand loop, there is no area-based case here.
									if (dhwDemand.fExternalDHWDemand > 0.002)
									{
										zone.ResultsEnEV07.bConsiderDHW = true;
										pBuilding.ResultsEnEV07.bConsiderDHW = true;
										break;
									}
									else
									{
										if (dhwDemand.ApproxDHWDemand.fValueBasedOnUse > 0.2f)
										{
											zone.ResultsEnEV07.bConsiderDHW = true;
											pBuilding.ResultsEnEV07.bConsiderDHW = true;
											break;
										}
									}
								}
							}
						}
					}
					#endregion

					// Lighting and auxiliary flags are only evaluated when the zone has a user
					// profile; otherwise the zone's existing flags stay as they were.
					if (userProfile != null)
					{
						#region Licht
						// Lighting needs fE_m of at least 75, fd_op_a/30 above 2 and fd_nutz_a
						// above 2; e.g. fE_m 500, fd_op_a 250 and fd_nutz_a 200 pass, while fE_m
						// 50 fails.
						if ((userProfile.fE_m >= 75) && ((userProfile.fd_op_a/30f) > 2) && (userProfile.fd_nutz_a > 2))
						{
							zone.ResultsEnEV07.bConsiderLigthing = true;
							pBuilding.ResultsEnEV07.bConsiderLigthing = true;
						}
						else
						{
							zone.ResultsEnEV07.bConsiderLigthing = false;
						}
						#endregion
						#region Hilfsenergie
						// Auxiliary energy uses the same two profile tests as cooling and steam.
						if (((userProfile.fd_op_a/30f) > 2) && userProfile.ft_v_op_d > 2)
						{
							zone.ResultsEnEV07.bConsiderAuxVentilation = true;
							pBuilding.ResultsEnEV07.bConsiderAuxVentilation = true;
						}
						else
						{
							zone.ResultsEnEV07.bConsiderAuxVentilation = false;
						}
						#endregion
					}
				}
			}

			// The simplified method stays off unless the input requests it and the building passes
			// IsSimplifiedCalculationPossible, which raises the warnings that explain a refusal.
			pBuilding.ResultsEnEV07.bSimplifiedCalculationForNRBuildingsIsApplied = false;
			if (pBuilding.InputEnEV.bApplyIfPossibleSimplifiedCalculationForNRBuildings == true)
			{
				if (IsSimplifiedCalculationPossible(pBuilding) == true)
				{
					// Vereinfachte Berechnung für NGebäude wird angewendet
					pBuilding.ResultsEnEV07.bSimplifiedCalculationForNRBuildingsIsApplied = true;
				}
			}


			// Because IsSimplifiedCalculationPossible requires exactly one zone, this loop changes
			// at most that single zone, whether it is residential or not.
			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				// Beleuchtung:  Rechenverfahren 2 (nutzungsspezifisch)
				if (pBuilding.ResultsEnEV07.bSimplifiedCalculationForNRBuildingsIsApplied == true)
				{
					// The zone's own profile ID is saved before it is overwritten; Cleanup writes
					// this saved ID back.
					zone.ResultsEnEV07.strUserIDForSimplifiedCalculation = zone.BoundaryCondition.strUserProfileID;
					
					// Maps the requested building type to one standard user profile ID.
					// Unsupported types raise an error event and leave the profile ID unchanged;
					// the saved ID is still written, so Cleanup restores the same value.
					switch (pBuilding.InputEnEV.enumBuildingTypesForSimplifiedCalculation)
					{
						// BBR: Büro- und Verwaltungsgebäude
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuilding:
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant:
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithBusiness:
							// A new P10StandardUserProfileIDs instance is created only to read the
							// ID string; all three office variants share the single-office
							// profile.
							zone.BoundaryCondition.strUserProfileID = new P10StandardUserProfileIDs().u01_Single_Office;
							break;
						// BBR: Schulen
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.School:
							zone.BoundaryCondition.strUserProfileID = new P10StandardUserProfileIDs().u08_classroom_school;
							break;
						// BBR: Beherbergungsstätte, Hotel
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.Hotel:
							zone.BoundaryCondition.strUserProfileID = new P10StandardUserProfileIDs().u11_hotel_room;
							break;
						// These four types are handled by the enumeration but have no standard
						// profile here, so they raise EnEV_Error_0008 rather than the
						// unknown-index error below.
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.RetailStoreUpTo1000sm:
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.WorkshopUpTo1000sm:
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.Gym:
						case (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.Library:
							// für diesen Gebäudetyp wurde keine Vorgabe für das vereinfachte Verfahren der
							// EnEV-Berechnung definiert
							if (theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0008", "", true);
							break;
						// Any other value gives EnEV_Error_0004, with the input field's path
						// passed as the extra text.
						default:
							// unbekannter Index stimmt nicht mit Enumeration überein
							if (theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0004", "DIN18599Building.InputEnEV.enumBuildingTypesForSimplifiedCalculation", true);
							break;
					}
					// Lighting domains are handed zone.BoundaryCondition.UserProfile after the ID
					// has been replaced; Cleanup repeats this same step after restoring the ID.
					foreach (P4LightingDomain ld in zone.LightingDomains.Values)
					{
						ld.SetUserProfile(zone.BoundaryCondition.UserProfile);
					}
				}
			}
		}
		/// <summary>
		/// Returns true only for a building with exactly one zone whose static conditioning is at
		/// most Only_Heated and whose mechanical ventilation is not temperature-controlled air
		/// conditioning with heating. Each refusal raises its own warning before returning false.
		/// </summary>
		private bool IsSimplifiedCalculationPossible(DIN18599Building pBuilding)
		{
			// Prüfen, ob das Gebäude genau eine Zone hat
			if (pBuilding.Zones.Count != 1)
			{
				// The building's ID and name fill the object fields of this warning, since the
				// test concerns the whole building.
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pBuilding.strObjectID, pBuilding.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0001");
				return false;
			}

			// This is reached only when the building has exactly one zone, so the first zone is that
			// zone.
			P0Zone zone = System.Linq.Enumerable.First(System.Linq.Enumerable.OfType<P0Zone>(pBuilding.Zones.Values));
			// The comparison relies on the numeric order of ConditioningStatic: any value above
			// Only_Heated refuses the simplified method.
			if ((zone.enumConditioningByStaticSystems > (short)ConditioningStatic.Only_Heated) ||
				(zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction))
			{
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0002");
				return false;
			}
			// An office with restaurant and fewer than one seat only produces a warning; the
			// method still returns true, so the simplified calculation is applied.
			if (((pBuilding.InputEnEV.enumBuildingTypesForSimplifiedCalculation == (short)EnEVEnums.BuildingTypesForSimplifiedCalculation.OfficeBuildingWithRestaurant) &&
				(pBuilding.InputEnEV.iNumberOfSeatsForOfficeBuildingsWithRestaurant < 1)))
			{
				// Das vereinfachte Verfahren für nicht Wohngebäude basiert auf der Definition von Standardnutzungsprofilen.
				// Für eine weitergehende Anpassung des vereinfachten Verfahrens ist zu beachten, dass einige Faktoren, insbesondere zur
				// Festlegung der Warmwasserbereitung für den Anteil des Restaurants im Gebäude anzupassen sind.
				if (theAdditionalInterfaces.theEvents != null)
					theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)DIN18599DataModel.DINEventReferences.WarningReferences.EnEV, "EnEV_Warning_0003");
			}
			return true;
		}

		/// <summary>
		/// Undoes PrepareCalculation's profile swap: each zone gets back the ID saved in
		/// strUserIDForSimplifiedCalculation, and its lighting domains are reassigned. It must
		/// follow PrepareCalculation on the same building before any further PrepareCalculation. A
		/// second PrepareCalculation would save the already swapped standard ID, and Cleanup would
		/// then restore that.
		/// </summary>
		internal void Cleanup(DIN18599Building pBuilding)
		{
			// Power is always available
			pBuilding.IsUsedEnergySourceAvailable(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy);

			P1EnergySource electricalEnergySource = pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy;

			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				// Reads the flag set by PrepareCalculation; when it is false no zone was changed
				// and nothing is restored.
				if (pBuilding.ResultsEnEV07.bSimplifiedCalculationForNRBuildingsIsApplied == true)
				{
					zone.BoundaryCondition.strUserProfileID = zone.ResultsEnEV07.strUserIDForSimplifiedCalculation;

					foreach (P4LightingDomain ld in zone.LightingDomains.Values)
					{
						ld.SetUserProfile(zone.BoundaryCondition.UserProfile);
					}
				}
			}
		}

		/// <summary>
		/// Fills pReferenceBuilding's EnEV data from pBuilding; the reference building must already
		/// hold zones with the same object IDs, because zones are matched by strObjectID.
		/// </summary>
		internal void PrepareReference(DIN18599Building pBuilding, DIN18599Building pReferenceBuilding)
		{
			AssignResultsEnEV07(pBuilding, pReferenceBuilding);
		}
		/// <summary>
		/// Builds the reference building in pReferenceBuilding from the results of pBuilding. Service flags are
		/// copied, lighting and glazing are set to fixed reference values, and envelope sums are
		/// collected in pBuilding and then copied to pReferenceBuilding.
		/// </summary>
		private void AssignResultsEnEV07(DIN18599Building pBuilding, DIN18599Building pReferenceBuilding)
		{
			P0Zone zoneCopy;
			ResultsEnEVZone zoneRes1;
			ResultsEnEVZone zoneRes;
			// buildingRes1 belongs to pBuilding: group sums are accumulated there first and then
			// copied, so this call changes pBuilding's results as well.
			ResultsEnEVBuilding buildingRes1 = pBuilding.ResultsEnEV07;

			// EnEV-Results of Building
			pReferenceBuilding.ResultsEnEV07 = new ResultsEnEVBuilding();
			// The reference building always gets a new results object, so its flags come only from
			// the copies below.
			ResultsEnEVBuilding buildingRes = pReferenceBuilding.ResultsEnEV07;

			buildingRes.bConsiderHeating = buildingRes1.bConsiderHeating;
			buildingRes.bConsiderCooling = buildingRes1.bConsiderCooling;
			buildingRes.bConsiderSteam = buildingRes1.bConsiderSteam;
			buildingRes.bConsiderDHW = buildingRes1.bConsiderDHW;
			buildingRes.bConsiderLigthing = buildingRes1.bConsiderLigthing;
			buildingRes.bConsiderAuxVentilation = buildingRes1.bConsiderAuxVentilation;
			buildingRes.bSimplifiedCalculationForNRBuildingsIsApplied = buildingRes1.bSimplifiedCalculationForNRBuildingsIsApplied;
			// Every artificial lighting and lighting control of the reference building is
			// overwritten with fixed settings, regardless of the original input.
			foreach (P4ArtificialLighting al in pReferenceBuilding.ArtificialLightings.Values)
			{
				al.enumArtificialLightingMode = (short)P4Enums.ArtificialLightingMode.Tabular;
				al.enumLigthingType = (Int16)P4Enums.LightingType.Direct;
				al.enumLamp = (Int16)P4Enums.LampType.FluorescentTubeEB;
			}
			foreach (P4LightingControl lc in pReferenceBuilding.LightingControls.Values)
			{
				lc.enumC_prae_kon = (Int16)P4Enums.PresenceControlType.Manual;
				lc.enumDaylightDependingControl = (Int16)P4Enums.DaylightDependingControl.Manual;
			}

			// Reference windows get fg_perpendicular and ftau_D65_SNA from a table keyed by
			// enumEnEVGlazingType; e.g. TripplePaneGlazing gives 0.48 and 0.72. A glazing type not
			// listed keeps its existing values.
			foreach (P0Window win in pReferenceBuilding.Windows.Values)
			{
				switch (win.enumEnEVGlazingType)
				{
					case (Int16)EnEVEnums.EnEVGlazingType.TwoPaneGlazing:
						win.fg_perpendicular = 0.65f;
						win.ftau_D65_SNA = 0.78f;
						break;
					case (Int16)EnEVEnums.EnEVGlazingType.TripplePaneGlazing:
						win.fg_perpendicular = 0.48f;
						win.ftau_D65_SNA = 0.72f;
						break;
					case (Int16)EnEVEnums.EnEVGlazingType.SunProtectionGlazing:
						win.fg_perpendicular = 0.35f;
						win.ftau_D65_SNA = 0.62f;
						break;
					case (Int16)EnEVEnums.EnEVGlazingType.LightBand:
						win.fg_perpendicular = 0.7f;
						win.ftau_D65_SNA = 0.62f;
						break;
					case (Int16)EnEVEnums.EnEVGlazingType.LightDome:
						win.fg_perpendicular = 0.72f;
						win.ftau_D65_SNA = 0.73f;
						break;
				}
			}

			// Walks the source zones; only non-residential zones that have a reference zone with
			// the same ID are handled, and the others are skipped without an event.
			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				if (zone.ResultsParameterZone.bIsNonResidentialZone == true)
				{
					zoneCopy = pReferenceBuilding.GetZone(zone.strObjectID);

					// Only define Result if Zone is Non Res
					if (zoneCopy != null)
					{
						// For an unconditioned zone, only the hot-water, lighting and auxiliary
						// flags are copied onto the reference zone's existing results; no sums and
						// no fH_T_ref are produced.
						if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
						{
							// all benefits that are generated in the zone are taken from the appropriate building section
							zoneCopy.ResultsEnEV07.bConsiderDHW = zone.ResultsEnEV07.bConsiderDHW;
							zoneCopy.ResultsEnEV07.bConsiderLigthing = zone.ResultsEnEV07.bConsiderLigthing;
							zoneCopy.ResultsEnEV07.bConsiderAuxVentilation = zone.ResultsEnEV07.bConsiderAuxVentilation;
						}
						else
						{
							// EnEV-Results of Zone
							zoneCopy.ResultsEnEV07 = new ResultsEnEVZone();
							// Conditioned reference zones get new results, and the six consider
							// flags are copied from the source zone.
							zoneRes1 = zone.ResultsEnEV07;
							zoneRes = zoneCopy.ResultsEnEV07;

							zoneRes.bConsiderHeating = zoneRes1.bConsiderHeating;
							zoneRes.bConsiderCooling = zoneRes1.bConsiderCooling;
							zoneRes.bConsiderSteam = zoneRes1.bConsiderSteam;
							zoneRes.bConsiderDHW = zoneRes1.bConsiderDHW;
							zoneRes.bConsiderLigthing = zoneRes1.bConsiderLigthing;
							zoneRes.bConsiderAuxVentilation = zoneRes1.bConsiderAuxVentilation;

							// Default
							zoneCopy.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ZUL_Design  = -1;
							zoneCopy.ZoneVentilation.MechanicalVentilationForNonResZone.fVdot_ac_ABL_Design = -1;

							// fA_Ve is A.fValue divided by the zone's fV_e and is stored on both
							// zones; as float division, a zero fV_e gives infinity or NaN rather
							// than an exception.
							zoneRes1.fA_Ve = zoneRes1.A.fValue / zoneRes1.fV_e;
							zoneRes.fA_Ve = zoneRes1.fA_Ve;

							//search for warmer zone
							if (zone.ResultsParameterZone.ftheta_i_h_setpoint < 19)
							{
								// Zones with a heating setpoint below 19 add to the Below19 group
								// sums; in either branch the envelope parts also go into the
								// building-wide A totals.
								buildingRes1.H_T_BuildingPartsBelow19.fV_e += zone.Geometry.fV_e;
								buildingRes1.H_T_BuildingPartsBelow19.fA_NGF += zone.ResultsParameterZone.fA_NGF;
								// A
								buildingRes1.H_T_BuildingPartsBelow19.A.fA_D += zoneRes1.A.fA_D;
								buildingRes1.H_T_BuildingPartsBelow19.A.fA_iu += zoneRes1.A.fA_iu;
								buildingRes1.H_T_BuildingPartsBelow19.A.fA_s += zoneRes1.A.fA_s;
								// f
								buildingRes1.H_T_BuildingPartsBelow19.f.fA_W += zoneRes1.f.fA_W;
								buildingRes1.H_T_BuildingPartsBelow19.f.fA_AW += zoneRes1.f.fA_AW;
								// H_T
								buildingRes1.H_T_BuildingPartsBelow19.H_T.fH_T_D += zoneRes1.H_T.fH_T_D;
								buildingRes1.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_iu += zoneRes1.H_T.fF_X_H_T_iu;
								buildingRes1.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_s += zoneRes1.H_T.fF_X_H_T_s;

								buildingRes1.A.fA_D += zoneRes1.A.fA_D;
								buildingRes1.A.fA_iu += zoneRes1.A.fA_iu;
								buildingRes1.A.fA_s += zoneRes1.A.fA_s;

								// Below 12 only EnEV_Error_0003 is raised and fH_T_ref is not
								// computed; between 12 and 19 it is 0.53 + 0.1 / fA_Ve, e.g. fA_Ve
								// 0.5 gives 0.73.
								if (zone.ResultsParameterZone.ftheta_i_h_setpoint < 12)
								{
									if (theAdditionalInterfaces.theEvents != null)
										theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0003", "", true);
								}
								else
								{
									if (zoneRes1.fA_Ve > 0.0001f)
										zoneRes.fH_T_ref = 0.53f + 0.1f / zoneRes1.fA_Ve;
								}
							}
							else
							{
								// Setpoints of 19 and above go to the EqualOrGreater19 group.
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.fV_e += zone.Geometry.fV_e;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_NGF += zone.ResultsParameterZone.fA_NGF;
								// A
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_D += zoneRes1.A.fA_D;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_iu += zoneRes1.A.fA_iu;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_s += zoneRes1.A.fA_s;
								// f
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fA_W += zoneRes1.f.fA_W;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fA_AW += zoneRes1.f.fA_AW;
								// H_T
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fH_T_D += zoneRes1.H_T.fH_T_D;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_iu += zoneRes1.H_T.fF_X_H_T_iu;
								buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_s += zoneRes1.H_T.fF_X_H_T_s;

								buildingRes1.A.fA_D += zoneRes1.A.fA_D;
								buildingRes1.A.fA_iu += zoneRes1.A.fA_iu;
								buildingRes1.A.fA_s += zoneRes1.A.fA_s;

								// Window/Wall-Ratio
								if (zoneRes1.fA_Ve > 0.0001f)
								{
									// The formula depends on the zone's f.fValue: above 0.3 it is
									// 0.27 + 0.18 / fA_Ve, otherwise 0.23 + 0.12 / fA_Ve; with
									// fA_Ve 0.5 these give 0.63 and 0.47.
									if (zoneRes1.f.fValue > 0.3f)
										zoneRes.fH_T_ref = 0.27f + 0.18f / zoneRes1.fA_Ve;
									else
										zoneRes.fH_T_ref = (0.23f + 0.12f / zoneRes1.fA_Ve);
								}
							}
							// The reference value is copied back onto the source zone; where no
							// branch above set it, the value held by the new reference results is
							// copied instead.
							zoneRes1.fH_T_ref = zoneRes.fH_T_ref;
							// Every conditioned reference zone is set to air tightness Category_I.
							zoneCopy.ZoneVentilation.enumAirTightness = (Int16)AirTightness.Category_I;
						}
					}
				}
			}

			// AddUp is called on each part of pBuilding's results before its fValue is read and
			// copied to the reference, so the copies reflect every zone accumulated above.
			buildingRes1.H_T_BuildingPartsBelow19.f.AddUp();
			buildingRes.H_T_BuildingPartsBelow19.f.fA_AW = buildingRes1.H_T_BuildingPartsBelow19.f.fA_AW;
			buildingRes.H_T_BuildingPartsBelow19.f.fA_W = buildingRes1.H_T_BuildingPartsBelow19.f.fA_W;
			buildingRes.H_T_BuildingPartsBelow19.f.fValue = buildingRes1.H_T_BuildingPartsBelow19.f.fValue;

			buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fA_AW = buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fA_AW;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fA_W = buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fA_W;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fValue = buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fValue;

			buildingRes1.A.AddUp();
			buildingRes.A.fA_D = buildingRes1.A.fA_D;
			buildingRes.A.fA_iu = buildingRes1.A.fA_iu;
			buildingRes.A.fA_s = buildingRes1.A.fA_s;
			buildingRes.A.fValue = buildingRes1.A.fValue;

			buildingRes1.H_T_BuildingPartsBelow19.A.AddUp();
			buildingRes.H_T_BuildingPartsBelow19.A.fA_D = buildingRes1.H_T_BuildingPartsBelow19.A.fA_D;
			buildingRes.H_T_BuildingPartsBelow19.A.fA_iu = buildingRes1.H_T_BuildingPartsBelow19.A.fA_iu;
			buildingRes.H_T_BuildingPartsBelow19.A.fA_s = buildingRes1.H_T_BuildingPartsBelow19.A.fA_s;
			buildingRes.H_T_BuildingPartsBelow19.A.fValue = buildingRes1.H_T_BuildingPartsBelow19.A.fValue;

			buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_D = buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_D;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_iu = buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_iu;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_s = buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fA_s;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fValue = buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fValue;

			buildingRes1.H_T_BuildingPartsBelow19.H_T.AddUp();
			buildingRes.H_T_BuildingPartsBelow19.H_T.fH_T_D = buildingRes1.H_T_BuildingPartsBelow19.H_T.fH_T_D;
			buildingRes.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_iu = buildingRes1.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_iu;
			buildingRes.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_s = buildingRes1.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_s;
			buildingRes.H_T_BuildingPartsBelow19.H_T.fValue = buildingRes1.H_T_BuildingPartsBelow19.H_T.fValue;

			buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fH_T_D = buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fH_T_D;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_iu = buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_iu;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_s = buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_s;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fValue = buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fValue;

			// The building-wide fV_e and fA_NGF are not summed in this method; they are copied as
			// pBuilding already holds them, e.g. after PreparePostProcessing.
			buildingRes.fV_e = buildingRes1.fV_e;
			buildingRes.fA_NGF = buildingRes1.fA_NGF;
			buildingRes.H_T_BuildingPartsBelow19.fV_e = buildingRes1.H_T_BuildingPartsBelow19.fV_e;
			buildingRes.H_T_BuildingPartsBelow19.fA_NGF = buildingRes1.H_T_BuildingPartsBelow19.fA_NGF;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.fV_e = buildingRes1.H_T_BuildingPartsEqualOrGreater19.fV_e;
			buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_NGF = buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_NGF;

			// A group whose A total is below 0.0001 has no area to divide by, so its fA_Ve is set
			// to zero on both buildings instead of being computed.
			if (buildingRes1.H_T_BuildingPartsBelow19.A.fValue < 0.0001f)
			{
				buildingRes1.H_T_BuildingPartsBelow19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsBelow19.fA_Ve = 0;
				buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_exist = 0;
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_max = 0;
			}
			else
			{
				// fA_Ve is the group's A.fValue divided by its fV_e, guarded against a near-zero
				// volume; fH_T_specific_exist is H_T.fValue divided by A.fValue.
				if (buildingRes1.H_T_BuildingPartsBelow19.fV_e  > 0.0001f)
					buildingRes1.H_T_BuildingPartsBelow19.fA_Ve = buildingRes1.H_T_BuildingPartsBelow19.A.fValue / buildingRes1.H_T_BuildingPartsBelow19.fV_e;
				else
					buildingRes1.H_T_BuildingPartsBelow19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsBelow19.fA_Ve = buildingRes1.H_T_BuildingPartsBelow19.fA_Ve;
				if (buildingRes1.H_T_BuildingPartsBelow19.A.fValue > 0)
					buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_exist = buildingRes1.H_T_BuildingPartsBelow19.H_T.fValue / buildingRes1.H_T_BuildingPartsBelow19.A.fValue;
				else
					buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_exist = 0;
				// The Below19 limit is 0.7 + 0.13 / fA_Ve; e.g. A 400 and fV_e 1000 give fA_Ve 0.4
				// and a limit of 0.7 + 0.325 = 1.025.
				if (buildingRes1.H_T_BuildingPartsBelow19.fA_Ve > 0.0001f)
					buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_max = 0.7f + 0.13f / buildingRes1.H_T_BuildingPartsBelow19.fA_Ve;
				else
					buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_max = 0;
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_exist = buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_exist;
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_max = buildingRes1.H_T_BuildingPartsBelow19.fH_T_specific_max;
			}

			if (buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fValue < 0.0001f)
			{
				buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve = 0;
				buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = 0;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = 0;
			}
			else
			{
				if (buildingRes1.H_T_BuildingPartsEqualOrGreater19.fV_e > 0.0001f)
					buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve = buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fValue / buildingRes1.H_T_BuildingPartsEqualOrGreater19.fV_e;
				else
					buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve = buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve;
				if (buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fValue > 0.0001f)
					buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = buildingRes1.H_T_BuildingPartsEqualOrGreater19.H_T.fValue / buildingRes1.H_T_BuildingPartsEqualOrGreater19.A.fValue;
				else
					buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = 0;
				// The EqualOrGreater19 limit depends on the group's f.fValue: above 0.3 it is 0.35
				// + 0.24 / fA_Ve, otherwise 0.3 + 0.15 / fA_Ve; with fA_Ve 0.5 these give 0.83 and
				// 0.6.
				if (buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve > 0.0001f)
				{
					if (buildingRes1.H_T_BuildingPartsEqualOrGreater19.f.fValue > 0.3f)
						buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = 0.35f + 0.24f / buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve;
					else
						buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = 0.3f + 0.15f / buildingRes1.H_T_BuildingPartsEqualOrGreater19.fA_Ve;
				}
				else
					buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = 0;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = buildingRes1.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max;
			}
		}
		/// <summary>
		/// Accumulates the same two setpoint groups as AssignResultsEnEV07, but directly into
		/// pBuilding's own results, with nothing copied elsewhere. All sums use +=, so a second
		/// call on the same results object adds every zone again.
		/// </summary>
		internal void CalculateSpecificH_T(DIN18599Building pBuilding)
		{
			ResultsEnEVZone zoneRes;
			ResultsEnEVBuilding buildingRes = pBuilding.ResultsEnEV07;

			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				if (zone.ResultsParameterZone.bIsNonResidentialZone == true)
				{
					// CheckConditioning is called on each non-residential zone before its
					// IsNeitherHeatedNorCooled flag is read.
					zone.CheckConditioning();
					if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
					{
						zoneRes = zone.ResultsEnEV07;
						// A zero zone fV_e gives an infinite or NaN fA_Ve through float division
						// rather than an exception.
						zoneRes.fA_Ve = zoneRes.A.fValue / zoneRes.fV_e;

						// The building's fA_NGF receives every conditioned non-residential zone,
						// whichever group it falls into.
						buildingRes.fA_NGF += zone.ResultsParameterZone.fA_NGF;

						//search for warmer zone
						if (zone.ResultsParameterZone.ftheta_i_h_setpoint < 19)
						{
							// A setpoint below 19 selects the Below19 group and 19 or more selects
							// the EqualOrGreater19 group, matching AssignResultsEnEV07.
							buildingRes.H_T_BuildingPartsBelow19.fV_e += zone.Geometry.fV_e;
							buildingRes.H_T_BuildingPartsBelow19.fA_NGF += zone.ResultsParameterZone.fA_NGF;
							// A
							buildingRes.H_T_BuildingPartsBelow19.A.fA_D += zoneRes.A.fA_D;
							buildingRes.H_T_BuildingPartsBelow19.A.fA_iu += zoneRes.A.fA_iu;
							buildingRes.H_T_BuildingPartsBelow19.A.fA_s += zoneRes.A.fA_s;
							// f
							buildingRes.H_T_BuildingPartsBelow19.f.fA_W += zoneRes.f.fA_W;
							buildingRes.H_T_BuildingPartsBelow19.f.fA_AW += zoneRes.f.fA_AW;
							// H_T
							buildingRes.H_T_BuildingPartsBelow19.H_T.fH_T_D += zoneRes.H_T.fH_T_D;
							buildingRes.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_iu += zoneRes.H_T.fF_X_H_T_iu;
							buildingRes.H_T_BuildingPartsBelow19.H_T.fF_X_H_T_s += zoneRes.H_T.fF_X_H_T_s;
						}
						else
						{
							buildingRes.H_T_BuildingPartsEqualOrGreater19.fV_e += zone.Geometry.fV_e;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_NGF += zone.ResultsParameterZone.fA_NGF;
							// A
							buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_D += zoneRes.A.fA_D;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_iu += zoneRes.A.fA_iu;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fA_s += zoneRes.A.fA_s;
							// f
							buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fA_W += zoneRes.f.fA_W;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fA_AW += zoneRes.f.fA_AW;
							// H_T
							buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fH_T_D += zoneRes.H_T.fH_T_D;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_iu += zoneRes.H_T.fF_X_H_T_iu;
							buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fF_X_H_T_s += zoneRes.H_T.fF_X_H_T_s;
						}
					}
				}
			}

			// AddUp runs on every group part once all zones are in, and before any fValue below is
			// read.
			buildingRes.H_T_BuildingPartsBelow19.f.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.f.AddUp();
			buildingRes.H_T_BuildingPartsBelow19.A.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.A.AddUp();
			buildingRes.H_T_BuildingPartsBelow19.H_T.AddUp();
			buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.AddUp();

			// Gebäudeteile mit Innentemperaturen unter 19°C
			if (buildingRes.H_T_BuildingPartsBelow19.A.fValue < 0.0001f)
			{
				// An empty group gets zero fA_Ve and fH_T_specific_exist; its fH_T_specific_max is
				// not written in this case.
				buildingRes.H_T_BuildingPartsBelow19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_exist = 0;
			}
			else
			{
				buildingRes.H_T_BuildingPartsBelow19.fA_Ve = buildingRes.H_T_BuildingPartsBelow19.A.fValue / buildingRes.H_T_BuildingPartsBelow19.fV_e;
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_exist = buildingRes.H_T_BuildingPartsBelow19.H_T.fValue / buildingRes.H_T_BuildingPartsBelow19.A.fValue;
				// Each limit here is the matching AssignResultsEnEV07 formula multiplied by 0.76;
				// e.g. fA_Ve 0.5 gives (0.7 + 0.26) * 0.76 = 0.7296 for Below19.
				buildingRes.H_T_BuildingPartsBelow19.fH_T_specific_max = (0.7f + 0.13f / buildingRes.H_T_BuildingPartsBelow19.fA_Ve) * 0.76f;
			}

			// Gebäudeteile mit Innentemperaturen ab 19°C
			if (buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fValue < 0.0001f)
			{
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve = 0;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = 0;
			}
			else
			{
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve = buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fValue / buildingRes.H_T_BuildingPartsEqualOrGreater19.fV_e;
				buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_exist = buildingRes.H_T_BuildingPartsEqualOrGreater19.H_T.fValue / buildingRes.H_T_BuildingPartsEqualOrGreater19.A.fValue;
				// With f.fValue above 0.3 the limit is (0.35 + 0.24 / fA_Ve) * 0.76, otherwise
				// (0.3 + 0.15 / fA_Ve) * 0.76; fA_Ve 0.5 gives 0.6308 or 0.456.
				if (buildingRes.H_T_BuildingPartsEqualOrGreater19.f.fValue > 0.3f)
					buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = (0.35f + 0.24f / buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve) * 0.76f;
				else
					buildingRes.H_T_BuildingPartsEqualOrGreater19.fH_T_specific_max = (0.3f + 0.15f / buildingRes.H_T_BuildingPartsEqualOrGreater19.fA_Ve) * 0.76f;
			}
		}

		/// <summary>
		/// For each conditioned non-residential zone, collects the transfer values of its
		/// construction elements into the zone's H_T parts, and adds the zone volume and fA_NGF to
		/// the building results.
		/// </summary>
		internal void PreparePostProcessing(DIN18599Building pBuilding, bool vfOpen)
		{
			ResultsEnEVBuilding buildingRes = pBuilding.ResultsEnEV07;
			ResultsEnEVZone zoneRes;
			ResultsEnEVHT htRes;
			ResultsEnEVWindowWallRatio fRes;
			ResultsEnEVA aRes;

			// ----------------------------------
			// Building
			// ----------------------------------

			aRes = buildingRes.A;
			// The building A is reset here, but the building fV_e and fA_NGF are only added to, so
			// repeated calls on the same results object add the zones again.
			aRes.Reset();

			// temp var
			ResultsEnEVA aResZone;
			bool bHeated;
			bool bCooled;
			float fHT = 0;
			float fftemp = 0;
			float fVe = 0;
			float fFx = 1;

			foreach (P0Zone zone in pBuilding.Zones.Values)
			{
				if (zone.ResultsParameterZone.bIsNonResidentialZone == true)
				{
					zoneRes = zone.ResultsEnEV07;

					// Only if Zone has conditioning
					if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == false)
					{
						// A near-zero volume raises EnEV_Error_0001, but processing continues and
						// that volume is still stored and summed.
						if (zone.Geometry.fV_e < 0.0001f)
							if (theAdditionalInterfaces.theEvents != null)
								theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, zone.strObjectID, zone.strName, (short)44, "EnEV_Error_0001", "", true);

						zoneRes = zone.ResultsEnEV07;

						htRes = zoneRes.H_T;
						fRes = zoneRes.f;
						aResZone = zoneRes.A;

						// Volume for both is the same
						fVe = zone.Geometry.fV_e;
						// zoneRes.fV_e is the divisor for fA_Ve in AssignResultsEnEV07 and
						// CalculateSpecificH_T.
						zoneRes.fV_e = fVe;
						buildingRes.fV_e += fVe;
						buildingRes.fA_NGF += zone.ResultsParameterZone.fA_NGF;

						// IsHeated chooses the heating transfer value; any zone that is not heated
						// uses the cooling value.
						bHeated = zone.ResultsParameterZone.IsHeated;
						bCooled = zone.ResultsParameterZone.IsCooled;

						P2ResultsParameterConstructionElement pResParCe = null;
						P2ResultsTransmissionAndSolar pRes = null;
						P0Zone adjZone = null;

						foreach (P0ConstructionElement ce in zone.ConstructionElements.Values)
						{
							// Get ResultsParameters for current zone
							pResParCe = ce.ResultsParameter;
							// Element results are fetched for the current zone's ID, and their
							// heating-case adjacency decides below which H_T part, if any,
							// receives the value.
							pRes = ce.GetResultsForCe(zone.strObjectID);
							adjZone = null;

							// Skip internal construction elements
							if (pRes.enAdjacentToCaseHeating != AdjacentTo.Internal)
							{
								// Reduction Factor for case heating
								fFx = pResParCe.fFx;
								// The element's fFx is replaced by 1 when its results use the DIN
								// 13370 value or its construction flags the unheated space as
								// already included, so those elements add fHT unscaled.
								if (pRes.bUseValueOfDIN13370 == true)
									fFx = 1f;
								if ((ce.Construction != null) && ce.Construction.bUnheatedSpaceIncludedinUValueAccordingDIN_EN_ISO6946 == true)
									fFx = 1f;

								// Heating or cooling value based on conditioning
								if (bHeated == true)
									fHT = pRes.Heating.fValue;
								else
									fHT = pRes.Cooling.fValue;

								// The adjacency decides the target. ZoneOutside feeds fH_T_D,
								// fF_X_H_T_iu or fF_X_H_T_s by element type, unconditioned
								// neighbours feed fF_X_H_T_iu, ground feeds fF_X_H_T_s, and
								// zone-to-zone or unlisted cases add nothing. Inside this switch,
								// continue moves on to the next element, which has the same effect
								// as break because nothing follows the switch.
								switch (pRes.enAdjacentToCaseHeating)
								{
									case AdjacentTo.ZoneZone:
										continue;
									// ZoneUncondited
									case AdjacentTo.ZoneUnconditionedZone:
										// When bCalculateWithFXCaseHeating is false the neighbour
										// is looked up; a missing or conditioned neighbour reaches
										// the break and adds nothing.
										if (pRes.bCalculateWithFXCaseHeating == false)
										{
											adjZone = ce.GetAdjacentZone(zone.strObjectID);
											if (adjZone != null && adjZone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
											{
												// Fx-Factor based on Construction
												if (ce.Fx.enumConstructionElementType == (Int16)ConstructionElementType.Roof_SystemBoundary)
												{
													// Fx = (theta_int_setpoint - theta_ue_Jan) / (theta_int_setpoint + 1.3 K)
													fftemp = zone.ResultsParameterZone.ftheta_i_h_setpoint;
													// E.g. a setpoint of 20 and a neighbour fTheta_u_Jan
													// of 5 give 15 / 21.3 ≈ 0.704, so an fHT of 10 adds
													// about 7.04.
													fftemp = (fftemp - adjZone.ResultsParameterZone.fTheta_u_Jan) / (fftemp + 1.3f);

													// Value with additional Fx factor
													fftemp = fHT * fftemp;

													// Sum
													htRes.fF_X_H_T_iu += fftemp;
													continue;
												}
												else
												{
													// Other element types next to an unconditioned
													// neighbour are scaled by the element's own fFx.
													fftemp = fHT * fFx;
													htRes.fF_X_H_T_iu += fftemp;
													continue;
												}
											}
										}
										else
										{
											// With bCalculateWithFXCaseHeating true, the element's
											// fFx is used without looking at the neighbour.
											fftemp = fHT * fFx;
											htRes.fF_X_H_T_iu += fftemp;
											continue;
										}
										break;
									case AdjacentTo.ZoneOutside:
										{
											// Element types not listed below add nothing for an
											// outside adjacency.
											switch (ce.Fx.enumConstructionElementType)
											{
												case (Int16)ConstructionElementType.Wall_Window_Ceiling_2_Outside:
												case (Int16)ConstructionElementType.Roof_SystemBoundary:
												// WindowOrDoor: same row (Wall_Window_Ceiling_2_Outside) as OuterWall
													// Outer walls, roofs and windows facing outside
													// count directly, without Fx.
													fftemp = fHT;
													htRes.fH_T_D += fftemp;
													break;
												case (Int16)ConstructionElementType.Ceiling_2_UnheatedAttic:
												case (Int16)ConstructionElementType.Wall_Ceiling_2_Abseite:
												// DormerStepDown: row Roof_SystemBoundary, counted directly above
												// AdjoiningRoofWindow: row Roof_SystemBoundary, counted directly above
												// Skylight: row Roof_SystemBoundary, counted directly above
												// VerticalGlazing: row Wall_Window_Ceiling_2_Outside, counted directly above
												// GableWall: row Wall_Window_Ceiling_2_Outside, counted directly above
													fftemp = fHT * fFx;
													htRes.fF_X_H_T_iu += fftemp;
													break;
												// GableroofSlope, RooftopSlope, RoofWindow: row Roof_SystemBoundary, counted directly above
												// case (Int16)EnumConstructionElementType.GableroofSlope:
												// case (Int16)EnumConstructionElementType.RooftopSlope:
												// case (Int16)EnumConstructionElementType.RoofWindow:
													// {
														// fftemp = fHT * fFx;
														// htRes.fF_X_H_T_iu += fftemp;
														// break;
													// }
												// FlatRoof: row Roof_SystemBoundary, counted directly above
												// FlatRoofGlazing: row Roof_SystemBoundary, counted directly above
												// RoofWindowFlatRoofConstruction: row Roof_SystemBoundary, counted directly above
												// SkylightStructure: row Roof_SystemBoundary, counted directly above
												// HorizontalGlazing: row Roof_SystemBoundary, counted directly above
												// InclinedGlazing: row Roof_SystemBoundary, counted directly above
												// Floors and horizontal or flat roof parts are
												// summed together with ground elements.
												case (Int16)ConstructionElementType.Floor_2_Ground_Without_Perimeter:
												case (Int16)ConstructionElementType.Elevated_Floor:
												// Rooflight: row Roof_SystemBoundary, counted directly above
												// GlassRoof: row Roof_SystemBoundary, counted directly above
													fftemp = fHT * fFx;
													htRes.fF_X_H_T_s += fftemp;
													break;
											}
											break;
										}
									case AdjacentTo.ZoneGround:
										// Ground + Fx Heatloss
										if (ce.Fx.bCalculateCaseHeatingWithFx == true)
										{
											// Ground elements always go to fF_X_H_T_s; fFx applies
											// only when ce.Fx.bCalculateCaseHeatingWithFx is set,
											// e.g. fHT 10 with fFx 0.6 adds 6, otherwise the full
											// 10.
											fftemp = fHT * fFx;
											htRes.fF_X_H_T_s += fftemp;
										}
										else
										{
											fftemp = fHT; // Fx not used
											htRes.fF_X_H_T_s += fftemp;
										}
										break;
								}
							}
						}

						// AddUp runs once per zone after all of its elements; the zone's H_T parts
						// are not reset in this method, so the sums add onto whatever they already
						// held.
						htRes.AddUp();
					}
				}
			}

			aRes.AddUp();
		}
	}
}
