/*
 * Copies calculated DIN 18599 results from this.calculatedBuilding into report objects on
 * this.reportBuilding. These cover the AC cooling system and its lists, the humidification
 * balance, the electrical system (PV, wind, CHP, balance, battery) and the district network links.
 * It also holds helpers that build a DHW generation entry and add result fields into a building
 * total. Most values in the cooling and air-circuit entries are turned into per-area figures by
 * multiplying with this.inverseConditionedArea; the DHW, electrical and network values stay
 * absolute. Each setter replaces its own lists, so running it again rebuilds them rather than
 * appending. Entries get 1-based running indices, and emissions point back to their distribution
 * through Link().
 */
namespace GarvoZa
{
    using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
    using DIN18599DataModel.P0GeneralModel;
    using DIN18599DataModel.P58HeatingDHWSystems;
    using DIN18599DataModel.P6ResidentialVentilation;
    using DIN18599DataModel.P7Cooling;
    using DIN18599DataModel.P9Renewable;
    using FenreRia;
    using System;
    using System.Collections.Generic;
    using System.Linq;

    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Fills the AC cooling system's building-level balance with the whole conditioned area,
        /// the serviced area and the summed annual cooling energy of all cooling units. These
        /// figures stay absolute and are not scaled by inverseConditionedArea.
        /// </summary>
        private void CoolingSummaryDataToHVAC()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new HVACSystem();
            }
            // The chained assignment stores the new balance on the system and keeps a local
            // reference to it, replacing any balance left by an earlier call.
            HVACEnergyBalanceAtBuildingLevel balanceBuildingCooling = this.reportBuilding.CoolingSystemAC.EnergyBalanceWaterForACRes = new HVACEnergyBalanceAtBuildingLevel();
            balanceBuildingCooling.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            // The conditioned area covers the whole building. The serviced area below counts only
            // residential zones heated by the AC system.
            balanceBuildingCooling.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // Starts the serviced area at zero, so a building with no qualifying zone reports 0.
            float fA_NGF = 0.0f;
            foreach (P0Zone zo in this.calculatedBuilding.Zones.Values)
            {
                // A zone counts only if it is residential and also heated by the AC system. A
                // non-residential AC-heated zone adds nothing.
                if (!zo.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (zo.ResultsParameterZone.IsHeatedByACSystem)
                    {
                        fA_NGF += zo.Geometry.fA_NGF;
                    }
                }
            }
            balanceBuildingCooling.TotalServicedArea = fA_NGF;
            // The loop adds every cooling unit's results into one building-level total. The target
            // is freshly created above, so repeated calls don't double-count.
            foreach (P7ColdGenerationUnit cgu in this.calculatedBuilding.UnitCooling.Values)
            {
                this.CoolingResultsEnergy(cgu.ResultsEnergy.Annual.fQ_c_rc, balanceBuildingCooling.EnergyAbsolute);
            }
        }
        /// <summary>
        /// Turns each air circuit in CircuitAir into a non-residential distribution entry (VCd),
        /// and each of its emission components into a control-and-emission entry (VCce). Every
        /// emission entry is linked to its circuit's distribution and to the report zone it
        /// supplies. Both lists are replaced on each call. Distribution indices count circuits,
        /// while emission indices run on across all circuits: two circuits with 2 and 3 emissions
        /// give distributions 1 and 2 and emissions 1 to 5.
        /// </summary>
        private void CoolingDistributionDataToHVAC()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new HVACSystem();
            }
            HVACSystem hvacCooling = this.reportBuilding.CoolingSystemAC;

            // iCouplingPart numbers the emission entries and iGenerationPart numbers the
            // distribution entries. Both start at 1 on every call.
            int iCouplingPart = 1;
            int iGenerationPart = 1;
            hvacCooling.ListControlAndEmissionNonRes = new List<ControlAndEmission>();
            hvacCooling.ListDistributionNonRes = new List<Distribution>();
            foreach (P7AirCircuit dc in this.calculatedBuilding.CircuitAir.Values)
            {
                // HeatLoss is the circuit's annual distribution loss per conditioned area. For
                // example, 500 kWh with an area of 250 m² gives 2 kWh/m². OutdoorDuctSurface comes
                // only from the first distribution and is null when there is none. If that first
                // element is not a P7AirDistribution, the cast yields null and reading fA_K_A
                // throws.
                Distribution dist = new Distribution()
                {
                    Name = dc.strName,
                    Index = iGenerationPart++,
                    Prefix = enumCodePrefix.VCd,
                    SystemInfo = new SystemInfo() { Description = dc.strName },
                    EnergyResults = new HVACEnergyResults() { HeatLoss = dc.ResultsEnergy.Annual.fQ_vh.d * this.inverseConditionedArea, ExpenditureNumber = dc.ExpenditureNumbers.e_d.fe },
                    TechnicalCharacteristic = dc.Distributions.Count <= 0 ? null : new TechnicalCharacteristic() { OutdoorDuctSurface = (dc.Distributions[0] as P7AirDistribution).fA_K_A }
                };
                // The distribution is added before its emissions are processed, so LastOrDefault
                // in the loop below returns this circuit's entry.
                hvacCooling.ListDistributionNonRes.Add(dist);

                foreach (P7EmissionComponent ec in dc.Emissions)
                {
                    // SupplyTo is the linked report zone, or null when GetZoneByID finds none for
                    // strIDLink. ExpenditureNumber is (loss + demand) / demand on unscaled values,
                    // so the area factor plays no part. For example, loss 50 and demand 1000 give
                    // 1.05. A zero fQ_h_ac_b gives infinity or NaN.
                    hvacCooling.ListControlAndEmissionNonRes.Add(
                    new ControlAndEmission()
                    {
                        Name = ec.strName,
                        Prefix = enumCodePrefix.VCce,
                        Index = iCouplingPart++,
                        objectID = ec.strObjectID,
                        SystemInfo = new SystemInfo() { Description = ec.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvacCooling.ListDistributionNonRes.LastOrDefault().Link(),
                            SupplyTo = this.reportBuilding.GetZoneByID(ec.strIDLink) != null ? this.reportBuilding.GetZoneByID(ec.strIDLink).Link() : null,
                            Contribution = ec.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = ec.ResultsEnergyHeat.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = ec.ResultsEnergyHeat.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (ec.ResultsEnergyHeat.fQ_x.fValue + ec.OperatingData.fQ_h_ac_b) / ec.OperatingData.fQ_h_ac_b
                        }
                    }
                    );
                }
            }
        }
        /// <summary>
        /// Follows the same pattern as the air circuits, but for the residential heat-air circuits
        /// in CircuitHeatAirRV with prefixes RCd and RCce. Results go into the Res lists of the
        /// same CoolingSystemAC object. Unlike the non-residential version, it also fills
        /// distribution auxiliary energy and the emission temperature difference.
        /// </summary>
        private void HeatingDistributionDataToHVAC()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new HVACSystem();
            }
            HVACSystem hvacCooling = this.reportBuilding.CoolingSystemAC;

            // iCouplingPart numbers the emission entries across all circuits, and iGenerationPart
            // numbers one distribution per circuit. Both restart at 1.
            int iCouplingPart = 1;
            int iGenerationPart = 1;
            hvacCooling.ListControlAndEmissionRes = new List<ControlAndEmission>();
            hvacCooling.ListDistributionRes = new List<Distribution>();
            foreach (P6HeatAirCircuit dc in this.calculatedBuilding.CircuitHeatAirRV.Values)
            {
                // Distribution loss and auxiliary energy are annual values per conditioned area.
                // The expenditure number is copied unscaled from the circuit.
                Distribution dist = new Distribution()
                {
                    Name = dc.strName,
                    Index = iGenerationPart++,
                    Prefix = enumCodePrefix.RCd,
                    SystemInfo = new SystemInfo() { Description = dc.strName },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = dc.ResultsEnergy.Annual.fQ_rv.d * this.inverseConditionedArea,
                        AuxiliaryEnergy = dc.ResultsEnergy.Annual.fQ_rv_aux.d_aux * this.inverseConditionedArea,
                        ExpenditureNumber = dc.ExpenditureNumbers.e_d.fe
                    }
                };
                // This must be added before the emission loop, because each emission links to the
                // last entry in ListDistributionRes.
                hvacCooling.ListDistributionRes.Add(dist);

                foreach (P6HeatAirEmissionComponent ec in dc.Emissions)
                {
                    // ExpenditureNumber is (fQ_x + fQ_rv_b) / fQ_rv_b. For example, 30 and 600
                    // give 1.05, and a zero fQ_rv_b gives infinity or NaN. DifferenceInTemperature
                    // is copied without area scaling.
                    hvacCooling.ListControlAndEmissionRes.Add(
                    new ControlAndEmission()
                    {
                        Name = ec.strName,
                        Prefix = enumCodePrefix.RCce,
                        Index = iCouplingPart++,
                        objectID = ec.strObjectID,
                        SystemInfo = new SystemInfo() { Description = ec.strName },
                        Integration = new Integration()
                        {
                            EnergyFrom = hvacCooling.ListDistributionRes.LastOrDefault().Link(),
                            SupplyTo = this.reportBuilding.GetZoneByID(ec.strIDLink) != null ? this.reportBuilding.GetZoneByID(ec.strIDLink).Link() : null,
                            Contribution = ec.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = ec.ResultsEnergy.fQ_x.fValue * this.inverseConditionedArea,
                            AuxiliaryEnergy = ec.ResultsEnergy.fQ_x_aux.fValue * this.inverseConditionedArea,
                            ExpenditureNumber = (ec.ResultsEnergy.fQ_x.fValue + ec.OperatingData.fQ_rv_b) / ec.OperatingData.fQ_rv_b,
                            DifferenceInTemperature = ec.fDeltaTheta.fValue
                        }
                    }
                    );
                }
            }
        }
        /// <summary>
        /// Works in two passes. The first goes over the cooling generation units, adding one
        /// generation entry (CACg) per unit and a storage entry (CACs) when the unit has a storage
        /// type. The second goes over the cold-water AC circuits, adding a distribution (CACd) with
        /// its emission entries (CACce). All four lists are replaced on each call.
        /// </summary>
        private void CoolingGenerationDataToHVAC()
        {
            if (this.reportBuilding.CoolingSystemAC == null)
            {
                this.reportBuilding.CoolingSystemAC = new HVACSystem();
            }
            HVACSystem hvacCooling = this.reportBuilding.CoolingSystemAC;

            // iCouplingPart is the unit number shared by a unit's generation and storage
            // designations. iGenerationPart and iStoragePart number the entries themselves.
            int iCouplingPart = 1;
            int iGenerationPart = 1;
            int iStoragePart = 1;
            hvacCooling.ListGeneration = new List<Generation>();
            hvacCooling.ListStorage = new List<Storage>();
            foreach (P7ColdGenerationUnit cgu in this.calculatedBuilding.UnitCooling.Values)
            {
                // The generator loss is fixed at zero for cooling generation, so TotalFinalEnergy
                // reduces to outg and FinalEnergyIn reduces to outg minus reg.
                float fQ_l = 0.0f;
                // Only the first generator of each unit is mapped. An empty Generators list throws
                // here, and a component of another type turns cgc into null.
                P7ColdGeneratorComponent cgc = cgu.Generators[0] as P7ColdGeneratorComponent;
                // COP is outg / (outg - reg) and ExpenditureNumber is its inverse, both only when
                // that final-energy input exceeds 0.1 in unscaled terms. Otherwise both are 0. For
                // example, outg 1000 and reg 200 give an input of 800, COP 1.25 and expenditure
                // number 0.8, while reg ≥ outg gives 0 for both. EnergyCarrier is null when the
                // source name is null or not found. Power is not area-scaled.
                hvacCooling.ListGeneration.Add(
                    new Generation()
                    {
                        Index = iGenerationPart++,
                        Prefix = enumCodePrefix.CACg,
                        objectID = cgc.strObjectID,
                        SystemInfo = new SystemInfo() { Description = cgc.strName },
                        Integration = new Integration() { IsPartOf = new Designation() { Index = iCouplingPart, Prefix = enumCodePrefix.H, Name = cgu.strName }, Contribution = 1.0f },
                        BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                        {
                            GeneratorLoss = fQ_l,
                            EnergyOutput = cgu.ResultsEnergy.Annual.fQ_c_ac.outg * this.inverseConditionedArea,
                            TotalFinalEnergy = (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l) * this.inverseConditionedArea,
                            ProducedEnergy = cgu.ResultsEnergy.Annual.fQ_c_ac.reg * this.inverseConditionedArea,
                            FinalEnergyIn = (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l - cgu.ResultsEnergy.Annual.fQ_c_ac.reg) * this.inverseConditionedArea
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = fQ_l * this.inverseConditionedArea,
                            AuxiliaryEnergy = cgu.ResultsEnergy.Annual.fQ_c_ac_aux.g_aux * this.inverseConditionedArea,
                            COP = (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l - cgu.ResultsEnergy.Annual.fQ_c_ac.reg) > 0.1f ? cgu.ResultsEnergy.Annual.fQ_c_ac.outg / (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l - cgu.ResultsEnergy.Annual.fQ_c_ac.reg) : 0.0f,
                            ExpenditureNumber = (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l - cgu.ResultsEnergy.Annual.fQ_c_ac.reg) > 0.1f ? 1.0f / (cgu.ResultsEnergy.Annual.fQ_c_ac.outg / (cgu.ResultsEnergy.Annual.fQ_c_ac.outg + fQ_l - cgu.ResultsEnergy.Annual.fQ_c_ac.reg)) : 0.0f
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            EnergyCarrier = cgc.strEnergySource != null ? this.calculatedBuilding.GetEnergySource(cgc.strEnergySource)?.strName : null,
                            Power = cgc.fQ_C_outg.fValue
                        }
                    }
                    );
                // The storage counter runs on across the generation units. A storage is tied to
                // its unit through iCouplingPart.
                if (cgu.enumCoolingStorageType != 0)
                {
                    // The storage's EnergyFrom designation uses prefix C with the current unit
                    // number, while the generation's IsPartOf uses prefix H with the same number.
                    // Its loss and auxiliary energy are per conditioned area.
                    hvacCooling.ListStorage.Add(
                        new Storage()
                        {
                            Index = iStoragePart++,
                            Prefix = enumCodePrefix.CACs,
                            SystemInfo = new SystemInfo() { Description = "Speicher von " + cgu.strName },
                            Integration = new Integration() { EnergyFrom = new Designation() { Index = iCouplingPart, Prefix = enumCodePrefix.C, Name = cgu.strName } },
                            EnergyResults = new HVACEnergyResults()
                            {
                                HeatLoss = cgu.ResultsEnergy.Annual.fQ_c.s * this.inverseConditionedArea,
                                AuxiliaryEnergy = cgu.ResultsEnergy.Annual.fQ_c_aux.s_aux * this.inverseConditionedArea,
                                ExpenditureNumber = cgu.ExpenditureNumbers.e_s.fe
                            }
                        }
                        );
                }
                // The increment comes after both entries, so a unit's generation and storage share
                // one number. It advances for every unit, whether or not that unit has a storage.
                iCouplingPart++;
            }

            // The distribution and emission counters start again at 1 and do not depend on the
            // unit numbering above.
            int iDistPart = 1;
            int iControlPart = 1;
            hvacCooling.ListDistribution = new List<Distribution>();
            hvacCooling.ListControlAndEmission = new List<ControlAndEmission>();
            foreach (P7ColdWaterForACCircuit cwfac in this.calculatedBuilding.CircuitColdWaterAC.Values)
            {
                // Network starts empty and PumpPower starts at 0. SuppliedAreaGeometry is filled
                // from the circuit geometry by SetHvacGeometry. LengthPerArea is computed below
                // from whatever the Network holds after CoolingResultsDistribution.
                hvacCooling.ListDistribution.Add(
                    new Distribution()
                    {
                        Name = cwfac.strName,
                        Index = iDistPart++,
                        Prefix = enumCodePrefix.CACd,
                        SystemInfo = new SystemInfo() { Description = cwfac.strName },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = cwfac.ResultsEnergy.Annual.fQ_c_rc.d * this.inverseConditionedArea,
                            AuxiliaryEnergy = cwfac.ResultsEnergy.Annual.fQ_c_rc_aux.d_aux * this.inverseConditionedArea,
                            ExpenditureNumber = cwfac.ExpenditureNumbers.e_d.fe
                        },
                        SuppliedAreaGeometry = this.SetHvacGeometry(new CharacteristicGeometry(), cwfac.Geometry),
                        TechnicalCharacteristic = new TechnicalCharacteristic() { Network = new Network(), PumpPower = 0.0f },
                        Specification = new Specification()
                    }
                    );
                // This is the entry added just above. The emissions below link to it as their
                // energy source.
                Distribution distCWAC = hvacCooling.ListDistribution.LastOrDefault();
                // This runs after the entry is added and before LengthPerArea is computed, so the
                // length sum reads the values this call writes into the distribution.
                this.CoolingResultsDistribution(cwfac, distCWAC);
                // The network object was created just above, so this check only matters if
                // CoolingResultsDistribution replaces it.
                if (distCWAC.TechnicalCharacteristic.Network != null)
                {
                    // The length per area is the sum of the three network lengths divided by the
                    // circuit's conditioned area. Example: 40 + 60 + 20 m over 200 m² gives 0.6
                    // m/m². A zero area gives infinity or NaN.
                    distCWAC.TechnicalCharacteristic.LengthPerArea = (distCWAC.TechnicalCharacteristic.Network.Connection + distCWAC.TechnicalCharacteristic.Network.Distribution + distCWAC.TechnicalCharacteristic.Network.Risers) / cwfac.Geometry.fA_NGF;
                }

                // Each emission gets its own running index but all link to this circuit's
                // distribution. Unlike the air circuits, the zone goes into EnergyTo, and no
                // expenditure number is set.
                foreach (P7EmissionComponent ecwfac in cwfac.Emissions)
                {
                    // Name takes the emission's name, while SystemInfo.Description takes the
                    // circuit's name. EnergyTo is null when no report zone matches strIDLink.
                    hvacCooling.ListControlAndEmission.Add(
                        new ControlAndEmission()
                        {
                            Name = ecwfac.strName,
                            Prefix = enumCodePrefix.CACce,
                            Index = iControlPart++,
                            objectID = ecwfac.strObjectID,
                            SystemInfo = new SystemInfo() { Description = cwfac.strName },
                            Integration = new Integration()
                            {
                                EnergyFrom = distCWAC.Link(),
                                EnergyTo = this.reportBuilding.GetZoneByID(ecwfac.strIDLink) != null ? this.reportBuilding.GetZoneByID(ecwfac.strIDLink).Link() : null,
                                Contribution = ecwfac.fContribution
                            },
                            EnergyResults = new HVACEnergyResults()
                            {
                                HeatLoss = ecwfac.ResultsEnergyCold.fQ_x.fValue * this.inverseConditionedArea,
                                AuxiliaryEnergy = ecwfac.ResultsEnergyCold.fQ_x_aux.fValue * this.inverseConditionedArea
                            }
                        }
                    );
                }
            }
        }
        /// <summary>
        /// Builds the humidification balance on MoistenerSystem. It holds the conditioned area, the
        /// area of zones with humidification demand, and the summed annual humidification energy of
        /// all AC units passed through MoistenerResultsEnergy.
        /// </summary>
        private void CoolingSystemDataToHVAC()
        {
            // This replaces the whole moistener system on every call, unlike the null-checked
            // CoolingSystemAC.
            this.reportBuilding.MoistenerSystem = new HVACSystem();
            this.reportBuilding.MoistenerSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();
            HVACEnergyBalanceAtBuildingLevel balanceBuildingCooling = this.reportBuilding.MoistenerSystem.EnergyBalance;
            balanceBuildingCooling.EnergyAbsolute = new HVACEnergyForConditionedAreas();
            balanceBuildingCooling.TotalConditionedArea = this.calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            // Starts the serviced area at zero, so it stays 0 when no zone has demand. Unlike the
            // cooling summary, residential and non-residential zones both count here.
            float fA_NGF = 0.0f;
            foreach (P0Zone zo in this.calculatedBuilding.Zones.Values)
            {
                // Only zones with a positive humidification demand count as serviced area.
                if (zo.NetEnergy.Q_st_ac_b.fValue > 0.0f)
                {
                    fA_NGF += zo.Geometry.fA_NGF;
                }
            }
            balanceBuildingCooling.TotalServicedArea = fA_NGF;
            foreach (P7ACSystemUnit cgu in this.calculatedBuilding.UnitAC.Values)
            {
                // Annual humidification results of all AC units are summed into the single
                // building balance.
                this.MoistenerResultsEnergy(cgu.ResultsEnergy.Annual.fQ_m_ac, balanceBuildingCooling.EnergyAbsolute);
            }
        }

        /// <summary>
        /// Creates the ElectricalSystem if it is missing, then rebuilds the PV list with one entry
        /// per PV generator. Peak power and yield are copied as absolute values.
        /// </summary>
        private void SetPhotovoltaicToSupp()
        {
            if (this.reportBuilding.ElectricalSystem == null)
            {
                this.reportBuilding.ElectricalSystem = new ElectricalSystem();
            }
            this.reportBuilding.ElectricalSystem.PhotovoltaicField = new List<PhotovoltaicField>();

            foreach (P9RenewableGeneratorPV genPV in this.calculatedBuilding.UnitRenewable.GetPVGenerators())
            {
                PhotovoltaicField phVol = new PhotovoltaicField();
                phVol.Description = genPV.strName;
                // The inclination is rounded to whole degrees as text, e.g. 32.6 becomes "33".
                phVol.Inclination = string.Format("{0:f0}", genPV.fIncline);
                // The orientation is stored as the enum member's name text.
                phVol.Orientation = genPV.enumOrientation.ToString();
                phVol.PeakPower = genPV.fP_pk;
                phVol.YieldsOfPlant = genPV.Q_f_prod_PV.fValue;
                this.reportBuilding.ElectricalSystem.PhotovoltaicField.Add(phVol);
            }
        }
        /// <summary>
        /// Creates the ElectricalSystem if it is missing and rebuilds the wind list with one entry
        /// per wind generator. Hub height, rotor area and yield are copied unscaled.
        /// </summary>
        private void SetWindToSupp()
        {
            if (this.reportBuilding.ElectricalSystem == null)
            {
                this.reportBuilding.ElectricalSystem = new ElectricalSystem();
            }
            this.reportBuilding.ElectricalSystem.MicroWindPower = new List<MicroWindPower>();
            var genWindList = this.calculatedBuilding.UnitRenewable.GetWindGenerators();
            foreach (DIN18599DataModel.P9Renewable.P9RenewableGeneratorWind genWind in genWindList)
            {
                MicroWindPower mWind = new MicroWindPower();
                mWind.Description = genWind.strName;
                mWind.HubHeightOfWindTurbine = genWind.fHubHeight;
                mWind.RotorSurfaceOfWindTurbine = genWind.fA_Rotor;
                // Both amounts take the same produced energy, so all wind production is reported
                // as usefully countable.
                mWind.EnergyYields = new EnergyYields()
                {
                    Amount = genWind.Q_f_prod_WEA.fValue,
                    UsefulCountableAmount = genWind.Q_f_prod_WEA.fValue
                };
                this.reportBuilding.ElectricalSystem.MicroWindPower.Add(mWind);
            }
        }
        /// <summary>
        /// Always puts a new CHPUnitInBuilding on the electrical system. If no heating unit has a
        /// CHP generator, its fields stay at their defaults. Heating units are walked by position
        /// and each of their generators is checked by type.
        /// </summary>
        private void SetCHPToSupp()
        {
            if (this.reportBuilding.ElectricalSystem == null)
            {
                this.reportBuilding.ElectricalSystem = new ElectricalSystem();
            }
            CHPUnitInBuilding CHPUnit = this.reportBuilding.ElectricalSystem.CHPUnitInBuilding = new CHPUnitInBuilding();
            var P5Units = this.calculatedBuilding.UnitHeating;
            // Every CHP generator overwrites the same single CHPUnit, so only the last one found
            // is kept.
            for (int count = 0; count < P5Units.Count; count++)
            {
                P5HeatGenerationUnit unitHeating = P5Units.Values.ElementAt(count);
                foreach (P58HeatGeneratorComponent gener in unitHeating.Generators)
                {
                    // Only generators of the CHP type fill the unit. Other heat generators of the
                    // same heating unit are passed over.
                    if (gener is P9CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration cogg = gener as P9CombinedHeatPowerGeneration;
                        CHPUnit.CHPShareInCombinedGeneration = cogg.fGeneratorFractionHeating.fValue;
                        CHPUnit.ElectricalPowerOfCHP = cogg.fP_el_CHP;
                        CHPUnit.TotalEfficiencyOfCHP = cogg.fQ_h_outg_CHP_a;
                        CHPUnit.ThermalPowerOfCHP = cogg.fP_th_CHP;
                        // A new type object is made for each match, so flags from an earlier CHP
                        // generator do not carry over.
                        CHPUnit.TypeOfCHP = new TypesOfCHP();
                        CHPUnit.TypeOfCHP.FuelCell = (cogg.enumCHPType == CHPType.FuelCell);
                        // Steam, gas and Stirling engines all map to MicroCHP. Any other type
                        // leaves all three flags false.
                        CHPUnit.TypeOfCHP.MicroCHP = (cogg.enumCHPType == CHPType.SteamEngine);
                        // The |= steps keep MicroCHP true once any of the three engine types has
                        // matched. For example, a gas engine fails the steam test and passes this
                        // one.
                        CHPUnit.TypeOfCHP.MicroCHP |= (cogg.enumCHPType == CHPType.GasEngine);
                        CHPUnit.TypeOfCHP.MicroCHP |= (cogg.enumCHPType == CHPType.SterlingEngine);
                        CHPUnit.TypeOfCHP.OtherCHP = (cogg.enumCHPType == CHPType.Other);
                    }
                }
            }
        }


        /// <summary>
        /// Replaces the electricity balance with building-wide renewable results. Supply holds the
        /// produced, self-used, grid-drawn, battery-loss and fed-in PV energy. The yields here
        /// count PV only, with produced PV as the amount and consumed PV as the useful part, while
        /// wind yields are reported per turbine.
        /// </summary>
        private void SetBalanceToSupp()
        {
            // This method assumes ElectricalSystem already exists, because unlike its siblings it
            // does not create one.
            P9ResultsEnergyRenewable renew = this.calculatedBuilding.UnitRenewable.ResultsEnergy;
            //Setzen der Bilanz
            this.reportBuilding.ElectricalSystem.Balance = new ElectricityBalance()
            {
                Supply = new ElectricalEnergy()
                {
                    AnnualEnergy = new ElectricityValues()
                    {
                        ProducedPV = renew.Q_f_prod_PV.fValue,
                        ConsumedPV = renew.Q_f_use_PV.fValue,
                        FromPublicGrid = renew.Q_gridneed.fValue,
                        StorageLoss = renew.Q_batloss.fValue,
                        ToPublicGrid = renew.Q_feedin.fValue
                    }
                },
                EnergyYields = new EnergyYields()
                {
                    Amount = renew.Q_f_prod_PV.fValue,
                    UsefulCountableAmount = renew.Q_f_use_PV.fValue
                }
            };
        }
        /// <summary>
        /// With a battery, puts a new storage entry on the electrical system carrying its
        /// efficiency and effective capacity. Without one, it sets the entry to null, so a battery
        /// left from an earlier run does not stay in the report.
        /// </summary>
        private void SetBatteryToSupp()
        {
            if (this.calculatedBuilding.UnitRenewable.bHasBattery)
            {
                if (this.reportBuilding.ElectricalSystem == null)
                {
                    this.reportBuilding.ElectricalSystem = new ElectricalSystem();
                }
                this.reportBuilding.ElectricalSystem.BatteryStorage = new BatteryStorage();
                P9BatteryStorage storage = this.calculatedBuilding.UnitRenewable.Battery;
                this.reportBuilding.ElectricalSystem.BatteryStorage.BatteryEfficiency = storage.feta;
                this.reportBuilding.ElectricalSystem.BatteryStorage.EffectiveStorageCapacity = storage.fC_eff;
            }
            else
            {
                // This branch has no null check on ElectricalSystem, so it relies on an earlier
                // setter having created it.
                this.reportBuilding.ElectricalSystem.BatteryStorage = null;
            }
        }
        /// <summary>
        /// Replaces ThermalGridIntegration and fills a new heating network list. It adds one
        /// heating connection per district heating generator, then one cooling connection per
        /// compression chiller marked as district cooling. Every connection carries the energy
        /// source's name, CO2 factor and non-renewable primary energy factor. Two generators using
        /// the same source give two entries with the same operator.
        /// </summary>
        private void InternalDHNetworkToSupp()
        {
            this.reportBuilding.ThermalGridIntegration = new ThermalGridIntegration();
            this.reportBuilding.ThermalGridIntegration.HeatingNetworkConnection = new List<NetworkConnectionCharacteristic>();
            for (int count = 0; count < this.calculatedBuilding.UnitHeating.Values.Count; count++)
            {
                P5HeatGenerationUnit unitHeating = this.calculatedBuilding.UnitHeating.Values.ElementAt(count);
                foreach (P58HeatGeneratorComponent gener in unitHeating.Generators)
                {
                    if (gener is P58HeatGeneratorDistrictComponent)
                    {
                        P58HeatGeneratorDistrictComponent dgc = gener as P58HeatGeneratorDistrictComponent;
                        P1EnergySource energySource = this.calculatedBuilding.GetEnergySource(dgc.strEnergySource);
                        // Generators whose energy source cannot be resolved are skipped without an
                        // entry.
                        if (energySource != null)
                        {
                            this.reportBuilding.ThermalGridIntegration.HeatingNetworkConnection.Add(
                                new NetworkConnectionCharacteristic()
                                {
                                    NetworkOperator = energySource.strName,
                                    UtilityEnergy = new UtilityEnergy()
                                    {
                                        CO2Equivalent = energySource.fCO2,
                                        PrimaryEnergyFactor = energySource.ff_p_notRenewable
                                    }
                                }
                            );
                        }
                    }
                }
            }
            // The cooling units are walked by position like the heating units above. Only chillers
            // flagged as district cooling, with a source that resolves, produce an entry.
            for (int count = 0; count < this.calculatedBuilding.UnitCooling.Values.Count; count++)
            {
                P7ColdGenerationUnit unitCooling = this.calculatedBuilding.UnitCooling.Values.ElementAt(count);
                // The foreach casts every element of Generators to P7ColdGeneratorComponent. The
                // type test below then picks out the compression chillers.
                foreach (P7ColdGeneratorComponent gener in unitCooling.Generators)
                {
                    if (gener is P7ColdGeneratorComponentCompressionChiller)
                    {
                        P7ColdGeneratorComponentCompressionChiller cc = gener as P7ColdGeneratorComponentCompressionChiller;
                        if (cc.bIsDistrictCooling)
                        {
                            P1EnergySource energySource = this.calculatedBuilding.GetEnergySource(gener.strEnergySource);
                            if (energySource != null)
                            {
                                // CoolingNetworkConnection is never initialised here, even though
                                // the ThermalGridIntegration above is new.
                                this.reportBuilding.ThermalGridIntegration.CoolingNetworkConnection.Add(
                                new NetworkConnectionCharacteristic()
                                {
                                    NetworkOperator = energySource.strName,
                                    UtilityEnergy = new UtilityEnergy()
                                    {
                                        CO2Equivalent = energySource.fCO2,
                                        PrimaryEnergyFactor = energySource.ff_p_notRenewable
                                    }
                                }
                            );
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Builds and returns one DHW generation entry (Wg) tied to the DHW unit by iCouplingPart
        /// under prefix W. The caller adds it to a list. Values stay absolute, with no
        /// inverseConditionedArea scaling, and Contribution is the generator's DHW fraction.
        /// </summary>
        private Generation DHWGenerationToHVAC(int iGenerationPart, int iCouplingPart, P8DHWGenerationUnit unitDHW, P58HeatGeneratorComponent gener, P8DHWGeneratorLinkedToHeating genLinked = null)
        {
            // Losses and produced energy come from the linked heating generator when one is given.
            // The output always comes from gener.
            float fQ_outg = gener.fQ_outg_w_g.fValue;
            // The loss defaults to the generator's own result. A linked heating generator
            // overrides it on the next step.
            float fQ_l = gener.ResultsEnergy.fQ_x.fValue;
            if (genLinked != null)
            {
                fQ_l = genLinked.ResultsEnergy.fQ_x.fValue;
            }
            // Produced energy follows the same rule as the loss: the linked generator wins when it
            // is given.
            float fQ_prod = gener.ResultsEnergy.fQ_x_prod.fValue;
            if (genLinked != null)
            {
                fQ_prod = genLinked.ResultsEnergy.fQ_x_prod.fValue;
            }
            // Final energy in is output plus loss minus produced energy. Example: 1000 + 100 - 300
            // gives 800, so COP 1.25.
            float fQ_in = fQ_outg + fQ_l - fQ_prod;

            // TotalFinalEnergy is output plus loss, and ExpenditureNumber is the inverse of COP.
            // In the 1000 + 100 - 300 case this gives 1100 and 0.8. A zero or negative input gives
            // 0 for both. CollectorArea is filled only for solar generators. Specification is null
            // when the generator has no Generator data, and otherwise holds its age as text.
            Generation gen = new Generation()
            {
                Name = gener.strName,
                Index = iGenerationPart,
                Prefix = enumCodePrefix.Wg,
                objectID = gener.strObjectID,
                SystemInfo = new SystemInfo() { Description = gener.strName },
                Integration = new Integration() { IsPartOf = new Designation() { Index = iCouplingPart, Prefix = enumCodePrefix.W, Name = unitDHW.strName }, Contribution = gener.fGeneratorFractionDHW.fValue },
                BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                {
                    GeneratorLoss = fQ_l,
                    EnergyOutput = fQ_outg,
                    TotalFinalEnergy = fQ_outg + fQ_l,
                    ProducedEnergy = fQ_prod,
                    FinalEnergyIn = fQ_in
                },
                EnergyResults = new HVACEnergyResults()
                {
                    HeatLoss = fQ_l,
                    AuxiliaryEnergy = gener.ResultsEnergy.fQ_x_aux.fValue,
                    COP = fQ_in > 0.0f ? fQ_outg / fQ_in : 0.0f,
                    ExpenditureNumber = fQ_in > 0.0f ? 1.0f / (fQ_outg / fQ_in) : 0.0f
                },
                TechnicalCharacteristic = new TechnicalCharacteristic()
                {
                    CombinedGenerationRLT = this.GetCombinedGenerationRLT(unitDHW),
                    CombinedGenerationCooling = this.GetCombinedGenerationCooling(unitDHW),
                    CombinedGenerationHeating = this.GetCombinedGenerationHeating(unitDHW),
                    EnergyCarrier = this.calculatedBuilding.GetEnergySource(gener.strEnergySource) != null ? this.calculatedBuilding.GetEnergySource(gener.strEnergySource).strName : null,
                    Power = gener.fQdot_N,
                    CollectorArea = gener is P58HeatGeneratorSolarComponent ? (gener as P58HeatGeneratorSolarComponent).fA_c : 0.0f
                },
                Specification = gener.Generator != null ? new Specification() { ConstructionDate = gener.Generator.sGeneratorAge.ToString() } : null
            };
            // The supplied area geometry is set after the initializer, from the DHW unit's
            // geometry through SetHvacGeometry.
            gen.SuppliedAreaGeometry = this.SetHvacGeometry(new CharacteristicGeometry(), unitDHW.Geometry);
            return gen;
        }
        /// <summary>
        /// Adds each field of one heating result into the target with +=. A caller can therefore
        /// sum several units into one fresh target, but a reused target keeps its earlier totals.
        /// For example, f_in 800 and f_prod 200 add 1000 to f, 800 to f_in and 200 to both f_prod
        /// and f_self.
        /// </summary>
        private void HeatingResultsEnergy(P58ResultsEnergy results, HVACEnergyForConditionedAreas energy)
        {
            energy.b += results.b;
            energy.ce += results.ce;
            energy.d += results.d;
            energy.s += results.s;
            energy.g += results.g;
            energy.outg += results.outg;
            // The total final energy is purchased plus produced energy. All produced energy is
            // counted as self-used, and nothing is exported.
            energy.f += results.f_in + results.f_prod;
            energy.f_in += results.f_in;
            energy.f_prod += results.f_prod;
            energy.f_self += results.f_prod;
            // Export stays zero. The addition only keeps the field layout parallel to the other
            // sums.
            energy.f_out += 0.0f;
        }
        /// <summary>
        /// Adds one cooling result into the target the same way as the heating version, but with no
        /// generation loss field g. For example, f 600 and reg 150 add 750 to f, 600 to f_in and
        /// 150 to both f_prod and f_self.
        /// </summary>
        private void CoolingResultsEnergy(P7ResultsEnergyC results, HVACEnergyForConditionedAreas energy)
        {
            energy.b += results.b;
            energy.ce += results.ce;
            energy.d += results.d;
            energy.s += results.s;
            energy.outg += results.outg;
            // For cooling, recovered energy (reg) plays the produced-energy role. It is added to
            // total final energy and counted as self-used.
            energy.f += results.f + results.reg;
            energy.f_in += results.f;
            energy.f_prod += results.reg;
            energy.f_self += results.reg;
            energy.f_out += 0.0f;
        }
    }
}
