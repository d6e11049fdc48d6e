/*
 * Copies DIN 18599 calculation results from p0Building into the Supplement 3 project myS3Project,
 * covering ventilation units, domestic hot water and heating. Hot water and heating are each built
 * in two steps. First a balance step (mapDomesticUsedWaterSystem, mapHeatingSystem) replaces the
 * building's HVACSystem and sums serviced areas and unit energies. Then a component step
 * (mapWarmWater, mapSystemHeating) fills that system's generation, storage, distribution and
 * emission lists, so the balance step must run first or those lists are discarded. Components
 * refer to each other through Designation entries made of a prefix and a running index, and
 * emissions link to distributions through Link(). Energy figures are multiplied by
 * myEnergyConversionFactor before being stored.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CyvaNo;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace AlveRel
{
	public partial class Supplement3DataMapping : IAlveRel
	{
		/// <summary>
		/// Assembles the DIN 18599 data in the context of SOLRETEC and the DIN 18599-Kernel in the associated DIN 18599-Supplement 3 data model.
		/// </summary>
		private void mapVentilationSystem()
		{
			// Writes into the Ventilation object already on the building; the fan power and design
			// flow totals below use +=, so they add to whatever values it already holds.
			var vs = myS3Project.Building.Ventilation;

			var airflowNutz = 0f;
			var airflowNutzTotal = 0f;
			var airflowWE = 0f;
			foreach (var zone in p0Building.Zones.Values)
			{
				airflowNutz = zone.Geometry.fA_NGF;
				airflowNutzTotal += airflowNutz;

				airflowWE = zone.Geometry.fV_e;
				airflowNutzTotal += airflowWE;
			}

			var cumulativeTimeOfUsage = 0f;
			foreach (var unit in p0Building.UnitAC.Values)
			{
				vs.SupplyAir.FanPower += unit.fP_sfp_ZUL;
				vs.ExhaustAir.FanPower += unit.fP_sfp_ABL;
				vs.SupplyAir.DesignVolumeFlow += unit.P3ResultsForUnit.fVdot_ac_ZUL;
				vs.ExhaustAir.DesignVolumeFlow += unit.P3ResultsForUnit.fVdot_ac_ABL;
				// Summed over all units: daily operating time times operating days, e.g. 10 × 250
				// = 2500 for one unit; the total is then averaged over the units and truncated to an int.
				cumulativeTimeOfUsage += unit.P3ResultsForUnit.ft_v_op_d * unit.P3ResultsForUnit.fd_op_a;
			}
			// With no units the divisor is held at one, so the result is 0 instead of a division
			// by zero; two units with 2500 and 3000 give 5500 / 2 = 2750.
			vs.MeanFullOperatingTime = (int)(cumulativeTimeOfUsage / Math.Max(1, p0Building.UnitAC.Count));

			// Building-level per-flow fan power is only derived for a total design flow above 0.1;
			// otherwise the field keeps its previous value. Example: fan power 2 over flow 3600
			// gives 2 / 3600 × 3600 = 2.
			if (vs.SupplyAir.DesignVolumeFlow > 0.1f) 
				vs.SupplyAir.FanPowerPerFlow = vs.SupplyAir.FanPower / vs.SupplyAir.DesignVolumeFlow * 3600f;
			if (vs.ExhaustAir.DesignVolumeFlow > 0.1f) 
				vs.ExhaustAir.FanPowerPerFlow = vs.ExhaustAir.FanPower / vs.ExhaustAir.DesignVolumeFlow * 3600f;


			// j supplies the number in each unit's "RLT" code and advances only when a unit is
			// actually added, so skipped zones leave no gaps in the codes.
			var j = 1;
			foreach (var zone in p0Building.Zones.Values)
			{
				// Only ventilated non-residential zones with P3 results qualify; the next check
				// also drops zones without a linked unit, and its null-conditional chain treats
				// any missing link along the way as absent.
				if (zone.ResultsParameterZone.IsVentilated
					&& zone.ResultsParameterZone.bIsNonResidentialZone
					&& zone.P3Results != null)
				{
					if (zone?.ZoneVentilation?.MechanicalVentilationForNonResZone?.ResultsParameterMechanicalVentilation?.LinkedUnit == null)
						continue;

					var unit = zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.LinkedUnit;

					// Fan powers are the monthly peaks taken across both the ResultsAC_nutz and
					// ResultsAC_we series, found by scanning twelve entries of each; both start at
					// 0, so a zone with only negative monthly values ends with 0.
					float fanPowerSupply = 0f;
					float fanPowerExhaust = 0f;
					for (var i = 0; i < 12; i++)
					{
						if (fanPowerSupply < zone.P3Results.ResultsAC_nutz[i].fP_V_ZUL_m)
							fanPowerSupply = zone.P3Results.ResultsAC_nutz[i].fP_V_ZUL_m;
						if (fanPowerSupply < zone.P3Results.ResultsAC_we[i].fP_V_ZUL_m)
							fanPowerSupply = zone.P3Results.ResultsAC_we[i].fP_V_ZUL_m;
						if (fanPowerExhaust < zone.P3Results.ResultsAC_nutz[i].fP_V_ABL_m)
							fanPowerExhaust = zone.P3Results.ResultsAC_nutz[i].fP_V_ABL_m;
						if (fanPowerExhaust < zone.P3Results.ResultsAC_we[i].fP_V_ABL_m)
							fanPowerExhaust = zone.P3Results.ResultsAC_we[i].fP_V_ABL_m;
					}
					// Scales the peak values by 0.001 before they are stored and divided by the
					// linked unit's design flows in the per-flow fields below.
					fanPowerSupply *= 0.001f;
					fanPowerExhaust *= 0.001f;

					// Builds one entry per qualifying zone, so several zones linked to the same
					// unit each produce their own entry. IsHeating holds for both
					// temperature-controlled variants with heating, and IsCooling only for heating
					// plus cooling. Constant and DemandDependant are exact opposites of bIsKVS. A
					// per-unit design flow of 0.01 or less gives a per-flow fan power of 0.
					var unitS3 = new VentilationUnit()
					{
						ContainingZone = new Designation()
						{
							strCode = "Z0",
							Name = zone.strName
						},
						strCode = "RLT" + j.ToString(),
						Name = unit.strName,
						IsHeating = zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning ==
							DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction
							|| zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning ==
							DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction,
						IsCooling = zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning ==
							DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction,

						ControlCharacteristics = new ControlCharacteristics()
						{
							Constant = unit.P3ResultsForUnit.bIsKVS,
							DemandDependant = !unit.P3ResultsForUnit.bIsKVS,
							CoolLoadDependant = zone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow,
						},
						FunctionCharacteristics = new FunctionCharacteristics()
						{
							GeoThermalHeatExchanger = false,
							SolarAirCollector = false,
							HasMoisterRecovery = unit.enTypeHeatRecovery ==
								DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_WithTransfer,
							HasHeatRecovery = (short)unit.enTypeHeatRecovery != 0,
							HeatRecoveryEfficiency = unit.fHeatRecoveryRate,
							HeatRecoveryCoefficient = unit.enTypeHeatRecovery == DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_WithTransfer ? unit.fHeatRecoveryRate : 0f,

							IsAnnualValue = unit.theta_ZUL_setpoint.fJan == unit.theta_ZUL_setpoint.fJun,
							IsMonthlyValue = unit.theta_ZUL_setpoint.fJan != unit.theta_ZUL_setpoint.fJul,

							AnnualValue = unit.theta_ZUL_setpoint.fJan == unit.theta_ZUL_setpoint.fJun ? unit.theta_ZUL_setpoint.fJan.ToString("N0") : "k.A.",
							MonthlyValueFrom = unit.theta_ZUL_setpoint.fJan != unit.theta_ZUL_setpoint.fJun ? Math.Min(unit.theta_ZUL_setpoint.fJan, unit.theta_ZUL_setpoint.fJul).ToString("N0") : "k.A.",
							MonthlyValueTo = unit.theta_ZUL_setpoint.fJan != unit.theta_ZUL_setpoint.fJun ? Math.Max(unit.theta_ZUL_setpoint.fJan, unit.theta_ZUL_setpoint.fJul).ToString("N0") : "k.A.",
						},
						Supply = new MechanicalVentilationCharacteristics()
						{
							DesignVolumeFlow = unit.P3ResultsForUnit.fVdot_ac_ZUL,
							FanPower = fanPowerSupply,
							FanPowerPerFlow = unit.P3ResultsForUnit.fVdot_ac_ZUL > 0.01f ? fanPowerSupply / unit.P3ResultsForUnit.fVdot_ac_ZUL * 3600 : 0f,
							TotalEfficiency = unit.feta_ZUL,
						},
						Exhaust = new MechanicalVentilationCharacteristics()
						{
							DesignVolumeFlow = unit.P3ResultsForUnit.fVdot_ac_ABL,
							FanPower = fanPowerExhaust,
							FanPowerPerFlow = unit.P3ResultsForUnit.fVdot_ac_ABL > 0.01f ? fanPowerExhaust / unit.P3ResultsForUnit.fVdot_ac_ABL * 3600 : 0f,
							TotalEfficiency = unit.feta_ABL,
						},
					};

					// Humidification details are only set when the unit humidifies; a requirement
					// of 2 maps to WithoutTolerance and 1 to WithTolerance, and any other value
					// sets both to false.
					if (unit.P3ResultsForUnit.bWithHumidification)
					{
						unitS3.IsWaterMoistener = unit.P3ResultsForUnit.bWithHumidificationByEvaporation;
						unitS3.IsSteamMoistener = unit.P3ResultsForUnit.bWithHumidificationBySteam;
						unitS3.ControlCharacteristics.WithoutTolerance = zone.BoundaryCondition.UserProfile.enumHumidificationRequirement == 2;
						unitS3.ControlCharacteristics.WithTolerance = zone.BoundaryCondition.UserProfile.enumHumidificationRequirement == 1;
					}

					// The checks run in this order so a later match overwrites an earlier one.
					// Because Constant and DemandDependant are complements, one of the first two
					// always applies, and CoolLoadDependant, checked last, takes precedence when
					// set.
					if (unitS3.ControlCharacteristics.Constant)
						unitS3.FunctionCharacteristics.OperatingMode = "konstant";
					if (unitS3.ControlCharacteristics.DemandDependant)
						unitS3.FunctionCharacteristics.OperatingMode = "bedarfsabhängig";
					if (unitS3.ControlCharacteristics.CoolLoadDependant)
						unitS3.FunctionCharacteristics.OperatingMode = "lastabhängig";

					// Each extended-power flag appends its label with a trailing ", " to the
					// supply FilterClass; in C# concatenating onto a null string treats it as
					// empty, so the first label needs no initial value.
					if (unit.bHasExtendedPower13779_HEPAFilter)
						unitS3.Supply.FilterClass += "HEPA-Filter (+1000 W/(m³/s)), ";
					if (unit.bHasExtendedPower13779_HeatRecoveryClassH2orH1)
						unitS3.Supply.FilterClass += "Wärmerückführungsklasse H1 (+300 W/(m³/s)), ";
					if (unit.bHasExtendedPower13779_GasFilter)
						unitS3.Supply.FilterClass += "Gasfilter(+300 W / (m³/ s))), ";


					j++;
					vs.Units.Add(unitS3);

					// After each addition the whole Units list is renumbered from 1, so Index
					// follows list order and also covers any units that were in the list before
					// this method ran.
					var k = 1;
					foreach (var ventilationUnit in vs.Units)
						ventilationUnit.Index = k++;
				}
			}
		}

		private void mapDomesticUsedWaterSystem()
		{
			myS3Project.Building.DHWSystem = new HVACSystem();
			var vs = myS3Project.Building.DHWSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();
			// TotalConditionedArea is the thermally conditioned area of the whole building, while
			// TotalServicedArea below counts only zones with hot water demand.
			vs.TotalConditionedArea = p0Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
			vs.EnergyAbsolute = new HVACEnergyForConditionedAreas();

			float areaServices = 0;
			int iNumberOfServicedZones = 0;
			// A zone counts as serviced when its net DHW energy is strictly positive; zones with
			// zero demand add neither area nor count.
			foreach (var zone in p0Building.Zones.Values)
			{
				if (zone.NetEnergy.DHW.fValue > 0f)
				{
					areaServices += zone.Geometry.fA_NGF;
					iNumberOfServicedZones += 1;
				}
			}
			vs.TotalServicedArea = areaServices;
			vs.NumberOfServicedZones = iNumberOfServicedZones;
			// Each DHW unit's annual energy values go to AddEnergy together with the same
			// EnergyAbsolute object, so all units feed one building-level record.
			foreach (var unit in p0Building.UnitDHW.Values)
			{
				AddEnergy(unit.ResultsEnergy.Annual.fQ_w, vs.EnergyAbsolute);
			}
		}

		private void mapWarmWater()
		{
			var vs = myS3Project.Building.DHWSystem;
			// Creates the DHW system when none exists, so this method does not depend on the
			// balance step having run.
			if (vs == null)
				vs = myS3Project.Building.DHWSystem = new HVACSystem();
			// generatorIndex runs across all units and both generator loops below; systemIndex
			// numbers the DHW units for the W designations that storages and generations refer to.
			var generatorIndex = 1;
			var systemIndex = 1;
			vs.ListGeneration = new List<Generation>();
			vs.ListStorage = new List<Storage>();
			vs.ListGeneration = new List<Generation>();
			foreach (var unit in p0Building.UnitDHW.Values)
			{
				foreach (var generator in unit.Generators)
				{
					var generatorS3 = generator;

					var generatorLinkedToHeating = default(P8DHWGeneratorLinkedToHeating);
					// A generator linked to heating is replaced by the generator it points to, and
					// the wrapper is passed to MapGenerationSystemDHW separately; the ID
					// registered in myDesignationsBySolretecID is therefore the linked generator's
					// ID.
					if (generatorS3 is P8DHWGeneratorLinkedToHeating)
					{
						generatorLinkedToHeating = generatorS3 as P8DHWGeneratorLinkedToHeating;
						generatorS3 = (generatorS3 as P8DHWGeneratorLinkedToHeating).LinkedGenerator;
					}

					var generationS3 = MapGenerationSystemDHW(generatorIndex++, systemIndex, unit, generatorS3, generatorLinkedToHeating);
					vs.ListGeneration.Add(generationS3);
					myDesignationsBySolretecID.Add(generatorS3.strObjectID, generationS3);
				}
				// Storage indexes restart at 1 for every unit, so two units can each have a
				// storage with index 1; the EnergyFrom designation carrying systemIndex tells them
				// apart.
				var storageIndex = 1;
				foreach (var storage in unit.Storage)
				{
					// Every storage of a unit gets the unit's storage expenditure number e_s
					// rather than a value of its own; volume adds the plain and solar storage
					// volumes.
					var storageS3 = new Storage()
					{
						Name = storage.strName,
						Index = storageIndex++,
						Prefix = enumCodePrefix.Ws,
						SystemInfo = new SystemInfo()
						{
							Description = storage.strName,
						},
						Integration = new Integration()
						{
							EnergyFrom = new Designation()
							{
								Index = systemIndex,
								Prefix = enumCodePrefix.W,
								Name = unit.strName,
							},
						},
						EnergyResults = new HVACEnergyResults()
						{
							HeatLoss = storage.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							AuxiliaryEnergy = storage.ResultsEnergy.fQ_x_aux.fValue * myEnergyConversionFactor,
							ExpenditureNumber = unit.ExpenditureNumbers.e_s.fe,
						},
						TechnicalCharacteristic = new TechnicalCharacteristic()
						{
							StorageVolume = storage.fV_s + storage.fV_s_sol,
							NumberOfStorages = storage.sn_s,
							PumpPower = storage.fP_Pumpe,
						},
						Specification = new Specification()
						{
							Location = AmbientTypeToString(storage.AmbientTemperature.enumAmbientType),
							ConstructionDate = storage.Storage.sAgeStorage.ToString(),
						},
					};
					// Each storage is also registered under its object ID so later lookups by
					// SOLRETEC ID find the mapped entry.
					vs.ListStorage.Add(storageS3);
					myDesignationsBySolretecID.Add(storage.strObjectID, storageS3);
				}
				// systemIndex advances after the heating generators below are mapped, and
				// generatorIndex keeps counting across both loops.


				//Increases generatorIndex so that it stays synchronous with the DIN 18599 Numbering in the final balance:
				foreach (var generationOfUnit in p0Building.UnitHeating.Values)
				{
					foreach (var generator in generationOfUnit.Generators)
					{
						// Only heating generators whose linked DHW unit ID equals this unit's
						// object ID are added, without a wrapper and under the current
						// systemIndex.
						if (generator.strLinkedDHWUnitID == unit.strObjectID)
						{
							var generationS3 = MapGenerationSystemDHW(generatorIndex++, systemIndex, unit, generator, null);
							vs.ListGeneration.Add(generationS3);
							myDesignationsBySolretecID.Add(generator.strObjectID, generationS3);
						}
					}
				}
				systemIndex += 1;
			}

			int emissionIndex = 1;
			int ccDistribution = 1;
			vs.ListControlAndEmission = new List<ControlAndEmission>();
			vs.ListDistribution = new List<Distribution>();

			// ccDistribution and emissionIndex count over all DHW circuits, so Wd and Wce indexes
			// do not restart per circuit.
			foreach (var circuit in p0Building.CircuitDHW.Values)
			{
				vs.ListDistribution.Add(new Distribution()
				{
					Name = circuit.strName,
					Index = ccDistribution++,
					Prefix = enumCodePrefix.Wd,
					SystemInfo = new SystemInfo()
					{
						Description = circuit.strName,
					},
					EnergyResults = new HVACEnergyResults()
					{
						HeatLoss = circuit.ResultsEnergy.Annual.fQ_w.d * myEnergyConversionFactor,
						AuxiliaryEnergy = circuit.ResultsEnergy.Annual.fQ_w_aux.d_aux * myEnergyConversionFactor,
						ExpenditureNumber = circuit.ExpenditureNumbers.e_d.fe,
					},
					SuppliedAreaGeometry = MapCharacteristicGeometry(new CharacteristicGeometry(), circuit.Geometry),
				});

				// The distribution just added is fetched back from the end of the list so
				// MapCircuitDHW can complete the same object in place.
				var distribution = vs.ListDistribution.LastOrDefault();
				MapCircuitDHW(circuit, distribution);

				// The DHW initializer sets no TechnicalCharacteristic, so length per area is only
				// derived when MapCircuitDHW supplied one with a network. It is the summed
				// connection, distribution and riser lengths divided by the circuit's net floor
				// area, e.g. (40 + 30 + 10) / 200 = 0.4.
				if (distribution.TechnicalCharacteristic != null 
					&& distribution.TechnicalCharacteristic.Network != null)
				{
					distribution.TechnicalCharacteristic.LengthPerArea =
						(distribution.TechnicalCharacteristic.Network.Connection + distribution.TechnicalCharacteristic.Network.Distribution + distribution.TechnicalCharacteristic.Network.Risers)
						/ circuit.Geometry.fA_NGF;
				}

				// When MapCircuitDHW leaves Integration unset, the distribution is linked to the
				// first entry in ListGeneration; with no generations at all it stays null.
				var generator = vs.ListGeneration.FirstOrDefault();
				if (distribution.Integration == null
					&& generator != null)
				{
					distribution.Integration = new Integration()
					{
						EnergyFrom = generator.Link()
					};
				}


				// Each emission points from its distribution to the zone whose ID matches
				// strIDLink, or to null when the project has no such zone.
				foreach (var emissionDhw in circuit.Emissions)
				{
					// The expenditure number is (loss + demand) / demand, e.g. a loss of 200 with
					// a demand fQ_w_b of 1000 gives 1.2.
					vs.ListControlAndEmission.Add(new ControlAndEmission()
					{
						Name = emissionDhw.strName,
						Prefix = enumCodePrefix.Wce,
						Index = emissionIndex++,
						SystemInfo = new SystemInfo()
						{
							Description = emissionDhw.strName,
						},
						Integration = new Integration()
						{
							EnergyFrom = distribution.Link(),
							EnergyTo = (myS3Project.Building.GetZoneByID(emissionDhw.strIDLink) != null) ? myS3Project.Building.GetZoneByID(emissionDhw.strIDLink).Link() : null,
							Contribution = emissionDhw.fContribution, 
						},
						EnergyResults = new HVACEnergyResults()
						{
							HeatLoss = emissionDhw.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							AuxiliaryEnergy = emissionDhw.ResultsEnergy.fQ_x_aux.fValue * myEnergyConversionFactor,
							ExpenditureNumber = (emissionDhw.ResultsEnergy.fQ_x.fValue + emissionDhw.OperatingData.fQ_w_b) / emissionDhw.OperatingData.fQ_w_b,
						}
					});
				}
			}
		}
		/// <summary>
		/// Assembles the DIN 18599 data in the context of SOLRETEC and the DIN 18599-Kernel in the associated DIN 18599-Supplement 3 data model.
		/// </summary>
		private void mapHeatingSystem()
		{
			// mapSystemHeating reads this object without a null check, so it relies on the fresh
			// system created here.
			myS3Project.Building.HeatingSystem = new HVACSystem();
			var vs = myS3Project.Building.HeatingSystem;
			var sceb = new HVACEnergyBalanceAtBuildingLevel()
			{
				EnergyAbsolute = new HVACEnergyForConditionedAreas(),
				TotalConditionedArea = p0Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF
			};

			var eb = vs.EnergyBalance = sceb;
			var areaServices = 0f;
			var iNumberOfServicedZones = 0;
			foreach (var zone in p0Building.Zones.Values)
			{
				// Serviced area and count include every zone flagged as heated, independent of its
				// computed demand, unlike the DHW balance, which looks at net energy.
				if (zone.ResultsParameterZone.IsHeated)
				{
					areaServices += zone.Geometry.fA_NGF;
					iNumberOfServicedZones += 1;
				}
			}
			eb.TotalServicedArea = areaServices;
			eb.NumberOfServicedZones = iNumberOfServicedZones;
			// Each heating unit's annual fQ_h values go to AddEnergy with the shared
			// EnergyAbsolute object, giving one building-level record.
			foreach (var unit in p0Building.UnitHeating.Values)
			{
				AddEnergy(unit.ResultsEnergy.Annual.fQ_h, eb.EnergyAbsolute);
			}
		}

		private void mapSystemHeating()
		{
			var vs = myS3Project.Building.HeatingSystem;
			var generatorIndex = 1;
			var systemIndex = 1;
			vs.ListGeneration = new List<Generation>();
			vs.ListStorage = new List<Storage>();
			// generatorIndex continues across units, giving each Hg entry its own number, while
			// the storage index below restarts for each unit.
			foreach (var unit in p0Building.UnitHeating.Values)
			{
				// Units whose annual fQ_h.b is below 0.0001 are skipped entirely and systemIndex
				// is not advanced for them, so H designations number only the included units.
				if (unit.ResultsEnergy.Annual.fQ_h.b < 0.0001f)
					continue;
				foreach (var generator in unit.Generators)
				{
					// TotalFinalEnergy is output plus loss, and FinalEnergyIn subtracts produced
					// energy from that. COP is output divided by that input and ExpenditureNumber
					// is its reciprocal, both 0 when the input is 0.1 or less. Example: output
					// 1000, loss 200, produced 300 gives input 900, COP about 1.11 and expenditure
					// 0.9. CollectorArea is only read from solar components.
					var generatorS3 = new Generation()
					{
						Index = generatorIndex++,
						Prefix = enumCodePrefix.Hg,
						ObjectID = generator.strObjectID,
						SystemInfo = new SystemInfo()
						{
							Description = generator.strName,
						},
						Integration = new Integration()
						{
							IsPartOf = new Designation()
							{
								Index = systemIndex,
								Prefix = enumCodePrefix.H,
								Name = unit.strName,
							},
							Contribution = generator.fGeneratorFractionHeating.fValue,
						},
						BalancingOfGeneratedEnergy = new BalancingOfGeneratedEnergy()
						{
							GeneratorLoss = generator.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							EnergyOutput = generator.fQ_outg_h_g.fValue * myEnergyConversionFactor,
							TotalFinalEnergy = (generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue) * myEnergyConversionFactor,
							ProducedEnergy = generator.ResultsEnergy.fQ_x_prod.fValue * myEnergyConversionFactor,
							FinalEnergyIn = (generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue - generator.ResultsEnergy.fQ_x_prod.fValue) * myEnergyConversionFactor,
						},
						EnergyResults = new HVACEnergyResults()
						{
							HeatLoss = generator.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							AuxiliaryEnergy = generator.ResultsEnergy.fQ_x_aux.fValue * myEnergyConversionFactor,
							COP = ((generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue - generator.ResultsEnergy.fQ_x_prod.fValue) > .1f) ? (generator.fQ_outg_h_g.fValue / (generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue - generator.ResultsEnergy.fQ_x_prod.fValue)) : 0f,
							ExpenditureNumber = ((generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue - generator.ResultsEnergy.fQ_x_prod.fValue) > .1f) ? 1.0f / (generator.fQ_outg_h_g.fValue / ((generator.fQ_outg_h_g.fValue + generator.ResultsEnergy.fQ_x.fValue - generator.ResultsEnergy.fQ_x_prod.fValue))) : 0f,

						},
						TechnicalCharacteristic = new TechnicalCharacteristic()
						{
							CombinedGenerationDHW = IsCombinedGeneration(unit),
							CombinedGenerationCooling = IsCombinedGenerationForCooling(unit),
							EnergyCarrier = GetCodeFromEnergyCarrier(generator.strEnergySource),
							Power = generator.fQdot_N,
							CollectorArea = (generator is DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent) ? (generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).fA_c : 0f,
						},
						Specification = new Specification()
						{
							Location = AmbientTypeToString(generator.AmbientTemperature.enumAmbientType),
							ConstructionDate = (generator.Generator != null) ? generator.Generator.sGeneratorAge.ToString() : null,
						},
						SuppliedAreaGeometry = MapCharacteristicGeometry(new CharacteristicGeometry(), unit.Geometry),
					};

					// Heating generations and storages are added to the lists only and, unlike the
					// DHW ones, are not registered in myDesignationsBySolretecID.
					vs.ListGeneration.Add(generatorS3);
				}

				var storageIndex = 1;
				foreach (var storage in unit.Storage)
				{
					var storageS3 = new Storage()
					{
						Name = storage.strName,
						Index = storageIndex++,
						Prefix = enumCodePrefix.Hs,
						SystemInfo = new SystemInfo()
						{
							Description = storage.strName
						},
						Integration = new Integration()
						{
							EnergyFrom = new Designation()
							{
								Index = systemIndex,
								Prefix = enumCodePrefix.H,
								Name = unit.strName,
							},
						},
						EnergyResults = new HVACEnergyResults()
						{
							HeatLoss = storage.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							AuxiliaryEnergy = storage.ResultsEnergy.fQ_x_aux.fValue * myEnergyConversionFactor,
							ExpenditureNumber = unit.ExpenditureNumbers.e_s.fe,
						},
						TechnicalCharacteristic = new TechnicalCharacteristic()
						{
							StorageVolume = storage.fV_s + storage.fV_s_sol,
							NumberOfStorages = storage.sn_s,
							PumpPower = storage.fP_Pumpe,
						},
						Specification = new Specification()
						{
							Location = AmbientTypeToString(storage.AmbientTemperature.enumAmbientType),
							ConstructionDate = storage.Storage.sAgeStorage.ToString(),
						},
					};
					vs.ListStorage.Add(storageS3);
				}

				systemIndex += 1;
			}

			// index and indexCircuit count over all heating circuits, so Hce and Hd indexes do not
			// restart per circuit.
			var index = 1;
			var indexCircuit = 1;
			vs.ListControlAndEmission = new List<ControlAndEmission>();
			vs.ListDistribution = new List<Distribution>();

			foreach (var circuit in p0Building.CircuitHeatWater.Values)
			{
				vs.ListDistribution.Add(new Distribution()
				{
					Name = circuit.strName,
					Index = indexCircuit++,
					Prefix = enumCodePrefix.Hd,
					SystemInfo = new SystemInfo()
					{
						Description = circuit.strName,
					},
					EnergyResults = new HVACEnergyResults()
					{
						HeatLoss = circuit.ResultsEnergy.Annual.fQ_h.d * myEnergyConversionFactor,
						AuxiliaryEnergy = circuit.ResultsEnergy.Annual.fQ_h_aux.d_aux * myEnergyConversionFactor,
						ExpenditureNumber = circuit.ExpenditureNumbers.e_d.fe,
					},
					SuppliedAreaGeometry = MapCharacteristicGeometry(new CharacteristicGeometry(), circuit.Geometry),
					TechnicalCharacteristic = new TechnicalCharacteristic()
					{
						Network = new Network(),
						PumpPower = 0
					},
					Specification = new Specification()
					{
						ReturnTemperature = circuit.OperatingData.Configuration.ftheta_RA,
						SupplyTemperature = circuit.OperatingData.Configuration.ftheta_VA,
					},
				});

				var distribution = vs.ListDistribution.LastOrDefault();
				MapCircuitHeatWater(circuit, distribution);
				// No null check is needed here because the initializer above creates
				// TechnicalCharacteristic and Network; the value is the summed connection,
				// distribution and riser lengths per net floor area of the circuit.
				distribution.TechnicalCharacteristic.LengthPerArea = 
					(distribution.TechnicalCharacteristic.Network.Connection + distribution.TechnicalCharacteristic.Network.Distribution + distribution.TechnicalCharacteristic.Network.Risers)
					/ circuit.Geometry.fA_NGF;


				// Heating distributions receive no fallback link to a generation as DHW ones do;
				// each emission uses the same (loss + demand) / demand expenditure number, here
				// with fQ_h_b as the demand.
				foreach (var emission in circuit.Emissions)
				{
					vs.ListControlAndEmission.Add(new ControlAndEmission()
					{
						Name = emission.strName,
						Prefix = enumCodePrefix.Hce,
						Index = index++,
						SystemInfo = new SystemInfo()
						{
							Description = emission.strName,
						},
						Integration = new Integration()
						{
							EnergyFrom = distribution.Link(),
							EnergyTo = (myS3Project.Building.GetZoneByID(emission.strIDLink) != null) ? myS3Project.Building.GetZoneByID(emission.strIDLink).Link() : null,
							Contribution = emission.fContribution,
						},
						EnergyResults = new HVACEnergyResults()
						{
							HeatLoss = emission.ResultsEnergy.fQ_x.fValue * myEnergyConversionFactor,
							AuxiliaryEnergy = emission.ResultsEnergy.fQ_x_aux.fValue * myEnergyConversionFactor,
							ExpenditureNumber = (emission.ResultsEnergy.fQ_x.fValue + emission.OperatingData.fQ_h_b) / emission.OperatingData.fQ_h_b,
						}
					});
				}
			}
		}
	}
}
