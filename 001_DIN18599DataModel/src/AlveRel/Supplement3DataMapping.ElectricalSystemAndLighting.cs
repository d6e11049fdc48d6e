/*
 * Copies results from the calculated building model into the report building for electrical
 * systems, system integration, domestic hot water generators, HVAC energy sums and lighting. Every
 * method reads from calculatedBuilding and writes into reportProject.Building, replacing the
 * report objects it builds rather than merging with earlier ones. Some calls depend on order:
 * MapElectricityBalance reads ElectricalSystem without creating it, so a call that creates it,
 * such as MapCHPUnit, must come first, and MapLighting calls MapLightingEnergyBalance only after
 * it has stored the new Lighting object. The Add…Results helpers only accumulate with +=, and
 * ComputeExpenditureNumbers then turns those sums into ratios.
 */
using System;
using System.Collections.Generic;

using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P7Cooling;
using CyvaNo;

namespace AlveRel
{
    public partial class Supplement3DataMapping : IAlveRel
    {
        /// <summary>
        /// Creates ElectricalSystem if needed and always replaces the CHP unit with a new one. It
        /// then scans every generator of every heating unit, and each CHP generator found
        /// overwrites the fields, so with several the last one in iteration order wins. With none,
        /// the unit keeps its default values.
        /// </summary>
        private void MapCHPUnit()
        {
            if (reportProject.Building.ElectricalSystem == null)
            {
                reportProject.Building.ElectricalSystem = new ElectricalSystem();
            }
            // The chained assignment stores the new unit on the building and keeps a local
            // reference for the loop.
            var chpUnit = reportProject.Building.ElectricalSystem.CHPUnitInBuilding = new CHPUnitInBuilding();

            foreach (P5HeatGenerationUnit heatingUnit in calculatedBuilding.UnitHeating.Values)
                {
                foreach (P58HeatGeneratorComponent generator in heatingUnit.Generators)
                {
                    if (generator is P9CombinedHeatPowerGeneration)
                    {
                        var chp = generator as P9CombinedHeatPowerGeneration;
                        chpUnit.CHPShareInCombinedGeneration = chp.fGeneratorFractionHeating.fValue;
                        chpUnit.ElectricalPowerOfCHP = chp.fP_el_CHP;
                        chpUnit.TotalEfficiencyOfCHP = chp.fQ_h_outg_CHP_a;
                        chpUnit.ThermalPowerOfCHP = chp.fP_th_CHP;

                        // Type flags come from enumCHPType: 4 is fuel cell, 1 to 3 are micro, 0 is
                        // other, and any other code leaves all three false. Example: code 2 sets
                        // only MicroCHP, through the second |= line.
                        chpUnit.TypeOfCHP = new TypesOfCHP();
                        chpUnit.TypeOfCHP.FuelCell = (chp.enumCHPType == 4);
                        chpUnit.TypeOfCHP.MicroCHP = (chp.enumCHPType == 1);
                        chpUnit.TypeOfCHP.MicroCHP |= (chp.enumCHPType == 2);
                        chpUnit.TypeOfCHP.MicroCHP |= (chp.enumCHPType == 3);
                        chpUnit.TypeOfCHP.OtherCHP = (chp.enumCHPType == 0);
                    }
                }
                }
        }

        /// <summary>
        /// Builds a new balance from the renewable results, replacing any earlier one. The energy
        /// yields repeat the produced and consumed PV values of the annual supply.
        /// </summary>
        private void MapElectricityBalance()
        {
            var renewableResults = calculatedBuilding.UnitRenewable.ResultsEnergy;

            reportProject.Building.ElectricalSystem.Balance = new ElectricityBalance()
                {
                    Supply = new ElectricalEnergy()
                    {
                        AnnualEnergy = new ElectricityValues()
                        {
                            ProducedPV = renewableResults.Q_f_prod_PV.fValue,
                            ConsumedPV = renewableResults.Q_f_use_PV.fValue,
                            FromPublicGrid = renewableResults.Q_gridneed.fValue,
                            StorageLoss = renewableResults.Q_batloss.fValue,
                            ToPublicGrid = renewableResults.Q_feedin.fValue,
                        },
                    },
                    EnergyYields = new EnergyYields()
                    {
                        Amount = renewableResults.Q_f_prod_PV.fValue,
                        UsefulCountableAmount = renewableResults.Q_f_use_PV.fValue,
                    },
                };
        }

        private void MapBatteryStorage()
        {
            // The battery object is created only when the renewable unit reports a battery;
            // ElectricalSystem is created on demand in this branch.
            if (calculatedBuilding.UnitRenewable.bHasBattery)
            {
                if (reportProject.Building.ElectricalSystem == null)
                {
                    reportProject.Building.ElectricalSystem = new ElectricalSystem();
                }
                reportProject.Building.ElectricalSystem.BatteryStorage = new BatteryStorage();
                reportProject.Building.ElectricalSystem.BatteryStorage.BatteryEfficiency = calculatedBuilding.UnitRenewable.Battery.feta;
                reportProject.Building.ElectricalSystem.BatteryStorage.EffectiveStorageCapacity = calculatedBuilding.UnitRenewable.Battery.fC_eff;
            }
            else
            {
                // This branch does not create ElectricalSystem, so it needs one to exist already.
                reportProject.Building.ElectricalSystem.BatteryStorage = null;
            }
        }

        /// <summary>
        /// Replaces SystemIntegration on every call. Each district heating generator and each
        /// district cooling compression chiller whose energy source resolves adds one connection
        /// entry. Entries are not merged, so two generators with the same source give two entries.
        /// </summary>
        private void MapSystemIntegration()
        {
            reportProject.Building.SystemIntegration = new SystemIntegration();

            reportProject.Building.SystemIntegration.HeatingNetworkConnection = new List<NetworkConnectionCharacteristic>();

            foreach (P5HeatGenerationUnit heatingUnit in calculatedBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent generator in heatingUnit.Generators)
                {
                    if (generator is P58HeatGeneratorDistrictComponent)
                    {
                        P58HeatGeneratorDistrictComponent districtGenerator = generator as P58HeatGeneratorDistrictComponent;
                        // If the source ID does not resolve, the generator is skipped without
                        // adding an entry.
                        P1EnergySource energySource = calculatedBuilding.GetEnergySource(districtGenerator.strEnergySource);
                        if (energySource != null)
                        {
                            reportProject.Building.SystemIntegration.HeatingNetworkConnection.Add
                            (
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

            foreach (P7ColdGenerationUnit coolingUnit in calculatedBuilding.UnitCooling.Values)
            {
                foreach (P7ColdGeneratorComponent coldGenerator in coolingUnit.Generators)
                {
                    // Only compression chillers flagged as district cooling count; all other cold
                    // generators are ignored.
                    if (coldGenerator is P7ColdGeneratorComponentCompressionChiller)
                    {
                        if ((coldGenerator as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                        {
                            P1EnergySource energySource = calculatedBuilding.GetEnergySource(coldGenerator.strEnergySource);
                            if (energySource != null)
                            {
                                // Adds to the CoolingNetworkConnection list as the new
                                // SystemIntegration provides it; this method assigns only the
                                // heating list.
                                reportProject.Building.SystemIntegration.CoolingNetworkConnection.Add
                                (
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
        /// Builds one report entry for a DHW generator. Energy output always comes from the
        /// generator, but loss and produced energy come from linkedGenerator when one is passed.
        /// Example: output 1000, loss 200, produced 100 give total final energy 1200, final energy
        /// in 1100, COP about 0.909 and expenditure number 1.1.
        /// </summary>
        private CyvaNo.Generation CreateDHWGeneration(int generatorIndex, int unitIndex, P8DHWGenerationUnit dhwUnit, P58HeatGeneratorComponent generator, P8DHWGeneratorLinkedToHeating linkedGenerator = null)
        {
            float energyOutput = generator.fQ_outg_w_g.fValue;
            float generatorLoss = generator.ResultsEnergy.fQ_x.fValue;
            if (linkedGenerator != null)
            {
                generatorLoss = linkedGenerator.ResultsEnergy.fQ_x.fValue;
            }
            float producedEnergy = generator.ResultsEnergy.fQ_x_prod.fValue;
            if (linkedGenerator != null)
            {
                producedEnergy = linkedGenerator.ResultsEnergy.fQ_x_prod.fValue;
            }
            // The generator is designated with prefix Wg and generatorIndex, and its owning unit
            // with prefix W and unitIndex.
            CyvaNo.Generation generation = new CyvaNo.Generation()
            {
                Name = generator.strName,
                Index = generatorIndex,
                Prefix = CyvaNo.enumCodePrefix.Wg,
                ObjectID = generator.strObjectID,
                SystemInfo = new SystemInfo()
                {
                    Description = generator.strName
                },
                Integration = new CyvaNo.Integration()
                {
                    IsPartOf = new CyvaNo.Designation()
                    {
                        Index = unitIndex,
                        Prefix = CyvaNo.enumCodePrefix.W,
                        Name = dhwUnit.strName
                    },
                    Contribution = generator.fGeneratorFractionDHW.fValue
                },
                BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
                {
                    GeneratorLoss = generatorLoss,
                    EnergyOutput = energyOutput,
                    TotalFinalEnergy = energyOutput + generatorLoss,
                    ProducedEnergy = producedEnergy,
                    FinalEnergyIn = energyOutput + generatorLoss - producedEnergy,
                },
                EnergyResults = new HVACEnergyResults()
                {
                    HeatLoss = generatorLoss,
                    AuxiliaryEnergy = generator.ResultsEnergy.fQ_x_aux.fValue,
                    COP = (energyOutput + generatorLoss - producedEnergy) > 0 ? (energyOutput / (energyOutput + generatorLoss - producedEnergy)) : 0,
                    ExpenditureNumber = (energyOutput + generatorLoss - producedEnergy) > 0 ? (1 / (energyOutput / (energyOutput + generatorLoss - producedEnergy))) : 0,
                },
            };

            // The three combined flags each search for the linked heating unit again through
            // FindLinkedHeatingUnit.
            generation.TechnicalCharacteristic = new TechnicalCharacteristic()
            {
                CombinedGenerationRLT = IsCombinedWithAirHandling(dhwUnit),
                CombinedGenerationCooling = IsCombinedWithCooling(dhwUnit),
                CombinedGenerationHeating = IsCombinedWithHeating(dhwUnit),
                EnergyCarrier = (calculatedBuilding.GetEnergySource(generator.strEnergySource) != null) ? calculatedBuilding.GetEnergySource(generator.strEnergySource).strName : null,
                Power = generator.fQdot_N,
                CollectorArea = (generator is P58HeatGeneratorSolarComponent) ? (generator as P58HeatGeneratorSolarComponent).fA_c : 0,
            };

            // Specification is set only when the generator has Generator data, and its
            // construction date is the text of sGeneratorAge.
            generation.Specification = (generator.Generator != null) ? new CyvaNo.Specification()
            {
                ConstructionDate = generator.Generator.sGeneratorAge.ToString(),
            } : null;

            generation.SuppliedAreaGeometry = FillCharacteristicGeometry(new CyvaNo.CharacteristicGeometry(), dhwUnit.Geometry);

            return generation;
        }

        private void AddHeatingResults(P58ResultsEnergy source, CyvaNo.HVACEnergyForConditionedAreas target)
        {
            // Every field is added with +=, so the target collects sums over many calls and must
            // start from the wanted base values. Produced energy counts both in f and as fully
            // self-used. Example: f_in 50 and f_prod 10 add 60 to f, 50 to f_in, and 10 to f_prod
            // and f_self.
            target.b += source.b;
            target.ce += source.ce;
            target.d += source.d;
            target.s += source.s;
            target.g += source.g;
            target.outg += source.outg;
            target.f += source.f_in + source.f_prod;
            target.f_in += source.f_in;
            target.f_prod += source.f_prod;
            target.f_self += source.f_prod;
            target.f_out += 0;
        }

        private void AddCoolingResultsC(P7ResultsEnergyC source, CyvaNo.HVACEnergyForConditionedAreas target)
        {
            // Cooling C results have no generation stage. The reg share is added to f and counted
            // as both produced and self-used.
            target.b += source.b;
            target.ce += source.ce;
            target.d += source.d;
            target.s += source.s;
            target.outg += source.outg;
            target.f += source.f + source.reg;
            target.f_in += source.f;
            target.f_prod += source.reg;
            target.f_self += source.reg;
            target.f_out += 0;
        }

        private void AddCoolingResultsM(P7ResultsEnergyM source, CyvaNo.HVACEnergyForConditionedAreas target)
        {
            // M results have no storage or production, so only b, ce, d, outg, f and f_in change;
            // the += 0 lines leave their fields as they are.
            target.b += source.b;
            target.ce += source.ce;
            target.d += source.d;
            target.s += 0;
            target.outg += source.outg;
            target.f += source.f;
            target.f_in += source.f;
            target.f_prod += 0;
            target.f_self += 0;
            target.f_out += 0;
        }

        private void AddCoolingResultsV(P7ResultsEnergyV source, CyvaNo.HVACEnergyForConditionedAreas target)
        {
            // Only four fields change, and outg takes the source's own fValue; f and f_in are left
            // untouched.
            target.b += source.b;
            target.ce += source.ce;
            target.d += source.d;
            target.outg += source.fValue;
        }

        /// <summary>
        /// Rewrites the fields of numbers in place, turning summed energies into ratios; the
        /// stage ratios read their energies from absolute, so earlier replaced values are not reused.
        /// </summary>
        private void ComputeExpenditureNumbers(CyvaNo.HVACEnergyForConditionedAreas absolute, CyvaNo.HVACEnergyForConditionedAreas numbers)
        {
            // Example: b 100, ce 10, d 20, s 0 give ce 1.1, d 130/110 ≈ 1.18 and s 130/130 = 1.
            numbers.ce = SafeDivide((float)(absolute.b + absolute.ce), (float)absolute.b);
            numbers.d = SafeDivide((float)(absolute.b + absolute.ce + absolute.d), (float)(absolute.b + absolute.ce));
            numbers.s = SafeDivide((float)(absolute.b + absolute.ce + absolute.d + absolute.s), (float)(absolute.b + absolute.ce + absolute.d));
            // These three read the sums still held in numbers, so numbers must hold the summed f,
            // f_in, f_prod and outg before the call. outg is not rewritten, so all three share it.
            // Example: f 120 and outg 100 give g 1.2.
            numbers.g = SafeDivide(numbers.f, numbers.outg);
            numbers.f_in = SafeDivide(numbers.f_in, numbers.outg);
            numbers.f_prod = SafeDivide(numbers.f_prod, numbers.outg);
        }

        private static float SafeDivide(float numerator, float denominator)
        {
            // Any denominator at or below 0.001, including zero and negatives, yields 0. Example:
            // 5 / 0.0005 gives 0, while 5 / 2 gives 2.5.
            if (denominator > 0.001f)
            {
                return numerator / denominator;
            }
            return 0;
        }

        private CyvaNo.enumLocationOfComponent GetLocationOfComponent(HAmbientType ambientType)
        {
            // Only these two ambient types count as inside the thermal envelope; every other value
            // counts as outside.
            if (ambientType == HAmbientType.WithinZoneOrZones || ambientType == HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding)
            {
                return CyvaNo.enumLocationOfComponent.innerhalbderthermischenHuelle;
            }
            else
            {
                return CyvaNo.enumLocationOfComponent.ausserhalbderthermischenHuelle;
            }
        }

        private CyvaNo.enumLocationOfComponent GetLocationOfComponentFromCode(short ambientTypeCode)
        {
            // A code with no named enum member still casts and ends up outside the envelope.
            return GetLocationOfComponent((HAmbientType)ambientTypeCode);
        }

        /// <summary>
        /// Fills the technical characteristic of a cold water distribution from the pumps of the
        /// circuit. Cold water distributions hold no pipes, so when pumps exist a new
        /// TechnicalCharacteristic without Network replaces the one the distribution was created
        /// with. Pump power below 0.01 is reported as exactly 0.
        /// </summary>
        private void SetDistributionNetLengthAndOutdoorDuctSurface(P7Circuit circuit, Distribution distribution)
        {
            // Each circuit distribution that has pumps replaces the characteristic, so only the
            // pump total of the last such distribution survives. Example: pumps 0.5 and 0.3, then
            // a distribution with 0.2, leave 0.2. The rounding check runs after each distribution.
            foreach (P7DistributionWithPump circuitDistribution in circuit.Distributions)
            {
                if (circuitDistribution.Pumps.Count > 0)
                {
                    distribution.TechnicalCharacteristic = new TechnicalCharacteristic();
                }
                foreach (P7CircuitPumpComponent pump in circuitDistribution.Pumps)
                {
                    distribution.TechnicalCharacteristic.PumpPower += pump.fP_Pump;
                }
                if (distribution.TechnicalCharacteristic != null && distribution.TechnicalCharacteristic.PumpPower < 0.01f)
                {
                    distribution.TechnicalCharacteristic.PumpPower = 0;
                }
            }
        }

        private CyvaNo.CharacteristicGeometry FillCharacteristicGeometry(CyvaNo.CharacteristicGeometry target, P0Geometry geometry)
        {
            // Length, width and floor count are written as two-decimal text in the current culture
            // when positive, otherwise as "k.A."; floor height and area are copied as numbers. The
            // target is returned so callers can assign it inline.
            target.CharacteristicLength = geometry.fL > 0 ? geometry.fL.ToString("f2") : "k.A.";
            target.CharacteristicWidth = geometry.fB > 0 ? geometry.fB.ToString("f2") : "k.A.";
            target.FloorHeight = geometry.fh_G;
            target.NetFloorArea = geometry.fA_NGF;
            target.NumberOfFloors = geometry.sn_G > 0 ? geometry.sn_G.ToString("f2") : "k.A.";
            return target;
        }

        private string GetPipeInsulationText(HdPipeInsulation insulation)
        {
            switch (insulation)
            {
                case HdPipeInsulation.ClassAfter1995:
                    return "Nach 1995";
                case HdPipeInsulation.Class1980to1995:
                    return "1980-1995";
                case HdPipeInsulation.ClassBefore1980:
                    return "Bis 1980";
                // All four uninsulated variants share one label, and any value not listed gets the
                // last label.
                case HdPipeInsulation.NoInsulation:
                case HdPipeInsulation.NoInsulationRunOuterWallUninsulated:
                case HdPipeInsulation.NoInsulationRunOuterWallWithExternalInsulation:
                case HdPipeInsulation.NoInsulationRunOuterWallWithUValue:
                    return "Ungedämmt";
                default:
                    return "Nicht vorhanden";
            }
        }

        private string GetRecoolingText(short recooling)
        {
            // The raw short is cast to ChillerRecooling; unknown codes give an empty string.
            switch ((ChillerRecooling)recooling)
            {
                case ChillerRecooling.Evaporation:
                    return "Verdunstungsrückkühler";
                case ChillerRecooling.Dry:
                    return "Trockenrückkühler";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Searches in two steps. First it returns the first heating unit whose generator has
        /// strLinkedDHWUnitID equal to the DHW unit's object ID. Failing that, it returns
        /// LinkedUnit of the first DHW generator linked to heating, and otherwise null.
        /// </summary>
        private P5HeatGenerationUnit FindLinkedHeatingUnit(P8DHWGenerationUnit dhwUnit)
        {
            foreach (P5HeatGenerationUnit heatingUnit in calculatedBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent generator in heatingUnit.Generators)
                {
                    if (generator.strLinkedDHWUnitID == dhwUnit.strObjectID)
                    {
                        return heatingUnit;
                    }
                }
            }
            foreach (P58HeatGeneratorComponent dhwGenerator in dhwUnit.Generators)
            {
                if (dhwGenerator is P8DHWGeneratorLinkedToHeating)
                {
                    return (dhwGenerator as P8DHWGeneratorLinkedToHeating).LinkedUnit;
                }
            }
            return null;
        }

        private bool IsCombinedWithAirHandling(P8DHWGenerationUnit dhwUnit)
        {
            return HasAirHandlingDemand(FindLinkedHeatingUnit(dhwUnit));
        }

        private bool HasAirHandlingDemand(P5HeatGenerationUnit heatingUnit)
        {
            // A null unit, meaning no link was found, gives false.
            if (heatingUnit == null)
            {
                return false;
            }
            // Demand counts only above 0.0001, which ignores float noise near zero.
            return (heatingUnit.ResultsEnergy.Annual.fQ_h_ac.b > 0.0001f);
        }

        private bool IsCombinedWithCooling(P8DHWGenerationUnit dhwUnit)
        {
            return HasCoolingDemand(FindLinkedHeatingUnit(dhwUnit));
        }

        private bool HasCoolingDemand(P5HeatGenerationUnit heatingUnit)
        {
            if (heatingUnit == null)
            {
                return false;
            }
            return (heatingUnit.ResultsEnergy.Annual.fQ_h_r.b > 0.0001f);
        }

        private bool IsCombinedWithHeating(P8DHWGenerationUnit dhwUnit)
        {
            // Any linked unit counts as combined with heating, whatever its demand.
            return (FindLinkedHeatingUnit(dhwUnit) != null);
        }

        /// <summary>
        /// Has no null check, so callers must pass an existing unit; demand must be strictly
        /// positive.
        /// </summary>
        private bool HasHeatingDemand(P5HeatGenerationUnit heatingUnit)
        {
            return (heatingUnit.ResultsEnergy.Annual.fQ_h.b > 0);
        }

        private bool SuppliesDHW(P5HeatGenerationUnit heatingUnit)
        {
            // Returns true at the first generator with a link ID other than "", or at the first
            // boiler with a positive DHW fraction.
            foreach (P58HeatGeneratorComponent generator in heatingUnit.Generators)
            {
                if (generator.strLinkedDHWUnitID != "")
                {
                    return true;
                }
                if (generator is P58HeatGeneratorBoilerComponent)
                {
                    if ((generator as P58HeatGeneratorBoilerComponent).fGeneratorFractionDHW.fValue > 0)
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        private string GetColdGeneratorDescription(P7ColdGeneratorComponent coldGenerator)
        {
            return "";
        }

        private string GetEnergySourceName(string energySourceID)
        {
            // Returns an empty string instead of null when the ID does not resolve.
            var energySource = calculatedBuilding.GetEnergySource(energySourceID);
            if (energySource == null)
            {
                return "";
            }
            return energySource.strName;
        }

        /// <summary>
        /// Replaces Lighting with a zeroed object and walks the zones that have lighting results.
        /// Building totals include every domain of those zones, but LightingArea entries are made
        /// only for domains whose zone exists in the report building. After the loop the sums
        /// become averages, and the energy balance is filled last.
        /// </summary>
        private void MapLighting()
        {
            CyvaNo.Building building = reportProject.Building;

            Lighting newLighting = new Lighting()
            {
                NumberOfZones = 0,
                NumberOfLightingAreas = 0,
                FullOperatingTimeOfLighting = 0,
                EnergyBalance = new LightingEnergyBalance()
                {
                    TotalServicedArea = 0,
                },
                Characteristics = new LightingCharacteristics()
                {
                    LightingMaintenanceValue = 0,
                    RatedElectricalEfficiencyCharacteristicValue = 0,
                    RatedElectricalEfficiency = 0,
                },
                Areas = new List<LightingArea>(),
            };

            var lighting = building.Lighting = newLighting;

            LightingArea currentArea = null;

            int areaIndex = 1;

            foreach (P0Zone zone in calculatedBuilding.Zones.Values)
            {
                if (zone.P4LightingResults != null)
                {
                    // A zone is counted even if it has no lighting domains.
                    lighting.NumberOfZones++;

                    foreach (P4LightingDomain domain in zone.LightingDomains.Values)
                    {
                        lighting.NumberOfLightingAreas++;
                        lighting.EnergyBalance.TotalServicedArea += domain.fA;
                        // Sums E_m × area so that dividing by the total area later gives an
                        // area-weighted mean. Example: 100 m² at 500 and 50 m² at 300 give 65000 /
                        // 150 ≈ 433.3.
                        lighting.Characteristics.LightingMaintenanceValue += domain.ResultsParameterLightingDomain.fE_m * domain.fA;
                        lighting.Characteristics.RatedElectricalEfficiency += domain.fp * domain.fA;

                        if (reportProject.Building.GetZoneByID(zone.strObjectID) != null)
                        {
                            LightingArea area = new LightingArea()
                            {
                                ContainingZone = reportProject.Building.GetZoneByID(zone.strObjectID).Link(),
                                Description = domain.strName,
                                Name = domain.strName,
                            };
                            // The index rises only for mapped areas, so entries are numbered 1, 2,
                            // 3 and so on across all zones.
                            area.Index = areaIndex++;
                            area.Prefix = enumCodePrefix.L;

                            area.LightsAndBallasts =
                                domain.ArtificialLighting.strName;

                            area.TypeOfLighting =
                                domain.LightingControl.strName;

                            area.SolarProtectionSolution =
                                "";

                            area.AutomaticLightControl =
                                domain.LightingControl.enumDaylightDependingControl.ToString();

                            area.Geometry = new LightingGeometry()
                            {
                                Area = domain.fA,
                                DaylightSuppliedArea = domain.fA_TL,
                                DaylightSuppliedAreaShare = domain.fA_TL / domain.fA * 100,
                                ShareOfZone = domain.fA / zone.Geometry.fA_NGF,
                                WindowArrangement = "",
                            };
                            area.DaylightCharacteristic = new DaylightCharacteristic()
                            {
                                AverageQuotient = domain.Daylighting.fD_RB,
                                SupplyClassification = GetDaylightSupplyClassification(domain.Daylighting.fD_RB),
                                SupplyFactor = domain.fC_TL_Vers,
                            };
                            // Example: Q_l_f 2000, p 10 and area 100 give 2000 / 10 / 100 × 1000 =
                            // 2000. The cast to int truncates any fraction.
                            area.FullOperationTime = (int)(domain.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValue / domain.fp / domain.fA * 1000);

                            area.Characteristics = new LightingCharacteristics()
                            {
                                LightingMaintenanceValue = domain.ResultsParameterLightingDomain.fE_m,
                                RatedElectricalEfficiency = domain.fp * domain.fA,
                                RatedElectricalEfficiencyCharacteristicValue = domain.fp / domain.ResultsParameterLightingDomain.fE_m * 100,
                                RatedElectricalEfficiencyPerArea = domain.fp,
                            };

                            // The entry is added before its window arrangement is set; since it is
                            // the same object, the later assignment shows in the list too.
                            currentArea = area;
                            lighting.Areas.Add(currentArea);

                            var hasFacadeWindow = false;
                            var hasRoofLight = false;

                            // Domes and sheds are roof lights. Any other fenestration counts as a
                            // facade window when its element's incline is above 60, otherwise as a
                            // roof light.
                            foreach (P0ConstructionElement element in domain.ConstructionElements)
                            {
                                foreach (P0FenestrationSystem fenestration in element.FenestrationSystems)
                                {
                                    if (fenestration is P0RoofLightDome)
                                    {
                                        hasRoofLight = true;
                                    }
                                    else if (fenestration is P0RoofLightShed)
                                    {
                                        hasRoofLight = true;
                                    }
                                    else if (element.fIncline > 60)
                                    {
                                        hasFacadeWindow = true;
                                    }
                                    else
                                    {
                                        hasRoofLight = true;
                                    }
                                }
                            }

                            // The two flags choose one of four labels, and "keine" is used when
                            // the domain has no fenestration.
                            if (hasFacadeWindow)
                            {
                                if (hasRoofLight)
                                {
                                    currentArea.Geometry.WindowArrangement = "Fassade, Oberlicht";
                                }
                                else
                                {
                                    currentArea.Geometry.WindowArrangement = "Fassade";
                                }
                            }
                            else
                            {
                                if (hasRoofLight)
                                {
                                    currentArea.Geometry.WindowArrangement = "Oberlicht";
                                }
                                else
                                {
                                    currentArea.Geometry.WindowArrangement = "keine";
                                }
                            }
                        }
                    }
                }
            }

            // Uses the summed p × area before its division by 1000 below. Example: lighting final
            // energy 30000 and sum 15000 give 2000.
            if (lighting.Characteristics.RatedElectricalEfficiency > 0)
            {
                lighting.FullOperatingTimeOfLighting = (int)(calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue / lighting.Characteristics.RatedElectricalEfficiency * 1000);
            }

            // With no serviced area both sums stay as they are, and
            // RatedElectricalEfficiencyPerArea keeps its default.
            if (lighting.EnergyBalance.TotalServicedArea > 0)
            {
                lighting.Characteristics.LightingMaintenanceValue = (lighting.Characteristics.LightingMaintenanceValue / lighting.EnergyBalance.TotalServicedArea);
            }
            if (lighting.EnergyBalance.TotalServicedArea > 0)
            {
                lighting.Characteristics.RatedElectricalEfficiencyPerArea = (lighting.Characteristics.RatedElectricalEfficiency / lighting.EnergyBalance.TotalServicedArea);
            }
            // Must come after the two uses of the raw sum above; moving it earlier would change
            // both results by a factor of 1000.
            lighting.Characteristics.RatedElectricalEfficiency = (lighting.Characteristics.RatedElectricalEfficiency / 1000.0f);

            MapLightingEnergyBalance();
        }

        private void MapLightingEnergyBalance()
        {
            // Requires reportProject.Building.Lighting to be set already, as MapLighting does just before
            // calling this.
            LightingEnergyBalance balance = reportProject.Building.Lighting.EnergyBalance;

            // Only the thermally conditioned net floor area is used.
            balance.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            // Overhead is final minus net energy, and no self-produced share is recorded. Example:
            // net 20000 and final 25000 give overhead 5000 and an expenditure number of 1.25.
            balance.EnergyAbsolute = new BaseEnergyForConditionedAreas()
                {
                    b = calculatedBuilding.NetEnergy.Lighting.fValue,
                    f = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                    OverheadOfSystem = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue - calculatedBuilding.NetEnergy.Lighting.fValue,
                    f_in = calculatedBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.Lighting.fValue,
                    f_self = 0,
                };

            // Only f_in is set; with zero net energy it is 0.
            balance.ExpenditureNumber = new BaseEnergyForConditionedAreas()
                {
                    f_in = (balance.EnergyAbsolute.b > 0) ? (balance.EnergyAbsolute.f_in / balance.EnergyAbsolute.b) : 0,
                };
        }

        private string GetDaylightSupplyClassification(float daylightFactor)
        {
            // Thresholds are inclusive: 6 or more, 4 or more, 2 or more, otherwise the last class.
            // Example: 4.5 falls in the middle class and exactly 6 in the first.
            if (daylightFactor >= 6)
            {
                return TorlaFen.AlveRelTemp.Supplement3.Daylight_Good;
            }
            if (daylightFactor >= 4)
            {
                return TorlaFen.AlveRelTemp.Supplement3.Daylight_Middle;
            }
            if (daylightFactor >= 2)
            {
                return TorlaFen.AlveRelTemp.Supplement3.Daylight_Low;
            }
            return TorlaFen.AlveRelTemp.Supplement3.Daylight_None;
        }
    }
}
