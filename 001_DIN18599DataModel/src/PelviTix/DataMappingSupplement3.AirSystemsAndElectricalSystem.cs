/*
 * Converts the results held in calculatedBuilding into the report model under
 * reportProject.Building, covering air-based cooling and heating, cooling generation and
 * distribution, moistening, PV, wind, CHP, the electricity balance, battery storage and district
 * network connections. Each Map method rebuilds the lists or objects it owns, so calling it again
 * replaces its earlier output instead of appending to it. Three methods share one HVACSystem in
 * CoolingSystem_AC, and each creates it only when it is still null. Most energies are divided by
 * area through the shared field inverseConditionedArea, while the ajAux helpers build DHW
 * generation entries, add stage results into an accumulator and turn accumulated stages into
 * ratios.
 */
using DIN18599DataModel;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P9Renewable;
using CyvaNo;
using System;
using System.Collections.Generic;
using System.Linq;

namespace PelviTix
{
    public partial class DataMappingSupplement3 : IDataMappingSupplement3
    {
		/// <summary>
		/// Builds one Distribution per air circuit, then one ControlAndEmission per emission of
		/// that circuit. The counter num numbers distributions, and item numbers emissions across
		/// all circuits without being reset for each circuit. For example, two circuits with two
		/// emissions each give distributions 1 and 2 and emissions 1 to 4.
		/// </summary>
		private void MapAirCoolingNonResidential()
		{
			if (this.reportProject.Building.CoolingSystem_AC == null)
			{
				this.reportProject.Building.CoolingSystem_AC = new HVACSystem();
			}
			HVACSystem hVACSystem = this.reportProject.Building.CoolingSystem_AC;
			int item = 1;
			int num = 1;
			// Only the non-residential lists are replaced here. The residential and cooling-water
			// lists on the same shared object keep whatever other methods put there.
			hVACSystem.ListControlAndEmissionNonRes = new List<ControlAndEmission>();
			hVACSystem.ListDistributionNonRes = new List<Distribution>();
			foreach (P7AirCircuit value in this.calculatedBuilding.CircuitAir.Values)
			{
				List<Distribution> listDistributionNonRes = hVACSystem.ListDistributionNonRes;
				Distribution distribution = new Distribution();
				distribution.Name = value.strName;
				distribution.Index = num++;
				distribution.Prefix = enumCodePrefix.VCd;
				distribution.SystemInfo = new SystemInfo
				{
					Description = value.strName
				};
				distribution.EnergyResults = new HVACEnergyResults
				{
					HeatLoss = value.ResultsEnergy.Annual.fQ_vh.d * inverseConditionedArea,
					ExpenditureNumber = value.ExpenditureNumbers.e_d.fe
				};
				// Only the first distribution component is read, cast with as. A circuit with no
				// distributions gets a null TechnicalCharacteristic.
				distribution.TechnicalCharacteristic = ((value.Distributions.Count <= 0) ? null : new TechnicalCharacteristic
				{
					OutdoorDuctSurface = (value.Distributions[0] as P7AirDistribution).fA_K_A
				});
				listDistributionNonRes.Add(distribution);
				foreach (P7EmissionComponent emission in value.Emissions)
				{
					// EnergyFrom links to the last list entry, which is the distribution added for
					// this circuit in the current pass. SupplyTo stays null when the zone ID does
					// not resolve. The expenditure number is (loss + need) / need, so a loss of 10
					// on a need of 100 gives 1.1. Because this is float arithmetic, a need of 0
					// gives Infinity, or NaN when the loss is also 0, and no exception is thrown.
					hVACSystem.ListControlAndEmissionNonRes.Add(new ControlAndEmission
					{
						Name = emission.strName,
						Prefix = enumCodePrefix.VCce,
						Index = item++,
						ObjectID = emission.strObjectID,
						SystemInfo = new SystemInfo
						{
							Description = emission.strName
						},
						Integration = new Integration
						{
							EnergyFrom = hVACSystem.ListDistributionNonRes.LastOrDefault().Link(),
							SupplyTo = ((this.reportProject.Building.GetZoneByID(emission.strIDLink) == null) ? null : this.reportProject.Building.GetZoneByID(emission.strIDLink).Link()),
							Contribution = emission.fContribution
						},
						EnergyResults = new HVACEnergyResults
						{
							HeatLoss = (emission.ResultsEnergyHeat.fQ_x.fValue * inverseConditionedArea),
							AuxiliaryEnergy = (emission.ResultsEnergyHeat.fQ_x_aux.fValue * inverseConditionedArea),
							ExpenditureNumber = (emission.ResultsEnergyHeat.fQ_x.fValue + emission.OperatingData.fQ_h_ac_b) / emission.OperatingData.fQ_h_ac_b
						}
					});
				}
			}
		}

		/// <summary>
		/// Mirrors MapAirCoolingNonResidential for residential heat-air circuits and writes the Res
		/// lists of the same shared system. It also carries auxiliary energy at the distribution
		/// level and the temperature difference of each emission. The same (loss + need) / need
		/// expenditure rule applies here, using fQ_rv_b as the need.
		/// </summary>
		private void MapAirHeatingResidential()
		{
			if (this.reportProject.Building.CoolingSystem_AC == null)
			{
				this.reportProject.Building.CoolingSystem_AC = new HVACSystem();
			}
			HVACSystem hVACSystem = this.reportProject.Building.CoolingSystem_AC;
			int item = 1;
			int num = 1;
			hVACSystem.ListControlAndEmissionRes = new List<ControlAndEmission>();
			hVACSystem.ListDistributionRes = new List<Distribution>();
			foreach (P6HeatAirCircuit value in this.calculatedBuilding.CircuitHeatAirRV.Values)
			{
				hVACSystem.ListDistributionRes.Add(new Distribution
				{
					Name = value.strName,
					Index = num++,
					Prefix = enumCodePrefix.RCd,
					SystemInfo = new SystemInfo
					{
						Description = value.strName
					},
					EnergyResults = new HVACEnergyResults
					{
						HeatLoss = value.ResultsEnergy.Annual.fQ_rv.d * inverseConditionedArea,
						AuxiliaryEnergy = value.ResultsEnergy.Annual.fQ_rv_aux.d_aux * inverseConditionedArea,
						ExpenditureNumber = value.ExpenditureNumbers.e_d.fe
					}
				});
				foreach (P6HeatAirEmissionComponent emission in value.Emissions)
				{
					hVACSystem.ListControlAndEmissionRes.Add(new ControlAndEmission
					{
						Name = emission.strName,
						Prefix = enumCodePrefix.RCce,
						Index = item++,
						ObjectID = emission.strObjectID,
						SystemInfo = new SystemInfo
						{
							Description = emission.strName
						},
						Integration = new Integration
						{
							EnergyFrom = hVACSystem.ListDistributionRes.LastOrDefault().Link(),
							SupplyTo = ((this.reportProject.Building.GetZoneByID(emission.strIDLink) == null) ? null : this.reportProject.Building.GetZoneByID(emission.strIDLink).Link()),
							Contribution = emission.fContribution
						},
						EnergyResults = new HVACEnergyResults
						{
							HeatLoss = (emission.ResultsEnergy.fQ_x.fValue * inverseConditionedArea),
							AuxiliaryEnergy = (emission.ResultsEnergy.fQ_x_aux.fValue * inverseConditionedArea),
							ExpenditureNumber = (emission.ResultsEnergy.fQ_x.fValue + emission.OperatingData.fQ_rv_b) / emission.OperatingData.fQ_rv_b,
							DifferenceInTemperature = emission.fDeltaTheta.fValue
						}
					});
				}
			}
		}

		/// <summary>
		/// Runs two passes. The first pass goes over the cooling generation units and adds a
		/// Generation for each, plus a Storage when the unit has one. The second pass goes over the
		/// cold-water AC circuits and adds a Distribution for each, followed by that circuit's
		/// emissions.
		/// </summary>
		private void MapCoolingGenerationAndDistribution()
		{
			if (this.reportProject.Building.CoolingSystem_AC == null)
			{
				this.reportProject.Building.CoolingSystem_AC = new HVACSystem();
			}
			HVACSystem hVACSystem = this.reportProject.Building.CoolingSystem_AC;
			int num = 1;
			int designationIndex = 1;
			int designationIndex2 = 1;
			hVACSystem.ListGeneration = new List<Generation>();
			hVACSystem.ListStorage = new List<Storage>();
			foreach (P7ColdGenerationUnit item in this.calculatedBuilding.UnitCooling.Values)
			{
				// The generator loss is fixed at 0 here, so TotalFinalEnergy equals the output and
				// FinalEnergyIn is output minus regenerative energy. For example, an output of 100
				// with 20 regenerative gives 80, a COP of 1.25 and an expenditure number of 0.8.
				// When that difference is 0.1 or less, both values are set to 0.
				int num2 = 0;
				// Only the first generator of the unit is mapped, and a unit with an empty
				// Generators list would fail at this index.
				P7ColdGeneratorComponent p7ColdGeneratorComponent = item.Generators[0] as P7ColdGeneratorComponent;
				hVACSystem.ListGeneration.Add(new Generation
				{
					Index = num++,
					Prefix = enumCodePrefix.CACg,
					ObjectID = p7ColdGeneratorComponent.strObjectID,
					SystemInfo = new SystemInfo
					{
						Description = p7ColdGeneratorComponent.strName
					},
					Integration = new Integration
					{
						IsPartOf = new Designation
						{
							Index = designationIndex,
							Prefix = enumCodePrefix.H,
							Name = item.strName
						},
						Contribution = 1f
					},
					BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy
					{
						GeneratorLoss = num2,
						EnergyOutput = item.ResultsEnergy.Annual.fQ_c_ac.outg * inverseConditionedArea,
						TotalFinalEnergy = ((item.ResultsEnergy.Annual.fQ_c_ac.outg + num2) * inverseConditionedArea),
						ProducedEnergy = item.ResultsEnergy.Annual.fQ_c_ac.reg * inverseConditionedArea,
						FinalEnergyIn = ((item.ResultsEnergy.Annual.fQ_c_ac.outg + num2 - item.ResultsEnergy.Annual.fQ_c_ac.reg) * inverseConditionedArea)
					},
					EnergyResults = new HVACEnergyResults
					{
						HeatLoss = (num2 * inverseConditionedArea),
						AuxiliaryEnergy = (item.ResultsEnergy.Annual.fQ_c_ac_aux.g_aux * inverseConditionedArea),
						COP = ((item.ResultsEnergy.Annual.fQ_c_ac.outg + num2 - item.ResultsEnergy.Annual.fQ_c_ac.reg > 0.1f) ? (item.ResultsEnergy.Annual.fQ_c_ac.outg / (item.ResultsEnergy.Annual.fQ_c_ac.outg + num2 - item.ResultsEnergy.Annual.fQ_c_ac.reg)) : 0f),
						ExpenditureNumber = ((item.ResultsEnergy.Annual.fQ_c_ac.outg + num2 - item.ResultsEnergy.Annual.fQ_c_ac.reg > 0.1f) ? (1f / (item.ResultsEnergy.Annual.fQ_c_ac.outg / (item.ResultsEnergy.Annual.fQ_c_ac.outg + num2 - item.ResultsEnergy.Annual.fQ_c_ac.reg))) : 0f)
					},
					TechnicalCharacteristic = new TechnicalCharacteristic
					{
						EnergyCarrier = ((p7ColdGeneratorComponent.strEnergySource != null) ? calculatedBuilding.GetEnergySource(p7ColdGeneratorComponent.strEnergySource)?.strName : null),
						Power = p7ColdGeneratorComponent.fQ_C_outg.fValue
					}
				});
				// A storage entry is written only when the unit's storage type is non-zero.
				if (item.enumCoolingStorageType != 0)
				{
					hVACSystem.ListStorage.Add(new Storage
					{
						Index = designationIndex2++,
						Prefix = enumCodePrefix.CACs,
						SystemInfo = new SystemInfo
						{
							Description = "Speicher von " + item.strName
						},
						Integration = new Integration
						{
							EnergyFrom = new Designation
							{
								Index = designationIndex,
								Prefix = enumCodePrefix.C,
								Name = item.strName
							}
						},
						EnergyResults = new HVACEnergyResults
						{
							HeatLoss = item.ResultsEnergy.Annual.fQ_c.s * inverseConditionedArea,
							AuxiliaryEnergy = item.ResultsEnergy.Annual.fQ_c_aux.s_aux * inverseConditionedArea,
							ExpenditureNumber = item.ExpenditureNumbers.e_s.fe
						}
					});
				}
				// This advances for every unit, so the designation numbers stay aligned with the
				// order of the cooling units whether or not a storage was added.
				designationIndex++;
			}
			// num3 numbers emissions across all circuits, and designationIndex3 numbers the
			// distributions.
			int num3 = 1;
			int designationIndex3 = 1;
			hVACSystem.ListDistribution = new List<Distribution>();
			hVACSystem.ListControlAndEmission = new List<ControlAndEmission>();
			foreach (P7ColdWaterForACCircuit value in this.calculatedBuilding.CircuitColdWaterAC.Values)
			{
				hVACSystem.ListDistribution.Add(new Distribution
				{
					Name = value.strName,
					Index = designationIndex3++,
					Prefix = enumCodePrefix.CACd,
					SystemInfo = new SystemInfo
					{
						Description = value.strName
					},
					EnergyResults = new HVACEnergyResults
					{
						HeatLoss = value.ResultsEnergy.Annual.fQ_c_rc.d * inverseConditionedArea,
						AuxiliaryEnergy = value.ResultsEnergy.Annual.fQ_c_rc_aux.d_aux * inverseConditionedArea,
						ExpenditureNumber = value.ExpenditureNumbers.e_d.fe
					},
					SuppliedAreaGeometry = GetCharacteristicGeometryOfMSR(new CharacteristicGeometry(), value.Geometry),
					TechnicalCharacteristic = new TechnicalCharacteristic
					{
						Network = new Network(),
						PumpPower = 0f
					},
					Specification = new Specification()
				});
				// This is the distribution just added. LoadHeatDistributionCharacteristcs fills it in after
				// creation, and it may replace Network.
				Distribution dis = hVACSystem.ListDistribution.LastOrDefault();
				LoadHeatDistributionCharacteristcs(value, dis);
				// LengthPerArea is the sum of connection, distribution and riser lengths divided
				// by the circuit's net floor area. For example, (50 + 120 + 30) / 400 gives 0.5,
				// and an area of 0 yields Infinity or NaN.
				if (dis.TechnicalCharacteristic.Network != null)
				{
					dis.TechnicalCharacteristic.LengthPerArea = ((dis.TechnicalCharacteristic.Network.Connection + dis.TechnicalCharacteristic.Network.Distribution + dis.TechnicalCharacteristic.Network.Risers) / value.Geometry.fA_NGF);
				}
				foreach (P7EmissionComponent emission in value.Emissions)
				{
					// The emission links back through dis, which was captured right after the add.
					// Here the zone goes into EnergyTo, whereas the air-based methods use
					// SupplyTo.
					hVACSystem.ListControlAndEmission.Add(new ControlAndEmission
					{
						Name = emission.strName,
						Prefix = enumCodePrefix.CACce,
						Index = num3++,
						ObjectID = emission.strObjectID,
						SystemInfo = new SystemInfo
						{
							Description = value.strName
						},
						Integration = new Integration
						{
							EnergyFrom = dis.Link(),
							EnergyTo = ((this.reportProject.Building.GetZoneByID(emission.strIDLink) == null) ? null : this.reportProject.Building.GetZoneByID(emission.strIDLink).Link()),
							Contribution = emission.fContribution
						},
						EnergyResults = new HVACEnergyResults
						{
							HeatLoss = (emission.ResultsEnergyCold.fQ_x.fValue * inverseConditionedArea),
							AuxiliaryEnergy = (emission.ResultsEnergyCold.fQ_x_aux.fValue * inverseConditionedArea)
						}
					});
				}
			}
		}

		/// <summary>
		/// Replaces the whole moistening system each time it is called. The serviced area is the
		/// sum of the net floor areas of zones whose Q_st_ac_b is positive. The results of every AC
		/// unit are then summed, unscaled by area, into EnergyAbsolute through ajAuxSetResultM.
		/// </summary>
		private void MapMoistenerSystem()
		{
			reportProject.Building.MoistenerSystem = new HVACSystem();
			reportProject.Building.MoistenerSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalanceAtBuildingLevel energyBalance = reportProject.Building.MoistenerSystem.EnergyBalance;
			energyBalance.EnergyAbsolute = new HVACEnergyForConditionedAreas();
			energyBalance.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			float num = 0f;
			foreach (P0Zone value in calculatedBuilding.Zones.Values)
			{
				if (value.NetEnergy.Q_st_ac_b.fValue > 0f)
				{
					num += value.Geometry.fA_NGF;
				}
			}
			energyBalance.TotalServicedArea = num;
			foreach (P7ACSystemUnit value2 in calculatedBuilding.UnitAC.Values)
			{
				ajAuxSetResultM(value2.ResultsEnergy.Annual.fQ_m_ac, energyBalance.EnergyAbsolute);
			}
		}

		/// <summary>
		/// Builds one entry per PV generator. The inclination is formatted with no decimals, so
		/// 30.4 becomes "30", and the orientation is the enum member name.
		/// </summary>
		private void MapPhotovoltaicFields()
		{
			if (reportProject.Building.ElectricalSystem == null)
			{
				reportProject.Building.ElectricalSystem = new ElectricalSystem();
			}
			reportProject.Building.ElectricalSystem.PhotovoltaicField = new List<PhotovoltaicField>();
			foreach (P9RenewableGeneratorPV pVGenerator in calculatedBuilding.UnitRenewable.GetPVGenerators())
			{
				reportProject.Building.ElectricalSystem.PhotovoltaicField.Add(new PhotovoltaicField
				{
					Description = pVGenerator.strName,
					Inclination = $"{pVGenerator.fIncline:f0}",
					Orientation = pVGenerator.enumOrientation.ToString(),
					PeakPower = pVGenerator.PPk,
					YieldsOfPlant = pVGenerator.Q_f_prod_PV.fValue
				});
			}
		}

		/// <summary>
		/// Both yield fields take the same production value, so all wind energy produced is counted
		/// as useful.
		/// </summary>
		private void MapMicroWindPower()
		{
			if (reportProject.Building.ElectricalSystem == null)
			{
				reportProject.Building.ElectricalSystem = new ElectricalSystem();
			}
			reportProject.Building.ElectricalSystem.MicroWindPower = new List<MicroWindPower>();
			foreach (P9RenewableGeneratorWind windGenerator in calculatedBuilding.UnitRenewable.GetWindGenerators())
			{
				reportProject.Building.ElectricalSystem.MicroWindPower.Add(new MicroWindPower
				{
					Description = windGenerator.strName,
					HubHeightOfWindTurbine = windGenerator.fHubHeight,
					RotorSurfaceOfWindTurbine = windGenerator.fA_Rotor,
					EnergyYields = new EnergyYields
					{
						Amount = windGenerator.Q_f_prod_WEA.fValue,
						UsefulCountableAmount = windGenerator.Q_f_prod_WEA.fValue
					}
				});
			}
		}

		/// <summary>
		/// Replaces the single CHPUnitInBuilding and fills it from each CHP generator found in the
		/// heating units. With several CHP generators, the one visited last overwrites the fields
		/// of the earlier ones.
		/// </summary>
		private void MapCHPUnit()
		{
			if (this.reportProject.Building.ElectricalSystem == null)
			{
				this.reportProject.Building.ElectricalSystem = new ElectricalSystem();
			}
			CHPUnitInBuilding cHPUnitInBuilding = this.reportProject.Building.ElectricalSystem.CHPUnitInBuilding = new CHPUnitInBuilding();
			foreach (P5HeatGenerationUnit value in this.calculatedBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent generator in value.Generators)
				{
					if (generator is P9CombinedHeatPowerGeneration)
					{
						P9CombinedHeatPowerGeneration p9CombinedHeatPowerGeneration = generator as P9CombinedHeatPowerGeneration;
						cHPUnitInBuilding.CHPShareInCombinedGeneration = p9CombinedHeatPowerGeneration.fGeneratorFractionHeating.fValue;
						cHPUnitInBuilding.ElectricalPowerOfCHP = p9CombinedHeatPowerGeneration.fP_el_CHP;
						cHPUnitInBuilding.TotalEfficiencyOfCHP = p9CombinedHeatPowerGeneration.fQ_h_outg_CHP_a;
						cHPUnitInBuilding.ThermalPowerOfCHP = p9CombinedHeatPowerGeneration.fP_th_CHP;
						cHPUnitInBuilding.TypeOfCHP = new TypesOfCHP();
						// FuelCell and OtherCHP come from single type matches. MicroCHP is OR-ed
						// over three types, so the engine and Stirling variants also set it.
						cHPUnitInBuilding.TypeOfCHP.FuelCell = (p9CombinedHeatPowerGeneration.enumCHPType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgCHPType.FuelCell);
						cHPUnitInBuilding.TypeOfCHP.MicroCHP = (p9CombinedHeatPowerGeneration.enumCHPType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgCHPType.MicroCHP);
						cHPUnitInBuilding.TypeOfCHP.MicroCHP |= (p9CombinedHeatPowerGeneration.enumCHPType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgCHPType.MicroCHP_Engine);
						cHPUnitInBuilding.TypeOfCHP.MicroCHP |= (p9CombinedHeatPowerGeneration.enumCHPType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgCHPType.MicroCHP_Stirling);
						cHPUnitInBuilding.TypeOfCHP.OtherCHP = (p9CombinedHeatPowerGeneration.enumCHPType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgCHPType.OtherCHP);
					}
				}
			}
		}

		/// <summary>
		/// ElectricalSystem is not created here, so it has to exist before this runs, for example
		/// from MapPhotovoltaicFields. The yields pair produced PV as the amount with consumed PV
		/// as the useful amount.
		/// </summary>
		private void MapElectricityBalance()
		{
			P9ResultsEnergyRenewable resultsEnergy = calculatedBuilding.UnitRenewable.ResultsEnergy;
			reportProject.Building.ElectricalSystem.Balance = new ElectricityBalance
			{
				Supply = new ElectricalEnergy
				{
					AnnualEnergy = new ElectricityValues
					{
						ProducedPV = resultsEnergy.Q_f_prod_PV.fValue,
						ConsumedPV = resultsEnergy.Q_f_use_PV.fValue,
						FromPublicGrid = resultsEnergy.Q_gridneed.fValue,
						StorageLoss = resultsEnergy.Q_batloss.fValue,
						ToPublicGrid = resultsEnergy.Q_feedin.fValue
					}
				},
				EnergyYields = new EnergyYields
				{
					Amount = resultsEnergy.Q_f_prod_PV.fValue,
					UsefulCountableAmount = resultsEnergy.Q_f_use_PV.fValue
				}
			};
		}

		/// <summary>
		/// With a battery, the system is created if needed and the efficiency and effective
		/// capacity are copied over.
		/// </summary>
		private void MapBatteryStorage()
		{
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
				// This branch dereferences ElectricalSystem without creating it, so it relies on
				// an earlier method having set it.
				reportProject.Building.ElectricalSystem.BatteryStorage = null;
			}
		}

		/// <summary>
		/// Rebuilds SystemIntegration from scratch. One heating connection is added for each
		/// district-heating generator, and one cooling connection for each compression chiller
		/// flagged as district cooling. Generators whose energy source lookup returns null are
		/// skipped, and two generators on the same source produce two entries.
		/// </summary>
		private void MapSystemIntegration()
		{
			reportProject.Building.SystemIntegration = new SystemIntegration();
			reportProject.Building.SystemIntegration.HeatingNetworkConnection = new List<NetworkConnectionCharacteristic>();
			foreach (P5HeatGenerationUnit value in calculatedBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent generator in value.Generators)
				{
					if (!(generator is P58HeatGeneratorDistrictComponent))
					{
						continue;
					}
					P58HeatGeneratorDistrictComponent p58HeatGeneratorDistrictComponent = generator as P58HeatGeneratorDistrictComponent;
					P1EnergySource energySource = calculatedBuilding.GetEnergySource(p58HeatGeneratorDistrictComponent.strEnergySource);
					if (energySource != null)
					{
						reportProject.Building.SystemIntegration.HeatingNetworkConnection.Add(new NetworkConnectionCharacteristic
						{
							NetworkOperator = energySource.strName,
							UtilityEnergy = new UtilityEnergy
							{
								CO2Equivalent = energySource.fCO2,
								PrimaryEnergyFactor = energySource.ff_p_notRenewable
							}
						});
					}
				}
			}
			foreach (P7ColdGenerationUnit value2 in calculatedBuilding.UnitCooling.Values)
			{
				// The typed foreach casts every generator of the unit to P7ColdGeneratorComponent
				// before the chiller type test.
				foreach (P7ColdGeneratorComponent generator2 in value2.Generators)
				{
					if (generator2 is P7ColdGeneratorComponentCompressionChiller && (generator2 as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
					{
						P1EnergySource energySource2 = calculatedBuilding.GetEnergySource(generator2.strEnergySource);
						if (energySource2 != null)
						{
							reportProject.Building.SystemIntegration.CoolingNetworkConnection.Add(new NetworkConnectionCharacteristic
							{
								NetworkOperator = energySource2.strName,
								UtilityEnergy = new UtilityEnergy
								{
									CO2Equivalent = energySource2.fCO2,
									PrimaryEnergyFactor = energySource2.ff_p_notRenewable
								}
							});
						}
					}
				}
			}
		}

		/// <summary>
		/// Builds a DHW Generation for the heat generator hwg inside unit dw. The output always
		/// comes from hwg. When dwLinked is given, loss and produced energy come from it instead.
		/// Unlike the cooling generation above, none of these values is scaled by area.
		/// </summary>
		private Generation ajAuxGetGeneration(int generationIndex, int designationIndex, P8DHWGenerationUnit dw, P58HeatGeneratorComponent hwg, P8DHWGeneratorLinkedToHeating dwLinked = null)
		{
			float num = hwg.fQ_outg_w_g.fValue;
			float num2 = hwg.ResultsEnergy.fQ_x.fValue;
			if (dwLinked != null)
			{
				num2 = dwLinked.ResultsEnergy.fQ_x.fValue;
			}
			float num3 = hwg.ResultsEnergy.fQ_x_prod.fValue;
			if (dwLinked != null)
			{
				num3 = dwLinked.ResultsEnergy.fQ_x_prod.fValue;
			}
			Generation generation = new Generation();
			generation.Name = hwg.strName;
			generation.Index = generationIndex;
			generation.Prefix = enumCodePrefix.Wg;
			generation.ObjectID = hwg.strObjectID;
			generation.SystemInfo = new SystemInfo
			{
				Description = hwg.strName
			};
			generation.Integration = new Integration
			{
				IsPartOf = new Designation
				{
					Index = designationIndex,
					Prefix = enumCodePrefix.W,
					Name = dw.strName
				},
				Contribution = hwg.fGeneratorFractionDHW.fValue
			};
			// Final energy in is output plus loss minus produced energy. For example, 1000 + 200 -
			// 300 gives 900, a COP of 1000 / 900 ≈ 1.11 and an expenditure number of 0.9.
			generation.BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy
			{
				GeneratorLoss = num2,
				EnergyOutput = num,
				TotalFinalEnergy = (num + num2),
				ProducedEnergy = num3,
				FinalEnergyIn = (num + num2 - num3)
			};
			generation.EnergyResults = new HVACEnergyResults
			{
				HeatLoss = num2,
				AuxiliaryEnergy = hwg.ResultsEnergy.fQ_x_aux.fValue,
				COP = ((num + num2 - num3 > 0f) ? (num / (num + num2 - num3)) : 0f),
				ExpenditureNumber = ((num + num2 - num3 > 0f) ? (1f / (num / (num + num2 - num3))) : 0f)
			};
			generation.TechnicalCharacteristic = new TechnicalCharacteristic
			{
				CombinedGenerationRLT = GenerationUnitDHWrelevant(dw),
				CombinedGenerationCooling = GenerationUnitSystemRelevant(dw),
				CombinedGenerationHeating = GenerationUnitAvailable(dw),
				EnergyCarrier = ((calculatedBuilding.GetEnergySource(hwg.strEnergySource) != null) ? calculatedBuilding.GetEnergySource(hwg.strEnergySource).strName : null),
				Power = hwg.fQdot_N,
				CollectorArea = ((hwg is P58HeatGeneratorSolarComponent) ? (hwg as P58HeatGeneratorSolarComponent).fA_c : 0f)
			};
			// The specification is present only when a Generator object exists, and its date is
			// the ToString of the age value.
			generation.Specification = ((hwg.Generator != null) ? new Specification
			{
				ConstructionDate = hwg.Generator.sGeneratorAge.ToString()
			} : null);
			generation.SuppliedAreaGeometry = GetCharacteristicGeometryOfMSR(new CharacteristicGeometry(), dw.Geometry);
			return generation;
		}

		/// <summary>
		/// Adds one heating or DHW result into the accumulator cp, so cp has to start at zero and
		/// receive one call per unit. Total final energy is external input plus own production. All
		/// production is booked as self-used, and nothing is added to exports.
		/// </summary>
		private void ajAuxSetResultL(P58ResultsEnergy h, HVACEnergyForConditionedAreas cp)
		{
			cp.b += h.b;
			cp.ce += h.ce;
			cp.d += h.d;
			cp.s += h.s;
			cp.g += h.g;
			cp.outg += h.outg;
			cp.f += h.f_in + h.f_prod;
			cp.f_in += h.f_in;
			cp.f_prod += h.f_prod;
			cp.f_self += h.f_prod;
			cp.f_out += 0f;
		}

		/// <summary>
		/// This is the cooling variant, where regenerative energy stands in for production and
		/// self-use. The generation stage g is left untouched.
		/// </summary>
		private void ajAuxSetResultC(P7ResultsEnergyC h, HVACEnergyForConditionedAreas cp)
		{
			cp.b += h.b;
			cp.ce += h.ce;
			cp.d += h.d;
			cp.s += h.s;
			cp.outg += h.outg;
			cp.f += h.f + h.reg;
			cp.f_in += h.f;
			cp.f_prod += h.reg;
			cp.f_self += h.reg;
			cp.f_out += 0f;
		}

		/// <summary>
		/// This is the moistening variant, which has no storage, no production and no export. Both
		/// f and f_in take the same final energy.
		/// </summary>
		private void ajAuxSetResultM(P7ResultsEnergyM h, HVACEnergyForConditionedAreas cp)
		{
			cp.b += h.b;
			cp.ce += h.ce;
			cp.d += h.d;
			cp.s += 0f;
			cp.outg += h.outg;
			cp.f += h.f;
			cp.f_in += h.f;
			cp.f_prod += 0f;
			cp.f_self += 0f;
			cp.f_out += 0f;
		}

		/// <summary>
		/// Only four fields are updated here, and outg takes the single fValue of the result.
		/// </summary>
		private void ajAuxSetResultV(P7ResultsEnergyV h, HVACEnergyForConditionedAreas cp)
		{
			cp.b += h.b;
			cp.ce += h.ce;
			cp.d += h.d;
			cp.outg += h.fValue;
		}

		/// <summary>
		/// Each stage ratio divides the cumulative energy up to that stage by the total up to the
		/// previous stage. For example, b=100, ce=10, d=20, s=5 gives ce=1.1, d=130/110≈1.18 and
		/// s=135/130≈1.04. If h and hp were the same object, hp.ce would already be a ratio when
		/// the next line reads h.ce. The g, f_in and f_prod values are divided by hp.outg, which is
		/// itself never changed here.
		/// </summary>
		private void ajAuxNormResults(HVACEnergyForConditionedAreas h, HVACEnergyForConditionedAreas hp)
		{
			// The stage ratios read their energies from h, so values already turned into ratios
			// are not reused. Only hp is converted, in place.
			hp.ce = ajAuxSetNorm((float)(h.b + h.ce), (float)h.b);
			hp.d = ajAuxSetNorm((float)(h.b + h.ce + h.d), (float)(h.b + h.ce));
			hp.s = ajAuxSetNorm((float)(h.b + h.ce + h.d + h.s), (float)(h.b + h.ce + h.d));
			hp.g = ajAuxSetNorm(hp.f, hp.outg);
			hp.f_in = ajAuxSetNorm(hp.f_in, hp.outg);
			hp.f_prod = ajAuxSetNorm(hp.f_prod, hp.outg);
		}

		/// <summary>
		/// Returns a / b only when b exceeds 0.001, so a zero, tiny or negative denominator yields
		/// 0 instead of Infinity. For example, (5, 0.0005) gives 0.
		/// </summary>
		private static float ajAuxSetNorm(float a, float b)
		{
			if (b > 0.001f)
			{
				return a / b;
			}
			return 0f;
		}
	}
}
