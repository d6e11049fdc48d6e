/*
 * Derives the report's building characteristic flags and summary figures from a calculated DIN
 * 18599 building model. Each mapping method reads one area of calculatedBuilding and writes into
 * reportProject.Building: heating, DHW, cooling, air conditioning and ventilation, final energy
 * sources, and renewables. Every boolean flag assignment here sets true, so each flag ends up as
 * an OR over all matching components, and a standard flag and its product-value counterpart can
 * both be true. The heating pass hands generators with a linked DHW unit to the shared DHW
 * generator mapper, which the DHW pass also uses and which follows DHW-linked-to-heating
 * generators recursively. Two further methods fill aggregate ventilation and DHW balance values.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P9Renewable;
using CyvaNo;
using HgHeatGenerationType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType;

namespace PelviTix
{
	public partial class DataMappingSupplement3 : IDataMappingSupplement3
	{

		/// <summary>
		/// Walks every heat generation unit and each of its generator components, setting one
		/// generation-type flag per component type and, for most types, either the standard or the
		/// product-value efficiency flag. It then classifies heating water circuits as central or
		/// decentral and checks unit-to-circuit contribution factors. Flags are only set, so a
		/// building with one standard boiler and one heat pump with product data ends with both
		/// efficiency flags true.
		/// </summary>
		private void MapHeatingBalanceCharacteristics()
		{

			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			foreach (P5HeatGenerationUnit heatGenUnit in this.calculatedBuilding.UnitHeating.Values)
			{
				foreach (P58HeatGeneratorComponent heatGenComponent in heatGenUnit.Generators)
				{
					switch (heatGenComponent.enGenerationType)
					{

						case HgHeatGenerationType.Boiler:
							// The double cast assumes a Boiler component is a
							// P58HeatGeneratorBoilerComponent whose Generator is a
							// P58HeatGeneratorBoiler; any other runtime type makes the cast throw
							// InvalidCastException. A boiler type value of 5 selects the wood
							// flag, and every other value selects the gas-or-oil flag.
							if (((P58HeatGeneratorBoiler)((P58HeatGeneratorBoilerComponent)heatGenComponent).Generator).enumBoilerType == 5)
							{
								//Holzkessel
								bc.HasHeatGenerationBoilerWood = true;
							}
							else
							{
								//Fossiler Kessel
								bc.HasHeatGenerationBoilerGasOrOil = true;
							}

							//Look at up_aux
							if (((P58HeatGeneratorBoilerComponent)heatGenComponent).bP_aux_Pn_Standard
								&& ((P58HeatGeneratorBoilerComponent)heatGenComponent).bP_aux_pint_Standard)
							{
								// Both auxiliary power inputs must be standard for the standard
								// flag; if either one is not standard, the component counts as
								// product values.
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							break;

						// District heating, decentral fuel systems and electric heating set only
						// their type flag here; the power flag after the switch still applies to
						// them.
						case HgHeatGenerationType.DistrictHeating:
							bc.HasHeatGenerationLocalOrDistrictHeating = true;

							//Efficiency parameters are always standard in this case
							break;

						// Manually loaded biomass shares the wood boiler flag but sets no
						// efficiency flag.
						case HgHeatGenerationType.BiomassManuallyLoaded:
							bc.HasHeatGenerationBoilerWood = true;

							break;

						case HgHeatGenerationType.DecentralFuelSystem:
							bc.HasHeatGenerationOther = true;

							break;

						case HgHeatGenerationType.ElectricHeating:
							bc.HasHeatGenerationElectrical = true;

							//Efficiency parameters are always standard in this case
							break;

						// The RV heat pump casts Generator to P6HeatGeneratorHeatPump, while the
						// plain HeatPump case below casts it to P58HeatGeneratorHeatPump. Both
						// read bDataPerBin_Standard to pick the efficiency flag, and a mismatched
						// generator type throws on the cast.
						case HgHeatGenerationType.HeatPumpRV:
							bc.HasHeatGenerationHeatPump = true;

							if (((P6HeatGeneratorHeatPump)heatGenComponent.Generator).bDataPerBin_Standard)
							{
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							break;

						case HgHeatGenerationType.HeatPump:
							bc.HasHeatGenerationHeatPump = true;

							if (((P58HeatGeneratorHeatPump)heatGenComponent.Generator).bDataPerBin_Standard)
							{
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							break;

						case HgHeatGenerationType.SorptionGasHeatPump:
							bc.HasHeatGenerationHeatPump = true;

							if (((P58HeatGeneratorSorptionHeatPump)heatGenComponent.Generator).bDataPerBin_Standard)
							{
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							break;

						// Combined heat and power always counts as product values, with no
						// standard check.
						case HgHeatGenerationType.CombinedHeatPowerGeneration:
							bc.HasHeatGenerationCHP = true;

							bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

							break;

						// Solar components set two independent flag pairs: beta_0_Standard on the
						// generator decides the efficiency source, and bA_c_Standard on the
						// component decides the collector-area flag.
						case HgHeatGenerationType.Solar:
							bc.HasHeatGenerationSolarThermal = true;

							//Look at beta_0
							if (((P58HeatGeneratorSolar)heatGenComponent.Generator).beta_0_Standard)
							{
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							//Look at bA_c                                               
							if (((P58HeatGeneratorSolarComponent)heatGenComponent).bA_c_Standard)
							{
								//Standard -> Free
								bc.IsHeatingSolarCollectorAreaStandard = true;
							}
							else
							{
								//Standard -> Predefined
								bc.IsHeatingSolarCollectorFreeEntry = true;
							}

							break;

						case HgHeatGenerationType.HallHeatingDecentral:
							bc.HasHeatGenerationHallHeaters = true;

							// For hall heaters a negative design efficiency counts as standard,
							// and zero or any positive value counts as product data; for example,
							// -1 gives standard and 0.92 gives product values.
							if (((P5HeatGeneratorHallHeatingDecentral)heatGenComponent.Generator).feta_h_gen_design < 0)
							{
								bc.AreHeatingGeneratorEfficiencyParametersStandard = true;
							}
							else
							{
								bc.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
							}

							break;

						// DHW stations and gas flow heaters set no heating flag but still reach
						// the power check below; the DHW mapper sets their DHW flags when it sees
						// them.
						case HgHeatGenerationType.DHWStation:
							//Not implemented -> DHW-Model of station                           

							break;

						case HgHeatGenerationType.DHWGasFlowHeater:
							//Not implemented -> DHW-Model of Flow-heater                      

							break;

					}

					//Look at Power
					if (heatGenComponent.bQdot_N_Standard)
					{
						//Standard -> entry
						bc.IsHeatingGeneratorPowerStandard = true;
					}
					else
					{
						//Standard -> Predefined
						bc.IsHeatingGeneratorPowerProductValue = true;
					}

					// A heating generator that also serves a DHW unit is mapped again through the
					// DHW mapper, so DHW flags can come from heating units as well as from
					// MapDHWBalanceCharacteristics. A generator reached both ways just sets the
					// same flags twice.
					if (heatGenComponent.LinkedDHWUnit != null)
					{
						MapDHWGeneratorComponentCharacteristics(heatGenComponent);
					}
				}

				//Multi-generator systems                  
				if (heatGenUnit.Generators.Count > 1)
				{
					// Any unit with two or more generators sets the standard contribution flag.
					// This is independent of the detailed-planning flag set from the
					// interrelations below, so both can end up true.
					bc.AreHeatingContributionFactorsForMultiGeneratorSystemsStandard = true;
				}
			}


			//Distribution

			foreach (P5HeatWaterCircuit circuit in calculatedBuilding.CircuitHeatWater.Values)
			{
				// A circuit counts as decentral exactly when its Distributions list is empty.
				if (circuit.Distributions.Count == 0)
				{
					//No distribution component
					bc.HasHeatingDistributionDecentral = true;
				}
				else
				{
					//Central, since there is a distribution component
					bc.HasHeatingDistributionCentral = true;

					// Only Distributions[0] is read, and it must be a P5HeatDistribution or the
					// cast throws; pipes on any further entries are not inspected.
					P5HeatDistribution pipeInstallation = (P5HeatDistribution)circuit.Distributions[0];

					foreach (P58CircuitPipeComponent pipe in pipeInstallation.Pipes)
					{
						// Each pipe contributes independently, so a circuit with one
						// standard-length pipe and one planned-length pipe sets both length flags.
						if (pipe.bL_Standard)
						{
							bc.AreHeatingDistributionPipeLengthStandard = true;
						}
						else
						{
							bc.AreHeatingDistributionPipeLengthFromDetailedPlanning = true;
						}
					}
				}
			}

			//This hold also for Heating                         
			foreach (P0UnitCircuitInterrelationElement interrelationElement in this.calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
			{
				// A contribution factor below 1, for example 0.6, on an element whose unit is a
				// heat generation unit marks detailed-planning contribution factors; a value of
				// exactly 1 does not. If GetUnitSafe returns null or another unit type, the is
				// test is false and the element is skipped.
				if (this.calculatedBuilding.GetUnitSafe(interrelationElement.strIDUnit) is P5HeatGenerationUnit &&
				   interrelationElement.fContribution < 1)
				{
					bc.AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
				}
			}
		}


		/// <summary>
		/// Mirrors the heating pass for DHW. Every generator of every DHW unit goes through the
		/// shared component mapper, and units with several generators set the standard contribution
		/// flag. DHW circuits are classified by their first distribution entry, and interrelation
		/// factors below 1 on DHW units set the detailed-planning flag.
		/// </summary>
		private void MapDHWBalanceCharacteristics()
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;
			foreach (P8DHWGenerationUnit dhwGenUnit in this.calculatedBuilding.UnitDHW.Values)
			{
				foreach (P58HeatGeneratorComponent heatGenComponent in dhwGenUnit.Generators)
				{
					MapDHWGeneratorComponentCharacteristics(heatGenComponent);
				}

				//Multi-generator systems      
				if (dhwGenUnit.Generators.Count > 1)
				{
					bc.AreDHWContributionFactorsForMultiGeneratorSystemsStandard = true;
				}
			}

			foreach (P8DHWCircuit circuit in this.calculatedBuilding.CircuitDHW.Values)
			{
				if (circuit.Distributions.Count == 0)
				{
					//No distribution component
					bc.HasDHWDistributionDecentral = true;
				}
				else
				{
					P8DHWDistribution distInst = (P8DHWDistribution)circuit.Distributions[0];

					// The order of these tests matters. A non-zero distribution type marks
					// decentral even though a distribution exists, and only a type of 0 goes on to
					// the circulation value. There, 1 marks central, and any other value marks
					// circulation and then picks the operating-time flag from bz_Standard.
					if (distInst.enumDistributionType != 0)
					{
						bc.HasDHWDistributionDecentral = true;
					}
					else if (distInst.enumCirculation == 1)
					{
						bc.HasDHWDistributionCentral = true;
					}
					else
					{
						bc.HasDHWDistributionCirculation = true;

						if (distInst.bz_Standard)
						{
							bc.IsDHWCirculationOperatingTimeFromStandard = true;
						}
						else
						{
							bc.IsDHWCirculationOperatingTimeFromDetailedPlanning = true;
						}
					}

					// Pipe lengths of the first distribution entry are checked whichever of the
					// three branches above was taken, including the decentral one.
					foreach (P58CircuitPipeComponent pipe in distInst.Pipes)
					{
						if (pipe.bL_Standard)
						{
							bc.AreDHWDistributionPipeLengthStandard = true;
						}
						else
						{
							bc.AreDHWDistributionPipeLengthFromDetailedPlanning = true;
						}
					}
				}
			}

			//This hold also for Heating                         
			foreach (P0UnitCircuitInterrelationElement interrelationElement in this.calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
			{
				if (this.calculatedBuilding.GetUnitSafe(interrelationElement.strIDUnit) is P8DHWGenerationUnit &&
				   interrelationElement.fContribution < 1)
				{
					bc.AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
				}
			}
		}

		/// <summary>
		/// Sets cooling flags from cold generation units, AC units and cold water circuits.
		/// Generator types are tested with separate is checks rather than else-if. Every generator
		/// component, whatever its type, sets the estimated max power flag.
		/// </summary>
		private void MapCoolingBalanceCharacteristics()
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			//Generation
			foreach (P7ColdGenerationUnit coldGenUnit in this.calculatedBuilding.UnitCooling.Values)
			{
				//In DIN18599, P7ColdGeneratorComponent was realized. In order to have the corresponding characteristics always as family member (and not just max value), all characteristics are in at least Standard type

				foreach (P7ColdGeneratorComponent generatorComponent in coldGenUnit.Generators)
				{
					//Type of generator
					if (generatorComponent is P7ColdGeneratorComponentCompressionChiller)
					{
						if (((P7ColdGeneratorComponentCompressionChiller)generatorComponent).bIsDistrictCooling)
						{
							bc.HasColdGeneratorLocalOrDistrictCooling = true;
						}
						else
						{
							bc.HasColdGeneratorCompression = true;
						}

						// The three tests form an OR: a positive design SEER, external EER data or
						// external PLV data each gives product values, and the standard flag is
						// set only when none applies. For example, fSEER_design 0 with
						// bEER_ExternalData true still yields product values.
						if (((P7ColdGeneratorComponentCompressionChiller)generatorComponent).fSEER_design > 0)
						{
							bc.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
						}
						else if (((P7ColdGeneratorComponentCompressionChiller)generatorComponent).bEER_ExternalData)
						{
							bc.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
						}
						else if (((P7ColdGeneratorComponentCompressionChiller)generatorComponent).bPLV_AV_ExternalData)
						{
							bc.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
						}
						else
						{
							bc.AreCoolingGeneratorEfficiencyParametersStandard = true;
						}
					}

					if (generatorComponent is P7ColdGeneratorComponentAbsorptionChiller)
					{
						bc.HasColdGeneratorAbsorption = true;

						if (((P7ColdGeneratorComponentAbsorptionChiller)generatorComponent).bEER_ExternalData)
						{
							bc.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
						}
						else if (((P7ColdGeneratorComponentAbsorptionChiller)generatorComponent).bzeta_ExternalData)
						{
							bc.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
						}
						else
						{
							bc.AreCoolingGeneratorEfficiencyParametersStandard = true;
						}
					}

					// Ground probes and ground water both map to the geothermal flag with standard
					// efficiency.
					if (generatorComponent is P7ColdGeneratorComponentGroundProbes)
					{
						bc.HasColdGeneratorGeothermal = true;

						//Only standard values included
						bc.AreCoolingGeneratorEfficiencyParametersStandard = true;
					}

					if (generatorComponent is P7ColdGeneratorComponentGroundWater)
					{
						bc.HasColdGeneratorGeothermal = true;

						//Only standard values included
						bc.AreCoolingGeneratorEfficiencyParametersStandard = true;
					}

					//Look at free cooling
					if (generatorComponent.enumFreeCooling == 1)
					{
						// Only a free-cooling value of exactly 1 sets the flag; other values do
						// not.
						bc.HasColdGeneratorFreeCooling = true;
					}

					//Multi-generator systems
					if (generatorComponent.enumMultiProcessingSystemType != 0)
					{
						// For a multi-generator component, standard factors require both the
						// parallel and the sequential design factor to be negative. A non-negative
						// value in either one, such as 0.5 for parallel, marks detailed planning.
						if (generatorComponent.ff_Par_design < 0 &&
							generatorComponent.ff_Seq_design < 0)
						{
							bc.AreCoolingContributionFactorsForMultiGeneratorSystemsStandard = true;
						}
						else
						{
							bc.AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
						}
					}

					//Power
					bc.IsMaxCoolingPowerEstimated = true;
				}
			}

			//Also found at the AC unit: indirect evaporative chiller

			foreach (P7ACSystemUnit acUnit in this.calculatedBuilding.UnitAC.Values)
			{
				//Look at AC
				if (acUnit.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChiller)
				{
					// The two process values are compared separately, so the combined
					// indirect-evaporative-and-sorption value sets only the sorption flag, not the
					// indirect one.
					bc.IsColdGeneratorWithIndirectCooling = true;
				}
				if (acUnit.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChillerAndSorptionBasedChiller)
				{
					bc.IsColdGeneratorWithSorption = true;
				}
			}

			//Distribution (at circuit level)
			foreach (P7ColdWaterCircuit circuit in this.calculatedBuilding.CircuitColdWater.Values)
			{
				//Distribution (no pipes with lengths included, but used for central / decentral and pumps)
				if (circuit.Distributions.Count == 0)
				{
					// Central or decentral depends only on whether the circuit has distributions;
					// pumps are then checked on every distribution, not just the first.
					bc.HasCoolingDistributionDecentral = true;
				}
				else
				{
					bc.HasCoolingDistributionCentral = true;
				}

				foreach (P7ColdWaterDistribution dist in circuit.Distributions)
				{
					//Look at pumps for determination of energy consumption
					foreach (P7CircuitPumpComponent pump in dist.Pumps)
					{
						// A non-standard pump power sets the detailed-planning flag, and only a
						// standard pump is split by calculation mode, 0 meaning detailed.
						if (!pump.Pump.bP_Pump_Standard)
						{
							//Entry -> detailed planning
							bc.AreCoolingAuxiliaryEnergyFromDetailedPlanning = true;
						}
						else
						{
							if (pump.enumCalculationModePump == 0)
							{
								bc.AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach = true;
							}
							else
							{
								bc.AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach = true;
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Reads ventilation flags from each zone's non-residential mechanical ventilation data and
		/// from all AC system units. Zones whose air conditioning is NotAirConditionioned are
		/// skipped entirely, so their supply/exhaust type and humidification do not count.
		/// </summary>
		private void MapLightingVentilationBalanceCharacteristics()
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			//Residential buildings are not ventilated and air-conditioned in DIN18599 -> assigned in 7-30 if Non-Res-Building
			foreach (
				P0Zone zone in this.calculatedBuilding.Zones.Values)
			{
				if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning !=
					P2Enums.AirConditioning.NotAirConditionioned)
				{
					//Look at type of General air supply and exhaust in the correct ventilation system        
					if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
						P2Enums.MechanicalVentilationInZone.ExtractionOnly)
					{
						bc.HasACSystemsWithOnlyExhaustAir = true;
					}
					else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
							 P2Enums.MechanicalVentilationInZone.ProvidingOnlySupplyAir)
					{
						bc.HasACSystemsWithOnlySupplyAir = true;
					}
					else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone ==
							 P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
					{
						bc.HasACSystemsWithExhaustAndSupplyAir = true;
					}

					//Look at general AC-Conditioning (tother with heating and cooling) in the correct ventilation system            
					if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning ==
						P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
					{
						// Heating-only temperature control sets the two heating flags, and
						// heating-and-cooling control sets those same two plus the two cooling
						// flags. Other air-conditioning values set neither.
						bc.HasACConditioningWithCentralHeating = true;
						bc.HasACSystemsWithCentralAirHeating = true;
					}
					else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning ==
							 P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
					{
						bc.HasACConditioningWithCentralHeating = true;
						bc.HasACConditioningWithCentralCooling = true;
						bc.HasACSystemsWithCentralAirHeating = true;
						bc.HasACSystemsWithCentralAirCooling = true;
					}

					//Look at humidification in the correct ventilation system
					if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.bHasHumidification)
					{
						bc.HasACConditioningWithCentralHumidification = true;
						bc.HasACSystemsWithCentralHumidification = true;
					}
				}
			}

			// Every AC unit marks central AC distribution, so a single AC unit is enough for that
			// flag.
			foreach (P7ACSystemUnit acSystem in this.calculatedBuilding.UnitAC.Values)
			{
				//Look at AC-Distribution
				bc.HasACDistributionCentral = true;

				//Heat recovery
				if (acSystem.enTypeHeatRecovery != P3Enums.HeatRecovery.NoHeatExchange)
				{
					// Any heat-recovery type other than NoHeatExchange sets both this flag and the
					// detailed-planning recovery-rate flag below, because the two tests are
					// identical.
					bc.HasACSystemsWithHeatRecovery = true;
				}

				//eta_HX
				if (acSystem.enTypeHeatRecovery != P3Enums.HeatRecovery.NoHeatExchange)
				{
					bc.AreHeatRecoveryRatesFromDetailedPlanning = true;
				}

				//Volume flow
				if (acSystem.fVdot_mech_min_design < 0)
				{
					// A negative minimum design volume flow counts as standard; zero or more
					// counts as detailed planning.
					bc.AreACVolumeFlowsStandard = true;
				}
				else
				{
					bc.AreACVolumeFlowsFromDetailedPlanning = true;
				}
			}
		}

		/// <summary>
		/// Scans final energy per source and skips sources with no positive input energy. District
		/// heating sources, from cogeneration or a heat plant, and district cooling sources set
		/// their Standard marker when the source is a standard one and copy its non-renewable
		/// primary energy factor.
		/// </summary>
		private void MapFinalEnergyCharacteristics()
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			foreach (P1FinalEnergyValues q_f in calculatedBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
			{
				if (q_f.Q_f_in.fValue > 0)
				{
					P1EnergySource energySource = calculatedBuilding.GetEnergySource(q_f.strEnergySourceID);

					//Look heating for grid
					if (energySource.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration ||
					   energySource.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant)
					{
						if (energySource.bIsStandardEnergySource)
						{
							bc.SourcePrimaryEnergyFactorsForGridHeating.Standard = true;
						}

						// The factor is overwritten on each matching source, so with two district
						// heating sources the last one enumerated from the dictionary is kept. The
						// Standard marker stays true once any source has set it.
						bc.PrimaryEnergyFactorsForGridHeating = energySource.ff_p_notRenewable;
					}

					if (energySource.enCategory == P1Enums.CategoryEnergySource.DistrictCooling)
					{
						if (energySource.bIsStandardEnergySource)
						{
							bc.SourcePrimaryEnergyFactorsForGridCooling.Standard = true;
						}

						bc.PrimaryEnergyFactorsForGridCooling = energySource.ff_p_notRenewable;
					}
				}
			}
		}


		/// <summary>
		/// Maps renewable
		/// </summary>          
		private void MapRenewableCharacteristics()
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			// Wind and PV are tested independently; generators of any other type set nothing.
			foreach (P9RenewableGenerator generator in this.calculatedBuilding.UnitRenewable.Generators)
			{
				//PV and Wind. Rest not yet included
				if (generator is P9RenewableGeneratorWind)
				{
					bc.HasRenewableGeneratorWind = true;
				}
				if (generator is P9RenewableGeneratorPV)
				{
					bc.HasRenewableGeneratorPV = true;
				}
			}
		}

		/// <summary>
		/// Maps one generator component to the DHW flags, using the heating pass's type rules but
		/// writing DHW fields. DHW-only types (electric, heated storage, station, gas flow heater)
		/// are handled here. Types without a case, such as decentral fuel, electric heating or hall
		/// heating, set only the power flag at the end.
		/// </summary>
		private void MapDHWGeneratorComponentCharacteristics(P58HeatGeneratorComponent genComponent)
		{
			BuildingCharacteristics bc = reportProject.Building.Characteristics;

			switch (genComponent.enGenerationType)
			{
				case HgHeatGenerationType.Boiler:
					if (((P58HeatGeneratorBoiler)((P58HeatGeneratorBoilerComponent)genComponent).Generator).enumBoilerType == 5)
					{
						//Holzkessel
						bc.HasDHWGenerationBoilerWood = true;
					}
					else
					{
						//Fossiler Kessel
						bc.HasDHWGenerationBoilerGasOrOil = true;
					}

					//Look at up_aux
					if (((P58HeatGeneratorBoilerComponent)genComponent).bP_aux_Pn_Standard
						&& ((P58HeatGeneratorBoilerComponent)genComponent).bP_aux_pint_Standard)
					{
						bc.AreDHWGeneratorEfficiencyParametersStandard = true;
					}
					else
					{
						bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
					}

					break;

				case HgHeatGenerationType.DistrictHeating:
					bc.HasDHWGenerationLocalOrDistrictDHW = true;

					//Efficiency parameters are always standard in this case
					break;

				case HgHeatGenerationType.BiomassManuallyLoaded:
					bc.HasDHWGenerationBoilerWood = true;

					break;

				case HgHeatGenerationType.HeatPumpRV:
					bc.HasDHWGenerationHeatPump = true;//in RV

					if (((P6HeatGeneratorHeatPump)genComponent.Generator).bDataPerBin_Standard)
					{
						bc.AreDHWGeneratorEfficiencyParametersStandard = true;
					}
					else
					{
						bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
					}

					break;

				case HgHeatGenerationType.HeatPump:
					bc.HasDHWGenerationHeatPump = true; //not in RV

					if (((P58HeatGeneratorHeatPump)genComponent.Generator).bDataPerBin_Standard)
					{
						bc.AreDHWGeneratorEfficiencyParametersStandard = true;
					}
					else
					{
						bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
					}

					break;

				case HgHeatGenerationType.SorptionGasHeatPump:
					bc.HasDHWGenerationHeatPump = true;

					if (((P58HeatGeneratorSorptionHeatPump)genComponent.Generator).bDataPerBin_Standard)
					{
						bc.AreDHWGeneratorEfficiencyParametersStandard = true;
					}
					else
					{
						bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
					}

					break;

				case HgHeatGenerationType.CombinedHeatPowerGeneration:
					bc.HasDHWGenerationCHP = true;

					bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

					break;

				case HgHeatGenerationType.Solar:
					bc.HasDHWGenerationSolarThermal = true;

					//Look at beta_0
					if (((P58HeatGeneratorSolar)genComponent.Generator).beta_0_Standard)
					{
						bc.AreDHWGeneratorEfficiencyParametersStandard = true;
					}
					else
					{
						bc.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
					}

					//Look at bA_c                                               
					if (((P58HeatGeneratorSolarComponent)genComponent).bA_c_Standard)
					{
						//Standard -> Free
						bc.IsDHWSolarCollectorAreaStandard = true;
					}
					else
					{
						//Standard -> Predefined
						bc.IsDHWSolarCollectorFreeEntry = true;
					}

					break;

				case HgHeatGenerationType.DHWElectric:
					bc.HasDHWGenerationElectrical = true;
					break;

				case HgHeatGenerationType.DHWHeatedStorage:
					// Heated storage is reported as electrical DHW generation, the same flag as
					// DHWElectric.
					bc.HasDHWGenerationElectrical = true;

					break;

				case HgHeatGenerationType.DHWLinkedToHeating:
					// A DHW generator linked to heating recurses into its LinkedGenerator, which
					// sets that generator's type and power flags. Afterwards this component's own
					// bQdot_N_Standard still sets a power flag, so both power flags can become
					// true. The cast requires the component to be a P8DHWGeneratorLinkedToHeating.
					MapDHWGeneratorComponentCharacteristics(((P8DHWGeneratorLinkedToHeating)genComponent).LinkedGenerator);
					break;

				case HgHeatGenerationType.DHWStation:
					bc.HasDHWGenerationOther = true;
					break;

				case HgHeatGenerationType.DHWGasFlowHeater:
					bc.HasDHWGenerationOther = true;
					break;
			}

			//Look at Power
			if (genComponent.bQdot_N_Standard)
			{
				//Standard -> entry
				bc.IsDHWGeneratorPowerStandard = true;
			}
			else
			{
				//Standard -> Predefined
				bc.IsDHWGeneratorPowerProductValue = true;
			}
		}

		/// <summary>
		/// Sums fan power and design volume flows of all AC units into the supply and exhaust
		/// entries of reportProject.Building.Ventilation, averages their operating time and derives
		/// fan power per flow. The sums are added onto whatever the ventilation object already
		/// holds, so calling this twice doubles them.
		/// </summary>
		private void MapBalanceVentilationOverall()
		{
			VentilationSystem vc = reportProject.Building.Ventilation;

			//Initialise total area and total volume                  
			float totalArea = 0;
			float totalVolume = 0;
			foreach (P0Zone zone in this.calculatedBuilding.Zones.Values)
			{
				float area = zone.Geometry.fA_NGF;
				totalArea += area;
				float volume = zone.Geometry.fV_e;
				totalVolume += volume;
			}

			//1.) Sum up fan power from P_sfp values of all ac systems                  
			//2.) Sum up design volume flows of all ac systems                  
			//3.) Calc mean full operating time with one AC system assumption

			//Initialization only                  
			float operatingTime = 0;

			// With no AC units this loop does nothing, and the mean operating time below is set to
			// 0 instead of dividing by zero.
			foreach (P7ACSystemUnit acSystem in this.calculatedBuilding.UnitAC.Values)
			{
				vc.SupplyAir.FanPower += acSystem.fP_sfp_ZUL;
				vc.ExhaustAir.FanPower += acSystem.fP_sfp_ABL;

				vc.SupplyAir.DesignVolumeFlow += acSystem.P3ResultsForUnit.fVdot_ac_ZUL;
				vc.ExhaustAir.DesignVolumeFlow += acSystem.P3ResultsForUnit.fVdot_ac_ABL;

				// Operating time adds daily hours times operating days for each AC unit, e.g. 12 h
				// x 250 d = 3000 h; the sum is divided by the number of units to give the mean, and
				// the cast to int drops the fraction.
				operatingTime += acSystem.P3ResultsForUnit.ft_v_op_d * acSystem.P3ResultsForUnit.fd_op_a;
			}
			// Calculate mean values and check 
			vc.MeanFullOperatingTime = this.calculatedBuilding.UnitAC.Count > 0 ? (int)(operatingTime / this.calculatedBuilding.UnitAC.Count) : 0;

			// The 0.1 threshold keeps the division away from zero or tiny flows; below it,
			// FanPowerPerFlow keeps its previous value. For example, FanPower 1.5 and
			// DesignVolumeFlow 2.0 give 1.5 / 2.0 * 3600 = 2700.
			if (vc.SupplyAir.DesignVolumeFlow > 0.1f)
			{
				vc.SupplyAir.FanPowerPerFlow = vc.SupplyAir.FanPower / vc.SupplyAir.DesignVolumeFlow * 3600; //[Wh/m³]
			}
			if (vc.ExhaustAir.DesignVolumeFlow > 0.1f)
			{
				vc.ExhaustAir.FanPowerPerFlow = vc.ExhaustAir.FanPower / vc.ExhaustAir.DesignVolumeFlow * 3600; //[Wh/m³]
			}

			//Read for all areas the lighting and generalized L_VAC values
			int counter = 1;
			foreach (P0Zone zone in this.calculatedBuilding.Zones.Values)
			{
				//Only if ventilated and Non-residential we can do something here      
				if (zone.ResultsParameterZone.IsVentilated && zone.ResultsParameterZone.bIsNonResidentialZone)
				{
					//Get P3 results Lighting         
					var support = zone.P3Results;
				}

				counter++;
			}
		}

		private void MapDHWBalanceOverall()
		{
			// A new HVACSystem replaces any DHWSystem set before, so earlier DHW balance data on
			// the report is discarded.
			reportProject.Building.DHWSystem = new HVACSystem();

            HVACEnergyBalanceAtBuildingLevel eb = reportProject.Building.DHWSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel();

            //Initialize TotalConditionedArea
            eb.TotalConditionedArea = calculatedBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

			//Read DHW energy balance 
			eb.EnergyAbsolute = new HVACEnergyForConditionedAreas();
			float ATotal = 0;
			int serviceCounter = 0;
			// Sum up serviced Area
			foreach (P0Zone zone in this.calculatedBuilding.Zones.Values)
			{
				//Add area of groups that are serviced
				if (zone.NetEnergy.DHW.fValue > 0)
				{
					// Only zones with positive DHW net energy count as serviced. For example,
					// zones of area 100 and 50 with DHW demand and one of 80 without give
					// TotalServicedArea 150 and NumberOfServicedZones 2.
					ATotal += zone.Geometry.fA_NGF;
					serviceCounter += 1;
				}
			}
			eb.TotalServicedArea = ATotal;
			eb.NumberOfServicedZones = serviceCounter;
			// Add Units of dhw
			foreach (P8DHWGenerationUnit unit in this.calculatedBuilding.UnitDHW.Values)
			{
				// Each DHW unit's annual fQ_w is passed together with the same EnergyAbsolute
				// instance created above, so all units target one shared object.
				this.ajAuxSetResultL(unit.ResultsEnergy.Annual.fQ_w, eb.EnergyAbsolute);
            }
		}
	}
}
