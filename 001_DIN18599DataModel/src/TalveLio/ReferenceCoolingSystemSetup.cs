/*
 * Replaces a building's cooling plant with a fixed reference setup of chillers, chilled-water
 * circuits and adjusted AC units. Apply first classifies the zones. If no conditioned
 * non-residential zone exists, it removes the cooling units and cooling RV circuits and stops
 * there. Otherwise AnalyzeCoolingDemand fills the shared flags and cooledFloorArea, existing cold
 * units and chilled-water circuits are deleted, and AC units are rewritten. One or two cold
 * generation units are then created, split at 5000 cooled floor area. Air circuits are adjusted,
 * and the new chilled-water circuits are linked to the units by the fixed ID fields. The creation
 * methods read the flags, so they only work after AnalyzeCoolingDemand has run.
 */
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
namespace TalveLio
{
    using DIN18599DataModel.DIN18599Enumerations;
    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.P7Cooling;
    using System.Runtime.InteropServices;
    [ComVisible(false)]
    internal class ReferenceCoolingSystemSetup
    {
        /// <summary>
        /// Holds the last residential zone seen by DetectZoneTypes. It is not cleared there, so it
        /// keeps an earlier value when no residential zone is found.
        /// </summary>
        public P0Zone residentialZone;
        public bool hasResidentialZone;
        public bool hasNonResidentialZone;
        /// <summary>
        /// Set when any non-residential zone is statically cooled or has AC with cooling. It is
        /// cleared when the building has no cooling units, and CreateColdGenerationUnit does
        /// nothing while it is false.
        /// </summary>
        private bool needsColdGeneration;
        private bool needsColdWaterCircuit;
        private bool needsColdWaterForACCircuit;
        public bool hasACHeating;
        /// <summary>
        /// Sum of fA_NGF over statically cooled non-residential zones. Values up to 5000 select the
        /// low-temperature unit, and larger values select the high-temperature unit.
        /// </summary>
        private float cooledFloorArea;
        /// <summary>
        /// True only when cold generation is needed, cooledFloorArea exceeds 5000 and the AC
        /// chilled-water circuit is needed.
        /// </summary>
        private bool needsSecondColdUnit;
        /// <summary>
        /// These IDs name the created units and circuits and are also the keys passed to
        /// AddRelation. SetColdGenerationUnitParameters compares a unit's strObjectID with
        /// idColdUnitHighTemperature to pick its temperatures.
        /// </summary>
        private string idColdUnitLowTemperature = "GEG_ColdUnit_6_12";
        private string idColdUnitHighTemperature = "GEG_ColdUnit_14_18";
        private string idColdWaterCircuit = "GEG_ColdWaterCircuit";
        private string idColdWaterACCircuit = "GEG_ColdWaterACCircuit";

        public ReferenceCoolingSystemSetup()
        {
        }

        /// <summary>
        /// For example, 3000 cooled area gives only the low-temperature unit. 8000 with AC cooling
        /// gives the high-temperature unit plus the low-temperature unit, and 8000 without AC
        /// cooling gives only the high-temperature unit.
        /// </summary>
        internal void Apply(DIN18599Building building)
        {
            this.DetectZoneTypes(building);
            if (this.hasNonResidentialZone)
            {
                this.AnalyzeCoolingDemand(building);
                this.RemoveExistingCoolingSystems(building);
                this.AdjustACUnits(building);
                if (this.cooledFloorArea <= 5000f)
                {
                    this.CreateColdGenerationUnit(building, this.idColdUnitLowTemperature);
                }
                else
                {
                    this.CreateColdGenerationUnit(building, this.idColdUnitHighTemperature);
                    if (this.needsSecondColdUnit)
                    {
                        this.CreateColdGenerationUnit(building, this.idColdUnitLowTemperature);
                    }
                }
                this.AdjustAirCircuits(building);
                this.CreateColdWaterCircuits(building);
            }
            else
            {
                // With no conditioned non-residential zone, the AC units and air circuits are left
                // untouched here.
                this.RemoveCoolingSystems(building);
            }
        }

        internal void RemoveCoolingSystems(DIN18599Building building)
        {
            building.DeleteAllUnitsCooling();
            building.DeleteAllCircuitsCoolingRV();
        }

        /// <summary>
        /// Zones that are neither heated nor cooled do not count toward either flag.
        /// </summary>
        internal void DetectZoneTypes(DIN18599Building building)
        {
            this.hasResidentialZone = false;
            this.hasNonResidentialZone = false;
            foreach (P0Zone zone in building.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.hasNonResidentialZone = true;
                    }
                    else
                    {
                        this.hasResidentialZone = true;
                        this.residentialZone = zone;
                    }
                }
            }
        }

        /// <summary>
        /// All flags and the area are reset first, so a repeated Apply does not carry over earlier
        /// results. Unlike DetectZoneTypes, this method does not skip zones that are neither heated
        /// nor cooled.
        /// </summary>
        internal void AnalyzeCoolingDemand(DIN18599Building building)
        {
            this.needsColdGeneration = false;
            this.needsColdWaterCircuit = false;
            this.needsColdWaterForACCircuit = false;
            this.hasACHeating = false;
            this.cooledFloorArea = 0f;
            this.needsSecondColdUnit = false;
            foreach (P0Zone zone in building.Zones.Values)
            {
                if (zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if ((zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled) || (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled))
                    {
                        this.needsColdGeneration = true;
                        this.needsColdWaterCircuit = true;
                        this.cooledFloorArea += zone.ResultsParameterZone.fA_NGF;
                    }
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        this.hasACHeating = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        this.hasACHeating = true;
                        this.needsColdGeneration = true;
                        this.needsColdWaterForACCircuit = true;
                    }
                }
            }
            // Without AC units, the AC-related flags are cleared even when zones request AC
            // heating or cooling.
            if (building.UnitAC.Count < 1)
            {
                this.needsColdWaterForACCircuit = false;
                this.hasACHeating = false;
            }
            // Without existing cooling units, no chiller or chilled-water circuit is created.
            // cooledFloorArea keeps its sum, so the 5000 comparisons in Apply still run.
            if (building.UnitCooling.Count < 1)
            {
                this.needsColdGeneration = false;
                this.needsColdWaterCircuit = false;
                this.needsColdWaterForACCircuit = false;
            }
            if (this.needsColdGeneration && ((this.cooledFloorArea > 5000f) && this.needsColdWaterForACCircuit))
            {
                this.needsSecondColdUnit = true;
            }
        }

        /// <summary>
        /// Each cold unit's relations are deleted before the units themselves, while their IDs can
        /// still be read from UnitCooling.
        /// </summary>
        internal void RemoveExistingCoolingSystems(DIN18599Building building)
        {
            foreach (P7ColdGenerationUnit coldUnit in building.UnitCooling.Values)
            {
                building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(coldUnit.strObjectID);
            }
            building.DeleteAllUnitsCooling();
            building.DeleteAllCircuitsColdWater();
            building.DeleteAllCircuitsColdWaterForAC();
            if (!this.hasNonResidentialZone)
            {
                foreach (P7ACSystemUnit acUnit in building.UnitAC.Values)
                {
                    building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(acUnit.strObjectID);
                }
                building.DeleteAllUnitsAC();
                building.DeleteAllCircuitsAir();
            }
        }

        /// <summary>
        /// Existing AC units are kept and only their parameters are overwritten.
        /// </summary>
        internal void AdjustACUnits(DIN18599Building building)
        {
            foreach (P7ACSystemUnit acUnit in building.UnitAC.Values)
            {
                this.SetACUnitParameters(acUnit);
            }
        }

        /// <summary>
        /// The generator type and primary pump type are building-level objects whose IDs get unitId
        /// appended, so two units get distinct types. The component IDs inside each unit are the
        /// same for both units. Components point to their types through strGeneratorID and
        /// strPumpID.
        /// </summary>
        internal void CreateColdGenerationUnit(DIN18599Building building, string unitId)
        {
            if (this.needsColdGeneration)
            {
                P7ColdGenerationUnit coldUnit = building.NewUnitCooling(unitId, "GEG Referenzanlage - Erzeugungseinheit Kälte");
                this.SetColdGenerationUnitParameters(coldUnit);
                P7ColdGenerator generatorType = building.NewColdGenerator("GEG_ColdUnit_GeneratorType_" + unitId, "GEG Referenzanlage - Erzeugungseinheit Kälte Erzeuger Type");
                this.SetColdGeneratorParameters(generatorType);
                P7ColdGeneratorComponent generator = coldUnit.NewColdGeneratorCompressionChiller("GEG_ColdUnit_Generator", "GEG Referenzanlage - Erzeugungseinheit Kälte Erzeuger");
                generator.strGeneratorID = generatorType.strObjectID;
                // The chiller takes the building's electrical energy source ID.
                this.SetColdGeneratorEnergySource(building, generator);
                P7CircuitPump pumpType = building.NewP7CircuitPump("GEG_ColdUnit_PrimaryPumpType_" + unitId, "GEG Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe Type");
                P7CircuitPumpComponent pump = coldUnit.NewPrimaryCircuitPump("GEG_ColdUnit_PrimaryPump", "GEG Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe");
                pump.strPumpID = pumpType.strObjectID;
                this.SetPumpParameters(pumpType, pump, P0Enums.CircuitType.ColdGenerationPrimaryCircuit);
            }
        }

        /// <summary>
        /// Every air distribution gets its fA_K_A set to 0. Only emissions of circuit type ColdAir
        /// are changed, and the cast throws InvalidCastException if such an emission is not a
        /// P7AirEmission.
        /// </summary>
        internal void AdjustAirCircuits(DIN18599Building building)
        {
            foreach (P7AirCircuit airCircuit in building.CircuitAir.Values)
            {
                foreach (P7AirDistribution airDistribution in airCircuit.Distributions)
                {
                    this.SetAirDistributionParameters(airDistribution);
                }
            }
            foreach (P7Emission emission in building.P7Emissions.Values)
            {
                if (emission.enCircuitType == P0Enums.CircuitType.ColdAir)
                {
                    this.SetAirEmissionParameters((P7AirEmission)emission);
                }
            }
        }

        /// <summary>
        /// Each circuit is built only when its flag is set. Both flags can only be true while
        /// needsColdGeneration is true, so the unit they link to has been created by Apply.
        /// </summary>
        internal void CreateColdWaterCircuits(DIN18599Building building)
        {
            if (this.needsColdWaterCircuit)
            {
                P7ColdWaterCircuit coldWaterCircuit = building.NewCircuitColdWater(this.idColdWaterCircuit, "GEG Referenzanlage - Kaltwasserkreis");
                // Uses the same 5000 split as Apply, so the circuit links to whichever unit was
                // created for this area.
                if (this.cooledFloorArea <= 5000f)
                {
                    building.UnitCircuitInterrelation.AddRelation(this.idColdUnitLowTemperature, this.idColdWaterCircuit);
                }
                else
                {
                    building.UnitCircuitInterrelation.AddRelation(this.idColdUnitHighTemperature, this.idColdWaterCircuit);
                }
                this.SetCircuitTemperatures(coldWaterCircuit, coldWaterCircuit.enCircuitType);
                P7ColdWaterEmission coldWaterEmission = building.NewEmissionColdWater("GEG_ColdWaterCircuit_EmissionType", "GEG Referenzanlage - Kaltwasserkreis Übergabe Type");
                this.SetColdWaterEmissionParameters(coldWaterEmission);
                // Each statically cooled non-residential zone gets its own emission component,
                // named with the zone's ID. All of these share the single emission type created
                // above.
                foreach (P0Zone zone in building.Zones.Values)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone && ((zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled) || (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)))
                    {
                        P7EmissionComponent emissionComponent = coldWaterCircuit.NewEmission("GEG_ColdWaterCircuit_Emission " + zone.strObjectID, "GEG Referenzanlage - Kaltwasserkreis Übergabe Zone " + zone.strName);
                        this.SetEmissionComponentParameters(emissionComponent, coldWaterCircuit.enCircuitType);
                        emissionComponent.strEmissionID = coldWaterEmission.strObjectID;
                        emissionComponent.strIDLink = zone.strObjectID;
                    }
                }
                P7ColdWaterDistribution distribution = coldWaterCircuit.NewDistribution("GEG_ColdWaterCircuit_Distribution", "GEG Referenzanlage - Kaltwasserkreis Verteilung");
                this.SetColdWaterDistributionParameters(distribution);
                P7CircuitPump pumpType = building.NewP7CircuitPump("GEG_ColdWaterCircuit_PumpType", "GEG Referenzanlage - Kaltwasserkreis Pumpe Type");
                P7CircuitPumpComponent pump = distribution.NewPump("GEG_ColdWaterCircuit_Pump", "GEG Referenzanlage - Kaltwasserkreis Pumpe");
                pump.strPumpID = pumpType.strObjectID;
                this.SetPumpParameters(pumpType, pump, coldWaterCircuit.enCircuitType);
            }
            if (this.needsColdWaterForACCircuit)
            {
                P7ColdWaterForACCircuit acCircuit = building.NewCircuitColdWaterAC(this.idColdWaterACCircuit, "GEG Referenzanlage - Kaltwasserkreis zur RLT");
                // The AC circuit always links to the low-temperature unit. Above 5000 that unit
                // exists because needsSecondColdUnit is true exactly when this circuit is needed.
                building.UnitCircuitInterrelation.AddRelation(this.idColdUnitLowTemperature, this.idColdWaterACCircuit);
                this.SetCircuitTemperatures(acCircuit, acCircuit.enCircuitType);
                P7ColdWaterForACEmission acEmission = building.NewEmissionColdWaterAC("GEG_ColdWaterACCircuit_EmissionType", "GEG Referenzanlage - Kaltwasserkreis zur RLT Übergabe Type");
                // One emission component is added for every AC unit in the building, linked to it
                // through strIDLink.
                foreach (P7ACSystemUnit acUnit in building.UnitAC.Values)
                {
                    P7EmissionComponent acEmissionComponent = acCircuit.NewEmission("GEG_ColdWaterACCircuit_Emission " + acUnit.strObjectID, "GEG Referenzanlage - Kaltwasserkreis zur RLT Übergabe RLT-Einheit " + acUnit.strName);
                    this.SetEmissionComponentParameters(acEmissionComponent, acCircuit.enCircuitType);
                    acEmissionComponent.strEmissionID = acEmission.strObjectID;
                    acEmissionComponent.strIDLink = acUnit.strObjectID;
                }
                P7ColdWaterForACDistribution acDistribution = acCircuit.NewDistribution("GEG_ColdWaterACCircuit_Distribution", "GEG Referenzanlage - Kaltwasserkreis zur RLT Verteilung");
                this.SetColdWaterForACDistributionParameters(acDistribution);
            }
        }

        /// <summary>
        /// The high-temperature ID gets ftheta_VL 14 and ftheta_RL 18. Any other ID gets 6 and 12.
        /// </summary>
        internal void SetColdGenerationUnitParameters(P7ColdGenerationUnit coldUnit)
        {
            coldUnit.enumCoolingSystem = CoolingSystem.ColdWater;
            if (coldUnit.strObjectID == this.idColdUnitHighTemperature)
            {
                coldUnit.ftheta_VL = 14f;
                coldUnit.ftheta_RL = 18f;
            }
            else
            {
                coldUnit.ftheta_VL = 6f;
                coldUnit.ftheta_RL = 12f;
            }
        }

        /// <summary>
        /// Every reference chiller type gets the same air-cooled compression chiller settings,
        /// including a fixed generator age.
        /// </summary>
        internal void SetColdGeneratorParameters(P7ColdGenerator generatorType)
        {
            generatorType.enumChiller = (short)Chiller.CompressionChiller;
            generatorType.enumRefrigerantMedium = (short)ChillerRefrigerantMedium.R134a;
            generatorType.enumCompressor = (short)ChillerCompressor.ReciprocatingScrollCompressor;
            generatorType.enumControlReciprocatingCompressor = (short)ChillerCompressorControlAirCooled.MultistageOperation;
            generatorType.enumCompressionChiller = (short)ChillerCompression.AirCooled;
            generatorType.sGeneratorAge = 0x7cb;
        }

        internal void SetColdGeneratorEnergySource(DIN18599Building building, P7ColdGeneratorComponent generator)
        {
            generator.strEnergySource = building.BuildingParameters.strEnergySourceIDForElectricalEnergy;
        }

        /// <summary>
        /// A unit with no heat exchange is switched to Recovery_NoTransfer, and every unit gets a
        /// heat recovery rate of 0.6.
        /// </summary>
        internal void SetACUnitParameters(P7ACSystemUnit acUnit)
        {
            acUnit.bIntegratedFluidCirculationSystem = false;
            acUnit.btheta_h_ac_Standard = true;
            if (acUnit.enumTypeHeatRecovery == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
            {
                acUnit.enumTypeHeatRecovery = (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_NoTransfer;
            }
            acUnit.fHeatRecoveryRate = 0.6f;
            if ((acUnit.P3ResultsForUnit.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction) || (acUnit.P3ResultsForUnit.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction))
            {
                acUnit.theta_ZUL_setpoint.SetConstantValues(18f);
            }
            float num = 0f;
            // When enAirConditioning is 0, both fan powers keep their previous values.
            if ((acUnit.P3ResultsForUnit.enAirConditioning != 0))
            {
                num = 0f;
                if (acUnit.bHasExtendedPower13779_HEPAFilter)
                {
                    num += 1f;
                }
                if (acUnit.bHasExtendedPower13779_GasFilter)
                {
                    num += 0.3f;
                }
                if (acUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1)
                {
                    num += 0.3f;
                }
                // Supply fan power is 1.5 plus 1 for a HEPA filter, 0.3 for a gas filter and 0.3
                // for heat recovery class H2 or H1. For example, HEPA plus gas filter gives 2.8.
                acUnit.fP_sfp_ZUL = 1.5f + num;
                num = 0f;
                if (acUnit.bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir)
                {
                    num += 1f;
                }
                if (acUnit.bHasExtendedPower13779_GasFilter_AlsoInExhaustAir)
                {
                    num += 0.3f;
                }
                if (acUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir)
                {
                    num += 0.3f;
                }
                // Exhaust fan power uses the same additions on a base of 1. For example, heat
                // recovery class alone gives 1.3.
                acUnit.fP_sfp_ABL = 1f + num;
            }
        }

        internal void SetCircuitTemperatures(P7Circuit circuit, P0Enums.CircuitType circuitType)
        {
            // The chilled-water circuit uses 14/18 °C and the AC chilled-water circuit 6/12 °C;
            // other circuit types keep their temperatures.
            if ((circuitType == P0Enums.CircuitType.ColdWater))
            {
                circuit.ftheta_VL = 14f;
                circuit.ftheta_RL = 18f;
            }
            else if (circuitType == P0Enums.CircuitType.ColdWaterForAC)
            {
                circuit.ftheta_VL = 6f;
                circuit.ftheta_RL = 12f;
            }
        }

        internal void SetColdWaterEmissionParameters(P7ColdWaterEmission coldWaterEmission)
        {
            coldWaterEmission.enumEmissionType = (short)EmissionType.Coldwater16_18_Ceiling;
        }

        internal void SetAirEmissionParameters(P7AirEmission airEmission)
        {
            airEmission.beta_vh_ce_Standard = true;
            airEmission.beta_vc_ce_Standard = true;
        }

        /// <summary>
        /// Only components on the ColdWater circuit get bf_c_ce_aux_Standard. AC chilled-water
        /// components keep their values as created.
        /// </summary>
        internal void SetEmissionComponentParameters(P7EmissionComponent emissionComponent, P0Enums.CircuitType circuitType)
        {
            if ((circuitType == P0Enums.CircuitType.ColdWater))
            {
                emissionComponent.bf_c_ce_aux_Standard = true;
            }
        }

        internal void SetAirDistributionParameters(P7AirDistribution airDistribution)
        {
            airDistribution.fA_K_A = 0f;
        }

        internal void SetColdWaterDistributionParameters(P7ColdWaterDistribution distribution)
        {
        }

        internal void SetColdWaterForACDistributionParameters(P7ColdWaterForACDistribution distribution)
        {
            distribution.enumPipePlacement = (short)DistributionPipePlacement.InsideBuilding;
        }

        /// <summary>
        /// Every pump gets hydraulic balance, decoupling and operation mode 2. ColdWater pumps are
        /// controlled, with ratio 0.1 and design value 20. Primary-circuit and ColdWaterForAC pumps
        /// are uncontrolled, with ratio 0.3 and design value 30. Other circuit types get only the
        /// common settings.
        /// </summary>
        internal void SetPumpParameters(P7CircuitPump pumpType, P7CircuitPumpComponent pump, P0Enums.CircuitType circuitType)
        {
            pump.bHydraulicBalance = true;
            pump.bHydraulicDecoupling = true;
            pump.enumOperationModePumps = 2; // Drehzahl-Anpassung, as the P7 calculator reads it for the reference
            if ((circuitType == P0Enums.CircuitType.ColdWater))
            {
                pump.bOverflowValve = true;
                pump.fRatioVdot_Z = 0.1f;
                pump.bPumpControled = true;
                pumpType.fP_d_spez_design = 20f;
            }
            else if (((circuitType == P0Enums.CircuitType.ColdGenerationPrimaryCircuit) || (circuitType == P0Enums.CircuitType.ColdWaterForAC)))
            {
                pump.bOverflowValve = true;
                pump.fRatioVdot_Z = 0.3f;
                pump.bPumpControled = false;
                pumpType.fP_d_spez_design = 30f;
            }
        }
    }
}
