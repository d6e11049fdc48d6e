using System;
using System.Linq;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace BrivaLio
{
    [ComVisible(false)]
    class ReferenceCoolingCodeCreator
    {
        // falls Villen Anlagentechnik existiert
        public bool hasResidentialZones;
        // falls Nichtwohngebäude existiert
        public bool hasNonResidentialZones;

        // falls Kältezonen existiert (zugehörige Raumlufttechnik/Kühlsystem wird eingefügt)
        private bool hasCoolingZones;

        // Kältezonen mit Übertragsbereitschaft existiert (Kaltwasserkreis wird eingefügt)
        private bool hasColdWaterCircuit;

        // Kältezone mit Luft-in-Luft-System in Nichtwohngebäude existiert (mit Kaltwasserkreis-zur-RLT/RLT-Einheit wird eingefügt)
        private bool hasColdWaterForACCircuit;

        // Raumluftechnik mit Luft-in-Luft-System in Nichtwohngebäude existiert (mit RLT-Einheit wird eingefügt)
        public bool hasAirConditioning;

        // Nettogrundfläche für Nichtwohngebäude in Referenzanlage
        private float nonResidentialNetFloorArea;

        // falls Netto-Grundfläche größer als 5000 m² ist in Nichtwohngebäude (Kaltwasserkreis-5-12 zur RLT mit Kaltwasserkreis-Temperaturen 14/18 wird eingefügt)
        private bool needsSecondColdUnit;

        // Kaltwasserkreis-Temperatur 6/12
        private string coldUnit6To12ID = "EnEV_ColdUnit_6_12";
        // Kaltwasserkreis-Temperatur 14/18
        private string coldUnit14To18ID = "EnEV_ColdUnit_14_18";

        // standard cold water circuit
        private string coldWaterCircuitID = "EnEV_ColdWaterCircuit";

        // standard cold water circuit for RLT
        private string coldWaterACCircuitID = "EnEV_ColdWaterACCircuit";

        // constructor
        public ReferenceCoolingCodeCreator() { }

        // creation of code lists for cooling
        internal void CreateCoolingCodeLists(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // check zones of type residential or non-residential
            CheckZoneTypes(building);

            // if building type is not non-residential return
            if (!this.hasNonResidentialZones)
                return;

            // check cooling and air-conditioning system in non-res in reference building
            CheckCoolingAndAirConditioning(building);

            // delete existing cooling and air-conditioning systems 
            DeleteExistingCoolingSystems(building);

            // parameters for unit with air-conditioning in reference building (only for non-res)
            SetAirConditioningUnits(building);

            // 6-12, if Nettogrundfläche in non-res not above 5000
            if (this.nonResidentialNetFloorArea <= 5000f)
            {
                // cold generation unit - lower compressor type
                CreateColdGenerationUnit(building, this.coldUnit6To12ID);
            }
            else
            {
                // cold generation unit - higher compressor type
                CreateColdGenerationUnit(building, this.coldUnit14To18ID);

                // The 14/18 unit already exists at this point; the 6/12 unit is added as well only
                // when a heating-and-cooling air-conditioning zone needs its own cold water
                // circuit to the RLT.
                if (this.needsSecondColdUnit)
                    // cold generation unit - lower compressor type
                    CreateColdGenerationUnit(building, this.coldUnit6To12ID);
            }

            // parameters for circuit-cold-air (only for non-res)
            SetAirCircuits(building);

            // parameters for circuit-cold-water (only for non-res)
            CreateColdWaterCircuits(building);
        }

        // check zones for residential or non-residential and air-conditioning system
        internal void CheckZoneTypes(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // Both flags are reset so a repeated call reflects only the current zones; a building
            // with no conditioned zone leaves both false and CreateCoolingCodeLists stops early.
            hasResidentialZones = false;
            hasNonResidentialZones = false;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in building.Zones.Values)
            {
                // non-conditioned zone -> no construction of technical systems
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    // Each conditioned zone sets exactly one of the two flags, so a mixed building
                    // ends with both true.
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                        // building type is non-residential
                        hasNonResidentialZones = true;
                    else
                        // building type is living
                        hasResidentialZones = true;
                }
            }
        }

        // check cooling and air-conditioning system in non-res in reference building
        internal void CheckCoolingAndAirConditioning(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // All results are reset before counting, so calling this twice never adds the floor
            // area twice.
            hasCoolingZones = false;
            hasColdWaterCircuit = false;
            hasColdWaterForACCircuit = false;
            hasAirConditioning = false;
            nonResidentialNetFloorArea = 0f;
            needsSecondColdUnit = false;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in building.Zones.Values)
            {
                // Only non-residential zones count toward cooling, air conditioning and the net
                // floor area; residential zones are ignored here even if cooled.
                if (zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    // non-res zone is conditioned by cooling system
                    if (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)
                    {
                        hasCoolingZones = true;
                        // A statically cooled zone always needs the standard cold water circuit,
                        // and its area drives the 5000 m² threshold; zones cooled only through air
                        // conditioning add no area.
                        hasColdWaterCircuit = true;
                        // save A_NGF of non-res
                        nonResidentialNetFloorArea += zone.ResultsParameterZone.fA_NGF;
                    }

                    // non-res zone is conditioned by air-conditioning system
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        // Heating-only air conditioning needs an RLT unit but no cold water
                        // circuit for it.
                        hasAirConditioning = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        hasAirConditioning = true;
                        hasCoolingZones = true;
                        // Heating-and-cooling air conditioning counts as cooling and needs the
                        // cold water circuit to the RLT.
                        hasColdWaterForACCircuit = true;
                    }
                }
            }

            // no air-conditioning system in reference building -> forget about air-conditioning
            if (building.UnitAC.Count < 1)
            {
                // Without an AC unit in the building there is nothing to attach the RLT circuit
                // to, so both AC flags are dropped.
                hasColdWaterForACCircuit = false;
                hasAirConditioning = false;
            }

            // no cooling system in reference building -> forget about cooling and air-conditioning
            if (building.UnitCooling.Count < 1)
            {
                // Without a cooling unit in the building every cooling flag is dropped, so
                // CreateColdGenerationUnit and CreateColdWaterCircuits create nothing.
                hasCoolingZones = false;
                hasColdWaterCircuit = false;
                hasColdWaterForACCircuit = false;
            }

            // if non-res Nettogrundfläche above 5000 -> second cold generation unit (6/12) for RLT --> cold water circuit for RLT
            if (hasCoolingZones && this.nonResidentialNetFloorArea > 5000f && hasColdWaterForACCircuit)
                needsSecondColdUnit = true;
        }

        // delete existing cooling and air-conditioning systems 
        internal void DeleteExistingCoolingSystems(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // delete relation
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit coolingUnit in building.UnitCooling.Values)
                building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(coolingUnit.strObjectID);

            // delete all data before indirectly cold generation and cold air
            building.DeleteAllUnitsCooling();
            // Circuits go after the unit relations and units, so no relation is left pointing at a
            // deleted unit.
            building.DeleteAllCircuitsColdWater();
            building.DeleteAllCircuitsColdWaterForAC();

            // if building type is non-residential -> go on, if not delete rest
            if (!this.hasNonResidentialZones)
            {
                // air-conditioning
                // delete relation
                foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in building.UnitAC.Values)
                    building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(acUnit.strObjectID);

                // AC units and air circuits are kept for non-residential buildings because
                // SetAirConditioningUnits and SetAirCircuits reconfigure them in place rather than
                // recreating them.
                building.DeleteAllUnitsAC();
                building.DeleteAllCircuitsAir();
            }
        }

        // parameters for unit with air-conditioning in reference building (only for non-res)
        internal void SetAirConditioningUnits(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // Existing AC units are reused and only their parameters are overwritten.
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in building.UnitAC.Values)
                // parameters for units with floating temperature
                SetAirConditioningUnitParameters(acUnit);
        }

        // creation of cooling units and its dependent components
        internal void CreateColdGenerationUnit(DIN18599DataModel.P0GeneralModel.DIN18599Building building, string unitID)
        {
            // if no cooling system -> return
            if (!this.hasCoolingZones)
                return;

            // cold generation unit
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit coolingUnit = building.NewUnitCooling(unitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte");
            // parameters for cold generation unit
            SetColdGenerationUnitParameters(coolingUnit);

            // create cold generator type
            DIN18599DataModel.P7Cooling.P7ColdGenerator generatorType = building.NewColdGenerator(("EnEV_ColdUnit_GeneratorType_" + unitID), "EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger Type");
            // parameters for cold generator type
            SetColdGeneratorParameters(generatorType);

            // create cold generator component (inside cooling unit)
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent generatorComponent = coolingUnit.NewColdGeneratorCompressionChiller("EnEV_ColdUnit_Generator", "EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger");
            // register cold generator type in generator component
            generatorComponent.strGeneratorID = generatorType.strObjectID;

            // append energy source for electrical energy
            SetElectricalEnergySource(building, generatorComponent);

            // create pump type
            DIN18599DataModel.P7Cooling.P7CircuitPump pumpType = building.NewP7CircuitPump("EnEV_ColdUnit_PrimaryPumpType_" + unitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe Type");
            // parameters for pump type
            SetPumpParameters(pumpType, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit);

            // create pump component (inside cooling unit)
            P7CircuitPumpComponent p7CircuitPumpComponent = coolingUnit.NewPrimaryCircuitPump("EnEV_ColdUnit_PrimaryPump", "EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe");
            // register pump type in pump component
            p7CircuitPumpComponent.strPumpID = pumpType.strObjectID;
            // parameters for pump component
            SetPumpComponentParameters(p7CircuitPumpComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit);
        }

        // creation of code lists for circuits
        internal void SetAirCircuits(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // cold air circuits
            foreach (P7AirCircuit airCircuit in building.CircuitAir.Values)
            {
                // cold-air distributions
                foreach (P7AirDistribution distribution in airCircuit.Distributions)
                    // parameters for cold-air distributions
                    SetAirDistributionParameters(distribution);
            }

            // cold-air emissions
            foreach (P7Emission emission in building.P7Emissions.Values)
            {
                // cold-air emissions
                if (emission.enCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdAir)
                    // parameters for cold-air emissions
                    SetAirEmissionParameters((P7AirEmission)emission);
            }
        }

        // creation of cold water circuits and its dependent components
        internal void CreateColdWaterCircuits(DIN18599DataModel.P0GeneralModel.DIN18599Building building)
        {
            // cold water circuit
            if (this.hasColdWaterCircuit)
            {
                // cold water circuit
                P7ColdWaterCircuit p7ColdWaterCircuit = building.NewCircuitColdWater(this.coldWaterCircuitID, "EnEV Referenzanlage - Kaltwasserkreis");
                // The circuit is tied to whichever unit was created for the same area threshold;
                // the comparison must match CreateCoolingCodeLists or the relation names a unit
                // that does not exist.
                if (this.nonResidentialNetFloorArea <= 5000f)
                    // register unit-circuit-interrelation to enable later addition of pumps and generators
                    building.UnitCircuitInterrelation.AddRelation(this.coldUnit6To12ID, this.coldWaterCircuitID);
                else
                    // register unit-circuit-interrelation to enable later addition of pumps and generators
                    building.UnitCircuitInterrelation.AddRelation(coldUnit14To18ID, this.coldWaterCircuitID);

                // parameters for cold water circuit
                SetCircuitParameters(p7ColdWaterCircuit, p7ColdWaterCircuit.enCircuitType);

                // create cold water emission type
                DIN18599DataModel.P7Cooling.P7ColdWaterEmission p7ColdWaterEmission = building.NewEmissionColdWater("EnEV_ColdWaterCircuit_EmissionType", "EnEV Referenzanlage - Kaltwasserkreis Übergabe Type");
                // parameters for cold water emission type
                SetColdWaterEmissionParameters(p7ColdWaterEmission);

                // create cold water emission (inside cold water circuit)
                P7EmissionComponent p7EmissionComponent;
                // One emission component is added per statically cooled non-residential zone,
                // linked by the zone's object id; the same zones are counted in
                // CheckCoolingAndAirConditioning.
                foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in building.Zones.Values)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // if zone is conditioned by static cooling system or cooling and air-conditioning system
                        if (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)
                        {
                            // The zone object id is part of the component id so each zone gets a
                            // distinct emission.
                            p7EmissionComponent = p7ColdWaterCircuit.NewEmission("EnEV_ColdWaterCircuit_Emission " + zone.strObjectID, "EnEV Referenzanlage - Kaltwasserkreis Übergabe Zone " + zone.strName);
                            // parameters for cold water emission
                            this.SetEmissionComponentParameters(p7EmissionComponent, p7ColdWaterCircuit.enCircuitType);
                            // register cold water emission type
                            p7EmissionComponent.strEmissionID = p7ColdWaterEmission.strObjectID;
                            // register zone object id
                            p7EmissionComponent.strIDLink = zone.strObjectID;
                        }
                    }
                }

                // cold water distribution
                P7ColdWaterDistribution p7ColdWaterDistribution = p7ColdWaterCircuit.NewDistribution("EnEV_ColdWaterCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis Verteilung");
                // parameters for cold water distribution
                SetColdWaterDistributionParameters(p7ColdWaterDistribution);

                // create pump type
                DIN18599DataModel.P7Cooling.P7CircuitPump p7CircuitPump = building.NewP7CircuitPump("EnEV_ColdWaterCircuit_PumpType", "EnEV Referenzanlage - Kaltwasserkreis Pumpe Type");
                // parameters for pump type
                SetPumpParameters(p7CircuitPump, p7ColdWaterCircuit.enCircuitType);

                // create pump component (inside cold water distribution)
                P7CircuitPumpComponent p7CircuitPumpComponent = p7ColdWaterDistribution.NewPump("EnEV_ColdWaterCircuit_Pump", "EnEV Referenzanlage - Kaltwasserkreis Pumpe");
                // register pump type in pump component
                p7CircuitPumpComponent.strPumpID = p7CircuitPump.strObjectID;
                // parameters for pump component
                SetPumpComponentParameters(p7CircuitPumpComponent, p7ColdWaterCircuit.enCircuitType);
            }
            // This circuit is always related to the 6/12 unit, which exists only when the area is
            // at most 5000 m² or needsSecondColdUnit is set.
            if (this.hasColdWaterForACCircuit)
            {
                // cold water circuit for RLT
                P7ColdWaterForACCircuit p7ColdWaterForACCircuit = building.NewCircuitColdWaterAC(this.coldWaterACCircuitID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT");
                // register unit-circuit-interrelation to enable later addition of pumps and generators
                building.UnitCircuitInterrelation.AddRelation(this.coldUnit6To12ID, this.coldWaterACCircuitID);
                // parameters for cold water circuit for RLT
                SetCircuitParameters(p7ColdWaterForACCircuit, p7ColdWaterForACCircuit.enCircuitType);

                // create cold water emission type for RLT
                P7ColdWaterForACEmission p7ColdWaterForACEmission = building.NewEmissionColdWaterAC("EnEV_ColdWaterACCircuit_EmissionType", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe Type");

                // create cold water emission (inside cold water circuit for RLT)
                P7EmissionComponent p7EmissionComponent;
                // One emission per AC unit, linked by the unit's object id, so every RLT unit is
                // fed by this circuit.
                foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in building.UnitAC.Values)
                {
                    // The AC unit object id keeps component ids distinct per unit.
                    p7EmissionComponent = p7ColdWaterForACCircuit.NewEmission("EnEV_ColdWaterACCircuit_Emission " + acUnit.strObjectID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe RLT-Einheit " + acUnit.strName);
                    // parameters for cold water emission for RLT
                    this.SetEmissionComponentParameters(p7EmissionComponent, p7ColdWaterForACCircuit.enCircuitType);
                    // register cold water emission type for RLT
                    p7EmissionComponent.strEmissionID = p7ColdWaterForACEmission.strObjectID;
                    // register AC unit object id
                    p7EmissionComponent.strIDLink = acUnit.strObjectID;
                }

                // cold water distribution for RLT
                P7ColdWaterForACDistribution p7ColdWaterForACDistribution = p7ColdWaterForACCircuit.NewDistribution("EnEV_ColdWaterACCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Verteilung");
                // parameters for cold water distribution for RLT
                SetColdWaterForACDistributionParameters(p7ColdWaterForACDistribution);
            }
        }

        //-------------------------------------------------------------------------------------

        // parameters for cold generation unit
        internal void SetColdGenerationUnitParameters(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit coolingUnit)
        {
            // attribute: Cooling system, options: "Direct cooling (P7.1)" = 0, "Indirect cooling (P7.2)" = 1
            coolingUnit.enumCoolingSystem = DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolingSystem.ColdWater;

            // temperatures threshold 5000m² in Nichtwohngebäude
            if (coolingUnit.strObjectID == this.coldUnit14To18ID)
            {
                // The 14/18 supply and return temperatures apply only to the unit created above
                // 5000 m²; every other id gets 6/12.
                coolingUnit.ftheta_VL = 14f;
                coolingUnit.ftheta_RL = 18f;
            }
            else
            {
                coolingUnit.ftheta_VL = 6f;
                coolingUnit.ftheta_RL = 12f;
            }
        }

        // parameters for cold generator type
        internal void SetColdGeneratorParameters(DIN18599DataModel.P7Cooling.P7ColdGenerator generatorType)
        {
            // attribute: Chiller,
            // options: "reversible chiller" = 0, "non-reversible chiller" = 1
            generatorType.enumChiller = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerType.ReversibleChiller;

            // attribute: Refrigerant medium,
            // options: "vapour compression chiller (P7.3)" = 0, "sorption chiller (P7.4)" = 1
            generatorType.enumRefrigerantMedium = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRefrigerantMedium.R134a;

            // attribute: CompressionChillerCompressor,
            // options: "reciprocating compressor (P7.3.1)" = 0, "centrifugal compressor (P7.3.2)" = 1, "Scroll compressor (P7.3.3)" = 2, "screw compresso (P7.3.4)" = 3
            generatorType.enumCompressor = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor.ReciprocatingScrollCompressor;

            // attribute: Control of reciprocating compressors,
            // options: "none" = 0, "cylinder activation (P7.5)" = 1, "cylinder deactivation (P7.6)" = 2, "Variable speed compressor (P7.7)" = 3
            generatorType.enumControlReciprocatingCompressor = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.MultistageOperation;

            // attribute: Compression chiller, options: split = 0, compact = 1
            generatorType.enumCompressionChiller = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.AirCooled;
        }

        // append energy source for electrical energy
        internal void SetElectricalEnergySource(DIN18599DataModel.P0GeneralModel.DIN18599Building building, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent generatorComponent)
        {
            // only electrical energy
            generatorComponent.strEnergySource = building.BuildingParameters.strEnergySourceIDForElectricalEnergy;
        }

        // parameters for unit with air-conditioning in reference building
        internal void SetAirConditioningUnitParameters(DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit)
        {
            // Reference AC units use the standard supply temperature and a fixed recovery rate of
            // 0.6 whenever any heat recovery type is set.
            acUnit.bIntegratedFluidCirculationSystem = false;
            acUnit.btheta_h_ac_Standard = true;
            if (acUnit.enumTypeHeatRecovery == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
                acUnit.fHeatRecoveryRate = 0f;
            else
                acUnit.fHeatRecoveryRate = 0.6f;

            // Any temperature-controlled AC unit gets a constant supply air setpoint of 18.
            if (acUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction ||
                acUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                // floating temperatur in heating case
                acUnit.theta_ZUL_setpoint.SetConstantValues(18f);

            // Every AC unit that is not NonAC gets specific fan powers of 1.5 for supply and 1.0
            // for exhaust air, since the added demand is zero.
            if (acUnit.P3ResultsForUnit.enAirConditioning != DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned)
            {
                float specificPowerDemand = 0;
                acUnit.fP_sfp_ZUL = 1.5f + specificPowerDemand;
                acUnit.fP_sfp_ABL = 1.0f + specificPowerDemand;
            }
        }

        // parameters for cold water circuit or cold water circuit for RLT
        internal void SetCircuitParameters(DIN18599DataModel.P7Cooling.P7Circuit circuit, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType circuitType)
        {
            // The cold water circuit uses 14/18 and the cold water circuit for RLT 6/12, as the
            // unit feeding it; any other circuit type leaves its temperatures unchanged.
            if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
            {
                circuit.ftheta_VL = 14f;
                circuit.ftheta_RL = 18f;
            }
            else if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC)
            {
                circuit.ftheta_VL = 6f;
                circuit.ftheta_RL = 12f;
            }
        }

        // parameters for cold water emission type
        internal void SetColdWaterEmissionParameters(DIN18599DataModel.P7Cooling.P7ColdWaterEmission emissionType)
        {
            // The reference building always uses overhead ceiling emission for static cooling.
            emissionType.enumEmissionType = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.EmissionType.Coldwater16_18_Ceiling;
        }

        // parameters for cold-air emission type
        internal void SetAirEmissionParameters(DIN18599DataModel.P7Cooling.P7AirEmission airEmission)
        {
            // Both transfer values for cold-air emissions take their standard settings.
            airEmission.beta_vh_ce_Standard = true;
            airEmission.beta_vc_ce_Standard = true;
        }

        // parameters for later uesd cold water emission
        internal void SetEmissionComponentParameters(DIN18599DataModel.P7Cooling.P7EmissionComponent emissionComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType circuitType)
        {
            // Only the static cold water circuit uses the standard auxiliary-energy factor; the
            // RLT circuit leaves it unchanged.
            if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
                emissionComponent.bf_c_ce_aux_Standard = true;
        }

        // parameters for later used cold-air distribution
        internal void SetAirDistributionParameters(DIN18599DataModel.P7Cooling.P7AirDistribution airDistribution)
        {
            // Cold-air distributions are treated as having no relevant area.
            airDistribution.fA_K_A = 0f;
        }

        // parameters for cold water distribution
        internal void SetColdWaterDistributionParameters(DIN18599DataModel.P7Cooling.P7ColdWaterDistribution distribution)
        {
        }

        // parameters for cold water distribution for RLT
        internal void SetColdWaterForACDistributionParameters(DIN18599DataModel.P7Cooling.P7ColdWaterForACDistribution distribution)
        {
            // The RLT distribution pipes are taken as uninsulated and indoors.
            distribution.enumPipePlacement = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.DistributionPipePlacement.InsideBuilding;
        }

        // parameters for pump type
        internal void SetPumpParameters(DIN18599DataModel.P7Cooling.P7CircuitPump pumpType, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType circuitType)
        {
            // Pumps do not use the standard power value.
            pumpType.bP_Pump_Standard = false;
        }

        // parameters for pump component
        internal void SetPumpComponentParameters(DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pumpComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType circuitType)
        {
            // Every pump is balanced, decoupled and run as two redundant pumps regardless of
            // circuit type.
            pumpComponent.bHydraulicBalance = true;
            pumpComponent.bHydraulicDecoupling = true;
            pumpComponent.enumOperationModePumps = 2; // Drehzahl-Anpassung, as the P7 calculator reads it for the reference

            if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
            {
                // Only the static cold water circuit pump is controlled and uses the 0.1 flow
                // ratio.
                pumpComponent.bOverflowValve = true;
                // Circuit-water ratio: $\plusminus$ 0.1 (sgl. no unit): Circuit for sensible indoor conditioning (cold water circuit)
                pumpComponent.fRatioVdot_Z = 0.1f;
                pumpComponent.bPumpControled = true;
            }
            else if (circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit || circuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC)
            {
                // Primary and RLT circuit pumps are uncontrolled with a flow ratio of 0.3.
                pumpComponent.bOverflowValve = true;
                pumpComponent.fRatioVdot_Z = 0.3f;
                pumpComponent.bPumpControled = false;
            }
        }
    }
}
