/*
 * Copies cooling results from the calculated building into the report building's CoolingSystem_AC
 * and MoistenerSystem. Each balance method sums the net floor area of the zones its flags select.
 * It then passes every unit's annual AC or RC results into a fresh EnergyAbsolute through
 * AddCoolingResultsC or AddCoolingResultsM. The list methods rebuild the distribution,
 * control-and-emission, generation and storage entries with running indices, and link each
 * emission to its distribution and zone. MapCoolingEnergyBalanceAC replaces CoolingSystem_AC
 * outright while the others reuse it, so it has to run before them. Energies are multiplied by the
 * shared inverseConditionedArea field, which needs its value before any of these calls.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P6ResidentialVentilation;

namespace AlveRel
{
    partial class Supplement3DataMapping
    {
        /// <summary>
        /// Builds the non-residential air balance. Unlike every other mapper here, it assigns a new
        /// HVACSystem to CoolingSystem_AC without checking for an existing one. Any balances or
        /// lists that earlier calls stored there are dropped, so this call belongs first in the
        /// sequence.
        /// </summary>
        void MapCoolingEnergyBalanceAC()
        {
            reportProject.Building.CoolingSystem_AC = new HVACSystem();
            HVACEnergyBalanceAtBuildingLevel hvacEBL = reportProject.Building.CoolingSystem_AC.EnergyBalanceAirNonRes = new HVACEnergyBalanceAtBuildingLevel();

            hvacEBL.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            // TotalConditionedArea takes the same building-wide value in every balance of this
            // file; only TotalServicedArea depends on which zones the filter selects.
            hvacEBL.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float totalServicedArea = 0;

            foreach (P0Zone P0Zone in calculatedBuilding.Zones.Values)
            {
                // Counts every AC-cooled zone whatever its residential flag, so residential AC
                // zones are counted here as well as in the residential balance. Example: a 300
                // non-residential AC zone and a 200 residential AC zone give 500 here and 200 in
                // MapCoolingEnergyBalanceResAC.
                if (P0Zone.ResultsParameterZone.IsCooledByACSystem)
                {
                    totalServicedArea += P0Zone.Geometry.fA_NGF;
                }
            }

            hvacEBL.TotalServicedArea = totalServicedArea;

            // Each unit's annual fQ_c_ac results are added into the same EnergyAbsolute, so the
            // balance holds the sum over all units; with no units it stays as newly created.
            foreach (P7ColdGenerationUnit dinColdGen in calculatedBuilding.UnitCooling.Values)
            {
                AddCoolingResultsC(dinColdGen.ResultsEnergy.Annual.fQ_c_ac, hvacEBL.EnergyAbsolute);
            }
        }

        void MapCoolingEnergyBalanceResAC()
        {
            // Creates CoolingSystem_AC only when missing, so the air balance and lists set by
            // earlier calls are kept and only EnergyBalanceAirRes is replaced.
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACEnergyBalanceAtBuildingLevel hvacEBL = reportProject.Building.CoolingSystem_AC.EnergyBalanceAirRes = new HVACEnergyBalanceAtBuildingLevel();

            hvacEBL.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            hvacEBL.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float totalServicedArea = 0;

            foreach (P0Zone P0Zone in calculatedBuilding.Zones.Values)
            {
                // Counts zones not flagged non-residential and cooled by an AC system.
                if (!P0Zone.ResultsParameterZone.bIsNonResidentialZone && P0Zone.ResultsParameterZone.IsCooledByACSystem)
                {
                    totalServicedArea += P0Zone.Geometry.fA_NGF;
                }
            }

            hvacEBL.TotalServicedArea = totalServicedArea;

            foreach (P7ColdGenerationUnit dinColdGen in calculatedBuilding.UnitCooling.Values)
            {
                // Reads fQ_c_rc rather than fQ_c_ac, the same source that
                // MapCoolingEnergyBalanceWaterForACRes uses.
                AddCoolingResultsC(dinColdGen.ResultsEnergy.Annual.fQ_c_rc, hvacEBL.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Builds EnergyBalanceWaterForACNonRes from the same fQ_c_ac unit totals as the air
        /// balance of MapCoolingEnergyBalanceAC. Only the serviced area differs, because here only
        /// zones flagged non-residential count.
        /// </summary>
        void MapCoolingEnergyBalanceWaterForACNonRes()
        {
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACEnergyBalanceAtBuildingLevel hvacEBL = reportProject.Building.CoolingSystem_AC.EnergyBalanceWaterForACNonRes = new HVACEnergyBalanceAtBuildingLevel();

            hvacEBL.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            hvacEBL.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float totalServicedArea = 0;

            foreach (P0Zone P0Zone in calculatedBuilding.Zones.Values)
            {
                // Example: zones of 300 (non-residential, AC), 200 (residential, AC) and 100
                // (non-residential, no AC) sum to 300.
                if (P0Zone.ResultsParameterZone.bIsNonResidentialZone && P0Zone.ResultsParameterZone.IsCooledByACSystem)
                {
                    totalServicedArea += P0Zone.Geometry.fA_NGF;
                }
            }

            hvacEBL.TotalServicedArea = totalServicedArea;

            foreach (P7ColdGenerationUnit dinColdGen in calculatedBuilding.UnitCooling.Values)
            {
                AddCoolingResultsC(dinColdGen.ResultsEnergy.Annual.fQ_c_ac, hvacEBL.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Replaces only EnergyBalanceWaterForACRes. The serviced area counts zones not flagged
        /// non-residential that are cooled by an AC system, and the results come from fQ_c_rc.
        /// </summary>
        void MapCoolingEnergyBalanceWaterForACRes()
        {
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACEnergyBalanceAtBuildingLevel hvacEBL = reportProject.Building.CoolingSystem_AC.EnergyBalanceWaterForACRes = new HVACEnergyBalanceAtBuildingLevel();

            hvacEBL.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            hvacEBL.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float totalServicedArea = 0;

            foreach (P0Zone P0Zone in calculatedBuilding.Zones.Values)
            {
                if (!P0Zone.ResultsParameterZone.bIsNonResidentialZone && P0Zone.ResultsParameterZone.IsCooledByACSystem)
                {
                    totalServicedArea += P0Zone.Geometry.fA_NGF;
                }
            }

            hvacEBL.TotalServicedArea = totalServicedArea;

            // The zone filter and result source match MapCoolingEnergyBalanceResAC, so
            // EnergyBalanceWaterForACRes and EnergyBalanceAirRes are filled from identical inputs.
            foreach (P7ColdGenerationUnit dinColdGen in calculatedBuilding.UnitCooling.Values)
            {
                AddCoolingResultsC(dinColdGen.ResultsEnergy.Annual.fQ_c_rc, hvacEBL.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Rebuilds the non-residential lists from the air circuits. Each circuit gives one
        /// Distribution, followed by one ControlAndEmission for each of its emission components.
        /// </summary>
        void MapCoolingACControlAndEmissionAndDistributionNonRes()
        {
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACSystem hvacSys = reportProject.Building.CoolingSystem_AC;

            // cdCount follows the circuits, while cceCount runs on across circuits. Two circuits
            // with 2 and 3 emissions give emission indices 1 to 5, not 1–2 and 1–3.
            int cceCount = 1;
            int cdCount = 1;

            // Both lists are replaced on each call, so repeating the call does not duplicate
            // entries.
            hvacSys.ListControlAndEmissionNonRes = new List<ControlAndEmission>();
            hvacSys.ListDistributionNonRes = new List<Distribution>();
            foreach (P7AirCircuit dinAirCircuit in calculatedBuilding.CircuitAir.Values)
            {
                // HeatLoss is the circuit's annual fQ_vh.d scaled by inverseConditionedArea.
                // TechnicalCharacteristic is null for a circuit without distributions. Otherwise
                // only the first distribution is read; it is expected to be a P7AirDistribution,
                // and its fA_K_A becomes OutdoorDuctSurface.
                hvacSys.ListDistributionNonRes.Add(new Distribution()
                {
                    Name = dinAirCircuit.strName,
                    Index = cdCount++,
                    Prefix = enumCodePrefix.VCd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dinAirCircuit.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dinAirCircuit.ResultsEnergy.Annual.fQ_vh.d * inverseConditionedArea,
                        ExpenditureNumber = dinAirCircuit.ExpenditureNumbers.e_d.fe
                    },
                    TechnicalCharacteristic = dinAirCircuit.Distributions.Count <= 0 ? null : new TechnicalCharacteristic()
                    {
                        OutdoorDuctSurface = (dinAirCircuit.Distributions[0] as P7AirDistribution).fA_K_A
                    }
                });

                foreach (P7EmissionComponent dinEmissionComponent in dinAirCircuit.Emissions)
                {
                    // LastOrDefault returns the Distribution added just above for this circuit, so
                    // each emission links to its own circuit. SupplyTo is the linked report zone
                    // whose ID is strIDLink, or null when none matches. ExpenditureNumber is (fQ_x
                    // + fQ_h_ac_b) / fQ_h_ac_b on unscaled values: fQ_x 20 and fQ_h_ac_b 400 give
                    // 1.05.
                    hvacSys.ListControlAndEmissionNonRes.Add(new ControlAndEmission()
                    {
                        Name = dinEmissionComponent.strName,
                        Prefix = enumCodePrefix.VCce,
                        Index = cceCount++,
                        ObjectID = dinEmissionComponent.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = dinEmissionComponent.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvacSys.ListDistributionNonRes.LastOrDefault().Link(),
                            SupplyTo = reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink) != null 
                            ? reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink).Link() : null,
                            Contribution = dinEmissionComponent.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = dinEmissionComponent.ResultsEnergyHeat.fQ_x.fValue * inverseConditionedArea,
                            AuxiliaryEnergy = dinEmissionComponent.ResultsEnergyHeat.fQ_x_aux.fValue * inverseConditionedArea,
                            ExpenditureNumber = (dinEmissionComponent.ResultsEnergyHeat.fQ_x.fValue + dinEmissionComponent.OperatingData.fQ_h_ac_b) / dinEmissionComponent.OperatingData.fQ_h_ac_b
                        }
                    });
                }
            }
        }

        /// <summary>
        /// Residential counterpart reading the residential-ventilation heat-air circuits
        /// (CircuitHeatAirRV) into ListDistributionRes and ListControlAndEmissionRes with the RCd
        /// and RCce prefixes. Unlike the non-residential version, it also maps distribution
        /// auxiliary energy and each emission's temperature difference, and sets no
        /// TechnicalCharacteristic.
        /// </summary>
        void MapCoolingACControlAndEmissionAndDistributionRes()
        {
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACSystem hvacSys = reportProject.Building.CoolingSystem_AC;

            int cceCount = 1;
            // Same numbering as the non-residential lists: distributions per circuit, emissions
            // counted on across all circuits.
            int cdCount = 1;

            hvacSys.ListControlAndEmissionRes = new List<ControlAndEmission>();
            hvacSys.ListDistributionRes = new List<Distribution>();

            foreach (P6HeatAirCircuit dinHeatAirCircuit in calculatedBuilding.CircuitHeatAirRV.Values)
            {
                hvacSys.ListDistributionRes.Add(new Distribution()
                {
                    Name = dinHeatAirCircuit.strName,
                    Index = cdCount++,
                    Prefix = enumCodePrefix.RCd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dinHeatAirCircuit.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dinHeatAirCircuit.ResultsEnergy.Annual.fQ_rv.d * inverseConditionedArea,
                        AuxiliaryEnergy = dinHeatAirCircuit.ResultsEnergy.Annual.fQ_rv_aux.d_aux * inverseConditionedArea,
                        ExpenditureNumber = dinHeatAirCircuit.ExpenditureNumbers.e_d.fe
                    }
                });

                foreach (P6HeatAirEmissionComponent dinEmissionComponent in dinHeatAirCircuit.Emissions)
                {
                    // ExpenditureNumber is (fQ_x + fQ_rv_b) / fQ_rv_b on unscaled values, e.g.
                    // fQ_x 30 and fQ_rv_b 600 give 1.05. DifferenceInTemperature is copied from
                    // fDeltaTheta without scaling.
                    hvacSys.ListControlAndEmissionRes.Add(new ControlAndEmission()
                    {
                        Name = dinEmissionComponent.strName,
                        Prefix = enumCodePrefix.RCce,
                        Index = cceCount++,
                        ObjectID = dinEmissionComponent.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = dinEmissionComponent.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvacSys.ListDistributionRes.LastOrDefault().Link(),
                            SupplyTo = reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink) != null 
                            ? reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink).Link() : null,
                            Contribution = dinEmissionComponent.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = dinEmissionComponent.ResultsEnergy.fQ_x.fValue * inverseConditionedArea,
                            AuxiliaryEnergy = dinEmissionComponent.ResultsEnergy.fQ_x_aux.fValue * inverseConditionedArea,
                            ExpenditureNumber = (dinEmissionComponent.ResultsEnergy.fQ_x.fValue + dinEmissionComponent.OperatingData.fQ_rv_b) / dinEmissionComponent.OperatingData.fQ_rv_b,
                            DifferenceInTemperature = dinEmissionComponent.fDeltaTheta.fValue
                        }
                    });
                }
            }
        }

        /// <summary>
        /// Rebuilds the AC generation and storage lists per cooling unit, then the AC distribution
        /// and emission lists per cold-water-for-AC circuit. All four lists are replaced, so a
        /// second call numbers everything from 1 again.
        /// </summary>
        void MapCoolingACGenerationAndStorage()
        {
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }
            HVACSystem hvacSys = reportProject.Building.CoolingSystem_AC;

            // cgCount numbers generation entries, and csCount tracks the unit's 1-based position.
            // csCounter numbers only the storages actually added. With three units and storage
            // only on the second, the single storage gets Index 1 and an EnergyFrom Index of 2.
            int cgCount = 1;
            int csCount = 1;
            int csCounter = 1;

            hvacSys.ListGeneration = new List<Generation>();
            hvacSys.ListStorage = new List<Storage>();
            foreach (P7ColdGenerationUnit dinGenerationUnit in calculatedBuilding.UnitCooling.Values)
            {
                // Because this is 0, GeneratorLoss and HeatLoss are 0 and FinalEnergyIn equals
                // (outg − reg) * inverseConditionedArea. For example, outg 900 and reg 300 give a COP of 1.5 and an
                // expenditure number of 0.667.
                int recoolingEnergy = 0;

                // Expects each unit to have at least one generator, the first being a
                // P7ColdGeneratorComponent. Only that first one is mapped, whereas
                // MapCoolingGenerationAndStorage adds an entry for every generator.
                P7ColdGeneratorComponent dinGenerator = dinGenerationUnit.Generators[0] as P7ColdGeneratorComponent;

                // Uses the unit's fQ_c_ac figures with the same guard as
                // MapCoolingGenerationAndStorage: a denominator of 0.1 or less sets COP and
                // ExpenditureNumber to 0. Power is the generator's fQ_C_outg, not the unit-level
                // fQdot_c_x_max used there. EnergyCarrier is null when strEnergySource is null or
                // GetEnergySource finds no match.
                hvacSys.ListGeneration.Add(new Generation()
                {
                    Index = cgCount++,
                    Prefix = enumCodePrefix.CACg,
                    ObjectID = dinGenerator.strObjectID,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dinGenerator.strName
                    },
                    Integration = new Integration()
                    {
                        IsPartOf = new Designation()
                        {
                            Index = csCount,
                            Prefix = enumCodePrefix.H,
                            Name = dinGenerationUnit.strName
                        },
                        Contribution = 1.0f
                    },
                    BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                    {
                        GeneratorLoss = recoolingEnergy,
                        EnergyOutput = dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg * inverseConditionedArea,
                        TotalFinalEnergy = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy) * inverseConditionedArea,
                        ProducedEnergy = dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg * inverseConditionedArea,
                        FinalEnergyIn = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg) * inverseConditionedArea
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = recoolingEnergy * inverseConditionedArea,
                        AuxiliaryEnergy = dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac_aux.g_aux * inverseConditionedArea,
                        COP = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg) > 0.1f
                            ? dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg)
                            : 0,
                        ExpenditureNumber = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg) > 0.1f
                            ? 1 / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c_ac.reg))
                            : 0
                    },
                    TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        EnergyCarrier = (dinGenerator.strEnergySource != null) ? calculatedBuilding.GetEnergySource(dinGenerator.strEnergySource)?.strName : null,
                        Power = dinGenerator.fQ_C_outg.fValue,
                    }
                });

                // csCounter runs on across the units, so storage indices do not repeat.
                if (dinGenerationUnit.enumCoolingStorageType != (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ColdStorageType.NoStorage)
                {
                    // Its EnergyFrom uses prefix C, while the generation's IsPartOf above uses
                    // prefix H; both carry csCount and the unit name. Losses come from the unit's
                    // fQ_c.s and fQ_c_aux.s_aux scaled by inverseConditionedArea, while e_s.fe is
                    // copied as given.
                    hvacSys.ListStorage.Add(new Storage()
                    {
                        Index = csCounter++,
                        Prefix = enumCodePrefix.CACs,
                        SystemInfo = new SystemInfo()
                        {
                            Description = "Speicher von " + dinGenerationUnit.strName
                        },
                        Integration = new Integration() {
                            EnergyFrom = new Designation() {
                                Index = csCount,
                                Prefix = enumCodePrefix.C,
                                Name = dinGenerationUnit.strName } },
                        EnergyResults = new HVACEnergyResults() {
                            HeatLoss = dinGenerationUnit.ResultsEnergy.Annual.fQ_c.s*inverseConditionedArea,
                            AuxiliaryEnergy = dinGenerationUnit.ResultsEnergy.Annual.fQ_c_aux.s_aux * inverseConditionedArea,
                            ExpenditureNumber = dinGenerationUnit.ExpenditureNumbers.e_s.fe }
                    });
                }
                // Raised for every unit, with or without storage, so csCount stays equal to the
                // unit's position and the designations point to the right unit.
                csCount++;
            }

            // Distribution and emission numbering is independent of the generation counters and
            // starts again at 1.
            int cceCount = 1;
            int cdCount = 1;

            hvacSys.ListDistribution = new List<Distribution>();
            hvacSys.ListControlAndEmission = new List<ControlAndEmission>();
            foreach (P7ColdWaterForACCircuit dinWaterCircuit in calculatedBuilding.CircuitColdWaterAC.Values)
            {
                // HeatLoss and AuxiliaryEnergy come from the circuit's fQ_c_rc figures, PumpPower
                // is fixed at 0 and Specification stays empty. Network starts as a new object and
                // is passed with the circuit to SetDistributionNetLengthAndOutdoorDuctSurface
                // below.
                hvacSys.ListDistribution.Add(new Distribution()
                {
                    Name = dinWaterCircuit.strName,
                    Index = cdCount++,
                    Prefix = enumCodePrefix.CACd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dinWaterCircuit.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dinWaterCircuit.ResultsEnergy.Annual.fQ_c_rc.d * inverseConditionedArea,
                        AuxiliaryEnergy = dinWaterCircuit.ResultsEnergy.Annual.fQ_c_rc_aux.d_aux * inverseConditionedArea,
                        ExpenditureNumber = dinWaterCircuit.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = FillCharacteristicGeometry(new CharacteristicGeometry(), dinWaterCircuit.Geometry),
                    TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        Network = new Network(),
                        PumpPower = 0
                    },
                    Specification = new Specification()
                });

                // The entry just added for this circuit; it receives the network lengths and
                // becomes EnergyFrom for every emission of the circuit.
                Distribution cdOfAcs = hvacSys.ListDistribution.LastOrDefault();

                SetDistributionNetLengthAndOutdoorDuctSurface(dinWaterCircuit, cdOfAcs);

                if (cdOfAcs.TechnicalCharacteristic.Network != null)
                {
                    // LengthPerArea is the summed connection, distribution and riser lengths over
                    // the circuit's net floor area: 40 + 100 + 10 over 500 gives 0.3.
                    cdOfAcs.TechnicalCharacteristic.LengthPerArea = (cdOfAcs.TechnicalCharacteristic.Network.Connection +
                    cdOfAcs.TechnicalCharacteristic.Network.Distribution + cdOfAcs.TechnicalCharacteristic.Network.Risers) / dinWaterCircuit.Geometry.fA_NGF;
                }

                foreach (P7EmissionComponent dinEmissionComponent in dinWaterCircuit.Emissions)
                {
                    // These emission entries take the circuit name as their description and fill
                    // EnergyTo rather than SupplyTo. They carry no ExpenditureNumber, and their
                    // losses come from ResultsEnergyCold.
                    hvacSys.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = dinEmissionComponent.strName,
                        Prefix = enumCodePrefix.CACce,
                        Index = cceCount++,
                        ObjectID = dinEmissionComponent.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = dinWaterCircuit.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = cdOfAcs.Link(),
                            EnergyTo = reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink) != null 
                            ? reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink).Link() : null,
                            Contribution = dinEmissionComponent.fContribution
                        },                       
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = dinEmissionComponent.ResultsEnergyCold.fQ_x.fValue * inverseConditionedArea,
                            AuxiliaryEnergy = dinEmissionComponent.ResultsEnergyCold.fQ_x_aux.fValue * inverseConditionedArea
                        }
                    });
                }
            }
        }

        /// <summary>
        /// Always replaces MoistenerSystem and its EnergyBalance. A zone counts as serviced when
        /// its Q_st_ac_b value is above 0, not by an AC flag. The fQ_m_ac results of every unit in
        /// UnitAC are added through AddCoolingResultsM.
        /// </summary>
        void MapCoolingEnergyBalanceMoistenerAC()
        {
            reportProject.Building.MoistenerSystem = new HVACSystem();
            reportProject.Building.MoistenerSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();
            HVACEnergyBalanceAtBuildingLevel hvacEBL = reportProject.Building.MoistenerSystem.EnergyBalance;

            hvacEBL.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            hvacEBL.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            float totalServicedArea = 0;

            foreach (P0Zone p0Z in calculatedBuilding.Zones.Values)
            {
                // Example: a 200 zone with Q_st_ac_b of 50 and a 100 zone with 0 give a serviced
                // area of 200.
                if (p0Z.NetEnergy.Q_st_ac_b.fValue > 0)
                {
                    totalServicedArea += p0Z.Geometry.fA_NGF;
                }
            }

            hvacEBL.TotalServicedArea = totalServicedArea;

            foreach (P7ACSystemUnit unitAC in calculatedBuilding.UnitAC.Values)
            {
                AddCoolingResultsM(unitAC.ResultsEnergy.Annual.fQ_m_ac, hvacEBL.EnergyAbsolute);
            }
        }

    }
}
