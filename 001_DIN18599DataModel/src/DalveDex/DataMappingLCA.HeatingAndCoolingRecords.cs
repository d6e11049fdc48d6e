/*
 * Copies the building's calculated heating and cooling results into the report model as LCA system
 * records: generators, storages, distributions, control and emission entries, and building-level
 * cooling energy balances. Each method reads one collection of this.calculatedBuilding, builds
 * AlsaDex objects numbered by running counters per kind, and writes them into a system object on
 * this.reportBuilding, replacing that system's lists. Energy and loss values are multiplied by
 * this.inverseConditionedArea, while ratios such as COP and expenditure numbers are not. Each
 * emission entry links back to the distribution added just before it and, when the zone lookup
 * succeeds, to a zone of the report building. Two cooling methods replace their whole system
 * object instead of reusing it, so they have to run before the methods that fill lists or balances
 * on the same object.
 */
namespace DalveDex
{
    using System.Collections.Generic;
    using System.Linq;

    /// <summary>
    ///   Erstellt die Einträge für LCA im Datenmodell
    /// </summary>
    public partial class DataMappingLCA : IDataMappingLCA
    {
        #region Heizung

        /// <summary>
        ///   Erstellt für alle Erzeuger und alle Speicher die LCA-Daten als Generation im Datenmodell
        /// </summary>
        private void RecordHeatingGeneratorsAndProducers()
        {
            // Unlike the cooling methods, this one does not create HeatingSystemAC. It must
            // already be set on this.reportBuilding, or the list assignments below throw a
            // NullReferenceException.
            var outputSystem = this.reportBuilding.HeatingSystemAC;
            // outputGeneratorCounter runs across all heating units, so generator indices are
            // unique in the whole system. unitCounter numbers only the units that pass the skip
            // test below, which keeps the H designations consecutive.
            var outputGeneratorCounter = 1;
            var unitCounter = 1;
            // New lists replace whatever a previous run left, so calling this method again does
            // not duplicate entries.
            outputSystem.ListGeneration = new List<AlsaDex.Generation>();
            outputSystem.ListStorage = new List<AlsaDex.Storage>();
            // Units are processed in the dictionary's value order, and that order sets the index
            // numbering of units, generators and storages.
            foreach (var inputUnit in this.calculatedBuilding.UnitHeating.Values)
            {
                // Units whose fQ_h_ac.b and fQ_rv.b sum to less than 0.0001 are skipped with all
                // their generators and storages, and unitCounter is not advanced for them.
                // Example: b values of 0.00005 and 0.00003 sum to 0.00008, so the unit is left
                // out.
                if (inputUnit.ResultsEnergy.Annual.fQ_h_ac.b + inputUnit.ResultsEnergy.Annual.fQ_rv.b < 0.0001f)
                {
                    continue;
                }

                // Generator loss, output and produced energy are multiplied by this.inverseConditionedArea. COP and
                // ExpenditureNumber are ratios and stay unweighted. Example: output 90, loss 15,
                // produced 5 gives final energy in 100, COP 0.9 and expenditure number about 1.11.
                // Both ratios are set to 0 when final energy in is 0.1 or less, which avoids
                // dividing by a near-zero value.
                foreach (var inputGenerator in inputUnit.Generators)
                {
                    // Each generator points to its unit through IsPartOf, with prefix H and the
                    // current unitCounter, and its Contribution is the generator's heating
                    // fraction. TotalFinalEnergy is output plus loss before the produced part is
                    // subtracted, so in the example above it is 105 while FinalEnergyIn is 100.
                    // The combined-generation flags come from the unit, so every generator of one
                    // unit gets the same values. CollectorArea is read only from solar components
                    // and is 0 for every other generator type.
                    var outputGenerator = new AlsaDex.Generation
                    {
                        classifiedAs = "Number=QNG@" + inputGenerator.theLCACalculationData.strQNGCode,
                        Name = inputGenerator.strName,
                        Index = outputGeneratorCounter++,
                        Prefix = AlsaDex.enumCodePrefix.HACg,
                        objectID = inputGenerator.strObjectID,
                        SystemInfo = new AlsaDex.SystemInfo
                        {
                            Description = inputGenerator.strName
                        },
                        Integration = new AlsaDex.Integration
                        {
                            IsPartOf = new AlsaDex.Designation
                            {
                                Index = unitCounter,
                                Prefix = AlsaDex.enumCodePrefix.H,
                                Name = inputUnit.strName
                            },
                            Contribution = inputGenerator.fGeneratorFractionHeating.fValue
                        },
                        BalancingOfGeneratedEnergy = new AlsaDex.BalancingOfGeneratedEnergy
                        {
                            GeneratorLoss = inputGenerator.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            EnergyOutput = inputGenerator.fQ_outg_h_g.fValue * this.inverseConditionedArea,
                            TotalFinalEnergy = (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue) * this.inverseConditionedArea,
                            ProducedEnergy = inputGenerator.ResultsEnergy.fQ_x_prod.fValue * this.inverseConditionedArea,
                            FinalEnergyIn = (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue - inputGenerator.ResultsEnergy.fQ_x_prod.fValue) * this.inverseConditionedArea
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputGenerator.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputGenerator.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            COP = (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue - inputGenerator.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? (inputGenerator.fQ_outg_h_g.fValue) / (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue - inputGenerator.ResultsEnergy.fQ_x_prod.fValue) : 0f,
                            ExpenditureNumber = (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue - inputGenerator.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? 1 / (inputGenerator.fQ_outg_h_g.fValue / (inputGenerator.fQ_outg_h_g.fValue + inputGenerator.ResultsEnergy.fQ_x.fValue - inputGenerator.ResultsEnergy.fQ_x_prod.fValue)) : 0f
                        },
                        TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                        {
                            CombinedGenerationDHW = TranslateCombinedGeneration(inputUnit),
                            CombinedGenerationCooling = TranslateCombinedGenerationCooling(inputUnit),
                            CombinedGenerationHeating = TranslateCombinedGenerationHeating(inputUnit),
                            EnergyCarrier = TranslateEnergySource(inputGenerator.strEnergySource),
                            Power = inputGenerator.fQdot_N,
                            CollectorArea = inputGenerator is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent?(inputGenerator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fA_c:0
                        }
                    };
                    outputSystem.ListGeneration.Add(outputGenerator);
                }

                // storageCounter restarts at 1 for every unit, so storage indices are unique only
                // within one unit. The unit itself is identified through IsPartOf.
                var storageCounter = 1;
                foreach (var inputStorage in inputUnit.Storage)
                {
                    // All storages of a unit share the unit-level expenditure number e_s, while
                    // heat loss and auxiliary energy are taken per storage and per area.
                    // StorageVolume adds the solar volume to the main volume: 300 plus 200 gives
                    // 500. ConstructionDate is the storage age value converted to text.
                    var outputStorage = new AlsaDex.Storage
                    {
                        Name = inputStorage.strName,
                        Index = storageCounter++,
                        Prefix = AlsaDex.enumCodePrefix.HACs,
                        SystemInfo = new AlsaDex.SystemInfo { Description = inputStorage.strName },
                        Integration = new AlsaDex.Integration
                        {
                            IsPartOf = new AlsaDex.Designation
                            {
                                Index = unitCounter,
                                Prefix = AlsaDex.enumCodePrefix.H,
                                Name = inputUnit.strName
                            }
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputStorage.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputStorage.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = inputUnit.ExpenditureNumbers.e_s.fe
                        },
                        TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                        {
                            StorageVolume = inputStorage.fV_s + inputStorage.fV_s_sol,
                            NumberOfStorages = inputStorage.sn_s,
                            PumpPower = inputStorage.fP_Pumpe
                        },
                        Specification = new AlsaDex.Specification
                        {
                            LocationOfComponent = this.TranslateAmbientType(inputStorage.AmbientTemperature.enumAmbientType),
                            ConstructionDate = inputStorage.Storage.sAgeStorage.ToString()
                        }
                    };
                    outputSystem.ListStorage.Add(outputStorage);
                }

                // This runs only for units that were not skipped, so it stays in step with the
                // IsPartOf indices written above.
                unitCounter++;
            }

            // The distribution and emission counters run across all circuits, so both kinds get
            // system-wide indices.
            var distributionCounter = 1;
            var controlAndEmissionCounter = 1;
            outputSystem.ListDistribution = new List<AlsaDex.Distribution>();
            outputSystem.ListControlAndEmission = new List<AlsaDex.ControlAndEmission>();
            // Each heat water circuit becomes one distribution, followed right away by the
            // emission entries it feeds.
            foreach (var inputDistribution in this.calculatedBuilding.CircuitHeatWaterAC.Values)
            {
                // Network is created empty, so it already exists when TranslateComponentData later
                // runs on this distribution.
                outputSystem.ListDistribution.Add(new AlsaDex.Distribution
                {
                    Name = inputDistribution.strName,
                    Index = distributionCounter++,
                    Prefix = AlsaDex.enumCodePrefix.HACd,
                    SystemInfo = new AlsaDex.SystemInfo { Description = inputDistribution.strName },
                    EnergyResults = new AlsaDex.HVACEnergyResults
                    {
                        HeatLoss = inputDistribution.ResultsEnergy.Annual.fQ_rv.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = inputDistribution.ResultsEnergy.Annual.fQ_rv_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = inputDistribution.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = this.TranslateCharacteristicGeometry(new AlsaDex.CharacteristicGeometry(), inputDistribution.Geometry),
                    TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                    {
                        Network = new AlsaDex.Network(),
                        PumpPower = 0 // Power as specified by input data only.  Calculated pump power unit is missing.
                    }
                });

                // LastOrDefault returns the entry added just above, because nothing else is added
                // to the list between these two steps.
                var distribution = outputSystem.ListDistribution.LastOrDefault();
                // Specification has to exist before TranslateComponentData is called with this
                // distribution, and the initializer above does not set it.
                distribution.Specification = new AlsaDex.Specification();
                this.TranslateComponentData(inputDistribution, distribution);
                // This is network length per conditioned floor area of the circuit. Example:
                // connection 40, distribution 100 and risers 20 over an area of 400 give 0.4. A
                // zero fA_NGF makes this float division return Infinity, or NaN when the lengths
                // also sum to zero.
                distribution.TechnicalCharacteristic.LengthPerArea = (distribution.TechnicalCharacteristic.Network.Connection + distribution.TechnicalCharacteristic.Network.Distribution + distribution.TechnicalCharacteristic.Network.Risers) / inputDistribution.Geometry.fA_NGF;

                foreach (var inputEmission in inputDistribution.Emissions)
                {
                    // EnergyFrom links to the distribution just added for this circuit. SupplyTo
                    // looks up the zone by strIDLink and stays null when the report building has
                    // no such zone, so the emission is still recorded. No expenditure number is
                    // set for heating emissions.
                    outputSystem.ListControlAndEmission.Add(new AlsaDex.ControlAndEmission
                    {
                        Name = inputEmission.strName,
                        Prefix = AlsaDex.enumCodePrefix.HACce,
                        Index = controlAndEmissionCounter++,
                        objectID = inputEmission.strObjectID,
                        SystemInfo = new AlsaDex.SystemInfo { Description = inputEmission.strName },
                        Integration = new AlsaDex.Integration
                        {
                            EnergyFrom = outputSystem.ListDistribution.LastOrDefault().Link(),
                            SupplyTo = this.reportBuilding.GetZoneByID(inputEmission.strIDLink) != null ? this.reportBuilding.GetZoneByID(inputEmission.strIDLink).Link() : null,
                            Contribution = inputEmission.fContribution
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputEmission.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputEmission.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea
                        }
                    });
                }
            }
        }
        #endregion

        #region Kälte

        /// <summary>
        ///   Extract and store the required energy balance data for cooling
        /// </summary>
        private void RecordCoolingEnergyForNonResidentialAll()
        {
            // This replaces CoolingSystem outright, so anything stored on the previous instance is
            // dropped. RecordCoolingGeneratorsAndProducers reuses an existing CoolingSystem, so
            // this method must run before it, or the generator, storage and distribution lists are
            // lost.
            this.reportBuilding.CoolingSystem = new AlsaDex.HVACSystem();
            var outputEnergyBalance = this.reportBuilding.CoolingSystem.EnergyBalance = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();
            // TotalConditionedArea is the floor area of the whole thermally conditioned building,
            // while TotalServicedArea below covers only the zones this system serves.
            outputEnergyBalance.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            outputEnergyBalance.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();
            // Only this balance records NumberOfServicedZones. The AC balance methods record the
            // serviced area alone.
            var totalServicedArea = 0.0f;
            var numberOfServicedZones = 0;
            // Only zones flagged as cooled by a static system add area and count, and the
            // residential flag is not checked. Example: flagged zones of 120 and 80 plus an
            // unflagged one of 50 give 200 and 2. With no flagged zones, both totals stay 0.
            foreach (var zone in this.calculatedBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsCooledByStaticSystem)
                {
                    continue;
                }

                totalServicedArea += zone.Geometry.fA_NGF;
                numberOfServicedZones++;
            }

            outputEnergyBalance.TotalServicedArea = totalServicedArea;
            outputEnergyBalance.NumberOfServicedZones = numberOfServicedZones;
            // Each cooling unit's annual fQ_c result is passed with the same EnergyAbsolute
            // target, so the target receives every unit in turn. With no units, it keeps its
            // freshly created state.
            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                TranslateEnergyResultToP0EnergyResult(inputUnit.ResultsEnergy.Annual.fQ_c, outputEnergyBalance.EnergyAbsolute);
            }
        }

        /// <summary>
        ///   Erstellt für alle Erzeuger und alle Speicher die LCA-Daten als Generation im Datenmodell
        /// </summary>
        private void RecordCoolingGeneratorsAndProducers()
        {
            // This reuses the CoolingSystem left by RecordCoolingEnergyForNonResidentialAll,
            // keeping its energy balance, and creates a new one only when none exists.
            var outputSystem = this.reportBuilding.CoolingSystem;
            if (outputSystem == null)
            {
                outputSystem = this.reportBuilding.CoolingSystem = new AlsaDex.HVACSystem();
            }

            var outputGeneratorCounter = 1;
            var unitCounter = 1;
            // storageCounter is set once for all units, so cooling storage indices are unique
            // system-wide, unlike the per-unit restart in the heating method.
            var storageCounter = 1;
            outputSystem.ListGeneration = new List<AlsaDex.Generation>();
            outputSystem.ListStorage = new List<AlsaDex.Storage>();
            // Unlike heating, cooling units are not skipped for low demand, and every unit
            // advances unitCounter.
            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                foreach (var inputGenerator in inputUnit.Generators)
                {
                    // gCostAndEnvirFactor is 0, so GeneratorLoss and HeatLoss are 0, and
                    // TotalFinalEnergy equals the unit's outg per area.
                    var gCostAndEnvirFactor = 0;
                    // The energy figures come from the unit's annual fQ_c, not from the generator,
                    // so all generators of one unit share the same balance, COP and power.
                    // Example: outg 200 and reg 50 give FinalEnergyIn 150, COP about 1.33 and
                    // expenditure number 0.75; when FinalEnergyIn is 0.1 or less, both ratios are
                    // 0. EnergyCarrier is null when strEnergySource is null or GetEnergySource
                    // finds nothing. TypeOfRecooling falls back to default and Specification to
                    // null when Generator is null.
                    var outputGenerator = new AlsaDex.Generation
                    {
                        classifiedAs = "Number=QNG@" + inputGenerator.theLCACalculationData.strQNGCode,
                        Name = inputGenerator.strName,
                        Index = outputGeneratorCounter++,
                        Prefix = AlsaDex.enumCodePrefix.Cg,
                        objectID = inputGenerator.strObjectID,
                        SystemInfo = new AlsaDex.SystemInfo
                        {
                            Description = inputGenerator.strName
                        },
                        Integration = new AlsaDex.Integration
                        {
                            IsPartOf = new AlsaDex.Designation
                            {
                                Index = unitCounter,
                                Prefix = AlsaDex.enumCodePrefix.C,
                                Name = inputUnit.strName
                            },
                            Contribution = 1.0f
                        },
                        BalancingOfGeneratedEnergy = new AlsaDex.BalancingOfGeneratedEnergy
                        {
                            GeneratorLoss = gCostAndEnvirFactor,
                            EnergyOutput = inputUnit.ResultsEnergy.Annual.fQ_c.outg * this.inverseConditionedArea,
                            TotalFinalEnergy = (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor) * this.inverseConditionedArea,
                            ProducedEnergy = inputUnit.ResultsEnergy.Annual.fQ_c.reg * this.inverseConditionedArea,
                            FinalEnergyIn = (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor - inputUnit.ResultsEnergy.Annual.fQ_c.reg) * this.inverseConditionedArea
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = gCostAndEnvirFactor,
                            AuxiliaryEnergy = inputGenerator.Q_aux_C_f_therm.fValue * this.inverseConditionedArea,
                            COP = (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor - inputUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? inputUnit.ResultsEnergy.Annual.fQ_c.outg / (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor - inputUnit.ResultsEnergy.Annual.fQ_c.reg) : 0f,
                            ExpenditureNumber = (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor - inputUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? 1 / (inputUnit.ResultsEnergy.Annual.fQ_c.outg / (inputUnit.ResultsEnergy.Annual.fQ_c.outg + gCostAndEnvirFactor - inputUnit.ResultsEnergy.Annual.fQ_c.reg)) : 0f
                        },
                        TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                        {
                            EnergyCarrier = inputGenerator.strEnergySource != null ? this.calculatedBuilding.GetEnergySource(inputGenerator.strEnergySource)?.strName : null,
                            Power = inputUnit.OperatingData.fQdot_c_x_max,
                            TypeOfRecooling = inputGenerator.Generator == null ? default : TranslateTypeOfRecooling(inputGenerator.Generator.enumRecooling)
                        },
                        Specification = inputGenerator.Generator == null ? null : new AlsaDex.Specification { ConstructionDate = inputGenerator.Generator.sGeneratorAge.ToString() },
                        SuppliedAreaGeometry = this.TranslateCharacteristicGeometry(new AlsaDex.CharacteristicGeometry(), inputUnit.Geometry)
                    };
                    outputSystem.ListGeneration.Add(outputGenerator);
                }

                // Storages
                // At most one storage is recorded per cooling unit, and only when its storage type
                // is not noStorage. It is linked through EnergyFrom to the unit designation, not
                // through IsPartOf.
                if (inputUnit.enumCoolingStorageType != DIN18599DataModel.P0GeneralModel.DIN18599GeneratorBalance.enumStorageType.noStorage)
                {
                    // The storage gets no Name; its description is built from the unit name. Its
                    // loss and auxiliary energy come from the unit's storage results per area, and
                    // its expenditure number from the unit's e_s.
                    outputSystem.ListStorage.Add(new AlsaDex.Storage
                    {
                        Index = storageCounter++,
                        Prefix = AlsaDex.enumCodePrefix.Cs,
                        SystemInfo = new AlsaDex.SystemInfo { Description = "Speicher von " + inputUnit.strName },
                        Integration = new AlsaDex.Integration
                        {
                            EnergyFrom = new AlsaDex.Designation { Index = unitCounter, Prefix = AlsaDex.enumCodePrefix.C, Name = inputUnit.strName }
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputUnit.ResultsEnergy.Annual.fQ_c.s * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputUnit.ResultsEnergy.Annual.fQ_c_aux.s_aux * this.inverseConditionedArea,
                            ExpenditureNumber = inputUnit.ExpenditureNumbers.e_s.fe
                        }
                    });
                }

                // This runs for every unit, so unit designations follow the order of UnitCooling.
                unitCounter++;
            }

            var distributionCounter = 1;
            var controlAndEmissionCounter = 1;
            outputSystem.ListDistribution = new List<AlsaDex.Distribution>();
            outputSystem.ListControlAndEmission = new List<AlsaDex.ControlAndEmission>();
            // Each cold water circuit becomes one distribution followed by its emissions, as in
            // the heating method.
            foreach (var inputDistribution in this.calculatedBuilding.CircuitColdWater.Values)
            {
                // Supply and return temperatures come from the circuit's operating data and go
                // into a new Specification here, before TranslateComponentData runs.
                outputSystem.ListDistribution.Add(new AlsaDex.Distribution
                {
                    Name = inputDistribution.strName,
                    Index = distributionCounter++,
                    Prefix = AlsaDex.enumCodePrefix.Cd,
                    SystemInfo = new AlsaDex.SystemInfo { Description = inputDistribution.strName },
                    EnergyResults = new AlsaDex.HVACEnergyResults
                    {
                        HeatLoss = inputDistribution.ResultsEnergy.Annual.fQ_c.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = inputDistribution.ResultsEnergy.Annual.fQ_c_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = inputDistribution.ExpenditureNumbers.e_d.fe
                    },
                    Specification = new AlsaDex.Specification
                    {
                        ReturnTemperature = inputDistribution.OperatingData.ftheta_RL,
                        SupplyTemperature = inputDistribution.OperatingData.ftheta_VL
                    },
                    SuppliedAreaGeometry = this.TranslateCharacteristicGeometry(new AlsaDex.CharacteristicGeometry(), inputDistribution.Geometry),
                    TechnicalCharacteristic = new AlsaDex.TechnicalCharacteristic
                    {
                        Network = new AlsaDex.Network(),
                        PumpPower = 0.0f // Power as specified by input data only.  Calculated unit is missing.
                    }
                });

                var distribution = outputSystem.ListDistribution.LastOrDefault();
                // This works on the entry just added, and its result decides whether Network is
                // still present for the length ratio below.
                this.TranslateComponentData(inputDistribution, distribution);
                // LengthPerArea stays unset when Network is null after TranslateComponentData.
                // Otherwise it is the summed network lengths divided by fA_NGF, as in the heating
                // method.
                if (distribution.TechnicalCharacteristic.Network != null)
                {
                    distribution.TechnicalCharacteristic.LengthPerArea = (distribution.TechnicalCharacteristic.Network.Connection + distribution.TechnicalCharacteristic.Network.Distribution + distribution.TechnicalCharacteristic.Network.Risers) / inputDistribution.Geometry.fA_NGF;
                }

                foreach (var inputEmission in inputDistribution.Emissions)
                {
                    // The zone link is written to EnergyTo rather than SupplyTo, and no objectID
                    // is set. ExpenditureNumber is 1 plus loss over cooling need fQ_c_b: loss 10
                    // with need 100 gives 1.1. A zero fQ_c_b makes the float division return
                    // Infinity or NaN.
                    outputSystem.ListControlAndEmission.Add(new AlsaDex.ControlAndEmission
                    {
                        Name = inputEmission.strName,
                        Prefix = AlsaDex.enumCodePrefix.Cce,
                        Index = controlAndEmissionCounter++,
                        SystemInfo = new AlsaDex.SystemInfo { Description = inputEmission.strName },
                        Integration = new AlsaDex.Integration
                        {
                            EnergyFrom = distribution.Link(),
                            EnergyTo = this.reportBuilding.GetZoneByID(inputEmission.strIDLink) != null ? this.reportBuilding.GetZoneByID(inputEmission.strIDLink).Link() : null,
                            Contribution = inputEmission.fContribution
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputEmission.ResultsEnergyCold.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputEmission.ResultsEnergyCold.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (inputEmission.ResultsEnergyCold.fQ_x.fValue + inputEmission.OperatingData.fQ_c_b) / inputEmission.OperatingData.fQ_c_b
                        }
                    });
                }
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via ventilation
        /// </summary>
        private void RecordCoolingCirculationAir()
        {
            // CoolingSystemAC is created only when missing, so balances written on it earlier are
            // kept.
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();
            }

            var outputSystem = this.reportBuilding.CoolingSystemAC;
            var controlAndEmissionCounter = 1;
            var distributionCounter = 1;
            // Only the NonRes lists are replaced. The Res lists filled by
            // RecordCoolingCirculationWater stay intact, so the two methods can run in either
            // order.
            outputSystem.ListControlAndEmissionNonRes = new List<AlsaDex.ControlAndEmission>();
            outputSystem.ListDistributionNonRes = new List<AlsaDex.Distribution>();
            // Each air circuit becomes one distribution with prefix VCd, followed by its
            // emissions.
            foreach (var inputDistribution in this.calculatedBuilding.CircuitAir.Values)
            {
                // No auxiliary energy is written for air distributions. TechnicalCharacteristic
                // holds only the outdoor duct surface of the first entry in Distributions, read as
                // a P7AirDistribution, and it is null when that list is empty.
                outputSystem.ListDistributionNonRes.Add(new AlsaDex.Distribution
                {
                    Name = inputDistribution.strName,
                    Index = distributionCounter++,
                    Prefix = AlsaDex.enumCodePrefix.VCd,
                    SystemInfo = new AlsaDex.SystemInfo { Description = inputDistribution.strName },
                    EnergyResults = new AlsaDex.HVACEnergyResults
                    {
                        HeatLoss = inputDistribution.ResultsEnergy.Annual.fQ_vh.d * this.inverseConditionedArea,
                        ExpenditureNumber = inputDistribution.ExpenditureNumbers.e_d.fe
                    },
                    TechnicalCharacteristic = inputDistribution.Distributions.Count > 0 ? new AlsaDex.TechnicalCharacteristic { OutdoorDuctSurface = (inputDistribution.Distributions[0] as DIN18599DataModel.P7Cooling.P7AirDistribution).fA_K_A } : null
                });

                foreach (var inputEmission in inputDistribution.Emissions)
                {
                    // Loss and need come from ResultsEnergyHeat and fQ_h_ac_b, and
                    // ExpenditureNumber is 1 plus loss over need: loss 5 with need 50 gives 1.1.
                    // SupplyTo is null when the zone is not found.
                    outputSystem.ListControlAndEmissionNonRes.Add(new AlsaDex.ControlAndEmission
                    {
                        Name = inputEmission.strName,
                        Prefix = AlsaDex.enumCodePrefix.VCce,
                        Index = controlAndEmissionCounter++,
                        objectID = inputEmission.strObjectID,
                        SystemInfo = new AlsaDex.SystemInfo { Description = inputEmission.strName },
                        Integration = new AlsaDex.Integration
                        {
                            EnergyFrom = outputSystem.ListDistributionNonRes.LastOrDefault().Link(),
                            SupplyTo = this.reportBuilding.GetZoneByID(inputEmission.strIDLink) != null ? this.reportBuilding.GetZoneByID(inputEmission.strIDLink).Link() : null,
                            Contribution = inputEmission.fContribution
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputEmission.ResultsEnergyHeat.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputEmission.ResultsEnergyHeat.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (inputEmission.ResultsEnergyHeat.fQ_x.fValue + inputEmission.OperatingData.fQ_h_ac_b) / inputEmission.OperatingData.fQ_h_ac_b
                        }
                    });
                }
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via ventilation
        /// </summary>
        private void RecordCoolingCirculationWater()
        {
            // This uses the same create-when-missing step as RecordCoolingCirculationAir, so
            // either method may run first.
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();
            }

            var outputSystem = this.reportBuilding.CoolingSystemAC;

            var controlAndEmissionCounter = 1;
            var distributionCounter = 1;
            // Only the Res lists are replaced, which leaves the NonRes lists of the air method
            // untouched.
            outputSystem.ListControlAndEmissionRes = new List<AlsaDex.ControlAndEmission>();
            outputSystem.ListDistributionRes = new List<AlsaDex.Distribution>();
            // Circuits come from CircuitHeatAirRV, and their losses from fQ_rv, the same results
            // the heating distributions read.
            foreach (var inputDistribution in this.calculatedBuilding.CircuitHeatAirRV.Values)
            {
                outputSystem.ListDistributionRes.Add(new AlsaDex.Distribution
                {
                    Name = inputDistribution.strName,
                    Index = distributionCounter++,
                    Prefix = AlsaDex.enumCodePrefix.RCd,
                    SystemInfo = new AlsaDex.SystemInfo { Description = inputDistribution.strName },
                    EnergyResults = new AlsaDex.HVACEnergyResults
                    {
                        HeatLoss = inputDistribution.ResultsEnergy.Annual.fQ_rv.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = inputDistribution.ResultsEnergy.Annual.fQ_rv_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = inputDistribution.ExpenditureNumbers.e_d.fe
                    }
                });

                foreach (var inputEmission in inputDistribution.Emissions)
                {
                    // Built like the air emissions but from ResultsEnergy and fQ_rv_b: loss 4 with
                    // need 40 gives an expenditure number of 1.1. This entry also records the
                    // temperature difference fDeltaTheta.
                    outputSystem.ListControlAndEmissionRes.Add(new AlsaDex.ControlAndEmission
                    {
                        Name = inputEmission.strName,
                        Prefix = AlsaDex.enumCodePrefix.RCce,
                        Index = controlAndEmissionCounter++,
                        objectID = inputEmission.strObjectID,
                        SystemInfo = new AlsaDex.SystemInfo { Description = inputEmission.strName },
                        Integration = new AlsaDex.Integration
                        {
                            EnergyFrom = outputSystem.ListDistributionRes.LastOrDefault().Link(),
                            SupplyTo = this.reportBuilding.GetZoneByID(inputEmission.strIDLink) != null ? this.reportBuilding.GetZoneByID(inputEmission.strIDLink).Link() : null,
                            Contribution = inputEmission.fContribution
                        },
                        EnergyResults = new AlsaDex.HVACEnergyResults
                        {
                            HeatLoss = inputEmission.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = inputEmission.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (inputEmission.ResultsEnergy.fQ_x.fValue + inputEmission.OperatingData.fQ_rv_b) / inputEmission.OperatingData.fQ_rv_b,
                            DifferenceInTemperature = inputEmission.fDeltaTheta.fValue
                        }
                    });
                }
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via AC system
        /// </summary>
        private void RecordCoolingEnergyNonResidentialAir()
        {
            // This replaces CoolingSystemAC unconditionally, dropping any lists and balances set
            // by the circulation methods and the other AC balance methods. Those methods only
            // create the object when it is missing, so this one has to run first among them.
            this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();

            // The balance goes to EnergyBalanceAirNonRes, and the other three AC balance methods
            // fill separate properties of the same system.
            var outputEnergyBalance = this.reportBuilding.CoolingSystemAC.EnergyBalanceAirNonRes = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();
            outputEnergyBalance.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();
            outputEnergyBalance.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Determination of total area of all conditioned zones the cooling system services
            var totalServicedArea = 0.0f;
            // Every zone cooled by the AC system counts, residential or not, unlike
            // RecordCoolingEnergyNonResidentialWater, which also requires the non-residential
            // flag.
            foreach (var zone in this.calculatedBuilding.Zones.Values)
            {
                if (!zone.ResultsParameterZone.IsCooledByACSystem)
                {
                    // Zone is not serviced by AC system
                    continue;
                }

                totalServicedArea += zone.Geometry.fA_NGF;
            }

            outputEnergyBalance.TotalServicedArea = totalServicedArea;

            // Each unit's fQ_c_ac goes into the same EnergyAbsolute target, and
            // RecordCoolingEnergyNonResidentialWater passes the same results.
            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                TranslateEnergyResultToP0EnergyResult(inputUnit.ResultsEnergy.Annual.fQ_c_ac, outputEnergyBalance.EnergyAbsolute);
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via AC system
        /// </summary>
        private void RecordCoolingEnergyNonResidentialAir2()
        {
            // An existing CoolingSystemAC is kept, so the balance and lists set by earlier methods
            // survive.
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();
            }

            // This writes EnergyBalanceAirRes. Its area rule and unit results match
            // RecordCoolingEnergyNonResidentialWater2 exactly; only the target property differs.
            var outputEnergyBalance = this.reportBuilding.CoolingSystemAC.EnergyBalanceAirRes = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();
            outputEnergyBalance.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();
            outputEnergyBalance.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Determination of total area of all conditioned zones the cooling system services
            var totalServicedArea = 0.0f;
            foreach (var zone in this.calculatedBuilding.Zones.Values)
            {
                // Counts residential zones cooled by the AC system, and merges the unit
                // results from fQ_c_rc.
                if (!(zone.ResultsParameterZone.bIsNonResidentialZone == false && zone.ResultsParameterZone.IsCooledByACSystem))
                {
                    // nicht gekühlt
                    continue;
                }

                totalServicedArea += zone.Geometry.fA_NGF;
            }

            // With no residential zones cooled by the AC system, this total stays 0.
            outputEnergyBalance.TotalServicedArea = totalServicedArea;

            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                TranslateEnergyResultToP0EnergyResult(inputUnit.ResultsEnergy.Annual.fQ_c_rc, outputEnergyBalance.EnergyAbsolute);
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via AC system
        /// </summary>
        private void RecordCoolingEnergyNonResidentialWater()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();
            }

            // This writes EnergyBalanceWaterForACNonRes on the shared CoolingSystemAC.
            var outputEnergyBalance = this.reportBuilding.CoolingSystemAC.EnergyBalanceWaterForACNonRes = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();
            outputEnergyBalance.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();
            outputEnergyBalance.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Determination of total area of all conditioned zones the cooling system services
            var totalServicedArea = 0.0f;
            foreach (var zone in this.calculatedBuilding.Zones.Values)
            {
                // A zone must have both the non-residential flag and AC cooling to count. Example:
                // a non-residential AC zone of 300 adds 300, while a residential AC zone of 100
                // adds nothing.
                if (!(zone.ResultsParameterZone.bIsNonResidentialZone && zone.ResultsParameterZone.IsCooledByACSystem))
                {
                    // nicht gekühlt
                    continue;
                }

                totalServicedArea += zone.Geometry.fA_NGF;
            }

            outputEnergyBalance.TotalServicedArea = totalServicedArea;

            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                // This uses fQ_c_ac, the same result RecordCoolingEnergyNonResidentialAir passes,
                // while the serviced area here is limited to non-residential zones.
                TranslateEnergyResultToP0EnergyResult(inputUnit.ResultsEnergy.Annual.fQ_c_ac, outputEnergyBalance.EnergyAbsolute);
            }
        }

        /// <summary>
        ///   Extract and store the required energy balance data for cooling via AC system
        /// </summary>
        private void RecordCoolingEnergyNonResidentialWater2()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new AlsaDex.HVACSystem();
            }

            // The target property is EnergyBalanceWaterForACRes; apart from that, the method
            // matches RecordCoolingEnergyNonResidentialAir2 step by step.
            var outputEnergyBalance = this.reportBuilding.CoolingSystemAC.EnergyBalanceWaterForACRes = new AlsaDex.HVACEnergyBalanceAtBuildingLevel();
            outputEnergyBalance.EnergyAbsolute = new AlsaDex.HVACEnergyForConditionedAreas();
            outputEnergyBalance.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Determination of total area of all conditioned zones the cooling system services
            var totalServicedArea = 0.0f;
            foreach (var zone in this.calculatedBuilding.Zones.Values)
            {
                // Counts zones that are not non-residential and are cooled by the AC system, and
                // merges the unit results from fQ_c_rc.
                if (!(zone.ResultsParameterZone.bIsNonResidentialZone == false && zone.ResultsParameterZone.IsCooledByACSystem))
                {
                    // nicht gekühlt
                    continue;
                }

                totalServicedArea += zone.Geometry.fA_NGF;
            }

            outputEnergyBalance.TotalServicedArea = totalServicedArea;

            foreach (var inputUnit in this.calculatedBuilding.UnitCooling.Values)
            {
                // This is the same unit result that RecordCoolingEnergyNonResidentialAir2 passes,
                // so both Res balances receive identical energy data.
                TranslateEnergyResultToP0EnergyResult(inputUnit.ResultsEnergy.Annual.fQ_c_rc, outputEnergyBalance.EnergyAbsolute);
            }
        }

        #endregion
    }
}
