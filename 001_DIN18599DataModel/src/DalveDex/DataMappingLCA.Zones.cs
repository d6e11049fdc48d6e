/*
 * Turns the raw per-zone calculation results in rawData into the LCA data model. It builds one
 * Zone per raw zone, building-level area sums and flags, a building-wide list of opaque and
 * transparent elements, and per-zone demand and energy figures. GoXML_MapCalculations walks
 * rawData.Zones once. Unconditioned zones get base geometry and service flags and add to counts
 * and area sums. Conditioned zones also get a user profile, envelope and fabric data, heating and
 * cooling balances, and energy results by source. After the loop, raw elements are renumbered per
 * prefix, zones are sorted by name and reindexed, and each zone element copies its raw element's
 * index; building-use flags are cleared before the loop and merged into a mixed flag at the end.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;


using AlsaDex;

using DIN18599DataModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P4Enums;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace DalveDex
{
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        /// Fills dataModel.Zones and many building-level fields of dataModel in one pass. Every
        /// zone's results are read from rawData. Some fields, such as the raw element lists, the
        /// utilization flags and the volume-method flags, are written by every conditioned zone, so
        /// the order of rawData.Zones affects which values remain.
        /// </summary>
        private void GoXML_MapCalculations()
        {
            // These guards return before anything is written. A run without building results, or
            // with an sNumberOfIterations of 0, leaves dataModel as it was, including its zone
            // list.
            if (rawData.ResultsParameterBuilding == null)
                return;
            if (rawData.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations < 1)
                return;
            if (rawData.Zones.Count < 0)
                return;

            // aZones collects the new Zone objects in raw dictionary order and only becomes
            // dataModel.Zones after sorting at the end; theZone is reassigned for each zone.
            var aZones = new List <Zone>();
            Zone theZone = null;
            int zoneIndex = 1;
            float area = 0;

            // divArea and divNVolume hold the reciprocals of the current zone's floor area and
            // design volume and are recomputed per zone. They default to 1, so a zone with zero
            // area or volume yields its unscaled sums instead of dividing by zero.
            float divArea = 1;
            float divNVolume = 1;

            #region Vorbereitung

            // Receives the return value of each AddDeliveredEnergy call and is overwritten for
            // every energy source of every zone.
            EnergyResultsWithShares energyResultsWithShares = new EnergyResultsWithShares();

            // rq_Ih_b_a and heatingHour are reused: first for the heating balance of a zone, then
            // for its cooling balance.
            P2NetEnergyAnnual rq_Ih_b_a = null;
            float heatingHour = 0;

            float B_v_mech_nutz = 0;
            float B_v_mech_nuznb = 0;
            int anzZonesC = 0;
            // Counts the zones that are heated, cooled or both, and keeps 1 divided by that count
            // in invanzZonesC; for example, 4 such zones give 0.25. With no such zone, the value
            // stays 1.
            foreach (var item in rawData.Zones.Values)
            {
                if (!item.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    anzZonesC++;
            }
            float invanzZonesC = 1;
            if (anzZonesC >0)
            { invanzZonesC /= anzZonesC; }

           
            #endregion
            // Both use flags are cleared before the loop because each zone can only set them to
            // true; the check after the loop turns a true pair into the mixed flag.
            dataModel.Utilization.TypeOfBuildingUse.NonResidential = false;
            dataModel.Utilization.TypeOfBuildingUse.Residential = false;
            // newOnesHT is decided once, before any zone is processed. If the raw opaque list
            // starts empty, zone elements are cloned into the raw lists and repeated ones have
            // their areas merged. If it already has entries, zone elements only copy the index of
            // the matching raw element. Transparent elements follow the same decision even though
            // only the opaque list is tested.
            var newOnesHT = !(dataModel.BuildingFabric.RawElements.OpaqueElements.Any());
            var allLib =
              newOnesHT
                   ? new Dictionary<enumCodePrefix, int>()
                   : null;
              
            foreach (P0Zone zone in rawData.Zones.Values)
            {
                // Every raw zone produces a Zone, conditioned or not, with prefix Z and a running
                // index from 1. The index is provisional and is replaced after sorting by name.
                // The zone is added to aZones before it is filled, and as a reference it shows
                // every later assignment.
                theZone = new Zone();
                aZones.Add(theZone);
                theZone.Prefix = enumCodePrefix.Z;
                theZone.Index = zoneIndex++;
                theZone.objectID = zone.strObjectID;
                theZone.Name = zone.strName;
                // The assignment inside the initializer also stores the net floor area in area,
                // which this iteration then uses for all area sums and per-area scaling. A living
                // area of 0.1 or less is written as 0, and MeanStoreyHeight repeats the floor
                // height.
                theZone.Geometry = new ZoneGeometry()
                {
                    NetFloorArea = area = zone.Geometry.fA_NGF,
                    FloorHeight = zone.Geometry.fh_G,
                    LivingArea = zone.ResultsParameterZone.fA_Wfl > 0.1 ? zone.ResultsParameterZone.fA_Wfl : 0,
                    MeanStoreyHeight = zone.Geometry.fh_G
                };
                

                // Example: a floor area of 250 gives a divArea of 0.004, so an annual sum of 20000
                // later becomes 80 per unit area. An area of 0 keeps divArea at 1 and leaves the
                // sums absolute.
                if (area > 0)
                    divArea = 1 / area;
                else
                    divArea = 1;
                if (zone.Geometry.fV_design > 0)
                    divNVolume = 1 / zone.Geometry.fV_design;
                else
                    divNVolume = 1;
                // Both comparisons with 18 are strict: a setpoint of 16 sets IsLowTemperature, 20
                // sets IsDefaultTemperature, and exactly 18 sets neither.
                theZone.Charateristics = new ZoneCharateristics()
                {
                    IsLowTemperature = zone.ResultsParameterZone.ftheta_i_h_setpoint < 18,
                    IsDefaultTemperature = zone.ResultsParameterZone.ftheta_i_h_setpoint > 18
                };


                // Zones neither heated nor cooled only add to the unconditioned zone count and,
                // service by service, to the unconditioned area sums. They get no envelope,
                // fabric, profile, demand or energy data, so those parts of their Zone stay as the
                // constructor left them.
                if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    {
                    dataModel.Geometry.NumberOfZonesNotThermallyConditioned++;
                    theZone.Charateristics.notConditioned = true;
                    theZone.Charateristics.hasVentilation = zone.ResultsParameterZone.IsVentilated;
                    theZone.Charateristics.hasDHW = zone.ResultsParameterZone.HasDHWDemand;
                    // Lighting counts as present only when Q_l_f exceeds 0.1. The same threshold
                    // decides the area sum below, so the flag and the sum agree.
                    theZone.Charateristics.hasLighting = zone.P4LightingResults.Q_l_f.fValue > 0.1;
                    //In der ANLAGEN-Matrix wird standardmässig die Fläche jeder Zone angegeben ...bei unbeheizten zonen
                    if (zone.ResultsParameterZone.IsVentilated)
                    {
                        theZone.Charateristics.hasVentilation = true;
                        dataModel.Geometry.NotConditionedAreas.MechanicalVentilation += area;
                    }

                    if (zone.ResultsParameterZone.HasDHWDemand)
                    {
                        theZone.Charateristics.hasDHW = true;
                        dataModel.Geometry.NotConditionedAreas.DHW += area;
                    }

                    if (zone.P4LightingResults.Q_l_f.fValue > 0.1)
                    {
                        theZone.Charateristics.hasLighting = true;
                        dataModel.Geometry.NotConditionedAreas.Lighting += area;
                    }


                }
                else
                {
                    // For conditioned zones the full area is added once for each service that
                    // applies. A zone that is both heated and cooled therefore appears in both the
                    // heating and the cooling sums, so the sums do not split the total floor area.
                    dataModel.Geometry.NumberOfZonesThermallyConditioned++;
                    theZone.Charateristics.notConditioned = false;
                    if (zone.ResultsParameterZone.IsHeated)
                    {
                        theZone.Charateristics.IsHeated = true;
                        dataModel.Geometry.ThermalConditionedAreas.Heating += area;
                    }
                    if (zone.ResultsParameterZone.IsCooled)
                    {
                        theZone.Charateristics.IsCooled = true;
                        dataModel.Geometry.ThermalConditionedAreas.Cooling += area;
                    }
                    if (zone.ResultsParameterZone.IsVentilated)
                    {
                        theZone.Charateristics.hasVentilation = true;
                        dataModel.Geometry.ThermalConditionedAreas.MechanicalVentilation += area;
                    }

                    if (zone.ResultsParameterZone.HasDHWDemand)
                    {
                        theZone.Charateristics.hasDHW = true;
                        dataModel.Geometry.ThermalConditionedAreas.DHW += area;
                    }
                    if (zone.P4LightingResults.Q_l_f.fValue > 0.1)
                    {
                        theZone.Charateristics.hasLighting = true;
                        dataModel.Geometry.ThermalConditionedAreas.Lighting += area;
                    }
                    // BuildingVolume takes fV_e while Volume takes fV_design. The compactness
                    // ratio against volume uses fV_e, and the outside-air exchange below uses
                    // fV_design through divNVolume.
                    theZone.Geometry.BuildingVolume = zone.Geometry.fV_e;

                    // ThermalHullArea takes the results' hull area A, which also serves as the
                    // divisor for the compactness ratios and for one window-area ratio.
                    theZone.EnvelopeAndStructure.MeanTransmissionHeatGain = zone.ResultsParameterZone.fH_T_rel_18599;
                    theZone.Geometry.ThermalHullArea = zone.ResultsParameterZone.A.fValue;
                    theZone.Geometry.Volume = zone.Geometry.fV_design;
                    // Compactness divides the hull area A by fV_e and by the net floor area, each
                    // only when the divisor is positive, else 0. Example: a hull of 900 with fV_e
                    // 1500 gives 0.6, and with a floor area of 450 gives 2.
                    theZone.Geometry.Compactness = new CompactnessRatios() {
                        CompactnessToVolume = zone.Geometry.fV_e > 0 ? zone.ResultsParameterZone.A.fValue / zone.Geometry.fV_e : 0,
                        CompactnessToNetFloorArea = zone.Geometry.fA_NGF > 0 ? zone.ResultsParameterZone.A.fValue / zone.Geometry.fA_NGF : 0
                    };
                    // RoomHeight is the area-weighted mean of fh_R over lighting domains taller
                    // than 0.1; lower domains are left out of both sums. Example: 50 at 3.0 and
                    // 150 at 2.5 give (150 + 375) / 200 = 2.625. If no domain qualifies, or their
                    // area totals 0.1 or less, the height is 0.
                    float roomhight = 0;
                    float roomarea = 0;
                    foreach (P4LightingDomain domain in zone.LightingDomains.Values)
                    {
                        if (domain.fh_R > 0.1)
                        {
                            roomarea += domain.fA;
                            roomhight += domain.fh_R * domain.fA;
                        }
                    }
                    if (roomarea > 0.1)
                        theZone.Geometry.RoomHeight = roomhight / roomarea;
                    else
                        theZone.Geometry.RoomHeight = 0;
                    // Heat input is the sum of the persons share and the facility share. The
                    // heating set temperature comes from ftheta_i_h_min of the boundary profile,
                    // not from the setpoint used for the temperature flags above.
                    theZone.UserProfile = new UserProfile()
                    {
                        LightingMaintenanceValue = zone.BoundaryCondition.UserProfile.fE_m,
                        AnnualPeriodOfUsage = zone.ResultsParameterZone.fd_nutz_a,
                        DailyHoursOfUsage = zone.ResultsParameterZone.ft_nutz_d,
                        HeatInputFromPersonsAndTechnicalDevices = zone.ResultsParameterZone.fq_I_p + zone.ResultsParameterZone.fq_I_fac,
                        RoomSetTemperatureHeating = zone.BoundaryCondition.UserProfile.ftheta_i_h_min,
                        RoomSetTemperatureCooling = zone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint
                    };
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // The exchange rate divides the flow by the design volume. Example:
                        // fVdot_a 2 with a floor area of 300 and a volume of 900 gives a flow of
                        // 600 and an exchange of 0.667. With zero volume divNVolume is 1, so the
                        // exchange equals the flow.
                        theZone.UserProfile.MinimumOutsideAirVolumeFlowRelatedToArea = zone.ResultsParameterZone.fVdot_a;
                            theZone.UserProfile.MinimumOutsideAirExchange = zone.ResultsParameterZone.fVdot_a * area * divNVolume;
                                theZone.UserProfile.MinimumOutsideAirVolumeFlow = zone.ResultsParameterZone.fVdot_a * area;
                    }
                    else
                    {
                        theZone.UserProfile.MinimumOutsideAirVolumeFlowRelatedToArea = zone.ResultsParameterZone.fVdot_a;
                        theZone.UserProfile.MinimumOutsideAirExchange = zone.ResultsParameterZone.fVdot_a * area * divNVolume;
                        theZone.UserProfile.MinimumOutsideAirVolumeFlow = zone.ResultsParameterZone.fVdot_a * area;
                    }
                    // The window air change rate is the plain mean of the twelve monthly fn_win
                    // values of the usage part, so Q_h_b_a must be indexable for months 0 to 11. A
                    // missing P2Results or Q_h_b_a leaves the rate unset.
                    if (zone.P2Results?.Q_h_b_a != null)
                    {
                        theZone.UserProfile.AirChangeRate_Windows =
                        ((
                                        zone.P2Results.Q_h_b_a[0].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[2].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[3].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[4].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[5].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[6].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[7].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[8].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[9].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[10].Q_b_nutz.H_V.H_V_win.fn_win +
                        zone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_win.fn_win) / 12
                            );
                    }

                    // The specification fields below are added to the profile filled above.

                    if (zone.BoundaryCondition.UserProfile.bIsStandardProfile)
                    {
                        // The building-level flag turns true when any conditioned zone uses a
                        // standard profile and is not cleared here. It can therefore be true
                        // together with the free-entry flag set in the else branch.
                        dataModel.Utilization.AreUserProfilesAccording18599FromPart10 = true;
                        theZone.UserProfile.UserProfileSpecification.IsStandardUserProfile = zone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        // Residential standard profiles skip the parsing below: only the exact ID
                        // w01_ResidentialBuilding_EFH yields EFH, and any other residential
                        // standard ID yields MFH.
                        if (zone.ResultsParameterZone.bIsNonResidentialZone)
                        {
                            // The number is cut from the profile object ID, starting with
                            // characters 1 and 2. "22" widens to characters 1 to 4 with
                            // underscores turned into dots, and a leading '0' reduces it to the
                            // single character at index 2. Example: an ID beginning x22_3 gives
                            // "22.3", and one beginning x07 gives "7". IDs shorter than 3
                            // characters, or shorter than 5 in the "22" case, make Substring
                            // throw.
                            theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = zone.BoundaryCondition.UserProfile.strObjectID.Substring(1,2);
                            if (theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile == "22")
                               theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = zone.BoundaryCondition.UserProfile.strObjectID.Substring(1, 4).Replace("_", ".");
                            if (theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile[0]== '0')
                                theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = zone.BoundaryCondition.UserProfile.strObjectID.Substring(2, 1);
                        }
                        else if(zone.BoundaryCondition.UserProfile.strObjectID == "w01_ResidentialBuilding_EFH")
                            theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = "EFH";
                        else
                            theZone.UserProfile.UserProfileSpecification.NumberOfUserProfile = "MFH";

                    }
                    else
                    {
                        // A non-standard profile marks the zone as free definition and sets the
                        // building-level free-entry flag; IsStandardUserProfile is not set in this
                        // branch.
                        theZone.UserProfile.UserProfileSpecification.IsFreeDefinition = !zone.BoundaryCondition.UserProfile.bIsStandardProfile;
                        dataModel.Utilization.AreUserProfilesAccordingFreeEntry = true;
                    }
                    // IsResidential is set for every conditioned zone, whatever the kind of
                    // profile, as the negation of the non-residential flag.
                    theZone.UserProfile.UserProfileSpecification.IsResidential = !zone.ResultsParameterZone.bIsNonResidentialZone;

                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        dataModel.Utilization.TypeOfBuildingUse.NonResidential = true;
                    }
                    else
                    {
                        dataModel.Utilization.TypeOfBuildingUse.Residential = true;
                        // The residential area container is created on first need. It, the
                        // other-quantity area and NumberOfLivingUnits are then assigned by each
                        // residential zone, so with several residential zones they hold the values
                        // of the last one in dictionary order.
                        if (dataModel.Geometry.Residential.NetFloorAreaFromLivingArea == null)
                        { dataModel.Geometry.Residential.NetFloorAreaFromLivingArea = new ConditionedAreaQuantities(); }

                        dataModel.Geometry.Residential.NetFloorAreaFromLivingArea.Area = zone.ResultsParameterZone.fA_NGF;

                        // The other-quantity area comes from the building-level GEG results, not
                        // from the zone, and is only written when those results exist;
                        // NetFloorAreaFromOtherQuantity must already be allocated.
                        if (rawData.ResultsGEG20 != null)
                        {
                            dataModel.Geometry.Residential.NetFloorAreaFromOtherQuantity.Area = rawData.ResultsGEG20.fA_N;
                        }
                        dataModel.Geometry.Residential.NumberOfLivingUnits = zone.Geometry.sn_we;
                    }

                    // The two volume-method flags are always set together, one true and one false.
                    // The choice depends only on whether the current zone has a positive design
                    // volume, and the last conditioned zone processed decides the stored pair.
                    if (zone.Geometry.fV_design > 0)
                    {
                        dataModel.Characteristics.BuildingFabricSpecs.IsNetVolumeFromNetFloorAreaAndRoomHeight = true;
                        dataModel.Characteristics.BuildingFabricSpecs.IsNetVolumeSimplifiedFromTotalVolume = false;
                    }
                    else
                    {                       
                        dataModel.Characteristics.BuildingFabricSpecs.IsNetVolumeFromNetFloorAreaAndRoomHeight = false;
                        dataModel.Characteristics.BuildingFabricSpecs.IsNetVolumeSimplifiedFromTotalVolume = true;
                    }
                    // Air-tightness values of 0.015 or less count as absent and are not written.
                    // q_50 is added to the zone's current value rather than assigned.
                    if (zone.ResultsParameterZone.fn_50 > 0.015)
                    {
                        theZone.EnvelopeAndStructure.AirTightnessPerVolume_n_50 = zone.ResultsParameterZone.fn_50;
                    }

                    if (zone.ResultsParameterZone.fq_50 > 0.015)
                    {
                        theZone.EnvelopeAndStructure.AirTightnessPerArea_q_50 += zone.ResultsParameterZone.fq_50;
                    }
                    // These building-level flags are only ever set to true, so zones with
                    // different categories can leave several of them set. A value not listed sets
                    // nothing.
                    switch (zone.ZoneVentilation.enAirTightness)
                    {
                        case AirTightness.Category_I:
                            dataModel.Characteristics.BuildingFabricSpecs.IsAirTightnessStandardWithProof = true;
                            break;
                        case AirTightness.Measured:
                            dataModel.Characteristics.BuildingFabricSpecs.IsAirTightnessFreeEntry = true;
                            break;
                        case AirTightness.Category_II:
                        case AirTightness.Category_III:
                        case AirTightness.Category_IV:
                            dataModel.Characteristics.BuildingFabricSpecs.IsAirTightnessStandardWithoutProof = true;
                            break;
                    }

                        // The surcharge is stored only above 0.0001, so a zero value leaves the
                        // property at its default.
                        if (zone.ResultsParameterZone.fDelta_U_WB > 0.0001)
                        theZone.EnvelopeAndStructure.ThermalBridgesMeanSurcharge = zone.ResultsParameterZone.fDelta_U_WB;

                    // The tabulated Delta_U_wb values 0.03 and 0.05 map to "standard with proof",
                    // 0.10 and 0.15 to "standard without proof". Entered or calculated thermal
                    // bridges map to free entry.
                    switch (zone.enModeThermalBridge)
                    {
                        // As with air tightness, these flags build up across zones and are not
                        // reset in this method; a mode outside the listed cases sets none of them.
                        case ConsiderationOfThermalBridges.Delta_U_wb_005:
                        case ConsiderationOfThermalBridges.Delta_U_wb_003:
                            dataModel.Characteristics.BuildingFabricSpecs.AreHeatBridgesStandardWithProof = true;
                            break;
                        case ConsiderationOfThermalBridges.Delta_U_wb_010:
                        case ConsiderationOfThermalBridges.Delta_U_wb_015:
                            dataModel.Characteristics.BuildingFabricSpecs.AreHeatBridgesStandardWithoutProof = true;
                            break;
                        case ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        case ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        case ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                            dataModel.Characteristics.BuildingFabricSpecs.AreHeatBridgesFreeEntry = true;
                            break;
                    }

                    // Each conditioned zone gets a new ConstructionWeight. A mode outside the four
                    // cases leaves TypeOfZone unset, while the effective capacity is always copied
                    // from P2Results, which must therefore be non-null for every conditioned zone.
                    theZone.ConstructionWeight = new ConstructionWeight();
                    
                    switch (zone.enCalculateC_wirk)
                    {

                        case ModeCalculateC_wirk.DIN_EN_13786:
                            theZone.ConstructionWeight.TypeOfZone = Resources.C_wirk_DIN_EN_13786;
                            break;
                        case ModeCalculateC_wirk.Simplified_Lightweight:
                            theZone.ConstructionWeight.TypeOfZone = Resources.C_wirk_Simplified_Lightweight;
                            break;
                        case ModeCalculateC_wirk.Simplified_Middleweight:
                            theZone.ConstructionWeight.TypeOfZone = Resources.C_wirk_Simplified_Middleweight;
                            break;
                        case ModeCalculateC_wirk.Simplified_Heavyweight:
                            theZone.ConstructionWeight.TypeOfZone = Resources.C_wirk_Simplified_Heavyweight;
                            break;
                    }
                    theZone.ConstructionWeight.EffectiveStorageCapacity = zone.P2Results.fC_wirk;
                                      


                    // Lighting method and lamp flags are building-level and only set to true. They
                    // end up marking every method and lamp family used in any domain of any
                    // conditioned zone; domains without artificial lighting data add nothing.
                    foreach (P4LightingDomain domain in zone.LightingDomains.Values)
                    {
                        if (domain.ArtificialLighting != null)
                        {
                            // 0: detailed values, 1: tabular approach by lamp type, 2: specific system power
                            if (domain.ArtificialLighting.enumArtificialLightingMode == 0)
                                dataModel.Characteristics.Lighting.IsLightingPowerCalculatedWithDetailedSimulationValues = true;
                            if (domain.ArtificialLighting.enumArtificialLightingMode == 2)
                                dataModel.Characteristics.Lighting.IsLightingPowerCalculatedWithSplitFluxMethod = true;
                            if (domain.ArtificialLighting.enumArtificialLightingMode == 1)
                            {
                                dataModel.Characteristics.Lighting.IsLightingPowerCalculatedWithTabularApproach = true;
                                // The lamp code is cast to LampType. A code matching none of the
                                // cases sets no lamp flag, although the tabular-method flag has
                                // already been set.
                                switch ((LampType)domain.ArtificialLighting.enumLamp)
                                {
                                    case LampType.Incandescent:
                                        dataModel.Characteristics.Lighting.HasLampsIncandescent = true;
                                        break;
                                    case LampType.Halogen:
                                        dataModel.Characteristics.Lighting.HasLampsHalogen = true;
                                        break;
                                    case LampType.FluorescentTubeCB:
                                    case LampType.FluorescentTubeLLB:
                                    case LampType.FluorescentTubeEB:
                                    case LampType.FluorescentCompactCB:
                                    case LampType.FluorescentCompactLLB:
                                    case LampType.FluorescentCompactEB:
                                    case LampType.FluorescentCompactIntegratedEB:
                                        dataModel.Characteristics.Lighting.HasLampsFlourescentTubes = true;
                                        break;
                                    case LampType.MetalHalide:
                                    case LampType.SodiumHighPressure:
                                    case LampType.MercuryHighPressure:
                                    case LampType.MetalHalideEB:
                                        dataModel.Characteristics.Lighting.HasLampsOther = true;
                                        break;
                                    case LampType.LED_RetrofitBulb:
                                    case LampType.LEDinLEDLuminairesOthers:
                                    case LampType.LED_RetrofitTube:
                                    case LampType.LEDinLEDLuminairesLightBand:
                                        dataModel.Characteristics.Lighting.HasLampsLED = true;
                                        break;

                                }
                            }
                        }
                    }

					// BuildingFealMapper.MapBuildingFabric returns the zone's fabric. Its
					// OpaqueElements and TransparentElements lists are then matched by objectID
					// against the building-wide raw lists.
					theZone.BuildingFabric = BuildingFealMapper.MapBuildingFabric(dataModel, zone.ConstructionElements, true,false, rawData, calcData);

                    // The lookup is rebuilt for each zone from the current raw list, so elements
                    // cloned in by earlier zones are found and aggregated. Dictionary.Add throws
                    // on a repeated key, so objectIDs in the raw list must be unique.
                    Dictionary<string, object> allLibOpaque = new Dictionary<string, object>();
                    foreach (OpaqueElement element in dataModel.BuildingFabric.RawElements.OpaqueElements)
                    {
                        allLibOpaque.Add(element.objectID,element);
                    }
                    foreach (var grzli in theZone.BuildingFabric.OpaqueElements)
                    {
                        OpaqueElement grzl = grzli;
                       
                        // Example in cloning mode: one zone has an element of area 40 and a later
                        // zone has one with the same objectID and area 25. They end as one raw
                        // entry of area 65, whose additionalInfo names the later zone. The zone's
                        // own element keeps 40, because a clone was added rather than the element
                        // itself.
                        if (newOnesHT)
                        {
                            if (allLibOpaque.ContainsKey(grzl.objectID))
                            {
                                ((OpaqueElement)allLibOpaque[grzl.objectID]).Area += grzl.Area;
                            ((OpaqueElement)allLibOpaque[grzl.objectID]).additionalInfo = "Flaeche aggregiert mit Bauteil (" + grzl.Name + ") aus Zone " + theZone.Name;  
                            }

                                else
                                dataModel.BuildingFabric.RawElements.OpaqueElements.Add(BuildingFealMapper.CloneElement(grzl) as OpaqueElement);
                            
                        }
                        else
                        {
                             // When the raw list existed beforehand, the zone element only takes
                             // the index of the raw element with the same objectID, or 0 when none
                             // matches; raw areas are not touched. This index is replaced again
                             // after the renumbering at the end of the method.
                             OpaqueElement element = dataModel.BuildingFabric.RawElements.OpaqueElements
                                .Where(el => grzl.objectID == el.objectID).FirstOrDefault();
                             grzl.Index = element?.Index ?? 0;
                        }
                    }

                    //transparent
                    allLibOpaque = new Dictionary<string, object>();
                    foreach (TransparentElement element in dataModel.BuildingFabric.RawElements.TransparentElements)
                    {
                        allLibOpaque.Add(element.objectID, element);
                    }
                    foreach (var grzl in theZone.BuildingFabric.TransparentElements)
                    {



                        // Transparent elements repeat the opaque logic against the transparent raw
                        // list, using a new dictionary in the same variable.
                        if (newOnesHT)
                        {
                            if (allLibOpaque.ContainsKey(grzl.objectID))
                            {
                                ((TransparentElement)allLibOpaque[grzl.objectID]).Area += grzl.Area;
                                ((TransparentElement)allLibOpaque[grzl.objectID]).additionalInfo = "Flaeche aggregiert mit Bauteil (" + grzl.Name + ") aus Zone " + theZone.Name;
                            }

                            else
                                dataModel.BuildingFabric.RawElements.TransparentElements.Add(BuildingFealMapper.CloneElement(grzl) as TransparentElement);

                        }
                        else
                        {
                            TransparentElement element = dataModel.BuildingFabric.RawElements.TransparentElements
                               .Where(el => grzl.objectID == el.objectID).FirstOrDefault();
                            grzl.Index = element?.Index ?? 0;
                        }
                    }

                    // fArea is the zone's total transparent element area and feeds three ratios,
                    // each falling back to 0 when its divisor is not positive.
                    float fArea = theZone.BuildingFabric.TransparentElements.Select(at => at.Area).Sum();
                    theZone.Geometry.WindowAreaShares = new WindowAreaRatios();
                    if (zone.Geometry.fA_NGF> 0)
                    theZone.Geometry.WindowAreaShares.AreaPerNetFloorArea =  fArea / zone.Geometry.fA_NGF;
            else
                        theZone.Geometry.WindowAreaShares.AreaPerNetFloorArea = 0;

                    // This ratio divides by the hull area A from the zone results. The next one
                    // divides by the hull summed from the fabric elements, so the two can differ.
                    if (zone.ResultsParameterZone.A.fValue > 0)
                        theZone.Geometry.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir= fArea / zone.ResultsParameterZone.A.fValue;
                    else
                        theZone.Geometry.WindowAreaShares.AreaPerTotalHullAreaToOutsideAir = 0;

                    float fHullArea = 0;
                    // The assignment inside the condition stores the hull as opaque area plus
                    // window area. Example: 30 of windows with 170 of opaque elements gives a hull
                    // of 200 and a share of 0.15.
                    if ((fHullArea=theZone.BuildingFabric.OpaqueElements.Select(at => at.Area).Sum()+ fArea) > 0)
                        theZone.Geometry.WindowAreaShares.AreaPerTotalHullArea = fArea / fHullArea;
                    else
                        theZone.Geometry.WindowAreaShares.AreaPerTotalHullArea = 0;

                    // Heated zones get a new ThermalDemand holding only the heating parts. The
                    // cooling block below adds its parts to this same object when the zone is also
                    // cooled.
                    if (zone.ResultsParameterZone.IsHeated)
                    {
                        theZone.ThermalDemand = new ThermalDemandCharacteristics()
                        {
                            HeatingDemandPerYear = new ThermalDemandQuantities()
                            {
                                AllocationToInternalSources = new InternalThermalSources(),
                                ThermalLoad = new ThermalLoad()
                            },
                            HeatingPeriod = new KeyBalanceSheetData()
                        };

                        
                        // The monthly indexer of the balance gives a usage part (Q_b_nutz) and a
                        // non-usage part (Q_b_we); t_x, t_x_nutz and t_x_we give the hours per
                        // month in total and per part.
                        rq_Ih_b_a = zone.P2Results.Q_h_b_a;
                        heatingHour = 0;
                        float theta_i_H = 0;
                        float H_VB = 0;
                        float H_V_mech_nutz = 0;
                        float H_V_mech_nuznb = 0;

                        // Months with a t_x of 0.1 or less still count toward heatingHour but add
                        // nothing to the temperature and air change sums, which are weighted by
                        // each part's hours. Sinks and sources are built up over all twelve
                        // months, each part multiplied by its d_nutz or d_we factor.
                        for (int m = 0; m < 12; m++)
                        {
                            heatingHour += rq_Ih_b_a.t_x[m];
                            if (rq_Ih_b_a.t_x[m] > 0.1f)
                            {
                                theta_i_H += rq_Ih_b_a[m].Q_b_nutz.ftheta_i * rq_Ih_b_a.t_x_nutz[m]
                                                        + rq_Ih_b_a[m].Q_b_we.ftheta_i * rq_Ih_b_a.t_x_we[m];


                                // The mechanical air change arrays are optional; a missing array
                                // counts as 0 for every month.
                                if (zone.P2Results.H_V_mech_nutz != null)
                                { H_V_mech_nutz = zone.P2Results.H_V_mech_nutz[m].fn_mech; }
                                else
                                { H_V_mech_nutz = 0; }
                                if (zone.P2Results.H_V_mech_we != null)
                                { H_V_mech_nuznb = zone.P2Results.H_V_mech_we[m].fn_mech; }
                                else
                                { H_V_mech_nuznb = 0; }

                                // H_VB adds fn_inf, fn_win, fn_z_ZUL and the mechanical rate for
                                // each part, times that part's hours, so dividing by t_x later
                                // gives an hour-weighted mean. Example: a usage sum of 0.8 for 200
                                // hours and a non-usage sum of 0.5 for 100 hours add 210.
                                H_VB += ((rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_inf.fn_inf +
                                                rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_win.fn_win +
                                                rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_z.fn_z_ZUL +
                                                H_V_mech_nutz
                                                ) *
                                                rq_Ih_b_a.t_x_nutz[m]) +
                                                ((rq_Ih_b_a[m].Q_b_we.H_V.H_V_inf.fn_inf +
                                                rq_Ih_b_a[m].Q_b_we.H_V.H_V_win.fn_win +
                                                rq_Ih_b_a[m].Q_b_we.H_V.H_V_z.fn_z_ZUL +
                                                H_V_mech_nuznb)
                                                * rq_Ih_b_a.t_x_we[m]);
                            }

                            theZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks +=
                                                 (rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_nutz[m])
                                                 + (rq_Ih_b_a[m].Q_b_we.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_we[m]);

                            // OtherSinks groups internal sinks, solar sinks and fdelta_Q_C_sink;
                            // OtherSources groups ventilation and transmission sources with
                            // fdelta_Q_C_b. Together with the transmission and ventilation sinks
                            // and the solar and internal sources, these sums feed the utilization
                            // factor.
                            theZone.ThermalDemand.HeatingDemandPerYear.OtherSinks += ((rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_I_sink.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_S.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_nutz[m]) +
                                ((rq_Ih_b_a[m].Q_b_we.Q_sink.Q_I_sink.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_sink.Q_S.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.HeatingDemandPerYear.SolarSources += (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.HeatingDemandPerYear.InternalSources +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.HeatingDemandPerYear.OtherSources +=
                                ((rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_V.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_T.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.fdelta_Q_C_b) * zone.ResultsParameterZone.d_nutz[m]) +
                                ((rq_Ih_b_a[m].Q_b_we.Q_source.Q_V.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_source.Q_T.fValue +
                                rq_Ih_b_a[m].Q_b_we.fdelta_Q_C_b)
                                        * zone.ResultsParameterZone.d_we[m]);

                            // The internal-source allocation splits by origin: fQ_I_w to DHW,
                            // fQ_I_h to Heating, fQ_I_source_L to Lighting, the facility and
                            // persons shares together to PersonsAndDevices, and goods to Others.
                            theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting +=
                                    (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_nutz[m]) +
                                    (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices +=
                                    ((rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p)
                                            * zone.ResultsParameterZone.d_nutz[m]) +
                                    ((rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_p)
                                            * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others +=
                                    (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_nutz[m]) +
                                    (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_we[m]);

                            // Usage and non-usage parts of the demand are kept apart, each
                            // weighted by its own monthly factor; Amount is not formed from them.
                            theZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod +=
                                rq_Ih_b_a[m].Q_b_nutz.fValue * zone.ResultsParameterZone.d_nutz[m];

                            theZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod +=
                                rq_Ih_b_a[m].Q_b_we.fValue * zone.ResultsParameterZone.d_we[m];
                        }
                        // The period length is the summed monthly hours in whole days, truncated,
                        // so 5000 hours give 208. The means divide by the annual t_x.fValue.
                        // Example: 20 over 3000 hours and 16 over 1000 hours with a t_x.fValue of
                        // 4000 give 19. A zero annual value gives a non-finite mean.
                        theZone.ThermalDemand.HeatingPeriod.LenghtOfPeriod = (int)(heatingHour / 24f);
                        theZone.ThermalDemand.HeatingPeriod.MeanInternalTemperature = theta_i_H / rq_Ih_b_a.t_x.fValue;
                        theZone.ThermalDemand.HeatingPeriod.MeanTotalAirChangeInPeriod = H_VB / rq_Ih_b_a.t_x.fValue;
                        // Amount is taken from the annual total of the balance, not from the
                        // monthly sums, and every accumulated value is then scaled to per unit
                        // floor area by divArea.
                        theZone.ThermalDemand.HeatingDemandPerYear.Amount = zone.P2Results.Q_h_b_a.fValue * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks = theZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks = theZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.OtherSinks = theZone.ThermalDemand.HeatingDemandPerYear.OtherSinks * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.SolarSources = theZone.ThermalDemand.HeatingDemandPerYear.SolarSources * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.InternalSources = theZone.ThermalDemand.HeatingDemandPerYear.InternalSources * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.OtherSources = theZone.ThermalDemand.HeatingDemandPerYear.OtherSources * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW = theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.DHW * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating = theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Heating * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting = theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Lighting * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others = theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.Others * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = theZone.ThermalDemand.HeatingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod = theZone.ThermalDemand.HeatingDemandPerYear.AmountPerUsagePeriod * divArea;
                        theZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod = theZone.ThermalDemand.HeatingDemandPerYear.AmountPerNonUsagePeriod * divArea;

                        theZone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = zone.P2Results.Qdot_h_max.fQdot_h_max;
                        // LoadPerArea multiplies by divArea and by 1000, so a peak of 12 over a
                        // floor area of 240 gives 50.
                        theZone.ThermalDemand.HeatingDemandPerYear.ThermalLoad.LoadPerArea = zone.P2Results.Qdot_h_max.fQdot_h_max * divArea * 1000f;
                        try
                        {
                            // The factor is all sinks minus demand, divided by all sources, using
                            // the per-area values. Example: sinks 120, demand 50 and sources 100
                            // give 0.7; a negative result is raised to 0 just below.
                            theZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = (theZone.ThermalDemand.HeatingDemandPerYear.TransmissionSinks + theZone.ThermalDemand.HeatingDemandPerYear.VentilationSinks +
                                                                                                    theZone.ThermalDemand.HeatingDemandPerYear.OtherSinks - theZone.ThermalDemand.HeatingDemandPerYear.Amount)
                                                                                                    / (theZone.ThermalDemand.HeatingDemandPerYear.SolarSources + theZone.ThermalDemand.HeatingDemandPerYear.InternalSources +
                                                                                                    theZone.ThermalDemand.HeatingDemandPerYear.OtherSources);
                        }
                        catch { }
                        if (theZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor < 0)
                        {
                            theZone.ThermalDemand.HeatingDemandPerYear.ExternalUtilizationFactor = 0;
                        }
                    }
                    // A zone that is also heated keeps its heating ThermalDemand and only gets the
                    // cooling demand and period added. A cooled-only zone gets a new ThermalDemand
                    // without heating parts.
                    if (zone.ResultsParameterZone.IsCooled)
                    {
                        if (!zone.ResultsParameterZone.IsHeated)
                        {
                            theZone.ThermalDemand = new ThermalDemandCharacteristics()
                            {
                                CoolingDemandPerYear = new ThermalDemandQuantities()
                                {
                                    AllocationToInternalSources = new InternalThermalSources(),
                                    ThermalLoad = new ThermalLoad()
                                },
                                CoolingPeriod = new KeyBalanceSheetData()
                            };
                        }
                        else
                        {
                            theZone.ThermalDemand.CoolingDemandPerYear = new ThermalDemandQuantities()
                            {
                                AllocationToInternalSources = new InternalThermalSources(),
                                ThermalLoad = new ThermalLoad()
                            };
                            theZone.ThermalDemand.CoolingPeriod = new KeyBalanceSheetData();
                        }

                        // The cooling loop mirrors the heating loop over Q_c_b_a. heatingHour is
                        // reset and reused as the cooling hour sum, and thetTEMP and VTEMP play
                        // the roles of theta_i_H and H_VB. B_v_mech_nutz and B_v_mech_nuznb are
                        // declared before the zone loop but are overwritten in every qualifying
                        // month.
                        rq_Ih_b_a = zone.P2Results.Q_c_b_a;
                        heatingHour = 0;
                        float thetTEMP = 0;
                        float VTEMP = 0;

                        for (int m = 0; m < 12; m++)
                        {

                            heatingHour += rq_Ih_b_a.t_x[m];
                            if (rq_Ih_b_a.t_x[m] > 0.1f)
                            {
                                thetTEMP += rq_Ih_b_a[m].Q_b_nutz.ftheta_i * rq_Ih_b_a.t_x_nutz[m]
                                                        + rq_Ih_b_a[m].Q_b_we.ftheta_i * rq_Ih_b_a.t_x_we[m];

                                if (zone.P2Results.H_V_mech_nutz != null)
                                { B_v_mech_nutz = zone.P2Results.H_V_mech_nutz[m].fn_mech; }
                                else
                                { B_v_mech_nutz = 0; }
                                if (zone.P2Results.H_V_mech_we != null)
                                { B_v_mech_nuznb = zone.P2Results.H_V_mech_we[m].fn_mech; }
                                else
                                { B_v_mech_nuznb = 0; }

                                VTEMP += ((rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_inf.fn_inf +
                                                rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_win.fn_win +
                                                rq_Ih_b_a[m].Q_b_nutz.H_V.H_V_z.fn_z_ZUL +
                                                B_v_mech_nutz
                                                ) *
                                                rq_Ih_b_a.t_x_nutz[m]) +
                                                ((rq_Ih_b_a[m].Q_b_we.H_V.H_V_inf.fn_inf +
                                                rq_Ih_b_a[m].Q_b_we.H_V.H_V_win.fn_win +
                                                rq_Ih_b_a[m].Q_b_we.H_V.H_V_z.fn_z_ZUL +
                                                B_v_mech_nuznb) * rq_Ih_b_a.t_x_we[m]);
                            }
                            // Cooling sinks, sources and internal allocations use the same
                            // groupings and monthly weights as the heating balance.
                            theZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_nutz[m])
                                + (rq_Ih_b_a[m].Q_b_we.Q_sink.Q_T.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_sink.Q_V.fValue * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.CoolingDemandPerYear.OtherSinks += ((rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_I_sink.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_sink.Q_S.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_sink.fdelta_Q_C_sink)
                                * zone.ResultsParameterZone.d_nutz[m]) +
                                ((rq_Ih_b_a[m].Q_b_we.Q_sink.Q_I_sink.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_sink.Q_S.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_sink.fdelta_Q_C_sink) * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.SolarSources += (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_S.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.InternalSources +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fValue * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.OtherSources +=
                                ((rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_V.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_T.fValue +
                                rq_Ih_b_a[m].Q_b_nutz.fdelta_Q_C_b) * zone.ResultsParameterZone.d_nutz[m]) +
                                ((rq_Ih_b_a[m].Q_b_we.Q_source.Q_V.fValue +
                                rq_Ih_b_a[m].Q_b_we.Q_source.Q_T.fValue +
                                rq_Ih_b_a[m].Q_b_we.fdelta_Q_C_b) * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_w * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating +=
                                (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_nutz[m]) +
                                (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.Q_I_source_h.fQ_I_h * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting +=
                                    (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_nutz[m]) +
                                    (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_L * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices +=
                                    ((rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_fac + rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_p)
                                            * zone.ResultsParameterZone.d_nutz[m]) +
                                    ((rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_fac + rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_p)
                                            * zone.ResultsParameterZone.d_we[m]);
                            theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others +=
                                    (rq_Ih_b_a[m].Q_b_nutz.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_nutz[m]) +
                                    (rq_Ih_b_a[m].Q_b_we.Q_source.Q_I_source.fQ_I_source_goods * zone.ResultsParameterZone.d_we[m]);

                            theZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod +=
                                rq_Ih_b_a[m].Q_b_nutz.fValue * zone.ResultsParameterZone.d_nutz[m];

                            theZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod +=
                                rq_Ih_b_a[m].Q_b_we.fValue * zone.ResultsParameterZone.d_we[m];
                        }
                        // Period length and means follow the heating formulas, here using the
                        // cooling hours and the annual t_x.fValue of Q_c_b_a.
                        theZone.ThermalDemand.CoolingPeriod.LenghtOfPeriod = (int)(heatingHour / 24f);
                        theZone.ThermalDemand.CoolingPeriod.MeanInternalTemperature = thetTEMP / rq_Ih_b_a.t_x.fValue;
                        theZone.ThermalDemand.CoolingPeriod.MeanTotalAirChangeInPeriod = VTEMP / rq_Ih_b_a.t_x.fValue;
                        // As for heating, Amount is the annual total times divArea, and all
                        // accumulated values are converted to per unit area.
                        theZone.ThermalDemand.CoolingDemandPerYear.Amount = zone.P2Results.Q_c_b_a.fValue * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks = theZone.ThermalDemand.CoolingDemandPerYear.TransmissionSinks * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks = theZone.ThermalDemand.CoolingDemandPerYear.VentilationSinks * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.OtherSinks = theZone.ThermalDemand.CoolingDemandPerYear.OtherSinks * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.SolarSources = theZone.ThermalDemand.CoolingDemandPerYear.SolarSources * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.InternalSources = theZone.ThermalDemand.CoolingDemandPerYear.InternalSources * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.OtherSources = theZone.ThermalDemand.CoolingDemandPerYear.OtherSources * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod = theZone.ThermalDemand.CoolingDemandPerYear.AmountPerUsagePeriod * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod = theZone.ThermalDemand.CoolingDemandPerYear.AmountPerNonUsagePeriod * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW = theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.DHW * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating = theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Heating * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting = theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Lighting * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others = theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.Others * divArea;
                        theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices = theZone.ThermalDemand.CoolingDemandPerYear.AllocationToInternalSources.PersonsAndDevices * divArea;

                        // The cooling load uses fQdot_c_max_res from the cooling peak record,
                        // scaled to per area the same way as the heating load.
                        theZone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = zone.P2Results.Qdot_c_max.fQdot_c_max_res;
                        theZone.ThermalDemand.CoolingDemandPerYear.ThermalLoad.LoadPerArea = zone.P2Results.Qdot_c_max.fQdot_c_max_res * divArea * 1000f;
                        try
                        {
                            // The cooling factor is 1 minus demand over all sources: a demand of
                            // 20 against sources of 80 gives 0.75. A demand larger than the
                            // sources makes it negative, and it is then set to 0.
                            theZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 1 - theZone.ThermalDemand.CoolingDemandPerYear.Amount /
                            (theZone.ThermalDemand.CoolingDemandPerYear.SolarSources + theZone.ThermalDemand.CoolingDemandPerYear.InternalSources + theZone.ThermalDemand.CoolingDemandPerYear.OtherSources);
                        }
                        catch { }
                        if (theZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor < 0)
                            theZone.ThermalDemand.CoolingDemandPerYear.ExternalUtilizationFactor = 0;
                    }
                    // The containers for the energy results are created here. DeliveredEnergy,
                    // PrimaryEnergy and CO2 are kept across all energy sources below.
                    theZone.EnergyResults = new EnergyResults()
                    {
                        EnergyNeed = new EnergyResult()
                        {
                            Absolute = new EnergyResultWithShareAndEnergyCarriers() 
                        },
                        DeliveredEnergy = new DeliveredEnergy(),
                        PrimaryEnergy = new EnergyResultConversionAggregates(),
                        CO2 = new EnergyResultConversionAggregates()
                    };
                    // These locals point at the target containers for the current energy source
                    // and are reset for every source, so no target carries over from the previous
                    // entry.
                    EnergyResultWithShareAndEnergyCarriers energyResultsWithShares1 = null;
                    EnergyResultConversionAndEnergyCarriers energyResultConversionAndEnergyCarriers = null;
                    EnergyResultConversionAndEnergyCarriers energyResultConversionAndEnergyCarriers1 = null;
                    P1EnergySource inType = null;
                    float conversionFactorFromFinalEnergyToPrimary = 0;
                    float fCo2 = 0;
                    // The energy need container is filled by passing zone.NetEnergy to
                    // MapEnergyNeed.
                    MapEnergyNeed(theZone.EnergyResults.EnergyNeed.Absolute, zone.NetEnergy);
                        // The raw by-source list gets one mapped EnergySource for each
                        // final-energy entry, in dictionary order, before any delivered, primary
                        // or CO2 totals are built.
                        theZone.EnergyResults.RawEnergyResultsBySource = new RawEnergyResultsBySource() { EnergySource = new List <EnergySource>()};
                    foreach (var item in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                        theZone.EnergyResults.RawEnergyResultsBySource.EnergySource.Add(BuildingFealMapper.MapEnergySource(item,zone,rawData));

                    foreach (var item in zone.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                    {
                        energyResultsWithShares1 = null;
                        energyResultConversionAndEnergyCarriers = null;
                        energyResultConversionAndEnergyCarriers1 = null;
                        // These defaults hold only until the lookup below; every entry with a
                        // source definition gets its factors from one of the two branches.
                        conversionFactorFromFinalEnergyToPrimary = 1;
                        fCo2 = 1;

                        // The source definition is looked up by ID. When none is found, the entry
                        // adds nothing to the delivered, primary and CO2 totals, though it still
                        // appears in the raw by-source list.
                        inType = rawData.GetEnergySource(item.strEnergySourceID);

                        if (inType != null)
                        {
                            // The source's conversion factors are used only when results are not
                            // shown on the lower calorific basis and ff_HS_HI exceeds 0.01.
                            // Otherwise a primary factor of 1 and a CO2 factor of 0 are passed.
                            if (!zone.FinalEnergyHs.bShowFinalEnergyBasedOnLowerCalorficValue && item.ff_HS_HI > 0.01)
                            {
                                conversionFactorFromFinalEnergyToPrimary = inType.GetConversionFactorFromFinalEnergyToPrimaryOnlyRenewable();
                                fCo2 = inType.GetConversionFactorFromFinalEnergyToCO2();
                            }
                            else
                            {
                                conversionFactorFromFinalEnergyToPrimary = 1;
                                fCo2 = 0;
                            }
                            // Incoming sources are split by category into electrical demand or
                            // other sources. Produced sources are split by whether the source
                            // object ID contains "Electrical", into produced electricity or
                            // produced and used thermal energy. Types other than In and Produced
                            // are not added anywhere.
                            switch (item.enTypeOfEnergySource)
                            {
                                case TypeOfEnergySource.In:
                                    if (inType.enCategory==CategoryEnergySource.Electrical)
                                    {
                                        energyResultsWithShares1 = theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute;
                                        energyResultConversionAndEnergyCarriers = theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute;
                                        energyResultConversionAndEnergyCarriers1 = theZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute;

                                        // AddDeliveredEnergy receives the delivered bucket and its
                                        // ByEnergyCarrier with a factor of 1. AddConvertedEnergy
                                        // receives the primary and CO2 buckets with the two
                                        // factors. The same pattern repeats in all four branches.
                                        energyResultsWithShares = BuildingFealMapper.AddDeliveredEnergy(energyResultsWithShares1.ByEnergyCarrier,energyResultsWithShares1,
                                    item, 1);
                                        BuildingFealMapper.AddConvertedEnergy(energyResultConversionAndEnergyCarriers.ByEnergyCarrier,
                                                  energyResultConversionAndEnergyCarriers,
                                                  energyResultConversionAndEnergyCarriers1.ByEnergyCarrier, energyResultConversionAndEnergyCarriers1,
                                                  item, conversionFactorFromFinalEnergyToPrimary, fCo2);
                                        
                                    }
                                    else
                                    {
                                        energyResultsWithShares1 = theZone.EnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                                        energyResultConversionAndEnergyCarriers = theZone.EnergyResults.PrimaryEnergy.OtherEnergySources.Absolute;
                                        energyResultConversionAndEnergyCarriers1 = theZone.EnergyResults.CO2.OtherEnergySources.Absolute;
                                      
                                        energyResultsWithShares = BuildingFealMapper.AddDeliveredEnergy(energyResultsWithShares1.ByEnergyCarrier,energyResultsWithShares1,
                                    item, 1);
                                        BuildingFealMapper.AddConvertedEnergy(energyResultConversionAndEnergyCarriers.ByEnergyCarrier, energyResultConversionAndEnergyCarriers,
                                                  energyResultConversionAndEnergyCarriers1.ByEnergyCarrier, energyResultConversionAndEnergyCarriers1,
                                                  item, conversionFactorFromFinalEnergyToPrimary, fCo2);
                                    }
                                    break;
                                case TypeOfEnergySource.Produced:
                                    if (inType.strObjectID.Contains("Electrical"))
                                {
                                        energyResultsWithShares1 = theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute;
                                        energyResultConversionAndEnergyCarriers = theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute;
                                        energyResultConversionAndEnergyCarriers1 = theZone.EnergyResults.CO2.ElectricalEnergyProduced.Absolute;

                                        energyResultsWithShares = BuildingFealMapper.AddDeliveredEnergy(energyResultsWithShares1.ByEnergyCarrier,energyResultsWithShares1,
                                    item, 1);
                                        BuildingFealMapper.AddConvertedEnergy(energyResultConversionAndEnergyCarriers.ByEnergyCarrier, energyResultConversionAndEnergyCarriers,
                                                  energyResultConversionAndEnergyCarriers1.ByEnergyCarrier, energyResultConversionAndEnergyCarriers1,
                                                  item, conversionFactorFromFinalEnergyToPrimary, fCo2);
                                }
                                else
                                {
                                        energyResultsWithShares1 = theZone.EnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                        energyResultConversionAndEnergyCarriers = theZone.EnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute;
                                        energyResultConversionAndEnergyCarriers1 = theZone.EnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute;

                                        energyResultsWithShares = BuildingFealMapper.AddDeliveredEnergy(energyResultsWithShares1.ByEnergyCarrier,energyResultsWithShares1,
                                    item, 1);
                                        BuildingFealMapper.AddConvertedEnergy(energyResultConversionAndEnergyCarriers.ByEnergyCarrier, energyResultConversionAndEnergyCarriers,
                                                  energyResultConversionAndEnergyCarriers1.ByEnergyCarrier, energyResultConversionAndEnergyCarriers1,
                                                  item, conversionFactorFromFinalEnergyToPrimary, fCo2);
                                    }
                                    break;
                            }
                        }
                    }







            // Used-produced electricity is the demand minus the incoming-electricity result when
            // that object exists, otherwise the demand alone; a demand of 40 with
            // ElectricalEnergyIn at 15 gives 25. The primary energy and CO2 versions repeat this
            // for both their DeliveredEnergy and PrimaryEnergyOrCO2 parts.
            theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total = 
                            theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total
                            - (theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyIn != null ? theZone.EnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total : 0);
                    // Unlike the delivered version, the primary and CO2 used-produced results are
                    // created here before the differences are written into them.
                    theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultConversion() { Absolute = new EnergyResultConversionAndEnergyCarriers()};
                    theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                        theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                        - (theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? 
                    theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);
                    theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                        theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                        - (theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? theZone.EnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);
                    
					theZone.EnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultConversion() { Absolute = new EnergyResultConversionAndEnergyCarriers() };
                    theZone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                        theZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                        - (theZone.EnergyResults.CO2.ElectricalEnergyIn != null ? theZone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0);

                    
                    theZone.EnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                        theZone.EnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                        - (theZone.EnergyResults.CO2.ElectricalEnergyIn != null ? theZone.EnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0);


                    //Sums
                    BuildingFealMapper.SumWithoutAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);
                    BuildingFealMapper.SumOnlyAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);
                    BuildingFealMapper.SumIncludingAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.FinalEnergyHs.NonRenewableFinalEnergy);

                    // The same three sums are formed from the total final energy for the
                    // including-environmental delivered totals, and below from the non-renewable
                    // primary energy. The non-renewable final energy above feeds the
                    // without-environmental delivered totals.
                    BuildingFealMapper.SumWithoutAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);
                    BuildingFealMapper.SumOnlyAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);
                    BuildingFealMapper.SumIncludingAux(theZone.Name, theZone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, zone.FinalEnergyHs.TotalFinalEnergy);

                    BuildingFealMapper.SumWithoutAux(theZone.Name, theZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.PrimaryEnergyNonRenewable);
                    BuildingFealMapper.SumOnlyAux(theZone.Name, theZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.PrimaryEnergyNonRenewable);
                    BuildingFealMapper.SumIncludingAux(theZone.Name, theZone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.PrimaryEnergyNonRenewable);
                }
            }


            // After all zones are merged, raw elements are renumbered per prefix in list order, so
            // each prefix counts from 1 on its own. Example: prefixes A, B, A get the indexes 1,
            // 1, 2.
            var aCounts = new Dictionary<string, int>();

            foreach (var element in dataModel.BuildingFabric.RawElements.OpaqueElements)
            {
                var enumAsString = element.Prefix;
                var enumValue = enumAsString.ToString();
                if (aCounts.ContainsKey(enumValue))
                {
                    element.Index = ++aCounts[enumValue];
                }
                else
                {
                    // The assignment inside the call sets the element's index to 1 and stores that
                    // count for its prefix.
                    aCounts.Add(enumValue, element.Index = 1);
                }
            }


            //Raw Transparent
            aCounts = new Dictionary<string, int>();
            // Transparent raw elements use a separate counter, so their numbering does not
            // continue from the opaque one.
            foreach (var element in dataModel.BuildingFabric.RawElements.TransparentElements)
            {
                var enumAsString = element.Prefix;
                var enumValue = enumAsString.ToString();
                if (aCounts.ContainsKey(enumValue))
                {
                    element.Index = ++aCounts[enumValue];
                }
                else
                {
                    aCounts.Add(enumValue, element.Index = 1);
                }
            }

            // Zones are ordered by name and renumbered from 1 in that order, replacing the
            // provisional indexes from the zone loop. OrderBy is stable, so zones with equal names
            // keep their raw order.
            dataModel.Zones = aZones.OrderBy(el => el.Name).ToList();
            zoneIndex = 1;
            foreach (var item in dataModel.Zones)
            {
                item.Prefix = enumCodePrefix.Z;
                item.Index = zoneIndex++;

                // Each zone element takes the index of the raw element with the same objectID,
                // following the renumbering above; an element with no raw match gets 0.
                foreach (var aelement in item.BuildingFabric.OpaqueElements)
                {
                    var element =
                        dataModel.BuildingFabric.RawElements.OpaqueElements
                        .Where(el => aelement.objectID == el.objectID).FirstOrDefault();
                    aelement.Index = element?.Index ?? 0;
                }

                //transparent
                foreach (var aelement in item.BuildingFabric.TransparentElements)
                {
                    var element =
                        dataModel.BuildingFabric.RawElements.TransparentElements
                        .Where(el => aelement.objectID == el.objectID).FirstOrDefault();
                    aelement.Index = element?.Index ?? 0;
                }

            }

            // When both residential and non-residential zones were found, the two flags are
            // replaced by the mixed flag, so at most one of the three ends up true.
            if (dataModel.Utilization.TypeOfBuildingUse.Residential && dataModel.Utilization.TypeOfBuildingUse.NonResidential)
            {
                dataModel.Utilization.TypeOfBuildingUse.MixedResidentialAndNonResidentialPart = true;
                dataModel.Utilization.TypeOfBuildingUse.Residential = false;
                dataModel.Utilization.TypeOfBuildingUse.NonResidential = false;
            }

        }
    }
}
