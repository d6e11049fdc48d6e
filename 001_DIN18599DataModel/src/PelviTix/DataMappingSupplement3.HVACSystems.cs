/*
 * Maps the calculated DIN 18599 building (_building) into the Supplement 3 HVAC systems of
 * _project.Building for domestic hot water, heating and air-based or AC heating. The DHW and
 * heating fills walk generation units to build numbered Generation and Storage entries. They then
 * walk circuits to build Distribution entries, which FillDistributionSystem completes with pipe
 * lengths and pump power, followed by ControlAndEmission entries linked to each distribution and
 * to the zone it serves. The energy-balance fills sum serviced zone areas and pass annual results
 * into a shared EnergyAbsolute object through FillDistributionSystemHeatingEnergyBalance or
 * FillDistributionSystemAirEnergyBalance. Energy values are scaled by m_fConvertEnergyResult, and
 * DHW generations and storages are also registered in _dictionary under their object IDs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using CyvaNo;
using System.Runtime.InteropServices.WindowsRuntime;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
        /// <summary>
        /// Rebuilds the DHW generation, storage, distribution and emission lists from the DHW units
        /// and circuits. Unlike the heating fill, it records each generation and storage in
        /// _dictionary. Heating generators that point to a DHW unit through strLinkedDHWUnitID are
        /// also pulled into that unit's generations.
        /// </summary>
        private void FillHVACSystemDHW()
        {
            var dhwSystem = _project.Building.DHWSystem;
            // A missing DHW system is created and attached to the building, so the rest of the
            // method always works on the object stored in _project.Building.DHWSystem.
            if (dhwSystem == null)
            {
                dhwSystem = new HVACSystem();
                _project.Building.DHWSystem = dhwSystem;
            }
            // The generation counter runs across all DHW units and is never reset. The unit
            // counter advances once per DHW unit.
            var generationNumber = 1;
            var generationUnitNumber = 1;
            // Generation and storage lists are replaced rather than appended to, so entries from
            // an earlier call do not remain in them.
            dhwSystem.ListGeneration = new List<Generation>();
            dhwSystem.ListStorage = new List<Storage>();
            dhwSystem.ListGeneration = new List<Generation>();
            // The typed foreach casts each value to P8DHWGenerationUnit, so a value of another
            // type throws InvalidCastException instead of being skipped.
            foreach (P8DHWGenerationUnit generationUnit in _building.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent generatorComponent in generationUnit.Generators)
                {
                    var generator = generatorComponent;
                    // linkedGenerator stays null for ordinary DHW generators and is set only for
                    // the linked kind handled next.
                    P8DHWGeneratorLinkedToHeating linkedGenerator = null;
                    // notieren, wenn der Generator auch an das Heizungssystem angebunden ist
                    if (generator is P8DHWGeneratorLinkedToHeating)
                    {
                        // The wrapper is kept in linkedGenerator while generator is swapped for
                        // the heating generator it points to. FillGenerationDHW therefore receives
                        // both the underlying generator and the DHW link object.
                        linkedGenerator = generator as P8DHWGeneratorLinkedToHeating;
                        generator = (generator as P8DHWGeneratorLinkedToHeating).LinkedGenerator;
                    }

                    // Post-increment passes the current number and then advances it. For example,
                    // a first unit with two own generators and one matching heating generator
                    // yields 1, 2 and 3, and the next unit's first generator gets 4.
                    var item = FillGenerationDHW(generationNumber++, generationUnitNumber, generationUnit, generator, linkedGenerator);
                    dhwSystem.ListGeneration.Add(item);
                    // The key is the ID of the underlying generator, so a linked DHW entry is
                    // stored under the heating generator's ID. Dictionary.Add throws if that ID is
                    // already present.
                    _dictionary.Add(generator.strObjectID, item);
                }

                // Storage numbering restarts at 1 for every generation unit. Storage indices are
                // therefore unique only together with the unit designation in EnergyFrom.
                var storageNumber = 1;
                foreach (P58StorageComponent storageComponent in generationUnit.Storage)
                {
                    // Storage volume adds the regular and the solar volume, so 300 and 200 give
                    // 500. ExpenditureNumber comes from the unit, so every storage of one unit
                    // reports the same value. EnergyFrom designates the DHW unit with prefix W and
                    // the current unit number.
                    var storage = new Storage()
                    {
                        Name = storageComponent.strName,
                        Index = storageNumber++,
                        Prefix = enumCodePrefix.Ws,
                        SystemInfo = new SystemInfo() { Description = storageComponent.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = new Designation() { Index = generationUnitNumber, Prefix = enumCodePrefix.W, Name = generationUnit.strName }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = storageComponent.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                            AuxiliaryEnergy = storageComponent.ResultsEnergy.fQ_x_aux.fValue * m_fConvertEnergyResult,
                            ExpenditureNumber = generationUnit.ExpenditureNumbers.e_s.fe
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            StorageVolume = storageComponent.fV_s + storageComponent.fV_s_sol,
                            NumberOfStorages = storageComponent.sn_s,
                            PumpPower = storageComponent.fP_Pumpe
                        },
                        Specification = new Specification()
                        {
                            Location = ConvertAmbientType(storageComponent.AmbientTemperature.enumAmbientType),
                            ConstructionDate = storageComponent.Storage.sAgeStorage.ToString()
                        }
                    };
                    dhwSystem.ListStorage.Add(storage);
                    // Storages are keyed by the storage component's own ID in the same dictionary
                    // as the generations. Add throws if any earlier entry already used that ID.
                    _dictionary.Add(storageComponent.strObjectID, storage);
                }

                // The unit number advances only after the linked heating generators are filled, so
                // those generators share the number used for this unit's generators and storage.
                foreach (P58GenerationUnit heatingGeneratorUnit in _building.UnitHeating.Values)
                {
                    // For each DHW unit, every heating unit and generator is scanned. The work
                    // therefore grows with the number of DHW units times the number of heating
                    // generators.
                    foreach (P58HeatGeneratorComponent heatingGenerator in heatingGeneratorUnit.Generators)
                    {
                        // Only heating generators whose linked DHW unit ID matches this DHW unit
                        // are added here. They are numbered after this unit's own generators and
                        // use this unit's number.
                        if (heatingGenerator.strLinkedDHWUnitID != generationUnit.strObjectID)
                            continue;
                        // linkedGenerator is passed as null because this heating generator is
                        // reached directly, not through a DHW link wrapper.
                        var item = FillGenerationDHW(generationNumber++, generationUnitNumber, generationUnit, heatingGenerator, null);
                        dhwSystem.ListGeneration.Add(item);
                        // A heating generator may already be registered under its ID by the
                        // linked-generator branch above. This lookup keeps a second registration
                        // from throwing, and the first mapping wins.
                        if (!_dictionary.ContainsKey(heatingGenerator.strObjectID))
                        {
                            _dictionary.Add(heatingGenerator.strObjectID, item);
                        }
                    }
                }
                generationUnitNumber++;
            }

            // Verteilung und Abgabe nach letztem Update
            var controlAndEmissionNumber = 1;
            // Distribution and emission numbers run across all DHW circuits and are not reset per
            // circuit.
            var distributionNumber = 1;
            dhwSystem.ListControlAndEmission = new List<ControlAndEmission>();
            dhwSystem.ListDistribution = new List<Distribution>();

            foreach (P8DHWCircuit circuitDHW in _building.CircuitDHW.Values)
            {
                // Unlike the heating distributions, no TechnicalCharacteristic or Specification is
                // preset here, so both come only from FillDistributionSystem. Heat loss and
                // auxiliary energy are the circuit's annual distribution values scaled by
                // m_fConvertEnergyResult.
                dhwSystem.ListDistribution.Add(
                    new Distribution()
                    {
                        Name = circuitDHW.strName,
                        Index = distributionNumber++,
                        Prefix = enumCodePrefix.Wd,
                        SystemInfo = new SystemInfo() { Description = circuitDHW.strName },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = circuitDHW.ResultsEnergy.Annual.fQ_w.d * m_fConvertEnergyResult,
                            AuxiliaryEnergy = circuitDHW.ResultsEnergy.Annual.fQ_w_aux.d_aux * m_fConvertEnergyResult,
                            ExpenditureNumber = circuitDHW.ExpenditureNumbers.e_d.fe
                        },
                        SuppliedAreaGeometry = FillGeometry(new CharacteristicGeometry(), circuitDHW.Geometry)
                    });

                // This is the distribution that was just added. FillDistributionSystem may replace
                // its TechnicalCharacteristic and Specification.
                var distribution = dhwSystem.ListDistribution.LastOrDefault();
                // Pipe lengths, pump power, location and the circulation flag are taken from the
                // circuit's sub-distributions. Because Specification starts null, the first
                // distribution pipe can set Location and ConstructionDate here.
                FillDistributionSystem(circuitDHW, distribution);
                // For DHW, TechnicalCharacteristic stays null when the circuit has no pipes or
                // pumps, so this guard is required. The value is total pipe length divided by net
                // floor area. For example, 40 plus 100 plus 60 over 400 gives 0.5. A zero area
                // yields infinity or NaN.
                if (distribution.TechnicalCharacteristic != null && distribution.TechnicalCharacteristic.Network != null)
                {
                    distribution.TechnicalCharacteristic.LengthPerArea = (distribution.TechnicalCharacteristic.Network.Connection +
                                                                          distribution.TechnicalCharacteristic.Network.Distribution +
                                                                          distribution.TechnicalCharacteristic.Network.Risers) / circuitDHW.Geometry.fA_NGF;
                }
                // Only the first DHW generation is used as the source for any circuit that has
                // none. An empty generation list leaves Integration null.
                var generation = dhwSystem.ListGeneration.FirstOrDefault();
                if (distribution.Integration == null && generation != null)
                {
                    distribution.Integration = new Integration() { EnergyFrom = generation.Link() };
                }

                foreach (P8DHWEmissionComponent emission in circuitDHW.Emissions)
                {
                    // Each emission links back to the distribution just built and to the zone
                    // named by strIDLink, with EnergyTo left null when no zone has that ID.
                    // ExpenditureNumber is loss plus fQ_w_b over fQ_w_b, so 50 of loss on 1000
                    // gives 1.05. A value of zero for fQ_w_b makes the float division yield
                    // infinity or NaN.
                    dhwSystem.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.Wce,
                        Index = controlAndEmissionNumber++,
                        SystemInfo = new SystemInfo() { Description = emission.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = distribution.Link(),
                            EnergyTo = _project.Building.GetZoneByID(emission.strIDLink) != null ? _project.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults
                        {
                            HeatLoss = emission.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                            AuxiliaryEnergy = emission.ResultsEnergy.fQ_x_aux.fValue * m_fConvertEnergyResult,
                            ExpenditureNumber = (emission.ResultsEnergy.fQ_x.fValue + emission.OperatingData.fQ_w_b) / emission.OperatingData.fQ_w_b
                        }
                    });
                }
            }
        }

        /// <summary>
        /// Creates a fresh heating HVACSystem and sets its EnergyBalance. FillHVACSystemHeating
        /// later adds the generation, storage, distribution and emission lists to that same object.
        /// </summary>
        private void FillHVACSystemHeatingEnergyBalance()
        {
            // HeatingSystem is replaced here. FillHVACSystemHeating reads it without creating it,
            // so this method must run first.
            _project.Building.HeatingSystem = new HVACSystem();
            var hVACSystem = _project.Building.HeatingSystem;

            var energyBalance = new HVACEnergyBalanceAtBuildingLevel()
            {
                EnergyAbsolute = new HVACEnergyForConditionedAreas(),
                TotalConditionedArea = _building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF
            };
            hVACSystem.EnergyBalance = energyBalance;
            // Only zones flagged as heated count toward the serviced area and zone count.
            // TotalConditionedArea comes from the building total instead.
            var TotalServicedArea = 0f;
            var NumberOfServicedZones = 0;
            // For example, heated zones of 200 and 150 m² plus an unheated zone of 100 m² give a
            // serviced area of 350 and two serviced zones. TotalConditionedArea is taken from the
            // building and can differ from 350.
            foreach (P0Zone zone in _building.Zones.Values)
            {
                if (zone.ResultsParameterZone.IsHeated)
                {
                    TotalServicedArea += zone.Geometry.fA_NGF;
                    NumberOfServicedZones++;
                }
            }

            energyBalance.TotalServicedArea = TotalServicedArea;
            energyBalance.NumberOfServicedZones = NumberOfServicedZones;

            // Units are not filtered here. Units that FillHVACSystemHeating skips for near-zero
            // energy still pass their annual result into this balance.
            foreach (P5HeatGenerationUnit heatGenerationUnit in _building.UnitHeating.Values)
            {
                // Every unit's annual heating balance is added into the same EnergyAbsolute
                // object.
                FillDistributionSystemHeatingEnergyBalance(heatGenerationUnit.ResultsEnergy.Annual.fQ_h, energyBalance.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fills the heating generation, storage, distribution and emission lists on the
        /// HeatingSystem created by FillHVACSystemHeatingEnergyBalance. The numbering follows the
        /// DHW fill, but nothing is written to _dictionary.
        /// </summary>
        private void FillHVACSystemHeating()
        {
            var hVACSystem = _project.Building.HeatingSystem;
            // generationNumber runs across all units, while generationUnitNumber counts only the
            // units that pass the energy check below.
            var generationNumber = 1;
            var generationUnitNumber = 1;
            // The lists are replaced on each call, so the heating equipment description is rebuilt
            // from the current results.
            hVACSystem.ListGeneration = new List<Generation>();
            hVACSystem.ListStorage = new List<Storage>();
            foreach (P5HeatGenerationUnit generationUnit in _building.UnitHeating.Values)
            {
                // Units whose annual generation energy is below 0.0001 are skipped entirely. They
                // add no generators or storage and do not advance generationUnitNumber, so the
                // following units take their number.
                if (generationUnit.ResultsEnergy.Annual.fQ_h.b < 0.0001f)//hier wird nicht zwischen Gebäude-, Zonen- und Jahresenergie unterschieden
                    continue;
                foreach (P58HeatGeneratorComponent componentGenerator in generationUnit.Generators)
                {
                    // The generation is added to the list before its fields are set. The list
                    // holds the same object, so the assignments below still appear in it.
                    var hvacGenerator = new Generation();
                    hVACSystem.ListGeneration.Add(hvacGenerator);
                    hvacGenerator.Index = generationNumber++;
                    hvacGenerator.Prefix = enumCodePrefix.Hg;
                    hvacGenerator.ObjectID = componentGenerator.strObjectID;
                    hvacGenerator.SystemInfo = new SystemInfo() { Description = componentGenerator.strName };
                    // IsPartOf names the owning unit with prefix H and the current unit number.
                    // This matches the EnergyFrom designation given to that unit's storages below.
                    hvacGenerator.Integration = new Integration()
                    {
                        IsPartOf = new Designation() { Index = generationUnitNumber, Prefix = enumCodePrefix.H, Name = generationUnit.strName },
                        Contribution = componentGenerator.fGeneratorFractionHeating.fValue
                    };
                    // TotalFinalEnergy is output plus loss, and FinalEnergyIn subtracts the energy
                    // the generator produces itself. For example, 10000 of output, 1500 of loss
                    // and 500 produced give 11500 and 11000 before scaling by
                    // m_fConvertEnergyResult.
                    hvacGenerator.BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                    {
                        GeneratorLoss = componentGenerator.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                        EnergyOutput = componentGenerator.fQ_outg_h_g.fValue * m_fConvertEnergyResult,
                        TotalFinalEnergy = (componentGenerator.fQ_outg_h_g.fValue + componentGenerator.ResultsEnergy.fQ_x.fValue) * m_fConvertEnergyResult,
                        ProducedEnergy = componentGenerator.ResultsEnergy.fQ_x_prod.fValue * m_fConvertEnergyResult,
                        FinalEnergyIn = (componentGenerator.fQ_outg_h_g.fValue +
                                                            componentGenerator.ResultsEnergy.fQ_x.fValue -
                                                            componentGenerator.ResultsEnergy.fQ_x_prod.fValue) * m_fConvertEnergyResult
                    };
                    // COP is output over (output plus loss minus produced energy), and
                    // ExpenditureNumber is its reciprocal. Both fall back to 0 when that
                    // denominator is 0.1 or less. With the numbers above, COP is 10000 / 11000,
                    // about 0.909, and ExpenditureNumber is 1.1. Both are ratios of unscaled
                    // energies, so m_fConvertEnergyResult does not affect them.
                    hvacGenerator.EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = componentGenerator.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                        AuxiliaryEnergy = componentGenerator.ResultsEnergy.fQ_x_aux.fValue * m_fConvertEnergyResult,
                        COP =
                        componentGenerator.fQ_outg_h_g.fValue + componentGenerator.ResultsEnergy.fQ_x.fValue - componentGenerator.ResultsEnergy.fQ_x_prod.fValue > 0.1f ?
                        componentGenerator.fQ_outg_h_g.fValue /
                            (componentGenerator.fQ_outg_h_g.fValue +
                            componentGenerator.ResultsEnergy.fQ_x.fValue -
                            componentGenerator.ResultsEnergy.fQ_x_prod.fValue)
                        : 0f,
                        ExpenditureNumber =
                        componentGenerator.fQ_outg_h_g.fValue + componentGenerator.ResultsEnergy.fQ_x.fValue - componentGenerator.ResultsEnergy.fQ_x_prod.fValue > 0.1f ?
                        1f /
                            (componentGenerator.fQ_outg_h_g.fValue /
                            (componentGenerator.fQ_outg_h_g.fValue +
                            componentGenerator.ResultsEnergy.fQ_x.fValue -
                            componentGenerator.ResultsEnergy.fQ_x_prod.fValue))
                        : 0f
                    };
                    // The combined DHW and cooling flags are judged per unit, so every generator
                    // of one unit gets the same flags. CollectorArea is read only from solar
                    // generator components and is 0 for all others.
                    hvacGenerator.TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        CombinedGenerationDHW = IsCombinedGenerationDHW(generationUnit),
                        CombinedGenerationCooling = IsCombinedGenerationCooling(generationUnit),
                        EnergyCarrier = ConvertEnergyCarrier(componentGenerator.strEnergySource),
                        Power = componentGenerator.fQdot_N,
                        CollectorArea =
                        componentGenerator is P58HeatGeneratorSolarComponent ? (componentGenerator as P58HeatGeneratorSolarComponent).fA_c : 0f
                    };
                    // A component without a Generator record gets a null ConstructionDate.
                    // Otherwise sGeneratorAge is written in its string form.
                    hvacGenerator.Specification = new Specification()
                    {
                        Location = ConvertAmbientType(componentGenerator.AmbientTemperature.enumAmbientType),
                        ConstructionDate = componentGenerator.Generator == null ? null : componentGenerator.Generator.sGeneratorAge.ToString()
                    };

                    // Geometry comes from the generation unit, not the component, so all
                    // generators of one unit report the same supplied area.
                    hvacGenerator.SuppliedAreaGeometry = FillGeometry(new CharacteristicGeometry(), generationUnit.Geometry);
                }
                // Wärmespeicher

                var storageNumber = 1;
                // Heating storages are built the same way as DHW storages but with prefixes Hs and
                // H, and they are not registered in _dictionary.
                foreach (P58StorageComponent storageComponent in generationUnit.Storage)
                {
                    var storage = new Storage()
                    {
                        Name = storageComponent.strName,
                        Index = storageNumber++,
                        Prefix = enumCodePrefix.Hs,
                        SystemInfo = new SystemInfo() { Description = storageComponent.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = new Designation() { Index = generationUnitNumber, Prefix = enumCodePrefix.H, Name = generationUnit.strName }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = storageComponent.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                            AuxiliaryEnergy = storageComponent.ResultsEnergy.fQ_x_aux.fValue * m_fConvertEnergyResult,
                            ExpenditureNumber = generationUnit.ExpenditureNumbers.e_s.fe
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            StorageVolume = storageComponent.fV_s + storageComponent.fV_s_sol,
                            NumberOfStorages = storageComponent.sn_s,
                            PumpPower = storageComponent.fP_Pumpe
                        },
                        Specification = new Specification()
                        {
                            Location = ConvertAmbientType(storageComponent.AmbientTemperature.enumAmbientType),
                            ConstructionDate = storageComponent.Storage.sAgeStorage.ToString()
                        }
                    };
                    hVACSystem.ListStorage.Add(storage);
                }
                // The unit number advances only after the storages, so the generators and storages
                // of one unit share it.
                generationUnitNumber++;
            }

            // Verteilung und Abgabe nach letztem Update
            var controlAndEmissionNumber = 1;
            var distributionNumber = 1;
            hVACSystem.ListControlAndEmission = new List<ControlAndEmission>();
            hVACSystem.ListDistribution = new List<Distribution>();

            // Distribution and emission numbers run across all heat-water circuits, independent of
            // the generation numbering above.
            foreach (P5HeatWaterCircuit circuitHeating in _building.CircuitHeatWater.Values)
            {
                // The empty Network and zero PumpPower are presets for circuits whose
                // sub-distributions have no pipes or pumps. The preset Specification holds the
                // supply and return temperatures from the circuit configuration.
                hVACSystem.ListDistribution.Add(
                    new Distribution()
                    {
                        Name = circuitHeating.strName,
                        Index = distributionNumber++,
                        Prefix = enumCodePrefix.Hd,
                        SystemInfo = new SystemInfo() { Description = circuitHeating.strName },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = circuitHeating.ResultsEnergy.Annual.fQ_h.d * m_fConvertEnergyResult,
                            AuxiliaryEnergy = circuitHeating.ResultsEnergy.Annual.fQ_h_aux.d_aux * m_fConvertEnergyResult,
                            ExpenditureNumber = circuitHeating.ExpenditureNumbers.e_d.fe
                        },
                        SuppliedAreaGeometry = FillGeometry(new CharacteristicGeometry(), circuitHeating.Geometry),
                        TechnicalCharacteristic = new TechnicalCharacteristic() { Network = new Network(), PumpPower = 0f },
                        Specification = new Specification() { ReturnTemperature = circuitHeating.OperatingData.Configuration.ftheta_RA, SupplyTemperature = circuitHeating.OperatingData.Configuration.ftheta_VA }
                    }
                    );

                var distribution = hVACSystem.ListDistribution.LastOrDefault();
                // Specification is already set here, so FillDistributionSystem keeps these
                // temperatures, and its pipe branch never adds Location or ConstructionDate for
                // heating circuits. When any sub-distribution has pipes or pumps, the preset
                // TechnicalCharacteristic is replaced by a new one.
                FillDistributionSystem(circuitHeating, distribution);
                // No null check is made here. This relies on the preset Network or on a Network
                // created by a pipe. A distribution that has pumps but no pipes leaves Network
                // null.
                distribution.TechnicalCharacteristic.LengthPerArea = (distribution.TechnicalCharacteristic.Network.Connection +
                                                                    distribution.TechnicalCharacteristic.Network.Distribution +
                                                                    distribution.TechnicalCharacteristic.Network.Risers) / circuitHeating.Geometry.fA_NGF;

                // Emissions of each circuit link to the distribution just built and to the zone
                // named by strIDLink when that zone exists.
                foreach (P5HeatEmissionComponent emission in circuitHeating.Emissions)
                {
                    // ExpenditureNumber is loss plus fQ_h_b over fQ_h_b, so 80 of loss on 2000
                    // gives 1.04.
                    hVACSystem.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.Hce,
                        Index = controlAndEmissionNumber++,
                        SystemInfo = new SystemInfo() { Description = emission.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = distribution.Link(),
                            EnergyTo = _project.Building.GetZoneByID(emission.strIDLink) != null ? _project.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults
                        {
                            HeatLoss = emission.ResultsEnergy.fQ_x.fValue * m_fConvertEnergyResult,
                            AuxiliaryEnergy = emission.ResultsEnergy.fQ_x_aux.fValue * m_fConvertEnergyResult,
                            ExpenditureNumber = (emission.ResultsEnergy.fQ_x.fValue + emission.OperatingData.fQ_h_b) / emission.OperatingData.fQ_h_b
                        }
                    });
                }
            }
        }

        /// <summary>
        /// circuitUnit must be one of the five circuit types tested here. Any other type falls
        /// through to the DHW cast, which yields null and throws on Distributions.
        /// </summary>
        private void FillDistributionSystem(object circuitUnit, Distribution supplement3Distribution)
        {
            // The type tests run in order, and each branch reads the Distributions collection of
            // the matched circuit type.
            SOLRETECArrayList p58Distributions =
                circuitUnit is P7ColdWaterCircuit ?
                    (circuitUnit as P7ColdWaterCircuit).Distributions
                    : circuitUnit is P7ColdWaterForACCircuit ?
                        (circuitUnit as P7ColdWaterForACCircuit).Distributions
                        : circuitUnit is P5HeatWaterCircuit ?
                        (circuitUnit as P5HeatWaterCircuit).Distributions
                            : circuitUnit is P5HeatWaterForACCircuit ?
                            (circuitUnit as P5HeatWaterForACCircuit).Distributions
                                : (circuitUnit as P8DHWCircuit).Distributions;

            // Each sub-distribution that has pipes or pumps creates a new TechnicalCharacteristic.
            // Only the last such sub-distribution's lengths and pump power survive.
            foreach (var distribution in p58Distributions)
            {
                // Both cold-water distribution types get a fresh empty pipe list, so for them only
                // pumps count and no Network is ever created. Any distribution type not named here
                // goes to the DHW cast.
                var pipes =
                    distribution is P7ColdWaterDistribution ? new SOLRETECArrayList() :
                    distribution is P7ColdWaterForACDistribution ? new SOLRETECArrayList() :
                    distribution is P5HeatDistribution ? (distribution as P5HeatDistribution).Pipes :
                    (distribution as P8DHWDistribution).Pipes;
                var pumps =
                    (distribution is P7ColdWaterDistribution) ? (distribution as P7ColdWaterDistribution).Pumps :
                    (distribution is P7ColdWaterForACDistribution) ? (distribution as P7ColdWaterForACDistribution).Pumps :
                    (distribution is P5HeatDistribution) ? (distribution as P5HeatDistribution).Pumps :
                    (distribution as P8DHWDistribution).Pumps;


                // A sub-distribution with neither pipes nor pumps leaves the current
                // TechnicalCharacteristic untouched, whether it is null, a preset or one built for
                // an earlier sub-distribution.
                if (pipes.Count > 0 || pumps.Count > 0)
                {
                    supplement3Distribution.TechnicalCharacteristic = new TechnicalCharacteristic();
                }
                foreach (P58CircuitPipeComponent pipe in pipes)
                {
                    // The Network is created on the first pipe, so lengths accumulate from 0
                    // within one sub-distribution.
                    if (supplement3Distribution.TechnicalCharacteristic.Network == null)
                    {
                        supplement3Distribution.TechnicalCharacteristic.Network = new Network();
                    }

                    // enumPipeType is compared with the HdPipeType values cast to int, and pipes
                    // of any other type add to no length. For example, two distribution pipes of
                    // 30 and 20 give Distribution 50.
                    switch (pipe.enumPipeType)
                    {
                        case (int)HdPipeType.DistributionPipe:
                            supplement3Distribution.TechnicalCharacteristic.Network.Distribution += pipe.fL;
                            // Only the first distribution pipe sets Location and ConstructionDate.
                            // The insulation conversion is stored as ConstructionDate.
                            if (supplement3Distribution.Specification == null)
                            {
                                supplement3Distribution.Specification = new Specification()
                                    { Location = ConvertAmbientType((HAmbientType)pipe.AmbientTemperature.enumAmbientType), ConstructionDate = ConvertEnergyInsulation((HdPipeInsulation)pipe.Pipe.enumPipeInsulation) };
                            }
                            break;
                        case (int)HdPipeType.RiserPipe:
                            supplement3Distribution.TechnicalCharacteristic.Network.Risers += pipe.fL;
                            break;
                        case (int)HdPipeType.ConnectionPipe:
                            supplement3Distribution.TechnicalCharacteristic.Network.Connection += pipe.fL;
                            break;
                    }
                }

                // When there are pumps but no pipes, TechnicalCharacteristic is the instance
                // created above. Pump types other than the two shown add 0.
                foreach (var p58Pump in pumps)
                {
                    // Pump power is summed over the pumps of the sub-distribution, so pumps of
                    // 0.05 and 0.03 give 0.08.
                    supplement3Distribution.TechnicalCharacteristic.PumpPower += p58Pump is P7CircuitPumpComponent ? (p58Pump as P7CircuitPumpComponent).fP_Pump :
                        p58Pump is P58CircuitPumpComponent ? (p58Pump as P58CircuitPumpComponent).fP_Pump : 0;
                }

                // Pump power below 0.01 is reported as exactly 0.
                if (supplement3Distribution.TechnicalCharacteristic != null && supplement3Distribution.TechnicalCharacteristic.PumpPower < 0.01f)
                {
                    supplement3Distribution.TechnicalCharacteristic.PumpPower = 0;
                }
                // Circulation is true unless enumCirculation equals 1. Specification is created if
                // no distribution pipe set it, so that an existing Location is kept.
                if (distribution is P8DHWDistribution)
                {
                     if(supplement3Distribution.Specification == null)
                    {
                        // Every DHW sub-distribution writes Circulation again, so the last one
                        // decides the exported flag.
                        supplement3Distribution.Specification = new Specification()
                        { Circulation = !((distribution as P8DHWDistribution).enumCirculation == 1)};
                    }
                     else
                    {
                        supplement3Distribution.Specification.Circulation = !((distribution as P8DHWDistribution).enumCirculation == 1);
                    }
                }
            }
        }

        /// <summary>
        /// Builds the balance for non-residential air heating on a fresh HeatingSystemAC, fed by
        /// the annual fQ_vh results of the air circuits.
        /// </summary>
        private void FillHVACSystemAirNonRes()
        {
            // HeatingSystemAC is replaced by each of the three AC fill methods. Only the balance
            // from the one that runs last survives.
            _project.Building.HeatingSystemAC = new HVACSystem();
            // The chained assignment stores the new balance in EnergyBalanceAirNonRes and keeps a
            // local reference to fill it.
            var energyBalanceAtBuildingLevel = _project.Building.HeatingSystemAC.EnergyBalanceAirNonRes = new HVACEnergyBalanceAtBuildingLevel();
            energyBalanceAtBuildingLevel.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            // TotalConditionedArea is the whole thermally conditioned net floor area, whichever
            // zones the AC system serves.
            energyBalanceAtBuildingLevel.TotalConditionedArea = _building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            var TotalServicedArea = 0f;
            int NumberOfServicedZones = 0;
            // For example, a non-residential zone of 300 m² heated by the AC system adds 300 and
            // one zone. A residential zone of the same kind counts only in FillHVACSystemAirRes.
            foreach (P0Zone zone in _building.Zones.Values)
            {
                // This counts only non-residential zones heated by the AC system.
                if (zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeatedByACSystem)
                {
                    TotalServicedArea += zone.Geometry.fA_NGF;
                    NumberOfServicedZones++;
                }
            }
            energyBalanceAtBuildingLevel.TotalServicedArea = TotalServicedArea;
            energyBalanceAtBuildingLevel.NumberOfServicedZones = NumberOfServicedZones;

            // Each air circuit's annual fQ_vh is passed through
            // FillDistributionSystemAirEnergyBalance into the same EnergyAbsolute object.
            foreach (P7AirCircuit circuitAir in _building.CircuitAir.Values)
            {
                FillDistributionSystemAirEnergyBalance(circuitAir.ResultsEnergy.Annual.fQ_vh, energyBalanceAtBuildingLevel.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Builds the non-residential water-for-AC balance on its own fresh HeatingSystemAC. It is
        /// stored in EnergyBalanceWaterForACNonRes and uses the same zone filter as the air balance
        /// above.
        /// </summary>
        private void FillHVACSystemACWaterNonRes()
        {
            _project.Building.HeatingSystemAC = new HVACSystem();
            var energyBalanceAtBuildingLevel = _project.Building.HeatingSystemAC.EnergyBalanceWaterForACNonRes = new HVACEnergyBalanceAtBuildingLevel();
            energyBalanceAtBuildingLevel.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            energyBalanceAtBuildingLevel.TotalConditionedArea = _building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            var TotalServicedArea = 0f;
            foreach (P0Zone zone in _building.Zones.Values)
            {
                // This balance counts only non-residential AC-heated zones and does not set
                // NumberOfServicedZones.
                if (zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeatedByACSystem)
                {
                    TotalServicedArea += zone.Geometry.fA_NGF;
                }
            }
            energyBalanceAtBuildingLevel.TotalServicedArea = TotalServicedArea;

            //in HeatingSystemAC für nicht-Wohnnutzung fehlt die abgegebene Wärme im Klimasektor
            foreach (P5HeatGenerationUnit generationUnit in _building.UnitHeating.Values)
            {
                // The balance uses the units' AC heating share rather than their total heating
                // energy.
                FillDistributionSystemHeatingEnergyBalance(generationUnit.ResultsEnergy.Annual.fQ_h_ac, energyBalanceAtBuildingLevel.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Builds the residential air balance on a fresh HeatingSystemAC, stored in
        /// EnergyBalanceAirRes. It draws on residential AC-heated zones and the fQ_rv results of
        /// the residential heat-air circuits.
        /// </summary>
        private void FillHVACSystemAirRes()
        {
            _project.Building.HeatingSystemAC = new HVACSystem();
            var energyBalanceAtBuildingLevel = _project.Building.HeatingSystemAC.EnergyBalanceAirRes = new HVACEnergyBalanceAtBuildingLevel();
            energyBalanceAtBuildingLevel.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            energyBalanceAtBuildingLevel.TotalConditionedArea = _building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            var TotalServicedArea = 0f;
            var NumberOfServicedZones = 0;
            // This filter is the negation of the non-residential one on bIsNonResidentialZone. An
            // AC-heated zone therefore counts in exactly one of the residential and
            // non-residential air balances.
            foreach (P0Zone zone in _building.Zones.Values)
            {
                // Only residential zones heated by the AC system count here.
                if (!zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsHeatedByACSystem)
                {
                    TotalServicedArea += zone.Geometry.fA_NGF;
                    NumberOfServicedZones++;
                }
            }
            energyBalanceAtBuildingLevel.TotalServicedArea = TotalServicedArea;
            energyBalanceAtBuildingLevel.NumberOfServicedZones = NumberOfServicedZones;

            foreach (P6HeatAirCircuit heatAirCircuit in _building.CircuitHeatAirRV.Values)
            {
                // Residential ventilation heat-air circuits supply this balance.
                FillDistributionSystemHeatingEnergyBalance(heatAirCircuit.ResultsEnergy.Annual.fQ_rv, energyBalanceAtBuildingLevel.EnergyAbsolute);
            }
        }
    }
}
