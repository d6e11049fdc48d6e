/*
 * Replaces a building's cooling and air-conditioning units and circuits with a fixed reference
 * setup, sized to the building's zones. AnalyzeBuilding scans the heated or cooled non-residential
 * zones and the existing AC and chiller units, and stores in instance flags which units, circuits
 * and AC extras are needed. DeleteExistingSystems then removes the unit–circuit relations, all AC
 * and chiller units, and all air, cold-water and AC cold-water circuits. The Create methods
 * rebuild from those flags: units first, then circuits, which are tied to the units through the
 * public ID fields and to zones through emission components.
 */
using System;
using System.Linq;
using System.CodeDom.Compiler;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.P4Enums;
using static DIN18599DataModel.DIN18599Enumerations.P5Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;
namespace IxroVex
{
    /// <summary>
    /// Keeps this class out of COM even when the assembly as a whole is COM-visible.
    /// </summary>
    [ComVisible(false)]
    internal class EnEVReferenceCoolingSystem
    {
        /// <summary>
        /// Need flags are reset at each analysis, set by any qualifying zone, and then cleared
        /// again if the building had no existing unit of the matching kind.
        /// </summary>
        bool bNeedsColdUnit=false;
        bool bNeedsACUnit=false;
        bool bNeedsColdWaterCircuit=false;
        bool bNeedsColdWaterACCircuit=false;
        bool bNeedsAirCircuit=false;
        public bool bACWithHeatingFunction=false;
        public bool bAirHeatingRequired=false;
        bool bHeatRecovery=false;
        bool bSteamMoistener=false;
        bool bWaterMoistener=false;
        /// <summary>
        /// Humidification requirement copied from the existing AC units. It is -1 until an analysis
        /// reaches an AC unit while humidification is needed, and AnalyzeBuilding does not reset
        /// it.
        /// </summary>
        short sHumidificationRequirement=(-1);
        /// <summary>
        /// These IDs serve both as the object IDs of the created units and as the keys in the
        /// unit–circuit relations. Because both read the same field, changing one before
        /// CreateReferenceSystem keeps each unit and its relations in step.
        /// </summary>
        public string strColdUnitID = "EnEV_ColdUnit";
        public string strACUnitID = "EnEV_ACUnit";
        public string strColdWaterCircuitID = "EnEV_ColdWaterCircuit";
        public string strColdWaterACCircuitID = "EnEV_ColdWaterACCircuit";
        public string strAirCircuitID = "EnEV_AirCircuit";
        internal void CreateReferenceSystem(DIN18599Building building)
        {
            // Analysis must run before deletion because it reads the count, heat recovery and
            // humidification of the existing units. If deletion ran first, both counts would be
            // zero and every need flag would be cleared. Units are created before the circuits
            // that refer to their IDs.
            AnalyzeBuilding(building);
            DeleteExistingSystems(building);
            CreateACUnit(building);
            CreateColdUnit(building);
            CreateAirCircuit(building);
            CreateColdWaterCircuits(building);
        }
        internal void AnalyzeBuilding (DIN18599Building building)
        {
            // The flags are ORed across zones, so any single qualifying zone switches a component
            // on. Resetting them here keeps results from an earlier call out.
            bNeedsColdUnit = false;
            bNeedsACUnit = false;
            bNeedsColdWaterCircuit = false;
            bNeedsColdWaterACCircuit = false;
            bNeedsAirCircuit = false;

            bACWithHeatingFunction=false;
            bAirHeatingRequired=false;
            bHeatRecovery=false;
            bSteamMoistener=false;
            bWaterMoistener=false;
            bool bHumidification = false;

            // Only zones that are heated or cooled and non-residential contribute; all other zones
            // add nothing.
            foreach(P0Zone zone in building.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // Static cooling, whether cooled only or heated and cooled, calls for a
                        // chiller unit and a cold-water circuit to the zones.
                        if (zone.enumConditioningByStaticSystems == (short)ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)ConditioningStatic.HeatedAndCooled)
                        {
                            bNeedsColdUnit = true;
                            bNeedsColdWaterCircuit = true;
                        }
                        // Each of the three listed types asks for an AC unit and an air circuit.
                        // The heating variants also set both heating flags, and heating with
                        // cooling also asks for a chiller and a cold-water circuit feeding the AC
                        // unit. Any other type sets nothing here.
                        if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.SimpleACWithHeatExchangersWithoutControls)
                        {
                            bNeedsACUnit = bNeedsAirCircuit = true;
                        }
                        else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction)
                        {
                            bNeedsACUnit = bNeedsAirCircuit = true;
                            bACWithHeatingFunction = true;
                            bAirHeatingRequired = true;
                        }
                        else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                        {
                            bNeedsACUnit = true;
                            bACWithHeatingFunction = true;
                            bAirHeatingRequired = true;
                            bNeedsAirCircuit = true;
                            bNeedsColdUnit = true;
                            bNeedsColdWaterACCircuit = true;
                        }

                        // Humidification counts as needed when the AC flag, as accumulated over
                        // the zones read so far, is set, the zone's user profile asks for
                        // humidification, and the zone's ventilation results report it.
                        if (bNeedsACUnit && zone.BoundaryCondition.UserProfile.enumHumidificationRequirement != (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationRequirement.NoRequirements && zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.bWithHumidification == true)
                        {
                            bHumidification = true;
                        }
                    }
                }
            }

            // The reference AC side is built only where the model already had an AC unit. Because
            // bNeedsAirCircuit is set and cleared together with bNeedsACUnit, an air circuit is
            // never created without the AC unit.
            if (building.UnitAC.Count<1)
            {
                bNeedsACUnit = false;
                bNeedsColdWaterACCircuit = false;
                bNeedsAirCircuit = false;
                bACWithHeatingFunction = false;
                bAirHeatingRequired = false;
                bHeatRecovery = false;
                bSteamMoistener = false;
                bWaterMoistener = false;
            }

            // After both checks, bNeedsColdWaterACCircuit can only be true when bNeedsACUnit and
            // bNeedsColdUnit are also true. The AC cold-water circuit therefore always links to
            // units built in CreateACUnit and CreateColdUnit.
            if (building.UnitCooling.Count < 1)
            {
                bNeedsColdUnit = false;
                bNeedsColdWaterCircuit = false;
                bNeedsColdWaterACCircuit = false;
            }

            // Extras are read from every existing AC unit, so one unit with heat recovery or a
            // given humidifier type is enough to add that component. If steam and evaporative
            // types are both present, both moisteners are configured.
            foreach (P7ACSystemUnit acUnit in building.UnitAC.Values)
            {
                if (acUnit.OperatingData.enumTypeHeatRecovery == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_NoTransfer || acUnit.OperatingData.enumTypeHeatRecovery == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_WithTransfer)
                {
                    bHeatRecovery = true;
                }
                if (bHumidification == true)
                {
                    if (acUnit.enumTypeHumidification == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem.Evaporative_NotControlable || acUnit.enumTypeHumidification == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem.Evaporative_Controlable)
                    {
                        bWaterMoistener = true;
                    }
                    else if (acUnit.enumTypeHumidification == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationSystem.Steam)
                    {
                        bSteamMoistener = true;
                    }
                    // Each qualifying unit overwrites the requirement, so the last one in
                    // iteration order wins. For example, WithTolerance followed by NoTolerance
                    // leaves NoTolerance.
                    sHumidificationRequirement = (short)acUnit.OperatingData.enumHumidificationRequirement;
                }                
            }
        }

        internal void DeleteExistingSystems(DIN18599Building building)
        {
            // Relations are removed first, while the unit collections still list the IDs to remove
            // them by.
            foreach(P7ColdGenerationUnit coldUnit in building.UnitCooling.Values)
            {
                building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(coldUnit.strObjectID);
            }
            foreach(P7ACSystemUnit acUnit in building.UnitAC.Values)
            {
                building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(acUnit.strObjectID);
            }
            // Units and all three circuit kinds are removed whatever the analysis found, so a
            // building that needs nothing ends up with no cooling or AC system.
            building.DeleteAllUnitsAC();
            building.DeleteAllUnitsCooling();
            building.DeleteAllCircuitsAir();
            building.DeleteAllCircuitsColdWater();
            building.DeleteAllCircuitsColdWaterForAC();
        }

        internal void CreateACUnit(DIN18599Building building)
        {
            if (!bNeedsACUnit)
                return;

            // Heat recovery and the moisteners are configured on the new unit only when the
            // analysis flagged them; otherwise they keep whatever NewUnitAC gave.
            P7ACSystemUnit acUnit = building.NewUnitAC(strACUnitID, "EnEV Referenzanlage - Erzeugungseinheit RLT");
            SetACUnitParameters(acUnit);
            if (bHeatRecovery)
            {
                SetHeatRecoveryParameters(acUnit.HeatRecovery);
            }
            if (bSteamMoistener)
            {
                SetSteamMoistenerParameters(building,acUnit.SteamMoistener);
            }
            if (bWaterMoistener)
            {
                SetWaterMoistenerParameters(acUnit.WaterMoistener,acUnit);
            }
        }


        internal void CreateColdUnit (DIN18599Building building)
        {
            if (!bNeedsColdUnit)
                return;

            // The chiller unit is built from building-level generator and pump types plus
            // unit-level components that point to them by strObjectID. The IDs are fixed, so a
            // building gets one of each.
            P7ColdGenerationUnit coldUnit = building.NewUnitCooling(strColdUnitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte");
            SetColdUnitParameters(coldUnit);
            P7ColdGenerator generator = building.NewColdGenerator("EnEV_ColdUnit_GeneratorType","EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger Type");
            SetColdGeneratorParameters(generator);
            P7ColdGeneratorComponent generatorComponent = coldUnit.NewColdGeneratorCompressionChiller("EnEV_ColdUnit_Generator", "EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger");
            // Links the compression-chiller component to the generator type just created, whose
            // parameters live on that building-level object.
            generatorComponent.strGeneratorID = generator.strObjectID;
            SetColdGeneratorComponentParameters(building,generatorComponent);
            P7CircuitPump pump = building.NewP7CircuitPump("EnEV_ColdUnit_PrimaryPumpType","EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe Type");
            // Passing ColdGenerationPrimaryCircuit gives the primary pump component a flow ratio
            // of 0.30 and no pump control in SetPumpComponentParameters.
            SetPumpParameters(pump, CircuitType.ColdGenerationPrimaryCircuit);
            P7CircuitPumpComponent pumpComponent = coldUnit.NewPrimaryCircuitPump("EnEV_ColdUnit_PrimaryPump", "EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe");
            pumpComponent.strPumpID = pump.strObjectID;
            SetPumpComponentParameters(pumpComponent, CircuitType.ColdGenerationPrimaryCircuit);
        }

        internal void CreateAirCircuit(DIN18599Building building)
        {
            // Set by a zone with any air conditioning, and only when the model had an AC unit.
            if (bNeedsAirCircuit)
            {
                P7AirCircuit airCircuit = building.NewCircuitAir(strAirCircuitID, "EnEV Referenzanlage - Kaltluftkreis");
                // Since bNeedsAirCircuit implies bNeedsACUnit, this relation names the AC unit
                // created in CreateACUnit.
                building.UnitCircuitInterrelation.AddRelation(strACUnitID,strAirCircuitID);
                P7AirEmission emission = building.NewEmissionAir("EnEV_ColdAirCircuit_EmissionType","EnEV Referenzanlage - Kaltluftkreis Übergabe Type");
                SetAirEmissionParameters(emission);
                foreach(P0Zone zone in building.Zones.Values)
                {
                    // Unlike the analysis, this test skips the heated-or-cooled check and accepts
                    // every air-conditioning type except NotAirConditionioned.
                    if (zone.ResultsParameterZone.bIsNonResidentialZone && zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != AirConditioning.NotAirConditionioned)
                    {
                        // The component ID appends the zone's object ID, so each zone gets its own
                        // emission component. All of them share the one emission type through
                        // strEmissionID.
                        P7EmissionComponent emissionComponent = airCircuit.NewEmission("EnEV_AirCircuit_Emission " + zone.strObjectID, "EnEV Referenzanlage - Luftkreis Übergabe Zone " + zone.strName);
                        emissionComponent.strEmissionID = emission.strObjectID;
                        emissionComponent.strIDLink = zone.strObjectID;
                    }
                }
                P7AirDistribution distribution = airCircuit.NewDistribution("EnEV_ColdAirCircuit_Distribution","EnEV Referenzanlage - Kaltluftkreis Verteilung");
                SetAirDistributionParameters(distribution);
            }
        }

        internal void CreateColdWaterCircuits(DIN18599Building building)
        {
            if (bNeedsColdWaterCircuit)
            {
                P7ColdWaterCircuit circuit = building.NewCircuitColdWater(strColdWaterCircuitID, "EnEV Referenzanlage - Kaltwasserkreis");
                // Since bNeedsColdWaterCircuit implies bNeedsColdUnit, this relation refers to the
                // chiller unit created in CreateColdUnit. The circuit type here is ColdWater,
                // which yields 14/18 °C.
                building.UnitCircuitInterrelation.AddRelation(strColdUnitID,strColdWaterCircuitID);
                SetCircuitTemperatures(circuit, circuit.enCircuitType);
                P7ColdWaterEmission emission = building.NewEmissionColdWater("EnEV_ColdWaterCircuit_EmissionType","EnEV Referenzanlage - Kaltwasserkreis Übergabe Type");
                SetColdWaterEmissionParameters(emission);
                foreach(P0Zone zone in building.Zones.Values)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // This is the same static-cooling test as in AnalyzeBuilding, though the
                        // heated-or-cooled check is not repeated here.
                        if (zone.enumConditioningByStaticSystems == (short)ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)ConditioningStatic.HeatedAndCooled)
                        {
                            P7EmissionComponent emissionComponent = circuit.NewEmission("EnEV_ColdWaterCircuit_Emission " + zone.strObjectID, "EnEV Referenzanlage - Kaltwasserkreis Übergabe Zone " + zone.strName);
                            SetEmissionComponentParameters(emissionComponent, circuit.enCircuitType);
                            emissionComponent.strEmissionID = emission.strObjectID;
                            emissionComponent.strIDLink = zone.strObjectID;
                        }
                    }
                }
                P7ColdWaterDistribution distribution = circuit.NewDistribution("EnEV_ColdWaterCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis Verteilung");
                SetColdWaterDistributionParameters(distribution);
                // One pump type is shared by the circuit's single pump component, which hangs off
                // the distribution rather than the unit. ColdWater gives it a flow ratio of 0.10
                // with pump control.
                P7CircuitPump pump = building.NewP7CircuitPump("EnEV_ColdWaterCircuit_PumpType", "EnEV Referenzanlage - Kaltwasserkreis Pumpe Type");
                SetPumpParameters(pump, circuit.enCircuitType);
                P7CircuitPumpComponent pumpComponent = distribution.NewPump("EnEV_ColdWaterCircuit_Pump", "EnEV Referenzanlage - Kaltwasserkreis Pumpe");
                pumpComponent.strPumpID = pump.strObjectID;
                SetPumpComponentParameters(pumpComponent, circuit.enCircuitType);
            }
            if(bNeedsColdWaterACCircuit)
            {
                P7ColdWaterForACCircuit circuit = building.NewCircuitColdWaterAC(strColdWaterACCircuitID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT");
                building.UnitCircuitInterrelation.AddRelation(strColdUnitID,strColdWaterACCircuitID);
                SetCircuitTemperatures(circuit, circuit.enCircuitType);
                P7ColdWaterForACEmission emission = building.NewEmissionColdWaterAC("EnEV_ColdWaterACCircuit_EmissionType", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe Type");
                // The single emission component links to the AC unit's ID instead of a zone. No
                // pump is added to this circuit, and its emission type gets no parameters.
                P7EmissionComponent emissionComponent = circuit.NewEmission("EnEV_ColdWaterACCircuit_Emission " + strACUnitID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe RLT-Einheit " + strACUnitID);
                SetEmissionComponentParameters(emissionComponent, circuit.enCircuitType);
                emissionComponent.strEmissionID = emission.strObjectID;
                emissionComponent.strIDLink = strACUnitID;
                P7ColdWaterForACDistribution distribution = circuit.NewDistribution("EnEV_ColdWaterACCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Verteilung");
                SetColdWaterACDistributionParameters(distribution);
            }
        }

        internal void SetColdUnitParameters (P7ColdGenerationUnit coldUnit)
        {
            coldUnit.enumCoolingSystem = CoolingSystem.ColdWater;
            coldUnit.ftheta_VL = 6.00f;
            coldUnit.ftheta_RL = 12.00f;
        }

        internal void SetColdGeneratorParameters (P7ColdGenerator generator)
        {
            // Sets an air-cooled compression chiller with R134a and reciprocating or scroll
            // compressors in multistage control. These values are the same for every building.
            generator.enumChiller = (short)Chiller.CompressionChiller;
            generator.enumRefrigerantMedium = (short)ChillerRefrigerantMedium.R134a;
            generator.enumCompressor = (short)ChillerCompressor.ReciprocatingScrollCompressor;
            generator.enumControlReciprocatingCompressor = (short)ChillerCompressorControlAirCooled.MultistageOperation;
            generator.enumCompressionChiller = (short)ChillerCompression.AirCooled;
        }

        internal void SetColdGeneratorComponentParameters (DIN18599Building building, P7ColdGeneratorComponent generatorComponent)
        {
            // Copies the building's electricity energy-source ID, so the chiller runs on whatever
            // carrier the building names for electrical energy.
            generatorComponent.strEnergySource = building.BuildingParameters.strEnergySourceIDForElectricalEnergy;
        }

        internal void SetACUnitParameters (P7ACSystemUnit acUnit)
        {
            // All four values are fixed. Beyond the extras chosen in CreateACUnit, no data from
            // the deleted AC units carries over to the reference unit.
            acUnit.bIntegratedFluidCirculationSystem = true;
            acUnit.btheta_h_ac_Standard = true;
            // specific fan power of supply and exhaust air [kW/(m³/s)], as the EnEV 2009 reference unit has it
            acUnit.fP_sfp_ZUL = 1.5f;
            acUnit.fP_sfp_ABL = 1.0f;
        }

        internal void SetHeatRecoveryParameters (P7ACHeatRecovery heatRecovery)
        {
            heatRecovery.enumHeatRecovery = (short)ACHeatRecovery.CirculatingHeatExchange; // high-efficiency circulating system with frost control
        }

        internal void SetSteamMoistenerParameters (DIN18599Building building, P7ACSteamMoistener steamMoistener)
        {
            steamMoistener.enumSteamGeneration = (short)ACSteamGeneration.Electric;
            // Like the chiller, the steam humidifier uses the building's electricity energy-source
            // ID.
            steamMoistener.strEnergySource = building.BuildingParameters.strEnergySourceIDForElectricalEnergy;
        }

        internal void SetWaterMoistenerParameters (P7ACWaterMoistener waterMoistener, P7ACSystemUnit acUnit)
        {
            waterMoistener.enumTypeWaterMoistener = (short)ACWaterMoisturisation.RecirculatingAirSpray; // adiabatic spray humidifier
            // WithTolerance maps to Setpoint6 and NoTolerance to Setpoint8. Any other value,
            // including the initial -1, leaves enumSetpointMoisture unchanged.
            if (sHumidificationRequirement == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationRequirement.WithTolerance)
            {
                waterMoistener.enumSetpointMoisture = (short)ACSetpointMoisturisation.Setpoint6;
            }
            else
            {
                if (sHumidificationRequirement == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HumidificationRequirement.NoTolerance)
                {
                    waterMoistener.enumSetpointMoisture = (short)ACSetpointMoisturisation.Setpoint8;
                }
            }
        }

        internal void SetCircuitTemperatures(P7Circuit circuit, CircuitType circuitType)
        {
            // The cold-water circuit gets 14/18 °C and the AC cold-water circuit 6/12 °C, as the
            // unit feeding it. Any other type is left unchanged.
            if (circuitType == CircuitType.ColdWater)
            {
                circuit.ftheta_VL = 14.00f;
                circuit.ftheta_RL = 18.00f;
            }
            else
            {
                if (circuitType == CircuitType.ColdWaterForAC)
                {
                    circuit.ftheta_VL = 6.00f;
                    circuit.ftheta_RL = 12.00f;
                }
            }
        }

        internal void SetColdWaterEmissionParameters(P7ColdWaterEmission emission)
        {
            // Set once on the shared emission type, so every zone's cold-water emission component
            // gets this ceiling type.
            emission.enumEmissionType = (short)EmissionType.Coldwater16_18_Ceiling;
        }

        internal void SetAirEmissionParameters(P7AirEmission emission)
        {
            // Set once on the shared air emission type that every zone's air emission component
            // refers to.
            emission.beta_vc_ce_Standard = true;
            emission.beta_vh_ce_Standard = true;
        }

        internal void SetEmissionComponentParameters (P7EmissionComponent emissionComponent, CircuitType circuitType)
        {
            // Only static cold-water emissions get the standard auxiliary-energy flag; the AC
            // cold-water emission component is returned unchanged.
            if (circuitType == CircuitType.ColdWater)
            {
                emissionComponent.bf_c_ce_aux_Standard = true;
            }
        }

        internal void SetAirDistributionParameters(P7AirDistribution distribution)
        {
            distribution.fA_K_A = 0.0f;
        }

        internal void SetColdWaterDistributionParameters(P7ColdWaterDistribution distribution)
        {
              
        }

        internal void SetColdWaterACDistributionParameters(P7ColdWaterForACDistribution distribution)
        {
            // Pipes of the AC cold-water distribution are placed inside the building.
            distribution.enumPipePlacement = (short)DistributionPipePlacement.InsideBuilding;
        }

        internal void SetPumpParameters(P7CircuitPump pump, CircuitType circuitType)
        {
            // Every pump type gets bP_Pump_Standard false, whatever circuit type is passed.
            pump.bP_Pump_Standard=false;
        }

        internal void SetPumpComponentParameters(P7CircuitPumpComponent pumpComponent, CircuitType circuitType)
        {
            // These three settings apply to every pump component. The branch below adds the
            // overflow valve, flow ratio and control: ColdWater gets 0.10 with control, and the
            // primary and AC circuits get 0.30 without. Other circuit types keep only these three
            // settings.
            pumpComponent.bHydraulicBalance = true;
            pumpComponent.bHydraulicDecoupling = true;
            pumpComponent.enumOperationModePumps = 2; // Drehzahl-Anpassung, as the P7 calculator reads it for the reference
            if (circuitType == CircuitType.ColdWater)
            {
                pumpComponent.bOverflowValve = true;
                pumpComponent.fRatioVdot_Z = 0.10f;
                pumpComponent.bPumpControled = true;
            }
            else
            {
                if (circuitType == CircuitType.ColdGenerationPrimaryCircuit || circuitType == CircuitType.ColdWaterForAC)
                {
                    pumpComponent.bOverflowValve = true;
                    pumpComponent.fRatioVdot_Z = 0.30f;
                    pumpComponent.bPumpControled = false;
                }
            }
        }
    }
}
