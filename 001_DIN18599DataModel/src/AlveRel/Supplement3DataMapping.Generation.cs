/*
 * Builds the report building's CoolingSystem from the calculated cooling units and cold-water
 * circuits. A first pass over the units adds a Generation for every generator and, where the unit
 * has storage, a Storage tied to the unit's position. A second pass adds a Distribution per
 * circuit and a ControlAndEmission per emission, linked to that distribution and to its zone.
 * CoolingSystem is created only when missing, but all four lists are replaced, so repeated calls
 * do not accumulate entries. Energies are scaled by inverseConditionedArea, while COP and
 * expenditure ratios use unscaled values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using CyvaNo;
using DIN18599DataModel.P7Cooling;

namespace AlveRel
{
    partial class Supplement3DataMapping
    {
        void MapCoolingGenerationAndStorage()
        {
            HVACSystem cs = reportProject.Building.CoolingSystem;
            if (cs == null)
            {
                cs = reportProject.Building.CoolingSystem = new HVACSystem();
            }

            // cgCount numbers generators across all units, so units with 2 and 1 generators give
            // 1, 2, 3. csCount is the unit's 1-based position, raised after each unit, and
            // csCounter counts only the storages added.
            int cgCount = 1;
            int csCount = 1;
            int csCounter = 1;

            cs.ListGeneration = new List<Generation>();
            cs.ListStorage = new List<Storage>();
            foreach (P7ColdGenerationUnit dinGenerationUnit in calculatedBuilding.UnitCooling.Values)
            {
                // Every generator of a unit receives the same balance, COP, Power and geometry,
                // all taken from the unit. Only ObjectID, names, auxiliary energy, energy carrier,
                // recooling text and construction date come from the generator, so a unit with two
                // generators lists its balance twice.
                foreach (P7ColdGeneratorComponent dinGenerator in dinGenerationUnit.Generators)
                {
                    // Held at 0, so GeneratorLoss and HeatLoss are 0 and TotalFinalEnergy is the
                    // scaled outg. HeatLoss here is set without the inverseConditionedArea factor
                    // used in the AC mapper.
                    int recoolingEnergy = 0;

                    // COP = outg / (outg + recooling − reg) is taken before the inverseConditionedArea scaling. For
                    // example, outg 1000 and reg 200 give 1000 / 800 = 1.25, and the expenditure
                    // number is then 1 / 1.25 = 0.8. A denominator of 0.1 or less sets both to 0
                    // instead of dividing.
                    Generation cgOfCs = new Generation()
                    {
                        Index = cgCount++,
                        Prefix = enumCodePrefix.Cg,
                        ObjectID = dinGenerator.strObjectID,
                        Name = dinGenerator.strName,
                        SystemInfo = new SystemInfo()
                        {
                            Description = dinGenerator.strName
                        },
                        Integration = new Integration()
                        {
                            IsPartOf = new Designation()
                            {
                                Index = csCount,
                                Prefix = enumCodePrefix.C,
                                Name = dinGenerationUnit.strName
                            },
                            Contribution = 1.0f
                        },
                        BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                        {
                            GeneratorLoss = recoolingEnergy,
                            EnergyOutput = dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg * inverseConditionedArea,
                            TotalFinalEnergy = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy) * inverseConditionedArea,
                            ProducedEnergy = dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg * inverseConditionedArea,
                            FinalEnergyIn = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) * inverseConditionedArea
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = recoolingEnergy,
                            AuxiliaryEnergy = dinGenerator.Q_aux_C_f_therm.fValue * inverseConditionedArea,
                            COP = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f
                            ? dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg)
                            : 0,
                            ExpenditureNumber = (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f
                            ? 1 / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg / (dinGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + recoolingEnergy - dinGenerationUnit.ResultsEnergy.Annual.fQ_c.reg))
                            : 0
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            EnergyCarrier = (dinGenerator.strEnergySource != null) ? calculatedBuilding.GetEnergySource(dinGenerator.strEnergySource)?.strName : null,
                            Power = dinGenerationUnit.OperatingData.fQdot_c_x_max,
                            TypeOfRecooling = dinGenerator.Generator == null ? null : GetRecoolingText(dinGenerator.Generator.enumRecooling)
                        },
                        Specification = dinGenerator.Generator == null ? null : new Specification()
                        {
                            ConstructionDate = dinGenerator.Generator.sGeneratorAge.ToString()
                        },
                        SuppliedAreaGeometry = FillCharacteristicGeometry(new CharacteristicGeometry(), dinGenerationUnit.Geometry)
                    };

                    // In the entry added here, TypeOfRecooling and Specification are null when the
                    // generator has no Generator object. EnergyCarrier is null when
                    // strEnergySource is null or GetEnergySource finds no match.
                    cs.ListGeneration.Add(cgOfCs);
                }

                // csCounter runs on across the units, so storage indices do not repeat. Its tie to
                // the unit is the EnergyFrom designation built with csCount.
                // A storage entry is added only when the unit has a storage type other than
                // Without.
                if (dinGenerationUnit.enumCoolingStorageType != (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ColdStorageType.NoStorage)
                {
                    // Losses are the unit's fQ_c.s and fQ_c_aux.s_aux scaled by
                    // inverseConditionedArea, while ExpenditureNumber is the unit's e_s.fe as
                    // given.
                    Storage csOfCs = new Storage()
                    {
                        Index = csCounter++,
                        Prefix = enumCodePrefix.Cs,
                        SystemInfo = new SystemInfo()
                        {
                            Description = "Speicher von " + dinGenerationUnit.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = new Designation()
                            {
                                Index = csCount,
                                Prefix = enumCodePrefix.C,
                                Name = dinGenerationUnit.strName
                            }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = dinGenerationUnit.ResultsEnergy.Annual.fQ_c.s * inverseConditionedArea,
                            AuxiliaryEnergy = dinGenerationUnit.ResultsEnergy.Annual.fQ_c_aux.s_aux * inverseConditionedArea,
                            ExpenditureNumber = dinGenerationUnit.ExpenditureNumbers.e_s.fe
                        }
                    };

                    cs.ListStorage.Add(csOfCs);
                }
                // Raised after every unit, with or without storage, so csCount keeps matching the
                // position used in IsPartOf and EnergyFrom.
                csCount++;
            }

            // cdCount follows the circuits, while cceCount runs on across them, so emissions are
            // numbered through the whole building.
            int cdCount = 1;
            int cceCount = 1;

            // Writes through reportProject.Building.CoolingSystem, which is the same object as cs.
            reportProject.Building.CoolingSystem.ListDistribution = new List<Distribution>();
            reportProject.Building.CoolingSystem.ListControlAndEmission = new List<ControlAndEmission>();
            foreach (P7ColdWaterCircuit dinWaterCircuit in calculatedBuilding.CircuitColdWater.Values)
            {
                // Unlike the AC water circuits, these distributions carry supply and return
                // temperatures from the circuit's operating data. PumpPower is fixed at 0, and
                // Network starts as a new object passed with the circuit to
                // SetDistributionNetLengthAndOutdoorDuctSurface.
                reportProject.Building.CoolingSystem.ListDistribution.Add(new Distribution()
                {
                    Name = dinWaterCircuit.strName,
                    Index = cdCount++,
                    Prefix = enumCodePrefix.Cd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dinWaterCircuit.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dinWaterCircuit.ResultsEnergy.Annual.fQ_c.d * inverseConditionedArea,
                        AuxiliaryEnergy = dinWaterCircuit.ResultsEnergy.Annual.fQ_c_aux.d_aux * inverseConditionedArea,
                        ExpenditureNumber = dinWaterCircuit.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = FillCharacteristicGeometry(new CharacteristicGeometry(), dinWaterCircuit.Geometry),
                    TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        Network = new Network(),
                        PumpPower = 0
                    },
                    Specification = new Specification()
                    {
                        ReturnTemperature = dinWaterCircuit.OperatingData.ftheta_RL,
                        SupplyTemperature = dinWaterCircuit.OperatingData.ftheta_VL
                    }
                });

                // LastOrDefault is the entry just added, so every emission below links to its own
                // circuit's distribution.
                Distribution cdOfAcs = reportProject.Building.CoolingSystem.ListDistribution.LastOrDefault();

                SetDistributionNetLengthAndOutdoorDuctSurface(dinWaterCircuit, cdOfAcs);

                if (cdOfAcs.TechnicalCharacteristic.Network != null)
                {
                    // Summed connection, distribution and riser lengths over the circuit's net
                    // floor area: 40 + 100 + 10 over 500 gives 0.3.
                    cdOfAcs.TechnicalCharacteristic.LengthPerArea = (cdOfAcs.TechnicalCharacteristic.Network.Connection +
                    cdOfAcs.TechnicalCharacteristic.Network.Distribution + cdOfAcs.TechnicalCharacteristic.Network.Risers) / dinWaterCircuit.Geometry.fA_NGF;
                }

                foreach (P7EmissionComponent dinEmissionComponent in dinWaterCircuit.Emissions)
                {
                    // No ObjectID is set here. EnergyTo is the linked report zone matching
                    // strIDLink, or null when none matches. ExpenditureNumber is (fQ_x + fQ_c_b) /
                    // fQ_c_b on unscaled values: fQ_x 50 with fQ_c_b 1000 gives 1.05.
                    reportProject.Building.CoolingSystem.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = dinEmissionComponent.strName,
                        Prefix = enumCodePrefix.Cce,
                        Index = cceCount++,
                        SystemInfo = new SystemInfo()
                        {
                            Description = dinEmissionComponent.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = cdOfAcs.Link(),
                            EnergyTo = reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink) != null ? reportProject.Building.GetZoneByID(dinEmissionComponent.strIDLink).Link() : null,
                            Contribution = dinEmissionComponent.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = dinEmissionComponent.ResultsEnergyCold.fQ_x.fValue * inverseConditionedArea,
                            AuxiliaryEnergy = dinEmissionComponent.ResultsEnergyCold.fQ_x_aux.fValue * inverseConditionedArea,
                            ExpenditureNumber = (dinEmissionComponent.ResultsEnergyCold.fQ_x.fValue + dinEmissionComponent.OperatingData.fQ_c_b) / dinEmissionComponent.OperatingData.fQ_c_b
                        }
                    });
                }
            }
        }
    }
}
