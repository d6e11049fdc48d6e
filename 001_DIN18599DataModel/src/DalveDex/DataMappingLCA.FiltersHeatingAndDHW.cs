/*
 * Derives report content for a building's heating, hot water, cooling, ventilation and renewable
 * systems from the calculated building model. The filter methods inspect the unit and circuit
 * collections of calculatedBuilding and call a matching mapping method for each kind of system
 * they find. Heating and DHW walk generators, circuits and unit-circuit interrelations and set
 * boolean flags on reportBuilding.Characteristics. These flags are only ever set to true here, so
 * results build up over all items and opposing flags such as standard and product value can both
 * end up true. FilterVisibilities gates Heating, DHW, Cooling and ventilation on
 * reportProject.Visibilities and then finishes with SupplementDatamapping.
 */
using System.Linq;

namespace DalveDex
{
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        /// Calls one cooling-related mapping method for each feature found among the cooling units
        /// and circuits. Each test is independent, so several methods can run in one call, in the
        /// order written. The Cast requires every UnitCooling value to be a P7ColdGenerationUnit;
        /// if one is not, enumeration throws InvalidCastException.
        /// </summary>
        private void Filter3C4CUnitCircuitDistribution()
        {
            // The Count guard only skips the query; on an empty collection Any would return false
            // anyway.
            if (calculatedBuilding.UnitCooling.Values.Count > 0)
                if (calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.enCoolemissionstype == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEmissionsType.CoolCeiling).Any())
                { this.CircuitLDSC(); }  
            // Cold water circuit mapping runs either when a cooling ceiling unit exists or when
            // any cold water circuit exists. A building with cold water circuits but no cooling
            // units still gets it.
            if ((calculatedBuilding.UnitCooling.Values.Count > 0
            && 
            calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.enCoolemissionstype == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEmissionsType.CoolCeiling).Any()) || calculatedBuilding.CircuitColdWater.Values.Count >0)
            { this.CircuitCW(); }   
            // Floor cooling is a separate emission type from ceiling cooling, so a building with
            // both triggers CircuitLDSC, CircuitCW and UnitCFloor.
            if (calculatedBuilding.UnitCooling.Values.Count > 0)
                if (calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.enCoolemissionstype == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEmissionsType.CoolFloor).Any())
                { this.UnitCFloor(); }      
            // This test and the next two read boolean equipment flags on the units rather than the
            // emission type, so they are independent of the ceiling and floor checks.
            if (calculatedBuilding.UnitCooling.Values.Count > 0)
                if (calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.bHasCoolWheel == true).Any())
                { this.UnitCRecup(); }      
            if (calculatedBuilding.UnitCooling.Values.Count > 0)
                if (calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.bHasCoolWin == true).Any())
                { this.UnitCoolWinSec(); }   
            if (calculatedBuilding.UnitCooling.Values.Count > 0)
                if (calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.bHasCoolDryer == true).Any())
                { this.UnitCoolDryer(); }   
            // Air handling and residential air heating mapping depend only on their circuit
            // collections, not on the cooling units.
            if (calculatedBuilding.CircuitAir.Values.Count>0)
                { this.CircuitAHU(); }  
            if (calculatedBuilding.CircuitHeatAirRV.Values.Count >0)
               { this.CircuitHAirRV(); }
            // Uses the same either-or rule as the cold water case: a convector AC unit or any AC
            // cold water circuit triggers CircuitAC.
            if ((calculatedBuilding.UnitCooling.Values.Count > 0 
                && calculatedBuilding.UnitCooling.Values.Cast<DIN18599DataModel.P7Cooling.P7ColdGenerationUnit>().Where(m => m.enCoolemissionstype == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEmissionsType.ConvectorAC).Any()) || calculatedBuilding.CircuitColdWaterAC.Values.Count >0)
            { this.CircuitAC();  } 
        }

        /// <summary>
        /// Maps AC units only when at least one has one of the four listed air-cooled or
        /// water-cooled split or monobloc equipment types. Units of other types alone do not
        /// trigger UnitAC, and every UnitAC value must cast to P7ACSystemUnit.
        /// </summary>
        private void Filter3C5CUnitAC()
        {
            if (calculatedBuilding.UnitAC.Values.Count > 0)
                if (calculatedBuilding.UnitAC.Values.Cast<DIN18599DataModel.P7Cooling.P7ACSystemUnit>().Where(m =>
                (
                (m.eCoolEquipmentType == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEquipmentType.AirCooledSplitEvaporator)
                ||
                (m.eCoolEquipmentType == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEquipmentType.AirCooledMonobloc)
                ||
                (m.eCoolEquipmentType == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEquipmentType.WaterCooledSplitEvaporator)
                ||
                (m.eCoolEquipmentType == DIN18599DataModel.DIN18599Enumerations.P7Enums.CoolEquipmentType.WaterCooledSplitCondenser)
                )
                ).Any())
                { this.UnitAC();  } 
        }

        /// <summary>
        /// Adds renewable and fuel parameter sets for PV, battery, grid, wind and wood-based
        /// boilers, each decided by its own test.
        /// </summary>
        private void Filter3C4RenewabelEnergy()
        {
            if (calculatedBuilding.UnitRenewable.GetPVGenerators().Count > 0)
            { this.AddParamPV();  } 
            if (calculatedBuilding.UnitRenewable.bHasBattery)
            { this.AddParamBattery();  } 
            // Grid parameters are added whenever PV or wind generators exist, or when the grid
            // need is positive. For example, with no generators and Q_gridneed 0 nothing is added,
            // while with no generators and 0.1 the grid set is added.
            if (calculatedBuilding.UnitRenewable.GetPVGenerators().Count > 0 
                || calculatedBuilding.UnitRenewable.GetWindGenerators().Count > 0 
                || (double)calculatedBuilding.UnitRenewable.ResultsEnergy.Q_gridneed.fValue > 0)
            { this.AddParamElectricityGrid();  } 
            if (calculatedBuilding.UnitRenewable.GetWindGenerators().Count > 0)
            { this.AddParamWindTurbine();  } 
            // Pairs each heating unit with each of its generators and looks for a generator whose
            // Energy_Source integer parameter equals WOOD. The null test guards the second
            // GetParameter call, so a generator for which GetParameter returns null is skipped
            // rather than dereferenced.
            if (calculatedBuilding.UnitHeating.Values.Count > 0)
               if (calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>()
                        .SelectMany(x => x.Generators, (x, c) => new { Unit = x, Generator = c })
                        .Where(g => g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source") != null
                            && g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source").iValueNonConvertional == (int)DIN18599DataModel.P0GeneralModel.enumENERGY_SOURCE.WOOD)
                        .Select(g => g.Unit).Any()
            )
            { this.AddParamBoilerWood();  } 
            // Same query as the wood case but with CHIPS; a unit holding both a wood and a chips
            // generator triggers both methods.
            if (calculatedBuilding.UnitHeating.Values.Count > 0)
               if (calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>()
                        .SelectMany(x => x.Generators, (x, c) => new { Unit = x, Generator = c })
                        .Where(g => g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source") != null
                            && g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source").iValueNonConvertional == (int)DIN18599DataModel.P0GeneralModel.enumENERGY_SOURCE.CHIPS)
                        .Select(g => g.Unit).Any()
            )
            { this.AddParamBoilerChips();  } 
        }

        /// <summary>
        /// Runs the heating, DHW, cooling and mechanical ventilation mappings only when the
        /// matching visibility flag of the report project is set.
        /// </summary>
        private void FilterVisibilities()
        {
            if (reportProject.Visibilities.IsHeated)
            { this.Heating();  } 
            if (reportProject.Visibilities.HasDHW)
            { this.DHW();  } 
            if (reportProject.Visibilities.IsCooled)
            { this.Cooling();  } 
            if (reportProject.Visibilities.IsMechanicallyVentilated)
            { this.MechanicallyVentilatedSM();  } 
            // The pellet boiler check sits here rather than in Filter3C4RenewabelEnergy and does
            // not depend on IsHeated, only on heating units existing.
            if (calculatedBuilding.UnitHeating.Values.Count > 0)
               if (calculatedBuilding.UnitHeating.Values.Cast<DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit>()
                        .SelectMany(x => x.Generators, (x, c) => new { Unit = x, Generator = c })
                        .Where(g => g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source") != null
                            && g.Generator.GetGenerator().GetParameter<DIN18599DataModel.P0GeneralParameters.P0ParameterInt>("Energy_Source").iValueNonConvertional == (int)DIN18599DataModel.P0GeneralModel.enumENERGY_SOURCE.PELLETS)
                        .Select(g => g.Unit).Any()
            )
            { this.AddParamBoilerPellets();  } 
            // Runs last and unconditionally, after every mapping above has been applied.
            this.SupplementDatamapping();
        }

        /// <summary>
        /// Sets heating characteristics from every generator of every heating unit, then from the
        /// heat water circuits, then from the interrelations between units and circuits.
        /// </summary>
        private void Heating()
        {
            // All flags below are written through this characteristics object.
            AlsaDex.BuildingCharacteristics characteristics = reportBuilding.Characteristics;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit unit in calculatedBuilding.UnitHeating.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent generator in unit.Generators)
                {
                    switch (generator.enGenerationType)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler:
                            // Assumes a Boiler-type generator is a P58HeatGeneratorBoilerComponent
                            // wrapping a P58HeatGeneratorBoiler; if it is not, the as-casts yield
                            // null and the member access throws.
                            switch (((generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler).enumBoilerType)
                            {
                                case (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.BoilerType.Wood: characteristics.Heating.HasHeatGenerationBoilerWood = true;
                                    break;
                                // Any boiler type other than Wood, including values without a
                                // name, counts as gas or oil.
                                default: characteristics.Heating.HasHeatGenerationBoilerGasOrOil = true;
                                    break;
                            }                        
                            // Efficiency counts as standard only when both auxiliary power flags
                            // are standard; if either one is false, product values are reported.
                            if ((generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard
                                && (generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }                          
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DistrictHeating:
                            characteristics.Heating.HasHeatGenerationLocalOrDistrictHeating = true;
                            break;
                        // A manually loaded biomass generator is reported with the same wood
                        // boiler flag as a Wood boiler.
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
                            characteristics.Heating.HasHeatGenerationBoilerWood = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DecentralFuelSystem:
                            characteristics.Heating.HasHeatGenerationOther = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.ElectricHeating:
                            characteristics.Heating.HasHeatGenerationElectrical = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV:
                            characteristics.Heating.HasHeatGenerationHeatPump = true;
                            // HeatPumpRV reads its per-bin flag from the residential ventilation
                            // heat pump type, unlike the HeatPump case below, and a mismatched
                            // generator type throws here.
                            if ((generator.Generator as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump).bDataPerBin_Standard)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump:
                            characteristics.Heating.HasHeatGenerationHeatPump = true;
                            if ((generator.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump).bDataPerBin_Standard)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                            characteristics.Heating.HasHeatGenerationHeatPump = true;
                            if ((generator.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                            characteristics.Heating.HasHeatGenerationCHP = true;
                            // CHP always reports product-value efficiency, with no standard check.
                            characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar:
                            characteristics.Heating.HasHeatGenerationSolarThermal = true;
                            if ((generator.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar).beta_0_Standard)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }
                            // Solar sets two independent flag pairs: collector efficiency from the
                            // generator and collector area from the component.
                            if ((generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).bA_c_Standard)
                            {
                                characteristics.Renewable.IsHeatingSolarCollectorAreaStandard = true;
                            }
                            else
                            {
                                characteristics.Renewable.IsHeatingSolarCollectorFreeEntry = true;
                            }
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HallHeatingDecentral:
                            characteristics.Heating.HasHeatGenerationHallHeaters = true;
                            // A negative design efficiency is reported as standard and any value
                            // of zero or above as a product value, so 0 counts as a product value.
                            if ((generator.Generator as DIN18599DataModel.P58HeatingDHWSystems.P5HeatGeneratorHallHeatingDecentral).feta_h_gen_design < 0)
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            }
                            else
                            {
                                characteristics.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            }
                            break;
                        // DHW stations and gas flow heaters, like any type without a case, set no
                        // heating generation flag but still reach the power check and DHW link
                        // below.
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWStation:
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                            break;
                    }
                    
                    // Runs for every generator whatever its generation type.
                    if (generator.bQdot_N_Standard)
                    {
                        characteristics.Heating.IsHeatingGeneratorPowerStandard = true;
                    }
                    else
                    {
                        characteristics.Heating.IsHeatingGeneratorPowerProductValue = true;
                    }

                    // Heating generators that also serve a DHW unit feed DHW characteristics here,
                    // so these can be set even when DHW() is never called.
                    if (generator.LinkedDHWUnit != null)
                    {
                        this.CalculateDHWGenerator(generator);
                    }
                }

                // Any unit with two or more generators marks contribution factors as standard. For
                // example, one unit with 2 generators and another with 1 sets the flag once, from
                // the first unit.
                if (unit.Generators.Count > 1)
                {
                    characteristics.Heating.AreHeatingContributionFactorsForMultiGeneratorSystemsStandard = true;
                }
            }

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P5HeatWaterCircuit circuit in calculatedBuilding.CircuitHeatWater.Values)
            {
                // A heating circuit with no distribution counts as decentral and any distribution
                // makes it central, so a building with both kinds of circuit gets both flags.
                if (circuit.Distributions.Count == 0)
                {
                    characteristics.Heating.HasHeatingDistributionDecentral = true;
                }
                else
                {
                    characteristics.Heating.HasHeatingDistributionCentral = true;

                    // Only the first distribution's pipes are checked, and it must be a
                    // P5HeatDistribution. When its pipes mix standard and planned lengths, both
                    // length flags become true.
                    foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in (circuit.Distributions[0] as DIN18599DataModel.P58HeatingDHWSystems.P5HeatDistribution).Pipes)
                    {
                        if (pipe.bL_Standard)
                        {
                            characteristics.Heating.AreHeatingDistributionPipeLengthStandard = true;
                        }
                        else
                        {
                            characteristics.Heating.AreHeatingDistributionPipeLengthFromDetailedPlanning = true;
                        }
                    }
                }
            }

            // Any interrelation that links a heat generation unit with a contribution below 1
            // marks the factors as coming from detailed planning. For example, 0.6 sets the flag
            // and 1.0 does not. A lookup result of another type, or null, fails the is-test. This
            // flag can be true together with the standard flag set above.
            foreach (DIN18599DataModel.P0GeneralModel.P0UnitCircuitInterrelationElement interrelation in calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (calculatedBuilding.GetUnitSafe(interrelation.strIDUnit) is DIN18599DataModel.P58HeatingDHWSystems.P5HeatGenerationUnit 
                    && interrelation.fContribution < 1)
                {
                    characteristics.Heating.AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                }
            }
        }

        /// <summary>
        /// Sets hot water characteristics from the generators of the DHW units, the DHW circuits
        /// and their distributions, and the interrelations, following the same pattern as Heating.
        /// </summary>
        private void DHW()
        {
            AlsaDex.BuildingCharacteristics characteristics = reportBuilding.Characteristics;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit unit in calculatedBuilding.UnitDHW.Values)
            {
                foreach (DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent generator in unit.Generators)
                {
                    // Each generator goes to CalculateDHWGenerator, the same helper Heating uses
                    // for generators linked to a DHW unit.
                    this.CalculateDHWGenerator(generator);
                }

                // Two or more generators in any DHW unit mark its contribution factors as
                // standard.
                if (unit.Generators.Count > 1)
                {
                    characteristics.DHW.AreDHWContributionFactorsForMultiGeneratorSystemsStandard = true;
                }
            }

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWCircuit circuit in calculatedBuilding.CircuitDHW.Values)
            {
                // A DHW circuit without distributions is decentral; otherwise only its first
                // distribution decides the result.
                if (circuit.Distributions.Count == 0)
                {
                    characteristics.DHW.HasDHWDistributionDecentral = true;
                }
                else
                {
                    // Assumes the first distribution is a P8DHWDistribution; if it is not, the
                    // as-cast yields null and the next member access throws.
                    var distribution = circuit.Distributions[0] as DIN18599DataModel.P58HeatingDHWSystems.P8DHWDistribution;

                    // check leitungsverteilung
                    if (distribution.enumDistributionType != (int)DIN18599DataModel.DIN18599Enumerations.P58Enums.PipeDistributionType.PipeDistribution)
                    {
                        // Any distribution type other than pipe distribution is reported as
                        // decentral, even though the circuit has a distribution.
                        characteristics.DHW.HasDHWDistributionDecentral = true;
                    }
                    else
                    {
                        if (distribution.enumCirculation == 1) // no circulation
                        {
                            characteristics.DHW.HasDHWDistributionCentral = true;
                        }
                        else
                        {
                            // Any circulation value other than 1 counts as circulation, and only
                            // in that case is the source of the operating time recorded.
                            characteristics.DHW.HasDHWDistributionCirculation = true;

                            if (distribution.bz_Standard)
                            {
                                characteristics.DHW.IsDHWCirculationOperatingTimeFromStandard = true;
                            }
                            else
                            {
                                characteristics.DHW.IsDHWCirculationOperatingTimeFromDetailedPlanning = true;
                            }
                        }

                    }

                    // Pipe length flags are collected for every distribution type, including
                    // distributions reported as decentral above.
                    foreach (DIN18599DataModel.P58HeatingDHWSystems.P58CircuitPipeComponent pipe in distribution.Pipes)
                    {
                        if (pipe.bL_Standard)
                        {
                            characteristics.DHW.AreDHWDistributionPipeLengthStandard = true;
                        }
                        else
                        {
                            characteristics.DHW.AreDHWDistributionPipeLengthFromDetailedPlanning = true;
                        }
                    }
                }
            }

            // Any interrelation that links a DHW unit with a contribution below 1, for example
            // 0.5, marks detailed-planning factors; this can coexist with the standard flag.
            foreach (DIN18599DataModel.P0GeneralModel.P0UnitCircuitInterrelationElement interrelation in calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (calculatedBuilding.GetUnitSafe(interrelation.strIDUnit) is DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit 
                    && interrelation.fContribution < 1)
                {
                    characteristics.DHW.AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                }
            }
        }
    }
}
