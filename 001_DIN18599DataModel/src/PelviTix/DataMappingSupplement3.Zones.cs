/*
 * Turns the calculated zones of a building into report zones for the report project, and along the
 * way adds up building-wide zone counts and areas and raises use-type, method and material flags
 * on the report building. MapZones walks the calculated zones twice: first to count conditioned
 * zones, then to build one Zone each. Unconditioned zones get only usage flags and area totals,
 * while conditioned zones also get envelope data, usage conditions, element lists, monthly heating
 * and cooling balances and energy results per carrier. Opaque and window elements go into the
 * zone's own lists and, where Lorrevio returns a collection, into a building-wide list, so the
 * building's envelope lists fill up across all zones. Afterwards the zones are sorted by name and
 * renumbered, and mixed residential and non-residential use is folded into one flag.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CyvaNo;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
		/// <summary>
		/// Builds one report zone per calculated zone and fills building-wide geometry counters,
		/// use-type flags and method flags along the way. It returns without changes when there are
		/// no building results or the calculation ran zero iterations.
		/// </summary>
		private void MapZones()
        {
			if (calculatedBuilding.ResultsParameterBuilding == null)
            {
				// Returning before the first loop leaves reportProject.Building.Zones, every
				// building total and every flag exactly as they were before the call.
				return;
			}
			// The iteration count must be at least 1, otherwise the zone results are treated as
			// not calculated and nothing is mapped.
			if (calculatedBuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
            {
				// Returning here also leaves the residential and non-residential use flags
				// untouched, because they are cleared only after these checks have passed.
				return;
			}
			if (calculatedBuilding.Zones.Count < 0)
            {
				return;
			}
			// zoneList collects every Zone built, conditioned or not. The report building's zone
			// list is replaced only after the loop, with this list sorted by name.
			List<Zone> zoneList = new List<Zone>();
			// These two lists hold the current zone's opaque and window elements. Both are
			// replaced at the start of each zone, so the instances made here are dropped when the
			// first zone starts.
			List<CyvaNo.EnvelopeElement> envelopeElementList = new List<CyvaNo.EnvelopeElement>();
			List<CyvaNo.EnvelopeElement> envelopeElementList2 = new List<CyvaNo.EnvelopeElement>();
			// zone always refers to the Zone being filled in the current iteration.
			Zone zone = null;
            // building is the report's building object. Every counter, area total and
            // characteristic flag below is written onto it and builds up across all zones of this
            // call.
            Building building = reportProject.Building;
			// This is a running index while zones are collected. The final indices are reassigned
			// after the zones are sorted by name.
			int num = 1;
			// num2 holds the current zone's net floor area. num3 holds its reciprocal and num4 the
			// reciprocal of the design volume; these turn absolute values into per-area and
			// per-volume values.
			float num2 = 0f;
			float num3 = 1f;
            float num4 = 1f;

            EnergyResultsWithShares energyResultsWithShares = new EnergyResultsWithShares();

            // p2NetEnergyAnnual points at either the heating or the cooling monthly balance of the
            // zone being processed, and it is reassigned before each balance loop.
            DIN18599DataModel.P2HeatingCooling.P2NetEnergyAnnual p2NetEnergyAnnual = null;
			// num5 to num9 are shared accumulators for the monthly balance loops. num5 sums the
			// hours t_x, num6 the hour-weighted internal temperature and num7 the hour-weighted
			// total air change. num8 and num9 hold the current month's mechanical air change for
			// usage and non-usage days.
			float num5 = 0f;
			float num6 = 0f;
			float num7 = 0f;
            float num8 = 0f;
            float num9 = 0f;
            // num10 counts conditioned zones in the first pass over the zones.
            int num10 = 0;
            // Counts the zones that are heated or cooled or both. Unconditioned zones are left out
            // of the count.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone p0Zone in calculatedBuilding.Zones.Values)
            {
                // The same IsNeitherHeatedNorCooled test later picks the unconditioned branch, so
                // this count equals the number of zones that take the conditioned branch. For
                // example, 5 zones of which 2 are unconditioned give num10 = 3.
                if (!p0Zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    num10++;
                }
            }
            float weight = 1f;
			// With no conditioned zone, flag is false and weight stays at 1, which avoids dividing
			// by zero.
			bool flag = num10 > 0;
            if (flag)
            {
                // This gives an equal share per conditioned zone. For example, 4 conditioned zones
                // give a weight of 0.25.
                weight /= (float)num10;
            }
            // Both use flags are cleared so they reflect only the zones in this run. Conditioned
            // zones set them again, and the step after the loop combines them.
            building.Utilization.TypeOfBuildingUse.NonResidential = false;
			building.Utilization.TypeOfBuildingUse.Residential = false;
			// The second pass makes one report Zone per calculated zone, in the dictionary's
			// enumeration order. That order decides the provisional indices and the element
			// numbering, while the final zone order comes from the name sort after the loop.
			foreach (DIN18599DataModel.P0GeneralModel.P0Zone P0Zone in calculatedBuilding.Zones.Values)
            {
				// Fresh element lists are made for each zone, so elements from one zone never end
				// up in another zone's envelope.
				envelopeElementList = new List<CyvaNo.EnvelopeElement>();
				envelopeElementList2 = new List<CyvaNo.EnvelopeElement>();
				zone = new Zone();
				// The zone is added to zoneList before it is filled, so it appears in the report
				// even when it is unconditioned and only partly populated.
				zoneList.Add(zone);
				// Prefix Z is set here and set again after sorting.
				zone.Prefix = enumCodePrefix.Z;
				// This is a provisional index in enumeration order, for example 1, 2, 3 for three
				// zones, and it is overwritten after sorting.
				zone.Index = num++;
				zone.ObjectID = P0Zone.strObjectID;
				zone.Name = P0Zone.strName;
                // The NetFloorArea assignment also stores the value in num2, so num2 is the
                // current zone's net floor area for every area total and per-area conversion
                // below. A living area at or below 0.1 is reported as 0, and MeanStoreyHeight
                // takes the same fh_G value as FloorHeight.
                zone.Geometry = new ZoneGeometry
                {
                    NetFloorArea = (num2 = P0Zone.Geometry.fA_NGF),
                    FloorHeight = P0Zone.Geometry.fh_G,
					LivingArea = ((P0Zone.ResultsParameterZone.fA_Wfl > 0.1f) ? P0Zone.ResultsParameterZone.fA_Wfl : 0f),
					MeanStoreyHeight = P0Zone.Geometry.fh_G
				};
				// The reciprocal is formed only for a positive area. For example, 250 m² gives
				// num3 = 0.004, so a yearly total of 20000 kWh becomes 80 kWh/m².
                if (num2 > 0f)
                {
                    num3 = 1f / num2;
                }

                // The volume reciprocal feeds the air exchange at line 210. A design volume of 600
                // m³ gives num4 ≈ 0.00167.
                if (P0Zone.Geometry.fV_design > 0f)
                {
                    num4 = 1f / P0Zone.Geometry.fV_design;
                }
                // A setpoint of exactly 18 °C sets neither flag, because one test is below 18 and
                // the other is above it.
                zone.Charateristics = new ZoneCharateristics
                {
                    IsLowTemperature = (P0Zone.ResultsParameterZone.ftheta_i_h_setpoint < 18f),
                    IsDefaultTemperature = (P0Zone.ResultsParameterZone.ftheta_i_h_setpoint > 18f)
				};
				// IsNeitherHeatedNorCooled is the only switch between the two branches. A zone
				// flagged this way is never counted in num10 and never reaches the heating or
				// cooling balance, whatever its IsHeated or IsCooled values are.
				bool isNeitherHeatedNorCooled = P0Zone.ResultsParameterZone.IsNeitherHeatedNorCooled;
				if (isNeitherHeatedNorCooled)
				{
					// An unconditioned zone only records its usage flags and adds its area to the
					// not-conditioned totals. It gets no envelope, usage conditions, thermal
					// demand or energy results.
					building.Geometry.NumberOfZonesNotThermallyConditioned++;
					zone.Charateristics.notConditioned = true;
					// hasVentilation, hasDHW and hasLighting are first set directly from the
					// results. The if blocks below set the same flags to true again and add num2
					// to the matching not-conditioned area total, so a ventilated 120 m² zone adds
					// 120 to NotConditionedAreas.MechanicalVentilation.
					zone.Charateristics.hasVentilation = P0Zone.ResultsParameterZone.IsVentilated;
					zone.Charateristics.hasDHW = P0Zone.ResultsParameterZone.HasDHWDemand;
					zone.Charateristics.hasLighting = (P0Zone.P4LightingResults.Q_l_f.fValue > 0.1f);
					bool isVentilated = P0Zone.ResultsParameterZone.IsVentilated;
					if (isVentilated)
					{
						zone.Charateristics.hasVentilation = true;
						building.Geometry.NotConditionedAreas.MechanicalVentilation += num2;
					}
					bool hasDHWDemand = P0Zone.ResultsParameterZone.HasDHWDemand;
					if (hasDHWDemand)
					{
						zone.Charateristics.hasDHW = true;
						building.Geometry.NotConditionedAreas.DHW += num2;
					}
					// Lighting counts only above 0.1, which keeps near-zero lighting results from
					// adding the zone area to the lighting total.
					if (P0Zone.P4LightingResults.Q_l_f.fValue > 0.1f)
					{
						zone.Charateristics.hasLighting = true;
						building.Geometry.NotConditionedAreas.Lighting += num2;
					}
				}
				else
				{
					// opaqueElement and windowElement hold the element built most recently.
					// Windows read opaqueElement for their host's orientation, so each host must
					// be built before its windows.
					CyvaNo.EnvelopeElement opaqueElement;
					CyvaNo.EnvelopeElement windowElement;
					// Each conditioned zone adds its net floor area to every building total whose
					// service it has. A zone that is both heated and cooled is counted in both
					// totals.
					building.Geometry.NumberOfZonesThermallyConditioned++;
					// Unlike the unconditioned branch, the service flags here are only ever set to
					// true, so a flag whose condition is false keeps the default value of the new
					// Zone's characteristics.
					zone.Charateristics.notConditioned = false;
					bool isHeated = P0Zone.ResultsParameterZone.IsHeated;
					if (isHeated)
					{
						zone.Charateristics.IsHeated = true;
						building.Geometry.ThermalConditionedAreas.Heating += num2;
					}
					bool isCooled = P0Zone.ResultsParameterZone.IsCooled;
					if (isCooled)
					{
						zone.Charateristics.IsCooled = true;
						building.Geometry.ThermalConditionedAreas.Cooling += num2;
					}
					bool isVentilated2 = P0Zone.ResultsParameterZone.IsVentilated;
					if (isVentilated2)
					{
						zone.Charateristics.hasVentilation = true;
						building.Geometry.ThermalConditionedAreas.MechanicalVentilation += num2;
					}
					bool hasDHWDemand2 = P0Zone.ResultsParameterZone.HasDHWDemand;
					if (hasDHWDemand2)
					{
						zone.Charateristics.hasDHW = true;
						building.Geometry.ThermalConditionedAreas.DHW += num2;
					}
					if (P0Zone.P4LightingResults.Q_l_f.fValue > 0.1f)
					{
						zone.Charateristics.hasLighting = true;
						building.Geometry.ThermalConditionedAreas.Lighting += num2;
					}
					// BuildingVolume takes the external volume fV_e and Volume takes the design
					// volume fV_design. The compactness ratios below divide by fV_e, while the
					// outside-air exchange uses fV_design through num4.
					zone.Envelope = new CyvaNo.Envelope
					{
						BuildingVolume = P0Zone.Geometry.fV_e,
						MeanTransmissionHeatLoss = P0Zone.ResultsParameterZone.fH_T_rel_18599,
						ThermalHullArea = P0Zone.ResultsParameterZone.A.fValue,
						Volume = P0Zone.Geometry.fV_design
					};
					// The ratios fall back to 0 when the volume or the area is not positive, so no
					// division by zero happens.
					zone.Envelope.Compactness = new CompactnessRatios
					{
						CompactnessToVolume = ((P0Zone.Geometry.fV_e > 0f) ? (P0Zone.ResultsParameterZone.A.fValue / P0Zone.Geometry.fV_e) : 0f),
						CompactnessToNetFloorArea = ((P0Zone.Geometry.fA_NGF > 0f) ? (P0Zone.ResultsParameterZone.A.fValue / P0Zone.Geometry.fA_NGF) : 0f)
                    };
                    // num11 sums height × area and num12 sums area over the lighting domains that
                    // qualify.
                    float num11 = 0f;
                    float num12 = 0f;
                    // Room height is averaged over the lighting domains, weighted by domain area,
                    // and only domains higher than 0.1 m are used. For example, 50 m² at 3.0 m and
                    // 30 m² at 2.5 m give (150 + 75) / 80 ≈ 2.81 m.
                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain p4LightingDomain in P0Zone.LightingDomains.Values)
                    {
                        if (p4LightingDomain.fh_R > 0.1f)
                        {
                            num12 += p4LightingDomain.fA;
                            num11 += p4LightingDomain.fh_R * p4LightingDomain.fA;
                        }

                    }
                    // With no usable domain area the room height is 0 rather than a division by
                    // zero.
                    if (num12 > 0.1f)
                    {
                        zone.Geometry.RoomHeight = num11 / num12;
                    }
                    else
                    {
                        zone.Geometry.RoomHeight = 0f;
                    }
                    // The internal heat input is the persons value plus the technical-devices
                    // value, so 4 and 6 give 10. The heating setpoint here comes from the user
                    // profile minimum, while the temperature flags above used the setpoint from
                    // the zone results, so the two can differ. DHW demand is reported per day
                    // twice and per year once.
                    zone.UsageBoundaryCondition = new UsageBoundaryCondition
                    {
                        LightingMaintenanceValue = P0Zone.BoundaryCondition.UserProfile.fE_m,
                        AnnualPeriodOfUsage = P0Zone.ResultsParameterZone.fd_nutz_a,
                        DailyHoursOfUsage = P0Zone.ResultsParameterZone.ft_nutz_d,
                        DHWDemand = P0Zone.ResultsParameterZone.fQ_w_b_d,
                        HeatInputFromPersonsAndTechnicalDevices = P0Zone.ResultsParameterZone.fq_I_p + P0Zone.ResultsParameterZone.fq_I_fac,
                        RoomSetTemperatureHeating = P0Zone.BoundaryCondition.UserProfile.ftheta_i_h_min,
                        RoomSetTemperatureCooling = P0Zone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint,
                        HeatDemandDHW = new HeatDemandDHW
                        {
                            kWh_per_m2_by_a = P0Zone.ResultsParameterZone.fQ_w_b.fValue,
                            Wh_per_m2_by_d = P0Zone.ResultsParameterZone.fQ_w_b_d
                        }
                    };
                    // Both branches assign the same three values, so the residential flag does not
                    // change the outside-air figures. The values written are the flow per area,
                    // the exchange (flow × area × num4) and the absolute flow (flow × area).
                    bool bIsNonResidentialZone = P0Zone.ResultsParameterZone.bIsNonResidentialZone;
                    if (bIsNonResidentialZone)
                    {
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea = P0Zone.ResultsParameterZone.fVdot_a;
                        // Area-related flow × area ÷ volume gives the air exchange. For example, 2
                        // m³/(h·m²) × 300 m² ÷ 600 m³ = 1.0 per hour.
                        zone.UsageBoundaryCondition.MinimumOutsideAirExchange = P0Zone.ResultsParameterZone.fVdot_a * num2 * num4;
                        // The absolute flow is flow per area times area, so 2 m³/(h·m²) over 300
                        // m² gives 600 m³/h.
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlow = P0Zone.ResultsParameterZone.fVdot_a * num2;
                    }
                    else
                    {
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea = P0Zone.ResultsParameterZone.fVdot_a;
                        zone.UsageBoundaryCondition.MinimumOutsideAirExchange = P0Zone.ResultsParameterZone.fVdot_a * num2 * num4;
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlow = P0Zone.ResultsParameterZone.fVdot_a * num2;

                    }
                    // The window air change is the plain mean of the twelve monthly values, so
                    // Q_h_b_a must provide months 0 to 11 whenever it is present.
                    if (((P0Zone.P2Results != null) ? P0Zone.P2Results.Q_h_b_a : null) != null)
                    {
                        // Only the usage-day window values are averaged; non-usage-day values do
                        // not enter. For example, 0.5 in six months and 0.3 in the other six give
                        // (3.0 + 1.8) / 12 = 0.4. When P2Results or Q_h_b_a is null, the field
                        // keeps its default.
                        zone.UsageBoundaryCondition.AirChangeRate_Windows = (P0Zone.P2Results.Q_h_b_a[0].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[2].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[3].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[4].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[5].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[6].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[7].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[8].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[9].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[10].Q_b_nutz.H_V.H_V_win.fn_win + P0Zone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_win.fn_win) / 12f;
                    }
                    // A new profile object is made for each conditioned zone. The standard branch
                    // fills IsStandardUserProfile and NumberOfUserProfile, the free branch fills
                    // only IsFreeDefinition, and IsResidential is set for both afterwards.
                    zone.UserProfile = new UserProfileCharacteristic();
                    bool bIsStandardProfile = P0Zone.BoundaryCondition.UserProfile.bIsStandardProfile;
                    if (bIsStandardProfile)
                    {
                        // Building characteristic flags are only ever set to true here. One zone
                        // with a standard profile is enough to set this flag for the whole
                        // building.
                        building.Characteristics.AreUserProfilesAccording18599FromPart10 = true;
                        // This copies a flag that is always true inside this branch.
                        zone.UserProfile.IsStandardUserProfile = P0Zone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        bool bIsNonResidentialZone2 = P0Zone.ResultsParameterZone.bIsNonResidentialZone;
                        if (bIsNonResidentialZone2)
                        {
                            // For non-residential profiles the profile number is read from
                            // characters 1 and 2 of the object ID, so the ID must be at least 3
                            // characters long. For "22", characters 1 to 4 are taken with "_"
                            // turned into ".", which needs at least 5 characters. A leading '0' is
                            // dropped by taking the single character at index 2, so "05" becomes
                            // "5".
                            zone.UserProfile.NumberOfUserProfile = P0Zone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 2);
                            // For example, if characters 1 to 4 of the ID read 22_1, the number
                            // becomes 22.1. Its first character is then '2', so the leading-zero
                            // step below leaves it unchanged.
                            if (zone.UserProfile.NumberOfUserProfile == "22")
                            {
                                zone.UserProfile.NumberOfUserProfile = P0Zone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 4).Replace("_", ".");
                            }
                            if (zone.UserProfile.NumberOfUserProfile[0] == '0')
                            {
                                zone.UserProfile.NumberOfUserProfile = P0Zone.BoundaryCondition.UserProfile.strObjectID.Substring(2, 1);
                            }
                        }
                        else
                        {
                            // Only this exact residential profile ID maps to "EFH". Every other
                            // residential standard profile maps to "MFH".
                            if (P0Zone.BoundaryCondition.UserProfile.strObjectID == "w01_ResidentialBuilding_EFH")
                            {
                                zone.UserProfile.NumberOfUserProfile = "EFH";
                            }
                            else
                            {
                                zone.UserProfile.NumberOfUserProfile = "MFH";
                            }
                        }
                    }
                    else
                    {
                        // IsFreeDefinition is always true here, because this branch runs only when
                        // bIsStandardProfile is false. A building whose zones mix standard and
                        // free profiles ends up with both building profile flags true.
                        zone.UserProfile.IsFreeDefinition = !P0Zone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        building.Characteristics.AreUserProfilesAccordingFreeEntry = true;
                    }
                    // IsResidential is the negation of the non-residential flag, so every
                    // conditioned zone counts as either residential or non-residential for the
                    // building use flags below.
                    zone.UserProfile.IsResidential = !P0Zone.ResultsParameterZone.bIsNonResidentialZone;
                    bool bIsNonResidentialZone3 = P0Zone.ResultsParameterZone.bIsNonResidentialZone;
                    if (bIsNonResidentialZone3)
                    {
                        // These use flags were cleared before the loop. Any conditioned zone sets
                        // its own kind back to true, and unconditioned zones never set either
                        // flag.
                        building.Utilization.TypeOfBuildingUse.NonResidential = true;
                    }
                    else
                    {
                        building.Utilization.TypeOfBuildingUse.Residential = true;
                        if (building.Geometry.LivingArea == null)
                        {
                            // The living-area object is created only when it is missing, so it is
                            // reused across residential zones.
                            building.Geometry.LivingArea = new ConditionedAreaQuantities();
                        }
                        // NetArea and NumberOfLivingUnits are overwritten rather than added, so
                        // with several residential zones they hold the values of the last
                        // residential zone processed.
                        building.Geometry.LivingArea.NetArea = P0Zone.ResultsParameterZone.fA_NGF;
                        if (calculatedBuilding.ResultsGEG20 != null)
                        {
                            // CalculatedArea.NetArea takes the building-level fA_N from the GEG
                            // results, which is the same value for every residential zone. It is
                            // left untouched when ResultsGEG20 is null.
                            building.Geometry.CalculatedArea.NetArea = calculatedBuilding.ResultsGEG20.fA_N;
                        }
                        building.Geometry.NumberOfLivingUnits = P0Zone.Geometry.sn_we;
                    }
                    // Both volume flags are overwritten by each conditioned zone, so after the
                    // loop they reflect the last conditioned zone. A positive design volume marks
                    // the volume as derived from floor area and room height; otherwise it counts
                    // as simplified from the total volume.
                    if (P0Zone.Geometry.fV_design > 0f)
                    {
                        building.Characteristics.IsNetVolumeFromNetFloorAreaAndRoomHeight = true;
                        building.Characteristics.IsNetVolumeSimplifiedFromTotalVolume = false;
                    }
                    else
                    {
                        building.Characteristics.IsNetVolumeFromNetFloorAreaAndRoomHeight = false;
                        building.Characteristics.IsNetVolumeSimplifiedFromTotalVolume = true;
                    }
                    // Values at or below 0.015 are treated as not given and leave the envelope
                    // field at its default.
                    if (P0Zone.ResultsParameterZone.fn_50 > 0.015f)
                    {
                        zone.Envelope.AirTightnessPerVolume_n_50 = P0Zone.ResultsParameterZone.fn_50;
                    }
                    if (P0Zone.ResultsParameterZone.fq_50 > 0.015f)
                    {
                        zone.Envelope.AirTightnessPerArea_q_50 += P0Zone.ResultsParameterZone.fq_50;
                    }
                    // Each air tightness category sets one building flag. Values not listed here
                    // set none.
                    switch (P0Zone.ZoneVentilation.enAirTightness)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_I:
                            building.Characteristics.IsAirTightnessStandardWithProof = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_II:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_III:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_IV:
                            building.Characteristics.IsAirTightnessStandardWithoutProof = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Measured:
                            building.Characteristics.IsAirTightnessFreeEntry = true;
                            break;
                    }
                    // Surcharges at or below 0.0001 leave the field unset. For example, 0.05 is
                    // copied and 0 is not.
                    if (P0Zone.ResultsParameterZone.fDelta_U_WB > 0.0001f)
                    {
                        zone.Envelope.ThermalBridgesSurcharge = P0Zone.ResultsParameterZone.fDelta_U_WB;
                    }
                    // 0.03 and 0.05 count as standard with proof, 0.10 and 0.15 as standard without
                    // proof. Only calculated or included thermal bridges count as free entry.
                    switch (P0Zone.enModeThermalBridge)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                            building.Characteristics.AreHeatBridgesStandardWithProof = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                            building.Characteristics.AreHeatBridgesStandardWithoutProof = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                            building.Characteristics.AreHeatBridgesFreeEntry = true;
                            break;
                    }
                    // TypeOfZone gets a fixed German label for each heat-capacity method. A mode
                    // not listed leaves the label unset, but the capacity is still copied below.
                    zone.ConstructionWeight = new ConstructionWeight();
                    switch (P0Zone.enCalculateC_wirk)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.DIN_EN_13786:
                            zone.ConstructionWeight.TypeOfZone = "Wirksame Wärmekapazität nach DIN EN ISO 13786";
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Lightweight:
                            zone.ConstructionWeight.TypeOfZone = "leichte Gebäudezone";
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Middleweight:
                            zone.ConstructionWeight.TypeOfZone = "mittelschwere Gebäudezone";
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Heavyweight:
                            zone.ConstructionWeight.TypeOfZone = "schwere Gebäudezone";
                            break;
                    }
                    // This reads P2Results without a null check, so every conditioned zone must
                    // have P2 results.
                    zone.ConstructionWeight.EffectiveStorageCapacity = P0Zone.P2Results.fC_wirk;
                    // This is a second walk over the lighting domains. Only domains with
                    // artificial lighting data contribute, and every building lighting flag is
                    // only set to true, so one tabular domain in any zone makes the tabular flag
                    // true for the building. Lamp types are examined only in tabular mode.
                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain p4LightingDomain2 in P0Zone.LightingDomains.Values)
                    {
                        if (p4LightingDomain2.ArtificialLighting != null)
                        {
                            // The stored mode is a short and is compared with each enum value cast
                            // to short. The three checks test different values, so a domain
                            // matches at most one of them.
                            if (p4LightingDomain2.ArtificialLighting.enumArtificialLightingMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.ArtificialLightingMode.Tabular)
                            {
                                building.Characteristics.IsLightingPowerCalculatedWithTabularApproach = true;
                                // The stored lamp value is cast to LampType. Lamp types not listed
                                // in the switch add no flag.
                                switch ((DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType)p4LightingDomain2.ArtificialLighting.enumLamp)
                                {
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Incandescent:
                                        building.Characteristics.HasLampsIncandescent = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.Halogen:
                                        building.Characteristics.HasLampsHalogen = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeCB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeLLB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentTubeEB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactCB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactLLB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactEB:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.FluorescentCompactIntegratedEB:
                                        building.Characteristics.HasLampsFlourescentTubes = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitBulb:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitTube:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesLightBand:
                                        building.Characteristics.HasLampsLED = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MetalHalide:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.SodiumHighPressure:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MercuryHighPressure:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MetalHalideEB:
                                        building.Characteristics.HasLampsOther = true;
                                        break;
                                }
                            }
                            if (p4LightingDomain2.ArtificialLighting.enumArtificialLightingMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.ArtificialLightingMode.SplitFlux)
                            {
                                building.Characteristics.IsLightingPowerCalculatedWithSplitFluxMethod = true;
                            }
                            if (p4LightingDomain2.ArtificialLighting.enumArtificialLightingMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.ArtificialLightingMode.Extern)
                            {
                                building.Characteristics.IsLightingPowerCalculatedWithDetailedSimulationValues = true;
                            }
                        }
                    }
                    // num13 starts at 0 for each conditioned zone and sums the window areas of all
                    // construction elements, including windows whose host has no positive area.
                    float num13 = 0f;
                    opaqueElement = null;
					windowElement = null;
					// elementCollection is the building-wide list that Lorrevio picks for an
					// element type. It is looked up again for each opaque element and each window,
					// and a null result keeps that element out of every building list.
					CyvaNo.ElementCollection elementCollection = null;
					// The opaque element is created before the area check, so windows in an
					// element with zero area still take orientation, inclination and temperature
					// correction factor from their host. The host itself is then left out of the
					// lists.
					foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement p0ConstructionElement2 in P0Zone.ConstructionElements.Values)
					{
						opaqueElement = new CyvaNo.EnvelopeElement();
						opaqueElement.ReferenceID = p0ConstructionElement2.strObjectID;
						// The prefix and text fields come from Lorrevio helpers. The opaque prefix
						// is derived from the element alone, while windows also pass their host
						// element.
						opaqueElement.Prefix = Lorrevio.GetPrefixByIfcType(p0ConstructionElement2, null);
						opaqueElement.Name = p0ConstructionElement2.strName;
						opaqueElement.Area = p0ConstructionElement2.fA;
						opaqueElement.Orientiation = Lorrevio.GetOrientationAbbreviation(p0ConstructionElement2.enOrientation);
						opaqueElement.Inclination = Lorrevio.GetInclineText(p0ConstructionElement2.enIncline);
						opaqueElement.UValue = p0ConstructionElement2.ResultsParameter.fU;
						opaqueElement.TemperatureCorrectionFactor = p0ConstructionElement2.ResultsParameter.fFx;
						bool bCalculateCaseHeatingWithFx = p0ConstructionElement2.Fx.bCalculateCaseHeatingWithFx;
						// These two soil-heat-flow flags are only set to true, so one element in
						// any zone with the matching setting is enough.
						if (bCalculateCaseHeatingWithFx)
						{
							building.Characteristics.IsHeatFlowToSoilWithTemperatureCorrectionFactors = true;
						}
						if (p0ConstructionElement2.ResultsCe_Zone1 != null && p0ConstructionElement2.ResultsCe_Zone1.bUseValueOfDIN13370)
						{
							building.Characteristics.IsHeatFlowToSoilDetailedWithStationaryIndex = true;
						}
						// An element with zero or negative area gets no index and goes into
						// neither list, but the windows that follow still read its orientation,
						// inclination and correction factor.
						if (p0ConstructionElement2.fA > 0f)
						{
							elementCollection = Lorrevio.GetEnvelopeElementFromTypeOfConstructionElement(building, calculatedBuilding, true, p0ConstructionElement2);
							if (elementCollection != null)
							{
								// The index continues the numbering of the building-wide
								// collection, counting only elements that are not additional
								// facades. For example, 3 such elements already present give Index
								// 4. Numbering therefore runs across zones rather than restarting
								// per zone.
								opaqueElement.Index = (from e2 in elementCollection.ListOfElements
												 where !e2.IsAdditionalFacade
												 select e2).Count() + 1;
								// The element is counted before it is added, so the first
								// non-additional-facade element in an empty collection gets Index
								// 1.
								elementCollection.ListOfElements.Add(opaqueElement);
							}
							else
							{
								// Without a building collection, the index counts within this
								// zone's own list instead.
								opaqueElement.Index = (from e2 in envelopeElementList
												 where !e2.IsAdditionalFacade
												 select e2).Count() + 1;
							}
							// Every element with positive area ends up in the zone list, whether
							// or not a building collection was found.
							envelopeElementList.Add(opaqueElement);
                        }
						// Windows are processed for each construction element and belong to the
						// opaqueElement built just above for the same host.
						foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem p0FenestrationSystem in p0ConstructionElement2.FenestrationSystems)
						{
							windowElement = new CyvaNo.EnvelopeElement();
							windowElement.ReferenceID = p0FenestrationSystem.strObjectID;
							windowElement.Prefix = Lorrevio.GetPrefixByIfcType(p0FenestrationSystem, p0ConstructionElement2);
							windowElement.Name = p0FenestrationSystem.strName;
							windowElement.Area = p0FenestrationSystem.fA;
							// num13 collects the total window area of the zone for the window
							// share ratios.
							num13 += p0FenestrationSystem.fA;
							// These three values are copied from the host, so a window gets no
							// orientation, inclination or correction factor of its own here.
							windowElement.Orientiation = opaqueElement.Orientiation;
							windowElement.Inclination = opaqueElement.Inclination;
							windowElement.UValue = p0FenestrationSystem.ResultsParameter.fU;
							windowElement.TemperatureCorrectionFactor = opaqueElement.TemperatureCorrectionFactor;
							windowElement.TotalSolarTransmission = p0FenestrationSystem.ResultsParameter.fg;
							windowElement.taud65 = p0FenestrationSystem.ResultsParameter.ftau_D_65_SNA;
							// Simplified shading sets the standard-values flag and detailed
							// calculation sets the free-entry flag. Any other mode sets neither.
							DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings calculationModeShadingByBuildings = (DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings)p0FenestrationSystem.enumCalculationShadingByBuildings;
							if (calculationModeShadingByBuildings != DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.Simplified)
							{
								if (calculationModeShadingByBuildings == DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.DetailedCaluclation)
								{
									building.Characteristics.AreShadingCorrectionFactorsForLightingFreeEntry = true;
								}
							}
							else
							{
								building.Characteristics.AreShadingCorrectionFactorsForLightingFromStandardValues = true;
							}
							windowElement.TotalSolarTransmissionWinter = p0FenestrationSystem.ResultsParameter.g_eff_winter_heating.fg_tot;
							bool bDifferentShadingSystemsForWinterAndSummer = p0FenestrationSystem.bDifferentShadingSystemsForWinterAndSummer;
							// Without separate summer shading, the summer g-value is the same as
							// the winter value.
							if (bDifferentShadingSystemsForWinterAndSummer)
							{
								windowElement.TotalSolarTransmissionSummer = p0FenestrationSystem.ResultsParameter.g_eff_summer_heating.fg_tot;
							}
							else
							{
								windowElement.TotalSolarTransmissionSummer = windowElement.TotalSolarTransmissionWinter;
							}
							// Windows are numbered by the same rule as opaque elements: count the
							// collection's non-additional-facade entries and add 1, or count
							// within this zone's window list when no collection exists.
							elementCollection = Lorrevio.GetFenestrationElementFromFenestrationType(building, calculatedBuilding, true, p0ConstructionElement2, p0FenestrationSystem);
							if (elementCollection != null)
							{
								windowElement.Index = (from e in elementCollection.ListOfElements
												 where !e.IsAdditionalFacade
												 select e).Count() + 1;
								elementCollection.ListOfElements.Add(windowElement);
							}
							else
							{
								windowElement.Index = (from e in envelopeElementList2
												 where !e.IsAdditionalFacade
												 select e).Count() + 1;
							}
							// Every window goes into the zone's window list, even when no building
							// collection was found for it.
							envelopeElementList2.Add(windowElement);
						}
					}
					// Ground-contact elements are mapped in a second pass with prefix C. They go
					// only into the building's ground collections, never into the zone element
					// lists. Ground types not listed in the switch are not added anywhere.
					foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement p0ConstructionElement3 in P0Zone.ConstructionElements.Values)
					{
                        // Elements without DIN 13370 ground data, or with type NotDefined, are
                        // skipped. The null test comes first, so the type is read only when the
                        // ground object exists.
                        if (p0ConstructionElement3.DIN13370Ground != null && p0ConstructionElement3.DIN13370Ground.enConstructionElementToGroundType != DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.NotDefined)
						{
                            // opaqueElement is reused to hold the ground element. The first pass's
                            // elements are already stored, so nothing from that pass changes.
                            // Ground elements get no Index, Area, U-value or orientation here,
                            // only perimeter, area to ground and slab measure.
                            opaqueElement = new CyvaNo.EnvelopeElement
                            {
                                ReferenceID = p0ConstructionElement3.strObjectID,
                                Prefix = enumCodePrefix.C,
                                Name = p0ConstructionElement3.strName,
                                TemperatureCorrectionFactor = p0ConstructionElement3.ResultsParameter.fFx,
                                ExposedPerimeter = p0ConstructionElement3.DIN13370Ground.fP,
                                AreaToGround = p0ConstructionElement3.fA,
                                SlabMeasurement = p0ConstructionElement3.Fx.fB
                            };
                            DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType enConstructionElementToGroundType2 = p0ConstructionElement3.DIN13370Ground.enConstructionElementToGroundType;
                            // FloorToGround goes to SlabToGround, and both the basement floor and
                            // the basement wall go to SlabToHeatedBasement.
                            switch (enConstructionElementToGroundType2)
                            {
                                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.FloorToGround:
                                    building.EnvelopeElements.SlabToGround.ListOfElements.Add(opaqueElement);
                                    break;
                                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.BasementFloorToGround:
                                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.BasementWallToGround:
                                    building.EnvelopeElements.SlabToHeatedBasement.ListOfElements.Add(opaqueElement);
                                    break;
                            }
                        }
					}
					// Elements are sorted by name here, but each keeps the Index it was given in
					// insertion order, so the indices need not rise in list order.
					zone.EnvelopeElements = new ListOfZoneEnvelopeElements
					{
						OpaqueElements = new CyvaNo.ElementCollection
						{
							ListOfElements = (from a in envelopeElementList
											  orderby a.Name
											  select a).ToList()
						},
						TransparentElements = new CyvaNo.ElementCollection()
					};
					// The opaque area is reset to 0 and summed over the sorted list, so it covers
					// exactly the positive-area elements added for this zone. For example, 40 + 25
					// + 15 m² gives 80.
					zone.EnvelopeElements.OpaqueElements.Area = 0f;
					foreach (CyvaNo.EnvelopeElement envelopeElement in zone.EnvelopeElements.OpaqueElements.ListOfElements)
					{
						zone.EnvelopeElements.OpaqueElements.Area += envelopeElement.Area;
					}
					// The window area sums every window of the zone, including windows whose host
					// element was left out because of its area.
					zone.EnvelopeElements.TransparentElements.ListOfElements = (from a in envelopeElementList2
																				orderby a.Name
																				select a).ToList();
					foreach (CyvaNo.EnvelopeElement envelopeElement2 in zone.EnvelopeElements.TransparentElements.ListOfElements)
					{
						zone.EnvelopeElements.TransparentElements.Area += envelopeElement2.Area;
					}
					// For example, 60 m² of windows on 300 m² of net floor area gives 0.2, and on
					// a hull area A of 400 m² gives 0.15. Each ratio falls back to 0 when its
					// divisor is not positive.
					zone.Envelope.WindowAreaShares = new WindowAreaRatios();
                    if (P0Zone.Geometry.fA_NGF > 0f)
                    {
                        zone.Envelope.WindowAreaShares.AreaPerNetFloorArea = num13 / P0Zone.Geometry.fA_NGF;
					}
					else
					{
                        zone.Envelope.WindowAreaShares.AreaPerNetFloorArea = 0f;
                    }
                    if (P0Zone.ResultsParameterZone.A.fValue > 0f)
                    {
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = num13 / P0Zone.ResultsParameterZone.A.fValue;
					}
					else
					{
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = 0f;
                    }
                    // The window share uses the summed element areas, which may differ from the
                    // hull area A used for compactness.
                    if (zone.EnvelopeElements.OpaqueElements.Area + zone.EnvelopeElements.TransparentElements.Area > 0f)
                    {
                        // For example, 60 m² of windows with 240 m² of opaque elements gives 60 /
                        // (240 + 60) = 0.2.
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullArea = num13 / (zone.EnvelopeElements.OpaqueElements.Area + zone.EnvelopeElements.TransparentElements.Area);
					}
					else
					{
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullArea = 0f;
                    }
                    // The heating balance runs only for heated zones, and it is what creates
                    // ThermalDemand for them. The cooling block below relies on this, because a
                    // heated and cooled zone reuses that object.
                    bool isHeated2 = P0Zone.ResultsParameterZone.IsHeated;
                    if (isHeated2)
                    {
                        zone.ThermalDemand = new ThermalDemandCharacteristics
                        {
                            HeatingDemandPerYear = new ThermalDemandQuantities
                            {
                                AllocationToInternalSources = new InternalThermalSources(),
                                ThermalLoad = new ThermalLoad()
                            },
                            HeatingPeriod = new KeyBalanceSheetData()
                        };
                        // The accumulators are shared across zones and between heating and
                        // cooling, so they are reset before each balance.
                        num5 = 0f;
                        num6 = 0f;
                        num7 = 0f;
                        num8 = 0f;
                        num9 = 0f;
                        // Q_h_b_a is indexed by month and also carries the hour arrays t_x,
                        // t_x_nutz and t_x_we and an annual fValue. It is read without a null
                        // check, so every heated zone must have it.
                        p2NetEnergyAnnual = P0Zone.P2Results.Q_h_b_a;
                        // Months with at most 0.1 heating hours still add to the day-weighted
                        // sums. They add nothing to the hour-weighted temperature or the air
                        // change. Temperature and air change are weighted by the usage-day and
                        // non-usage-day hours.
                        for (int i = 0; i < 12; i++)
                        {
                            // Every month's hours go into num5, including months at or below 0.1
                            // h, so the period length covers the whole year.
                            num5 += p2NetEnergyAnnual.t_x[i];
                            if (p2NetEnergyAnnual.t_x[i] > 0.1f)
                            {
                                // For one month, 21 °C over 400 usage hours and 17 °C over 200
                                // non-usage hours add 8400 + 3400 = 11800 to num6.
                                num6 += p2NetEnergyAnnual[i].Q_b_nutz.ftheta_i * p2NetEnergyAnnual.t_x_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.ftheta_i * p2NetEnergyAnnual.t_x_we[i];
                                if (P0Zone.P2Results.H_V_mech_nutz != null)
                                {
                                    // num8 and num9 are overwritten in each qualifying month
                                    // rather than summed; they only carry that month's mechanical
                                    // air change into num7.
                                    num8 = P0Zone.P2Results.H_V_mech_nutz[i].fn_mech;
                                }
                                else
                                {
                                    num8 = 0f;
                                }
                                if (P0Zone.P2Results.H_V_mech_we != null)
                                {
                                    num9 = P0Zone.P2Results.H_V_mech_we[i].fn_mech;
                                }
                                else
                                {
                                    num9 = 0f;
                                }
                                // The air change for each day type is infiltration + window + zone
                                // supply + mechanical, multiplied by that day type's hours, and
                                // both day types are added. For example, (0.2 + 0.1 + 0 + 0.5) ×
                                // 400 + 0.2 × 200 = 320 + 40 = 360.
                                num7 += (p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_win.fn_win + p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_z.fn_z_ZUL + num8) * p2NetEnergyAnnual.t_x_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_win.fn_win + p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_z.fn_z_ZUL + num9) * p2NetEnergyAnnual.t_x_we[i];
                            }

                            // Each monthly value is weighted by the number of usage and non-usage
                            // days in that month. The sums are turned into per-area values after
                            // the loop.
                            zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks += p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_T.fValue * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_T.fValue * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks += p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_V.fValue * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_V.fValue * P0Zone.ResultsParameterZone.d_we[i];
                            // OtherSinks groups internal sinks, solar sinks and the delta_Q_C sink
                            // term. OtherSources below groups ventilation and transmission sources
                            // and the delta_Q_C_b term.
                            zone.ThermalDemand.HeatingDemandPerYear.OtherSinks += (p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_S.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * P0Zone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_S.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_sink.fdelta_Q_C_sink) * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.SolarSources += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_S.fValue * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_S.fValue * P0Zone.ResultsParameterZone.d_we[i];
                            // InternalSources holds the total internal gains, while the
                            // AllocationToInternalSources lines split gains into DHW, heating,
                            // lighting, persons and devices, and goods. For example, a usage-day
                            // value of 10 over 20 days and a non-usage value of 4 over 8 days add
                            // 200 + 32 = 232.
                            zone.ThermalDemand.HeatingDemandPerYear.InternalSources += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fValue * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fValue * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.OtherSources += (p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_V.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_T.fValue + p2NetEnergyAnnual[i].Q_b_nutz.fdelta_Q_C_b) * P0Zone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_V.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_T.fValue + p2NetEnergyAnnual[i].Q_b_we.fdelta_Q_C_b) * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * P0Zone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * P0Zone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * P0Zone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * P0Zone.ResultsParameterZone.d_we[i];
                            // Each part weights only its own day type. The annual Amount set later
                            // is not their sum but Q_h_b_a.fValue.
                            zone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod += p2NetEnergyAnnual[i].Q_b_nutz.fValue * P0Zone.ResultsParameterZone.d_nutz[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod += p2NetEnergyAnnual[i].Q_b_we.fValue * P0Zone.ResultsParameterZone.d_we[i];
                        }
                        // Hours are turned into whole days with truncation. For example, 5000 h
                        // gives 208 days.
                        zone.ThermalDemand.HeatingPeriod.LenghtOfPeriod = (int)(num5 / 24f);
                        // Both means divide by the annual hours t_x. In float arithmetic a value
                        // of 0 gives NaN or infinity instead of an exception.
                        zone.ThermalDemand.HeatingPeriod.MeanInternalTemperature = num6 / p2NetEnergyAnnual.t_x.fValue;
                        // With num6 = 11800, num7 = 360 and t_x = 600 h, the mean temperature is
                        // about 19.7 °C and the mean air change is 0.6 per hour.
                        zone.ThermalDemand.HeatingPeriod.MeanTotalAirChangeInPeriod = num7 / p2NetEnergyAnnual.t_x.fValue;
                        // Every component is multiplied by num3 so that the totals and their parts
                        // are all per square metre of net floor area.
                        zone.ThermalDemand.HeatingDemandPerYear.Amount = P0Zone.P2Results.Q_h_b_a.fValue * num3;
                        zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.OtherSinks *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.SolarSources *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.InternalSources *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.OtherSources *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod *= num3;
                        zone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod *= num3;
                        // AbsoluteLoad is the peak heating load as the results give it; only
                        // LoadPerArea is converted.
                        zone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = P0Zone.P2Results.Qdot_h_max.fQdot_h_max;
                        // kW per m² is turned into W/m². For example, 12 kW over 300 m² gives 0.04
                        // × 1000 = 40 W/m².
                        zone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.LoadPerArea = P0Zone.P2Results.Qdot_h_max.fQdot_h_max * num3 * 1000f;
                        try
                        {
                            // Heating utilization is (sinks − demand) ÷ sources. Float division
                            // does not throw when the sources are zero. Negative results are
                            // clamped to 0 below.
                            zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = (zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks + zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks + zone.ThermalDemand.HeatingDemandPerYear.OtherSinks - zone.ThermalDemand.HeatingDemandPerYear.Amount) / (zone.ThermalDemand.HeatingDemandPerYear.SolarSources + zone.ThermalDemand.HeatingDemandPerYear.InternalSources + zone.ThermalDemand.HeatingDemandPerYear.OtherSources);
                        }
                        catch
                        {
                        }
                        // For example, sinks of 180, a demand of 60 and sources of 150 give (180 −
                        // 60) / 150 = 0.8. Sinks smaller than the demand give a negative value,
                        // which becomes 0.
                        if (zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor < 0f)
                        {
                            zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = 0f;
                        }
                    }
                    // Cooling uses the same accumulators and the same weighting as heating, but
                    // reads the cooling balance Q_c_b_a and the cooling peak load.
                    bool isCooled2 = P0Zone.ResultsParameterZone.IsCooled;
                    if (isCooled2)
                    {
                        // A zone that is only cooled needs a new demand object. A heated and
                        // cooled zone keeps its heating results and gains the cooling parts.
                        if (!P0Zone.ResultsParameterZone.IsHeated)
                        {
                            zone.ThermalDemand = new ThermalDemandCharacteristics
                            {
                                CoolingDemandPerYear = new ThermalDemandQuantities
                                {
                                    AllocationToInternalSources = new InternalThermalSources(),
                                    ThermalLoad = new ThermalLoad()
                                },
                                CoolingPeriod = new KeyBalanceSheetData()
                            };
                        }
                        else
                        {
                            // Only the cooling parts are replaced, so the heating results already
                            // stored on this ThermalDemand stay as they are.
                            zone.ThermalDemand.CoolingDemandPerYear = new ThermalDemandQuantities
                            {
                                AllocationToInternalSources = new InternalThermalSources(),
                                ThermalLoad = new ThermalLoad()
                            };
                            zone.ThermalDemand.CoolingPeriod = new KeyBalanceSheetData();
                        }
                        num5 = 0f;
                        num6 = 0f;
                        num7 = 0f;
                        num8 = 0f;
                        num9 = 0f;
                        // Q_c_b_a is read without a null check, so every cooled zone must have it.
                        p2NetEnergyAnnual = P0Zone.P2Results.Q_c_b_a;
                        for (int j = 0; j < 12; j++)
                        {
                            // The same monthly rules apply as in the heating loop: every month
                            // adds its hours to num5, only months above 0.1 h add temperature and
                            // air change, and every month adds its day-weighted sinks and sources.
                            num5 += p2NetEnergyAnnual.t_x[j];
                            if (p2NetEnergyAnnual.t_x[j] > 0.1f)
                            {
                                num6 += p2NetEnergyAnnual[j].Q_b_nutz.ftheta_i * p2NetEnergyAnnual.t_x_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.ftheta_i * p2NetEnergyAnnual.t_x_we[j];
                                if (P0Zone.P2Results.H_V_mech_nutz != null)
                                {
                                    num8 = P0Zone.P2Results.H_V_mech_nutz[j].fn_mech;
                                }
                                else
                                {
                                    num8 = 0f;
                                }
                                if (P0Zone.P2Results.H_V_mech_we != null)
                                {
                                    num9 = P0Zone.P2Results.H_V_mech_we[j].fn_mech;
                                }
                                else
                                {
                                    num9 = 0f;
                                }
                                num7 += (p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_win.fn_win + p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_z.fn_z_ZUL + num8) * p2NetEnergyAnnual.t_x_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_win.fn_win + p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_z.fn_z_ZUL + num9) * p2NetEnergyAnnual.t_x_we[j];
                            }
                            zone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks += p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_T.fValue * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_T.fValue * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.VentilationSinks += p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_V.fValue * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_V.fValue * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.OtherSinks += (p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_S.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * P0Zone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_S.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_sink.fdelta_Q_C_sink) * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.SolarSources += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_S.fValue * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_S.fValue * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.InternalSources += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fValue * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fValue * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.OtherSources += (p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_V.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_T.fValue + p2NetEnergyAnnual[j].Q_b_nutz.fdelta_Q_C_b) * P0Zone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_V.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_T.fValue + p2NetEnergyAnnual[j].Q_b_we.fdelta_Q_C_b) * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * P0Zone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * P0Zone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * P0Zone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod += p2NetEnergyAnnual[j].Q_b_nutz.fValue * P0Zone.ResultsParameterZone.d_nutz[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod += p2NetEnergyAnnual[j].Q_b_we.fValue * P0Zone.ResultsParameterZone.d_we[j];
                        }
                        // For example, 1500 cooling hours give 62 days, because 62.5 is truncated.
                        zone.ThermalDemand.CoolingPeriod.LenghtOfPeriod = (int)(num5 / 24f);
                        zone.ThermalDemand.CoolingPeriod.MeanInternalTemperature = num6 / p2NetEnergyAnnual.t_x.fValue;
                        zone.ThermalDemand.CoolingPeriod.MeanTotalAirChangeInPeriod = num7 / p2NetEnergyAnnual.t_x.fValue;
                        zone.ThermalDemand.CoolingDemandPerYear.Amount = P0Zone.P2Results.Q_c_b_a.fValue * num3;
                        zone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.VentilationSinks *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.OtherSinks *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.SolarSources *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.InternalSources *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.OtherSources *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others *= num3;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices *= num3;
                        // The cooling peak uses fQdot_c_max_res. For example, 9 kW over 300 m²
                        // gives 0.03 × 1000 = 30 W/m².
                        zone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = P0Zone.P2Results.Qdot_c_max.fQdot_c_max_res;
                        zone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.LoadPerArea = P0Zone.P2Results.Qdot_c_max.fQdot_c_max_res * num3 * 1000f;
                        try
                        {
                            // Cooling utilization is 1 − demand ÷ sources. For example, a demand
                            // of 30 with sources of 120 gives 0.75.
                            zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 1f - zone.ThermalDemand.CoolingDemandPerYear.Amount / (zone.ThermalDemand.CoolingDemandPerYear.SolarSources + zone.ThermalDemand.CoolingDemandPerYear.InternalSources + zone.ThermalDemand.CoolingDemandPerYear.OtherSources);
                        }
                        catch
                        {
                        }
                        // A demand larger than the sources gives a negative factor, for example 1
                        // − 150 / 120 = −0.25, which is clamped to 0.
                        bool flag107 = zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor < 0f;
                        if (flag107)
                        {
                            zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 0f;
                        }
                    }
                    // The energy result containers are created fresh for each conditioned zone.
                    // The carrier loop below writes into sub-objects such as
                    // ElectricalEnergyDemand without null checks, so those must exist once these
                    // containers are built.
                    zone.EnergyResults = new CyvaNo.EnergyResults
                    {
                        EnergyNeed = new EnergyResult
                        {
                            Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                        },
                        DeliveredEnergy = new CyvaNo.DeliveredEnergy(),
                        PrimaryEnergy = new CyvaNo.EnergyResultPrimaryEnergyCO2(),
                        CO2 = new CyvaNo.EnergyResultPrimaryEnergyCO2()
                    };
                    CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers energyResultsWithSharesAndListOfEnergyCarriers = null;
                    CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers energyResultConversionSharesAndListOfEnergyCarriers = null;
                    CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers energyResultConversionSharesAndListOfEnergyCarriers2 = null;
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource p1EnergySource = null;
                    float num14 = 0f;
                    float num15 = 0f;
                    // Net energy is written into EnergyNeed.Absolute first, separately from the
                    // carrier loop.
                    WriteEnergyResultValues(zone.EnergyResults.EnergyNeed.Absolute, P0Zone.NetEnergy);
                    // Each final-energy summary stands for one energy carrier. Its values go into
                    // a delivered-energy group with factor 1 and into the primary energy and CO2
                    // groups with the carrier's factors.
                    foreach (DIN18599DataModel.P1Navigator.P1EnergySummary P1EnergySummary in P0Zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                    {
                        // All three targets are cleared for each carrier, so none of them still
                        // points at the previous carrier's group.
                        energyResultsWithSharesAndListOfEnergyCarriers = null;
                        energyResultConversionSharesAndListOfEnergyCarriers = null;
                        energyResultConversionSharesAndListOfEnergyCarriers2 = null;
                        // The factors start at 1 for each carrier. An energy source that cannot be
                        // found adds nothing for that carrier.
                        num14 = 1f;
                        num15 = 1f;
                        // The summary names its energy source by ID and the building resolves that
                        // ID. A null result skips the carrier entirely, so it adds to no group.
                        p1EnergySource = calculatedBuilding.GetEnergySource(P1EnergySummary.strEnergySourceID);
                        if (p1EnergySource != null)
                        {
                            // Conversion factors are taken from the source only when final energy
                            // is not shown on the lower calorific value and the Hs/Hi ratio is
                            // above 0.01. Otherwise the primary factor is 1 and the CO2 factor is
                            // 0.
                            bool flag107 = !P0Zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue && P1EnergySummary.ff_HS_HI > 0.01f;
                            if (flag107)
                            {
                                // The primary factor comes from the source's renewable-only method
                                // and the CO2 factor from its CO2 method. Both are passed, with
                                // the summary, to the conversion helper below.
                                num14 = p1EnergySource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                                num15 = p1EnergySource.GetConversionFactorFromFinalEnergyToCO2();
                            }
                            else
                            {
                                num14 = 1f;
                                num15 = 0f;
                            }
                            // Only In and Produced sources are routed. Any other type adds nothing
                            // to the zone results, even when the source is found.
                            switch (P1EnergySummary.enTypeOfEnergySource)
                            {
                                case DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.In:
                                    // Incoming sources are split by category: electrical ones go
                                    // to the electrical demand groups, and all others go to
                                    // OtherEnergySources.
                                    if (p1EnergySource.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                                    {
                                        energyResultsWithSharesAndListOfEnergyCarriers = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers2 = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute;
                                        // Delivered energy is added with factor 1. The next call
                                        // adds the same summary to primary energy and CO2 in one
                                        // step, using num14 and num15.
                                        Lorrevio.AddSummaryOfOneEnergyCarrierToResults(energyResultsWithSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultsWithSharesAndListOfEnergyCarriers, P1EnergySummary, 1f);
                                        Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(energyResultConversionSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers, energyResultConversionSharesAndListOfEnergyCarriers2.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers2, P1EnergySummary, num14, num15);
                                    }
                                    else
                                    {
                                        energyResultsWithSharesAndListOfEnergyCarriers = zone.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers = zone.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers2 = zone.EnergyResults.CO2.OtherEnergySources.Absolute;
                                        Lorrevio.AddSummaryOfOneEnergyCarrierToResults(energyResultsWithSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultsWithSharesAndListOfEnergyCarriers, P1EnergySummary, 1f);
                                        Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(energyResultConversionSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers, energyResultConversionSharesAndListOfEnergyCarriers2.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers2, P1EnergySummary, num14, num15);
                                    }
                                    break;
                                case DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.Produced:
                                    // Produced electricity is recognised by "Electrical" in the
                                    // source's object ID. All other produced sources count as
                                    // thermal energy.
                                    if (p1EnergySource.strObjectID.Contains("Electrical"))
                                    {
                                        // Produced electricity fills the produced groups of the
                                        // delivered, primary and CO2 results, which stay separate
                                        // from the demand groups.
                                        energyResultsWithSharesAndListOfEnergyCarriers = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers2 = zone.EnergyResults.CO2.ElectricalEnergyProduced.Absolute;
                                        Lorrevio.AddSummaryOfOneEnergyCarrierToResults(energyResultsWithSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultsWithSharesAndListOfEnergyCarriers, P1EnergySummary, 1f);
                                        Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(energyResultConversionSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers, energyResultConversionSharesAndListOfEnergyCarriers2.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers2, P1EnergySummary, num14, num15);
                                    }
                                    else
                                    {
                                        // string.Contains compares case-sensitively, so an ID that
                                        // has "electrical" only in lower case counts as thermal.
                                        energyResultsWithSharesAndListOfEnergyCarriers = zone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers = zone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                        energyResultConversionSharesAndListOfEnergyCarriers2 = zone.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute;
                                        Lorrevio.AddSummaryOfOneEnergyCarrierToResults(energyResultsWithSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultsWithSharesAndListOfEnergyCarriers, P1EnergySummary, 1f);
                                        Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(energyResultConversionSharesAndListOfEnergyCarriers.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers, energyResultConversionSharesAndListOfEnergyCarriers2.ByEnergyCarrier, energyResultConversionSharesAndListOfEnergyCarriers2, P1EnergySummary, num14, num15);
                                    }
                                    break;
                            }
                        }
                    }
                    // Net electrical energy is demand minus incoming electricity, with a missing
                    // incoming part counted as 0.
                    zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute.Total = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total - ((zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn != null) ? zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute.Total : 0f);
                    // The delivered difference just formed is only a total; for example, a demand
                    // of 5000 and an incoming 1200 give 3800, or 5000 with no incoming object. The
                    // primary and CO2 used-produced objects are created fresh here before their
                    // differences are written.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new CyvaNo.EnergyResultAbsoluteOrRelatedToAreaConversion
                    {
                        Absolute = new CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers()
                    };
                    // The same demand-minus-incoming difference is formed for both the primary
                    // energy and the CO2 results.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy - ((zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null) ? zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0f);
                    // Both primary differences use the same incoming object: delivered is
                    // subtracted from delivered, and converted from converted.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - ((zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null) ? zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0f);
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced = new CyvaNo.EnergyResultAbsoluteOrRelatedToAreaConversion
                    {
                        Absolute = new CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers()
                    };
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy - ((zone.EnergyResults.CO2.ElectricalEnergyIn != null) ? zone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0f);
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - ((zone.EnergyResults.CO2.ElectricalEnergyIn != null) ? zone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0f);
                    // The delivered groups are filled from the zone's non-renewable final energy
                    // for the without-environmental variants and from the total final energy for
                    // the including-environmental variants. Each comes in without-aux, only-aux
                    // and including-aux forms, chosen by which Lorrevio method is called.
                    Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, P0Zone.FinalEnergyHs.NonRenewableFinalEnergy);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, P0Zone.FinalEnergyHs.NonRenewableFinalEnergy);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, P0Zone.FinalEnergyHs.NonRenewableFinalEnergy);
                    Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, P0Zone.FinalEnergyHs.TotalFinalEnergy);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, P0Zone.FinalEnergyHs.TotalFinalEnergy);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, P0Zone.FinalEnergyHs.TotalFinalEnergy);
                    // Primary energy receives only the three without-environmental variants, all
                    // from the non-renewable primary energy. The CO2 groups get no such update
                    // here.
                    Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, P0Zone.PrimaryEnergyNonRenewable);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, P0Zone.PrimaryEnergyNonRenewable);
                    Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, P0Zone.PrimaryEnergyNonRenewable);
                }
			}
			// Zones are sorted by name and then numbered again from 1 in that order, replacing the
			// insertion-order indices.
			reportProject.Building.Zones = (from a in zoneList
								  orderby a.Name
								  select a).ToList();
			// For example, zones B, A, C collected as 1, 2, 3 are sorted to A, B, C and renumbered
			// 1, 2, 3. Zones with equal names keep their relative order, because LINQ OrderBy is
			// stable.
			num = 1;
			foreach (Zone zone2 in reportProject.Building.Zones)
			{
				zone2.Prefix = enumCodePrefix.Z;
				zone2.Index = num++;
			}
            // A building with both residential and non-residential zones is reported only as mixed
            // use, so both single-use flags are cleared.
            if (building.Utilization.TypeOfBuildingUse.Residential && building.Utilization.TypeOfBuildingUse.NonResidential)
            {
                // A building with only residential or only non-residential zones keeps its single
                // flag true and leaves the mixed flag untouched. A building with only
                // unconditioned zones ends with both single-use flags false.
                building.Utilization.TypeOfBuildingUse.MixedResidentialAndNonResidentialPart = true;
                building.Utilization.TypeOfBuildingUse.Residential = false;
                building.Utilization.TypeOfBuildingUse.NonResidential = false;
            }

    }
	}
}
