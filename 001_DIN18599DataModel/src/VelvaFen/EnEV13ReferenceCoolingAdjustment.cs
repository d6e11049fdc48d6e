/*
 * Rebuilds the building's cooling plant as the EnEV reference system, with AdjustCooling as the
 * entry point that calls the other methods in a fixed order. It first classifies the zones. If
 * none is non-residential, it deletes all cooling and stops. Otherwise it reads the existing
 * cooling demand, deletes the old cooling units and cold water circuits, resets the AC units,
 * creates one or two compression chiller units and finally builds the cold water circuits linked
 * to them. The flags and static cooled area set by DetermineZoneTypes and AnalyseCoolingDemand are
 * instance state that the later creation steps read, so those two must run first on the same
 * instance.
 */
using System.Runtime.InteropServices;

namespace VelvaFen
{
    /// <summary>
    /// Alle noch möglichen Anpassungen der Daten für EnEV'13
    /// </summary>
    [ComVisible(false)]
    internal class EnEV13ReferenceCoolingAdjustment
    {
        public bool bHasResidentialZones; //vollkommen egal, Wohngebäude
        public bool bHasNonResidentialZones; //nichtwohngebäude
        private bool bHasCooling; //es gibt Kühlung, egal ob wohn- oder nichtwohn
        private bool bHasStaticCooling;
        private bool bHasColdWaterForAC;
        public bool bHasAirConditioning; //wenn Klimatechnik, das ist EnEV spezifisch
        /// <summary>
        /// Sum of fA_NGF over non-residential zones with static cooling (only cooled, or heated and
        /// cooled). Its 5000 limit chooses between the 6/12 and the 14/18 unit.
        /// </summary>
        private float fStaticCooledArea;
        /// <summary>
        /// Set when the 14/18 unit is chosen but an AC cold water circuit is also needed, since
        /// that circuit is always related to the 6/12 unit.
        /// </summary>
        private bool bNeedsAdditionalColdUnit;
        /// <summary>
        /// These IDs serve both as object IDs of the created units and circuits and as the keys
        /// passed to AddRelation, and SetColdGenerationUnit compares against strColdUnitID_14_18,
        /// so all these uses depend on the same values.
        /// </summary>
        private string strColdUnitID_6_12 = "EnEV_ColdUnit_6_12";
        private string strColdUnitID_14_18 = "EnEV_ColdUnit_14_18";
        private string strColdWaterCircuitID = "EnEV_ColdWaterCircuit";
        private string strColdWaterACCircuitID = "EnEV_ColdWaterACCircuit";

        public EnEV13ReferenceCoolingAdjustment()
        {
        }

        /// <summary>
        /// The order matters: AnalyseCoolingDemand must see the existing cooling and AC units
        /// before DeleteExistingCoolingSystems removes them, because a building with no cooling
        /// units beforehand gets no reference cold unit at all.
        /// </summary>
        internal void AdjustCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            DetermineZoneTypes(pBuilding);
            if (!bHasNonResidentialZones)
            {
                DeleteCooling(pBuilding);
                return;
            }
            AnalyseCoolingDemand(pBuilding);
            DeleteExistingCoolingSystems(pBuilding);
            AdjustACUnits(pBuilding);
            // Example: 3000 of static cooled area gives only the 6/12 unit, which then also serves
            // any AC cold water circuit. 6000 gives the 14/18 unit, plus a 6/12 unit only when AC
            // cold water is needed. With AC cooling only, the area is 0, so the 6/12 unit is used.
            if (fStaticCooledArea <= 5000f)
            {
                CreateColdGenerationUnit(pBuilding, strColdUnitID_6_12);
            }
            else
            {
                CreateColdGenerationUnit(pBuilding, strColdUnitID_14_18);
                if (bNeedsAdditionalColdUnit)
                {
                    CreateColdGenerationUnit(pBuilding, strColdUnitID_6_12);
                }
            }
            // Circuits are built after the units, so the relations added in
            // CreateColdWaterCircuits point to unit IDs that already exist. The AC units kept and
            // adjusted above become emission targets there.
            AdjustAirCircuits(pBuilding);
            CreateColdWaterCircuits(pBuilding);
        }

        /// <summary>
        /// Used when the building has no non-residential zones. It removes the cooling units and
        /// the circuits cleared by DeleteAllCircuitsCoolingRV, and leaves AC units alone.
        /// </summary>
        internal void DeleteCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            pBuilding.DeleteAllUnitsCooling();
            pBuilding.DeleteAllCircuitsCoolingRV();
        }

        /// <summary>
        /// Both flags are reset first, so a repeated call reflects only the current zones. Zones
        /// that are neither heated nor cooled count as neither type, so a building with only such
        /// zones ends with both flags false and is handled like a residential one by AdjustCooling.
        /// </summary>
        internal void DetermineZoneTypes(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bHasResidentialZones = false;
            bHasNonResidentialZones = false;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        bHasNonResidentialZones = true;
                    }
                    else
                    {
                        bHasResidentialZones = true;
                    }
                }
            }
        }

        /// <summary>
        /// All six results are reset and then built only from non-residential zones. Unlike
        /// DetermineZoneTypes, this method does not apply the neither-heated-nor-cooled check.
        /// </summary>
        internal void AnalyseCoolingDemand(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            bHasCooling = false;
            bHasStaticCooling = false;
            bHasColdWaterForAC = false;
            bHasAirConditioning = false;
            fStaticCooledArea = 0f;
            bNeedsAdditionalColdUnit = false;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)
                    {
                        bHasCooling = true;
                        bHasStaticCooling = true;
                        fStaticCooledArea += zone.ResultsParameterZone.fA_NGF;
                    }
                    // AC with a heating function only marks air conditioning without cooling. AC
                    // with heating and cooling also needs cold water for the AC circuit.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        bHasAirConditioning = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        bHasAirConditioning = true;
                        bHasCooling = true;
                        bHasColdWaterForAC = true;
                    }
                }
            }
            // Demand is kept only where there are existing units to replace. No AC units clears
            // the two AC flags, and no cooling units clears all cooling flags, so nothing is
            // created later. bHasAirConditioning is not touched by the second check.
            if (pBuilding.UnitAC.Count < 1)
            {
                bHasColdWaterForAC = false;
                bHasAirConditioning = false;
            }
            if (pBuilding.UnitCooling.Count < 1)
            {
                bHasCooling = false;
                bHasStaticCooling = false;
                bHasColdWaterForAC = false;
            }
            // Since bHasColdWaterForAC is only ever true together with bHasCooling, this
            // guarantees that the AC circuit finds its 6/12 unit whenever the area exceeds 5000.
            if (bHasCooling && fStaticCooledArea > 5000f && bHasColdWaterForAC)
            {
                bNeedsAdditionalColdUnit = true;
            }
        }

        /// <summary>
        /// Relations are removed unit by unit before the units themselves, while their IDs can
        /// still be read from UnitCooling.
        /// </summary>
        internal void DeleteExistingCoolingSystems(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit unit in pBuilding.UnitCooling.Values)
            {
                pBuilding.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(unit.strObjectID);
            }
            pBuilding.DeleteAllUnitsCooling();
            pBuilding.DeleteAllCircuitsColdWater();
            pBuilding.DeleteAllCircuitsColdWaterForAC();
            // AC units and air circuits are removed only when there are no non-residential zones.
            // Otherwise they are kept and adjusted by AdjustACUnits.
            if (!bHasNonResidentialZones)
            {
                foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in pBuilding.UnitAC.Values)
                {
                    pBuilding.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(acUnit.strObjectID);
                }
                pBuilding.DeleteAllUnitsAC();
                pBuilding.DeleteAllCircuitsAir();
            }
        }

        internal void AdjustACUnits(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in pBuilding.UnitAC.Values)
            {
                SetACUnit(acUnit);
            }
        }

        /// <summary>
        /// Creates nothing when no cooling demand survived AnalyseCoolingDemand. The generator and
        /// pump types are building-level objects whose IDs include strUnitID, so two units get
        /// distinct types, while the component IDs inside each unit are the same for both units.
        /// </summary>
        internal void CreateColdGenerationUnit(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, string strUnitID)
        {
            if (!bHasCooling)
            {
                return;
            }
            DIN18599DataModel.P7Cooling.P7ColdGenerationUnit unit = pBuilding.NewUnitCooling(strUnitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte");
            SetColdGenerationUnit(unit);
            DIN18599DataModel.P7Cooling.P7ColdGenerator generator = pBuilding.NewColdGenerator("EnEV_ColdUnit_GeneratorType_" + strUnitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger Type");
            SetColdGenerator(generator);
            DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent generatorComponent = unit.NewColdGeneratorCompressionChiller("EnEV_ColdUnit_Generator", "EnEV Referenzanlage - Erzeugungseinheit Kälte Erzeuger");
            // The component refers to its generator type only through this ID link; the same holds
            // for the pump below.
            generatorComponent.strGeneratorID = generator.strObjectID;
            SetGeneratorEnergySource(pBuilding, generatorComponent);
            DIN18599DataModel.P7Cooling.P7CircuitPump pump = pBuilding.NewP7CircuitPump("EnEV_ColdUnit_PrimaryPumpType_" + strUnitID, "EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe Type");
            SetPump(pump);
            DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pumpComponent = unit.NewPrimaryCircuitPump("EnEV_ColdUnit_PrimaryPump", "EnEV Referenzanlage - Erzeugungseinheit Kälte Primärkreis Pumpe");
            pumpComponent.strPumpID = pump.strObjectID;
            SetPumpComponent(pumpComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit);
        }

        /// <summary>
        /// Every air distribution gets fA_K_A 0, and every ColdAir emission gets the standard
        /// flags. This relies on each ColdAir emission being a P7AirEmission, as the cast would
        /// otherwise throw InvalidCastException.
        /// </summary>
        internal void AdjustAirCircuits(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            foreach (DIN18599DataModel.P7Cooling.P7AirCircuit circuit in pBuilding.CircuitAir.Values)
            {
                foreach (DIN18599DataModel.P7Cooling.P7AirDistribution distribution in circuit.Distributions)
                {
                    SetAirDistribution(distribution);
                }
            }
            foreach (DIN18599DataModel.P7Cooling.P7Emission emission in pBuilding.P7Emissions.Values)
            {
                if (emission.enCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdAir)
                {
                    SetAirEmission((DIN18599DataModel.P7Cooling.P7AirEmission)emission);
                }
            }
        }

        /// <summary>
        /// The static circuit is related to the unit chosen by the same 5000 limit used in
        /// AdjustCooling, so the two checks must stay alike, or the relation would name a unit that
        /// was never created.
        /// </summary>
        internal void CreateColdWaterCircuits(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            if (bHasStaticCooling)
            {
                DIN18599DataModel.P7Cooling.P7ColdWaterCircuit circuit = pBuilding.NewCircuitColdWater(strColdWaterCircuitID, "EnEV Referenzanlage - Kaltwasserkreis");
                if (fStaticCooledArea <= 5000f)
                {
                    pBuilding.UnitCircuitInterrelation.AddRelation(strColdUnitID_6_12, strColdWaterCircuitID);
                }
                else
                {
                    pBuilding.UnitCircuitInterrelation.AddRelation(strColdUnitID_14_18, strColdWaterCircuitID);
                }
                SetCircuitTemperatures(circuit, circuit.enCircuitType);
                // One emission type is shared by all zone emissions, which refer to it through
                // strEmissionID and to their zone through strIDLink.
                DIN18599DataModel.P7Cooling.P7ColdWaterEmission emissionType = pBuilding.NewEmissionColdWater("EnEV_ColdWaterCircuit_EmissionType", "EnEV Referenzanlage - Kaltwasserkreis Übergabe Type");
                SetColdWaterEmission(emissionType);
                DIN18599DataModel.P7Cooling.P7EmissionComponent emission;
                DIN18599DataModel.P7Cooling.P7ColdWaterDistribution distribution;
                DIN18599DataModel.P7Cooling.P7CircuitPump pump;
                DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pumpComponent;
                // Only non-residential zones with static cooling get an emission, which is the
                // same selection that built fStaticCooledArea.
                foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in pBuilding.Zones.Values)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        if (zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.Only_Cooled || zone.enumConditioningByStaticSystems == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConditioningStatic.HeatedAndCooled)
                        {
                            emission = circuit.NewEmission("EnEV_ColdWaterCircuit_Emission " + zone.strObjectID, "EnEV Referenzanlage - Kaltwasserkreis Übergabe Zone " + zone.strName);
                            SetEmissionComponent(emission, circuit.enCircuitType);
                            emission.strEmissionID = emissionType.strObjectID;
                            emission.strIDLink = zone.strObjectID;
                        }
                    }
                }
                distribution = circuit.NewDistribution("EnEV_ColdWaterCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis Verteilung");
                SetColdWaterDistribution(distribution);
                pump = pBuilding.NewP7CircuitPump("EnEV_ColdWaterCircuit_PumpType", "EnEV Referenzanlage - Kaltwasserkreis Pumpe Type");
                SetPump(pump);
                pumpComponent = distribution.NewPump("EnEV_ColdWaterCircuit_Pump", "EnEV Referenzanlage - Kaltwasserkreis Pumpe");
                pumpComponent.strPumpID = pump.strObjectID;
                SetPumpComponent(pumpComponent, circuit.enCircuitType);
            }
            if (bHasColdWaterForAC)
            {
                DIN18599DataModel.P7Cooling.P7ColdWaterForACCircuit acCircuit = pBuilding.NewCircuitColdWaterAC(strColdWaterACCircuitID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT");
                // The AC circuit is always related to the 6/12 unit, which exists either as the
                // only unit or as the additional one requested through bNeedsAdditionalColdUnit.
                pBuilding.UnitCircuitInterrelation.AddRelation(strColdUnitID_6_12, strColdWaterACCircuitID);
                SetCircuitTemperatures(acCircuit, acCircuit.enCircuitType);
                DIN18599DataModel.P7Cooling.P7ColdWaterForACEmission acEmissionType = pBuilding.NewEmissionColdWaterAC("EnEV_ColdWaterACCircuit_EmissionType", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe Type");
                DIN18599DataModel.P7Cooling.P7EmissionComponent acEmission;
                DIN18599DataModel.P7Cooling.P7ColdWaterForACDistribution acDistribution;
                foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit acUnit in pBuilding.UnitAC.Values)
                {
                    acEmission = acCircuit.NewEmission("EnEV_ColdWaterACCircuit_Emission " + acUnit.strObjectID, "EnEV Referenzanlage - Kaltwasserkreis zur RLT Übergabe RLT-Einheit " + acUnit.strName);
                    SetEmissionComponent(acEmission, acCircuit.enCircuitType);
                    acEmission.strEmissionID = acEmissionType.strObjectID;
                    acEmission.strIDLink = acUnit.strObjectID;
                }
                acDistribution = acCircuit.NewDistribution("EnEV_ColdWaterACCircuit_Distribution", "EnEV Referenzanlage - Kaltwasserkreis zur RLT Verteilung");
                SetColdWaterForACDistribution(acDistribution);
            }
        }

        /// <summary>
        /// Any unit ID other than strColdUnitID_14_18 gets 6 and 12, so both unit IDs used by
        /// AdjustCooling are covered.
        /// </summary>
        internal void SetColdGenerationUnit(DIN18599DataModel.P7Cooling.P7ColdGenerationUnit pUnit)
        {
            pUnit.enumCoolingSystem = DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolingSystem.ColdWater;
            if (pUnit.strObjectID == strColdUnitID_14_18)
            {
                pUnit.ftheta_VL = 14f;
                pUnit.ftheta_RL = 18f;
                return;
            }
            pUnit.ftheta_VL = 6f;
            pUnit.ftheta_RL = 12f;
        }

        internal void SetColdGenerator(DIN18599DataModel.P7Cooling.P7ColdGenerator pGenerator)
        {
            pGenerator.enumChiller = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.Chiller.CompressionChiller;
            pGenerator.enumRefrigerantMedium = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerRefrigerantMedium.R134a;
            pGenerator.enumCompressor = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressor.ReciprocatingScrollCompressor;
            pGenerator.enumControlReciprocatingCompressor = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompressorControlAirCooled.MultistageOperation;
            pGenerator.enumCompressionChiller = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ChillerCompression.AirCooled;
        }

        internal void SetGeneratorEnergySource(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent pGeneratorComponent)
        {
            // The chiller uses whatever ID the building parameters hold for electrical energy.
            pGeneratorComponent.strEnergySource = pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy;
        }

        /// <summary>
        /// Resets each AC unit to reference values: no integrated fluid circulation, the standard
        /// flag for its heating setpoint, a heat recovery rate of 0.6 and, where there was no heat
        /// exchange, a recovery type without transfer.
        /// </summary>
        internal void SetACUnit(DIN18599DataModel.P7Cooling.P7ACSystemUnit pACUnit)
        {
            pACUnit.bIntegratedFluidCirculationSystem = false;
            pACUnit.btheta_h_ac_Standard = true;
            if (pACUnit.enumTypeHeatRecovery == (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatExchange)
            {
                pACUnit.enumTypeHeatRecovery = (short)DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_NoTransfer;
            }
            pACUnit.fHeatRecoveryRate = 0.6f;
            if (pACUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction || pACUnit.P3ResultsForUnit.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
            {
                pACUnit.theta_ZUL_setpoint.SetConstantValues(18f);
            }
            // Fan powers are a base value plus extras per equipment flag: supply 1.5, exhaust 1.0,
            // plus 1 for a HEPA filter and 0.3 each for a gas filter and for heat recovery class
            // H2 or H1. Example: HEPA and gas filter on the supply side only give fP_sfp_ZUL 2.8
            // and fP_sfp_ABL 1.0. Units that are not air conditioned keep their previous values.
            float fExtraPower = 0f;
            if (pACUnit.P3ResultsForUnit.enAirConditioning != DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned)
            {
                if (pACUnit.bHasExtendedPower13779_HEPAFilter)
                {
                    fExtraPower++;
                }
                if (pACUnit.bHasExtendedPower13779_GasFilter)
                {
                    fExtraPower += 0.3f;
                }
                if (pACUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1)
                {
                    fExtraPower += 0.3f;
                }
                pACUnit.fP_sfp_ZUL = 1.5f + fExtraPower;
                // Reset so that the exhaust sum does not include the supply extras.
                fExtraPower = 0f;
                if (pACUnit.bHasExtendedPower13779_HEPAFilter_AlsoInExhaustAir)
                {
                    fExtraPower++;
                }
                if (pACUnit.bHasExtendedPower13779_GasFilter_AlsoInExhaustAir)
                {
                    fExtraPower += 0.3f;
                }
                if (pACUnit.bHasExtendedPower13779_HeatRecoveryClassH2orH1_AlsoInExhaustAir)
                {
                    fExtraPower += 0.3f;
                }
                pACUnit.fP_sfp_ABL = 1f + fExtraPower;
            }
        }

        internal void SetCircuitTemperatures(DIN18599DataModel.P7Cooling.P7Circuit pCircuit, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType pCircuitType)
        {
            if (pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
            {
                // The cold water circuit gets 14/18 and the AC cold water circuit 6/12, as the
                // unit feeding it; any other type is left unchanged.
                pCircuit.ftheta_VL = 14f;
                pCircuit.ftheta_RL = 18f;
                return;
            }
            if (pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC)
            {
                pCircuit.ftheta_VL = 6f;
                pCircuit.ftheta_RL = 12f;
            }
        }

        internal void SetColdWaterEmission(DIN18599DataModel.P7Cooling.P7ColdWaterEmission pEmission)
        {
            pEmission.enumEmissionType = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.EmissionType.Coldwater16_18_Ceiling;
        }

        internal void SetAirEmission(DIN18599DataModel.P7Cooling.P7AirEmission pEmission)
        {
            pEmission.beta_vh_ce_Standard = true;
            pEmission.beta_vc_ce_Standard = true;
        }

        internal void SetEmissionComponent(DIN18599DataModel.P7Cooling.P7EmissionComponent pEmissionComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType pCircuitType)
        {
            // Only emissions of the cold water circuit get the standard auxiliary flag; emissions
            // of the AC cold water circuit are left as created.
            if (pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
            {
                pEmissionComponent.bf_c_ce_aux_Standard = true;
            }
        }

        internal void SetAirDistribution(DIN18599DataModel.P7Cooling.P7AirDistribution pDistribution)
        {
            pDistribution.fA_K_A = 0f;
        }

        internal void SetColdWaterDistribution(DIN18599DataModel.P7Cooling.P7ColdWaterDistribution pDistribution)
        {
        }

        internal void SetColdWaterForACDistribution(DIN18599DataModel.P7Cooling.P7ColdWaterForACDistribution pDistribution)
        {
            pDistribution.enumPipePlacement = (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.DistributionPipePlacement.InsideBuilding;
        }

        internal void SetPump(DIN18599DataModel.P7Cooling.P7CircuitPump pPump)
        {
            pPump.bP_Pump_Standard = false;
        }

        /// <summary>
        /// Every pump gets hydraulic balance and decoupling. The ColdWater pump is controlled with
        /// ratio 0.1, while primary-circuit and AC-circuit pumps are uncontrolled with ratio 0.3.
        /// Any other circuit type keeps only the common settings.
        /// </summary>
        internal void SetPumpComponent(DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pPumpComponent, DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType pCircuitType)
        {
            pPumpComponent.bHydraulicBalance = true;
            pPumpComponent.bHydraulicDecoupling = true;
            pPumpComponent.enumOperationModePumps = 2; // Drehzahl-Anpassung, as the P7 calculator reads it for the reference
            if (pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWater)
            {
                pPumpComponent.bOverflowValve = true;
                pPumpComponent.fRatioVdot_Z = 0.1f;
                pPumpComponent.bPumpControled = true;
                return;
            }
            if (pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit || pCircuitType == DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType.ColdWaterForAC)
            {
                pPumpComponent.bOverflowValve = true;
                pPumpComponent.fRatioVdot_Z = 0.3f;
                pPumpComponent.bPumpControled = false;
            }
        }
    }
}
