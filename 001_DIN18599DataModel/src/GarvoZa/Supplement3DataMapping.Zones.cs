/*
 * Maps the per-zone results of the active DIN 18599 model into Supplement 3 zone records and into
 * building-level flags, counters and area sums. MapZones reads _DIN18599DataModelActive, writes to
 * _Supplement3QuaderProjectBuildingActive and hands fabric, carrier-share and write steps to
 * helpers on Supplement3MappingActive. Every zone gets geometry and service flags; conditioned
 * zones also get a user profile, envelope data, fabric, monthly heating and cooling balances and
 * energy results. Building-level values are summed over zones, switched on by any zone or
 * overwritten by the last one. At the end the zones are sorted by name and renumbered, and the
 * residential and non-residential flags are merged.
 */
namespace GarvoZa
{
	using System;
	using System.Collections.Generic;
	using System.Linq;
	using System.Runtime.InteropServices;
	using System.Xml.Serialization;
	using DIN18599DataModel;
	using DIN18599DataModel.DIN18599MethodParameters;
	using DIN18599DataModel.DIN18599Enumerations;
	using DIN18599DataModel.P0GeneralModel;
	using static System.String;
	using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
	using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
	using FenreRia;
	using P2Enums = DIN18599DataModel.DIN18599Enumerations.P2Enums;
	using LampType = DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType;
	using P1EnergySummary = DIN18599DataModel.P1Navigator.P1EnergySummary;
	using P2NetEnergyAnnual = DIN18599DataModel.P2HeatingCooling.P2NetEnergyAnnual;
	using P4LightingDomain = DIN18599DataModel.P4Lighting.P4LightingDomain;
	using Supplement3 = AlveRel.Supplement3;

	public partial class Supplement3DataMapping : IGarvoZa
	{
		/// <summary>
		/// Takes no arguments and returns nothing; it works only through the fields of this partial
		/// class. The zone counters and the conditioned and not-conditioned area sums on the
		/// building are only ever incremented here and never reset, so they add on to whatever
		/// values they hold when the method is called. The Zones list itself is replaced as a whole
		/// at the end.
		/// </summary>
		private void MapZones()
		{

			// Nothing is mapped without building results or before the calculation has run at
			// least one iteration.
			if (_DIN18599DataModelActive.ResultsParameterBuilding == null) return;

			// A run with zero iterations returns before the building-use flags are reset, so
			// whatever the building held from earlier stays untouched.
			if (_DIN18599DataModelActive.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1) return;

			if (_DIN18599DataModelActive.Zones.Count < 0) return;

			// Each zone is added as soon as it is created and filled in place afterwards. The list
			// is assigned to the building only after the loop, so an exception while mapping any
			// zone leaves the building's previous Zones list in place, although counters and area
			// sums already touched stay changed.
			List<Zone> lZones = new List<Zone>();
			Zone objZone = null;
			// Gives provisional indices 1, 2, 3 in input order; the same counter is reset and
			// reused for the final numbering after sorting.
			int nCounter = 1;
			float fnetFloorArea = 0;

			// Starts at 1 rather than 0 so that a first zone whose net floor area is not positive
			// keeps its per-area values equal to the absolute sums instead of turning them into
			// zero.
			float totalNetFloorArea = 1;
			// Starts at 1 for the same reason: a first zone without a positive design volume gets
			// an air exchange equal to area-related flow times area, e.g. 4 × 100 = 400, with no
			// division by volume.
			float inverseVolume = 1;

			EnergyResultsWithShares resultWithShares;
			EnergyResultsWithShares buildingfunctionH_C_SharesEnergyNeed = new EnergyResultsWithShares();
			// Holds the monthly heating balance of a zone and is later pointed at the cooling
			// balance; both passes read it through the same indexer and t_x members.
			P2NetEnergyAnnual heating = null;

			// These running sums are shared by the heating and cooling passes of every zone, which
			// is why each pass sets them back to zero before its monthly loop.
			float numberOfHours = 0;
			float tempearature = 0;
			float totalAirflowOutside = 0;
			float VairMech = 0;
			float VairMech_we = 0;
			// Counts only zones that are heated or cooled; unconditioned zones are skipped here
			// even though they still get a Zone record below.
			int numberOfZones = 0;
			float shareActiveZones;

			bool isSingleZone;
			Dictionary<enumCodePrefix, int> dict = null;

			// Counts heated or cooled zones. shareActiveZones is derived from this count and is 1
			// when there are none.
			foreach (P0Zone zone in _DIN18599DataModelActive.Zones.Values)
			{
				if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled == false) { numberOfZones++; }
			}

			// With four conditioned zones the share becomes 1 / 4 = 0.25; the float division keeps
			// the fraction.
			shareActiveZones = 1;

			if (numberOfZones > 0)
			{
				shareActiveZones = shareActiveZones / numberOfZones;
			}

			// Both flags are reset and set again per zone. At the end both being set is turned
			// into the mixed-use flag.
			_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.NonResidential = false;
			_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.Residential = false;

			// An empty building-level opaque list means the zone loop fills it itself. In that
			// case elements are renumbered per prefix through dict; otherwise dict stays null and
			// is never read.
			isSingleZone = !_Supplement3QuaderProjectBuildingActive.BuildingFabric.RawElements.OpaqueElements.Any();
			dict = null;
			if (isSingleZone)
			{
				// One dictionary serves both the opaque and the transparent loops of all zones, so
				// elements that share a prefix continue one numbering sequence across element
				// kinds and zones.
				dict = new Dictionary<enumCodePrefix, int>();
			}

			foreach (P0Zone zone in _DIN18599DataModelActive.Zones.Values)
			{
				// A record is made for every model zone, conditioned or not, so the output always
				// has as many zones as the model.
				objZone = new Zone();
				lZones.Add(objZone);
				objZone.Prefix = enumCodePrefix.Z;
				// Provisional index. Zones are renumbered after sorting by name at the end.
				objZone.Index = nCounter++;
				// Name is later the sort key for the output order and is passed to the Write
				// helpers of the energy results.
				objZone.objectID = zone.strObjectID;
				objZone.Name = zone.strName;

				// The chained assignment also stores the area in fnetFloorArea, which all area
				// sums of this zone read. FloorHeight and MeanStoreyHeight both take fh_G. A
				// living area of 0.1 or less, e.g. 0.05, is stored as 0.
				objZone.Geometry = new ZoneGeometry
				{
					NetFloorArea = fnetFloorArea = zone.Geometry.fA_NGF,
					FloorHeight = zone.Geometry.fh_G,
					LivingArea = zone.ResultsParameterZone.fA_Wfl > 0.1F ? zone.ResultsParameterZone.fA_Wfl : 0,
					MeanStoreyHeight = zone.Geometry.fh_G,
				};
				if (fnetFloorArea > 0)
				{
					// Holds the reciprocal of the zone's net floor area, not a total. It turns the
					// absolute sums below into values per square metre, e.g. 250 m² gives 0.004.
					// When the area is not positive, the value from the previous zone, or 1 for
					// the first zone, stays in place.
					totalNetFloorArea = 1 / fnetFloorArea;
				}

				if (zone.Geometry.fV_design > 0)
				{
					// Reciprocal of the design volume, used to turn an area-related airflow into
					// an air change rate. When the volume is not positive, the previous zone's
					// value is kept.
					inverseVolume = 1 / zone.Geometry.fV_design;
				}

				// A set point of exactly 18 sets neither flag; 17 gives IsLowTemperature and 20
				// gives IsDefaultTemperature.
				objZone.Charateristics = new ZoneCharateristics
				{
					IsLowTemperature = zone.ResultsParameterZone.ftheta_i_h_setpoint < 18,
					IsDefaultTemperature = zone.ResultsParameterZone.ftheta_i_h_setpoint > 18,
				};

				// Unconditioned
				if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					// Counted per zone; the matching conditioned counter is incremented in the
					// other branch, so the two counts add up to the number of zones mapped here.
					_Supplement3QuaderProjectBuildingActive.Geometry.NumberOfZonesNotThermallyConditioned++;
					objZone.Charateristics.notConditioned = true;
					objZone.Charateristics.hasVentilation = zone.ResultsParameterZone.IsVentilated;
					objZone.Charateristics.hasDHW = zone.ResultsParameterZone.HasDHWDemand;

					// Lighting counts as present only above 0.1 of final energy, so that rounding
					// residue is not counted. The same threshold is used in the conditioned
					// branch.
					objZone.Charateristics.hasLighting = zone.P4LightingResults.Q_l_f.fValue > 0.1F;

					// The area sums use fnetFloorArea, so a zone with zero area still sets its
					// flag but adds nothing to the building-level area.
					if (zone.ResultsParameterZone.IsVentilated)
					{
						objZone.Charateristics.hasVentilation = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.NotConditionedAreas.MechanicalVentilation += fnetFloorArea;
					}
					if (zone.ResultsParameterZone.HasDHWDemand)
					{
						objZone.Charateristics.hasDHW = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.NotConditionedAreas.DHW += fnetFloorArea;
					}
					if (zone.P4LightingResults.Q_l_f.fValue > 0.1F)
					{
						objZone.Charateristics.hasLighting = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.NotConditionedAreas.Lighting += fnetFloorArea;
					}
				}
				else // Conditioned
				{
					// A conditioned zone can be both heated and cooled; its area then enters both
					// the Heating and the Cooling sums below, so those sums can together exceed
					// the total conditioned area.
					_Supplement3QuaderProjectBuildingActive.Geometry.NumberOfZonesThermallyConditioned++;

					objZone.Charateristics.notConditioned = false;
					if (zone.ResultsParameterZone.IsHeated)
					{
						objZone.Charateristics.IsHeated = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.ThermalConditionedAreas.Heating += fnetFloorArea;
					}
					if (zone.ResultsParameterZone.IsCooled)
					{
						objZone.Charateristics.IsCooled = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.ThermalConditionedAreas.Cooling += fnetFloorArea;
					}
					if (zone.ResultsParameterZone.IsVentilated)
					{
						objZone.Charateristics.hasVentilation = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.ThermalConditionedAreas.MechanicalVentilation += fnetFloorArea;
					}
					if (zone.ResultsParameterZone.HasDHWDemand)
					{
						objZone.Charateristics.hasDHW = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.ThermalConditionedAreas.DHW += fnetFloorArea;
					}

					if (zone.P4LightingResults.Q_l_f.fValue > 0.1F)
					{
						objZone.Charateristics.hasLighting = true;
						_Supplement3QuaderProjectBuildingActive.Geometry.ThermalConditionedAreas.Lighting += fnetFloorArea;
					}

					// BuildingVolume takes fV_e, while Volume below takes fV_design; the
					// compactness ratios use fV_e.
					objZone.Geometry.BuildingVolume = zone.Geometry.fV_e;

					objZone.EnvelopeAndStructure.MeanTransmissionHeatGain = zone.ResultsParameterZone.fH_T_rel_18599;

					objZone.Geometry.ThermalHullArea = zone.ResultsParameterZone.A.fValue;
					objZone.Geometry.Volume = zone.Geometry.fV_design;
					// Envelope area over volume and over floor area, e.g. A = 600 m² with fV_e =
					// 1200 m³ gives 0.5 and with 400 m² floor area gives 1.5. A volume or area
					// that is not positive yields 0 instead of a division.
					objZone.Geometry.Compactness = new CompactnessRatios
					{
						CompactnessToVolume = zone.Geometry.fV_e > 0 ? zone.ResultsParameterZone.A.fValue / zone.Geometry.fV_e : 0,
						CompactnessToNetFloorArea = zone.Geometry.fA_NGF > 0 ? zone.ResultsParameterZone.A.fValue / zone.Geometry.fA_NGF : 0,
					};

					#region RoomHeight

					// Declared inside the zone branch, so each zone starts its height sums at
					// zero.
					float roomHeightArea = 0;
					float roomHeightVolume = 0;

					foreach (P4LightingDomain domain in zone.LightingDomains.Values)
					{
						// Area-weighted mean room height over the lighting domains that have a
						// height. Domains of 0.1 or less are left out of both sums.
						if (domain.fh_R > 0.1F)
						{
							roomHeightArea += domain.fA;
							roomHeightVolume += domain.fh_R * domain.fA;
						}
					}

					// For domains of 100 m² at 3 m and 50 m² at 4.5 m the mean is (300 + 225) /
					// 150 = 3.5 m. If no domain has a height above 0.1, or the summed area is 0.1
					// or less, the room height is 0.
					if (roomHeightArea > 0.1F)
					{
						objZone.Geometry.RoomHeight = roomHeightVolume / roomHeightArea;
					}
					else
					{
						objZone.Geometry.RoomHeight = 0;
					}

					#endregion

					#region Userprofile
					// The heat input adds the zone's fq_I_p and fq_I_fac, e.g. 2 + 3 = 5. The
					// heating set temperature comes from the user profile minimum, while the
					// temperature flags above read the setpoint in the zone results.
					objZone.UserProfile = new UserProfile
					{
						LightingMaintenanceValue = zone.BoundaryCondition.UserProfile.fE_m,
						AnnualPeriodOfUsage = zone.ResultsParameterZone.fd_nutz_a,
						DailyHoursOfUsage = zone.ResultsParameterZone.ft_nutz_d,
						HeatInputFromPersonsAndTechnicalDevices = zone.ResultsParameterZone.fq_I_p + zone.ResultsParameterZone.fq_I_fac,
						RoomSetTemperatureHeating = zone.BoundaryCondition.UserProfile.ftheta_i_h_min,
						RoomSetTemperatureCooling = zone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint,

					};

					// Both branches write the same three values from fVdot_a, so residential and
					// non-residential zones are handled alike for outside air.
					if (zone.ResultsParameterZone.bIsNonResidentialZone)
					{
						objZone.UserProfile.MinimumOutsideAirVolumeFlowRelatedToArea = zone.ResultsParameterZone.fVdot_a;
						// Gives an air change rate: area-related flow times area divided by
						// volume, e.g. 4 m³/(h·m²) × 100 m² / 300 m³ = 1.33 per hour.
						objZone.UserProfile.MinimumOutsideAirExchange = zone.ResultsParameterZone.fVdot_a * fnetFloorArea * inverseVolume;
						// Absolute outside-air flow without the volume, e.g. the same 4 m³/(h·m²)
						// on 100 m² gives 400 m³/h.
						objZone.UserProfile.MinimumOutsideAirVolumeFlow = zone.ResultsParameterZone.fVdot_a * fnetFloorArea;
					}
					else
					{
						objZone.UserProfile.MinimumOutsideAirVolumeFlowRelatedToArea = zone.ResultsParameterZone.fVdot_a;
						objZone.UserProfile.MinimumOutsideAirExchange = zone.ResultsParameterZone.fVdot_a * fnetFloorArea * inverseVolume;
						objZone.UserProfile.MinimumOutsideAirVolumeFlow = zone.ResultsParameterZone.fVdot_a * fnetFloorArea;
					}

					// When P2Results or Q_h_b_a is null, the window air change keeps the value a
					// new UserProfile starts with.
					if (zone.P2Results?.Q_h_b_a != null)
					{
						// Mean window air change over the twelve monthly results, using the
						// usage-period values only. It requires at least 12 entries.
						objZone.UserProfile.AirChangeRate_Windows = (
								zone.P2Results.Q_h_b_a[0].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[2].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[3].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[4].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[5].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[6].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[7].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[8].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[9].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[10].Q_b_nutz.H_V.H_V_win.fn_win
							+ zone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_win.fn_win
						) / 12;
					}

					if (zone.BoundaryCondition.UserProfile.bIsStandardProfile)
					{
						// Set by any standard-profile zone; a free-entry zone sets its own flag
						// below, so a building with both kinds of zones ends with both flags true.
						_Supplement3QuaderProjectBuildingActive.Utilization.AreUserProfilesAccording18599FromPart10 = true;
						objZone.UserProfile.UserProfileSpecification.IsStandardUserProfile = zone.BoundaryCondition.UserProfile.bIsStandardProfile;
						if (zone.ResultsParameterZone.bIsNonResidentialZone)
						{
							// Characters 1 and 2 of the object ID are taken as the profile number,
							// so the first character is skipped.
							objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = zone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 2);
							// Profile 22 uses sub-profiles, so four characters are taken and "_"
							// becomes ".", giving a dotted sub-profile number.
							if (objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile == "22")
							{
								objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile =
									zone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 4).Replace("_", ".");
							}

							// Workaround archive for user profile "01_Standard"
							if (objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile[0] == '0')
							{
								// Runs after the profile 22 check, so "22.1" is kept; for an ID
								// beginning "n05" the result "05" becomes "5", taken from the
								// third character alone.
								objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile =
									zone.BoundaryCondition.UserProfile.strObjectID.Substring(2, 1);
							}
						}
						else
						{
							// Only this exact ID maps to "EFH"; every other standard residential
							// profile maps to "MFH".
							if (zone.BoundaryCondition.UserProfile.strObjectID == "w01_ResidentialBuilding_EFH")
							{
								objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = "EFH";
							}
							else
							{
								objZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = "MFH";
							}
						}
					}
					else
					{
						// This branch is reached only when bIsStandardProfile is false, so
						// IsFreeDefinition is set to true here.
						objZone.UserProfile.UserProfileSpecification.IsFreeDefinition = !zone.BoundaryCondition.UserProfile.bIsStandardProfile;
						_Supplement3QuaderProjectBuildingActive.Utilization.AreUserProfilesAccordingFreeEntry = true;
					}

					// Set for every conditioned zone, whether its profile is standard or free.
					objZone.UserProfile.UserProfileSpecification.IsResidential = !zone.ResultsParameterZone.bIsNonResidentialZone;

					if (zone.ResultsParameterZone.bIsNonResidentialZone)
					{
						_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.NonResidential = true;
					}
					else
					{
						_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.Residential = true;

						// Every residential zone overwrites these building-level values, so the
						// last residential zone in the loop sets them.
						if (_Supplement3QuaderProjectBuildingActive.Geometry.Residential.NetFloorAreaFromLivingArea == null) _Supplement3QuaderProjectBuildingActive.Geometry.Residential.NetFloorAreaFromLivingArea = new ConditionedAreaQuantities();
						// The container is created only when missing, so an existing instance is
						// kept and only its Area is replaced.
						_Supplement3QuaderProjectBuildingActive.Geometry.Residential.NetFloorAreaFromLivingArea.Area =
												zone.ResultsParameterZone.fA_NGF;

						// fA_N comes from the building-level GEG results, so every residential
						// zone writes the same value here.
						if (_DIN18599DataModelActive.ResultsGEG20 != null)
						{
							_Supplement3QuaderProjectBuildingActive.Geometry.Residential.NetFloorAreaFromOtherQuantity.Area =
												_DIN18599DataModelActive.ResultsGEG20.fA_N;
						}

						_Supplement3QuaderProjectBuildingActive.Geometry.Residential.NumberOfLivingUnits =
												zone.Geometry.sn_we;
					}

					// The flags are building-level, so the last conditioned zone in the loop
					// decides them.
					if (zone.Geometry.fV_design > 0)
					{
						_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsNetVolumeFromNetFloorAreaAndRoomHeight = true;
						_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsNetVolumeSimplifiedFromTotalVolume = false;
					}
					else
					{
						_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsNetVolumeFromNetFloorAreaAndRoomHeight = false;
						_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsNetVolumeSimplifiedFromTotalVolume = true;
					}
					// Values at or below 0.015 are treated as not set and leave the target
					// unchanged.
					if (zone.ResultsParameterZone.fn_50 > 0.015F)
					{
						objZone.EnvelopeAndStructure.AirTightnessPerVolume_n_50 = zone.ResultsParameterZone.fn_50;
					}

					if (zone.ResultsParameterZone.fq_50 > 0.015F)
					{
						// Accumulates onto the zone's own fresh object, which in practice gives
						// the zone's value.
						objZone.EnvelopeAndStructure.AirTightnessPerArea_q_50 += zone.ResultsParameterZone.fq_50;
					}

					// The flags only ever change from false to true, so any zone in a category
					// marks the whole building. Unlisted categories set nothing.
					switch (zone.ZoneVentilation.enAirTightness)
					{
						case P2Enums.AirTightness.Category_I:       // Category-I 
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsAirTightnessStandardWithProof = true;
							break;
						case P2Enums.AirTightness.Measured:
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsAirTightnessFreeEntry = true;
							break;
						case P2Enums.AirTightness.Category_II:
						case P2Enums.AirTightness.Category_III:
						case P2Enums.AirTightness.Category_IV:
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.IsAirTightnessStandardWithoutProof = true;
							break;

					}

					// Surcharges at or below 0.0001 are treated as not given.
					if (zone.ResultsParameterZone.fDelta_U_WB > 0.0001F)
					{
						objZone.EnvelopeAndStructure.ThermalBridgesMeanSurcharge = zone.ResultsParameterZone.fDelta_U_WB;
					}

					// As with air tightness, these three flags only go from false to true, so
					// zones with different modes can leave several set; a mode not listed sets
					// none.
					switch (zone.enModeThermalBridge)
					{
						case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:        // Standard: ΔUWB  = 0,05 W/(m²K)                                                   
						case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.AreHeatBridgesStandardWithProof = true;
							break;
						case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
						case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.AreHeatBridgesStandardWithoutProof = true;
							break;
						case P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:        // bWbIncludedInSimulation
						case P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:        // Value User defined     
						case P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:        // Linear thermal heat coefficients 
							_Supplement3QuaderProjectBuildingActive.Characteristics.BuildingFabricSpecs.AreHeatBridgesFreeEntry = true;
							break;
					}
					// A new object per zone; its TypeOfZone is set only for the four listed modes,
					// each to its own member.
					objZone.ConstructionWeight = new ConstructionWeight();
					// Unlisted modes leave TypeOfZone at its default.
					switch (zone.enCalculateC_wirk)
					{
						case P2Enums.ModeCalculateC_wirk.DIN_EN_13786:
							objZone.ConstructionWeight.TypeOfZone = Supplement3.i;
							break;
						case P2Enums.ModeCalculateC_wirk.Simplified_Lightweight:
							objZone.ConstructionWeight.TypeOfZone = Supplement3.k;
							break;
						case P2Enums.ModeCalculateC_wirk.Simplified_Middleweight:
							objZone.ConstructionWeight.TypeOfZone = Supplement3.l;
							break;
						case P2Enums.ModeCalculateC_wirk.Simplified_Heavyweight:
							objZone.ConstructionWeight.TypeOfZone = Supplement3.j;
							break;
					}
					// Taken from the zone's P2 results whatever mode chose TypeOfZone above.
					objZone.ConstructionWeight.EffectiveStorageCapacity = zone.P2Results.fC_wirk;

					// Every lighting domain of the zone is visited; domains without
					// ArtificialLighting are skipped, and a mode other than 0, 1 or 2 sets no
					// method flag. All flags here are building-level and only become true.
					foreach (P4LightingDomain domain in zone.LightingDomains.Values)
					{
						if (domain.ArtificialLighting != null)
						{
							// Mode 1 is the tabular approach, mode 2 split flux and mode 0
							// detailed simulation. Lamp types are recorded only for the tabular
							// approach.
							if (domain.ArtificialLighting.enumArtificialLightingMode == 1)
							{
								_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.IsLightingPowerCalculatedWithTabularApproach = true;

								// enumLamp is compared with byte-cast LampType values, so it holds
								// the numeric lamp code; a code not listed sets no lamp flag, and
								// domains with different lamps leave several flags true.
								switch (domain.ArtificialLighting.enumLamp)
								{
									case (byte)LampType.Incandescent:
										_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.HasLampsIncandescent = true;
										break;
									case (byte)LampType.Halogen:
										_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.HasLampsHalogen = true;
										break;
									case (byte)LampType.FluorescentTubeCB:
									case (byte)LampType.FluorescentTubeLLB:
									case (byte)LampType.FluorescentTubeEB:
									case (byte)LampType.FluorescentCompactCB:
									case (byte)LampType.FluorescentCompactLLB:
									case (byte)LampType.FluorescentCompactEB:
									case (byte)LampType.FluorescentCompactIntegratedEB:
										_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.HasLampsFlourescentTubes = true;
										break;
									case (byte)LampType.MetalHalide:
									case (byte)LampType.SodiumHighPressure:
									case (byte)LampType.MercuryHighPressure:
									case (byte)LampType.MetalHalideEB:
										_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.HasLampsOther = true;
										break;
									case (byte)LampType.LED_RetrofitBulb:
									case (byte)LampType.LEDinLEDLuminairesOthers:
									case (byte)LampType.LED_RetrofitTube:
									case (byte)LampType.LEDinLEDLuminairesLightBand:
										_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.HasLampsLED = true;
										break;

								}
							}

							if (domain.ArtificialLighting.enumArtificialLightingMode == 2)
							{
								_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.IsLightingPowerCalculatedWithSplitFluxMethod = true;
							}

							if (domain.ArtificialLighting.enumArtificialLightingMode == 0)
							{
								_Supplement3QuaderProjectBuildingActive.Characteristics.Lighting.IsLightingPowerCalculatedWithDetailedSimulationValues = true;
							}
						}
					}

					#endregion

					#region BuildingFabric

					// Builds the zone's own copies of its elements. The loops below align their
					// indices with the building-level raw elements.
					objZone.BuildingFabric = Supplement3MappingActive.BuildingFabric(_Supplement3QuaderProjectBuildingActive, zone.ConstructionElements, true, false, null);

					// Direct usage
					foreach (var element in objZone.BuildingFabric.OpaqueElements)
					{
						// isSingleZone was fixed before the zone loop, so although this branch
						// adds to the building-level list, later zones still take it.
						if (isSingleZone)
						{
							if (dict.ContainsKey(element.Prefix))
							{
								// Single-zone case: indices are numbered per prefix across all
								// zones and every element is also added to the building-level raw
								// list, so the counter in dict must keep running across zones.
								element.Index = ++dict[element.Prefix];
							}
							else
							{
								// The assignment inside Add sets the element's index to 1 and
								// stores 1 as the counter. With three elements of one prefix in
								// the first zone and two in the second, they get 1, 2, 3 and then
								// 4, 5.
								dict.Add(element.Prefix, element.Index = 1);
							}
							// The same element object goes into both the zone list and the
							// building-level list, so an index set here is seen in both.
							_Supplement3QuaderProjectBuildingActive.BuildingFabric.RawElements.OpaqueElements.Add(element);
						}
						else
						{
							// Multi-zone case: the building-level raw list is already filled, so
							// the element takes the index of the raw entry with the same index,
							// prefix and linked heat bridge type. FirstOrDefault returns null when
							// there is no match, and reading Index would then throw.
							element.Index = _Supplement3QuaderProjectBuildingActive.BuildingFabric.RawElements.OpaqueElements
												.Where(a => a.Index == element.Index && a.Prefix == element.Prefix && a.LinkedHeatBridgeTypeID == element.LinkedHeatBridgeTypeID).FirstOrDefault().Index;
						}
					}

					// Transparent elements follow the opaque ones and share the same dictionary,
					// so their numbering continues from any opaque element with the same prefix.
					foreach (var element in objZone.BuildingFabric.TransparentElements)
					{
						if (isSingleZone)
						{
							if (dict.ContainsKey(element.Prefix))
							{
								element.Index = ++dict[element.Prefix];
							}
							else
							{
								dict.Add(element.Prefix, element.Index = 1);
							}
							_Supplement3QuaderProjectBuildingActive.BuildingFabric.RawElements.TransparentElements.Add(element);
						}
						else
						{
							// Unlike the opaque match, this one compares only index and prefix,
							// not the linked heat bridge type; a missing match throws in the same
							// way.
							element.Index = _Supplement3QuaderProjectBuildingActive.BuildingFabric.RawElements.TransparentElements
												.Where(a => a.Index == element.Index && a.Prefix == element.Prefix).FirstOrDefault().Index;
						}
					}

					// Window area is the sum over the zone's transparent elements and is used for
					// the ratios below.
					var areaOfTransparents = objZone.BuildingFabric.TransparentElements.Select(a => a.Area).Sum();
					// A new ratio object per zone, so all three ratios below are written even when
					// they come out as 0.
					objZone.Geometry.WindowAreaShares = new WindowAreaRatios();

					if (zone.Geometry.fA_NGF > 0)
					{
						// 30 m² of windows on 200 m² of net floor area gives 0.15.
						objZone.Geometry.WindowAreaShares.AreaPerNetFloorArea = (areaOfTransparents / zone.Geometry.fA_NGF);
					}
					else
					{
						objZone.Geometry.WindowAreaShares.AreaPerNetFloorArea = 0;
					}
					// The ratio to the thermal envelope area A goes beside the floor-area ratio above.
					if (zone.ResultsParameterZone.A.fValue > 0)
					{
						// 30 m² of windows on an envelope area A of 600 m² gives 0.05.
						objZone.Geometry.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = (areaOfTransparents / zone.ResultsParameterZone.A.fValue);
					}
					else
					{
						objZone.Geometry.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = 0;
					}
					float fAreaOfTotalEnvelope = 0;

					// The total envelope is the opaque plus the transparent area. The ratio is 0
					// when the envelope is empty.
					if ((fAreaOfTotalEnvelope = objZone.BuildingFabric.OpaqueElements.Select(a => a.Area).Sum() + areaOfTransparents) > 0)
					{
						// With 570 m² opaque and 30 m² transparent area the total is 600 m²,
						// giving 30 / 600 = 0.05.
						objZone.Geometry.WindowAreaShares.AreaPerTotalHullArea = areaOfTransparents / fAreaOfTotalEnvelope;
					}
					else
					{
						objZone.Geometry.WindowAreaShares.AreaPerTotalHullArea = 0;
					}

					#endregion

					#region Heating Demand
					// ThermalDemand is created new here, so a heated zone starts with zero sums;
					// the cooling part is added later only if the zone is also cooled.
					if (zone.ResultsParameterZone.IsHeated)
					{
						objZone.ThermalDemand = new ThermalDemandCharacteristics
						{
							HeatingDemandPerYear = new ThermalDemandQuantities
							{
								AllocationToInternalSources = new InternalThermalSources(),
								ThermalLoad = new ThermalLoad(),
							},
							HeatingPeriod = new KeyBalanceSheetData(),
						};


						// Cleared because the same variables still hold the previous zone's
						// cooling or heating totals.
						numberOfHours = 0;
						tempearature = 0;
						totalAirflowOutside = 0;
						VairMech = 0;
						VairMech_we = 0;


						// Both heating[i] and heating.t_x[i] are read for i from 0 to 11, so the
						// balance must have at least twelve monthly entries.
						heating = zone.P2Results.Q_h_b_a;

						for (int i = 0; i < 12; i++)
						{
							// Hours are summed for every month, including months below the 0.1 h
							// threshold. Temperature and airflow below are summed only for months
							// with a real balancing period.
							numberOfHours += heating.t_x[i];

							if (heating.t_x[i] > 0.1F)
							{
								// Hour-weighted internal temperature for usage and non-usage
								// hours. After the loop it is divided by the annual t_x total to
								// give the period mean.
								tempearature += (heating[i].Q_b_nutz.ftheta_i * heating.t_x_nutz[i]) + (heating[i].Q_b_we.ftheta_i * heating.t_x_we[i]);

								if (zone.P2Results.H_V_mech_nutz != null)
								{
									// The mechanical rate is replaced per month, not summed; it
									// enters the total only through the hour weighting below.
									// Without monthly mechanical results the month counts 0.
									VairMech = zone.P2Results.H_V_mech_nutz[i].fn_mech;
								}
								else
								{
									VairMech = 0;
								}

								if (zone.P2Results.H_V_mech_we != null)
								{
									VairMech_we = zone.P2Results.H_V_mech_we[i].fn_mech;
								}
								else
								{
									VairMech_we = 0;
								}

								// Hour-weighted sum of the outside air change rates: infiltration,
								// window, supply air and mechanical. Dividing by the annual hours
								// gives the mean air change over the period.
								totalAirflowOutside += (heating[i].Q_b_nutz.H_V.H_V_inf.fn_inf +
																								heating[i].Q_b_nutz.H_V.H_V_win.fn_win +
																								heating[i].Q_b_nutz.H_V.H_V_z.fn_z_ZUL +
																								VairMech) * heating.t_x_nutz[i] + (heating[i].Q_b_we.H_V.H_V_inf.fn_inf +
																																						heating[i].Q_b_we.H_V.H_V_win.fn_win +
																																						heating[i].Q_b_we.H_V.H_V_z.fn_z_ZUL +
																																						VairMech_we) * heating.t_x_we[i];
							}
							// Monthly balance terms are scaled by the usage days (d_nutz) and
							// non-usage days (d_we) of month i, then summed over the year. These
							// sums stay absolute until the per-area scaling after the loop.
							objZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks += (heating[i].Q_b_nutz.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													 heating[i].Q_b_we.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks += (heating[i].Q_b_nutz.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_we[i]);
							// OtherSinks combines the internal and solar sink terms and
							// fdelta_Q_C_sink of each period before scaling by its days.
							objZone.ThermalDemand.HeatingDemandPerYear.OtherSinks += (heating[i].Q_b_nutz.Q_sink.Q_I_sink.fValue + heating[i].Q_b_nutz.Q_sink.Q_S.fValue + heating[i].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_nutz[i] +
																												(heating[i].Q_b_we.Q_sink.Q_I_sink.fValue + heating[i].Q_b_we.Q_sink.Q_S.fValue + heating[i].Q_b_we.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.HeatingDemandPerYear.SolarSources += (heating[i].Q_b_nutz.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.InternalSources += (heating[i].Q_b_nutz.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_we[i]);
							// OtherSources combines the ventilation and transmission source terms
							// and fdelta_Q_C_b of each period before scaling by its days.
							objZone.ThermalDemand.HeatingDemandPerYear.OtherSources += (heating[i].Q_b_nutz.Q_source.Q_V.fValue + heating[i].Q_b_nutz.Q_source.Q_T.fValue + heating[i].Q_b_nutz.fdelta_Q_C_b) * zone.ResultsParameterZone.d_nutz[i] +
																												(heating[i].Q_b_we.Q_source.Q_V.fValue + heating[i].Q_b_we.Q_source.Q_T.fValue + heating[i].Q_b_we.fdelta_Q_C_b) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW += (heating[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating += (heating[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * zone.ResultsParameterZone.d_nutz[i] +
																													(heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_we[i]);
							// Each of these two sums uses only its own day count, d_nutz for
							// Q_b_nutz and d_we for Q_b_we.
							objZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod += (heating[i].Q_b_nutz.fValue * zone.ResultsParameterZone.d_nutz[i]);
							objZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod += (heating[i].Q_b_we.fValue * zone.ResultsParameterZone.d_we[i]);
						}

						// Converts hours to whole days by truncation, e.g. 4380 h / 24 = 182.5,
						// stored as 182.
						objZone.ThermalDemand.HeatingPeriod.LenghtOfPeriod = (int)(numberOfHours / 24);
						// Two months of 500 h at 20 °C give 20000 / 1000 = 20 °C. An annual t_x of
						// 0 gives NaN through float division rather than an exception.
						objZone.ThermalDemand.HeatingPeriod.MeanInternalTemperature = tempearature / heating.t_x.fValue;
						objZone.ThermalDemand.HeatingPeriod.MeanTotalAirChangeInPeriod = totalAirflowOutside / heating.t_x.fValue;

						//--------------------------

						objZone.ThermalDemand.HeatingDemandPerYear.Amount = zone.P2Results.Q_h_b_a.fValue * totalNetFloorArea;
						// Every absolute sum is turned into a per-area value with the reciprocal
						// area, e.g. 20000 × 0.004 = 80 for 250 m². Amount itself comes from
						// Q_h_b_a.fValue, not from the monthly sums.
						objZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks = objZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks * totalNetFloorArea; ;
						objZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks = objZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.OtherSinks = objZone.ThermalDemand.HeatingDemandPerYear.OtherSinks * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.SolarSources = objZone.ThermalDemand.HeatingDemandPerYear.SolarSources * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.InternalSources = objZone.ThermalDemand.HeatingDemandPerYear.InternalSources * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.OtherSources = objZone.ThermalDemand.HeatingDemandPerYear.OtherSources * totalNetFloorArea;

						// The internal-source shares get the same per-area scaling, so they stay
						// comparable with InternalSources.
						objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW = objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating = objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting = objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others = objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = objZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod = objZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod * totalNetFloorArea;
						objZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod = objZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod * totalNetFloorArea;

						// AbsoluteLoad is stored unscaled; only LoadPerArea below uses the area.
						objZone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = zone.P2Results.Qdot_h_max.fQdot_h_max;
						// The reciprocal area and the factor 1000 give the peak load per square
						// metre in the next smaller unit, e.g. 12 kW on 200 m² gives 60.
						objZone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.LoadPerArea = zone.P2Results.Qdot_h_max.fQdot_h_max * totalNetFloorArea * 1000;

						// Sinks of 100 with a demand of 40 and sources of 80 give (100 − 40) / 80
						// = 0.75.
						try
						{
							// Sinks minus heating demand, divided by all sources, gives the share
							// of sources that is used. Float division does not throw, so a zero
							// denominator gives Infinity or NaN instead of ending in the catch.
							objZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor =
								(
										objZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks +
										objZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks +
										objZone.ThermalDemand.HeatingDemandPerYear.OtherSinks -
										objZone.ThermalDemand.HeatingDemandPerYear.Amount
								 )
								 /
								 (
										 objZone.ThermalDemand.HeatingDemandPerYear.SolarSources +
										 objZone.ThermalDemand.HeatingDemandPerYear.InternalSources +
										 objZone.ThermalDemand.HeatingDemandPerYear.OtherSources
									);

						}
						catch
						{ }

						// A negative factor is clamped to 0. NaN fails this comparison and is kept
						// as it is.
						if (objZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor < 0)
						{
							objZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = 0;
						}
					}

					#endregion

					#region Cooling Demand
					// Runs after the heating region, so in a zone that is both heated and cooled
					// the heating results already exist when this starts.
					if (zone.ResultsParameterZone.IsCooled)
					{
						// A heated zone already holds ThermalDemand with its heating part. Only
						// the cooling members are added so that the heating results stay in place.
						if (zone.ResultsParameterZone.IsHeated == false)
						{
							// Here HeatingDemandPerYear and HeatingPeriod are left as a new
							// ThermalDemandCharacteristics creates them.
							objZone.ThermalDemand = new ThermalDemandCharacteristics
							{
								CoolingDemandPerYear = new ThermalDemandQuantities
								{
									AllocationToInternalSources = new InternalThermalSources(),
									ThermalLoad = new ThermalLoad(),
								},
								CoolingPeriod = new KeyBalanceSheetData(),
							};
						}
						else
						{
							objZone.ThermalDemand.CoolingDemandPerYear = new ThermalDemandQuantities
							{
								AllocationToInternalSources = new InternalThermalSources(),
								ThermalLoad = new ThermalLoad(),
							};
							objZone.ThermalDemand.CoolingPeriod = new KeyBalanceSheetData();
						}


						// Cleared so that the heating totals of this zone do not enter the cooling
						// means.
						numberOfHours = 0;
						tempearature = 0;
						totalAirflowOutside = 0;
						VairMech = 0;
						VairMech_we = 0;

						// The variable named heating is reused here for the cooling balance. Its
						// running sums were reset just above, so nothing carries over from the
						// heating pass.
						heating = zone.P2Results.Q_c_b_a;

						for (int i = 0; i < 12; i++)
						{
							// Same month logic as the heating pass: hours of all months count,
							// temperature and airflow only for months above 0.1 h.
							numberOfHours += heating.t_x[i];

							if (heating.t_x[i] > 0.1F)
							{
								tempearature += (heating[i].Q_b_nutz.ftheta_i * heating.t_x_nutz[i]) + (heating[i].Q_b_we.ftheta_i * heating.t_x_we[i]);

								if (zone.P2Results.H_V_mech_nutz != null)
								{
									VairMech = zone.P2Results.H_V_mech_nutz[i].fn_mech;
								}
								else
								{
									VairMech = 0;
								}

								if (zone.P2Results.H_V_mech_we != null)
								{
									VairMech_we = zone.P2Results.H_V_mech_we[i].fn_mech;
								}
								else
								{
									VairMech_we = 0;
								}

								totalAirflowOutside += (heating[i].Q_b_nutz.H_V.H_V_inf.fn_inf +
																								heating[i].Q_b_nutz.H_V.H_V_win.fn_win +
																								heating[i].Q_b_nutz.H_V.H_V_z.fn_z_ZUL +
																								VairMech) * heating.t_x_nutz[i] + (heating[i].Q_b_we.H_V.H_V_inf.fn_inf +
																																						heating[i].Q_b_we.H_V.H_V_win.fn_win +
																																						heating[i].Q_b_we.H_V.H_V_z.fn_z_ZUL +
																																						VairMech_we) * heating.t_x_we[i];
							}
							// The same monthly terms as the heating pass, now from Q_c_b_a and
							// weighted by the same day counts of the zone.
							objZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks += (heating[i].Q_b_nutz.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													 heating[i].Q_b_we.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks += (heating[i].Q_b_nutz.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.OtherSinks += (heating[i].Q_b_nutz.Q_sink.Q_I_sink.fValue + heating[i].Q_b_nutz.Q_sink.Q_S.fValue + heating[i].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_nutz[i] +
    																											(heating[i].Q_b_we.Q_sink.Q_I_sink.fValue + heating[i].Q_b_we.Q_sink.Q_S.fValue + heating[i].Q_b_we.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.CoolingDemandPerYear.SolarSources += (heating[i].Q_b_nutz.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.InternalSources += (heating[i].Q_b_nutz.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.OtherSources += (heating[i].Q_b_nutz.Q_source.Q_V.fValue + heating[i].Q_b_nutz.Q_source.Q_T.fValue + heating[i].Q_b_nutz.fdelta_Q_C_b) * zone.ResultsParameterZone.d_nutz[i] +
																												(heating[i].Q_b_we.Q_source.Q_V.fValue + heating[i].Q_b_we.Q_source.Q_T.fValue + heating[i].Q_b_we.fdelta_Q_C_b) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW += (heating[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating += (heating[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * zone.ResultsParameterZone.d_nutz[i] +
																													(heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * zone.ResultsParameterZone.d_we[i];
							objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others += (heating[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_nutz[i] +
																													heating[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_we[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod += (heating[i].Q_b_nutz.fValue * zone.ResultsParameterZone.d_nutz[i]);
							objZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod += (heating[i].Q_b_we.fValue * zone.ResultsParameterZone.d_we[i]);
		        }


						// Same truncation and division by the annual t_x as for heating, now on
						// the cooling balance.
						objZone.ThermalDemand.CoolingPeriod.LenghtOfPeriod = (int)(numberOfHours / 24);
						objZone.ThermalDemand.CoolingPeriod.MeanInternalTemperature = tempearature / heating.t_x.fValue;
						objZone.ThermalDemand.CoolingPeriod.MeanTotalAirChangeInPeriod = totalAirflowOutside / heating.t_x.fValue;

						//--------------------------

						objZone.ThermalDemand.CoolingDemandPerYear.Amount = zone.P2Results.Q_c_b_a.fValue * totalNetFloorArea;
						// Amount comes from Q_c_b_a.fValue, and all cooling sums get the same
						// reciprocal-area scaling as the heating sums.
						objZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks = objZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks * totalNetFloorArea; ;
						objZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks = objZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.OtherSinks = objZone.ThermalDemand.CoolingDemandPerYear.OtherSinks * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.SolarSources = objZone.ThermalDemand.CoolingDemandPerYear.SolarSources * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.InternalSources = objZone.ThermalDemand.CoolingDemandPerYear.InternalSources * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.OtherSources = objZone.ThermalDemand.CoolingDemandPerYear.OtherSources * totalNetFloorArea;

						objZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod = objZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod = objZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW = objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating = objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting = objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others = objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others * totalNetFloorArea;
						objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = objZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * totalNetFloorArea;


						// Reads fQdot_c_max_res; per-area conversion is the same as for the
						// heating load, e.g. 12 kW on 200 m² gives 60.
						objZone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = zone.P2Results.Qdot_c_max.fQdot_c_max_res;
						objZone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.LoadPerArea = zone.P2Results.Qdot_c_max.fQdot_c_max_res * totalNetFloorArea * 1000;

						try
						{
							// Cooling factor: 1 minus demand over all sources, e.g. 20 / (50 + 30
							// + 0) gives 0.75. Negative results are clamped to 0 below.
							objZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 1 -
								(
										objZone.ThermalDemand.CoolingDemandPerYear.Amount /
										(
											 objZone.ThermalDemand.CoolingDemandPerYear.SolarSources +
											 objZone.ThermalDemand.CoolingDemandPerYear.InternalSources +
											 objZone.ThermalDemand.CoolingDemandPerYear.OtherSources)
								 );

						}
						catch
						{ }

						// A demand above the sources makes the factor negative, e.g. 1 − 100 / 80
						// = −0.25, which becomes 0; NaN stays as it is.
						if (objZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor < 0)
						{
							objZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 0;
						}
					}

					#endregion

					#region Balance Results

					// Only EnergyNeed has its Absolute part here; the delivered, primary and CO2
					// categories stay null until a matching energy source fills them.
					objZone.EnergyResults = new EnergyResults
					{
						EnergyNeed = new EnergyResult
						{
							Absolute = new EnergyResultWithShareAndEnergyCarriers(),
						},
						DeliveredEnergy = new DeliveredEnergy(),
						PrimaryEnergy = new EnergyResultConversionAggregates(),
						CO2 = new EnergyResultConversionAggregates(),
					};

					// Declared inside the zone branch and set per energy source, so they only ever
					// point at results of the current zone.
					EnergyResultWithShareAndEnergyCarriers eDelivered = null;
					EnergyResultConversionAndEnergyCarriers ePrimary = null;
					EnergyResultConversionAndEnergyCarriers eCO2 = null;

					P1EnergySource energySource = null;

					float calorificValueToPrimaryEnergy = 0;
					float calorificValueToCO2 = 0;

					//-------------------------------	needed energy
					Map_Zone_Results_Share(objZone.EnergyResults.EnergyNeed.Absolute, zone.NetEnergy);

					// Convert Delivered and environmental energy to primary and CO2 based on the correct energy source
					foreach (P1EnergySummary summTemp in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
					{
						// Cleared per source so that a source which maps nothing cannot reuse the
						// previous source's targets.
						eDelivered = null;
						ePrimary = null;
						eCO2 = null;

						// Defaults that are used when GetEnergySource returns null, although
						// nothing is mapped in that case.
						calorificValueToPrimaryEnergy = 1;
						calorificValueToCO2 = 1;
						// Looked up by the summary's energy source ID; a null result skips this
						// source entirely.
						energySource = _DIN18599DataModelActive.GetEnergySource(summTemp.strEnergySourceID);

						if (energySource != null)
						{
							// Conversion factors apply only when final energy is given on the
							// gross calorific value and the gross-to-net ratio is set. Otherwise
							// primary energy passes through at factor 1 and CO2 is zeroed.
							if (zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue == false && summTemp.ff_HS_HI > 0.01F)
							{
								calorificValueToPrimaryEnergy = energySource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
								calorificValueToCO2 = energySource.GetConversionFactorFromFinalEnergyToCO2();
							}
							else
							{
								calorificValueToPrimaryEnergy = 1;
								calorificValueToCO2 = 0;
							}

							// Each branch creates the result of its category only when it is missing,
							// so a second energy source of the same category adds to the first.
							switch (summTemp.enTypeOfEnergySource)
							{
								// Only In and Produced sources are mapped; any other type reaches
								// no case and adds nothing to the zone.
								case TypeOfEnergySource.In:

									if (energySource.enCategory == CategoryEnergySource.Electrical)
									{
										objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand ?? new EnergyResult();
										objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand ?? new EnergyResultConversion();
										objZone.EnergyResults.CO2.ElectricalEnergyDemand = objZone.EnergyResults.CO2.ElectricalEnergyDemand ?? new EnergyResultConversion();

										// The chained assignment keeps an existing Absolute or
										// creates one and keeps a local alias, so the helpers
										// below write into the object stored on the zone.
										eDelivered = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
										ePrimary = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
										eCO2 = objZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute = objZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

										// The carrier lists are created when missing and passed in
										// with their aggregate and the summary; the return value
										// is kept in resultWithShares, while batNDMap gets the
										// primary and CO2 lists together with the two factors
										// chosen above.
										resultWithShares = Supplement3MappingActive.Map_Zone_Results_Share(eDelivered.ByEnergyCarrier = eDelivered.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), eDelivered, summTemp, 1);
										Supplement3MappingActive.batNDMap(ePrimary.ByEnergyCarrier = ePrimary.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), ePrimary, eCO2.ByEnergyCarrier = eCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), eCO2, summTemp, calorificValueToPrimaryEnergy, calorificValueToCO2);
									}
									else
									{
										objZone.EnergyResults.DeliveredEnergy.OtherEnergySources = objZone.EnergyResults.DeliveredEnergy.OtherEnergySources ?? new EnergyResult();
										objZone.EnergyResults.PrimaryEnergy.OtherEnergySources = objZone.EnergyResults.PrimaryEnergy.OtherEnergySources ?? new EnergyResultConversion();
										objZone.EnergyResults.CO2.OtherEnergySources = objZone.EnergyResults.CO2.OtherEnergySources ?? new EnergyResultConversion();

										eDelivered = objZone.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute = objZone.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
										ePrimary = objZone.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute = objZone.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
										eCO2 = objZone.EnergyResults.CO2.OtherEnergySources.Absolute = objZone.EnergyResults.CO2.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

										resultWithShares = Supplement3MappingActive.Map_Zone_Results_Share(eDelivered.ByEnergyCarrier = eDelivered.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), eDelivered, summTemp, 1);
										Supplement3MappingActive.batNDMap(ePrimary.ByEnergyCarrier = ePrimary.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), ePrimary, eCO2.ByEnergyCarrier = eCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), eCO2, summTemp, calorificValueToPrimaryEnergy, calorificValueToCO2);
									}
									break;
								case TypeOfEnergySource.Produced:
									// Produced sources are classed by a substring of their ID
									// rather than by category.
									if (energySource.strObjectID.Contains("Electrical"))
									{
										objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced ?? new EnergyResult();
										objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced ?? new EnergyResultConversion();
										objZone.EnergyResults.CO2.ElectricalEnergyProduced = objZone.EnergyResults.CO2.ElectricalEnergyProduced ?? new EnergyResultConversion();

										eDelivered = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute = objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
										ePrimary = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute = objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
										eCO2 = objZone.EnergyResults.CO2.ElectricalEnergyProduced.Absolute = objZone.EnergyResults.CO2.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

										resultWithShares = Supplement3MappingActive.Map_Zone_Results_Share(eDelivered.ByEnergyCarrier = eDelivered.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), eDelivered, summTemp, 1);
										Supplement3MappingActive.batNDMap(ePrimary.ByEnergyCarrier = ePrimary.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), ePrimary, eCO2.ByEnergyCarrier = eCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), eCO2, summTemp, calorificValueToPrimaryEnergy, calorificValueToCO2);
									}
									else
									{
										objZone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies = objZone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResult();
										objZone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies = objZone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies ?? new EnergyResultConversion();
										objZone.EnergyResults.CO2.ProducedAndUsedThermalEnergies = objZone.EnergyResults.CO2.ProducedAndUsedThermalEnergies ?? new EnergyResultConversion();

										eDelivered = objZone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute = objZone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();
										ePrimary = objZone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute = objZone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
										eCO2 = objZone.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute = objZone.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

										resultWithShares = Supplement3MappingActive.Map_Zone_Results_Share(eDelivered.ByEnergyCarrier = eDelivered.ByEnergyCarrier ?? new List<EnergyResultsWithShares>(), eDelivered, summTemp, 1);
										Supplement3MappingActive.batNDMap(ePrimary.ByEnergyCarrier = ePrimary.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), ePrimary, eCO2.ByEnergyCarrier = eCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), eCO2, summTemp, calorificValueToPrimaryEnergy, calorificValueToCO2);
									}
									break;
							}
						}
					}


					// Net electricity is the demand minus the electricity recorded under
					// ElectricalEnergyIn. A demand or ElectricalEnergyIn that is not set counts as 0.
					objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					// With a demand total of 5000 and no ElectricalEnergyIn, the net total is 5000
					// − 0 = 5000; ElectricalEnergyProduced does not enter this difference.
					objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total =
						(objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand != null ? objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total : 0) -
						(objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyIn != null ? objZone.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total : 0);

					objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultConversion
					{
						Absolute = new EnergyResultConversionAndEnergyCarriers(),
					};

					// The same difference is formed for both fields of the primary-energy result,
					// again with a missing side counting as 0.
					objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
						(objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand != null ? objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy : 0) -
						(objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);

					objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
						(objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand != null ? objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 : 0) -
						(objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? objZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);

					objZone.EnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultConversion
					{
						Absolute = new EnergyResultConversionAndEnergyCarriers(),
					};

					// Same two differences for the CO2 results.
					objZone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
						(objZone.EnergyResults.CO2.ElectricalEnergyDemand != null ? objZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy : 0) -
						(objZone.EnergyResults.CO2.ElectricalEnergyIn != null ? objZone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);

					objZone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
						(objZone.EnergyResults.CO2.ElectricalEnergyDemand != null ? objZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 : 0) -
						(objZone.EnergyResults.CO2.ElectricalEnergyIn != null ? objZone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);


					// Six delivered-energy results follow in three pairs of Write, WriteOnly and
					// WriteAux, each given the zone name, a new target and a source. The first
					// three read NonRenewableFinalEnergy.
					objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};

					// This writes to EnergyWithoutEnvironmentalWithoutAux. The result of
					// WriteOnly goes to the aux-only property below.
					Supplement3MappingActive.Write(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);

					objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					Supplement3MappingActive.WriteOnly(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);

					objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					// WriteAux fills the including-aux result from the same non-renewable source.
					Supplement3MappingActive.WriteAux(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);

					objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					// The second three read TotalFinalEnergy instead, in the same Write,
					// WriteOnly, WriteAux order.
					Supplement3MappingActive.Write(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);

					objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					Supplement3MappingActive.WriteOnly(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);

					objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					Supplement3MappingActive.WriteAux(objZone.Name, objZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);

					/*
					 *   Primary energy
					 */

					objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};

					// The result of WriteOnly goes to the aux-only property below.
					Supplement3MappingActive.Write(objZone.Name, objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.PrimaryEnergyNonRenewable);

					// Primary energy gets only the without-environmental three, all from
					// PrimaryEnergyNonRenewable; no including-environmental primary results are
					// written here.
					objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					Supplement3MappingActive.WriteOnly(objZone.Name, objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.PrimaryEnergyNonRenewable);

					objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult
					{
						Absolute = new EnergyResultWithShareAndEnergyCarriers(),
					};
					Supplement3MappingActive.WriteAux(objZone.Name, objZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.PrimaryEnergyNonRenewable);

					#endregion
				}

			}

			// Output order is by zone name. The indices are then renumbered 1..n in that order, so
			// they do not follow the input order.
			_Supplement3QuaderProjectBuildingActive.Zones = lZones.OrderBy(a => a.Name).ToList();

			// Re-Count sort order for output
			nCounter = 1;
			// OrderBy is stable and compares names with the default string comparer, so equal
			// names keep their input order. Inputs named B, A, C with indices 1, 2, 3 come out as
			// A = 1, B = 2, C = 3.
			foreach (Zone zone in _Supplement3QuaderProjectBuildingActive.Zones)
			{
				zone.Prefix = enumCodePrefix.Z;
				zone.Index = nCounter++;
			}

			// Type of residential
			if (_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.Residential &&
				_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.NonResidential)
			{
				// Both single flags are cleared, so a mixed building reports only the mixed flag;
				// when just one flag was set, it stays and the mixed flag is not touched.
				_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.MixedResidentialAndNonResidentialPart = true;
				_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.Residential = false;
				_Supplement3QuaderProjectBuildingActive.Utilization.TypeOfBuildingUse.NonResidential = false;
			}
		}
	}
}
