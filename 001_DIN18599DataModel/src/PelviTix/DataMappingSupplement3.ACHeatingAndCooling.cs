/*
 * Copies the annual AC heating, static cooling and AC cooling results from calculatedBuilding into
 * the report objects under reportProject.Building. Some methods write a building-level balance:
 * F11, F15 and F23 create their HVACSystem afresh, while F24 to F26 create CoolingSystem_AC only
 * when it is missing and then add their own balance. The other methods fill the generation,
 * storage, distribution and emission lists. F12 to F14 read HeatingSystemAC without creating it,
 * so F11 must run before them. F23 would discard the balances of F24 to F26, so it runs first
 * among those. Each circuit yields one Distribution entry, and its emissions link back to that
 * entry and to report zones found by strIDLink. LoadHeatDistributionCharacteristcs is the shared
 * helper that turns a circuit's pipes and pumps into lengths, pump power and specification data.
 */
using System.Collections.Generic;
using System.Linq;

using CyvaNo;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
        #region Methods to fill heating by air conditioning

        /// <summary>
        /// Fill output DTO with the annual energy balance of heating by water circuits for AC in residential zones
        /// </summary>
        private void F11_Output_Heating_AC_Water_Res()
        {
            //Initialize output variance
            reportProject.Building.HeatingSystemAC = new HVACSystem();

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel hvac_aebl =
                reportProject.Building.HeatingSystemAC.EnergyBalanceWaterForACRes = new HVACEnergyBalanceAtBuildingLevel();
            // EnergyAbsolute must exist before the unit loop, because each heating unit's call to
            // ajAuxSetResultL receives this same object as its target.
            hvac_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            // TotalConditionedArea is the building-wide net floor area of all thermally
            // conditioned zones, whichever system serves them.
            hvac_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // a_conho accumulates the floor area of only the zones this balance serves and becomes
            // TotalServicedArea.
            float a_conho = 0;
            // Only residential zones heated by AC count. Example: a residential AC-heated zone of
            // 100 m², a non-residential AC-heated zone of 50 m² and a residential zone without AC
            // heating of 80 m² give 100 m².
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (!z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsHeatedByACSystem)
                    a_conho += z.Geometry.fA_NGF; //Zone must be conditioned
            // TotalServicedArea is 0 when no residential zone is AC-heated; the balance is still
            // written.
            hvac_aebl.TotalServicedArea = a_conho;

            // Every heating unit is passed here without a demand check, so units with no AC heat
            // also reach ajAuxSetResultL; F14, by contrast, skips such units.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit u in this.calculatedBuilding.UnitHeating.Values)
            {
                // Energy of the heating unit
                this.ajAuxSetResultL(u.ResultsEnergy.Annual.fQ_rv, hvac_aebl.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fill output DTO with the air circuits heating non-residential zones and their emission representation
        /// </summary>
        private void F12_Output_Heating_AC_Air_Nonres()
        {
            // HeatingSystemAC is read, not created, so F11 must already have run; the lists
            // assigned below replace any left by an earlier call.
            HVACSystem hvac_aebl = reportProject.Building.HeatingSystemAC;

            // n_dist numbers the distribution entries. n_emi numbers the emission entries and is
            // not reset per circuit, so two circuits with 2 and 3 emissions give emission indexes
            // 1 to 5.
            int n_dist = 1;
            int n_emi = 1;

            // Fresh lists mean a repeated call rebuilds the non-residential entries instead of
            // appending to old ones.
            hvac_aebl.ListDistributionNonRes = new List<Distribution>();
            hvac_aebl.ListControlAndEmissionNonRes = new List<ControlAndEmission>();

            // One Distribution entry per air circuit in CircuitAir. OutdoorDuctSurface is read
            // from the first sub-distribution only, and TechnicalCharacteristic stays null when
            // the circuit has no sub-distributions.
            foreach (DIN18599DataModel.P7Cooling.P7AirCircuit dist in this.calculatedBuilding.CircuitAir.Values)
            {
                // The reported heat loss is the distribution part of fQ_vh, scaled by inverseConditionedArea. The
                // same factor is applied to every energy value in this file, so all report figures
                // share one unit.
                hvac_aebl.ListDistributionNonRes.Add(new Distribution()
                {
                    Name = dist.strName,
                    Index = n_dist++,
                    Prefix = enumCodePrefix.VHd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dist.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dist.ResultsEnergy.Annual.fQ_vh.d * this.inverseConditionedArea,
                        ExpenditureNumber = dist.ExpenditureNumbers.e_d.fe
                    },
                    TechnicalCharacteristic = dist.Distributions.Count > 0 ?
                    new TechnicalCharacteristic()
                    {
                        OutdoorDuctSurface = (dist.Distributions[0] as DIN18599DataModel.P7Cooling.P7AirDistribution).fA_K_A
                    } : null
                });

                // Each emission of the circuit becomes one ControlAndEmission entry tied to the
                // distribution entry just added for this circuit.
                foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent emission in dist.Emissions)
                {
                    // EnergyFrom uses LastOrDefault on the distribution list, which at this point
                    // is the current circuit's entry, so this add must stay after the distribution
                    // add. SupplyTo is null when no report zone matches strIDLink.
                    // ExpenditureNumber is the unscaled ratio (loss + demand) / demand: a loss of
                    // 50 with fQ_h_ac_b of 1000 gives 1.05.
                    hvac_aebl.ListControlAndEmissionNonRes.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.Vhce,
                        Index = n_emi++,
                        ObjectID = emission.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = emission.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvac_aebl.ListDistributionNonRes.LastOrDefault().Link(),
                            SupplyTo = this.reportProject.Building.GetZoneByID(emission.strIDLink) != null ?
                                this.reportProject.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = emission.ResultsEnergyHeat.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = emission.ResultsEnergyHeat.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (emission.ResultsEnergyHeat.fQ_x.fValue + emission.OperatingData.fQ_h_ac_b) / emission.OperatingData.fQ_h_ac_b
                        }

                    }); //Add control and emission component for AC
                }
            }
        }

        /// <summary>
        /// Fill output DTO with the residential ventilation air circuits and their emission representation
        /// </summary>
        private void F13_Output_Heating_AC_Air_Res()
        {
            // Reads the HeatingSystemAC created by F11 and fills the residential lists. These are
            // separate from the non-residential lists of F12, so F12 and F13 do not overwrite each
            // other.
            HVACSystem hvac_aebl = reportProject.Building.HeatingSystemAC;

            // Residential numbering starts at 1 independently of F12, and n_emi again runs on
            // across all residential circuits.
            int n_dist = 1;
            int n_emi = 1;

            // Fresh lists mean a repeated call rebuilds the residential entries rather than
            // appending.
            hvac_aebl.ListDistributionRes = new List<Distribution>();
            hvac_aebl.ListControlAndEmissionRes = new List<ControlAndEmission>();

            // Entries come from the residential ventilation heat-air circuits. The distribution
            // loss is the d part of fQ_rv, and the auxiliary energy is the d_aux part of
            // fQ_rv_aux.
            foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirCircuit dist in this.calculatedBuilding.CircuitHeatAirRV.Values)
            {
                hvac_aebl.ListDistributionRes.Add(new Distribution()
                {
                    Name = dist.strName,
                    Index = n_dist++,
                    Prefix = enumCodePrefix.RVd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dist.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dist.ResultsEnergy.Annual.fQ_rv.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = dist.ResultsEnergy.Annual.fQ_rv_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = dist.ExpenditureNumbers.e_d.fe
                    }
                });

                // Emissions follow the F12 pattern but read ResultsEnergy and the demand fQ_rv_b,
                // and they also report the temperature difference fDeltaTheta.
                foreach (DIN18599DataModel.P6ResidentialVentilation.P6HeatAirEmissionComponent emission in dist.Emissions)
                {
                    // LastOrDefault refers to this circuit's distribution because it was added
                    // just above. ExpenditureNumber: a loss of 30 with fQ_rv_b of 600 gives (30 +
                    // 600) / 600 = 1.05. DifferenceInTemperature is a temperature and is not
                    // multiplied by inverseConditionedArea.
                    hvac_aebl.ListControlAndEmissionRes.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.RVce,
                        Index = n_emi++,
                        ObjectID = emission.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = emission.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvac_aebl.ListDistributionRes.LastOrDefault().Link(),
                            SupplyTo = this.reportProject.Building.GetZoneByID(emission.strIDLink) != null ?
                                this.reportProject.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = emission.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = emission.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (emission.ResultsEnergy.fQ_x.fValue + emission.OperatingData.fQ_rv_b) / emission.OperatingData.fQ_rv_b,
                            DifferenceInTemperature = emission.fDeltaTheta.fValue
                        }

                    }); //Add control and emission component
                }
            }
        }

        /// <summary>
        /// Fill output DTO with generation units, storages and water circuits heating by AC
        /// </summary>
        private void F14_Output_Heating_AC_Water()
        {
            // Reads the HeatingSystemAC created by F11 and fills the generation, storage,
            // water-distribution and emission lists, none of which F12 or F13 touch.
            HVACSystem hvac_u = reportProject.Building.HeatingSystemAC;

            // u_source numbers generators across all units. u_unit numbers the units and serves as
            // the Designation index that ties generators and storages to their unit.
            int u_source = 1;
            int u_unit = 1;
            // Both lists are replaced on each call, so generators and storages from a previous run
            // are dropped.
            hvac_u.ListGeneration = new List<Generation>();
            hvac_u.ListStorage = new List<Storage>();

            // A unit is skipped when the b parts of fQ_h_ac and fQ_rv sum to less than 0.0001.
            // Because continue bypasses u_unit++, skipped units take no unit index: with units A
            // (skipped), B and C, B is designated 1 and C 2.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit u in this.calculatedBuilding.UnitHeating.Values)
            {
                //Units without heating demand for AC are skipped
                if (u.ResultsEnergy.Annual.fQ_h_ac.b + u.ResultsEnergy.Annual.fQ_rv.b < 0.0001f)
                    continue;

                //DTO Output generation units
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent g in u.Generators)
                {
                    // FinalEnergyIn is output plus loss minus produced energy. COP is output over
                    // that input when the input exceeds 0.1, else 0, and ExpenditureNumber is its
                    // reciprocal. Example: output 900, loss 150 and produced 50 give an input of
                    // 1000, a COP of 0.9 and an expenditure number of about 1.11. CollectorArea is
                    // read only for solar generator components and is 0 otherwise.
                    hvac_u.ListGeneration.Add(new Generation()
                    {
                        Index = u_source++,
                        Prefix = enumCodePrefix.HACg,
                        ObjectID = g.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = g.strName
                        },
                        Integration = new CyvaNo.Integration()
                        {
                            IsPartOf = new Designation()
                            {
                                Index = u_unit,
                                Prefix = enumCodePrefix.H,
                                Name = u.strName
                            },
                            Contribution = g.fGeneratorFractionHeating.fValue
                        },
                        BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                        {
                            GeneratorLoss = g.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            EnergyOutput = g.fQ_outg_h_g.fValue * this.inverseConditionedArea,
                            TotalFinalEnergy = (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue) * this.inverseConditionedArea,
                            ProducedEnergy = g.ResultsEnergy.fQ_x_prod.fValue * this.inverseConditionedArea,
                            FinalEnergyIn = (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue - g.ResultsEnergy.fQ_x_prod.fValue) * this.inverseConditionedArea
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = g.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = g.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            COP = (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue - g.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? (g.fQ_outg_h_g.fValue / (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue - g.ResultsEnergy.fQ_x_prod.fValue)) : 0,
                            ExpenditureNumber = (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue - g.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? (1 / (g.fQ_outg_h_g.fValue / (g.fQ_outg_h_g.fValue + g.ResultsEnergy.fQ_x.fValue - g.ResultsEnergy.fQ_x_prod.fValue))) : 0
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            CombinedGenerationDHW = this.HeatingSystemIsCombinedWithDHW(u),
                            CombinedGenerationCooling = this.GenerationUnitSystemRelevant(u),
                            CombinedGenerationHeating = this.GenerationUnitHeatingRelevant(u),
                            EnergyCarrier = this.GetEnergySourceTypeFromChillerGenerator(g.strEnergySource),
                            Power = g.fQdot_N,
                            CollectorArea = g is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent ?
                                (g as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fA_c : 0
                        }
                    });
                }

                //DTO Ouput storage units
                int u_stor = 1;
                // u_stor is reset for every unit, so storage indexes restart at 1 per unit. A
                // storage is therefore identified by its unit designation together with this
                // index.
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent s in u.Storage)
                {
                    // ExpenditureNumber comes from the unit's e_s, so all storages of one unit
                    // report the same value. StorageVolume adds the regular and the solar volume,
                    // e.g. 300 + 200 = 500.
                    hvac_u.ListStorage.Add(new Storage()
                    {
                        Name = s.strName,
                        Index = u_stor++,
                        Prefix = enumCodePrefix.HACs,
                        SystemInfo = new SystemInfo()
                        {
                            Description = s.strName
                        },
                        Integration = new Integration()
                        {
                            IsPartOf = new Designation()
                            {
                                Index = u_unit,
                                Prefix = enumCodePrefix.H,
                                Name = u.strName
                            }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = s.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = s.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = u.ExpenditureNumbers.e_s.fe
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            StorageVolume = s.fV_s + s.fV_s_sol,
                            NumberOfStorages = s.sn_s,
                            PumpPower = s.fP_Pumpe
                        },
                        Specification = new CyvaNo.Specification()
                        {
                            Location = this.GetPositionOfMSR(s.AmbientTemperature.enumAmbientType),
                            ConstructionDate = s.Storage.sAgeStorage.ToString() //Conversion from integer to string
                        }
                    });
                }
                // Reached only by units that passed the demand check, so the designations of kept
                // units stay consecutive.
                u_unit++;
            }

            // Distribution and emission numbering for the AC heat-water circuits starts again at
            // 1, independent of the generator counters.
            int n_emi = 1;
            int n_dist = 1;

            // These lists are separate from ListDistributionRes and ListDistributionNonRes filled
            // by F13 and F12.
            hvac_u.ListDistribution = new List<Distribution>();
            hvac_u.ListControlAndEmission = new List<ControlAndEmission>();

            // Each AC heat-water circuit gets one Distribution entry. The Network and PumpPower
            // set here survive only if no sub-distribution has pipes or pumps, because
            // LoadHeatDistributionCharacteristcs then replaces TechnicalCharacteristic.
            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterForACCircuit dist in this.calculatedBuilding.CircuitHeatWaterAC.Values)
            {
                hvac_u.ListDistribution.Add(new Distribution()
                {
                    Name = dist.strName,
                    Index = n_dist++,
                    Prefix = enumCodePrefix.HACd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dist.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dist.ResultsEnergy.Annual.fQ_rv.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = dist.ResultsEnergy.Annual.fQ_rv_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = dist.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = this.GetCharacteristicGeometryOfMSR(
                            new CharacteristicGeometry(),
                            dist.Geometry),
                    TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        Network = new Network(),
                        PumpPower = 0
                    }
                });

                // d is the entry just added, taken from the list so that the loader and the length
                // calculation work on the same object the report holds.
                Distribution d = hvac_u.ListDistribution.LastOrDefault();
                // Specification is assigned before the loader runs, so the loader receives a
                // non-null Specification.
                d.Specification = new CyvaNo.Specification();

                // Fills pipe lengths, pump power and pipe data from the circuit's
                // sub-distributions into d.
                this.LoadHeatDistributionCharacteristcs(dist, d);

                // LengthPerArea is total pipe length over the circuit's net floor area. Example:
                // connection 120 m, distribution 60 m and risers 20 m over 400 m² give 0.5 m per
                // m².
                d.TechnicalCharacteristic.LengthPerArea =
                    (d.TechnicalCharacteristic.Network.Connection +
                    d.TechnicalCharacteristic.Network.Distribution +
                    d.TechnicalCharacteristic.Network.Risers) /
                    dist.Geometry.fA_NGF;

                // Emissions of AC heat-water circuits report only loss and auxiliary energy, with
                // no expenditure number, and link to this circuit's distribution through
                // LastOrDefault.
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58EmissionComponent emission in dist.Emissions)
                {
                    hvac_u.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.HACce,
                        Index = n_emi++,
                        ObjectID = emission.strObjectID,
                        SystemInfo = new SystemInfo()
                        {
                            Description = emission.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvac_u.ListDistribution.LastOrDefault().Link(),
                            SupplyTo = this.reportProject.Building.GetZoneByID(emission.strIDLink) != null ?
                                this.reportProject.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = emission.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = emission.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea
                        }

                    }); //Add control and emission component
                }
            }
        }

        #endregion

        #region Methods to fill cooling data

        /// <summary>
        /// Fill output DTO with the annual energy balance of the static cooling system
        /// </summary>
        private void F15_Output_Cooling()
        {
            //Initialize output variance
            reportProject.Building.CoolingSystem = new HVACSystem();

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel vvc_aebl =
                reportProject.Building.CoolingSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();
            vvc_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // EnergyAbsolute must exist before the unit loop, which hands it to ajAuxSetResultC
            // once per cooling unit.
            vvc_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            //Total Serviced Area
            float a_cool = 0;
            // Unlike the AC balances, this balance also counts the serviced zones. It takes every
            // zone cooled by a static system, residential or not. Example: static-cooled zones of
            // 200 m² and 150 m² give 350 m² and a count of 2.
            int numberOfCooledZones = 0;
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (z.ResultsParameterZone.IsCooledByStaticSystem)
                {
                    a_cool += z.Geometry.fA_NGF; //Zone must be conditioned
                    numberOfCooledZones++;
                }
            vvc_aebl.TotalServicedArea = a_cool;
            // NumberOfServicedZones is 0 when no zone is statically cooled, and TotalServicedArea
            // is then 0 too.
            vvc_aebl.NumberOfServicedZones = numberOfCooledZones;

            // Each cooling unit's annual fQ_c is passed to ajAuxSetResultC with the same
            // EnergyAbsolute target.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                // Energy of the cooling unit
                this.ajAuxSetResultC(u.ResultsEnergy.Annual.fQ_c, vvc_aebl.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fill output DTO with generation units, storages and cold water circuits of the cooling system
        /// </summary>
        private void F16_Output_Cooling_Units()
        {
            //DTO Initialization
            HVACSystem hvac_u = reportProject.Building.CoolingSystem;
            // CoolingSystem is created here only when missing, so this method also works without
            // F15. If F15 runs afterwards, it replaces the system and the lists built here are
            // lost.
            if (hvac_u == null)
            {
                hvac_u = reportProject.Building.CoolingSystem = new HVACSystem();
            }
            //Generation Set
            int u_source = 1;
            // u_unit counts every cooling unit, since none are skipped, and is the Designation
            // index for a unit's generators and storage. u_source and u_stor run on across units.
            int u_unit = 1;
            int u_stor = 1;
            // Both lists are replaced per call, so earlier cooling generators and storages are
            // discarded.
            hvac_u.ListGeneration = new List<Generation>();
            hvac_u.ListStorage = new List<Storage>();

            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                //DTO Output generation units
                foreach (DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent g in u.Generators)
                {
                    // n_gen is always 0, so GeneratorLoss and HeatLoss are 0 and TotalFinalEnergy
                    // reduces to the scaled output.
                    int n_gen = 0;

                    // Energy figures come from the unit's fQ_c, not from the generator, so every
                    // generator of one unit reports the same output, input and COP; only
                    // AuxiliaryEnergy is per generator. Example: outg 1000 and reg 200 give
                    // FinalEnergyIn 800, COP 1.25 and expenditure number 0.8. COP is 0 when outg
                    // minus reg is 0.1 or less.
                    hvac_u.ListGeneration.Add(new Generation()
                    {
                        Index = u_source++,
                        Prefix = enumCodePrefix.Cg,
                        ObjectID = g.strObjectID,
                        Name = g.strName,
                        SystemInfo = new SystemInfo()
                        {
                            Description = g.strName
                        },
                        Integration = new CyvaNo.Integration()
                        {
                            IsPartOf = new Designation()
                            {
                                Index = u_unit,
                                Prefix = enumCodePrefix.C,
                                Name = u.strName
                            },
                            Contribution = 1 //No contribution
                        },
                        BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                        {
                            GeneratorLoss = n_gen,
                            EnergyOutput = u.ResultsEnergy.Annual.fQ_c.outg * this.inverseConditionedArea,
                            TotalFinalEnergy = (u.ResultsEnergy.Annual.fQ_c.outg + n_gen) * this.inverseConditionedArea,
                            ProducedEnergy = u.ResultsEnergy.Annual.fQ_c.reg * this.inverseConditionedArea,
                            FinalEnergyIn = (u.ResultsEnergy.Annual.fQ_c.outg + n_gen - u.ResultsEnergy.Annual.fQ_c.reg) * this.inverseConditionedArea
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = n_gen,
                            AuxiliaryEnergy = g.Q_aux_C_f_therm.fValue * this.inverseConditionedArea,
                            COP = (u.ResultsEnergy.Annual.fQ_c.outg + n_gen - u.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? (u.ResultsEnergy.Annual.fQ_c.outg / (u.ResultsEnergy.Annual.fQ_c.outg + n_gen - u.ResultsEnergy.Annual.fQ_c.reg)) : 0,
                            ExpenditureNumber = (u.ResultsEnergy.Annual.fQ_c.outg + n_gen - u.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? (1 / (u.ResultsEnergy.Annual.fQ_c.outg / (u.ResultsEnergy.Annual.fQ_c.outg + n_gen - u.ResultsEnergy.Annual.fQ_c.reg))) : 0,
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            EnergyCarrier = g.strEnergySource != null ? this.calculatedBuilding.GetEnergySource(g.strEnergySource)?.strName : null,
                            Power = u.OperatingData.fQdot_c_x_max,
                            TypeOfRecooling = g.Generator != null ? this.GetRecoolingTypeAsString(g.Generator.enumRecooling) : null
                        },
                        Specification = g.Generator != null ? new Specification()
                        {
                            ConstructionDate = g.Generator.sGeneratorAge.ToString() //Conversion from integer to string
                        } : null,
                        SuppliedAreaGeometry = this.GetCharacteristicGeometryOfMSR(
                            new CharacteristicGeometry(),
                            u.Geometry)
                    });
                }

                //DTO Ouput storage units
                // A unit gets at most one storage entry, and only when its storage type is not
                // none. u_stor runs on across the units.
                if (u.enumCoolingStorageType != (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.ColdStorageType.NoStorage)
                    hvac_u.ListStorage.Add(new Storage()
                    {
                        Index = u_stor++,
                        Prefix = enumCodePrefix.Cs,
                        SystemInfo = new SystemInfo()
                        {
                            Description = "Speicher von " + u.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = new Designation()
                            {
                                Index = u_unit,
                                Prefix = enumCodePrefix.C,
                                Name = u.strName
                            }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = u.ResultsEnergy.Annual.fQ_c.s * this.inverseConditionedArea,
                            AuxiliaryEnergy = u.ResultsEnergy.Annual.fQ_c_aux.s_aux * this.inverseConditionedArea,
                            ExpenditureNumber = u.ExpenditureNumbers.e_s.fe
                        }
                    });
                // Incremented for every unit, whether or not it has a storage.
                u_unit++;
            }

            // Distribution and emission counters for the cold water circuits restart at 1.
            int n_emi = 1;
            int n_dist = 1;

            hvac_u.ListDistribution = new List<Distribution>();
            hvac_u.ListControlAndEmission = new List<ControlAndEmission>();

            // Each cold water circuit gets one Distribution entry, with flow and return
            // temperatures set up front in Specification.
            foreach (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit dist in this.calculatedBuilding.CircuitColdWater.Values)
            {
                hvac_u.ListDistribution.Add(new Distribution()
                {
                    Name = dist.strName,
                    Index = n_dist++,
                    Prefix = enumCodePrefix.Cd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = dist.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dist.ResultsEnergy.Annual.fQ_c.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = dist.ResultsEnergy.Annual.fQ_c_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = dist.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = this.GetCharacteristicGeometryOfMSR(
                            new CharacteristicGeometry(),
                            dist.Geometry),
                    TechnicalCharacteristic = new TechnicalCharacteristic()
                    {
                        Network = new Network(),
                        PumpPower = 0
                    },
                    Specification = new CyvaNo.Specification()
                    {
                        ReturnTemperature = dist.OperatingData.ftheta_RL,
                        SupplyTemperature = dist.OperatingData.ftheta_VL
                    }
                });

                // d is the entry just added. The emissions below link to it through d.Link()
                // rather than LastOrDefault.
                Distribution d = hvac_u.ListDistribution.LastOrDefault();

                // Fills pump power and any pipe data from the circuit's sub-distributions into d.
                this.LoadHeatDistributionCharacteristcs(dist, d);

                // Network can be null once the loader has replaced TechnicalCharacteristic;
                // LengthPerArea is then left unset.
                if (d.TechnicalCharacteristic.Network != null)
                {
                    d.TechnicalCharacteristic.LengthPerArea =
                        (d.TechnicalCharacteristic.Network.Connection +
                        d.TechnicalCharacteristic.Network.Distribution +
                        d.TechnicalCharacteristic.Network.Risers) /
                        dist.Geometry.fA_NGF;
                }

                // Cooling emissions use EnergyTo for the zone link and carry no ObjectID.
                // ExpenditureNumber: a loss of 40 with fQ_c_b of 800 gives (40 + 800) / 800 =
                // 1.05.
                foreach (DIN18599DataModel.P7Cooling.P7EmissionComponent emission in dist.Emissions)
                {
                    hvac_u.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = emission.strName,
                        Prefix = enumCodePrefix.Cce,
                        Index = n_emi++,
                        SystemInfo = new SystemInfo()
                        {
                            Description = emission.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = d.Link(),
                            EnergyTo = this.reportProject.Building.GetZoneByID(emission.strIDLink) != null ?
                                this.reportProject.Building.GetZoneByID(emission.strIDLink).Link() : null,
                            Contribution = emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = emission.ResultsEnergyCold.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = emission.ResultsEnergyCold.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (emission.ResultsEnergyCold.fQ_x.fValue + emission.OperatingData.fQ_c_b) / emission.OperatingData.fQ_c_b
                        }

                    }); //Add control and emission component to be accounted for demand
                }
            }
        }

        /// <summary>
        /// Fill output DTO with the annual energy balance of AC cooling by air circuits
        /// </summary>
        private void F23_Output_AC_Cooling_Nonres()
        {
            //Initialize output variance
            reportProject.Building.CoolingSystem_AC = new HVACSystem();

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel hvac_aebl =
                reportProject.Building.CoolingSystem_AC.EnergyBalanceAirNonRes = new HVACEnergyBalanceAtBuildingLevel();
            // F23 recreates CoolingSystem_AC above, which would drop the balances F24 to F26
            // attach, so it runs first among them.
            hvac_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            // Conditioned area is building-wide, as in the other balance methods.
            hvac_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            float a_coho = 0;
            // Every AC-cooled zone counts here, residential or not. F25 counts only
            // non-residential zones, and F24 and F26 only residential ones.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (z.ResultsParameterZone.IsCooledByACSystem)
                    a_coho += z.Geometry.fA_NGF; //Zone must be conditioned
            hvac_aebl.TotalServicedArea = a_coho;

            // Each unit's fQ_c_ac is passed, the same quantity F25 uses; F24 and F26 pass fQ_c_rc.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                // Energy of the cooling unit
                this.ajAuxSetResultC(u.ResultsEnergy.Annual.fQ_c_ac, hvac_aebl.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fill output DTO with the annual energy balance of AC cooling by residential air circuits
        /// </summary>
        private void F24_Output_AC_Cooling_Res()
        {
            //Initialize output variance
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                // Created only when missing, so the balances already attached by F23 stay on the
                // system.
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel hvac_aebl =
                reportProject.Building.CoolingSystem_AC.EnergyBalanceAirRes = new HVACEnergyBalanceAtBuildingLevel();
            hvac_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            hvac_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            float a_conho = 0;
            // Only residential AC-cooled zones count, the same filter as in F26.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (!z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsCooledByACSystem)
                    a_conho += z.Geometry.fA_NGF; //Zone must be conditioned
            hvac_aebl.TotalServicedArea = a_conho;

            // Each cooling unit's fQ_c_rc feeds the residential air balance.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                // Energy of the cooling unit
                this.ajAuxSetResultC(u.ResultsEnergy.Annual.fQ_c_rc, hvac_aebl.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fill output DTO with the annual energy balance of AC cooling by water circuits in non-residential zones
        /// </summary>
        private void F25_Output_AC_Water_Cooling_Nonres()
        {
            //Initialize output variance
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                // Created only when missing, so balances already attached stay in place.
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel hvac_aebl =
                reportProject.Building.CoolingSystem_AC.EnergyBalanceWaterForACNonRes = new HVACEnergyBalanceAtBuildingLevel();
            hvac_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            hvac_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            float a_coho = 0;
            // Only non-residential AC-cooled zones count. Example: a 300 m² office zone and a 90
            // m² residential zone, both AC-cooled, give 300 m².
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsCooledByACSystem)
                    a_coho += z.Geometry.fA_NGF; //Zone must be conditioned
            hvac_aebl.TotalServicedArea = a_coho;

            // fQ_c_ac again, as in F23, here stored in the non-residential water balance.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                // Energy of the cooling unit
                this.ajAuxSetResultC(u.ResultsEnergy.Annual.fQ_c_ac, hvac_aebl.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Fill output DTO with the annual energy balance of AC cooling by water circuits in residential zones
        /// </summary>
        private void F26_Output_AC_Cooling_Water_Res()
        {
            //Initialize output variance
            if (reportProject.Building.CoolingSystem_AC == null)
            {
                // Created only when missing, so the other balances on CoolingSystem_AC are kept.
                reportProject.Building.CoolingSystem_AC = new HVACSystem();
            }

            //Annual energy balance at building level
            HVACEnergyBalanceAtBuildingLevel hvac_aebl =
                reportProject.Building.CoolingSystem_AC.EnergyBalanceWaterForACRes = new HVACEnergyBalanceAtBuildingLevel();
            hvac_aebl.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            hvac_aebl.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            float a_conho = 0;
            // Same residential filter as F24.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone z in this.calculatedBuilding.Zones.Values)
                if (!z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsCooledByACSystem)
                    a_conho += z.Geometry.fA_NGF; //Zone must be conditioned
            hvac_aebl.TotalServicedArea = a_conho;

            // fQ_c_rc again, as in F24, now stored in EnergyBalanceWaterForACRes.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit u in this.calculatedBuilding.UnitCooling.Values)
            {
                // Energy of the cooling unit
                this.ajAuxSetResultC(u.ResultsEnergy.Annual.fQ_c_rc, hvac_aebl.EnergyAbsolute);
            }
        }

        #endregion

        /// <summary>
        /// Loads pipe lengths, pump power, pipe location and insulation of the circuit's
        /// distributions into d. circuitUnit is a cold water, AC cold water, heat water, AC heat
        /// water or DHW circuit. Each sub-distribution that has pipes or pumps creates a new
        /// TechnicalCharacteristic, so only the last such sub-distribution's lengths and pump power
        /// survive. Cold water distributions have no pipes, so their Network stays null.
        /// </summary>
        private void LoadHeatDistributionCharacteristcs(object circuitUnit, Distribution d)
        {
            // P7 cooling circuits are read through P7Circuit and every other circuit through
            // P58Circuit. Both lists are handled as non-generic IList, so one loop serves both.
            System.Collections.IList distributions =
                circuitUnit is DIN18599DataModel.P7Cooling.P7Circuit ? (System.Collections.IList)(circuitUnit as DIN18599DataModel.P7Cooling.P7Circuit).Distributions
                    : (circuitUnit as DIN18599DataModel.P58HeatingDHWSystems.P58Circuit).Distributions;

            foreach (var distribution in distributions)
            {
                // Only P58 distributions carry pipes. Other types get an empty list, which skips
                // the pipe loop.
                System.Collections.IList pipes = distribution is DIN18599DataModel.P58HeatingDHWSystems.P58Distribution ?
                    (distribution as DIN18599DataModel.P58HeatingDHWSystems.P58Distribution).Pipes : new System.Collections.ArrayList();
                // Pumps come from a P58 distribution or otherwise from a P7 distribution with
                // pumps.
                System.Collections.IList pumps = distribution is DIN18599DataModel.P58HeatingDHWSystems.P58Distribution ?
                    (distribution as DIN18599DataModel.P58HeatingDHWSystems.P58Distribution).Pumps : (System.Collections.IList)(distribution as DIN18599DataModel.P7Cooling.P7DistributionWithPump).Pumps;

                if (pipes.Count > 0 || pumps.Count > 0)
                {
                    // The new object discards the Network and PumpPower the caller placed on d.
                    d.TechnicalCharacteristic = new TechnicalCharacteristic();
                }
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in pipes)
                {
                    // Network is created lazily on the first pipe, so a sub-distribution with
                    // pumps but no pipes leaves it null.
                    if (d.TechnicalCharacteristic.Network == null)
                    {
                        d.TechnicalCharacteristic.Network = new Network();
                    }
                    // Lengths add up over all pipes of the sub-distribution. Pipe types other than
                    // these three add no length, although they still cause Network to be created.
                    switch (pipe.enumPipeType)
                    {
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.DistributionPipe:
                            // Example: two distribution pipes of 40 m and 25 m give Distribution =
                            // 65 m.
                            d.TechnicalCharacteristic.Network.Distribution += pipe.fL;
                            // Only the first distribution pipe sets Location and ConstructionDate.
                            if (d.Specification == null)
                            {
                                d.Specification = new CyvaNo.Specification()
                                    { Location = this.GetPositionOfMSR(pipe.AmbientTemperature.enumAmbientType), ConstructionDate = this.GetHdPipeInsulationAsString((DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeInsulation)pipe.Pipe.enumPipeInsulation) };
                            }
                            break;
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.RiserPipe:
                            // Riser lengths are summed separately from distribution lengths;
                            // callers add all three for LengthPerArea.
                            d.TechnicalCharacteristic.Network.Risers += pipe.fL;
                            break;
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HdPipeType.ConnectionPipe:
                            d.TechnicalCharacteristic.Network.Connection += pipe.fL;
                            break;
                    }
                }
                // Pump powers are summed, and pump objects of other types add 0.
                foreach (var pump in pumps)
                {
                    d.TechnicalCharacteristic.PumpPower += pump is DIN18599DataModel.P7Cooling.P7CircuitPumpComponent ? (pump as DIN18599DataModel.P7Cooling.P7CircuitPumpComponent).fP_Pump :
                        pump is DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent ? (pump as DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPumpComponent).fP_Pump : 0;
                }
                // Totals under 0.01 are set to 0, e.g. 0.004 becomes 0.
                if (d.TechnicalCharacteristic != null && d.TechnicalCharacteristic.PumpPower < 0.01f)
                {
                    d.TechnicalCharacteristic.PumpPower = 0;
                }
                // Circulation is true unless enumCirculation equals 1.
                if (distribution is DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution)
                {
                    // An existing Specification keeps its other fields and only has Circulation
                    // overwritten. With several DHW sub-distributions, the last one decides.
                    if (d.Specification == null)
                    {
                        d.Specification = new CyvaNo.Specification() { Circulation = !((distribution as DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution).enumCirculation == 1) };
                    }
                    else
                    {
                        d.Specification.Circulation = !((distribution as DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution).enumCirculation == 1);
                    }
                }
            }
        }
    }
}
