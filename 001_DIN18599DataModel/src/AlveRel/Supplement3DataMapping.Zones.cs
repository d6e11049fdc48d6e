/*
 * Turns the calculated DIN 18599 building in calculatedBuilding into the zone part of the report
 * model under reportProject.Building. A first pass counts the conditioned zones. The main pass
 * builds one CyvaNo.Zone per input zone and adds its net floor area to building-level totals.
 * Zones that are heated or cooled also get an envelope, user profile, element lists, monthly
 * demand balances and per-carrier energy results. Building characteristic flags are only ever
 * raised, so they reflect every zone seen. At the end the zones are sorted by Name, renumbered and
 * stored on the building, and the use flags are merged.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace AlveRel
{
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// This maps every calculated zone into the report model and adds zone counts, conditioned
        /// areas and characteristic flags to the building. Envelope, demand balances and energy
        /// results are filled only for heated or cooled zones.
        /// </summary>
        private void MapZones()
        {
            // Without building results, or before at least one calculation iteration, the method
            // returns without touching the building, including its use flags.
            if (this.calculatedBuilding.ResultsParameterBuilding == null)
            {
                // Nothing is written to reportProject on this path, so a Zones list already on the
                // building stays as it was.
                return;
            }
            // The calculation status must report at least one iteration. With zero iterations the
            // method stops before any zone object is built and before the use flags are cleared.
            if (this.calculatedBuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
            {
                return;
            }
            if (this.calculatedBuilding.Zones.Count < 0)
            {
                return;
            }
            // Collects every mapped zone, conditioned or not, in loop order. Building.Zones is
            // replaced with a sorted copy of this list only after the main loop.
            List<CyvaNo.Zone> zones = new List<CyvaNo.Zone>();
            // Scratch lists for the current zone's opaque and transparent elements. They are
            // rebuilt per zone and end up, sorted, in the zone's own envelope element lists.
            List<CyvaNo.EnvelopeElement> opaqueElements = new List<CyvaNo.EnvelopeElement>();
            List<CyvaNo.EnvelopeElement> transparentElements = new List<CyvaNo.EnvelopeElement>();
            // Holds the zone being filled in the current iteration; the same object has already
            // been added to zones when it is filled.
            CyvaNo.Zone zone = null;
            // This is the same object as this.reportProject.Building. Zone counts and area sums are added on
            // top of whatever it already holds; only the use flags are cleared here.
            CyvaNo.Building building = this.reportProject.Building;
            // Running number for the provisional Index of each zone in loop order. It is reset to
            // 1 before the final renumbering after sorting.
            int zoneIndex = 1;
            // Holds the current zone's fA_NGF for the whole iteration. It is the amount added to
            // every building-level area total and the factor used for outside air flows.
            float netFloorArea = 0f;
            // Starting at 1 means a first zone without a positive area leaves its per-area results
            // unscaled. For example, an absolute heating demand of 5000 would then be reported as
            // 5000.
            float inverseNetFloorArea = 1f;
            // Used only for the minimum outside air exchange. Starting at 1 means a first zone
            // without a positive design volume reports the volume flow itself as exchange, for
            // example 4 × 200 × 1 = 800.
            float inverseVolume = 1f;
            CyvaNo.EnergyResultsWithShares carrierShares;
            CyvaNo.EnergyResultsWithShares totalShares = new CyvaNo.EnergyResultsWithShares();
            // Points at the heating or the cooling annual result set, whichever pass is running.
            // Both passes index it by month and read its t_x, t_x_nutz and t_x_we series.
            DIN18599DataModel.P2HeatingCooling.P2NetEnergyAnnual p2NetEnergyAnnual = null;
            // These accumulators are shared by the heating and cooling passes of every zone. Each
            // pass zeroes them before its own monthly loop, so nothing carries over between passes
            // or zones.
            float periodHours = 0f;
            float weightedTemperature = 0f;
            float weightedAirChange = 0f;
            float mechanicalAirChangeUsage = 0f;
            float mechanicalAirChangeNonUsage = 0f;
            // Counts zones whose IsNeitherHeatedNorCooled flag is false. The same test later
            // decides which zones get the full mapping.
            int conditionedZoneCount = 0;
            // This first pass only counts and creates nothing in the report model.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zoneToCount in this.calculatedBuilding.Zones.Values)
            {
                if (!zoneToCount.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    conditionedZoneCount++;
                }
            }
            // The share is the reciprocal of the count. For example, 4 conditioned zones give
            // 0.25, and with no conditioned zone it stays 1.
            float conditionedZoneShare = 1f;
            if (conditionedZoneCount > 0)
            {
                conditionedZoneShare /= conditionedZoneCount;
            }
            // Both use flags are cleared before the loop because the loop only ever sets them to
            // true. A building with both kinds of zone is turned into the mixed flag at the end.
            building.Utilization.TypeOfBuildingUse.NonResidential = false;
            building.Utilization.TypeOfBuildingUse.Residential = false;
            // Every zone in the dictionary's value order gets exactly one entry in zones. Only the
            // branch below decides how much of it is filled.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone dinZone in this.calculatedBuilding.Zones.Values)
            {
                // Fresh lists for each zone keep one zone's elements out of the next. The same
                // element objects may also be added to building-level collections below.
                opaqueElements = new List<CyvaNo.EnvelopeElement>();
                transparentElements = new List<CyvaNo.EnvelopeElement>();
                // The zone is listed before it is filled. Every later assignment in this iteration
                // goes to the same object that is already in the list.
                zone = new CyvaNo.Zone();
                zones.Add(zone);
                zone.Prefix = CyvaNo.enumCodePrefix.Z;
                // This index lasts only until the end of the method, where the sorted list is
                // renumbered from 1.
                zone.Index = zoneIndex++;
                zone.ObjectID = dinZone.strObjectID;
                zone.Name = dinZone.strName;
                // The assignment inside the initializer also stores the area in netFloorArea for
                // the rest of this iteration. A living area of 0.1 or less is reported as 0.
                // FloorHeight and MeanStoreyHeight both take fh_G.
                zone.Geometry = new CyvaNo.ZoneGeometry
                {
                    NetFloorArea = (netFloorArea = dinZone.Geometry.fA_NGF),
                    FloorHeight = dinZone.Geometry.fh_G,
                    LivingArea = ((dinZone.ResultsParameterZone.fA_Wfl > 0.1f) ? dinZone.ResultsParameterZone.fA_Wfl : 0f),
                    MeanStoreyHeight = dinZone.Geometry.fh_G
                };
                // The inverse is updated only for a positive area. A zone with zero area keeps the
                // inverse from the previous zone, or 1 for the first zone, and all per-area
                // results below are scaled with that value.
                if (netFloorArea > 0f)
                {
                    // For example, a zone of 250 m² gives an inverse of 0.004, so an absolute
                    // value of 10000 becomes 40 per square metre.
                    inverseNetFloorArea = 1f / netFloorArea;
                }
                // Like the area inverse, the volume inverse keeps its earlier value, or 1, when
                // fV_design is not positive.
                if (dinZone.Geometry.fV_design > 0f)
                {
                    // For example, a design volume of 600 m³ gives an inverse of about 0.00167.
                    inverseVolume = 1f / dinZone.Geometry.fV_design;
                }
                // A heating setpoint of exactly 18 sets neither flag. For example, 17 sets
                // IsLowTemperature and 20 sets IsDefaultTemperature.
                zone.Charateristics = new CyvaNo.ZoneCharateristics
                {
                    IsLowTemperature = (dinZone.ResultsParameterZone.ftheta_i_h_setpoint < 18f),
                    IsDefaultTemperature = (dinZone.ResultsParameterZone.ftheta_i_h_setpoint > 18f)
                };
                // A zone that is neither heated nor cooled gets only geometry and characteristics.
                // Its envelope, element lists, user profile, thermal demand and energy results
                // stay unset.
                if (dinZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // The counter and the area totals below add to whatever the building already
                    // holds, because they are not reset in this method.
                    building.Geometry.NumberOfZonesNotThermallyConditioned++;
                    zone.Charateristics.notConditioned = true;
                    // Both flags are first copied from the zone results. The if blocks below set
                    // the same value again and add the zone's area to the matching total, so each
                    // flag ends up equal to its input.
                    zone.Charateristics.hasVentilation = dinZone.ResultsParameterZone.IsVentilated;
                    zone.Charateristics.hasDHW = dinZone.ResultsParameterZone.HasDHWDemand;
                    // The lighting test uses the 0.1 threshold on Q_l_f, the same one used for
                    // conditioned zones further down.
                    zone.Charateristics.hasLighting = (dinZone.P4LightingResults.Q_l_f.fValue > 0.1f);
                    if (dinZone.ResultsParameterZone.IsVentilated)
                    {
                        zone.Charateristics.hasVentilation = true;
                        // For example, an unconditioned ventilated zone of 150 m² adds 150 to
                        // NotConditionedAreas.MechanicalVentilation.
                        building.Geometry.NotConditionedAreas.MechanicalVentilation += netFloorArea;
                    }
                    if (dinZone.ResultsParameterZone.HasDHWDemand)
                    {
                        zone.Charateristics.hasDHW = true;
                        building.Geometry.NotConditionedAreas.DHW += netFloorArea;
                    }
                    if (dinZone.P4LightingResults.Q_l_f.fValue > 0.1f)
                    {
                        zone.Charateristics.hasLighting = true;
                        building.Geometry.NotConditionedAreas.Lighting += netFloorArea;
                    }
                }
                else
                {
                    // A fresh context for each conditioned zone carries the opaque and transparent
                    // element currently being built.
                    Supplement3DataMapping.ElementContext elementContext = new Supplement3DataMapping.ElementContext();
                    // Incremented once for every heated or cooled zone, on top of any count the
                    // building already held.
                    building.Geometry.NumberOfZonesThermallyConditioned++;
                    zone.Charateristics.notConditioned = false;
                    // A zone can be heated and cooled at once. For example, a heated and cooled
                    // zone of 300 m² adds 300 to the Heating total and 300 to the Cooling total.
                    if (dinZone.ResultsParameterZone.IsHeated)
                    {
                        zone.Charateristics.IsHeated = true;
                        building.Geometry.ThermalConditionedAreas.Heating += netFloorArea;
                    }
                    if (dinZone.ResultsParameterZone.IsCooled)
                    {
                        zone.Charateristics.IsCooled = true;
                        building.Geometry.ThermalConditionedAreas.Cooling += netFloorArea;
                    }
                    // The ventilation, DHW and lighting totals are independent of heating and
                    // cooling, so one zone's area can appear in up to five conditioned-area
                    // totals.
                    if (dinZone.ResultsParameterZone.IsVentilated)
                    {
                        zone.Charateristics.hasVentilation = true;
                        building.Geometry.ThermalConditionedAreas.MechanicalVentilation += netFloorArea;
                    }
                    if (dinZone.ResultsParameterZone.HasDHWDemand)
                    {
                        zone.Charateristics.hasDHW = true;
                        building.Geometry.ThermalConditionedAreas.DHW += netFloorArea;
                    }
                    if (dinZone.P4LightingResults.Q_l_f.fValue > 0.1f)
                    {
                        zone.Charateristics.hasLighting = true;
                        building.Geometry.ThermalConditionedAreas.Lighting += netFloorArea;
                    }
                    // BuildingVolume takes the external volume fV_e, while Volume takes the design
                    // volume fV_design. The hull area comes from the zone's A result.
                    zone.Envelope = new CyvaNo.Envelope
                    {
                        BuildingVolume = dinZone.Geometry.fV_e,
                        MeanTransmissionHeatLoss = dinZone.ResultsParameterZone.fH_T_rel_18599,
                        ThermalHullArea = dinZone.ResultsParameterZone.A.fValue,
                        Volume = dinZone.Geometry.fV_design
                    };
                    // Both ratios fall back to 0 for a non-positive divisor. For example, a hull
                    // of 600 m² over 1500 m³ gives 0.4.
                    zone.Envelope.Compactness = new CyvaNo.CompactnessRatios
                    {
                        CompactnessToVolume = ((dinZone.Geometry.fV_e > 0f) ? (dinZone.ResultsParameterZone.A.fValue / dinZone.Geometry.fV_e) : 0f),
                        CompactnessToNetFloorArea = ((dinZone.Geometry.fA_NGF > 0f) ? (dinZone.ResultsParameterZone.A.fValue / dinZone.Geometry.fA_NGF) : 0f)
                    };
                    // Local accumulators for the area-weighted room height over this zone's
                    // lighting domains. They start from zero for each conditioned zone.
                    float weightedRoomHeight = 0f;
                    float lightingArea = 0f;
                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain lightingDomain in dinZone.LightingDomains.Values)
                    {
                        // Domains with a room height of 0.1 or less are left out of both the area
                        // and the weighted height.
                        if (lightingDomain.fh_R > 0.1f)
                        {
                            lightingArea += lightingDomain.fA;
                            weightedRoomHeight += lightingDomain.fh_R * lightingDomain.fA;
                        }
                    }
                    // This is the area-weighted mean room height. For example, 50 m² at 3.0 and
                    // 150 m² at 2.5 give (150 + 375) / 200 = 2.625. With no usable domain, it is
                    // 0.
                    if (lightingArea > 0.1f)
                    {
                        zone.Geometry.RoomHeight = weightedRoomHeight / lightingArea;
                    }
                    else
                    {
                        zone.Geometry.RoomHeight = 0f;
                    }
                    // The heat input adds the person and facility inputs, for example 2.0 + 3.0 =
                    // 5.0. The daily DHW demand fQ_w_b_d is written both directly and inside
                    // HeatDemandDHW, and the annual DHW value comes from fQ_w_b.
                    zone.UsageBoundaryCondition = new CyvaNo.UsageBoundaryCondition
                    {
                        LightingMaintenanceValue = dinZone.BoundaryCondition.UserProfile.fE_m,
                        AnnualPeriodOfUsage = dinZone.ResultsParameterZone.fd_nutz_a,
                        DailyHoursOfUsage = dinZone.ResultsParameterZone.ft_nutz_d,
                        DHWDemand = dinZone.ResultsParameterZone.fQ_w_b_d,
                        HeatInputFromPersonsAndTechnicalDevices = dinZone.ResultsParameterZone.fq_I_p + dinZone.ResultsParameterZone.fq_I_fac,
                        RoomSetTemperatureHeating = dinZone.BoundaryCondition.UserProfile.ftheta_i_h_min,
                        RoomSetTemperatureCooling = dinZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint,
                        HeatDemandDHW = new CyvaNo.HeatDemandDHW
                        {
                            kWh_per_m2_by_a = dinZone.ResultsParameterZone.fQ_w_b.fValue,
                            Wh_per_m2_by_d = dinZone.ResultsParameterZone.fQ_w_b_d
                        }
                    };
                    if (dinZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // The air exchange is the area-related flow times area over volume. For
                        // example, 4 × 200 / 600 = 1.33.
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea = dinZone.ResultsParameterZone.fVdot_a;
                        zone.UsageBoundaryCondition.MinimumOutsideAirExchange = dinZone.ResultsParameterZone.fVdot_a * netFloorArea * inverseVolume;
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlow = dinZone.ResultsParameterZone.fVdot_a * netFloorArea;
                    }
                    else
                    {
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlowRelatedToArea = dinZone.ResultsParameterZone.fVdot_a;
                        zone.UsageBoundaryCondition.MinimumOutsideAirExchange = dinZone.ResultsParameterZone.fVdot_a * netFloorArea * inverseVolume;
                        zone.UsageBoundaryCondition.MinimumOutsideAirVolumeFlow = dinZone.ResultsParameterZone.fVdot_a * netFloorArea;
                    }
                    // The window air change is written only when P2Results and its heating set
                    // both exist. Otherwise it keeps the default of a new UsageBoundaryCondition.
                    if (dinZone.P2Results != null && dinZone.P2Results.Q_h_b_a != null)
                    {
                        // This is the mean of the twelve monthly window air-change values, so
                        // Q_h_b_a must provide indices 0 to 11.
                        zone.UsageBoundaryCondition.AirChangeRate_Windows = (dinZone.P2Results.Q_h_b_a[0].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[2].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[3].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[4].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[5].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[6].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[7].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[8].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[9].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[10].Q_b_nutz.H_V.H_V_win.fn_win + dinZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_win.fn_win) / 12f;
                    }
                    // Every conditioned zone gets a user profile object, filled by either the
                    // standard branch or the free-entry branch below.
                    zone.UserProfile = new CyvaNo.UserProfileCharacteristic();
                    if (dinZone.BoundaryCondition.UserProfile.bIsStandardProfile)
                    {
                        // The standard-profile and free-entry flags accumulate across zones, so a
                        // building can report both.
                        building.Characteristics.AreUserProfilesAccording18599FromPart10 = true;
                        // Inside this branch bIsStandardProfile is true, so the zone flag is set
                        // to true here.
                        zone.UserProfile.IsStandardUserProfile = dinZone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        if (dinZone.ResultsParameterZone.bIsNonResidentialZone)
                        {
                            // A standard non-residential profile takes its number from characters
                            // 1–2 of the object ID, so the ID needs at least 3 characters or
                            // Substring throws.
                            zone.UserProfile.NumberOfUserProfile = dinZone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 2);
                            // For profile 22, characters 1–4 are taken instead, with underscores
                            // turned into dots. For example, "22_1" becomes "22.1". This case
                            // needs an ID of at least 5 characters.
                            if (zone.UserProfile.NumberOfUserProfile == "22")
                            {
                                zone.UserProfile.NumberOfUserProfile = dinZone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 4).Replace("_", ".");
                            }
                            // A leading zero is dropped by keeping only character 2. For example,
                            // "07" becomes "7".
                            if (zone.UserProfile.NumberOfUserProfile[0] == '0')
                            {
                                zone.UserProfile.NumberOfUserProfile = dinZone.BoundaryCondition.UserProfile.strObjectID.Substring(2, 1);
                            }
                        }
                        else
                        {
                            // Only this exact ID maps to "EFH"; every other standard residential
                            // profile is reported as "MFH".
                            if (dinZone.BoundaryCondition.UserProfile.strObjectID == "w01_ResidentialBuilding_EFH")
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
                        // Inside this branch bIsStandardProfile is false, so IsFreeDefinition is
                        // set to true.
                        zone.UserProfile.IsFreeDefinition = !dinZone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        building.Characteristics.AreUserProfilesAccordingFreeEntry = true;
                    }
                    // IsResidential is the inverse of the non-residential flag, so every
                    // conditioned zone is reported as exactly one of the two.
                    zone.UserProfile.IsResidential = !dinZone.ResultsParameterZone.bIsNonResidentialZone;
                    if (dinZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // Only conditioned zones reach this point, so zones that are neither
                        // heated nor cooled never raise either use flag.
                        building.Utilization.TypeOfBuildingUse.NonResidential = true;
                    }
                    else
                    {
                        building.Utilization.TypeOfBuildingUse.Residential = true;
                        // The living area object is created for the first residential zone that
                        // needs it and is reused for later ones.
                        if (building.Geometry.LivingArea == null)
                        {
                            building.Geometry.LivingArea = new CyvaNo.ConditionedAreaQuantities();
                        }
                        // Each residential zone overwrites the building's living area, calculated
                        // area and number of living units, so the last residential zone processed
                        // decides these values.
                        building.Geometry.LivingArea.NetArea = dinZone.ResultsParameterZone.fA_NGF;
                        if (this.calculatedBuilding.ResultsGEG20 != null)
                        {
                            // fA_N comes from the building-wide GEG results, so every residential
                            // zone writes the same value. Without those results, CalculatedArea
                            // keeps the value it already had.
                            building.Geometry.CalculatedArea.NetArea = this.calculatedBuilding.ResultsGEG20.fA_N;
                        }
                        // The number of living units comes from the zone geometry's sn_we.
                        building.Geometry.NumberOfLivingUnits = dinZone.Geometry.sn_we;
                    }
                    // These two flags are overwritten for every conditioned zone, so the last
                    // conditioned zone decides them.
                    if (dinZone.Geometry.fV_design > 0f)
                    {
                        // A positive design volume marks the volume as derived from floor area and
                        // room height. Otherwise the simplified total-volume method is flagged.
                        building.Characteristics.IsNetVolumeFromNetFloorAreaAndRoomHeight = true;
                        building.Characteristics.IsNetVolumeSimplifiedFromTotalVolume = false;
                    }
                    else
                    {
                        building.Characteristics.IsNetVolumeFromNetFloorAreaAndRoomHeight = false;
                        building.Characteristics.IsNetVolumeSimplifiedFromTotalVolume = true;
                    }
                    // n50 and q50 are recorded only above 0.015 and otherwise stay null.
                    if (dinZone.ResultsParameterZone.fn_50 > 0.015f)
                    {
                        zone.Envelope.AirTightnessPerVolume_n_50 = dinZone.ResultsParameterZone.fn_50;
                    }
                    if (dinZone.ResultsParameterZone.fq_50 > 0.015f)
                    {
                        zone.Envelope.AirTightnessPerArea_q_50 = dinZone.ResultsParameterZone.fq_50;
                    }
                    // The air-tightness flags are only ever set to true, so they accumulate across
                    // zones and several can be true at once. Enum values not listed set no flag.
                    DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness airTightness = dinZone.ZoneVentilation.enAirTightness;
                    switch (airTightness)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Category_I:
                            // Only Category_I counts as standard with proof. Categories II to IV
                            // share the without-proof flag, and a measured value is reported as
                            // free entry.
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
                    // The thermal-bridge surcharge is recorded only above 0.0001 and otherwise
                    // stays null.
                    if (dinZone.ResultsParameterZone.fDelta_U_WB > 0.0001f)
                    {
                        zone.Envelope.ThermalBridgesSurcharge = dinZone.ResultsParameterZone.fDelta_U_WB;
                    }
                    DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges enModeThermalBridge = dinZone.enModeThermalBridge;
                    // 0.03 and 0.05 set the with-proof flag, 0.10 and 0.15 the without-proof flag.
                    // Modes not listed set no flag.
                    switch (enModeThermalBridge)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                            building.Characteristics.AreHeatBridgesStandardWithProof = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                            building.Characteristics.AreHeatBridgesStandardWithoutProof = true;
                            break;
                        // Bridges that are included, calculated or given as linear coefficients
                        // all count as free entry.
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                            building.Characteristics.AreHeatBridgesFreeEntry = true;
                            break;
                    }
                    // A new ConstructionWeight for each conditioned zone. TypeOfZone stays unset
                    // when the mode matches none of the four cases.
                    zone.ConstructionWeight = new CyvaNo.ConstructionWeight();
                    DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk enCalculateC_wirk = dinZone.enCalculateC_wirk;
                    switch (enCalculateC_wirk)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.DIN_EN_13786:
                            // Each calculation mode maps to a text constant held in
                            // TorlaFen.AlveRelTemp.Supplement3.
                            zone.ConstructionWeight.TypeOfZone = TorlaFen.AlveRelTemp.Supplement3.ModeCalculateC_wirk_DIN_EN_13786;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Lightweight:
                            zone.ConstructionWeight.TypeOfZone = TorlaFen.AlveRelTemp.Supplement3.ModeCalculateC_wirk_Simplified_Lightweight;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Middleweight:
                            zone.ConstructionWeight.TypeOfZone = TorlaFen.AlveRelTemp.Supplement3.ModeCalculateC_wirk_Simplified_Middleweight;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P2Enums.ModeCalculateC_wirk.Simplified_Heavyweight:
                            zone.ConstructionWeight.TypeOfZone = TorlaFen.AlveRelTemp.Supplement3.ModeCalculateC_wirk_Simplified_Heavyweight;
                            break;
                    }
                    // This reads P2Results without a null check, so a conditioned zone needs
                    // P2Results set by this point.
                    zone.ConstructionWeight.EffectiveStorageCapacity = dinZone.P2Results.fC_wirk;
                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain lightingDomain in dinZone.LightingDomains.Values)
                    {
                        // The lighting flags accumulate over all domains and zones. Mode 1 also
                        // sets a lamp flag from the lamp type, and lamp types not listed set none.
                        if (lightingDomain.ArtificialLighting != null)
                        {
                            if (lightingDomain.ArtificialLighting.enumArtificialLightingMode == 1)
                            {
                                // Mode 1 is the only artificial lighting mode for which the lamp
                                // type is examined.
                                building.Characteristics.IsLightingPowerCalculatedWithTabularApproach = true;
                                // enumLamp is cast to the enum. A number with no matching member
                                // falls through the switch and sets no lamp flag.
                                DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType lampType = (DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType)lightingDomain.ArtificialLighting.enumLamp;
                                switch (lampType)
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
                                        // All seven fluorescent variants, both tube and compact,
                                        // share this one flag.
                                        building.Characteristics.HasLampsFlourescentTubes = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MetalHalide:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.SodiumHighPressure:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MercuryHighPressure:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.MetalHalideEB:
                                        // Metal halide and high-pressure lamps are grouped
                                        // together under the other-lamps flag.
                                        building.Characteristics.HasLampsOther = true;
                                        break;
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitBulb:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesOthers:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LED_RetrofitTube:
                                    case DIN18599DataModel.DIN18599Enumerations.P4Enums.LampType.LEDinLEDLuminairesLightBand:
                                        // The four LED variants, retrofit or in LED luminaires,
                                        // share the LED flag.
                                        building.Characteristics.HasLampsLED = true;
                                        break;
                                }
                            }
                            if (lightingDomain.ArtificialLighting.enumArtificialLightingMode == 2)
                            {
                                // Mode 2 marks the split-flux method. The modes are compared one
                                // after another, so one domain raises at most one method flag.
                                building.Characteristics.IsLightingPowerCalculatedWithSplitFluxMethod = true;
                            }
                            if (lightingDomain.ArtificialLighting.enumArtificialLightingMode == 0)
                            {
                                // Mode 0 marks detailed simulation values. Other mode numbers set
                                // no method flag.
                                building.Characteristics.IsLightingPowerCalculatedWithDetailedSimulationValues = true;
                            }
                        }
                    }
                    // Sums the area of every window in this zone. The three window shares after
                    // the element loops are computed from this total.
                    float windowArea = 0f;
                    elementContext.OpaqueElement = null;
                    elementContext.TransparentElement = null;
                    // Receives the building-level collection an element belongs to, or null when
                    // none matches. It is reused for both the opaque and the transparent lookups.
                    CyvaNo.ElementCollection elementCollection = null;
                    foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement constructionElement in dinZone.ConstructionElements.Values)
                    {
                        // The opaque element is built first in every pass because its windows copy
                        // its orientation, inclination and temperature-correction factor.
                        elementContext.OpaqueElement = new CyvaNo.EnvelopeElement();
                        elementContext.OpaqueElement.ReferenceID = constructionElement.strObjectID;
                        // The prefix comes from PelviTix.Lorrevio.GetPrefixByIfcType with no
                        // parent element, while windows below pass their construction element as
                        // parent.
                        elementContext.OpaqueElement.Prefix = PelviTix.Lorrevio.GetPrefixByIfcType(constructionElement, null);
                        elementContext.OpaqueElement.Name = constructionElement.strName;
                        elementContext.OpaqueElement.Area = constructionElement.fA;
                        elementContext.OpaqueElement.Orientiation = PelviTix.Lorrevio.GetOrientationAbbreviation(constructionElement.enOrientation);
                        elementContext.OpaqueElement.Inclination = PelviTix.Lorrevio.GetInclineText(constructionElement.enIncline);
                        // The U-value and the temperature correction factor come from the
                        // element's ResultsParameter. Windows of this element later copy the
                        // correction factor.
                        elementContext.OpaqueElement.UValue = constructionElement.ResultsParameter.fU;
                        elementContext.OpaqueElement.TemperatureCorrectionFactor = constructionElement.ResultsParameter.fFx;
                        // This flag and the next one accumulate across all elements and zones and
                        // are never set back to false here.
                        if (constructionElement.Fx.bCalculateCaseHeatingWithFx)
                        {
                            building.Characteristics.IsHeatFlowToSoilWithTemperatureCorrectionFactors = true;
                        }
                        // ResultsCe_Zone1 is checked for null first, so elements without it simply
                        // leave the flag as it was.
                        if (constructionElement.ResultsCe_Zone1 != null && constructionElement.ResultsCe_Zone1.bUseValueOfDIN13370)
                        {
                            building.Characteristics.IsHeatFlowToSoilDetailedWithStationaryIndex = true;
                        }
                        // Only elements with a positive area are listed. Windows of a zero-area
                        // element are still processed below and still count towards the window
                        // area.
                        if (constructionElement.fA > 0f)
                        {
                            // When the helper returns a collection, the element is added to it and
                            // also to the zone's own list below. The same object then appears on
                            // the building and in the zone.
                            elementCollection = PelviTix.Lorrevio.GetEnvelopeElementFromTypeOfConstructionElement(building, this.calculatedBuilding, true, constructionElement);
                            if (elementCollection != null)
                            {
                                // The index is one past the number of entries already in the
                                // target list that pass the filter, giving a 1-based running
                                // number within that group.
                                elementContext.OpaqueElement.Index = elementCollection.ListOfElements.Where(e => !e.IsAdditionalFacade).Count() + 1;
                                // Index is computed before the add, so the element does not count
                                // itself. For example, with three non-additional-facade entries
                                // already present, this element gets 4.
                                elementCollection.ListOfElements.Add(elementContext.OpaqueElement);
                            }
                            else
                            {
                                // Without a building collection, the running number comes from
                                // this zone's own opaque list instead, counted the same way.
                                elementContext.OpaqueElement.Index = opaqueElements.Where(e => !e.IsAdditionalFacade).Count() + 1;
                            }
                            // Every positive-area element goes into the zone list, whether or not
                            // a building collection was found.
                            opaqueElements.Add(elementContext.OpaqueElement);
                        }
                        // Windows are handled even when their opaque element was not listed. They
                        // inherit orientation, inclination and correction factor from the opaque
                        // element built just above.
                        foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem fenestration in constructionElement.FenestrationSystems)
                        {
                            elementContext.TransparentElement = new CyvaNo.EnvelopeElement();
                            elementContext.TransparentElement.ReferenceID = fenestration.strObjectID;
                            elementContext.TransparentElement.Prefix = PelviTix.Lorrevio.GetPrefixByIfcType(fenestration, constructionElement);
                            elementContext.TransparentElement.Name = fenestration.strName;
                            elementContext.TransparentElement.Area = fenestration.fA;
                            // The window area counts every window, including windows whose parent
                            // element had zero area and was not listed.
                            windowArea += fenestration.fA;
                            elementContext.TransparentElement.Orientiation = elementContext.OpaqueElement.Orientiation;
                            elementContext.TransparentElement.Inclination = elementContext.OpaqueElement.Inclination;
                            elementContext.TransparentElement.UValue = fenestration.ResultsParameter.fU;
                            elementContext.TransparentElement.TemperatureCorrectionFactor = elementContext.OpaqueElement.TemperatureCorrectionFactor;
                            // The g-value and the daylight transmission tau_D65 come from the
                            // window's ResultsParameter.
                            elementContext.TransparentElement.TotalSolarTransmission = fenestration.ResultsParameter.fg;
                            elementContext.TransparentElement.taud65 = fenestration.ResultsParameter.ftau_D_65_SNA;
                            DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings calculationModeShadingByBuildings;
                            // The shading mode is stored as a number and cast to the enum before
                            // it is compared.
                            calculationModeShadingByBuildings = (DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings)fenestration.enumCalculationShadingByBuildings;
                            // Simplified shading sets the standard-values flag and the detailed
                            // calculation sets the free-entry flag. Other modes set neither.
                            if (calculationModeShadingByBuildings != DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.Simplified)
                            {
                                if (calculationModeShadingByBuildings == DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.DetailedCaluclation)
                                {
                                    // Like the other building characteristics, both shading flags
                                    // only ever become true and accumulate over all windows and
                                    // zones.
                                    building.Characteristics.AreShadingCorrectionFactorsForLightingFreeEntry = true;
                                }
                            }
                            else
                            {
                                building.Characteristics.AreShadingCorrectionFactorsForLightingFromStandardValues = true;
                            }
                            // The winter value is the total g-value of the effective winter
                            // heating result.
                            elementContext.TransparentElement.TotalSolarTransmissionWinter = fenestration.ResultsParameter.g_eff_winter_heating.fg_tot;
                            // Without separate winter and summer shading, the summer value repeats
                            // the winter one.
                            if (fenestration.bDifferentShadingSystemsForWinterAndSummer)
                            {
                                elementContext.TransparentElement.TotalSolarTransmissionSummer = fenestration.ResultsParameter.g_eff_summer_heating.fg_tot;
                            }
                            else
                            {
                                elementContext.TransparentElement.TotalSolarTransmissionSummer = elementContext.TransparentElement.TotalSolarTransmissionWinter;
                            }
                            // Windows look up their building collection with both the construction
                            // element and the fenestration, so the window type can depend on its
                            // parent.
                            elementCollection = PelviTix.Lorrevio.GetFenestrationElementFromFenestrationType(building, this.calculatedBuilding, true, constructionElement, fenestration);
                            if (elementCollection != null)
                            {
                                // The same running-number rule as for opaque elements applies,
                                // counted within the window's own collection.
                                elementContext.TransparentElement.Index = elementCollection.ListOfElements.Where(e => !e.IsAdditionalFacade).Count() + 1;
                                elementCollection.ListOfElements.Add(elementContext.TransparentElement);
                            }
                            else
                            {
                                // Without a building collection, the number comes from this zone's
                                // transparent list.
                                elementContext.TransparentElement.Index = transparentElements.Where(e => !e.IsAdditionalFacade).Count() + 1;
                            }
                            // Every window goes into the zone list, whatever its area, unlike
                            // opaque elements, which need a positive area.
                            transparentElements.Add(elementContext.TransparentElement);
                        }
                    }
                    foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement groundElement in dinZone.ConstructionElements.Values)
                    {
                        // Ground elements get a second, separate pass with prefix C. Only the
                        // slab-to-ground type and the two unheated-basement types are added to
                        // building lists; other types get no entry.
                        if (groundElement.DIN13370Ground != null && groundElement.DIN13370Ground.enConstructionElementToGroundType != DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.NotDefined)
                        {
                            // A new element object, separate from the one built in the first pass.
                            // A construction element can therefore appear twice: once by its type
                            // and once as a ground element.
                            elementContext.OpaqueElement = new CyvaNo.EnvelopeElement();
                            elementContext.OpaqueElement.ReferenceID = groundElement.strObjectID;
                            elementContext.OpaqueElement.Prefix = CyvaNo.enumCodePrefix.C;
                            elementContext.OpaqueElement.Name = groundElement.strName;
                            // Ground entries carry the correction factor, the exposed perimeter
                            // fP, the area as AreaToGround and fB as slab measurement. No Index,
                            // U-value or plain Area is set here.
                            elementContext.OpaqueElement.TemperatureCorrectionFactor = groundElement.ResultsParameter.fFx;
                            elementContext.OpaqueElement.ExposedPerimeter = groundElement.DIN13370Ground.fP;
                            elementContext.OpaqueElement.AreaToGround = groundElement.fA;
                            elementContext.OpaqueElement.SlabMeasurement = groundElement.Fx.fB;
                            DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType enConstructionElementToGroundType = groundElement.DIN13370Ground.enConstructionElementToGroundType;
                            if (enConstructionElementToGroundType == DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.FloorToGround)
                            {
                                // Ground entries go only into building lists, never into the
                                // zone's opaque list, so they add nothing to the zone's opaque
                                // area.
                                building.EnvelopeElements.SlabToGround.ListOfElements.Add(elementContext.OpaqueElement);
                            }
                            else
                            {
                                if (enConstructionElementToGroundType == DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.BasementFloorToGround || enConstructionElementToGroundType == DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementToGroundType.BasementWallToGround)
                                {
                                    // Basement floors and basement walls to ground share the
                                    // SlabToHeatedBasement list.
                                    building.EnvelopeElements.SlabToHeatedBasement.ListOfElements.Add(elementContext.OpaqueElement);
                                }
                            }
                        }
                    }
                    // New collections for each conditioned zone, so the zone lists hold only this
                    // zone's elements.
                    zone.EnvelopeElements = new CyvaNo.ListOfZoneEnvelopeElements
                    {
                        OpaqueElements = new CyvaNo.ElementCollection(),
                        TransparentElements = new CyvaNo.ElementCollection()
                    };
                    // Elements are reported sorted by the eqo.fch key, and the area is summed
                    // again after sorting.
                    zone.EnvelopeElements.OpaqueElements.ListOfElements = (from x in opaqueElements
                                                                           orderby x.Name
                                                                           select x).ToList();
                    // The sort key is the element Name in default string order. The area starts at
                    // 0 and is summed over the sorted list, for example 120 + 80 + 70 = 270.
                    zone.EnvelopeElements.OpaqueElements.Area = 0f;
                    foreach (CyvaNo.EnvelopeElement opaqueElement in zone.EnvelopeElements.OpaqueElements.ListOfElements)
                    {
                        zone.EnvelopeElements.OpaqueElements.Area += opaqueElement.Area;
                    }
                    // Windows are sorted by Name in the same way before their areas are summed.
                    zone.EnvelopeElements.TransparentElements.ListOfElements = (from x in transparentElements
                                                                                orderby x.Name
                                                                                select x).ToList();
                    foreach (CyvaNo.EnvelopeElement transparentElement in zone.EnvelopeElements.TransparentElements.ListOfElements)
                    {
                        zone.EnvelopeElements.TransparentElements.Area += transparentElement.Area;
                    }
                    // All three shares divide the same windowArea and fall back to 0 when the
                    // divisor is not positive.
                    zone.Envelope.WindowAreaShares = new CyvaNo.WindowAreaRatios();
                    if (dinZone.Geometry.fA_NGF > 0f)
                    {
                        // For example, 30 m² of windows over 200 m² of floor gives 0.15.
                        zone.Envelope.WindowAreaShares.AreaPerNetFloorArea = windowArea / dinZone.Geometry.fA_NGF;
                    }
                    else
                    {
                        zone.Envelope.WindowAreaShares.AreaPerNetFloorArea = 0f;
                    }
                    if (dinZone.ResultsParameterZone.A.fValue > 0f)
                    {
                        // For example, 30 m² of windows over a hull area of 400 m² gives 0.075.
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = windowArea / dinZone.ResultsParameterZone.A.fValue;
                    }
                    else
                    {
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = 0f;
                    }
                    // The window share of the hull is the window area over the opaque plus
                    // transparent area. For example, 30 / (270 + 30) = 0.1. Opaque elements with
                    // zero area add nothing here.
                    if (zone.EnvelopeElements.OpaqueElements.Area + zone.EnvelopeElements.TransparentElements.Area > 0f)
                    {
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullArea = windowArea / (zone.EnvelopeElements.OpaqueElements.Area + zone.EnvelopeElements.TransparentElements.Area);
                    }
                    else
                    {
                        zone.Envelope.WindowAreaShares.AreaPerTotalHullArea = 0f;
                    }
                    // The heating balance is built only for heated zones. For a cooled-only zone,
                    // ThermalDemand is created in the cooling branch.
                    if (dinZone.ResultsParameterZone.IsHeated)
                    {
                        zone.ThermalDemand = new CyvaNo.ThermalDemandCharacteristics
                        {
                            HeatingDemandPerYear = new CyvaNo.ThermalDemandQuantities
                            {
                                AllocationToInternalSources = new CyvaNo.InternalThermalSources(),
                                ThermalLoad = new CyvaNo.ThermalLoad()
                            },
                            HeatingPeriod = new CyvaNo.KeyBalanceSheetData()
                        };
                        // Zeroed before every heating pass, so values from the previous zone's
                        // cooling pass do not leak in.
                        periodHours = 0f;
                        weightedTemperature = 0f;
                        weightedAirChange = 0f;
                        mechanicalAirChangeUsage = 0f;
                        mechanicalAirChangeNonUsage = 0f;
                        // A heated zone needs P2Results.Q_h_b_a, which is read here without a null
                        // check.
                        p2NetEnergyAnnual = dinZone.P2Results.Q_h_b_a;
                        // This walks the twelve monthly entries. Sinks and sources are summed for
                        // every month, weighted by the usage days (d_nutz) and the non-usage days
                        // (d_we). Temperature and air change are summed only for months with more
                        // than 0.1 in t_x.
                        for (int i = 0; i < 12; i++)
                        {
                            // periodHours sums t_x over all twelve months, including months at 0.1
                            // or below that the weighting skips. For example, 744 + 672 + 0 adds
                            // 1416.
                            periodHours += p2NetEnergyAnnual.t_x[i];
                            if (p2NetEnergyAnnual.t_x[i] > 0.1f)
                            {
                                // The internal temperature is weighted by the hours of each
                                // period. For example, 720 h at 20 and 720 h at 18 add 14400 +
                                // 12960. Divided by a t_x total of 1440, that gives a mean of 19.
                                weightedTemperature += p2NetEnergyAnnual[i].Q_b_nutz.ftheta_i * p2NetEnergyAnnual.t_x_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.ftheta_i * p2NetEnergyAnnual.t_x_we[i];
                                // The mechanical air change is taken for the current month only,
                                // not accumulated. It falls back to 0 when the zone has no
                                // mechanical series of that kind.
                                if (dinZone.P2Results.H_V_mech_nutz != null)
                                {
                                    mechanicalAirChangeUsage = dinZone.P2Results.H_V_mech_nutz[i].fn_mech;
                                }
                                else
                                {
                                    mechanicalAirChangeUsage = 0f;
                                }
                                if (dinZone.P2Results.H_V_mech_we != null)
                                {
                                    mechanicalAirChangeNonUsage = dinZone.P2Results.H_V_mech_we[i].fn_mech;
                                }
                                else
                                {
                                    mechanicalAirChangeNonUsage = 0f;
                                }
                                // The air change adds the infiltration, window, supply-air and
                                // mechanical rates of each period and weights them by that
                                // period's hours. For example, (0.2 + 0.3 + 0 + 0.5) × 200 h adds
                                // 200.
                                weightedAirChange += (p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_win.fn_win + p2NetEnergyAnnual[i].Q_b_nutz.H_V.H_V_z.fn_z_ZUL + mechanicalAirChangeUsage) * p2NetEnergyAnnual.t_x_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_win.fn_win + p2NetEnergyAnnual[i].Q_b_we.H_V.H_V_z.fn_z_ZUL + mechanicalAirChangeNonUsage) * p2NetEnergyAnnual.t_x_we[i];
                            }
                            // Each balance term multiplies a monthly daily value by the usage days
                            // d_nutz and the non-usage days d_we. For example, 10 × 20 + 4 × 8
                            // adds 232 for one month.
                            zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks += p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_T.fValue * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_T.fValue * dinZone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks += p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_V.fValue * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_V.fValue * dinZone.ResultsParameterZone.d_we[i];
                            // OtherSinks combines the internal sinks, the solar sinks and the
                            // fdelta_Q_C_sink term for both periods.
                            zone.ThermalDemand.HeatingDemandPerYear.OtherSinks += (p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.Q_S.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * dinZone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_sink.Q_S.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_sink.fdelta_Q_C_sink) * dinZone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.SolarSources += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_S.fValue * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_S.fValue * dinZone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.InternalSources += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fValue * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fValue * dinZone.ResultsParameterZone.d_we[i];
                            // OtherSources combines the ventilation and transmission sources with
                            // the fdelta_Q_C_b term for both periods.
                            zone.ThermalDemand.HeatingDemandPerYear.OtherSources += (p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_V.fValue + p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_T.fValue + p2NetEnergyAnnual[i].Q_b_nutz.fdelta_Q_C_b) * dinZone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_V.fValue + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_T.fValue + p2NetEnergyAnnual[i].Q_b_we.fdelta_Q_C_b) * dinZone.ResultsParameterZone.d_we[i];
                            // The DHW and heating allocations both come from the Q_I_source_h part
                            // of the internal sources.
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * dinZone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * dinZone.ResultsParameterZone.d_we[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * dinZone.ResultsParameterZone.d_we[i];
                            // Persons and devices add the facility and person shares of the
                            // internal sources before the days are applied.
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * dinZone.ResultsParameterZone.d_nutz[i] + (p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * dinZone.ResultsParameterZone.d_we[i];
                            // Others takes the goods share of the internal sources.
                            zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others += p2NetEnergyAnnual[i].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * dinZone.ResultsParameterZone.d_nutz[i] + p2NetEnergyAnnual[i].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * dinZone.ResultsParameterZone.d_we[i];
                            // The usage and non-usage amounts are kept apart, each weighted only
                            // by its own day count.
                            zone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod += p2NetEnergyAnnual[i].Q_b_nutz.fValue * dinZone.ResultsParameterZone.d_nutz[i];
                            zone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod += p2NetEnergyAnnual[i].Q_b_we.fValue * dinZone.ResultsParameterZone.d_we[i];
                        }
                        // Hours are turned into whole days by truncation. For example, 5000 h / 24
                        // = 208.3, stored as 208.
                        zone.ThermalDemand.HeatingPeriod.LenghtOfPeriod = (int)(periodHours / 24f);
                        // Both means divide by the annual t_x value, which also counts months that
                        // the weighting above skipped.
                        zone.ThermalDemand.HeatingPeriod.MeanInternalTemperature = weightedTemperature / p2NetEnergyAnnual.t_x.fValue;
                        // For example, an air-change sum of 1440 over an annual t_x of 1440 gives
                        // a mean of 1.0.
                        zone.ThermalDemand.HeatingPeriod.MeanTotalAirChangeInPeriod = weightedAirChange / p2NetEnergyAnnual.t_x.fValue;
                        // From here on, every balance term is divided by net floor area, so the
                        // summed values above are absolute until this point.
                        zone.ThermalDemand.HeatingDemandPerYear.Amount = dinZone.P2Results.Q_h_b_a.fValue * inverseNetFloorArea;
                        // Every term uses the same inverseNetFloorArea. For example, a summed
                        // 24000 over 200 m² becomes 120.
                        zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks = zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks = zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.OtherSinks = zone.ThermalDemand.HeatingDemandPerYear.OtherSinks * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.SolarSources = zone.ThermalDemand.HeatingDemandPerYear.SolarSources * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.InternalSources = zone.ThermalDemand.HeatingDemandPerYear.InternalSources * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.OtherSources = zone.ThermalDemand.HeatingDemandPerYear.OtherSources * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW = zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating = zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting = zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others = zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = zone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod = zone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod * inverseNetFloorArea;
                        zone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod = zone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod * inverseNetFloorArea;
                        // The absolute load is stored unscaled and unrelated to area, unlike every
                        // other value in this block.
                        zone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = dinZone.P2Results.Qdot_h_max.fQdot_h_max;
                        // The load is scaled by 1000 after division by area. For example, a
                        // maximum of 12 over 200 m² gives 12 / 200 × 1000 = 60.
                        zone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.LoadPerArea = dinZone.P2Results.Qdot_h_max.fQdot_h_max * inverseNetFloorArea * 1000f;
                        try
                        {
                            // Heating utilisation is (sinks − demand) / sources, all per net floor
                            // area. For example, sinks of 120, demand of 60 and sources of 80 give
                            // (120 − 60) / 80 = 0.75. This must run after Amount is set, because
                            // Amount is only assigned just above.
                            zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = (zone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks + zone.ThermalDemand.HeatingDemandPerYear.VentilationSinks + zone.ThermalDemand.HeatingDemandPerYear.OtherSinks - zone.ThermalDemand.HeatingDemandPerYear.Amount) / (zone.ThermalDemand.HeatingDemandPerYear.SolarSources + zone.ThermalDemand.HeatingDemandPerYear.InternalSources + zone.ThermalDemand.HeatingDemandPerYear.OtherSources);
                        }
                        catch
                        {
                        }
                        // Float division does not throw on a zero denominator; it yields infinity
                        // or NaN. Only a negative result is clamped to zero here; NaN fails the
                        // comparison and is stored as is.
                        if (zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor < 0f)
                        {
                            zone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = 0f;
                        }
                    }
                    if (dinZone.ResultsParameterZone.IsCooled)
                    {
                        // When the zone is also heated, ThermalDemand already holds the heating
                        // balance, so only the cooling parts are attached to it. When the zone is
                        // only cooled, a new ThermalDemand object is created, with the heating
                        // parts left unset.
                        if (!dinZone.ResultsParameterZone.IsHeated)
                        {
                            zone.ThermalDemand = new CyvaNo.ThermalDemandCharacteristics
                            {
                                CoolingDemandPerYear = new CyvaNo.ThermalDemandQuantities
                                {
                                    AllocationToInternalSources = new CyvaNo.InternalThermalSources(),
                                    ThermalLoad = new CyvaNo.ThermalLoad()
                                },
                                CoolingPeriod = new CyvaNo.KeyBalanceSheetData()
                            };
                        }
                        else
                        {
                            // The heating members already on ThermalDemand are kept, and only the
                            // cooling parts are replaced.
                            zone.ThermalDemand.CoolingDemandPerYear = new CyvaNo.ThermalDemandQuantities
                            {
                                AllocationToInternalSources = new CyvaNo.InternalThermalSources(),
                                ThermalLoad = new CyvaNo.ThermalLoad()
                            };
                            zone.ThermalDemand.CoolingPeriod = new CyvaNo.KeyBalanceSheetData();
                        }
                        // These accumulators are shared with the heating pass. They must be zeroed
                        // again here, or the cooling period would inherit heating hours,
                        // temperatures and air changes.
                        periodHours = 0f;
                        weightedTemperature = 0f;
                        weightedAirChange = 0f;
                        mechanicalAirChangeUsage = 0f;
                        mechanicalAirChangeNonUsage = 0f;
                        // A cooled zone needs P2Results.Q_c_b_a, read here without a null check,
                        // just as the heating pass reads Q_h_b_a.
                        p2NetEnergyAnnual = dinZone.P2Results.Q_c_b_a;
                        // The cooling loop mirrors the heating loop term for term, using the
                        // cooling result set and the same d_nutz and d_we day counts.
                        for (int j = 0; j < 12; j++)
                        {
                            periodHours += p2NetEnergyAnnual.t_x[j];
                            if (p2NetEnergyAnnual.t_x[j] > 0.1f)
                            {
                                weightedTemperature += p2NetEnergyAnnual[j].Q_b_nutz.ftheta_i * p2NetEnergyAnnual.t_x_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.ftheta_i * p2NetEnergyAnnual.t_x_we[j];
                                if (dinZone.P2Results.H_V_mech_nutz != null)
                                {
                                    mechanicalAirChangeUsage = dinZone.P2Results.H_V_mech_nutz[j].fn_mech;
                                }
                                else
                                {
                                    mechanicalAirChangeUsage = 0f;
                                }
                                if (dinZone.P2Results.H_V_mech_we != null)
                                {
                                    mechanicalAirChangeNonUsage = dinZone.P2Results.H_V_mech_we[j].fn_mech;
                                }
                                else
                                {
                                    mechanicalAirChangeNonUsage = 0f;
                                }
                                weightedAirChange += (p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_win.fn_win + p2NetEnergyAnnual[j].Q_b_nutz.H_V.H_V_z.fn_z_ZUL + mechanicalAirChangeUsage) * p2NetEnergyAnnual.t_x_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_inf.fn_inf + p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_win.fn_win + p2NetEnergyAnnual[j].Q_b_we.H_V.H_V_z.fn_z_ZUL + mechanicalAirChangeNonUsage) * p2NetEnergyAnnual.t_x_we[j];
                            }
                            zone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks += p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_T.fValue * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_T.fValue * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.VentilationSinks += p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_V.fValue * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_V.fValue * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.OtherSinks += (p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.Q_S.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * dinZone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_I_sink.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_sink.Q_S.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_sink.fdelta_Q_C_sink) * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.SolarSources += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_S.fValue * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_S.fValue * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.InternalSources += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fValue * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fValue * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.OtherSources += (p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_V.fValue + p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_T.fValue + p2NetEnergyAnnual[j].Q_b_nutz.fdelta_Q_C_b) * dinZone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_V.fValue + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_T.fValue + p2NetEnergyAnnual[j].Q_b_we.fdelta_Q_C_b) * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices += (p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p) * dinZone.ResultsParameterZone.d_nutz[j] + (p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_p) * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others += p2NetEnergyAnnual[j].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * dinZone.ResultsParameterZone.d_nutz[j] + p2NetEnergyAnnual[j].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * dinZone.ResultsParameterZone.d_we[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod += p2NetEnergyAnnual[j].Q_b_nutz.fValue * dinZone.ResultsParameterZone.d_nutz[j];
                            zone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod += p2NetEnergyAnnual[j].Q_b_we.fValue * dinZone.ResultsParameterZone.d_we[j];
                        }
                        // Truncation as in the heating pass. For example, 2200 h / 24 = 91.7 is
                        // stored as 91.
                        zone.ThermalDemand.CoolingPeriod.LenghtOfPeriod = (int)(periodHours / 24f);
                        zone.ThermalDemand.CoolingPeriod.MeanInternalTemperature = weightedTemperature / p2NetEnergyAnnual.t_x.fValue;
                        zone.ThermalDemand.CoolingPeriod.MeanTotalAirChangeInPeriod = weightedAirChange / p2NetEnergyAnnual.t_x.fValue;
                        // From here the cooling terms are turned into per-area values with the
                        // same inverse as for heating. For example, 8000 over 200 m² becomes 40.
                        zone.ThermalDemand.CoolingDemandPerYear.Amount = dinZone.P2Results.Q_c_b_a.fValue * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks = zone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.VentilationSinks = zone.ThermalDemand.CoolingDemandPerYear.VentilationSinks * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.OtherSinks = zone.ThermalDemand.CoolingDemandPerYear.OtherSinks * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.SolarSources = zone.ThermalDemand.CoolingDemandPerYear.SolarSources * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.InternalSources = zone.ThermalDemand.CoolingDemandPerYear.InternalSources * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.OtherSources = zone.ThermalDemand.CoolingDemandPerYear.OtherSources * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod = zone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod = zone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW = zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating = zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting = zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others = zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others * inverseNetFloorArea;
                        zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = zone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * inverseNetFloorArea;
                        // The absolute cooling load is stored unscaled, like the heating load.
                        zone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = dinZone.P2Results.Qdot_c_max.fQdot_c_max_res;
                        // Same scaling as the heating load. The cooling load uses the
                        // fQdot_c_max_res value.
                        zone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.LoadPerArea = dinZone.P2Results.Qdot_c_max.fQdot_c_max_res * inverseNetFloorArea * 1000f;
                        try
                        {
                            // Cooling utilisation is 1 − demand / sources. For example, a demand
                            // of 20 against sources of 80 gives 1 − 0.25 = 0.75.
                            zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 1f - zone.ThermalDemand.CoolingDemandPerYear.Amount / (zone.ThermalDemand.CoolingDemandPerYear.SolarSources + zone.ThermalDemand.CoolingDemandPerYear.InternalSources + zone.ThermalDemand.CoolingDemandPerYear.OtherSources);
                        }
                        catch
                        {
                        }
                        // As with heating, a zero source total gives infinity or NaN rather than
                        // an exception, and only negative results are set to zero.
                        if (zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor < 0f)
                        {
                            zone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 0f;
                        }
                    }
                    // The carrier loop below reads sub-objects such as
                    // DeliveredEnergy.ElectricalEnergyDemand.Absolute right after this, so they
                    // must exist once these containers are constructed.
                    zone.EnergyResults = new CyvaNo.EnergyResults
                    {
                        EnergyNeed = new CyvaNo.EnergyResult
                        {
                            Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                        },
                        DeliveredEnergy = new CyvaNo.DeliveredEnergy(),
                        PrimaryEnergy = new CyvaNo.EnergyResultPrimaryEnergyCO2(),
                        CO2 = new CyvaNo.EnergyResultPrimaryEnergyCO2()
                    };
                    // These references are cleared again for every carrier, so each carrier writes
                    // only to the group chosen for it.
                    CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers deliveredShares = null;
                    CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers primaryShares = null;
                    CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers co2Shares = null;
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource p1EnergySource = null;
                    float primaryFactor = 0f;
                    float co2Factor = 0f;
                    // The net energy is mapped first, from dinZone.NetEnergy, and does not depend
                    // on the carrier loop.
                    this.MapEnergyResults(zone.EnergyResults.EnergyNeed.Absolute, dinZone.NetEnergy);
                    // Each entry of FinalEnergyByEnergySource is one energy carrier of this zone,
                    // added to its group one at a time.
                    foreach (DIN18599DataModel.P1Navigator.P1EnergySummary energySummary in dinZone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                    {
                        deliveredShares = null;
                        primaryShares = null;
                        co2Shares = null;
                        // Both factors start at 1 for each carrier. The source's own factors are
                        // used only when final energy is not shown on the lower calorific value
                        // and ff_HS_HI is above 0.01; otherwise the primary factor is 1 and the
                        // CO2 factor is 0.
                        primaryFactor = 1f;
                        co2Factor = 1f;
                        // The carrier's source is looked up by its ID in the building results.
                        p1EnergySource = this.calculatedBuilding.GetEnergySource(energySummary.strEnergySourceID);
                        // A carrier whose source ID is not found produces no delivered, primary or
                        // CO2 entry for this zone.
                        if (p1EnergySource != null)
                        {
                            if (!dinZone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue && energySummary.ff_HS_HI > 0.01f)
                            {
                                primaryFactor = p1EnergySource.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                                co2Factor = p1EnergySource.GetConversionFactorFromFinalEnergyToCO2();
                            }
                            else
                            {
                                primaryFactor = 1f;
                                co2Factor = 0f;
                            }
                            DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource enTypeOfEnergySource = energySummary.enTypeOfEnergySource;
                            // Only the In and Produced types are handled. A carrier of any other
                            // type is left out of the delivered, primary and CO2 groups.
                            switch (enTypeOfEnergySource)
                            {
                                // Carriers of the same group add up in that group's objects,
                                // which the zone's results already hold.
                                case DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.In:
                                    {
                                        // Within In, electrical sources go to the electrical
                                        // demand group and every other category goes to
                                        // OtherEnergySources.
                                        if (p1EnergySource.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.Electrical)
                                        {
                                            deliveredShares = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute;
                                            primaryShares = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute;
                                            co2Shares = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute;
                                            // Delivered energy is added with a factor of 1, so the
                                            // carrier's final energy is taken unconverted.
                                            carrierShares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierToResults(deliveredShares.ByEnergyCarrier, deliveredShares, energySummary, 1f);
                                            List<CyvaNo.EnergyResultsConversion> primaryCarriers;
                                            primaryCarriers = primaryShares.ByEnergyCarrier;
                                            // Primary energy and CO2 are updated together in one
                                            // call, which receives both groups, their carrier
                                            // lists and both factors chosen above.
                                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(primaryCarriers, primaryShares, co2Shares.ByEnergyCarrier, co2Shares, energySummary, primaryFactor, co2Factor);
                                        }
                                        else
                                        {
                                            deliveredShares = zone.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                                            primaryShares = zone.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute;
                                            co2Shares = zone.EnergyResults.CO2.OtherEnergySources.Absolute;
                                            carrierShares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierToResults(deliveredShares.ByEnergyCarrier, deliveredShares, energySummary, 1f);
                                            List<CyvaNo.EnergyResultsConversion> primaryCarriers;
                                            primaryCarriers = primaryShares.ByEnergyCarrier;
                                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(primaryCarriers, primaryShares, co2Shares.ByEnergyCarrier, co2Shares, energySummary, primaryFactor, co2Factor);
                                        }
                                        break;
                                    }
                                case DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfEnergySource.Produced:
                                    {
                                        // Produced electricity is recognised by the text
                                        // "Electrical" in the source object ID. String.Contains is
                                        // case-sensitive, so any other spelling goes to the
                                        // thermal group.
                                        if (p1EnergySource.strObjectID.Contains("Electrical"))
                                        {
                                            // Produced electricity has its own delivered, primary
                                            // and CO2 groups, separate from electricity taken in.
                                            deliveredShares = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute;
                                            primaryShares = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute;
                                            co2Shares = zone.EnergyResults.CO2.ElectricalEnergyProduced.Absolute;
                                            carrierShares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierToResults(deliveredShares.ByEnergyCarrier, deliveredShares, energySummary, 1f);
                                            List<CyvaNo.EnergyResultsConversion> primaryCarriers;
                                            primaryCarriers = primaryShares.ByEnergyCarrier;
                                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(primaryCarriers, primaryShares, co2Shares.ByEnergyCarrier, co2Shares, energySummary, primaryFactor, co2Factor);
                                        }
                                        else
                                        {
                                            // Every produced source without "Electrical" in its ID
                                            // is treated as produced and used thermal energy.
                                            deliveredShares = zone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                            primaryShares = zone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                            co2Shares = zone.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute;
                                            carrierShares = PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierToResults(deliveredShares.ByEnergyCarrier, deliveredShares, energySummary, 1f);
                                            List<CyvaNo.EnergyResultsConversion> primaryCarriers;
                                            primaryCarriers = primaryShares.ByEnergyCarrier;
                                            PelviTix.Lorrevio.AddSummaryOfOneEnergyCarrierFinalToFinalConversion(primaryCarriers, primaryShares, co2Shares.ByEnergyCarrier, co2Shares, energySummary, primaryFactor, co2Factor);
                                        }
                                        break;
                                    }
                            }
                        }
                    }
                    // The net electrical value is demand minus electrical energy in, taken as 0
                    // when there is none. For example, 5000 − 1200 = 3800.
                    zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute.Total = zone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total - ((zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn != null) ? zone.EnergyResults.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute.Total : 0f);
                    // A new container is created before the two differences are written into it,
                    // so values from an earlier pass are not kept.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new CyvaNo.EnergyResultAbsoluteOrRelatedToAreaConversion
                    {
                        Absolute = new CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers()
                    };
                    // Primary energy and CO2 follow the same rule: demand minus energy in, for
                    // both the delivered value and the converted value.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy - ((zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null) ? zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0f);
                    // For example, a primary demand of 3000 and an electrical energy in of 800
                    // give 2200.
                    zone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = zone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - ((zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null) ? zone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0f);
                    // The CO2 differences use their own container, built the same way as the
                    // primary one.
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced = new CyvaNo.EnergyResultAbsoluteOrRelatedToAreaConversion
                    {
                        Absolute = new CyvaNo.EnergyResultConversionSharesAndListOfEnergyCarriers()
                    };
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy - ((zone.EnergyResults.CO2.ElectricalEnergyIn != null) ? zone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0f);
                    // When ElectricalEnergyIn is null, the CO2 result equals the demand value.
                    zone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = zone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 - ((zone.EnergyResults.CO2.ElectricalEnergyIn != null) ? zone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0f);
                    zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // Filled from the zone's non-renewable final energy under the zone's name.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, dinZone.FinalEnergyHs.NonRenewableFinalEnergy);
                    zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // The aux variant of the helper, with the same non-renewable final energy
                    // source.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, dinZone.FinalEnergyHs.NonRenewableFinalEnergy);
                    zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // The total variant of the helper on the non-renewable final energy.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, dinZone.FinalEnergyHs.NonRenewableFinalEnergy);
                    zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // The including-environmental results use TotalFinalEnergy instead, with the
                    // same plain, aux and total helper sequence.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, dinZone.FinalEnergyHs.TotalFinalEnergy);
                    zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, dinZone.FinalEnergyHs.TotalFinalEnergy);
                    zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, dinZone.FinalEnergyHs.TotalFinalEnergy);
                    zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // Primary energy uses the zone's PrimaryEnergyNonRenewable source. Only the
                    // without-environmental results are filled for primary energy.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValues(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, dinZone.PrimaryEnergyNonRenewable);
                    zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, dinZone.PrimaryEnergyNonRenewable);
                    zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new CyvaNo.EnergyResult
                    {
                        Absolute = new CyvaNo.EnergyResultsWithSharesAndListOfEnergyCarriers()
                    };
                    // The total variant closes the primary energy block for this zone.
                    PelviTix.Lorrevio.UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(zone.Name, zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, dinZone.PrimaryEnergyNonRenewable);
                }
            }
            // Zones are re-sorted by the eqo.fch.ab key and then renumbered. The final Index is
            // 1-based in sorted order, so the indices assigned inside the main loop do not
            // survive, and nothing should keep them.
            this.reportProject.Building.Zones = (from x in zones
                                       orderby x.Name
                                       select x).ToList();
            // The sort key is the zone Name in default string order. Numbering restarts at 1 for
            // the sorted list.
            zoneIndex = 1;
            foreach (CyvaNo.Zone sortedZone in this.reportProject.Building.Zones)
            {
                // Prefix is set again on every zone, including the unconditioned ones that already
                // received it in the loop.
                sortedZone.Prefix = CyvaNo.enumCodePrefix.Z;
                // For example, zones named B, A and C in loop order end up with Index 2, 1 and 3.
                sortedZone.Index = zoneIndex++;
            }
            // When both residential and non-residential zones were seen, only the mixed flag stays
            // set.
            if (building.Utilization.TypeOfBuildingUse.Residential && building.Utilization.TypeOfBuildingUse.NonResidential)
            {
                // For example, one residential and one office zone leave only the mixed flag true.
                // This flag is only ever set to true here, so with one kind of zone it keeps its
                // earlier value.
                building.Utilization.TypeOfBuildingUse.MixedResidentialAndNonResidentialPart = true;
                building.Utilization.TypeOfBuildingUse.Residential = false;
                building.Utilization.TypeOfBuildingUse.NonResidential = false;
            }
        }
    }
}
