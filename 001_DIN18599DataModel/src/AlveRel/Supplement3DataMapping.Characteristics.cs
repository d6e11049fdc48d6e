/*
 * Derives the yes/no characteristics of a building report from a calculated building model. Each
 * private mapper walks one part of calculatedBuilding (heating, hot water, cooling, ventilation,
 * final energy by source, renewables) and sets flags on reportProject.Building.Characteristics.
 * The boolean flags are only ever set to true here and never cleared, so a flag records that at
 * least one unit, circuit or generator met its condition, and paired flags such as Standard and
 * FromProductValues can both end up true. mapHeating and mapDHW share mapLinkedDHW, which
 * classifies one generator for hot water and calls itself for generators that wrap a heating
 * generator. Both fields must be set before any mapper runs, since each mapper dereferences them
 * directly.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P9Renewable;
using CyvaNo;
using DIN18599DataModel.P7Cooling;

namespace AlveRel
{
    /// <summary>
    /// Implementation of IAlveRel
    /// </summary>
    public partial class Supplement3DataMapping : IAlveRel
    {

        #region private helper functions

        /// <summary>
        /// Map the heat generation system parameters
        /// </summary>
        private void mapHeating()
        {
            // Every branch below writes to this one cached instance, so flags accumulate across
            // all heating units and generators.
            BuildingCharacteristics ch = reportProject.Building.Characteristics;

            //heat generation system parameters

            foreach (P5HeatGenerationUnit unit_Heat in calculatedBuilding.UnitHeating.Values)
            {
                // Each generator of each heating unit is classified on its own. A wood boiler in
                // one unit and a gas boiler in another leave both boiler flags true.
                foreach (P58HeatGeneratorComponent gen in unit_Heat.Generators)
                {

                    // The switch has no default, so unlisted generation types set no type or
                    // efficiency flag. The power flag and the linked DHW check after the switch
                    // still run for them.
                    switch (gen.enGenerationType)
                    {
                        case P58Enums.HgHeatGenerationType.Boiler:
                            // The component's Generator is cast to a boiler to read its boiler
                            // type. Only the biomass type counts as wood; every other boiler type
                            // is reported as gas or oil.
                            if(((gen as P58HeatGeneratorBoilerComponent).Generator as P58HeatGeneratorBoiler).enumBoilerType == (short)P58Enums.HgBoilerType.BiomassBoiler)
                                ch.HasHeatGenerationBoilerWood = true;
                            else
                                ch.HasHeatGenerationBoilerGasOrOil = true;
                            

                            // Efficiency counts as standard only when both auxiliary power values
                            // are standard. If either one is user-given, the product-value flag is
                            // set instead.
                            if ((gen as P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard && (gen as P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            break;

                        case P58Enums.HgHeatGenerationType.DistrictHeating:
                            ch.HasHeatGenerationLocalOrDistrictHeating = true;
                            //there are no further characteristics for this generator
                            break;

                        // Manually loaded biomass shares the wood-boiler flag with a biomass
                        // boiler but sets no efficiency flag.
                        case P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:                            
                            ch.HasHeatGenerationBoilerWood = true;
                            break;

                        // Decentral fuel systems fall under the catch-all other flag.
                        case P58Enums.HgHeatGenerationType.DecentralFuelSystem:
                            ch.HasHeatGenerationOther = true;
                            break;

                        case P58Enums.HgHeatGenerationType.ElectricHeating:
                            ch.HasHeatGenerationElectrical = true;
                            break;

                        // This case reads its standard flag from a P6HeatGeneratorHeatPump, while
                        // the case below reads it from a P58HeatGeneratorHeatPump. Both feed the
                        // same heat pump and efficiency flags.
                        case P58Enums.HgHeatGenerationType.HeatPumpRV:
                            ch.HasHeatGenerationHeatPump = true;

                            if ((gen.Generator as P6HeatGeneratorHeatPump).bDataPerBin_Standard)                                
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            break;

                        case P58Enums.HgHeatGenerationType.HeatPump:
                            ch.HasHeatGenerationHeatPump = true;

                            if ((gen.Generator as P58HeatGeneratorHeatPump).bDataPerBin_Standard)
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            break;

                        // Sorption gas heat pumps are also reported as heat pumps. The three heat
                        // pump cases differ only in the generator class they cast to.
                        case P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                            ch.HasHeatGenerationHeatPump = true;

                            if ((gen.Generator as P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard)
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            break;

                        case P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                            ch.HasHeatGenerationCHP = true;

                            // CHP has no standard-data switch here, so its efficiency is reported
                            // as product values unconditionally.
                            ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            break;

                        // Solar sets two independent flag pairs. Efficiency comes from
                        // beta_0_Standard on the generator, and collector area comes from
                        // bA_c_Standard on the component itself.
                        case P58Enums.HgHeatGenerationType.Solar:
                            ch.HasHeatGenerationSolarThermal = true;

                            if ((gen.Generator as P58HeatGeneratorSolar).beta_0_Standard)
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;

                            if ((gen as P58HeatGeneratorSolarComponent).bA_c_Standard)
                                ch.IsHeatingSolarCollectorAreaStandard = true;
                            else
                                ch.IsHeatingSolarCollectorFreeEntry = true;

                            break;

                        case P58Enums.HgHeatGenerationType.HallHeatingDecentral:
                            ch.HasHeatGenerationHallHeaters = true;

                            // A negative design efficiency marks standard values. Zero or any
                            // positive value, e.g. 0.9, counts as a product value.
                            if((gen.Generator as P5HeatGeneratorHallHeatingDecentral).feta_h_gen_design < 0f)//Standard
                                ch.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                ch.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;

                        // These hot-water-only types set no heating flag but still reach the power
                        // check and linked DHW check below.
                        case P58Enums.HgHeatGenerationType.DHWStation:                            
                            break;

                        case P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                            break;
                    }

                    // Runs for every generator whatever its type, so types with no case above
                    // still decide the generator power flags.
                    if (gen.bQdot_N_Standard)
                        ch.IsHeatingGeneratorPowerStandard = true;
                    else
                        ch.IsHeatingGeneratorPowerProductValue = true;

                    //DHW Gen linked to heating System
                    if (gen.LinkedDHWUnit != null)
                        mapLinkedDHW(gen);

                }

                // This flag is set purely from the generator count, two or more in one unit. The
                // detailed-planning counterpart comes from the interrelations loop at the end.
                if (unit_Heat.Generators.Count > 1)
                    ch.AreHeatingContributionFactorsForMultiGeneratorSystemsStandard = true;
            }

            //heat distribution parameters
            foreach (P5HeatWaterCircuit circuit in calculatedBuilding.CircuitHeatWater.Values)
            {
                // A heating circuit with no distributions counts as decentral; one with at least
                // one distribution counts as central.
                if (circuit.Distributions.Count == 0)
                    ch.HasHeatingDistributionDecentral = true;
                else
                {
                    ch.HasHeatingDistributionCentral = true;

                    // Only the first distribution's pipes are inspected, after a cast to
                    // P5HeatDistribution. Each pipe sets either the standard or the
                    // detailed-planning length flag, so a mix of pipes sets both.
                    foreach (P58CircuitPipeComponent c in (circuit.Distributions[0] as P5HeatDistribution).Pipes)
                    {
                        if (c.bL_Standard)
                            ch.AreHeatingDistributionPipeLengthStandard = true;
                        else
                            ch.AreHeatingDistributionPipeLengthFromDetailedPlanning = true;
                    }
                }
                
            }

            // Interrelations link units to circuits with a contribution share. A heating unit with
            // a share below 1.0 marks detailed planning, e.g. two units splitting a circuit
            // 0.6/0.4. A share of exactly 1.0 sets nothing.
            foreach (P0UnitCircuitInterrelationElement element in calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
            {
                // The unit is found by ID and type-tested. If GetUnitSafe returns null or a
                // non-heating unit, the is test fails and the interrelation is skipped.
                if ((calculatedBuilding.GetUnitSafe(element.strIDUnit) is P5HeatGenerationUnit) && (element.fContribution < 1.0f))
                {
                    ch.AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                }
            }
        }

        /// <summary>
        /// Map the DHW system parameters
        /// </summary>
        private void mapDHW()
        {
            // This is the same characteristics object used by mapHeating. DHW flags set there
            // through linked heating generators merge with the ones set here.
            BuildingCharacteristics ch = reportProject.Building.Characteristics;

            //DHW generation system
            foreach (P8DHWGenerationUnit unit_DHW in calculatedBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gen in unit_DHW.Generators)
                {
                    // Every DHW generator goes through mapLinkedDHW, the routine mapHeating also
                    // uses for heating generators with a linked DHW unit.
                    mapLinkedDHW(gen);
                }

                // The count rule matches heating: two or more DHW generators in a unit set the
                // standard contribution flag.
                if (unit_DHW.Generators.Count > 1)
                    ch.AreDHWContributionFactorsForMultiGeneratorSystemsStandard = true;
            }


            //DHW distribution
            foreach (P8DHWCircuit circuit in calculatedBuilding.CircuitDHW.Values)
            {
                // A DHW circuit with no distributions counts as decentral.
                if (circuit.Distributions.Count == 0)
                    ch.HasDHWDistributionDecentral = true;
                else
                {
                    // Only the first distribution is evaluated, after a cast to P8DHWDistribution.
                    P8DHWDistribution distr = circuit.Distributions[0] as P8DHWDistribution;

                    // A distribution type other than the enum's default value counts as decentral.
                    // Only the default type reaches the circulation check, where no circulation
                    // means plain central and any other value means circulation.
                    if (distr.enumDistributionType != (short)default(P58Enums.P58DHWRelevantDistribution))
                        ch.HasDHWDistributionDecentral = true;
                    else if (distr.enumCirculation == (short)P58Enums.HdCirculationType.WithoutCirculation)
                        ch.HasDHWDistributionCentral = true;
                    else
                    {
                        ch.HasDHWDistributionCirculation = true;

                        // The circulation operating time is classified only when circulation
                        // exists.
                        if (distr.bz_Standard)//Standard
                            ch.IsDHWCirculationOperatingTimeFromStandard = true;
                        else
                            ch.IsDHWCirculationOperatingTimeFromDetailedPlanning = true;
                    }

                    // Each pipe sets one of the two length flags, so mixed pipes leave both set.
                    foreach (P58CircuitPipeComponent c in distr.Pipes)
                    {
                        if (c.bL_Standard)
                            ch.AreDHWDistributionPipeLengthStandard = true;
                        else
                            ch.AreDHWDistributionPipeLengthFromDetailedPlanning = true;
                    }
                }
            }


            // This repeats the heating rule for DHW units: any DHW unit with a contribution share
            // below 1.0 marks the factors as detailed planning.
            foreach (P0UnitCircuitInterrelationElement element in calculatedBuilding.UnitCircuitInterrelation.Interrelations.Values)
            {
                if ((calculatedBuilding.GetUnitSafe(element.strIDUnit) is P8DHWGenerationUnit) && (element.fContribution < 1.0f))
                {
                    ch.AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                }
            }
        }

        /// <summary>
        /// Map the cooling system parameters
        /// </summary>
        private void mapCooling()
        {
            BuildingCharacteristics ch = reportProject.Building.Characteristics;

            //cold generation system
            foreach (P7ColdGenerationUnit unit_cold in calculatedBuilding.UnitCooling.Values)
            {
                // Generators are tested by runtime type with separate if statements rather than a
                // chain, so each block below is an independent check on the same component.
                foreach (P7ColdGeneratorComponent gen in unit_cold.Generators)
                {
                    // For compression chillers, any one of a positive design SEER, external EER
                    // data or external part-load data marks product values; only when none is
                    // present is efficiency standard. For example, fSEER_design = 0 with
                    // bEER_ExternalData true still yields product values.
                    if (gen is P7ColdGeneratorComponentCompressionChiller)
                    {
                        // A compression chiller flagged as district cooling is reported as
                        // local/district cooling instead of compression.
                        if ((gen as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                            ch.HasColdGeneratorLocalOrDistrictCooling = true;
                        else
                            ch.HasColdGeneratorCompression = true;

                        //#4 EER
                        if ((gen as P7ColdGeneratorComponentCompressionChiller).fSEER_design > 0.0f)                            
                            ch.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        else if ((gen as P7ColdGeneratorComponentCompressionChiller).bEER_ExternalData)                            
                            ch.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        else if ((gen as P7ColdGeneratorComponentCompressionChiller).bPLV_AV_ExternalData)                            
                            ch.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        else
                            //all of these are Standard
                            ch.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    // For absorption chillers, either external EER data or external zeta data
                    // marks product values; otherwise efficiency is standard.
                    if (gen is P7ColdGeneratorComponentAbsorptionChiller)
                    {
                        ch.HasColdGeneratorAbsorption = true;

                        if ((gen as P7ColdGeneratorComponentAbsorptionChiller).bEER_ExternalData)
                            ch.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        else if ((gen as P7ColdGeneratorComponentAbsorptionChiller).bzeta_ExternalData)
                            ch.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        else
                            ch.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }


                    // Ground probes and ground water both map to geothermal with standard
                    // efficiency. Neither has a product-value path.
                    if (gen is P7ColdGeneratorComponentGroundProbes)
                    {
                        ch.HasColdGeneratorGeothermal = true;
                        ch.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    if (gen is P7ColdGeneratorComponentGroundWater)
                    {
                        ch.HasColdGeneratorGeothermal = true;
                        ch.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    //brines not supported by DIN 18599/GG18599

                    if (gen.enumFreeCooling == (short)P7Enums.FreecoolingType.FreecoolingParallel)
                        ch.HasColdGeneratorFreeCooling = true;

                    // Contribution factors are classified only for generators in a
                    // multi-processing system. The else binds to the inner if, so without
                    // multi-processing neither flag is set. Both design shares negative means
                    // standard; a non-negative value in either, e.g. ff_Par_design = 0.5, means
                    // detailed planning.
                    if (gen.enumMultiProcessingSystemType != (short)P7Enums.MultiProcessingSystemTypes.NoMultiProcessing)
                        if ((gen.ff_Par_design < 0.0f) && (gen.ff_Seq_design < 0.0f))
                            ch.AreCoolingContributionFactorsForMultiGeneratorSystemsStandard = true;
                        else
                            ch.AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;


                    // This is set for every cold generator regardless of type, so it is true
                    // whenever any cooling unit has a generator.
                    ch.IsMaxCoolingPowerEstimated = true;
                }
            }

            //AC-Unit => Cooling with AC Unit?
            foreach (P7ACSystemUnit unit_ac in calculatedBuilding.UnitAC.Values)
            {
                // AC units contribute alternative cooling processes. The indirect evaporative
                // option sets only the indirect flag, and the combined option sets only the
                // sorption flag.
                if (unit_ac.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChiller)
                    ch.IsColdGeneratorWithIndirectCooling = true;

                if (unit_ac.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChillerAndSorptionBasedChiller)
                    ch.IsColdGeneratorWithSorption = true;
            }


            //Cold distribution system
            foreach (P7ColdWaterCircuit ccircuit in calculatedBuilding.CircuitColdWater.Values)
            {
                // The central/decentral rule matches heating: no distributions means decentral.
                if (ccircuit.Distributions.Count == 0)
                    ch.HasCoolingDistributionDecentral = true;
                else
                    ch.HasCoolingDistributionCentral = true;
                                
                // Unlike heating and DHW, all distributions of a cold circuit are walked, and
                // pumps are inspected rather than pipes.
                foreach (P7ColdWaterDistribution distr in ccircuit.Distributions)
                {
                    foreach (P7CircuitPumpComponent pump in distr.Pumps)
                    {
                        // A non-standard pump power means detailed planning. With standard power,
                        // the pump's calculation mode chooses between the detailed and simplified
                        // approach flags.
                        if (!pump.Pump.bP_Pump_Standard)
                            ch.AreCoolingAuxiliaryEnergyFromDetailedPlanning = true;
                        else
                        {
                            if (pump.enumCalculationModePump == (short)DIN18599DataModel.DIN18599Enumerations.P7Enums.CalculationModePump.DetailedCalculation)
                                ch.AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach = true;
                            else
                                ch.AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach = true;
                        }
                    }
                }
            }
        }




        /// <summary>
        /// Map the mechanical ventilation for non-residential areas parameters
        /// </summary>
        private void mapVentilation()
        {
            //AHUs
            foreach (P0Zone zone in calculatedBuilding.Zones.Values)
            {
                // Only zones whose air-conditioning setting is not NotAirConditionioned are
                // examined. This method writes through reportProject directly instead of a cached
                // local.
                if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.NotAirConditionioned)
                {
                    // The ventilation mode sets one of three system flags; any other mode sets
                    // none.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.ExtractionOnly)
                        reportProject.Building.Characteristics.HasACSystemsWithOnlyExhaustAir = true;
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.ProvidingOnlySupplyAir)
                        reportProject.Building.Characteristics.HasACSystemsWithOnlySupplyAir = true;
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                        reportProject.Building.Characteristics.HasACSystemsWithExhaustAndSupplyAir = true;


                    // Heating-only temperature control sets the central heating flags for both
                    // conditioning and system kind.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        reportProject.Building.Characteristics.HasACConditioningWithCentralHeating = true;
                        reportProject.Building.Characteristics.HasACSystemsWithCentralAirHeating = true;
                    }

                    // Heating-and-cooling control sets both the heating and the cooling flags, for
                    // conditioning and for system kind.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        reportProject.Building.Characteristics.HasACConditioningWithCentralHeating = true;
                        reportProject.Building.Characteristics.HasACConditioningWithCentralCooling = true;

                        reportProject.Building.Characteristics.HasACSystemsWithCentralAirHeating = true;
                        reportProject.Building.Characteristics.HasACSystemsWithCentralAirCooling = true;
                    }

                    //check whether humidification exists
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.bHasHumidification)
                    {
                        // Humidification sets both the conditioning flag and the system flag.
                        reportProject.Building.Characteristics.HasACConditioningWithCentralHumidification = true;

                        reportProject.Building.Characteristics.HasACSystemsWithCentralHumidification = true;
                    }
                }
            }

            // Each AC unit marks central AC distribution. Any heat recovery type other than no
            // heat exchange sets both the presence flag and the detailed-planning rates flag.
            foreach (P7ACSystemUnit acUnit in calculatedBuilding.UnitAC.Values)
            {
                reportProject.Building.Characteristics.HasACDistributionCentral = true;

                if (acUnit.enTypeHeatRecovery != P3Enums.HeatRecovery.NoHeatExchange)
                    reportProject.Building.Characteristics.HasACSystemsWithHeatRecovery = true;

                if (acUnit.enTypeHeatRecovery != P3Enums.HeatRecovery.NoHeatExchange)
                    reportProject.Building.Characteristics.AreHeatRecoveryRatesFromDetailedPlanning = true;

                // A negative minimum design volume flow marks standard flows; zero or positive
                // counts as detailed planning.
                if (acUnit.fVdot_mech_min_design < 0)
                    reportProject.Building.Characteristics.AreACVolumeFlowsStandard = true;
                else
                    reportProject.Building.Characteristics.AreACVolumeFlowsFromDetailedPlanning = true;
            }
        }

        /// <summary>
        /// Map the final energy data
        /// </summary>
        private void mapGridUsedByEnergySourceHs()
        {
            BuildingCharacteristics ch = reportProject.Building.Characteristics;

            // Walks final energy per energy source on the Hs basis. Sources whose final energy is
            // zero or negative are skipped.
            foreach (P1FinalEnergyValues fe in calculatedBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if(fe.Q_f_in.fValue > 0.0)
                {
                    // The source ID is resolved to its energy source. Only the district heating
                    // categories (cogeneration or heat plant) and district cooling are used.
                    P1EnergySource es = calculatedBuilding.GetEnergySource(fe.strEnergySourceID);

                    if (es.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration ||
                        es.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant)
                    {
                        if (es.bIsStandardEnergySource)
                            ch.SourcePrimaryEnergyFactorsForGridHeating.Standard = true;

                        // The factor is overwritten on each matching source, so with several grid
                        // heating sources the last one iterated wins. The Standard flag stays true
                        // once any of them is standard.
                        ch.PrimaryEnergyFactorsForGridHeating = es.ff_p_notRenewable;
                    }

                    if (es.enCategory == P1Enums.CategoryEnergySource.DistrictCooling)
                    {
                        if (es.bIsStandardEnergySource)
                            ch.SourcePrimaryEnergyFactorsForGridCooling.Standard = true;

                        // The same last-one-wins rule applies to the district cooling factor.
                        ch.PrimaryEnergyFactorsForGridCooling = es.ff_p_notRenewable;
                    }
                }                
            }
        }

        /// <summary>
        /// Map renewables flags
        /// </summary>
        private void mapRenewables()
        {
            BuildingCharacteristics ch = reportProject.Building.Characteristics;

            // Only wind and PV generators set flags; other renewable generator types are passed
            // over.
            foreach (P9RenewableGenerator gen in calculatedBuilding.UnitRenewable.Generators)
            {
                if (gen is P9RenewableGeneratorWind)
                    ch.HasRenewableGeneratorWind = true;

                if (gen is P9RenewableGeneratorPV)
                    ch.HasRenewableGeneratorPV = true;
            }
        }

        /// <summary>
        /// Classifies one generator for domestic hot water, mirroring mapHeating's switch but
        /// writing DHW flags. Called for each DHW generator and for each heating generator that has
        /// a linked DHW unit.
        /// </summary>
        private void mapLinkedDHW(P58HeatGeneratorComponent gen)
        {
            BuildingCharacteristics ch = reportProject.Building.Characteristics;
            // There is no default case, so unlisted types set no type flag, but the power check at
            // the end still runs.
            switch (gen.enGenerationType)
            {
                case P58Enums.HgHeatGenerationType.Boiler:

                    // Only the biomass boiler type counts as wood, as in mapHeating.
                    if (((gen as P58HeatGeneratorBoilerComponent).Generator as P58HeatGeneratorBoiler).enumBoilerType == (short)P58Enums.HgBoilerType.BiomassBoiler)
                        ch.HasDHWGenerationBoilerWood = true;
                    else
                        ch.HasDHWGenerationBoilerGasOrOil = true;

                    // Both auxiliary power values must be standard for standard efficiency.
                    if ((gen as P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard && (gen as P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                        ch.AreDHWGeneratorEfficiencyParametersStandard = true;
                    else
                        ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    break;

                case P58Enums.HgHeatGenerationType.DistrictHeating:
                    ch.HasDHWGenerationLocalOrDistrictDHW = true;
                    //there are no further characteristics for this generator
                    break;

                case P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
                    ch.HasDHWGenerationBoilerWood = true;
                    break;

                // The three heat pump cases differ only in the generator class cast to for
                // bDataPerBin_Standard.
                case P58Enums.HgHeatGenerationType.HeatPumpRV:
                    ch.HasDHWGenerationHeatPump = true;

                    if ((gen.Generator as P6HeatGeneratorHeatPump).bDataPerBin_Standard)
                        ch.AreDHWGeneratorEfficiencyParametersStandard = true;
                    else
                        ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    break;

                case P58Enums.HgHeatGenerationType.HeatPump:
                    ch.HasDHWGenerationHeatPump = true;

                    if ((gen.Generator as P58HeatGeneratorHeatPump).bDataPerBin_Standard)
                        ch.AreDHWGeneratorEfficiencyParametersStandard = true;
                    else
                        ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    break;

                case P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                    ch.HasDHWGenerationHeatPump = true;

                    if ((gen.Generator as P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard)
                        ch.AreDHWGeneratorEfficiencyParametersStandard = true;
                    else
                        ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    break;

                case P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                    // As in heating, CHP efficiency is reported as product values without a
                    // standard check.
                    ch.HasDHWGenerationCHP = true;

                    ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    break;

                case P58Enums.HgHeatGenerationType.Solar:
                    // Efficiency and collector area are classified independently, from the
                    // generator and the component respectively.
                    ch.HasDHWGenerationSolarThermal = true;

                    if ((gen.Generator as P58HeatGeneratorSolar).beta_0_Standard)
                        ch.AreDHWGeneratorEfficiencyParametersStandard = true;
                    else
                        ch.AreDHWGeneratorEfficiencyParametersFromProductValues = true;

                    if ((gen as P58HeatGeneratorSolarComponent).bA_c_Standard)
                        ch.IsDHWSolarCollectorAreaStandard = true;
                    else
                        ch.IsDHWSolarCollectorFreeEntry = true;

                    break;

                //DHW specific stuff
                case P58Enums.HgHeatGenerationType.DHWElectric:
                    // Electric DHW generators set the electrical flag.
                    ch.HasDHWGenerationElectrical = true;
                    break;

                // Heated storage is reported as electrical, the same as an electric DHW generator.
                case P58Enums.HgHeatGenerationType.DHWHeatedStorage:
                    ch.HasDHWGenerationElectrical = true;
                    break;

                case P58Enums.HgHeatGenerationType.DHWLinkedToHeating:
                    // A DHW generator linked to heating recurses into the heating generator it
                    // wraps, so the type flags come from that generator. After the call returns,
                    // the power check below also runs for this wrapper, so the linked generator
                    // and the wrapper can each set a power flag.
                    mapLinkedDHW((gen as P8DHWGeneratorLinkedToHeating).LinkedGenerator);
                    break;

                // DHW stations and gas flow heaters fall under the other flag.
                case P58Enums.HgHeatGenerationType.DHWStation:
                    ch.HasDHWGenerationOther = true;
                    break;

                case P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                    ch.HasDHWGenerationOther = true;
                    break;
            }

            // Runs for every generator handled here, including recursive calls, so each classified
            // generator contributes one power-source flag.
            if (gen.bQdot_N_Standard)
                ch.IsDHWGeneratorPowerStandard = true;
            else
                ch.IsDHWGeneratorPowerProductValue = true;
            
        }
        #endregion
    }
}
