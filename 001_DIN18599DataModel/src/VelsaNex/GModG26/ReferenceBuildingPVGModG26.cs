/*
 * Derives the heating, hot water, cooling and ventilation systems of a reference building from the
 * zones and systems of a source building, and writes them into the reference building's model.
 * CalculateGModG is the entry point. GatherBuildingInfo first classifies the source zones into
 * flags, zone ID lists and area totals on a shared BuildingCategoryGModG26 object.
 * ClearReferenceBuilding then strips the reference building's existing units, circuits, relations
 * and emissions, and the Add methods rebuild them from that classification. Units and circuits are
 * linked only through UnitCircuitInterrelation, using name IDs that GetGenerationUnitNameID builds
 * from a common text and two flags. The call order therefore matters: classification before
 * clearing, units before the circuits and generators that look them up by ID. The non-residential
 * path also adjusts the AC units, air circuits and AC water circuits that survive the clearing.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using BeldeRen;
using System;
using System.Collections.Generic;
using System.Linq;

namespace VelsaNex.GModG26
{
	/// <summary>
	/// Holds the two buildings and the classification for one CalculateGModG run; every Add method
	/// reads m_stBuildingCategory, so GatherBuildingInfo must have run on the same instance
	/// beforehand.
	/// </summary>
	[System.Runtime.InteropServices.ComVisible(false)]
    internal class ReferenceBuildingPVGModG26
    {
        /// <summary>
        /// Target model: every New, Delete and relation call in this class acts on this building.
        /// </summary>
        private DIN18599Building m_referenceBuilding;

        /// <summary>
        /// Read-only input: zone results, heat-water and DHW circuits and the EnEV geometry input
        /// are taken from here and never written.
        /// </summary>
        private DIN18599Building m_SourceBuilding;

        /// <summary>
        /// Rebuilt from scratch by every GatherBuildingInfo call, so flags and zone lists from an
        /// earlier building cannot leak into the next run.
        /// </summary>
        internal BuildingCategoryGModG26 m_stBuildingCategory;

        /// <summary>
        /// Used only by RunErrorCheck to raise error events; when its theEvents member is null,
        /// geometry errors are silently dropped.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// Only the additional interfaces are kept; the buildings are supplied later through
        /// CalculateGModG.
        /// </summary>
        public ReferenceBuildingPVGModG26(CalculatorsInterfaces calculatorsInterfaces, AdditionalInterfaces additionalInterfaces)
        {
             theAdditionalInterfaces=additionalInterfaces;
        }

        /// <summary>
        /// Both buildings are stored in fields before anything else because every later step reads
        /// them from there instead of taking parameters.
        /// </summary>
        internal void CalculateGModG(DIN18599Building buildRefNEW, DIN18599Building buildSourceNEW)
        {
            m_SourceBuilding = buildSourceNEW;
            m_referenceBuilding = buildRefNEW;
            // Must come before ClearReferenceBuilding, which reads m_bHasAirHeating and
            // m_bHasAirCooling to decide whether the AC water circuits are kept.
            GatherBuildingInfo();
            // After clearing, the reference building holds none of the heating, DHW, cooling or
            // ventilation units and circuits generated by an earlier run, so the Add steps below
            // start from an empty system set.
            ClearReferenceBuilding();
            // Heating units must exist before AddHeatingCircuits runs, because the circuits are
            // related to units by the generated name ID, not by object reference.
            AddHeatingUnits();
            // Runs after AddHeatingUnits because AddDHWGeneratorDistrict looks up the heating
            // generators by name ID to set LinkedGenerator.
            AddDHWUnits();
            AddHeatingCircuits();
            AddDHWCircuits();

            // A building with both residential and non-residential zones sets both flags, so both
            // blocks below run in the same call.
            if (m_stBuildingCategory.m_bNonResidentialBuilding)
            {
                // Cold units come first because AddColdWaterCircuit and
                // AssignColdWaterForACCircuits relate circuits to them by name ID.
                AddColdUnits();
                AddColdWaterCircuit();
                AdjustACUnits();
                AdjustAirCircuits();
                // This runs after AddHeatingUnits, which creates the non-residential central heating unit
                // that the AC heat water circuits are related to by name.
                AssignHeatWaterForACCircuits();
                AssignColdWaterForACCircuits();
            }
            if (m_stBuildingCategory.m_bResidentialBuilding)
            {
                AddVentilationUnit();
                AddVentilationCircuit();
            }
        }

        /// <summary>
        /// Scans each source zone once and sorts it by use, heating type, room height and DHW
        /// demand into the category flags and ID lists that decide which systems are generated.
        /// </summary>
        internal void GatherBuildingInfo()
        {
            // A fresh object resets all flags, lists and the justified hall height for this source
            // building.
            m_stBuildingCategory = new BuildingCategoryGModG26();

            // Heated net floor area of residential zones; it is compared with 500 below.
            float fA_N_R = 0;
            // Floor area of non-residential zones cooled by a static system; it is compared with
            // 5000 below.
            float fA_N_NR = 0;
            // fA_NGF and fP_LTG_NGF accumulate area and area times height of non-residential zones
            // taller than 4 m, for the area-weighted hall height.
            float fA_NGF = 0;
            float fP_LTG_NGF = 0;
            foreach (P0Zone zone in m_SourceBuilding.Zones.Values)
            {
                // Every zone sets exactly one of the two building flags, so a mixed building ends
                // with both set.
                if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    m_stBuildingCategory.m_bNonResidentialBuilding = true;
                else
                    m_stBuildingCategory.m_bResidentialBuilding = true;
                if (!zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // Unheated residential zones get no heating unit or emissions but can still be
                    // listed for DHW below.
                    if (zone.ResultsParameterZone.IsHeated)
                    {
                        m_stBuildingCategory.m_bHasHeatedZonesRES = true;
                        fA_N_R += zone.ResultsParameterZone.fA_N;
                        m_stBuildingCategory.m_hsHeatedZonesRES.Add(zone.strObjectID);
                    }
                    // Zones with zero or negative DHW demand are skipped, so they receive no DHW
                    // emission.
                    if (zone.ResultsParameterZone.fQ_w_b_d > 0)
                    {
                        m_stBuildingCategory.m_bHasZonesWithDHW_RES = true;
                        m_stBuildingCategory.m_hsDHWZonesRES.Add(zone.strObjectID);
                    }
                }
                else
                {
                    // Only zones heated by a static system are split by height; zones heated only
                    // by air are handled by the m_bHasAirHeating flag further down.
                    if (zone.ResultsParameterZone.IsHeatedByStaticSystem)
                    {
                        //reference room height is either of inpput or measured height of the room.
                        float fh_G_Zone = zone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem < -0.01f ? (float)zone.Geometry.fh_G : zone.InputForEnEV.fRoomHeightToDetermineReferenceHeatingSystem;
                        // Exactly 4 m still counts as the lower group.
                        if (fh_G_Zone <= 4)
                        {
                            m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m = true;
                            m_stBuildingCategory.m_hsHeatedZonesNonRes_LowerThan4m.Add(zone.strObjectID);
                        }
                        else
                        {
                            m_stBuildingCategory.m_bHasHeatedZonesNonRes_HigherThan4m = true;
                            m_stBuildingCategory.m_hsHeatedZonesNonRes_HigherThan4m.Add(zone.strObjectID);
                            fA_NGF += zone.ResultsParameterZone.fA_NGF;
                            // Example: zones of 100 m² at 6 m and 300 m² at 8 m give fA_NGF 400
                            // and fP_LTG_NGF 600 + 2400 = 3000, so the justified height becomes
                            // 7.5 m.
                            fP_LTG_NGF += zone.ResultsParameterZone.fA_NGF * fh_G_Zone;
                        }
                    }
                    if (zone.ResultsParameterZone.fQ_w_b_d > 0)
                    {
                        // The 0.2 threshold is strict: a demand of 0.25 goes to the greater list,
                        // while exactly 0.2 goes to the smaller list and later to a decentral
                        // electric generator.
                        if (zone.ResultsParameterZone.fQ_w_b_d > 0.2f)
                        {
                            m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_GreaterThan02kWh = true;
                            m_stBuildingCategory.m_hsDHWZonesNonRes_GreaterThan02kWh.Add(zone.strObjectID);
                        }
                        else
                        {
                            m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_SmallerThan02kWh = true;
                            m_stBuildingCategory.m_hsDHWZonesNonRes_SmallerThan02kWh.Add(zone.strObjectID);
                        }
                    }
                    if (zone.ResultsParameterZone.IsHeatedByACSystem)
                        m_stBuildingCategory.m_bHasAirHeating = true;
                    // Static cooling both marks the building for a cold-water circuit and lists
                    // the zone for its emissions in AddColdWaterCircuit.
                    if (zone.ResultsParameterZone.IsCooledByStaticSystem)
                    {
                        // The area added here is the zone's fA_NGF, not fA_N.
                        fA_N_NR += zone.ResultsParameterZone.fA_NGF;
                        m_stBuildingCategory.m_bHasACUnit = true;
                        m_stBuildingCategory.m_hsACZones.Add(zone.strObjectID);
                    }
                    if (zone.ResultsParameterZone.IsCooledByACSystem)
                        m_stBuildingCategory.m_bHasAirCooling = true;
                }
            }
            // Both comparisons are strict, so exactly 500 m² or exactly 5000 m² counts as not
            // above the limit.
            m_stBuildingCategory.m_bIs_A_N_above_500 = fA_N_R > 500;
            m_stBuildingCategory.m_bIs_A_N_NR_above_5000 = fA_N_NR > 5000;
            // The guard prevents a division by zero; without tall zones the justified height is
            // not assigned here and keeps whatever value the category object starts with.
            if (fA_NGF > 0)
                m_stBuildingCategory.m_fH_G_justified = fP_LTG_NGF / fA_NGF;

            // Network type and building group are only needed by AddHeatDistribution for the
            // under-4 m non-residential circuit, so they are only derived when such zones exist.
            if (m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m)
            {
                Dictionary<short, float> dicBuildingGroup = new Dictionary<short, float>();
                Dictionary<short, float> dicHeatNetworkType = new Dictionary<short, float>();
                // All heat-water circuits of the source building are weighed, including those that
                // serve residential zones.
                foreach (P5HeatWaterCircuit circuit in m_SourceBuilding.CircuitHeatWater.Values)
                {
                    foreach (P5HeatDistribution dist in circuit.Distributions)
                    {
                        if (!dicBuildingGroup.ContainsKey(dist.enumBuildingGroup))
                            dicBuildingGroup.Add(dist.enumBuildingGroup, 0);
                        // Each distribution adds the whole circuit's annual fQ_h.b, so a circuit
                        // with two distributions counts twice for its group.
                        dicBuildingGroup[dist.enumBuildingGroup] += circuit.ResultsEnergy.Annual.fQ_h.b;

                        if (!dicHeatNetworkType.ContainsKey(dist.enumNetworkTypeHeating))
                            dicHeatNetworkType.Add(dist.enumNetworkTypeHeating, 0);
                        dicHeatNetworkType[dist.enumNetworkTypeHeating] += circuit.ResultsEnergy.Annual.fQ_h.b;
                    }
                }
                // Aggregate keeps the key with the largest summed value; on a tie the comparison
                // keeps the later pair in enumeration order. Example: group 1 with 1000 and group
                // 2 with 400 yields group 1. With no distributions at all the value falls back to
                // 0.
                short sBuildingGroup = dicBuildingGroup.Count > 0 ? dicBuildingGroup.Aggregate((r1, r2) => r1.Value > r2.Value ? r1 : r2).Key : (short)0;
                short sHeatNetworkType = dicHeatNetworkType.Count > 0 ? dicHeatNetworkType.Aggregate((r1, r2) => r1.Value > r2.Value ? r1 : r2).Key : (short)0;

                // An explicit choice in the source building's EnEV input overrides the value
                // derived from the heating demand.
                if (m_SourceBuilding.InputEnEV.bSetNetTypeForHeatingDistributionInReferenceBuilding)
                    m_stBuildingCategory.m_enHeatNetworkType = (DIN18599DataModel.DIN18599Enumerations.P58Enums.HdNetTypeHeating)m_SourceBuilding.InputEnEV.enumNetTypeForHeatingDistributionInReferenceBuilding;
                else
                    m_stBuildingCategory.m_enHeatNetworkType = (DIN18599DataModel.DIN18599Enumerations.P58Enums.HdNetTypeHeating)sHeatNetworkType;
                // The building group follows the same rule: the input setting wins, otherwise the
                // group with the largest summed demand is used.
                if (m_SourceBuilding.InputEnEV.bSetBuildingGroupForHeatingDistributionInReferenceBuilding)
                    m_stBuildingCategory.m_enBuildingGroupRef = (DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup)m_SourceBuilding.InputEnEV.enumBuildingGroupForHeatingDistributionInReferenceBuilding;
                else
                    m_stBuildingCategory.m_enBuildingGroupRef = (DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup)sBuildingGroup;
            }

            // The geometry checked here belongs to the reference building, while
            // AssignSupplyGeometryToUnitHeat and AssignSupplyGeometryToUnitDHW copy the geometry from the source
            // building's input.
            RunErrorCheck(m_referenceBuilding.InputEnEV.GeometryHeatSupply, m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m, "Heizung");
            // Each check only fires when its flag shows that a unit of that kind will be
            // generated.
            RunErrorCheck(m_referenceBuilding.InputEnEV.GeometryDHWSupply, m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_GreaterThan02kWh, "Warmwasser");
            RunErrorCheck(m_referenceBuilding.InputEnEV.GeometryHeatSupplyResidential, m_stBuildingCategory.m_bHasHeatedZonesRES, "Heizung Wohngebäude");
            RunErrorCheck(m_referenceBuilding.InputEnEV.GeometryDHWSupplyResidential, m_stBuildingCategory.m_bHasZonesWithDHW_RES, "Warmwasser Wohngebäude");
        }

        /// <summary>
        /// Relations are deleted while the unit collections are still filled, because their object
        /// IDs are read from those collections; once the units are deleted, the IDs can no longer
        /// be enumerated.
        /// </summary>
        internal void ClearReferenceBuilding()
        {
            //delete all relations
            foreach (P58GenerationUnit unit in m_referenceBuilding.UnitHeating.Values)
                m_referenceBuilding.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(unit.strObjectID);
            foreach (P58GenerationUnit unit in m_referenceBuilding.UnitDHW.Values)
                m_referenceBuilding.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(unit.strObjectID);
            //delete all units
            m_referenceBuilding.DeleteAllUnitsHeating();
            // DHW and ventilation units go as well; ventilation relations are not removed here
            // unit by unit.
            m_referenceBuilding.DeleteAllUnitsDHW();
            m_referenceBuilding.DeleteAllUnitsRV();
            //delete all circuits
            m_referenceBuilding.DeleteAllCircuitsHeatWaterForRV();
            // Heat-water circuits for ventilation, heating, DHW and chillers are always removed
            // and, where needed, rebuilt by the Add methods.
            m_referenceBuilding.DeleteAllCircuitsHeatWater();
            m_referenceBuilding.DeleteAllCircuitsDHW();
            m_referenceBuilding.DeleteAllCircuitsHeatWaterForChiller();
            // With air heating present, the AC heat-water circuits are kept so
            // AssignHeatWaterForACCircuits can reconnect them to the new heating unit.
            if (!m_stBuildingCategory.m_bHasAirHeating)
                m_referenceBuilding.DeleteAllCircuitsHeatWaterForAC();
            //delete emissions
            foreach (P0Zone zone in m_referenceBuilding.Zones.Values)
            {
                // Zone links to emissions are cleared so the zones reference only the emissions
                // created in this run.
                zone.alLinkedEmissionsDHW.Clear();
                zone.alLinkedEmissionsHeating.Clear();
            }

            //delete all units
            foreach (P7ColdGenerationUnit unit in m_referenceBuilding.UnitCooling.Values)
                m_referenceBuilding.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(unit.strObjectID);
            // Cold unit relations were removed in the loop just before, for the same reason as for
            // heating units.
            m_referenceBuilding.DeleteAllUnitsCooling();
            //delete all circuits
            m_referenceBuilding.DeleteAllCircuitsColdWater();
            // AC cold-water circuits survive only with air cooling, matching
            // AssignColdWaterForACCircuits, which relates them to a new cold unit.
            if (!m_stBuildingCategory.m_bHasAirCooling)
                m_referenceBuilding.DeleteAllCircuitsColdWaterForAC();

            // AC units themselves are kept, since AdjustACUnits modifies them, but all their
            // circuit relations are cut.
            foreach (P7ACSystemUnit acUnit in m_referenceBuilding.UnitAC.Values)
            {
                // Relations are read into an array first, so deleting them inside the loop does
                // not change the sequence being enumerated; a null result means no relations and
                // is skipped.
                P0CircuitHVAC[] relations = m_referenceBuilding.UnitCircuitInterrelation.GetAllRelationsOfUnit(acUnit.strObjectID);
                if (relations != null)
                {
                    foreach (P0CircuitHVAC circuit in relations)
                        m_referenceBuilding.UnitCircuitInterrelation.DeleteRelation(acUnit.strObjectID, circuit.strObjectID);
                }
            }
            // Renewable generators are removed through the collection's Clear rather than a
            // DeleteAll method.
            m_referenceBuilding.DeleteAllCircuitsCoolingRV();
            //delete  renewables
            m_referenceBuilding.UnitRenewable.Generators.Clear();
        }


        /// <summary>
        /// Each of the four cases creates one unit and its generator. The last case uses the same
        /// flags as the under-4 m case, so it yields the same name ID; the !LowerThan4m guard keeps
        /// both from running together. That unit exists so the AC heat-water circuits have a
        /// heating unit to be related to.
        /// </summary>
        internal void AddHeatingUnits()
        {
            if (m_stBuildingCategory.m_bHasHeatedZonesRES)
            {
                // declgenType true with isRes true yields the ID ending "_Residential_Central".
                P5HeatGenerationUnit heatGenerationUnit = AddSingleHeatUnit(declgenType: true, isRes: true);
                AddSingleHeatGenerator(heatGenerationUnit, declgenType: true, isRes: true);
            }
            if (m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m)
            {
                P5HeatGenerationUnit heatGenerationUnit = AddSingleHeatUnit(declgenType: false, isRes: true);
                AddSingleHeatGenerator(heatGenerationUnit, declgenType: false, isRes: true);
            }
            if (m_stBuildingCategory.m_bHasHeatedZonesNonRes_HigherThan4m)
            {
                // Flags false and false yield the ID ending "_NonResidential_Decentral", and
                // AddSingleHeatGenerator gives this unit a hall generator instead of a district
                // generator.
                P5HeatGenerationUnit heatGenerationUnit = AddSingleHeatUnit(declgenType: false, isRes: false);
                AddSingleHeatGenerator(heatGenerationUnit, declgenType: false, isRes: false);
            }
            if (!m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m && m_stBuildingCategory.m_bHasAirHeating)
            {
                P5HeatGenerationUnit heatGenerationUnit = AddSingleHeatUnit(declgenType: false, isRes: true);
                AddSingleHeatGenerator(heatGenerationUnit, declgenType: false, isRes: true);
            }
        }

        /// <summary>
        /// The declgenType value is passed as the isRes argument of AssignSupplyGeometryToUnitHeat, so only
        /// the residential case takes the residential supply geometry.
        /// </summary>
        private P5HeatGenerationUnit AddSingleHeatUnit(bool declgenType, bool isRes)
        {
            string generationUnitNameID = GetGenerationUnitNameID("HeatingUnit", declgenType, isRes);
            string obnameKlarName = GetGenerationUnitKlarName("HeatingUnit", declgenType, isRes);
            P5HeatGenerationUnit heatGenerationUnit = m_referenceBuilding.NewUnitHeating(generationUnitNameID, obnameKlarName);
            AssignSupplyGeometryToUnitHeat(heatGenerationUnit, declgenType);
            return heatGenerationUnit;
        }

        /// <summary>
        /// Only the combination declgenType false and isRes false, the over-4 m case, takes the
        /// hall branch; the other three combinations get a district generator.
        /// </summary>
        private void AddSingleHeatGenerator(P5HeatGenerationUnit heatGenerationUnit, bool declgenType, bool isRes)
        {
            if (isRes || declgenType)
                AddHeatGeneratorsPerUnit(heatGenerationUnit, declgenType, isRes);
            else
                AddHeatGeneratorPerUnitCurtainHall(heatGenerationUnit, declgenType, isRes);
        }

        /// <summary>
        /// Creates a generator type in the building catalogue and a generator component in the
        /// unit, and ties them by strGeneratorID, which is how the component finds its type.
        /// </summary>
        private void AddHeatGeneratorsPerUnit(P5HeatGenerationUnit heatGenUnit, bool declgenType, bool isRes)
        {
            P58HeatGeneratorDistrict generatorType = m_referenceBuilding.NewHeatGeneratorDistrict(GetGenerationUnitNameID("HeatingGeneratorType", declgenType, isRes), GetGenerationUnitKlarName("Heating Generator Type", declgenType, isRes));
            P58HeatGeneratorDistrictComponent heatGenerator = heatGenUnit.NewGeneratorDistrict(GetGenerationUnitNameID("HeatingGenerator", declgenType, isRes), GetGenerationUnitKlarName("Heating Generator", declgenType, isRes));
            heatGenerator.strGeneratorID = generatorType.strObjectID;
            // Only the residential unit of a building with at most 500 m² heated residential area
            // takes ambient type 2, with a link to each heated residential zone; every other unit
            // takes ambient type 1 without zone links.
            if (declgenType && !m_stBuildingCategory.m_bIs_A_N_above_500)
            {
                heatGenerator.AmbientTemperature.enumAmbientType = 2;
                m_stBuildingCategory.m_hsHeatedZonesRES.ForEach(s => heatGenerator.AmbientTemperature.NewAmbientZoneLink(s));
            }
            else
            {
                heatGenerator.AmbientTemperature.enumAmbientType = 1;
            }
            // Non-residential units of a building with air heating get 70/55 flow and return,
            // which matches the values set on the AC heat-water circuits; all other units get
            // 55/45.
            if (!declgenType && m_stBuildingCategory.m_bHasAirHeating)
            {
                heatGenerator.ftheta_VA = 70f;
                heatGenerator.ftheta_RA = 55f;
            }
            else
            {
                heatGenerator.ftheta_VA = 55f;
                heatGenerator.ftheta_RA = 45f;
            }
            generatorType.sGeneratorAge = 2026;
            heatGenerator.strEnergySource = "id_TechnologieneutraleReferenzwaermeGModG";
            generatorType.enumStationType = 0;
            generatorType.enumInsulationLevel = 3;
            heatGenerator.bControlInsideStation = false;
        }

        /// <summary>
        /// The isRes argument is not used: both names are built with isCentral false, so with
        /// declgenType false they end "_NonResidential_Decentral", for example
        /// "GModG_HeatingGeneratorTypeHall_NonResidential_Decentral".
        /// </summary>
        private void AddHeatGeneratorPerUnitCurtainHall(P5HeatGenerationUnit heatGenerationUnit, bool declgenType, bool isRes)
        {
            P5HeatGeneratorHallHeatingDecentral generatorType = m_referenceBuilding.NewHeatGeneratorHallDecentral(GetGenerationUnitNameID("HeatingGeneratorTypeHall", declgenType, isCentral: false), GetGenerationUnitKlarName("Heating Generator Type decentral", declgenType, isCentral: false));
            P58HeatGeneratorHallHeatingComponent heatGenerator = heatGenerationUnit.NewGeneratorHallDecentral(GetGenerationUnitNameID("HeatingGeneratorHall", declgenType, isCentral: false), GetGenerationUnitKlarName("Heating Generator decentral", declgenType, isCentral: false));
            heatGenerator.strGeneratorID = generatorType.strObjectID;
            generatorType.enumHallDecentralType = 2;
            generatorType.enumNominalHeatOutput = 1;
            generatorType.enumHallDecentralTypeDetailed = 0;
            heatGenerator.strEnergySource = "id_Biomethane";
        }

        /// <summary>
        /// Creates one circuit per heated zone group; no circuit is made for a unit created only
        /// because of air heating, since that unit serves the AC heat-water circuits.
        /// </summary>
        internal void AddHeatingCircuits()
        {
            if (m_stBuildingCategory.m_bHasHeatedZonesRES)
                AddSingleHeatingCircuitUnit(declgenType: true, isRes: true);
            if (m_stBuildingCategory.m_bHasHeatedZonesNonRes_LowerThan4m)
                AddSingleHeatingCircuitUnit(declgenType: false, isRes: true);
            if (m_stBuildingCategory.m_bHasHeatedZonesNonRes_HigherThan4m)
                AddSingleHeatingCircuitUnit(declgenType: false, isRes: false);
        }

        /// <summary>
        /// The relation is made by the name ID from GetGenerationUnitNameID, so it only works if
        /// AddHeatingUnits created a unit with the same flags.
        /// </summary>
        internal void AddSingleHeatingCircuitUnit(bool declgenType, bool isRes)
        {
            // The circuit ID and the unit ID use the same flags, so the relation added below
            // points at the unit AddHeatingUnits created for this zone group.
            string strHeatCircuitNameID = GetGenerationUnitNameID("HeatCircuit", declgenType, isRes);
            string strHeatCircuitKlarName = GetGenerationUnitKlarName("HeatCircuit", declgenType, isRes);
            string strGenerationUnitNameID = GetGenerationUnitNameID("HeatingUnit", declgenType, isRes);
            P5HeatWaterCircuit heatCircuit = m_referenceBuilding.NewCircuitHeatWater(strHeatCircuitNameID, strHeatCircuitKlarName);
            m_referenceBuilding.UnitCircuitInterrelation.AddRelation(strGenerationUnitNameID, strHeatCircuitNameID);
            // Flow and return temperatures are only set on circuits with isRes true; the over-4 m
            // hall circuit keeps its values as created.
            if (isRes)
            {
                heatCircuit.bLowerTemperatureLevel = false;
                // Uses the same rule as AddHeatGeneratorsPerUnit, so circuit and generator
                // temperatures match: 70/55 for the non-residential circuit with air heating,
                // otherwise 55/45.
                if (!declgenType && m_stBuildingCategory.m_bHasAirHeating)
                {
                    heatCircuit.ftheta_VA = 70f;
                    heatCircuit.ftheta_RA = 55f;
                }
                else
                {
                    heatCircuit.ftheta_VA = 55f;
                    heatCircuit.ftheta_RA = 45f;
                }
            }
            else
            {
                heatCircuit.bLowerTemperatureLevel = false;
            }
            heatCircuit.bAdoptGeometry = true;
            AddHeatEmissions(heatCircuit, declgenType, isRes);
            AddHeatDistribution(heatCircuit, declgenType, isRes);
        }

        /// <summary>
        /// The isRadiator parameter receives declgenType, so it is true only for the residential
        /// circuit. Radiator emissions are made for the residential and under-4 m circuits, and a
        /// hall warm-air emission for the over-4 m circuit. One emission type is shared by all zone
        /// rows of the circuit.
        /// </summary>
        private void AddHeatEmissions(P5HeatWaterCircuit heatingCircuit, bool isRadiator, bool isRes)
        {

            string emissionID;
            if (isRes || isRadiator)
            {
                P5HeatEmissionWaterRadiator emission = m_referenceBuilding.NewHeatEmissionWaterRadiator(GetGenerationUnitNameID("HeatEmissionType_Radiator", isRadiator, isRes), GetGenerationUnitKlarName("HeatEmissionType_Radiator", isRadiator, isRes));
                emissionID = emission.strObjectID;
                // The position value differs between the residential and the non-residential
                // radiator circuit.
                if (isRadiator)
                    emission.enumPositionCircuit = 1;
                else
                    emission.enumPositionCircuit = 3;
                emission.enumControlType = 3;
                emission.bIntermittent = false;
                emission.enumVentilatedRadiator = 0;
                emission.bCertifiedProduct = true;

                // All four counts are set to zero in one chained assignment.
                emission.sNumControls = emission.sNumFans = emission.sNumPumps = emission.sNumUnits = 0;

            }
            else
            {
                P5HeatEmissionHallWarmAirHeating emission = m_referenceBuilding.NewHeatEmissionHallWarmAir(GetGenerationUnitNameID("HeatEmissionType_Hall", isRadiator, isRes), GetGenerationUnitKlarName("HeatEmissionType_Hall", isRadiator, isRes));
                emissionID = emission.strObjectID;
                // Uses the area-weighted height of all over-4 m zones from GatherBuildingInfo
                // rather than each zone's own height.
                emission.fRoomHeight = m_stBuildingCategory.m_fH_G_justified;
                emission.enumHallEmissionType = 0;
                emission.enumAirDistributionType = 0;
                emission.enumPositionAirOutlet = 1;
                emission.enumControlType = 3;
                emission.enumHallEmissionTypeDetailed = 1;
                emission.enumBlowOffTemperature = 0;
                emission.bWithRecirculation = false;
                emission.enumHeatAirEmissionType = 0;
                emission.bHeatingDirect = true;
                emission.enumBurnerType = 1;
                emission.bP_h_ce_aux_Standard = true;
            }

            // The zone list chosen here must match the flags used in AddHeatingUnits, or the emissions
            // would point at zones that belong to another unit.
            List<string> hsZoneIdList = isRadiator ? m_stBuildingCategory.m_hsHeatedZonesRES : isRes ? m_stBuildingCategory.m_hsHeatedZonesNonRes_LowerThan4m : m_stBuildingCategory.m_hsHeatedZonesNonRes_HigherThan4m;
            // One emission row per zone, linked to the shared emission type and to the zone. The
            // IDs come from the source building, so the reference building must contain zones with
            // the same object IDs for GetZone and zone.strName to work.
            foreach (string idZone in hsZoneIdList)
            {
                P0Zone zone = m_referenceBuilding.GetZone(idZone);
                P58EmissionComponent table7Row = heatingCircuit.NewEmissionHeatWater(GetGenerationUnitNameID("HeatEmission" + idZone, isRadiator, isRes), GetGenerationUnitKlarName("HeatEmission for " + zone.strName, isRadiator, isRes));
                table7Row.strEmissionID = emissionID;
                table7Row.strIDLink = zone.strObjectID;
            }
        }

        /// <summary>
        /// Only circuits with isRes true get a distribution with pump and pipes; the over-4 m hall
        /// circuit gets none.
        /// </summary>
        private void AddHeatDistribution(P5HeatWaterCircuit heatingCircuit, bool isRadiator, bool isRes)
        {
            if (!isRes)
                return;
            P5HeatDistribution heatDistribution = heatingCircuit.NewDistribution(GetGenerationUnitNameID("HeatDistribution", isRadiator, isRes), GetGenerationUnitKlarName("HeatDistribution", isRadiator, isRes));
            heatDistribution.enumHydraulicBalance = 2;
            // The residential circuit uses fixed values, while the under-4 m non-residential
            // circuit takes the network type and building group chosen in GatherBuildingInfo.
            if (isRadiator)
            {
                heatDistribution.enumNetworkTypeHeating = 1;
                heatDistribution.enBuildingGroup_design = DIN18599DataModel.DIN18599Enumerations.P0Enums.BuildingGroup.Group1;
            }
            else
            {
                heatDistribution.enumNetworkTypeHeating = (short)m_stBuildingCategory.m_enHeatNetworkType;
                heatDistribution.enBuildingGroup_design = m_stBuildingCategory.m_enBuildingGroupRef;
            }
            heatDistribution.bHasOverflowValveOrEqual = false;
            AddHeatPump(isRadiator, isRes, heatDistribution);
            AddHeatPipes(isRadiator, isRes, heatDistribution);
        }

        /// <summary>
        /// Creates a pump type in the catalogue and a pump component in the distribution, tied by
        /// strPumpID, with fixed settings. AssignHeatWaterForACCircuits applies the same control,
        /// balance and EEI values to existing AC pumps.
        /// </summary>
        public void AddHeatPump(bool isRadiator, bool isRes, P5HeatDistribution newHeatDist)
        {
            P58CircuitPump newPump = m_referenceBuilding.NewHeatingCircuitPump(GetGenerationUnitNameID("HeatingPump", isRadiator, isRes), GetGenerationUnitKlarName("HeatingPump", isRadiator, isRes));
            P58CircuitPumpComponent newPumpEntry = newHeatDist.NewPump(GetGenerationUnitNameID("HeatingPumpComponent", isRadiator, isRes), GetGenerationUnitKlarName("HeatingPumpComponent", isRadiator, isRes));
            newPumpEntry.strPumpID = newPump.strObjectID;
            newPump.enumDimensioningPump = 1;
            newPumpEntry.enumPumpControl = 1;
            newPumpEntry.bIntermittendOperation = true;
            newPumpEntry.bOverflowValve = false;
            newPumpEntry.bHydraulicBalance = true;
            newPumpEntry.fEEI = 0.23f;
            newPumpEntry.bdelta_p_WMZ_Standard = false;
            newPumpEntry.fdelta_p_WMZ = 0;
            newPumpEntry.bdelta_p_Stranga = false;
            newPumpEntry.fdelta_p_Stranga = 0;
        }

        /// <summary>
        /// Adds three pipe entries, named V, S and A with enumPipeType 0, 1 and 2, that all point
        /// to one shared pipe type.
        /// </summary>
        public void AddHeatPipes(bool isRadiator, bool isRes, P5HeatDistribution newHeatDist)
        {
            P58CircuitPipe newPipe = m_referenceBuilding.NewHeatingCircuitPipe(GetGenerationUnitNameID("HeatPipeType", isRadiator, isRes), GetGenerationUnitKlarName("HeatPipeType", isRadiator, isRes));
            newPipe.enumPipeInsulation = 0;
            P58CircuitPipeComponent newPipeEntry = newHeatDist.NewPipe(GetGenerationUnitNameID("HeatPipeV", isRadiator, isRes), GetGenerationUnitKlarName("HeatPipeV", isRadiator, isRes));
            newPipeEntry.enumPipeType = 0;
            newPipeEntry.strPipeID = newPipe.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isRadiator, isRes);

            newPipeEntry = newHeatDist.NewPipe(GetGenerationUnitNameID("HeatPipeS", isRadiator, isRes), GetGenerationUnitKlarName("HeatPipeS", isRadiator, isRes));
            newPipeEntry.enumPipeType = 1;
            newPipeEntry.strPipeID = newPipe.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isRadiator, isRes);

            newPipeEntry = newHeatDist.NewPipe(GetGenerationUnitNameID("HeatPipeA", isRadiator, isRes), GetGenerationUnitKlarName("HeatPipeA", isRadiator, isRes));
            newPipeEntry.enumPipeType = 2;
            newPipeEntry.strPipeID = newPipe.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isRadiator, isRes);
        }

        /// <summary>
        /// In the residential branch, entries whose enPipeType is DistributionPipe take position 1
        /// and ambient type 1 without zones; every other entry takes position 0 and ambient type 2
        /// with links to the zone list. For the residential radiator case with at most 500 m²
        /// heated area the flag is forced false, so all three pipes are linked to zones.
        /// </summary>
        private void P58CircuitPipe_SetPipeAdditionalProperties(P58CircuitPipeComponent newPipeEntry, bool isRadiator, bool isResidential)
        {
            if (isResidential)
            {
                newPipeEntry.bU_Standard = true;
                newPipeEntry.bL_Standard = true;
                newPipeEntry.bL_StandardCalculate4107 = false;
                newPipeEntry.bAdoptGeometry = true;
                // Example: for the under-4 m circuit isRadiator is false, so non-distribution
                // pipes are linked to the under-4 m non-residential zones.
                List<string> zoneIdList = isRadiator ? m_stBuildingCategory.m_hsHeatedZonesRES : m_stBuildingCategory.m_hsHeatedZonesNonRes_LowerThan4m;
                bool flag = newPipeEntry.enPipeType == DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.DistributionPipe;
                if (isRadiator && !m_stBuildingCategory.m_bIs_A_N_above_500)
                    flag = false;
                if (flag)
                {
                    newPipeEntry.enumPositionType = 1;
                    newPipeEntry.AmbientTemperature.enumAmbientType = 1;
                }
                else
                {
                    newPipeEntry.enumPositionType = 0;
                    newPipeEntry.AmbientTemperature.enumAmbientType = 2;
                    foreach (string idZone in zoneIdList)
                        newPipeEntry.AmbientTemperature.NewAmbientZoneLink(idZone);
                }

            }
            else
            {
                newPipeEntry.enumDHWDecentralType = 3;
                newPipeEntry.bU_Standard = true;
                newPipeEntry.bL_Standard = true;
                newPipeEntry.bL_StandardCalculate4107 = false;
                newPipeEntry.bAdoptGeometry = true;
                newPipeEntry.sn_decentral = 1;
            }
        }

        /// <summary>
        /// Three possible DHW units, one per DHW zone group; only the two central ones get a
        /// storage.
        /// </summary>
        internal void AddDHWUnits()
        {
            if (m_stBuildingCategory.m_bHasZonesWithDHW_RES)
            {
                P8DHWGenerationUnit dhwUnit = AddSingleDHWUnit(isResidential: true, isCentral: true);
                AddSingleDHWGenerator(dhwUnit, isResidential: true, isCentral: true);
                AddDHWStorage(dhwUnit, isResidential: true, isCentral: true);
            }
            if (m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_GreaterThan02kWh)
            {
                P8DHWGenerationUnit dhwUnit = AddSingleDHWUnit(isResidential: false, isCentral: true);
                AddSingleDHWGenerator(dhwUnit, isResidential: false, isCentral: true);
                AddDHWStorage(dhwUnit, isResidential: false, isCentral: true);
            }
            // Zones with at most 0.2 kWh of DHW demand are served by a decentral unit whose
            // generator AddSingleDHWGenerator makes electric.
            if (m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_SmallerThan02kWh)
            {
                P8DHWGenerationUnit dhwUnit = AddSingleDHWUnit(isResidential: false, isCentral: false);
                AddSingleDHWGenerator(dhwUnit, isResidential: false, isCentral: false);
            }
        }

        private P8DHWGenerationUnit AddSingleDHWUnit(bool isResidential, bool isCentral)
        {
            string strUnitNameID = GetGenerationUnitNameID("DHWUnit", isResidential, isCentral);
            string strUnitKlarName = GetGenerationUnitKlarName("DHWUnit", isResidential, isCentral);
            P8DHWGenerationUnit dhwUnit = m_referenceBuilding.NewUnitDHW(strUnitNameID, strUnitKlarName);
            AssignSupplyGeometryToUnitDHW(dhwUnit, isResidential);
            return dhwUnit;
        }

        /// <summary>
        /// Only the non-residential decentral case gets the electric flow heater; the two central
        /// cases get a district generator.
        /// </summary>
        private void AddSingleDHWGenerator(P8DHWGenerationUnit dhwUnit, bool isResidential, bool isCentral)
        {
            if (isCentral || isResidential)
                AddDHWGeneratorDistrict(dhwUnit, isResidential, isCentral);
            else
                AddDHWGeneratorFlowHeating(dhwUnit, isResidential, isCentral);
        }

        private void AddDHWGeneratorDistrict(P8DHWGenerationUnit dhwUnit, bool isResidential, bool isCentral)
        {
            P58HeatGeneratorDistrict generatorType = m_referenceBuilding.NewHeatGeneratorDistrict(GetGenerationUnitNameID("DHWGeneratorType", isResidential, isCentral), GetGenerationUnitKlarName("DHW Generator Type", isResidential, isCentral));
            P58HeatGeneratorDistrictComponent dhwGenerator = dhwUnit.NewGeneratorDistrict(GetGenerationUnitNameID("DHWGenerator", isResidential, isCentral), GetGenerationUnitKlarName("DHW Generator", isResidential, isCentral));
            dhwGenerator.strGeneratorID = generatorType.strObjectID;
            generatorType.sGeneratorAge = 2026;
            dhwGenerator.strEnergySource = "id_TechnologieneutraleReferenzwaermeGModG";
            generatorType.enumStationType = 0;
            generatorType.enumInsulationLevel = 3;
            dhwGenerator.bControlInsideStation = false;
            // Links the residential DHW generator to the residential heating generator found by
            // name ID, which is why AddHeatingUnits must run first.
            if (isResidential && m_stBuildingCategory.m_bHasHeatedZonesRES)
            {
                P5HeatGenerationUnit heatUnit = m_referenceBuilding.GetUnitHeating(GetGenerationUnitNameID("HeatingUnit", true, true));
                P58HeatGeneratorComponent heatGenerator = heatUnit?.GetGenerator(GetGenerationUnitNameID("HeatingGenerator", true, true));
                dhwGenerator.LinkedGenerator = heatGenerator as P58HeatGeneratorDistrictComponent;
            }
            // For the non-residential central DHW unit this looks up the unit with the under-4 m
            // flags, which also exists when it was created only for air heating. If the lookup
            // yields null, the ?. leaves heatGenerator null; the as cast also yields null for a
            // non-district component, so LinkedGenerator ends up null in either case.
            if (!isResidential && m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_GreaterThan02kWh)
            {
                P5HeatGenerationUnit heatUnit = m_referenceBuilding.GetUnitHeating(GetGenerationUnitNameID("HeatingUnit", false, true));
                P58HeatGeneratorComponent heatGenerator = heatUnit?.GetGenerator(GetGenerationUnitNameID("HeatingGenerator", false, true));
                dhwGenerator.LinkedGenerator = heatGenerator as P58HeatGeneratorDistrictComponent;
            }
        }

        private void AddDHWGeneratorFlowHeating(P8DHWGenerationUnit dhwUnit, bool isResidential, bool isCentral)
        {
            P8DHWGeneratorElectric generatorType = m_referenceBuilding.NewDHWGeneratorElectric(GetGenerationUnitNameID("DHWGeneratorTypeFlowHeating", isResidential, isCentral), GetGenerationUnitKlarName("DHW Generator Type Flow Heating", isResidential, isCentral));
            P58HeatGeneratorComponent dhwGenerator = dhwUnit.NewGeneratorElectric(GetGenerationUnitNameID("DHWGeneratorFlowHeating", isResidential, isCentral), GetGenerationUnitKlarName("DHW Generator Flow Heating", isResidential, isCentral));
            dhwGenerator.strGeneratorID = generatorType.strObjectID;
            // The electric generator uses the building's electricity energy source rather than the
            // fixed source ID of the district generators.
            dhwGenerator.strEnergySource = m_referenceBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy;
            generatorType.sGeneratorAge = 2026;
            generatorType.enumControlType = 0;
        }

        /// <summary>
        /// Creates a storage type and a storage component tied by object reference rather than by
        /// an ID string.
        /// </summary>
        private void AddDHWStorage(P8DHWGenerationUnit dhwUnit, bool isResidential, bool isCentral)
        {
            P58Storage storageType = m_referenceBuilding.NewHeatStorage(GetGenerationUnitNameID("DHWStorageType", isResidential, isCentral), GetGenerationUnitKlarName("DHW Storage Type", isResidential, isCentral));
            P58StorageComponent storage = dhwUnit.NewStorage(GetGenerationUnitNameID("DHWStorage", isResidential, isCentral), GetGenerationUnitKlarName("DHW Storage", isResidential, isCentral));
            storage.Storage = storageType;
            storageType.sAgeStorage = 2026;
            storageType.enumDHWStorageType = 0;
            // Same ambient rule as the heating generator: the residential storage of a building
            // with at most 500 m² heated residential area sits in the heated residential zones,
            // all others use ambient type 1.
            if (isResidential && !m_stBuildingCategory.m_bIs_A_N_above_500)
            {
                storage.AmbientTemperature.enumAmbientType = 2;
                m_stBuildingCategory.m_hsHeatedZonesRES.ForEach(s => storage.AmbientTemperature.NewAmbientZoneLink(s));
            }
            else
            {
                storage.AmbientTemperature.enumAmbientType = 1;
            }
            storage.bq_B_s_Standard = true;
            storage.bV_s_Standard = true;
            storage.bP_Pumpe_Standard = true;
            storage.bUA_sb_s_Standard = true;
            storage.bV_s_aux_Standard = true;
            storage.bStorageGeneratorSameRoom = true;
            storage.bAdoptGeometry = true;
        }

        internal void AddDHWCircuits()
        {
            if (m_stBuildingCategory.m_bHasZonesWithDHW_RES)
                AddSingleDHWCircuit(isResidential: true, isCentral: true);
            if (m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_GreaterThan02kWh)
                AddSingleDHWCircuit(isResidential: false, isCentral: true);
            if (m_stBuildingCategory.m_bHasZonesWithDHW_NonRes_SmallerThan02kWh)
                AddSingleDHWCircuit(isResidential: false, isCentral: false);
        }

        /// <summary>
        /// The circuit is related to the DHW unit built from the same flags in AddDHWUnits, so that
        /// method must have created it first.
        /// </summary>
        private void AddSingleDHWCircuit(bool isResidential, bool isCentral)
        {
            string strDHWCircuitNameID = GetGenerationUnitNameID("DHWCircuit", isResidential, isCentral);
            string strDHWCircuitKlarName = GetGenerationUnitKlarName("DHWCircuit", isResidential, isCentral);
            string strGenerationUnitNameID = GetGenerationUnitNameID("DHWUnit", isResidential, isCentral);
            P8DHWCircuit dhwCircuit = m_referenceBuilding.NewCircuitDHW(strDHWCircuitNameID, strDHWCircuitKlarName);
            m_referenceBuilding.UnitCircuitInterrelation.AddRelation(strGenerationUnitNameID, strDHWCircuitNameID);
            dhwCircuit.bAdoptGeometry = true;
            AddDHWEmissions(dhwCircuit, isResidential, isCentral);
            AddDHWDistribution(dhwCircuit, isResidential, isCentral);
        }

        private void AddDHWDistribution(P8DHWCircuit dhwCircuit, bool isResidential, bool isCentral)
        {
            P8DHWDistribution dhwDistribution = dhwCircuit.NewDistribution(GetGenerationUnitNameID("DHWDistribution", isResidential, isCentral), GetGenerationUnitKlarName("DHWDistribution", isResidential, isCentral));
            // Residential distributions always use riser pipes; non-residential ones take
            // m_enNetTypeDHW from the category object.
            if (isResidential)
                dhwDistribution.enNetTypeDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HdNetTypeDHW.Riserpipes;
            else
                dhwDistribution.enNetTypeDHW = m_stBuildingCategory.m_enNetTypeDHW;
            // Central distributions get circulation settings and a pump; decentral ones get no
            // pump.
            if (isCentral)
            {
                dhwDistribution.enumCirculation = 0;
                dhwDistribution.bz_Standard = true;
                AddDHWPump(isResidential, isCentral, dhwDistribution);
            }
            else
            {
                dhwDistribution.enumDHWSystemType = 1;
            }
            AddDHWPipes(isResidential, isCentral, dhwDistribution);
        }

        /// <summary>
        /// A new pipe type is created for each DHW circuit, and all pipe entries of that circuit
        /// reference it.
        /// </summary>
        private void AddDHWPipes(bool isResidential, bool isCentral, P8DHWDistribution dhwDistribution)
        {
            P58CircuitPipe pipeType = m_referenceBuilding.NewHeatingCircuitPipe(GetGenerationUnitNameID("DHWPipeType", isResidential, isCentral), GetGenerationUnitKlarName("DHWPipeType", isResidential, isCentral));
            pipeType.enumPipeInsulation = 0;
            // Residential circuits always get the standard V, S and A pipes. AddDHWStandardPipes
            // passes isResidential and isCentral in the positions of isRadiator and isResidential,
            // so these pipes follow the residential radiator rules.
            if (isResidential)
            {
                AddDHWStandardPipes(isResidential, isCentral, dhwDistribution, pipeType);
                return;
            }
            // The non-residential central circuit copies the pipe runs of every distribution of
            // every source DHW circuit, keeping type, length and ambient zone links but pointing
            // to the new pipe type. With no DHW circuits in the source, this circuit gets no
            // pipes.
            if (isCentral)
            {
                bool bUseStandardPipes = false;
                foreach (P8DHWCircuit sourceCircuit in m_SourceBuilding.CircuitDHW.Values)
                {
                    foreach (P8DHWDistribution sourceDistribution in sourceCircuit.Distributions)
                    {
                        // A source distribution of type 1 contributes no copied pipes but sets the
                        // flag; once set, the flag stays true for the remaining source
                        // distributions.
                        if (sourceDistribution.enumDistributionType == 1)
                        {
                            bUseStandardPipes = true;
                        }
                        else
                        {
                            int iPipe = 0;
                            foreach (P58CircuitPipeComponent sourcePipe in sourceDistribution.Pipes)
                            {
                                iPipe++;
                                // The counter restarts for each source distribution and, with the
                                // source pipe ID, keeps IDs apart. Example: source pipe "P7" as
                                // the third pipe gives "GModG_DHWPipeP7_3_NonResidential_Central".
                                P58CircuitPipeComponent newPipeEntry = dhwDistribution.NewPipe(GetGenerationUnitNameID(string.Format("DHWPipe{0}_{1}", sourcePipe.strObjectID, iPipe), isResidential, isCentral), GetGenerationUnitKlarName(string.Format("DHW Pipe{0}_{1}", sourcePipe.strName, iPipe), isResidential, isCentral));
                                newPipeEntry.enumPipeType = sourcePipe.enumPipeType;
                                newPipeEntry.strPipeID = pipeType.strObjectID;
                                newPipeEntry.fL = sourcePipe.fL;
                                // The copied length is used instead of the standard length.
                                newPipeEntry.bL_Standard = false;
                                newPipeEntry.AmbientTemperature.enumAmbientType = sourcePipe.AmbientTemperature.enumAmbientType;
                                foreach (string idZone in sourcePipe.AmbientTemperature.AmbientZone.Values)
                                    newPipeEntry.AmbientTemperature.NewAmbientZoneLink(idZone);
                            }
                        }
                        // Standard pipes are added only for flagged source distributions that have
                        // no pipes of their own.
                        if (bUseStandardPipes && sourceDistribution.Pipes.Count == 0)
                            AddDHWStandardPipes(isResidential, isCentral, dhwDistribution, pipeType);
                    }
                }
            }
            else
            {
                // The decentral circuit gets a single pipe of type 2 with the decentral settings
                // from the other branch of P58CircuitPipe_SetPipeAdditionalProperties.
                P58CircuitPipeComponent newPipeEntry = dhwDistribution.NewPipe(GetGenerationUnitNameID("DHWPipeA", isResidential, isCentral), GetGenerationUnitKlarName("DHWPipeA", isResidential, isCentral));
                newPipeEntry.enumPipeType = 2;
                newPipeEntry.strPipeID = pipeType.strObjectID;
                P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isResidential, isCentral);
            }
        }

        /// <summary>
        /// Adds V, S and A pipes of types 0, 1 and 2 on one pipe type. For the non-residential
        /// central case the helper receives false and true, so non-distribution pipes are linked to
        /// the under-4 m non-residential zones.
        /// </summary>
        private void AddDHWStandardPipes(bool isResidential, bool isCentral, P8DHWDistribution dhwDistribution, P58CircuitPipe pipeType)
        {
            P58CircuitPipeComponent newPipeEntry = dhwDistribution.NewPipe(GetGenerationUnitNameID("DHWPipeV", isResidential, isCentral), GetGenerationUnitKlarName("DHWPipeV", isResidential, isCentral));
            newPipeEntry.enumPipeType = 0;
            newPipeEntry.strPipeID = pipeType.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isResidential, isCentral);

            newPipeEntry = dhwDistribution.NewPipe(GetGenerationUnitNameID("DHWPipeS", isResidential, isCentral), GetGenerationUnitKlarName("DHWPipeS", isResidential, isCentral));
            newPipeEntry.enumPipeType = 1;
            newPipeEntry.strPipeID = pipeType.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isResidential, isCentral);

            newPipeEntry = dhwDistribution.NewPipe(GetGenerationUnitNameID("DHWPipeA", isResidential, isCentral), GetGenerationUnitKlarName("DHWPipeA", isResidential, isCentral));
            newPipeEntry.enumPipeType = 2;
            newPipeEntry.strPipeID = pipeType.strObjectID;
            P58CircuitPipe_SetPipeAdditionalProperties(newPipeEntry, isResidential, isCentral);
        }

        private void AddDHWPump(bool isResidential, bool isCentral, P8DHWDistribution dhwDistribution)
        {
            // Returns for decentral callers, so decentral DHW distributions never get a pump even
            // if called directly.
            if (!isCentral)
                return;
            P58CircuitPump newPump = m_referenceBuilding.NewHeatingCircuitPump(GetGenerationUnitNameID("DHWPump", isResidential, isCentral), GetGenerationUnitKlarName("DHWPump", isResidential, isCentral));
            P58CircuitPumpComponent newPumpEntry = dhwDistribution.NewPump(GetGenerationUnitNameID("DHWPumpComponent", isResidential, isCentral), GetGenerationUnitKlarName("DHWPumpComponent", isResidential, isCentral));
            newPumpEntry.strPumpID = newPump.strObjectID;
            newPump.enumDimensioningPump = 1;
            newPumpEntry.enumPumpControl = 1;
            newPumpEntry.bIntermittendOperation = true;
            newPumpEntry.bAdoptGeometry = true;
            newPump.bP_Pump_Standard = true;
            newPump.bdeltatheta_z_Standard = true;
            newPumpEntry.bdeltap_App_Standard = true;
            newPumpEntry.bL_max_Standard = true;
            newPumpEntry.bf_P_A_Standard = true;
            newPumpEntry.bdeltap_WE_Standard = true;
        }

        /// <summary>
        /// The zone list follows the flags: residential, then central non-residential above 0.2
        /// kWh, then decentral at or below it. One emission type is shared by all rows.
        /// </summary>
        private void AddDHWEmissions(P8DHWCircuit dhwCircuit, bool isResidential, bool isCentral)
        {
            P8DHWEmission emission = m_referenceBuilding.NewDHWEmission(GetGenerationUnitNameID("DHWEmissionType", isResidential, isCentral), GetGenerationUnitKlarName("DHWEmissionType", isResidential, isCentral));
            List<string> zoneIdList = isResidential ? m_stBuildingCategory.m_hsDHWZonesRES : isCentral ? m_stBuildingCategory.m_hsDHWZonesNonRes_GreaterThan02kWh : m_stBuildingCategory.m_hsDHWZonesNonRes_SmallerThan02kWh;
            foreach (string idZone in zoneIdList)
            {
                P0Zone zone = m_referenceBuilding.GetZone(idZone);
                P58EmissionComponent emissionEntry = dhwCircuit.NewEmissionDHW(GetGenerationUnitNameID("DHWEmission" + idZone, isResidential, isCentral), GetGenerationUnitKlarName("DHWEmission for " + zone.strName, isResidential, isCentral));
                emissionEntry.strEmissionID = emission.strObjectID;
                emissionEntry.strIDLink = zone.strObjectID;
            }
        }

        /// <summary>
        /// A single ventilation unit with fixed settings is created whenever any residential zone
        /// exists, heated or not.
        /// </summary>
        internal void AddVentilationUnit()
        {
            P6RVSystemUnit rvUnit = m_referenceBuilding.NewUnitRV(GetGenerationUnitNameID("RVUnit", true, true), GetGenerationUnitKlarName("RVUnit", true, true));
            rvUnit.enumFanType = 1;
            rvUnit.sSystemAge = 2026;
            rvUnit.bCalculateAuxiliaryEnergyFans = true;
            rvUnit.bElectricalPreheating = false;
            rvUnit.bp_el_Vent_Standard = true;
            rvUnit.bf_z_Standard = true;
            rvUnit.feta_WRG = 0;
            rvUnit.bRVHeatExchanger = false;
        }

        internal void AddVentilationCircuit()
        {
            // The circuit is related to the unit by the "RVUnit" name ID, and the relation uses
            // the circuit's object ID as returned from creation.
            P6HeatAirCircuit rvCircuit = m_referenceBuilding.NewCircuitHeatAirRV(GetGenerationUnitNameID("RVCircuit", true, true), GetGenerationUnitKlarName("RVCircuit", true, true));
            m_referenceBuilding.UnitCircuitInterrelation.AddRelation(GetGenerationUnitNameID("RVUnit", true, true), rvCircuit.strObjectID);
            rvCircuit.NewDistribution(GetGenerationUnitNameID("RVDist", true, true), GetGenerationUnitKlarName("RVDist", true, true));
            P6HeatAirEmission emission = m_referenceBuilding.NewEmissionHeatAirRV(GetGenerationUnitNameID("RVEmissionType", true, true), GetGenerationUnitKlarName("RVEmissionType", true, true));
            emission.sNumControls = 0;
            // This checks the reference building's own zone results, not the category lists built
            // from the source building.
            foreach (P0Zone zone in m_referenceBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeated)
                {
                    P6HeatAirEmissionComponent emissionEntry = rvCircuit.NewEmissionHeatAir(GetGenerationUnitNameID("RVEmission_" + zone.strObjectID, true, true), GetGenerationUnitKlarName("RVEmission " + zone.strName, true, true));
                    emissionEntry.LinkZone(zone.strObjectID);
                    emissionEntry.strEmissionID = emission.strObjectID;
                    // Each emission is linked to a domain named "RVDomain" by literal string.
                    emissionEntry.strLinkedRVDomain = "RVDomain";
                }
            }
        }

        /// <summary>
        /// The circuits enumerated here exist only when ClearReferenceBuilding kept them, which
        /// happens with air heating; without it the collection is empty and the loop does nothing.
        /// </summary>
        internal void AssignHeatWaterForACCircuits()
        {
            foreach (P5HeatWaterForACCircuit circuit in m_referenceBuilding.CircuitHeatWaterAC.Values)
            {
                // Relies on the unit that AddHeatingUnits creates when there are zones under 4 m or when
                // air heating is present.
                m_referenceBuilding.UnitCircuitInterrelation.AddRelation(GetGenerationUnitNameID("HeatingUnit", false, true), circuit.strObjectID);
                // 70/55 matches the generator and circuit temperatures set for the non-residential
                // unit when air heating exists.
                circuit.ftheta_VA = 70f;
                circuit.ftheta_RA = 55f;
                foreach (P5HeatDistribution distribution in circuit.Distributions)
                {
                    distribution.enumNetworkType = 1;
                    distribution.enumHydraulicBalance = 2;
                    foreach (P58CircuitPipeComponent pipe in distribution.Pipes)
                        pipe.Pipe.enumPipeInsulation = 0;
                    foreach (P58CircuitPumpComponent pump in distribution.Pumps)
                    {
                        pump.Pump.enumDimensioningPump = 1;
                        pump.enumPumpControl = 1;
                        pump.bHydraulicBalance = true;
                        pump.fEEI = 0.23f;
                    }
                }
            }
        }

        /// <summary>
        /// Applies the reference settings to every AC unit the reference building kept through
        /// clearing.
        /// </summary>
        internal void AdjustACUnits()
        {
            foreach (P7ACSystemUnit acUnit in m_referenceBuilding.UnitAC.Values)
                AdjustACUnit(acUnit);
        }

        /// <summary>
        /// Sets fA_K_A to zero on every air distribution and switches every air emission to its
        /// standard efficiencies; emissions of other types are skipped by the as check.
        /// </summary>
        internal void AdjustAirCircuits()
        {
            foreach (P7AirCircuit circuit in m_referenceBuilding.CircuitAir.Values)
            {
                foreach (P7AirDistribution distribution in circuit.Distributions)
                    distribution.fA_K_A = 0;
            }
            foreach (P7Emission emission in m_referenceBuilding.P7Emissions.Values)
            {
                P7AirEmission airEmission = emission as P7AirEmission;
                if (airEmission != null)
                {
                    airEmission.beta_vh_ce_Standard = true;
                    airEmission.beta_vc_ce_Standard = true;
                }
            }
        }

        /// <summary>
        /// The AC cold-water circuits survive clearing only with air cooling.
        /// </summary>
        private void AssignColdWaterForACCircuits()
        {
            foreach (P7ColdWaterForACCircuit circuit in m_referenceBuilding.CircuitColdWaterAC.Values)
            {
                // Above 5000 m² statically cooled area the circuits go to the separate "forAC"
                // unit, which AddColdUnits creates in that case; otherwise they share the base
                // cold unit.
                string strSuffix = m_stBuildingCategory.m_bIs_A_N_NR_above_5000 ? "forAC" : "";
                m_referenceBuilding.UnitCircuitInterrelation.AddRelation(GetGenerationUnitNameID("ColdUnit" + strSuffix, false, true), circuit.strObjectID);
                foreach (P7ColdWaterForACDistribution distribution in circuit.Distributions)
                    distribution.enumPipePlacement = 1;
            }
        }

        /// <summary>
        /// The base unit is created for static or air cooling. A second "forAC" unit is added only
        /// with air cooling and above 5000 m²; for example 6000 m² with air cooling yields both
        /// units.
        /// </summary>
        private void AddColdUnits()
        {
            if (m_stBuildingCategory.m_bHasACUnit || m_stBuildingCategory.m_bHasAirCooling)
            {
                AddSingleColdUnit(false);
                if (m_stBuildingCategory.m_bHasAirCooling && m_stBuildingCategory.m_bIs_A_N_NR_above_5000)
                    AddSingleColdUnit(true);
            }
        }

        internal void AddSingleColdUnit(bool isForAC)
        {
            string strSuffix = isForAC ? "forAC" : "";
            P7ColdGenerationUnit coldUnit = m_referenceBuilding.NewUnitCooling(GetGenerationUnitNameID("ColdUnit" + strSuffix, false, true), GetGenerationUnitKlarName("ColdUnit" + strSuffix, false, true));
            coldUnit.enumCoolingSystem = 0;
            // Only the base unit of a building above 5000 m² gets 14/18; the forAC unit and every
            // base unit at or below 5000 m² get 6/12, so with 3000 m² one 6/12 unit serves both
            // static and AC circuits.
            if (m_stBuildingCategory.m_bIs_A_N_NR_above_5000 && !isForAC)
            {
                coldUnit.ftheta_VL = 14f;
                coldUnit.ftheta_RL = 18f;
            }
            else
            {
                coldUnit.ftheta_VL = 6f;
                coldUnit.ftheta_RL = 12f;
            }
            P7ColdGenerator generatorType = m_referenceBuilding.NewColdGenerator(GetGenerationUnitNameID("ColdGenerator" + strSuffix, false, true), GetGenerationUnitKlarName("ColdGenerator" + strSuffix, false, true));
            P7ColdGeneratorComponent generator = coldUnit.NewColdGeneratorCompressionChiller(GetGenerationUnitNameID("ColdGeneratorCompressionChiller" + strSuffix, false, true), GetGenerationUnitKlarName("ColdGeneratorCompressionChiller" + strSuffix, false, true));
            // Generator component and generator type are tied by strGeneratorID, and the pump
            // below by strPumpID, as with the heating components.
            generator.strGeneratorID = generatorType.strObjectID;
            generator.strEnergySource = m_referenceBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy;
            generatorType.enumChiller = 0;
            generatorType.enumRefrigerantMedium = 6;
            generatorType.enumCompressor = 0;
            generatorType.enumControlReciprocatingCompressor = 1;
            generatorType.enumCompressionChiller = 1;
            generatorType.sGeneratorAge = 2012;
            P7CircuitPump pumpType = m_referenceBuilding.NewP7CircuitPump(GetGenerationUnitNameID("ColdUnit_PrimaryPumpType" + strSuffix, false, true), GetGenerationUnitKlarName("ColdUnit_PrimaryPumpType" + strSuffix, false, true));
            P7CircuitPumpComponent pump = coldUnit.NewPrimaryCircuitPump(GetGenerationUnitNameID("ColdUnit_PrimaryPump" + strSuffix, false, true), GetGenerationUnitKlarName("ColdUnit_PrimaryPump" + strSuffix, false, true));
            pump.strPumpID = pumpType.strObjectID;
            // The primary circuit type selects the 0.3 flow ratio, uncontrolled pump and design
            // power of 20 in SetPumpProperties.
            SetPumpProperties(pumpType, pump, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit);
        }

        internal void AddColdWaterCircuit()
        {
            // Only static cooling creates the cold-water circuit; air cooling alone leaves cooling
            // to the AC circuits.
            if (!m_stBuildingCategory.m_bHasACUnit)
                return;
            P7ColdWaterCircuit coldCircuit = m_referenceBuilding.NewCircuitColdWater(GetGenerationUnitNameID("ColdWaterCircuit", false, true), GetGenerationUnitKlarName("ColdWaterCircuit", false, true));
            // Always related to the base cold unit without the "forAC" suffix, which AddColdUnits
            // creates whenever m_bHasACUnit is set.
            m_referenceBuilding.UnitCircuitInterrelation.AddRelation(GetGenerationUnitNameID("ColdUnit", false, true), coldCircuit.strObjectID);
            coldCircuit.ftheta_VL = 14f;
            coldCircuit.ftheta_RL = 18f;
            P7ColdWaterEmission emission = m_referenceBuilding.NewEmissionColdWater(GetGenerationUnitNameID("ColdWaterCircuit_EmissionType", false, true), GetGenerationUnitKlarName("ColdWaterCircuit_EmissionType", false, true));
            emission.enumEmissionType = 1;
            // One emission row per statically cooled zone, sharing one emission type.
            foreach (string idZone in m_stBuildingCategory.m_hsACZones)
            {
                P0Zone zone = m_referenceBuilding.GetZone(idZone);
                P7EmissionComponent emissionEntry = coldCircuit.NewEmission(GetGenerationUnitNameID("ColdWaterCircuit_Emission_" + zone.strObjectID, false, true), GetGenerationUnitKlarName("ColdWaterCircuit_Emission_" + zone.strName, false, true));
                emissionEntry.bf_c_ce_aux_Standard = true;
                emissionEntry.strEmissionID = emission.strObjectID;
                emissionEntry.strIDLink = zone.strObjectID;
            }
            P7ColdWaterDistribution distribution = coldCircuit.NewDistribution(GetGenerationUnitNameID("ColdWaterCircuit_distribution", false, true), GetGenerationUnitKlarName("ColdWaterCircuit_distribution", false, true));
            P7CircuitPump pumpType = m_referenceBuilding.NewP7CircuitPump(GetGenerationUnitNameID("ColdWaterCircuit_PumpType", false, true), GetGenerationUnitKlarName("ColdWaterCircuit_PumpType", false, true));
            P7CircuitPumpComponent pump = distribution.NewPump(GetGenerationUnitNameID("ColdWaterCircuit_Pump", false, true), GetGenerationUnitKlarName("ColdWaterCircuit_Pump", false, true));
            pump.strPumpID = pumpType.strObjectID;
            // The circuit's own type decides the pump values; a ColdWater type gets the 0.1 ratio,
            // controlled pump and design power of 30.
            SetPumpProperties(pumpType, pump, coldCircuit.enCircuitType);
        }

        internal void AdjustACUnit(P7ACSystemUnit acUnit)
        {
            acUnit.btheta_h_ac_Standard = true;
            // A heat recovery type of 0 is replaced by 1, other types are kept; the recovery rate
            // is then set to 0.73 in every case.
            if (acUnit.enumTypeHeatRecovery == 0)
                acUnit.enumTypeHeatRecovery = 1;
            acUnit.fHeatRecoveryRate = 0.73f;
            // The supply setpoint is fixed at 18 only for the two temperature-controlled modes
            // that include heating.
            if (acUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction || acUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                acUnit.theta_ZUL_setpoint.SetConstantValues(18f);
            // Units that are not air-conditioned keep their specific fan powers.
            if (acUnit.P3ResultsForUnit.enAirConditioning != P2Enums.AirConditioning.NotAirConditionioned)
            {
                float fExtension = 0;
                if (acUnit.bHasExtendedPower13779_HEPAFilter)
                    fExtension += 1f;
                if (acUnit.bHasExtendedPower13779_GasFilter)
                    fExtension += 0.3f;
                if (acUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1)
                    fExtension += 0.3f;
                // Supply fan power is 1.5 plus the extras; example: HEPA and gas filter give 1.5 +
                // 1 + 0.3 = 2.8.
                acUnit.fP_sfp_ZUL = 1.5f + fExtension;
                fExtension = 0;
                if (acUnit.bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir)
                    fExtension += 1f;
                if (acUnit.bHasExtendedPower13779_GasFilter_AlsoInExhaustAir)
                    fExtension += 0.3f;
                if (acUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir)
                    fExtension += 0.3f;
                // Exhaust uses a base of 1 and its own exhaust flags; example: only the exhaust
                // heat recovery class gives 1 + 0.3 = 1.3.
                acUnit.fP_sfp_ABL = 1f + fExtension;
            }
        }

        /// <summary>
        /// All pumps get the four common settings; ColdWater pumps then get their own values and
        /// return early. Primary and ColdWaterForAC pumps get the second set, and any other circuit
        /// type keeps only the common settings.
        /// </summary>
        internal void SetPumpProperties(P7CircuitPump pumpType, P7CircuitPumpComponent pump, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType circuitType)
        {
            pump.bHydraulicBalance = true;
            pump.bHydraulicDecoupling = true;
            pump.enumOperationModePumps = 1;
            pump.bOverflowValve = true;
            if (circuitType == P0Enums.CircuitType.ColdWater)
            {
                pump.fRatioVdot_Z = 0.1f;
                pump.bPumpControled = true;
                pumpType.fP_d_spez_design = 30f;
                return;
            }
            if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit || circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC)
            {
                pump.fRatioVdot_Z = 0.3f;
                pump.bPumpControled = false;
                pumpType.fP_d_spez_design = 20f;
            }
        }

        /// <summary>
        /// The geometry is copied field by field from the source building's EnEV input, and
        /// bAdoptGeometry is set false so the unit uses these values instead of adopting them.
        /// </summary>
        internal void AssignSupplyGeometryToUnitHeat(P5HeatGenerationUnit unit, bool isRes)
        {
            unit.bAdoptGeometry = false;
            if (!isRes)
            {
                unit.Geometry.fL = m_SourceBuilding.InputEnEV.GeometryHeatSupply.fL;
                unit.Geometry.fB = m_SourceBuilding.InputEnEV.GeometryHeatSupply.fB;
                unit.Geometry.fh_G = m_SourceBuilding.InputEnEV.GeometryHeatSupply.fh_G;
                unit.Geometry.sn_G = m_SourceBuilding.InputEnEV.GeometryHeatSupply.sn_G;
                unit.Geometry.fA_NGF = m_SourceBuilding.InputEnEV.GeometryHeatSupply.fA_NGF;
            }
            else
            {
                unit.Geometry.fL = m_SourceBuilding.InputEnEV.GeometryHeatSupplyResidential.fL;
                unit.Geometry.fB = m_SourceBuilding.InputEnEV.GeometryHeatSupplyResidential.fB;
                unit.Geometry.fh_G = m_SourceBuilding.InputEnEV.GeometryHeatSupplyResidential.fh_G;
                unit.Geometry.sn_G = m_SourceBuilding.InputEnEV.GeometryHeatSupplyResidential.sn_G;
                unit.Geometry.fA_NGF = m_SourceBuilding.InputEnEV.GeometryHeatSupplyResidential.fA_NGF;
            }
        }

        /// <summary>
        /// Same as the heating variant, but the residential case also copies sn_we.
        /// </summary>
        internal void AssignSupplyGeometryToUnitDHW(P8DHWGenerationUnit unit, bool isRes)
        {
            unit.bAdoptGeometry = false;
            if (!isRes)
            {
                unit.Geometry.fL = m_SourceBuilding.InputEnEV.GeometryDHWSupply.fL;
                unit.Geometry.fB = m_SourceBuilding.InputEnEV.GeometryDHWSupply.fB;
                unit.Geometry.fh_G = m_SourceBuilding.InputEnEV.GeometryDHWSupply.fh_G;
                unit.Geometry.sn_G = m_SourceBuilding.InputEnEV.GeometryDHWSupply.sn_G;
                unit.Geometry.fA_NGF = m_SourceBuilding.InputEnEV.GeometryDHWSupply.fA_NGF;
            }
            else
            {
                unit.Geometry.fL = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.fL;
                unit.Geometry.fB = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.fB;
                unit.Geometry.fh_G = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.fh_G;
                unit.Geometry.sn_G = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.sn_G;
                unit.Geometry.fA_NGF = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.fA_NGF;
                unit.Geometry.sn_we = m_SourceBuilding.InputEnEV.GeometryDHWSupplyResidential.sn_we;
            }
        }

        /// <summary>
        /// Raises error 44 when the flag is set and any length, width, height or area is at most
        /// 0.0001 or sn_G is below 1. Nothing is thrown, so CalculateGModG continues and builds the
        /// systems anyway.
        /// </summary>
        private void RunErrorCheck(P0Geometry stGeometryModel, bool predicate, string strWhere)
        {
            if (predicate)
            {
                if (stGeometryModel.fB <= 0.0001f || stGeometryModel.fL <= 0.0001f || stGeometryModel.fh_G <= 0.0001f || stGeometryModel.sn_G < 1 || stGeometryModel.fA_NGF <= 0.0001f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(44, "EnEV_Error_0002", "Versorgungsbereich aller Zonen - " + strWhere, bmustshowmessagehere: true);
                    }
                }
            }
        }

        /// <summary>
        /// Display name built from the same parts with spaces, for example "GModG HeatCircuit
        /// Residential Central".
        /// </summary>
        internal string GetGenerationUnitKlarName(string strCommonID, bool isResidential, bool isCentral)
        {
            return "GModG " + strCommonID + " " + (isResidential ? "Residential" : "NonResidential") + " " + (isCentral ? "Central" : "Decentral");
        }

        /// <summary>
        /// Builds the object ID used for every creation and lookup in this class, so the same text
        /// and flags always give the same ID. Example: ("HeatingUnit", false, true) gives
        /// "GModG_HeatingUnit_NonResidential_Central". The first flag selects the Residential text
        /// and the second the Central text, whatever the caller's parameters are named.
        /// </summary>
        internal string GetGenerationUnitNameID(string strCommonID, bool isResidential, bool isCentral)
        {
            return "GModG_" + strCommonID + "_" + (isResidential ? "Residential" : "NonResidential") + "_" + (isCentral ? "Central" : "Decentral");
        }
    }
}
