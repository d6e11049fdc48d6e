/*
 * Derives building-level characteristic flags and the DHW and heating system structures of the LCA
 * model (objBuilding) from the DIN 18599 building model (objDIN18599building). The
 * SetCharacteristics methods walk generators, units, zones, circuits or energy sources and only
 * ever set boolean flags to true, so a flag means that at least one component matched, and
 * opposite flags such as Standard and FromProductValues can both end up true. SetDHWSystem and
 * SetHeatingSystem create a new HVACSystem with an energy balance built from summed zone areas,
 * and pass each unit's annual results to EconomicViabilityOfSavingMeasuresHVAC_Level_2.
 * SetDHWUnits fills the generation, storage, distribution and emission lists, numbers them and
 * registers each in CreatedDesignations under its DIN 18599 object ID. Because SetDHWSystem
 * replaces objBuilding.DHWSystem, it has to run before SetDHWUnits or the lists are lost.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using AlsaDex;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P9Renewable;

namespace DalveDex
{
    /// <summary>
    /// Class to prepare the SimulationLCADataModel 
    /// </summary>
    public partial class DataMappingLCA : IDataMappingLCA
    {
        /// <summary>
        /// Set general building characteristics on building level
        /// e.g. Does a building have cooling units,...
        /// </summary>
        private void SetCharacteristicsBuildingForCooling()
        {
            // buliding data model
            BuildingCharacteristics CharsOfBuilding = objBuilding.Characteristics;

            // ueber alle Kaelteerzeuger im Gebaeude
            foreach (var KaeltegeneratorUnit in objDIN18599building.UnitCooling.Values)
            {
                // Every generator of every cooling unit is checked on its own. The type tests
                // below are separate ifs rather than an else chain, so a generator that matches no
                // known chiller type still reaches the free-cooling and multi-generator checks.
                foreach (var KaelteGen in KaeltegeneratorUnit.Generators)
                {
                    // Compression Chiller
                    if (KaelteGen is P7ColdGeneratorComponentCompressionChiller)
                    {
                        // A compression chiller marked as district cooling counts only as local or
                        // district cooling, and never also as a compression generator.
                        if ((KaelteGen as P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                        {
                            CharsOfBuilding.Cooling.HasColdGeneratorLocalOrDistrictCooling = true;
                        }
                        else
                        {
                            CharsOfBuilding.Cooling.HasColdGeneratorCompression = true;
                        }

                        // The else-if chain stops at the first source of product data: a positive
                        // design SEER, then external EER data, then external part-load data. A
                        // SEER of 0 or less falls through to the external-data checks.
                        if ((KaelteGen as P7ColdGeneratorComponentCompressionChiller).fSEER_design > 0)
                        {
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((KaelteGen as P7ColdGeneratorComponentCompressionChiller).bEER_ExternalData)
                        {
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((KaelteGen as P7ColdGeneratorComponentCompressionChiller).bPLV_AV_ExternalData)
                        {
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else
                        {
                            // Without product data the standard efficiency parameters are used,
                            // so the standard flag is set, as for ground probes and ground water.
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                        }
                    }

                    // Absorption Chiller
                    if (KaelteGen is P7ColdGeneratorComponentAbsorptionChiller)
                    {
                        // Every absorption chiller sets the absorption flag, whatever the source
                        // of its efficiency data.
                        CharsOfBuilding.Cooling.HasColdGeneratorAbsorption = true;

                        // External EER data or external zeta data each count as product values.
                        // Only when neither is present does the chiller fall back to standard
                        // parameters.
                        if ((KaelteGen as P7ColdGeneratorComponentAbsorptionChiller).bEER_ExternalData)
                        {
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((KaelteGen as P7ColdGeneratorComponentAbsorptionChiller).bzeta_ExternalData)
                        {
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else
                        {
                            // Without product data the standard efficiency parameters are used.
                            CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                        }
                    }


                    // cooling wells
                    if (KaelteGen is P7ColdGeneratorComponentGroundProbes)
                    {
                        // Ground probes have no product-data check here, so they always mark the
                        // efficiency parameters as standard.
                        CharsOfBuilding.Cooling.HasColdGeneratorGeothermal = true;
                        CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    // SGH
                    if (KaelteGen is P7ColdGeneratorComponentGroundWater)
                    {
                        // Ground water generators share the geothermal flag with ground probes, so
                        // the two types cannot be told apart in the characteristics.
                        CharsOfBuilding.Cooling.HasColdGeneratorGeothermal = true;
                        CharsOfBuilding.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }



                    // Only the FreeCooling value sets the flag; any other value of the
                    // free-cooling enum leaves it unchanged.
                    if (KaelteGen.enumFreeCooling == P7FreeCoolingType.FreeCooling)
                    {
                        CharsOfBuilding.Cooling.HasColdGeneratorFreeCooling = true;
                    }



                    // Contribution factors are only judged for generators that belong to a
                    // multi-processing system. Stand-alone generators set neither of the two
                    // flags.
                    if (KaelteGen.enumMultiProcessingSystemType != P7CoolMultiProcessingSystemType.NoMultiProcessingSystem)
                    {
                        // A negative design value is taken to mean "not given". Standard factors
                        // are used only when both the parallel and the sequential design factors
                        // are negative; for example ff_Par_design = -1 with ff_Seq_design = 0.4
                        // counts as detailed planning.
                        if (KaelteGen.ff_Par_design < 0.0f && KaelteGen.ff_Seq_design < 0.0f)
                        {
                            CharsOfBuilding.Cooling.AreCoolingContributionFactorsForMultiGeneratorSystemsStandard = true;
                        }
                        else
                        {
                            CharsOfBuilding.Cooling.AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                        }
                    }

                    // Not applicable in DIN18599 model, so set to true
                    CharsOfBuilding.Cooling.IsMaxCoolingPowerEstimated = true;
                }
            }

            // AC System
            foreach (P7ACSystemUnit ACSystemUnit in objDIN18599building.UnitAC.Values)
            {
                // These are exact equality tests, so the combined value
                // IndirectEvaporativeChillerAndSorptionBasedChiller sets only the sorption flag
                // below and not this indirect-cooling flag.
                if (ACSystemUnit.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChiller)
                {
                    CharsOfBuilding.Cooling.IsColdGeneratorWithIndirectCooling = true;
                }

                if (ACSystemUnit.enAlternativeCoolingProcesses == P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChillerAndSorptionBasedChiller)
                {
                    CharsOfBuilding.Cooling.IsColdGeneratorWithSorption = true;
                }
            }

            // Circuit
            foreach (P7ColdWaterCircuit ColdWaterCircuit in objDIN18599building.CircuitColdWater.Values)
            {
                // A cold water circuit with no distribution entries counts as decentral. A circuit
                // with one or more distributions counts as central.
                if (ColdWaterCircuit.Distributions.Count == 0)
                {
                    CharsOfBuilding.Cooling.HasCoolingDistributionDecentral = true;
                }
                else
                {
                    CharsOfBuilding.Cooling.HasCoolingDistributionCentral = true;
                }

                // The auxiliary-energy flags are derived per pump, so a circuit whose pumps mix
                // planning modes sets several flags at once.
                foreach (P7ColdWaterDistribution Distribution in ColdWaterCircuit.Distributions)
                {
                    foreach (P7CircuitPumpComponent Pump in Distribution.Pumps)
                    {
                        // When the standard pump-power flag is not set, the pump counts as detailed
                        // planning. Otherwise the graph calculation mode means the detailed
                        // approach, and everything else means the simplified approach.
                        if (!Pump.Pump.bP_Pump_Standard)
                        {
                            CharsOfBuilding.Cooling.AreCoolingAuxiliaryEnergyFromDetailedPlanning = true;
                        }
                        else if (Pump.enumCalculationModePump == CalculationModePickUpPump_P7.Graph)
                        {
                            CharsOfBuilding.Cooling.AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach = true;
                        }
                        else
                        {
                            CharsOfBuilding.Cooling.AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Set general building characteristics on building level
        /// e.g. Does a building have different AC systems,...
        /// </summary>
        private void SetCharacteristicsBuildingForAC_Level_2()
        {
            // buliding data model
            BuildingCharacteristics CharsOfBuilding = objBuilding.Characteristics;

            // FUER JEDE ZONE ÜBERPRFEN 

            foreach (P0Zone Zone in objDIN18599building.Zones.Values)
            {
                // Zones without air conditioning are skipped entirely. Their mechanical
                // ventilation and humidification settings do not affect the AC flags.
                if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != P2Enums.AirConditioning.None)
                {
                    // AC Systems with only exhaust air? 
                    if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.ExtractionOnly)
                    {
                        // The three ventilation types below are mutually exclusive per zone, but
                        // across zones more than one of these flags can be set.
                        CharsOfBuilding.AC.HasACSystemsWithOnlyExhaustAir = true;
                    }
                    // Or with only supply air?
                    else if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.SupplyAirOnly)
                    {
                        CharsOfBuilding.AC.HasACSystemsWithOnlySupplyAir = true;
                    }
                    // Or with exhaust and supply air?
                    else if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                    {
                        CharsOfBuilding.AC.HasACSystemsWithExhaustAndSupplyAir = true;
                    }


                    // Central heating yes or no?
                    if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        // A heating-only AC function sets both the conditioning and the air-system
                        // heating flags. It sets no cooling flag, and values other than the two
                        // tested here set no heating or cooling flags at all.
                        CharsOfBuilding.AC.HasACConditioningWithCentralHeating = true;
                        CharsOfBuilding.AC.HasACSystemsWithCentralAirHeating = true;
                    }
                    else if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        CharsOfBuilding.AC.HasACConditioningWithCentralHeating = true;
                        CharsOfBuilding.AC.HasACConditioningWithCentralCooling = true;

                        CharsOfBuilding.AC.HasACSystemsWithCentralAirHeating = true;
                        CharsOfBuilding.AC.HasACSystemsWithCentralAirCooling = true;
                    }

                    if (Zone.ZoneVentilation.MechanicalVentilationForNonResZone.bHasHumidification == true)
                    {
                        // The humidification check is independent of the heating and cooling
                        // branch, so any air-conditioned zone with humidification sets both
                        // humidification flags.
                        CharsOfBuilding.AC.HasACConditioningWithCentralHumidification = true;
                        CharsOfBuilding.AC.HasACSystemsWithCentralHumidification = true;
                    }
                }
            }

            // USE DIN 18599 Sites

            foreach (P7ACSystemUnit ACSystemUnit in objDIN18599building.UnitAC.Values)
            {
                // Assumption: Only central AC systems in DIN 18599
                CharsOfBuilding.AC.HasACDistributionCentral = true;

                // Any heat recovery type other than NoHeatRecovery sets the AC flag here. The same
                // test also drives the renewable flag below.
                if (ACSystemUnit.enTypeHeatRecovery != HeatRecoveryTypes.NoHeatRecovery)
                {
                    CharsOfBuilding.AC.HasACSystemsWithHeatRecovery = true;
                }

                // Heat recovery shall not be covered in LCA modules
                if (ACSystemUnit.enTypeHeatRecovery != HeatRecoveryTypes.NoHeatRecovery)
                {
                    // Heat recovery present on an AC unit is recorded as coming from detailed
                    // planning in the renewable characteristics.
                    CharsOfBuilding.Renewable.AreHeatRecoveryRatesFromDetailedPlanning = true;
                }

                // A negative minimum mechanical volume flow is read as "no design value", which
                // gives standard volume flows. A value of 0 or more counts as detailed planning,
                // so 0 is treated as a planned value.
                if (ACSystemUnit.fVdot_mech_min_design < 0)
                {
                    CharsOfBuilding.AC.AreACVolumeFlowsStandard = true;
                }
                else
                {
                    CharsOfBuilding.AC.AreACVolumeFlowsFromDetailedPlanning = true;
                }


            }
        }

        /// <summary>
        /// Set the primary energy factor characteristics for grid heating and grid cooling
        /// </summary>
        private void SetCharacteristicsBuildingCharacteristicsForHeating()
        {
            // buliding data model
            BuildingCharacteristics CharsOfBuilding = objBuilding.Characteristics;

            // Only energy sources with a positive final energy input for this balance are
            // inspected. Sources with zero or negative input are ignored even if they are district
            // heating or cooling.
            foreach (var FinalEnergyValue in objDIN18599building.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (FinalEnergyValue.Q_f_in.fValue > 0)
                {
                    // The source is resolved by its ID string through the building model, and its
                    // category and standard flag drive the two checks below.
                    var EnergySource = objDIN18599building.GetEnergySource(FinalEnergyValue.strEnergySourceID);

                    // Cogeneration and heat-plant district heating are treated alike. A
                    // non-standard district heating source sets nothing here, so there is no
                    // counterpart flag for a non-standard source.
                    if (EnergySource.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration || EnergySource.enCategory == P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant)
                    {
                        if (EnergySource.bIsStandardEnergySource)
                        {
                            CharsOfBuilding.Heating.SourcePrimaryEnergyFactorsForGridHeating.Standard = true;
                        }
                    }

                    // District cooling is flagged only when the source is a standard energy
                    // source.
                    if (EnergySource.enCategory == P1Enums.CategoryEnergySource.DistrictCooling && EnergySource.bIsStandardEnergySource)
                    {
                        CharsOfBuilding.Cooling.SourcePrimaryEnergyFactorsForGridCooling.Standard = true;
                    }
                }
            }
        }

        /// <summary>
        /// Scans the renewable generators of the building and flags wind and PV. Any other
        /// generator type leaves all renewable flags unchanged.
        /// </summary>
        private void SetCharacteristicsBuildingRenewable()
        {
            // buliding data model
            BuildingCharacteristics CharsOfBuilding = objBuilding.Characteristics;

            foreach (var RenewableGenerator in objDIN18599building.UnitRenewable.Generators)
            {
                if (RenewableGenerator is P9RenewableGeneratorWind)
                {
                    CharsOfBuilding.Renewable.HasRenewableGeneratorWind = true;
                }

                if (RenewableGenerator is P9RenewableGeneratorPV)
                {
                    CharsOfBuilding.Renewable.HasRenewableGeneratorPV = true;
                }
            }
        }

        /// <summary>
        /// Maps one DHW heat generator to DHW generation-type flags and efficiency-source flags.
        /// The generator's concrete class is reached by casting according to enGenerationType, so
        /// the enum value and the actual object type have to agree.
        /// </summary>
        private void SetCharacteristicsBuildingForDHW(P58HeatGeneratorComponent Gen)
        {
            // buliding data model
            BuildingCharacteristics CharsOfBuilding = objBuilding.Characteristics;

            // Each generation type sets at most one "HasDHWGeneration" flag. Whatever the case,
            // the nominal power flags at the end of the method are still set.
            switch (Gen.enGenerationType)
            {
                case P58Enums.HgHeatGenerationType.Boiler:

                    // Only the manually loaded biomass boiler type counts as wood. Every other
                    // boiler type is counted as gas or oil.
                    if (((Gen as P58HeatGeneratorBoilerComponent).Generator as P58HeatGeneratorBoiler).enumBoilerType == P58BoilerType.BiomassBoilerManuallyLoaded56)
                    {
                        CharsOfBuilding.DHW.HasDHWGenerationBoilerWood = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.HasDHWGenerationBoilerGasOrOil = true;
                    }

                    // Standard efficiency is assumed only when both auxiliary-power values are
                    // standard. If either one is not standard, the boiler counts as having product
                    // values.
                    if ((Gen as P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard && (Gen as P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;

                case P58Enums.HgHeatGenerationType.DistrictHeating:
                    CharsOfBuilding.DHW.HasDHWGenerationLocalOrDistrictDHW = true;
                    break;

                case P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
                    CharsOfBuilding.DHW.HasDHWGenerationBoilerWood = true;
                    break;

                // The RV heat pump's generator is cast to the P6 residential-ventilation heat pump
                // class, while the plain HeatPump case below uses the P58 class.
                case P58Enums.HgHeatGenerationType.HeatPumpRV:
                    CharsOfBuilding.DHW.HasDHWGenerationHeatPump = true;
                    if ((Gen.Generator as P6HeatGeneratorHeatPump).bDataPerBin_Standard)
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }

                    break;

                case P58Enums.HgHeatGenerationType.HeatPump:
                    CharsOfBuilding.DHW.HasDHWGenerationHeatPump = true;
                    if ((Gen.Generator as P58HeatGeneratorHeatPump).bDataPerBin_Standard)
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;

                case P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                    CharsOfBuilding.DHW.HasDHWGenerationHeatPump = true;
                    if ((Gen.Generator as P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard)
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;


                // CHP generators always count as having product-value efficiency parameters, with
                // no check of a standard flag.
                case P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                    CharsOfBuilding.DHW.HasDHWGenerationCHP = true;
                    CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    break;


                case P58Enums.HgHeatGenerationType.Solar:
                    CharsOfBuilding.DHW.HasDHWGenerationSolarThermal = true;

                    // Collector efficiency and collector area are judged separately: the first
                    // sets a DHW efficiency flag, the second a renewable collector-area flag.
                    if ((Gen.Generator as P58HeatGeneratorSolar).beta_0_Standard)
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }

                    if ((Gen as P58HeatGeneratorSolarComponent).bA_c_Standard)
                    {
                        CharsOfBuilding.Renewable.IsDHWSolarCollectorAreaStandard = true;
                    }
                    else
                    {
                        CharsOfBuilding.Renewable.IsDHWSolarCollectorFreeEntry = true;
                    }


                    break;

                // Electric instantaneous heaters and heated storage both count as electrical DHW
                // generation.
                case P58Enums.HgHeatGenerationType.DHWElectric:
                    CharsOfBuilding.DHW.HasDHWGenerationElectrical = true;
                    break;

                case P58Enums.HgHeatGenerationType.DHWHeatedStorage:
                    CharsOfBuilding.DHW.HasDHWGenerationElectrical = true;
                    break;

                // A generator linked to heating is classified through the heating generator it
                // wraps by a recursive call. The wrapper's own nominal power flag is then also
                // evaluated after the switch, so two power flags may be set for one entry.
                case P58Enums.HgHeatGenerationType.DHWLinkedToHeating:
                    SetCharacteristicsBuildingForDHW((Gen as P8DHWGeneratorLinkedToHeating).LinkedGenerator);
                    break;

                case P58Enums.HgHeatGenerationType.DHWStation:
                    CharsOfBuilding.DHW.HasDHWGenerationOther = true;
                    break;

                case P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                    CharsOfBuilding.DHW.HasDHWGenerationOther = true;
                    break;
                // Unlisted generation types set no generation flag but still fall through to the
                // power check below.
                default:
                    break;
            }

            // The nominal DHW power is either standard or a product value; one of the two flags is
            // set for every generator passed in.
            if (Gen.bQdot_N_Standard)
            {
                CharsOfBuilding.DHW.IsDHWGeneratorPowerStandard = true;
            }
            else
            {
                CharsOfBuilding.DHW.IsDHWGeneratorPowerProductValue = true;
            }
        }

        private void SetCharacteristicsBuildingForDEC()
        {

        }

        /// <summary>
        /// Create the DHW system on building level
        /// </summary>
        private void SetDHWSystem()
        {
            // Any earlier DHW system object, together with the lists SetDHWUnits may have filled,
            // is replaced here.
            objBuilding.DHWSystem = new HVACSystem();

            // Building level Energy Balance
            HVACEnergyBalanceAtBuildingLevel EB = new HVACEnergyBalanceAtBuildingLevel();
            objBuilding.DHWSystem.EnergyBalance = EB;

            // The conditioned area is the building's total thermally conditioned net floor area,
            // whereas the serviced area below covers only zones with DHW demand.
            EB.TotalConditionedArea = objDIN18599building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            EB.EnergyAbsolute = new HVACEnergyForConditionedAreas();

            // Only DHW heated zones shall be considered
            float TotalDHWHeatedArea = 0;
            int NumberOfDHWHeatedZones = 0;
            foreach (var Zone in objDIN18599building.Zones.Values)
            {
                // A zone counts as DHW-serviced only if its DHW net energy is positive. For
                // example, zones of 100 m² with demand 500 and 50 m² with demand 0 give
                // TotalServicedArea 100 and NumberOfServicedZones 1.
                if (Zone.NetEnergy.DHW.fValue > 0)
                {
                    TotalDHWHeatedArea = TotalDHWHeatedArea + Zone.Geometry.fA_NGF;
                    NumberOfDHWHeatedZones++;
                }
            }
            EB.TotalServicedArea = TotalDHWHeatedArea;
            EB.NumberOfServicedZones = NumberOfDHWHeatedZones;

            foreach (var DHWGenUnit in objDIN18599building.UnitDHW.Values)
            {
                // The same EnergyAbsolute object is handed over for every DHW unit, together with
                // that unit's annual fQ_w result.
                EconomicViabilityOfSavingMeasuresHVAC_Level_2(DHWGenUnit.ResultsEnergy.Annual.fQ_w, EB.EnergyAbsolute);
            }
        }


        /// <summary>
        /// Create all Generations, Storages, Distributions and ControlAndEmissions for DHW
        /// </summary>
        private void SetDHWUnits()
        {
            // Building Level
            HVACSystem DHWSystem = objBuilding.DHWSystem;
            // If SetDHWSystem has not run yet, an empty system is created so the lists can be
            // filled; it then has no energy balance.
            if (DHWSystem == null) DHWSystem = objBuilding.DHWSystem = new HVACSystem();

            // Generation
            int globalgenindex = 1;
            // globalflowindex identifies the DHW unit (one per unit, starting at 1) and is reused
            // by all generations and storages of that unit. globalgenindex keeps counting across
            // all units.
            int globalflowindex = 1;
            // The lists are created anew, so calling this method again discards earlier
            // generations and storages.
            DHWSystem.ListGeneration = new List<Generation>();
            DHWSystem.ListStorage = new List<Storage>();

            DHWSystem.ListGeneration = new List<Generation>();

            // DHW Units
            foreach (var DHWGenUnit in objDIN18599building.UnitDHW.Values)
            {
                //generations
                foreach (var Gen in DHWGenUnit.Generators)
                {
                    // For a generator linked to heating, the Generation is built from the heating
                    // generator it wraps. The wrapper is passed separately so that its DHW context
                    // is still available.
                    var UnlinkedGen = Gen;

                    P8DHWGeneratorLinkedToHeating LinkedToHeatingGen = null;
                    if (UnlinkedGen is P8DHWGeneratorLinkedToHeating)
                    {
                        LinkedToHeatingGen = UnlinkedGen as P8DHWGeneratorLinkedToHeating;
                        UnlinkedGen = (UnlinkedGen as P8DHWGeneratorLinkedToHeating).LinkedGenerator;
                    }

                    Generation Generator = CreateGenerationForDHW(globalgenindex++, globalflowindex, DHWGenUnit, UnlinkedGen, LinkedToHeatingGen);
                    DHWSystem.ListGeneration.Add(Generator);

                    // The designation is registered under the ID of the unwrapped generator, so a
                    // linked heating generator is found by its own ID rather than the wrapper's.
                    CreatedDesignations.Add(UnlinkedGen.strObjectID, Generator);
                }

                // Storage
                int index = 1;
                // Storage indices restart at 1 for every DHW unit. The owning unit is identified
                // by the W designation with globalflowindex in Integration.EnergyFrom.
                foreach (var DHWStorage in DHWGenUnit.Storage)
                {
                    // Heat loss and auxiliary energy are multiplied by SecInYear and cast to
                    // float. The total volume adds the regular and solar storage volumes, and the
                    // expenditure number comes from the unit, not from the storage.
                    Storage ConsumerStorage = new Storage()
                    {
                        Name = DHWStorage.strName,
                        Index = index++,
                        Prefix = enumCodePrefix.Ws,
                        SystemInfo = new SystemInfo()
                        {
                            Description = DHWStorage.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = new Designation()
                            {
                                Index = globalflowindex,
                                Prefix = enumCodePrefix.W,
                                Name = DHWGenUnit.strName
                            }
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = (float)(DHWStorage.ResultsEnergy.fQ_x.fValue * SecInYear),
                            AuxiliaryEnergy = (float)(DHWStorage.ResultsEnergy.fQ_x_aux.fValue * SecInYear),
                            ExpenditureNumber = DHWGenUnit.ExpenditureNumbers.e_s.fe
                        },
                        TechnicalCharacteristic = new TechnicalCharacteristic()
                        {
                            StorageVolume = DHWStorage.fV_s + DHWStorage.fV_s_sol,
                            NumberOfStorages = DHWStorage.sn_s,
                            PumpPower = DHWStorage.fP_Pumpe
                        },
                        Specification = new Specification()
                        {
                            LocationOfComponent = GetLocationOfComponent(DHWStorage.AmbientTemperature.enumAmbientType),
                            ConstructionDate = DHWStorage.Storage.sAgeStorage.ToString()
                        }
                    };

                    // The storage is listed and then registered under its object ID so that other
                    // mapping steps can look it up.
                    DHWSystem.ListStorage.Add(ConsumerStorage);

                    CreatedDesignations.Add(DHWStorage.strObjectID, ConsumerStorage);
                }

                // Linked heating generators are added before the index advances, so they get
                // the index of the unit whose storages were just added.

                // integrate DHW-Units linked to heating-Units
                foreach (var HeatingUnit in objDIN18599building.UnitHeating.Values)
                {
                    // Every heating generator in the building is checked. Those whose
                    // strLinkedDHWUnitID equals this DHW unit's ID are added as DHW generations
                    // with no wrapper object.
                    foreach (var gen in HeatingUnit.Generators)
                    {
                        if (gen.strLinkedDHWUnitID == DHWGenUnit.strObjectID)
                        {
                            Generation Generator = CreateGenerationForDHW(globalgenindex++, globalflowindex, DHWGenUnit, gen, null);
                            DHWSystem.ListGeneration.Add(Generator);

                            CreatedDesignations.Add(gen.strObjectID, Generator);
                        }
                    }
                }

                // The unit index advances only after the unit's generators, storages and linked
                // heating generators have all used it.
                globalflowindex++;
            }

            // Hot Water Circuit: Distribution + ControlAndEmission
            int CircuitIndex = 1;
            // The emission index runs across all circuits, while each circuit takes the next
            // distribution index.
            int indexEmission = 1;
            DHWSystem.ListControlAndEmission = new List<ControlAndEmission>();
            DHWSystem.ListDistribution = new List<Distribution>();

            foreach (var DomesticHotWaterCircuit in objDIN18599building.CircuitDHW.Values)
            {
                // Distribution heat loss and auxiliary energy are read from the circuit's annual
                // results and multiplied by SecInYear.
                DHWSystem.ListDistribution.Add(new Distribution()
                {
                    Name = DomesticHotWaterCircuit.strName,
                    Index = CircuitIndex++,
                    Prefix = enumCodePrefix.Wd,
                    SystemInfo = new SystemInfo()
                    {
                        Description = DomesticHotWaterCircuit.strName
                    },
                    EnergyResults = new HVACEnergyResults()
                    {
                        HeatLoss = DomesticHotWaterCircuit.ResultsEnergy.Annual.fQ_w.d * SecInYear,
                        AuxiliaryEnergy = DomesticHotWaterCircuit.ResultsEnergy.Annual.fQ_w_aux.d_aux * SecInYear,
                        ExpenditureNumber = DomesticHotWaterCircuit.ExpenditureNumbers.e_d.fe
                    },
                    SuppliedAreaGeometry = SetCharacteristGeometry(new CharacteristicGeometry(), DomesticHotWaterCircuit.Geometry)
                });

                // LastOrDefault returns the distribution that was just added, so the following
                // steps work on the current circuit's entry.
                Distribution CurrentDistribution = DHWSystem.ListDistribution.LastOrDefault();

                // Both TechnicalCharacteristic and its Network are checked for null after this
                // call before being read.
                CreateDistributionForADomesticHotWaterCircuit(DomesticHotWaterCircuit, CurrentDistribution);

                if (CurrentDistribution.TechnicalCharacteristic != null && CurrentDistribution.TechnicalCharacteristic.Network != null)
                {
                    // Pipe length per area is the sum of connection, distribution and riser
                    // lengths over the circuit's net floor area. For example, 20 + 50 + 30 = 100 m
                    // over 200 m² gives 0.5.
                    CurrentDistribution.TechnicalCharacteristic.LengthPerArea =
                       (CurrentDistribution.TechnicalCharacteristic.Network.Connection +
                        CurrentDistribution.TechnicalCharacteristic.Network.Distribution +
                        CurrentDistribution.TechnicalCharacteristic.Network.Risers) / DomesticHotWaterCircuit.Geometry.fA_NGF;
                }


                // This is the first generation of the whole DHW system, not one tied to this
                // circuit. It is attached only when the distribution has no integration yet.
                var firstGen = DHWSystem.ListGeneration.FirstOrDefault();
                // primary system should be attached - do it for all anyway
                if (CurrentDistribution.Integration == null && firstGen != null)
                {
                    CurrentDistribution.Integration = new Integration()
                    {
                        EnergyFrom = firstGen.Link()
                    };
                }

                // Each emission feeds from the current distribution. EnergyTo links to the zone
                // found by strIDLink and stays null when objBuilding has no such zone.
                foreach (var Emission in DomesticHotWaterCircuit.Emissions)
                {
                    // ExpenditureNumber is (loss + delivered heat) / delivered heat, taken from
                    // the unscaled values; for example, a loss of 50 with fQ_w_b 1000 gives 1.05.
                    // The heat losses stored here are scaled by SecInYear.
                    DHWSystem.ListControlAndEmission.Add(new ControlAndEmission()
                    {
                        Name = Emission.strName,
                        Prefix = enumCodePrefix.Wce,
                        Index = indexEmission++,
                        SystemInfo = new SystemInfo()
                        {
                            Description = Emission.strName
                        },
                        Integration = new Integration()
                        {
                            EnergyFrom = CurrentDistribution.Link(),
                            EnergyTo = objBuilding.GetZoneByID(Emission.strIDLink) != null ? objBuilding.GetZoneByID(Emission.strIDLink).Link() : null,
                            Contribution = Emission.fContribution
                        },
                        EnergyResults = new HVACEnergyResults()
                        {
                            HeatLoss = Emission.ResultsEnergy.fQ_x.fValue * SecInYear,
                            AuxiliaryEnergy = Emission.ResultsEnergy.fQ_x_aux.fValue * SecInYear,
                            ExpenditureNumber = (Emission.ResultsEnergy.fQ_x.fValue + Emission.OperatingData.fQ_w_b) / Emission.OperatingData.fQ_w_b
                        }
                    });
                }
            }
        }

        /// <summary>
        /// Create the heating system on building level
        /// </summary>
        private void SetHeatingSystem()
        {
            // The heating system is always created anew, replacing any earlier one on the
            // building.
            objBuilding.HeatingSystem = new HVACSystem();

            // TotalConditionedArea is the building's whole thermally conditioned net floor area,
            // independent of which zones are heated.
            objBuilding.HeatingSystem.EnergyBalance = new HVACEnergyBalanceAtBuildingLevel()
            {
                EnergyAbsolute = new HVACEnergyForConditionedAreas(),
                TotalConditionedArea = objDIN18599building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF
            };

            var EB = objBuilding.HeatingSystem.EnergyBalance;

            // Total Area
            float TotalHeatedArea = 0;
            int NumberOfHeatedZones = 0;
            foreach (var Zone in objDIN18599building.Zones.Values)
            {
                // Only zones whose results mark them as heated add their net floor area and count
                // toward the serviced zones.
                if (Zone.ResultsParameterZone.IsHeated)
                {
                    TotalHeatedArea = TotalHeatedArea + Zone.Geometry.fA_NGF;
                    NumberOfHeatedZones++;
                }
            }
            EB.TotalServicedArea = TotalHeatedArea;
            EB.NumberOfServicedZones = NumberOfHeatedZones;



            // Absolut
            foreach (var ConsumerUnit in objDIN18599building.UnitHeating.Values)
            {
                // Each heating unit's annual fQ_h result is passed together with the single shared
                // EnergyAbsolute of the heating balance.
                EconomicViabilityOfSavingMeasuresHVAC_Level_2(ConsumerUnit.ResultsEnergy.Annual.fQ_h, EB.EnergyAbsolute);
            }
        }
    }
}
