/*
 * Maps computed building results into the heating-by-air-conditioning and cooling HVAC sections of
 * bBuilding, each Create method filling one FenreRia.HVACSystem (HeatingSystemAC, CoolingSystem or
 * CoolingSystemAC). Some methods write only a building-level energy balance; the others build
 * lists of generation, storage, distribution and control/emission entries. Energy values from the
 * result objects are multiplied by fNormiertAuf before they are stored. Each emission entry links
 * to the distribution added just before it and to a zone found through GetZoneByID. Call order
 * matters: the methods that start with a new HVACSystem discard whatever an earlier call placed in
 * that slot.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace GarvoZa
{
	public partial class Supplement3DataMapping : IGarvoZa
	{
		/// <summary>
		/// Starts a new HeatingSystemAC and fills only its EnergyBalanceWaterForACRes. The serviced
		/// area adds up residential zones heated by the AC system; for example, residential
		/// AC-heated zones of 120 and 80 plus a non-residential zone of 50 give TotalServicedArea
		/// 200. Each heating unit's annual fQ_rv is passed into the same EnergyAbsolute object.
		/// </summary>
		private void CreateHeatingSystemAC()
		{
			// Assigning a new system here discards any lists set earlier, so the three
			// HeatingSystemAC methods below must run after this one; they read the system without
			// a null check.
			bBuilding.HeatingSystemAC = new FenreRia.HVACSystem();
			FenreRia.HVACEnergyBalanceAtBuildingLevel HVACEnergyBalance = bBuilding.HeatingSystemAC.EnergyBalanceWaterForACRes = new FenreRia.HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalance.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
			// The total covers all thermally conditioned net floor area, whichever zones the
			// system serves.
			HVACEnergyBalance.TotalConditionedArea = bBuildingResults.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			float fServicedArea = 0;
			foreach (var bZone in bBuildingResults.Zones.Values)
			{
				// Both conditions must hold, so a non-residential zone never counts here, even
				// when it is AC-heated.
				if (!bZone.ResultsParameterZone.bIsNonResidentialZone && bZone.ResultsParameterZone.IsHeatedByACSystem)
					fServicedArea += bZone.Geometry.fA_NGF;
			}
			HVACEnergyBalance.TotalServicedArea = fServicedArea;
			// Every heating unit is mapped, with no filter on whether it serves an AC-heated zone.
			foreach (var item in bBuildingResults.UnitHeating.Values)
			{
				MapEnergyForConditionedAreas(item.ResultsEnergy.Annual.fQ_rv, HVACEnergyBalance.EnergyAbsolute);
			}
		}

		/// <summary>
		/// Besonderheit: Start-Objektnummer bei dieser Distribution ist immer Eins !!!
		/// </summary>
		private void CreateHeatingSystemACNonResidential()
		{
			// No null check: a NullReferenceException follows if CreateHeatingSystemAC has not run
			// first.
			FenreRia.HVACSystem HVACSystem = bBuilding.HeatingSystemAC;
			// The two counters are independent and neither restarts per circuit. Two air circuits
			// with 2 and 3 emissions get distribution indexes 1 and 2 and emission indexes 1 to 5.
			int iControlAndEmissionObjectID = 1;
			int iDistributionObjectID = 1;
			HVACSystem.ListDistributionNonRes = new List<FenreRia.Distribution>();
			HVACSystem.ListControlAndEmissionNonRes = new List<FenreRia.ControlAndEmission>();
			// Walks the non-residential air circuits and adds one distribution per circuit, then
			// that circuit's emission components.
			foreach (var bCircuitAir in bBuildingResults.CircuitAir.Values)
			{
				// OutdoorDuctSurface is read from the first entry of Distributions only. When the
				// circuit has no distributions, TechnicalCharacteristic stays null.
				HVACSystem.ListDistributionNonRes.Add(new FenreRia.Distribution()
				{
					Name = bCircuitAir.strName,
					Index = iDistributionObjectID++,
					Prefix = FenreRia.enumCodePrefix.VHd,
					SystemInfo = new FenreRia.SystemInfo()
					{
						Description = bCircuitAir.strName
					},
					EnergyResults = new FenreRia.HVACEnergyResults()
					{
						HeatLoss = bCircuitAir.ResultsEnergy.Annual.fQ_vh.d * fNormiertAuf,
						ExpenditureNumber = bCircuitAir.ExpenditureNumbers.e_d.fe
					},
					TechnicalCharacteristic = (bCircuitAir.Distributions.Count > 0) ? new FenreRia.TechnicalCharacteristic()
					{
						OutdoorDuctSurface = (bCircuitAir.Distributions[0] as DIN18599DataModel.P7Cooling.P7AirDistribution).fA_K_A
					} : null
				});
				// At this point LastOrDefault on the distribution list returns the entry just
				// added for this circuit, so each emission links to its own circuit.
				foreach (var bEmissionComponent in bCircuitAir.Emissions)
				{
					// ExpenditureNumber is (loss + demand) / demand from unscaled values, for
					// example loss 50 and fQ_h_ac_b 1000 give 1.05. SupplyTo is null when no zone
					// matches strIDLink.
					HVACSystem.ListControlAndEmissionNonRes.Add(new FenreRia.ControlAndEmission()
					{
						Name = bEmissionComponent.strName,
						Prefix = FenreRia.enumCodePrefix.Vhce,
						Index = iControlAndEmissionObjectID++,
						objectID = bEmissionComponent.strObjectID,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bEmissionComponent.strName
						},
						Integration = new FenreRia.Integration()
						{
							EnergyFrom = HVACSystem.ListDistributionNonRes.LastOrDefault().Link(),
							SupplyTo = bBuilding.GetZoneByID(bEmissionComponent.strIDLink) != null ? bBuilding.GetZoneByID(bEmissionComponent.strIDLink).Link() : null,
							Contribution = bEmissionComponent.fContribution
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bEmissionComponent.ResultsEnergyHeat.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bEmissionComponent.ResultsEnergyHeat.fQ_x_aux.fValue * fNormiertAuf,
							ExpenditureNumber = (bEmissionComponent.ResultsEnergyHeat.fQ_x.fValue + bEmissionComponent.OperatingData.fQ_h_ac_b) / bEmissionComponent.OperatingData.fQ_h_ac_b
						}
					});
				}
			}
		}

		/// <summary>
		/// Besonderheit: Start-Objektnummer bei dieser Distribution ist immer Eins !!!
		/// </summary>
		private void CreateHeatingSystemACResidential()
		{
			// Like the non-residential variant, this reads HeatingSystemAC without a null check,
			// so CreateHeatingSystemAC must have run first.
			FenreRia.HVACSystem HVACSystem = bBuilding.HeatingSystemAC;
			int iControlAndEmissionObjectID = 1;
			int iDistributionObjectID = 1;
			// Fills the separate residential lists, leaving the non-residential lists untouched.
			HVACSystem.ListDistributionRes = new List<FenreRia.Distribution>();
			HVACSystem.ListControlAndEmissionRes = new List<FenreRia.ControlAndEmission>();
			// Uses the residential air circuits with the RV prefixes. Unlike the non-residential
			// path, a distribution here also carries auxiliary energy, and no
			// TechnicalCharacteristic is set.
			foreach (var bCircuitAir in bBuildingResults.CircuitHeatAirRV.Values)
			{
				HVACSystem.ListDistributionRes.Add(new FenreRia.Distribution()
				{
					Name = bCircuitAir.strName,
					Index = iDistributionObjectID++,
					Prefix = FenreRia.enumCodePrefix.RVd,
					SystemInfo = new FenreRia.SystemInfo()
					{
						Description = bCircuitAir.strName
					},
					EnergyResults = new FenreRia.HVACEnergyResults()
					{
						HeatLoss = bCircuitAir.ResultsEnergy.Annual.fQ_rv.d * fNormiertAuf,
						AuxiliaryEnergy = bCircuitAir.ResultsEnergy.Annual.fQ_rv_aux.d_aux * fNormiertAuf,
						ExpenditureNumber = bCircuitAir.ExpenditureNumbers.e_d.fe
					}
				});
				// Emission indexes run on across all residential circuits, while EnergyFrom points
				// to the distribution added just above.
				foreach (var bEmissionComponent in bCircuitAir.Emissions)
				{
					// ExpenditureNumber divides (fQ_x + fQ_rv_b) by fQ_rv_b, for example 30 over
					// 600 gives 1.05. DifferenceInTemperature is copied unscaled.
					HVACSystem.ListControlAndEmissionRes.Add(new FenreRia.ControlAndEmission()
					{
						Name = bEmissionComponent.strName,
						Prefix = FenreRia.enumCodePrefix.RVce,
						Index = iControlAndEmissionObjectID++,
						objectID = bEmissionComponent.strObjectID,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bEmissionComponent.strName
						},
						Integration = new FenreRia.Integration()
						{
							EnergyFrom = HVACSystem.ListDistributionRes.LastOrDefault().Link(),
							SupplyTo = bBuilding.GetZoneByID(bEmissionComponent.strIDLink) != null ? bBuilding.GetZoneByID(bEmissionComponent.strIDLink).Link() : null,
							Contribution = bEmissionComponent.fContribution
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bEmissionComponent.ResultsEnergy.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bEmissionComponent.ResultsEnergy.fQ_x_aux.fValue * fNormiertAuf,
							ExpenditureNumber = (bEmissionComponent.ResultsEnergy.fQ_x.fValue + bEmissionComponent.OperatingData.fQ_rv_b) / bEmissionComponent.OperatingData.fQ_rv_b,
							DifferenceInTemperature = bEmissionComponent.fDeltaTheta.fValue
						}
					});
				}
			}

		}

		/// <summary>
		/// Besonderheit: Start-Objektnummer bei dieser Distribution ist immer Eins !!!
		/// </summary>
		private void CreateHeatingSystemACWater()
		{
			// Reads HeatingSystemAC without a null check and replaces its generation, storage,
			// distribution and control/emission lists for the water-side heating.
			FenreRia.HVACSystem HVACSystem = bBuilding.HeatingSystemAC;
			int iGenerationObjectID = 1;
			// Unit numbering advances only for units that pass the demand check below. With units
			// A (no demand), B and C, B gets 1 and C gets 2.
			int iGenerationUnitObjectID = 1;
			HVACSystem.ListGeneration = new List<FenreRia.Generation>();
			HVACSystem.ListStorage = new List<FenreRia.Storage>();
			foreach (var bGenerationUnit in bBuildingResults.UnitHeating.Values)
			{
				// Skips units whose combined fQ_h_ac.b and fQ_rv.b is below 0.0001. Such a unit
				// adds no generator or storage and takes no unit index.
				if (bGenerationUnit.ResultsEnergy.Annual.fQ_h_ac.b + bGenerationUnit.ResultsEnergy.Annual.fQ_rv.b < 0.0001f)
				{
					continue;
				}
				foreach (var bGenerator in bGenerationUnit.Generators)
				{
					// FinalEnergyIn is output + loss − produced. COP is output / FinalEnergyIn
					// when that sum exceeds 0.1, otherwise 0, and ExpenditureNumber is its
					// reciprocal. For example, output 1000, loss 200 and produced 400 give
					// FinalEnergyIn 800, COP 1.25 and ExpenditureNumber 0.8. Both ratios use
					// unscaled values, so fNormiertAuf does not affect them.
					HVACSystem.ListGeneration.Add(new FenreRia.Generation()
					{
						Index = iGenerationObjectID++,
						Prefix = FenreRia.enumCodePrefix.HACg,
						objectID = bGenerator.strObjectID,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bGenerator.strName
						},
						Integration = new FenreRia.Integration()
						{
							IsPartOf = new FenreRia.Designation()
							{
								Index = iGenerationUnitObjectID,
								Prefix = FenreRia.enumCodePrefix.H,
								Name = bGenerationUnit.strName
							},
							Contribution = bGenerator.fGeneratorFractionHeating.fValue
						},
						BalancingOfGeneratedEnergy = new FenreRia.BalancingOfGeneratedEnergy()
						{
							GeneratorLoss = bGenerator.ResultsEnergy.fQ_x.fValue * fNormiertAuf,
							EnergyOutput = bGenerator.fQ_outg_h_g.fValue * fNormiertAuf,
							TotalFinalEnergy = (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue) * fNormiertAuf,
							ProducedEnergy = bGenerator.ResultsEnergy.fQ_x_prod.fValue * fNormiertAuf,
							FinalEnergyIn = (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue - bGenerator.ResultsEnergy.fQ_x_prod.fValue) * fNormiertAuf
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bGenerator.ResultsEnergy.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bGenerator.ResultsEnergy.fQ_x_aux.fValue * fNormiertAuf,
							COP = (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue - bGenerator.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? bGenerator.fQ_outg_h_g.fValue / (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue - bGenerator.ResultsEnergy.fQ_x_prod.fValue) : 0,
							ExpenditureNumber = (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue - bGenerator.ResultsEnergy.fQ_x_prod.fValue) > 0.1f ? 1 / (bGenerator.fQ_outg_h_g.fValue / (bGenerator.fQ_outg_h_g.fValue + bGenerator.ResultsEnergy.fQ_x.fValue - bGenerator.ResultsEnergy.fQ_x_prod.fValue)) : 0
						},
						TechnicalCharacteristic = new FenreRia.TechnicalCharacteristic()
						{
							CombinedGenerationDHW = GetCombinedGenerationDHW(bGenerationUnit),
							CombinedGenerationCooling = GetCombinedGenerationCooling(bGenerationUnit),
							CombinedGenerationHeating = GetCombinedGenerationHeating(bGenerationUnit),
							EnergyCarrier = ConvertDIN18599EnergySourceToTypeOfEnergy(bGenerator.strEnergySource),
							Power = bGenerator.fQdot_N,
							CollectorArea = bGenerator is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent ? (bGenerator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fA_c : 0,
						}
					});
				}
				// Storage numbering restarts at 1 for every unit, so Index values repeat across
				// units and only IsPartOf tells them apart. All storages of one unit share the
				// unit-level e_s expenditure number, and StorageVolume adds fV_s and fV_s_sol.
				int iStorageObjectID = 1;
				foreach (var bStorage in bGenerationUnit.Storage)
				{
					HVACSystem.ListStorage.Add(new FenreRia.Storage()
					{
						Name = bStorage.strName,
						Index = iStorageObjectID++,
						Prefix = FenreRia.enumCodePrefix.HACs,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bStorage.strName
						},
						Integration = new FenreRia.Integration()
						{
							IsPartOf = new FenreRia.Designation()
							{
								Index = iGenerationUnitObjectID,
								Prefix = FenreRia.enumCodePrefix.H,
								Name = bGenerationUnit.strName
							}
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bStorage.ResultsEnergy.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bStorage.ResultsEnergy.fQ_x_aux.fValue * fNormiertAuf,
							ExpenditureNumber = bGenerationUnit.ExpenditureNumbers.e_s.fe
						},
						TechnicalCharacteristic = new FenreRia.TechnicalCharacteristic()
						{
							StorageVolume = bStorage.fV_s + bStorage.fV_s_sol,
							NumberOfStorages = bStorage.sn_s,
							PumpPower = bStorage.fP_Pumpe
						},
						Specification = new FenreRia.Specification()
						{
							LocationOfComponent = ConvertDIN18599AmbientToTypeOfRoom(bStorage.AmbientTemperature.enumAmbientType),
							ConstructionDate = bStorage.Storage.sAgeStorage.ToString(),
						}
					});
				}
				// Incremented after both the generator loop and the storage loop, so the
				// generators and storages of one unit share the same IsPartOf index.
				iGenerationUnitObjectID++;
			}

			// Fresh counters for the water circuits, independent of the generation and storage
			// numbering above.
			int iControlAndEmissionObjectIDWithDistribution = 1;
			int iDistributionObjectIDWithDistribution = 1;
			HVACSystem.ListDistribution = new List<FenreRia.Distribution>();
			HVACSystem.ListControlAndEmission = new List<FenreRia.ControlAndEmission>();
			foreach (var bCircuitWater in bBuildingResults.CircuitHeatWaterAC.Values)
			{
				// Network starts empty and PumpPower at 0. The entry is then handed to
				// MapTechnicalCharacteristicDHW.
				HVACSystem.ListDistribution.Add(new FenreRia.Distribution()
				{
					Name = bCircuitWater.strName,
					Index = iDistributionObjectIDWithDistribution++,
					Prefix = FenreRia.enumCodePrefix.HACd,
					SystemInfo = new FenreRia.SystemInfo()
					{
						Description = bCircuitWater.strName
					},
					EnergyResults = new FenreRia.HVACEnergyResults()
					{
						HeatLoss = bCircuitWater.ResultsEnergy.Annual.fQ_rv.d * fNormiertAuf,
						AuxiliaryEnergy = bCircuitWater.ResultsEnergy.Annual.fQ_rv_aux.d_aux * fNormiertAuf,
						ExpenditureNumber = bCircuitWater.ExpenditureNumbers.e_d.fe
					},
					SuppliedAreaGeometry = ConvertGeometry(new FenreRia.CharacteristicGeometry(), bCircuitWater.Geometry),
					TechnicalCharacteristic = new FenreRia.TechnicalCharacteristic()
					{
						Network = new FenreRia.Network(),
						PumpPower = 0
					}
				});
				var bDistribution = HVACSystem.ListDistribution.LastOrDefault();
				// Specification is created before the helper call, whereas the cooling path fills
				// it in the initializer with circuit temperatures.
				bDistribution.Specification = new FenreRia.Specification();
				MapTechnicalCharacteristicDHW(bCircuitWater, bDistribution);
				// Total pipe length per net floor area: connection 100, distribution 300 and
				// risers 50 over an area of 900 give 0.5. Unlike the cooling path, this line does
				// not check Network for null.
				bDistribution.TechnicalCharacteristic.LengthPerArea = (bDistribution.TechnicalCharacteristic.Network.Connection + bDistribution.TechnicalCharacteristic.Network.Distribution + bDistribution.TechnicalCharacteristic.Network.Risers) / bCircuitWater.Geometry.fA_NGF;
				// These emission entries carry heat loss and auxiliary energy but no expenditure
				// number.
				foreach (var bEmissionComponent in bCircuitWater.Emissions)
				{
					HVACSystem.ListControlAndEmission.Add(new FenreRia.ControlAndEmission()
					{
						Name = bEmissionComponent.strName,
						Prefix = FenreRia.enumCodePrefix.HACce,
						Index = iControlAndEmissionObjectIDWithDistribution++,
						objectID = bEmissionComponent.strObjectID,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bEmissionComponent.strName
						},
						Integration = new FenreRia.Integration()
						{
							EnergyFrom = HVACSystem.ListDistribution.LastOrDefault().Link(),
							SupplyTo = bBuilding.GetZoneByID(bEmissionComponent.strIDLink) != null ? bBuilding.GetZoneByID(bEmissionComponent.strIDLink).Link() : null,
							Contribution = bEmissionComponent.fContribution
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bEmissionComponent.ResultsEnergy.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bEmissionComponent.ResultsEnergy.fQ_x_aux.fValue * fNormiertAuf
						}
					});
				}
			}
		}

		/// <summary>
		/// Starts a new CoolingSystem and fills its building-level EnergyBalance. It counts both
		/// the area and the number of zones cooled by a static system, then passes each cooling
		/// unit's annual fQ_c into the same EnergyAbsolute object.
		/// </summary>
		private void CreateCoolingSystem()
		{
			bBuilding.CoolingSystem = new FenreRia.HVACSystem();
			FenreRia.HVACEnergyBalanceAtBuildingLevel HVACEnergyBalance = bBuilding.CoolingSystem.EnergyBalance = new FenreRia.HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalance.TotalConditionedArea = bBuildingResults.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			HVACEnergyBalance.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
			float fServicedArea = 0;
			int iNumberOfServicedZones = 0;
			foreach (var bZone in bBuildingResults.Zones.Values)
			{
				if (bZone.ResultsParameterZone.IsCooledByStaticSystem)
				{
					fServicedArea += bZone.Geometry.fA_NGF;
					iNumberOfServicedZones++;
				}
			}
			HVACEnergyBalance.TotalServicedArea = fServicedArea;
			HVACEnergyBalance.NumberOfServicedZones = iNumberOfServicedZones;
			foreach (var item in bBuildingResults.UnitCooling.Values)
			{
				MapEnergyForConditionedAreas(item.ResultsEnergy.Annual.fQ_c, HVACEnergyBalance.EnergyAbsolute);
			}
		}

		/// <summary>
		/// Creates CoolingSystem only if it is missing, so this may run before or after
		/// CreateCoolingSystem. If CreateCoolingSystem runs afterwards, it replaces the lists built
		/// here.
		/// </summary>
		private void CreateCoolingSystemNonResidential()
		{
			FenreRia.HVACSystem HVACSystem = bBuilding.CoolingSystem;
			if (HVACSystem == null)
			{
				HVACSystem = bBuilding.CoolingSystem = new FenreRia.HVACSystem();
			}
			int iGenerationObjectID = 1;
			int iGenerationUnitObjectID = 1;
			int iStorageObjectID = 1;
			HVACSystem.ListGeneration = new List<FenreRia.Generation>();
			HVACSystem.ListStorage = new List<FenreRia.Storage>();
			// Unlike the heating water path, cooling units are not skipped for zero demand, so
			// every unit advances the unit index.
			foreach (var bGenerationUnit in bBuildingResults.UnitCooling.Values)
			{
				foreach (var bGenerator in bGenerationUnit.Generators)
				{
					// The generator loss is fixed at 0, so HeatLoss is 0, TotalFinalEnergy equals
					// the scaled outg and FinalEnergyIn is outg − reg. These balances come from
					// the unit, not the generator, so every generator of a unit gets the same
					// values. For example, outg 1000 and reg 200 give FinalEnergyIn 800 and COP
					// 1.25 for each generator.
					int fGeneratorLoss = 0;
					HVACSystem.ListGeneration.Add(new FenreRia.Generation()
					{
						Index = iGenerationObjectID++,
						Prefix = FenreRia.enumCodePrefix.Cg,
						objectID = bGenerator.strObjectID,
						Name = bGenerator.strName,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bGenerator.strName
						}
					});
					// The entry is completed step by step; LastOrDefault returns the generation
					// added just above.
					HVACSystem.ListGeneration.LastOrDefault().Integration = new FenreRia.Integration()
					{
						IsPartOf = new FenreRia.Designation()
						{
							Index = iGenerationUnitObjectID,
							Prefix = FenreRia.enumCodePrefix.C,
							Name = bGenerationUnit.strName
						},
						Contribution = 1
					};
					HVACSystem.ListGeneration.LastOrDefault().BalancingOfGeneratedEnergy = new FenreRia.BalancingOfGeneratedEnergy()
					{
						GeneratorLoss = fGeneratorLoss,
						EnergyOutput = bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg * fNormiertAuf,
						TotalFinalEnergy = (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss) * fNormiertAuf,
						ProducedEnergy = bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg * fNormiertAuf,
						FinalEnergyIn = (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss - bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) * fNormiertAuf
					};
					// Only AuxiliaryEnergy is per generator; COP and ExpenditureNumber repeat the
					// unit-level ratio with the same 0.1 guard as the heating path.
					HVACSystem.ListGeneration.LastOrDefault().EnergyResults = new FenreRia.HVACEnergyResults()
					{
						HeatLoss = fGeneratorLoss,
						AuxiliaryEnergy = bGenerator.Q_aux_C_f_therm.fValue * fNormiertAuf,
						COP = (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss - bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg / (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss - bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) : 0,
						ExpenditureNumber = (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss - bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg) > 0.1f ? 1 / (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg / (bGenerationUnit.ResultsEnergy.Annual.fQ_c.outg + fGeneratorLoss - bGenerationUnit.ResultsEnergy.Annual.fQ_c.reg)) : 0
					};
					// EnergyCarrier is null when strEnergySource is null or GetEnergySource
					// returns null. Power is the unit's maximum cooling output, shared by all its
					// generators.
					HVACSystem.ListGeneration.LastOrDefault().TechnicalCharacteristic = new FenreRia.TechnicalCharacteristic()
					{
						EnergyCarrier = bGenerator.strEnergySource != null ? bBuildingResults.GetEnergySource(bGenerator.strEnergySource)?.strName : null,
						Power = bGenerationUnit.OperatingData.fQdot_c_x_max,
					};
					// Without a Generator, TypeOfRecooling keeps its default and Specification is
					// null.
					if (bGenerator.Generator != null)
						HVACSystem.ListGeneration.LastOrDefault().TechnicalCharacteristic.TypeOfRecooling = ConvertRecoolingToTypeOfRecooling(bGenerator.Generator.enumRecooling);
					HVACSystem.ListGeneration.LastOrDefault().Specification = !(bGenerator.Generator != null) ? null : new FenreRia.Specification()
					{
						ConstructionDate = bGenerator.Generator.sGeneratorAge.ToString()
					};
					// SuppliedAreaGeometry is taken from the unit's geometry, so generators of the
					// same unit get the same area.
					HVACSystem.ListGeneration.LastOrDefault().SuppliedAreaGeometry = ConvertGeometry(new FenreRia.CharacteristicGeometry(), bGenerationUnit.Geometry);
				}
				// Each cooling unit has at most one storage. Its index runs on across the units,
				// and it is tied to the unit it draws from.
				if (bGenerationUnit.enumCoolingStorageType != CoolingStorageUnit.NoStorage)
				{
					// The storage names its unit through EnergyFrom rather than IsPartOf. Only a
					// description built from the unit name is set, not Name.
					HVACSystem.ListStorage.Add(new FenreRia.Storage()
					{
						Index = iStorageObjectID++,
						Prefix = FenreRia.enumCodePrefix.Cs,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = "Speicher von " + bGenerationUnit.strName
						},
						Integration = new FenreRia.Integration()
						{
							EnergyFrom = new FenreRia.Designation()
							{
								Index = iGenerationUnitObjectID,
								Prefix = FenreRia.enumCodePrefix.C,
								Name = bGenerationUnit.strName
							}
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bGenerationUnit.ResultsEnergy.Annual.fQ_c.s * fNormiertAuf,
							AuxiliaryEnergy = bGenerationUnit.ResultsEnergy.Annual.fQ_c_aux.s_aux * fNormiertAuf,
							ExpenditureNumber = bGenerationUnit.ExpenditureNumbers.e_s.fe
						}
					});
				}
				// Advanced once per unit after its generators and storage, so both refer to the
				// same unit index.
				iGenerationUnitObjectID++;
			}

			// Distribution and emission numbering starts at 1 again for the cold-water circuits.
			int iControlAndEmissionObjectID = 1;
			int iDistributionObjectIDWithDistribution = 1;
			HVACSystem.ListDistribution = new List<FenreRia.Distribution>();
			HVACSystem.ListControlAndEmission = new List<FenreRia.ControlAndEmission>();
			foreach (var bCircuitWater in bBuildingResults.CircuitColdWater.Values)
			{
				// Each cold-water circuit becomes one distribution whose Specification carries the
				// circuit's return and supply temperatures.
				HVACSystem.ListDistribution.Add(new FenreRia.Distribution()
				{
					Name = bCircuitWater.strName,
					Index = iDistributionObjectIDWithDistribution++,
					Prefix = FenreRia.enumCodePrefix.Cd,
					SystemInfo = new FenreRia.SystemInfo()
					{
						Description = bCircuitWater.strName
					},
					EnergyResults = new FenreRia.HVACEnergyResults()
					{
						HeatLoss = bCircuitWater.ResultsEnergy.Annual.fQ_c.d * fNormiertAuf,
						AuxiliaryEnergy = bCircuitWater.ResultsEnergy.Annual.fQ_c_aux.d_aux * fNormiertAuf,
						ExpenditureNumber = bCircuitWater.ExpenditureNumbers.e_d.fe
					},
					SuppliedAreaGeometry = ConvertGeometry(new FenreRia.CharacteristicGeometry(), bCircuitWater.Geometry),
					TechnicalCharacteristic = new FenreRia.TechnicalCharacteristic()
					{
						Network = new FenreRia.Network(),
						PumpPower = 0
					},
					Specification = new FenreRia.Specification()
					{
						ReturnTemperature = bCircuitWater.OperatingData.ftheta_RL,
						SupplyTemperature = bCircuitWater.OperatingData.ftheta_VL,
					}
				});
				// Reuses the DHW helper for cold-water circuits, passing the entry just added.
				var bDistribution = HVACSystem.ListDistribution.LastOrDefault();
				MapTechnicalCharacteristicDHW(bCircuitWater, bDistribution);
				// LengthPerArea is set only if Network is still non-null after the helper call.
				if (bDistribution.TechnicalCharacteristic.Network != null)
					bDistribution.TechnicalCharacteristic.LengthPerArea = (bDistribution.TechnicalCharacteristic.Network.Connection + bDistribution.TechnicalCharacteristic.Network.Distribution + bDistribution.TechnicalCharacteristic.Network.Risers) / bCircuitWater.Geometry.fA_NGF;
				foreach (var bEmissionComponent in bCircuitWater.Emissions)
				{
					// EnergyFrom uses the local bDistribution directly, and the zone goes into
					// EnergyTo rather than SupplyTo. No objectID is set. ExpenditureNumber is
					// (fQ_x + fQ_c_b) / fQ_c_b.
					HVACSystem.ListControlAndEmission.Add(new FenreRia.ControlAndEmission()
					{
						Name = bEmissionComponent.strName,
						Prefix = FenreRia.enumCodePrefix.Cce,
						Index = iControlAndEmissionObjectID++,
						SystemInfo = new FenreRia.SystemInfo()
						{
							Description = bEmissionComponent.strName
						},
						Integration = new FenreRia.Integration()
						{
							EnergyFrom = bDistribution.Link(),
							EnergyTo = bBuilding.GetZoneByID(bEmissionComponent.strIDLink) != null ? bBuilding.GetZoneByID(bEmissionComponent.strIDLink).Link() : null,
							Contribution = bEmissionComponent.fContribution
						},
						EnergyResults = new FenreRia.HVACEnergyResults()
						{
							HeatLoss = bEmissionComponent.ResultsEnergyCold.fQ_x.fValue * fNormiertAuf,
							AuxiliaryEnergy = bEmissionComponent.ResultsEnergyCold.fQ_x_aux.fValue * fNormiertAuf,
							ExpenditureNumber = (bEmissionComponent.ResultsEnergyCold.fQ_x.fValue + bEmissionComponent.OperatingData.fQ_c_b) / bEmissionComponent.OperatingData.fQ_c_b,
						}
					});
				}
			}
		}

		/// <summary>
		/// Starts a new CoolingSystemAC and fills EnergyBalanceAirNonRes. Every AC-cooled zone
		/// counts, whatever its residential flag. Because this replaces the whole system,
		/// CreateCoolingSystemACResidential and CreateCoolingSystemACWater must run after it, or
		/// their balances are lost.
		/// </summary>
		private void CreateCoolingSystemAC()
		{
			bBuilding.CoolingSystemAC = new FenreRia.HVACSystem();
			FenreRia.HVACEnergyBalanceAtBuildingLevel HVACEnergyBalance = bBuilding.CoolingSystemAC.EnergyBalanceAirNonRes = new FenreRia.HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalance.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
			HVACEnergyBalance.TotalConditionedArea = bBuildingResults.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			float fServicedArea = 0;
			foreach (var bZone in bBuildingResults.Zones.Values)
			{
				if (bZone.ResultsParameterZone.IsCooledByACSystem)
					fServicedArea += bZone.Geometry.fA_NGF;
			}
			HVACEnergyBalance.TotalServicedArea = fServicedArea;
			foreach (var item in bBuildingResults.UnitCooling.Values)
			{
				MapEnergyForConditionedAreas(item.ResultsEnergy.Annual.fQ_c_ac, HVACEnergyBalance.EnergyAbsolute);
			}
		}

		/// <summary>
		/// Fills EnergyBalanceAirRes from residential AC-cooled zones only, and passes each unit's
		/// fQ_c_rc into the balance.
		/// </summary>
		private void CreateCoolingSystemACResidential()
		{
			// Creates CoolingSystemAC only if it is missing, so other balances already set on it
			// are kept.
			if (bBuilding.CoolingSystemAC == null)
			{
				bBuilding.CoolingSystemAC = new FenreRia.HVACSystem();
			}
			FenreRia.HVACEnergyBalanceAtBuildingLevel HVACEnergyBalance = bBuilding.CoolingSystemAC.EnergyBalanceAirRes = new FenreRia.HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalance.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
			HVACEnergyBalance.TotalConditionedArea = bBuildingResults.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			float fServicedArea = 0;
			foreach (var bZone in bBuildingResults.Zones.Values)
			{
				if (!bZone.ResultsParameterZone.bIsNonResidentialZone && bZone.ResultsParameterZone.IsCooledByACSystem)
					fServicedArea += bZone.Geometry.fA_NGF;
			}
			HVACEnergyBalance.TotalServicedArea = fServicedArea;
			foreach (var item in bBuildingResults.UnitCooling.Values)
			{
				MapEnergyForConditionedAreas(item.ResultsEnergy.Annual.fQ_c_rc, HVACEnergyBalance.EnergyAbsolute);
			}
		}

		/// <summary>
		/// Fills EnergyBalanceWaterForACNonRes from non-residential AC-cooled zones, again using
		/// fQ_c_ac. With residential AC-cooled zones of 100 and non-residential ones of 300, the
		/// three AC cooling balances get serviced areas of 400 (AirNonRes), 100 (AirRes) and 300
		/// (this one).
		/// </summary>
		private void CreateCoolingSystemACWater()
		{
			if (bBuilding.CoolingSystemAC == null)
			{
				bBuilding.CoolingSystemAC = new FenreRia.HVACSystem();
			}
			FenreRia.HVACEnergyBalanceAtBuildingLevel HVACEnergyBalance = bBuilding.CoolingSystemAC.EnergyBalanceWaterForACNonRes = new FenreRia.HVACEnergyBalanceAtBuildingLevel();
			HVACEnergyBalance.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
			HVACEnergyBalance.TotalConditionedArea = bBuildingResults.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

			float fServicedArea = 0;
			foreach (var bZone in bBuildingResults.Zones.Values)
			{
				if (bZone.ResultsParameterZone.bIsNonResidentialZone && bZone.ResultsParameterZone.IsCooledByACSystem)
					fServicedArea += bZone.Geometry.fA_NGF;
			}
			HVACEnergyBalance.TotalServicedArea = fServicedArea;
			foreach (var item in bBuildingResults.UnitCooling.Values)
			{
				// Passes the same fQ_c_ac quantity as CreateCoolingSystemAC, so these two balances
				// differ only in their serviced area.
				MapEnergyForConditionedAreas(item.ResultsEnergy.Annual.fQ_c_ac, HVACEnergyBalance.EnergyAbsolute);
			}
		}
	}
}
