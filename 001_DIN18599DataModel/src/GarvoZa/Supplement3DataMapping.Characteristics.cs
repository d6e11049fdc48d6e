
/*
 * Translates a DIN18599 building model held in m_DIN18599Building into the FenreRia building
 * object m_building, as yes/no characteristics plus ventilation and DHW figures. Each AddMap
 * method walks one part of the source model and switches flags on in the shared
 * m_building.Characteristics. The parts are cooling generators, air-handling units, cold-water
 * circuits, zones, final energy per source, renewable generators and DHW generators. No method
 * here sets a characteristics flag to false, so flags from several components add up, and the
 * order in which the flag methods run does not change the outcome. AddMapDHWGenerator maps one
 * generator and calls itself for a generator linked to heating. AddMapVentilationUnits adds fan
 * totals onto m_building.Ventilation and appends one VentilationUnit per qualifying zone, while
 * AddMapDHWUnits first replaces m_building.DHWSystem with a fresh object and then fills it.
 */
using System;
using System.ComponentModel.Design.Serialization;
using System.Linq;
using System.Windows;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P9Renewable;
using DIN18599DataModel.DIN18599Enumerations;
using System.Xml.Serialization;
using FenreRia;
using System.Security.Cryptography;

namespace GarvoZa
{
    /// <summary>
    /// Makes Data of the standard available for LCA balance.
    /// </summary>
    public partial class Supplement3DataMapping: IGarvoZa
    {
        /// <summary>
        /// Prepares the information needed to calculate the cooling technology balances.
        /// </summary>
        private void AddMapCooling()
        {
            // Every flag below is written onto the shared m_building.Characteristics object. Flags
            // are only ever set to true, so a single matching component anywhere in the building
            // turns a flag on for the whole building.
            FenreRia.BuildingCharacteristics characteristics = this.m_building.Characteristics;

            // Walks every generator component of every cold generation unit. One component can
            // match several of the independent if blocks below: a compression chiller with
            // recooling free cooling in a multi-machine system sets flags in three of them.
            foreach (DIN18599DataModel.P7Cooling.P7ColdGenerationUnit coldGen in this.m_DIN18599Building.UnitCooling.Values)
            {
                foreach (DIN18599DataModel.P7Cooling.P7ColdGeneratorComponent comp in coldGen.Generators)
                {
                    if (comp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller)
                    {
                        // A compression chiller counts either as district cooling or as a
                        // compression generator, never both for the same component.
                        if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller).bIsDistrictCooling)
                        {
                            characteristics.Cooling.HasColdGeneratorLocalOrDistrictCooling = true;
                        }
                        else
                        {
                            characteristics.Cooling.HasColdGeneratorCompression = true;
                        }

                        // Efficiency parameters count as product values when a design SEER above
                        // zero is entered, or when EER or part-load data is external. Only when
                        // none of these holds do they count as standard. Different chillers in one
                        // building can therefore set both flags.
                        if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller).fSEER_design > 0)
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller).bEER_ExternalData)
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentCompressionChiller).bPLV_AV_ExternalData)
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                        }
                    }

                    // Absorption chillers follow the same pattern with their own two external-data
                    // switches; no SEER value is checked for them.
                    if (comp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentAbsorptionChiller)
                    {
                        characteristics.Cooling.HasColdGeneratorAbsorption = true;

                        if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentAbsorptionChiller).bEER_ExternalData)
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else if ((comp as DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentAbsorptionChiller).bzeta_ExternalData)
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersFromProductValues = true;
                        }
                        else
                        {
                            characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                        }
                    }

                    // Ground probes and ground water both map to the single geothermal flag and
                    // always to standard efficiency parameters, because no product data is read
                    // for them.
                    if (comp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentGroundProbes)
                    {
                        characteristics.Cooling.HasColdGeneratorGeothermal = true;
                        characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    if (comp is DIN18599DataModel.P7Cooling.P7ColdGeneratorComponentGroundWater)
                    {
                        characteristics.Cooling.HasColdGeneratorGeothermal = true;
                        characteristics.Cooling.AreCoolingGeneratorEfficiencyParametersStandard = true;
                    }

                    // Checked for every component type, since the free cooling setting is read
                    // from the base component and not from a subclass.
                    if (comp.enumFreeCooling == DIN18599DataModel.DIN18599Enumerations.P7Enums.FreeCooling.Recooling)
                    {
                        characteristics.Cooling.HasColdGeneratorFreeCooling = true;
                    }

                    // Contribution factors only matter for multi-generator systems; a
                    // single-machine component sets neither of the two flags below.
                    if (comp.enumMultiProcessingSystemType != MultiProcessingSystemType.SingleMachine)
                    {
                        // Both design contribution factors below zero count as standard. If either
                        // one is zero or positive, the factors count as coming from detailed
                        // planning.
                        if (comp.ff_Par_design < 0 && comp.ff_Seq_design < 0)
                        {
                            characteristics.Cooling.AreCoolingContributionFactorsForMultiGeneratorSystemsStandard = true;

                        }
                        else
                        {
                            characteristics.Cooling.AreCoolingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
                        }
                    }

                    // Set for every component regardless of its type, so this flag is on whenever
                    // at least one cold generation unit has any generator component.
                    characteristics.Cooling.IsMaxCoolingPowerEstimated = true;
                }



            }

            // Only the two alternative cooling process values tested below set a flag; any other
            // value leaves both flags untouched.
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit ACUnit in this.m_DIN18599Building.UnitAC.Values)
            {
                if (ACUnit.enAlternativeCoolingProcesses == DIN18599DataModel.DIN18599Enumerations.P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChiller)
                {
                    characteristics.Cooling.IsColdGeneratorWithIndirectCooling = true;
                }

                if (ACUnit.enAlternativeCoolingProcesses == DIN18599DataModel.DIN18599Enumerations.P3Enums.AlternativeCoolingProcesses.IndirectEvaporativeChillerAndSorptionBasedChiller)
                {
                    characteristics.Cooling.IsColdGeneratorWithSorption = true;
                }
            }


            // Each cold-water circuit is classified on its own, so a building with both kinds of
            // circuit sets both distribution flags.
            foreach (DIN18599DataModel.P7Cooling.P7ColdWaterCircuit wc in this.m_DIN18599Building.CircuitColdWater.Values)
            {
                // A circuit with no distribution entries counts as decentral, and a circuit with
                // at least one entry counts as central.
                if (wc.Distributions.Count == 0)
                {
                    characteristics.Cooling.HasCoolingDistributionDecentral = true;
                }
                else
                {
                    characteristics.Cooling.HasCoolingDistributionCentral = true;
                }

                // A circuit without distributions has no pumps to walk, so it sets no auxiliary
                // energy flag.
                foreach (DIN18599DataModel.P7Cooling.P7ColdWaterDistribution wd in wc.Distributions)
                {
                    foreach (DIN18599DataModel.P7Cooling.P7CircuitPumpComponent pu in wd.Pumps)
                    {
                        // A non-standard pump counts as auxiliary energy from detailed planning. A
                        // standard pump is further split by its calculation mode into the detailed
                        // or the simplified approach.
                        if (pu.Pump.bP_Pump_Standard == false)
                        {
                            characteristics.Cooling.AreCoolingAuxiliaryEnergyFromDetailedPlanning = true;
                        }
                        else
                        {
                            if (pu.enumCalculationModePump == DIN18599DataModel.DIN18599Enumerations.P7Enums.PumpCalculationMode.Detailed)
                            {
                                characteristics.Cooling.AreCoolingAuxiliaryEnergyCalculatedWithDetailedApproach = true;

                            }
                            else
                            {
                                characteristics.Cooling.AreCoolingAuxiliaryEnergyCalculatedWithSimplifiedApproach = true;
                            }
                        }

                    }
                }
            }
        }

        /// <summary>
        /// Prepares the information needed to calculate the ventilation technology balances.
        /// </summary>
        private void AddMapVentilation()
        {
            FenreRia.BuildingCharacteristics characteristics = this.m_building.Characteristics;

            // Only zones whose air conditioning is anything other than NoAC are looked at. A NoAC
            // zone contributes nothing here, even if it is mechanically ventilated.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in this.m_DIN18599Building.Zones.Values)
            {
                if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning != DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.NoAC)
                {
                    // Each of the three ventilation modes maps to one flag; any other mode value
                    // sets none of them.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.ExtractionOnly)
                    {
                        characteristics.AC.HasACSystemsWithOnlyExhaustAir = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.MechanicalVentilationOnly)
                    {
                        characteristics.AC.HasACSystemsWithOnlySupplyAir = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enMechanicalVentilationInZone == DIN18599DataModel.DIN18599Enumerations.P2Enums.MechanicalVentilationInZone.VentilationSystemWithSupplyAndExhaustAir)
                    {
                        characteristics.AC.HasACSystemsWithExhaustAndSupplyAir = true;
                    }

                    // Heating-only temperature control sets the two heating flags, and
                    // heating-and-cooling control sets the heating and the cooling flags. Any
                    // other air-conditioning value sets neither pair.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                    {
                        characteristics.AC.HasACConditioningWithCentralHeating = true;
                        characteristics.AC.HasACSystemsWithCentralAirHeating = true;
                    }
                    else if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction)
                    {
                        characteristics.AC.HasACConditioningWithCentralHeating = true;
                        characteristics.AC.HasACConditioningWithCentralCooling = true;

                        characteristics.AC.HasACSystemsWithCentralAirHeating = true;
                        characteristics.AC.HasACSystemsWithCentralAirCooling = true;
                    }

                    // Humidification is checked independently of both the ventilation mode and the
                    // temperature control.
                    if (zone.ZoneVentilation.MechanicalVentilationForNonResZone.bHasHumidification == true)
                    {
                        characteristics.AC.HasACConditioningWithCentralHumidification = true;
                        characteristics.AC.HasACSystemsWithCentralHumidification = true;
                    }


                }
            }

            // Air-handling units are walked separately from zones, so these flags depend only on
            // the units and not on which zones link to them.
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit ACUnit in this.m_DIN18599Building.UnitAC.Values)
            {
                // Any AC unit at all marks central AC distribution, so a building without AC units
                // never sets this flag here.
                characteristics.AC.HasACDistributionCentral = true;

                // Any heat recovery type other than NoHeatRecovery sets the AC heat-recovery flag
                // here and, in the next block, the renewable flag for heat recovery rates from
                // detailed planning.
                if (ACUnit.enTypeHeatRecovery != DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatRecovery)
                {
                    characteristics.AC.HasACSystemsWithHeatRecovery = true;
                }

                if (ACUnit.enTypeHeatRecovery != DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatRecovery)
                {
                    characteristics.Renewable.AreHeatRecoveryRatesFromDetailedPlanning = true;
                }

                // A negative minimum design volume flow counts as standard volume flows, while
                // zero or above counts as detailed planning. Several units can set both flags.
                if (ACUnit.fVdot_mech_min_design < 0)
                {
                    characteristics.AC.AreACVolumeFlowsStandard = true;
                }
                else
                {
                    characteristics.AC.AreACVolumeFlowsFromDetailedPlanning = true;
                }
            }
        }

        /// <summary>
        /// Prepares the information needed to calculate the auxiliary and backup heating technology balances.
        /// </summary>
        private void AddMapHeatingEnergySources()
        {
            FenreRia.BuildingCharacteristics characteristics = this.m_building.Characteristics;

            // Walks final energy per energy source. Only sources with a positive input value are
            // examined, so a source the building does not use cannot set a flag.
            foreach (DIN18599DataModel.P1Navigator.P1FinalEnergyValues fval in this.m_DIN18599Building.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (fval.Q_f_in.fValue > 0)
                {
                    // The source is looked up by its ID to read its category and whether it is a
                    // standard source.
                    DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource especific = this.m_DIN18599Building.GetEnergySource(fval.strEnergySourceID);

                    // Both district heating categories share one flag. A non-standard source
                    // leaves the flag as it is and does not clear it.
                    if ((especific.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_Cogeneration)
                        || (especific.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictHeating_HeatPlant))
                    {
                        if (especific.bIsStandardEnergySource == true)
                        {
                            characteristics.Heating.SourcePrimaryEnergyFactorsForGridHeating.Standard = true;
                        }
                    }

                    // District cooling is handled the same way but sets the cooling flag.
                    if (especific.enCategory == DIN18599DataModel.DIN18599Enumerations.P1Enums.CategoryEnergySource.DistrictCooling)
                    {
                        if (especific.bIsStandardEnergySource == true)
                        {
                            characteristics.Cooling.SourcePrimaryEnergyFactorsForGridCooling.Standard = true;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Prepares the information needed to calculate the on-site renewable energy generator balances.
        /// </summary>
        private void AddMapOnSiteRenewableEnergy()
        {
            FenreRia.BuildingCharacteristics characteristics = this.m_building.Characteristics;

            // Only wind and PV generators set flags; other renewable generator types are passed
            // over.
            foreach (DIN18599DataModel.P9Renewable.P9RenewableGenerator gen in this.m_DIN18599Building.UnitRenewable.Generators)
            {
                if (gen is DIN18599DataModel.P9Renewable.P9RenewableGeneratorWind)
                {
                    characteristics.Renewable.HasRenewableGeneratorWind = true;
                }

                if (gen is DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV)
                {
                    characteristics.Renewable.HasRenewableGeneratorPV = true;
                }
            }
        }

        /// <summary>
        /// Recursive method that maps information needed to calculate the DHW technology balances.
        /// </summary>
        /// <param name="generatorComponent">The generating technology.</param>
        private void AddMapDHWGenerator(DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorComponent generatorComponent)
        {
            // Sets DHW flags for the one generator component passed in. The linked-heating case
            // below re-enters this method for the heating generator that the component points to.
            FenreRia.BuildingCharacteristics characteristics = this.m_building.Characteristics;

            // The generation type decides the cast, and each case reads fields of the component or
            // generator class that matches that type.
            switch (generatorComponent.enGenerationType)
            {
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Boiler:
                    // A wood boiler sets the wood flag; every other boiler type is counted as gas
                    // or oil.
                    if (((generatorComponent as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoiler).enumBoilerType == DIN18599DataModel.DIN18599Enumerations.P8Enums.BoilerType.BoilerWood)
                    {
                        characteristics.DHW.HasDHWGenerationBoilerWood = true;
                    }
                    else
                    {
                        characteristics.DHW.HasDHWGenerationBoilerGasOrOil = true;
                    }

                    // Efficiency parameters count as standard only when both auxiliary power
                    // switches are standard. If either one is not, they count as product values.
                    if ((generatorComponent as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard && (generatorComponent as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DistrictHeating:
                    characteristics.DHW.HasDHWGenerationLocalOrDistrictDHW = true;
                    break;
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
                    characteristics.DHW.HasDHWGenerationBoilerWood = true;
                    break;
                // The three heat pump kinds set the same heat pump flag, but each reads
                // bDataPerBin_Standard from a different generator class.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV:
                    characteristics.DHW.HasDHWGenerationHeatPump = true;

                    if ((generatorComponent.Generator as DIN18599DataModel.P6ResidentialVentilation.P6HeatGeneratorHeatPump).bDataPerBin_Standard == true)
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump:
                    characteristics.DHW.HasDHWGenerationHeatPump = true;

                    if ((generatorComponent.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorHeatPump).bDataPerBin_Standard == true)
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                    characteristics.DHW.HasDHWGenerationHeatPump = true;

                    if ((generatorComponent.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard == true)
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }
                    break;
                // CHP always counts as product values, because no standard switch is read for it.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                    characteristics.DHW.HasDHWGenerationCHP = true;
                    characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    break;
                // Solar sets an efficiency flag from the generator's beta_0_Standard and,
                // separately, a renewable collector area flag from the component's bA_c_Standard.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar:
                    characteristics.DHW.HasDHWGenerationSolarThermal = true;

                    if ((generatorComponent.Generator as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolar).beta_0_Standard == true)
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersStandard = true;
                    }
                    else
                    {
                        characteristics.DHW.AreDHWGeneratorEfficiencyParametersFromProductValues = true;
                    }

                    if ((generatorComponent as DIN18599DataModel.P58HeatingDHWSystems.P58HeatGeneratorSolarComponent).bA_c_Standard == true)
                    {
                        characteristics.Renewable.IsDHWSolarCollectorAreaStandard = true;
                    }
                    else
                    {
                        characteristics.Renewable.IsDHWSolarCollectorFreeEntry = true;
                    }
                    break;
                // Electric DHW and heated storage both map to the electrical generation flag.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWElectric:
                    characteristics.DHW.HasDHWGenerationElectrical = true;

                    break;
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWHeatedStorage:
                    characteristics.DHW.HasDHWGenerationElectrical = true;
           

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating:

                    // The linked heating generator is mapped as a DHW generator in its own right,
                    // so a linked gas boiler sets the gas-or-oil boiler flag. After the call
                    // returns, the power flag below is still set, using this linking component's
                    // own switch.
                    AddMapDHWGenerator((generatorComponent as DIN18599DataModel.P58HeatingDHWSystems.P8DHWGeneratorLinkedToHeating).LinkedGenerator);
                    break;

                // DHW stations and gas flow heaters both map to the "other" generation flag.
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWStation:
                    characteristics.DHW.HasDHWGenerationOther = true;

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                    characteristics.DHW.HasDHWGenerationOther = true;

                    break;
            }

            // Runs for every generation type, including types not named in the switch. Those set
            // no generation flag but still set one of the two power flags.
            if (generatorComponent.bQdot_N_Standard == true)
            {
                characteristics.DHW.IsDHWGeneratorPowerStandard = true;
            }
            else
            {
                characteristics.DHW.IsDHWGeneratorPowerProductValue = true;
            }
        }

        /// <summary>
        /// Prepares the information needed to calculate the ventilation units balances.
        /// </summary>
        private void AddMapVentilationUnits()
        {
            // The totals below are added onto the values already held in m_building.Ventilation
            // rather than assigned, so they build on whatever the object contains when this method
            // runs.
            FenreRia.VentilationSystem ventilation = this.m_building.Ventilation;

            float totalConditionedArea = 0;
            float totalVolume = 0;

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in this.m_DIN18599Building.Zones.Values)
            {
                float area;
                area = zone.Geometry.fA_NGF;
                totalConditionedArea += area;

                float volume;
                volume = zone.Geometry.fV_e;
                totalVolume += volume;
            }

            float totalMeanFullOperatingTime = 0f;
            int unitCount = 0;

            // Only AC units that have results contribute. Their supply and exhaust fan power and
            // design volume flows are summed, and unitCount counts them for the mean below.
            foreach (DIN18599DataModel.P7Cooling.P7ACSystemUnit unit in this.m_DIN18599Building.UnitAC.Values)
            {
                if (unit.P3ResultsForUnit != null)
                {
                    ventilation.SupplyAir.FanPower += unit.fP_sfp_ZUL;
                    ventilation.ExhaustAir.FanPower += unit.fP_sfp_ABL;
                    ventilation.SupplyAir.DesignVolumeFlow += unit.P3ResultsForUnit.fVdot_ac_ZUL;
                    ventilation.ExhaustAir.DesignVolumeFlow += unit.P3ResultsForUnit.fVdot_ac_ABL;

                    // Daily operating hours times operating days per year are summed over all
                    // units and then divided by their number. Example: 12 h × 250 d = 3000 per unit.
                    totalMeanFullOperatingTime += unit.P3ResultsForUnit.ft_v_op_d * unit.P3ResultsForUnit.fd_op_a;
                    unitCount++;
                }
            }

            // The integer cast truncates the mean: units of 3000 and 2001 give 5001 / 2 = 2500.5,
            // which is stored as 2500. When no unit has results, the mean is 0.
            ventilation.MeanFullOperatingTime = unitCount > 0 ? (int)(totalMeanFullOperatingTime / unitCount) : 0;


            // Fan power per flow is the summed fan power divided by the summed volume flow, times
            // 3600; for example, a fan power of 2 over a flow of 7200 gives 1. A flow at or below
            // 0.1 skips the division and leaves the field unchanged.
            if (ventilation.SupplyAir.DesignVolumeFlow > 0.1f)
            {
                ventilation.SupplyAir.FanPowerPerFlow = ventilation.SupplyAir.FanPower / ventilation.SupplyAir.DesignVolumeFlow * 3600;
            }

            if (ventilation.ExhaustAir.DesignVolumeFlow > 0.1f)
            {
                ventilation.ExhaustAir.FanPowerPerFlow = ventilation.ExhaustAir.FanPower / ventilation.ExhaustAir.DesignVolumeFlow * 3600;
            }


            // Running number for the unit codes. It advances only when a unit is actually added,
            // so the codes stay consecutive: RLT1, RLT2 and so on.
            int index = 1;

            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in this.m_DIN18599Building.Zones.Values)
            {
                // Only ventilated non-residential zones that have results are mapped, and only if
                // the chain down to a linked AC unit exists.
                if (zone.ResultsParameterZone.IsVentilated && zone.ResultsParameterZone.bIsNonResidentialZone && zone.P3Results != null)
                {
                    if (zone?.ZoneVentilation?.MechanicalVentilationForNonResZone?.ResultsParameterMechanicalVentilation?.LinkedUnit != null)
                    {
                        DIN18599DataModel.P7Cooling.P7ACSystemUnit ac = zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation.LinkedUnit;
                        float supplyAir = 0;
                        float exhaustAir = 0;

                        // Takes the peak monthly supply and exhaust values over all twelve months
                        // of both result series. Because both peaks start at 0, they never go
                        // below 0.
                        for (int m = 0; m < 12; m++)
                        {
                            if (supplyAir < zone.P3Results.ResultsAC_nutz[m].fP_V_ZUL_m)
                            {
                                supplyAir = zone.P3Results.ResultsAC_nutz[m].fP_V_ZUL_m;
                            }

                            if (supplyAir < zone.P3Results.ResultsAC_we[m].fP_V_ZUL_m)
                            {
                                supplyAir = zone.P3Results.ResultsAC_we[m].fP_V_ZUL_m;
                            }

                            if (exhaustAir < zone.P3Results.ResultsAC_nutz[m].fP_V_ABL_m)
                            {
                                exhaustAir = zone.P3Results.ResultsAC_nutz[m].fP_V_ABL_m;
                            }

                            if (exhaustAir < zone.P3Results.ResultsAC_we[m].fP_V_ABL_m)
                            {
                                exhaustAir = zone.P3Results.ResultsAC_we[m].fP_V_ABL_m;
                            }
                        }

                        // Scales both peaks by one thousandth, so 2500 becomes 2.5.
                        supplyAir *= 0.001f;
                        exhaustAir *= 0.001f;


                        // One entry is created per zone, so an AC unit linked to two zones yields
                        // two entries. IsHeating covers both heat-controlled air-conditioning
                        // values, while IsCooling covers only heating-and-cooling. Constant and
                        // DemandDependant are opposite readings of bIsKVS. HeatRecoveryCoefficient
                        // carries the rate only for Recovery_WithTransfer and is 0 otherwise. The
                        // setpoint range takes the minimum and maximum of January and July: 20 and
                        // 16 give From 16 and To 20. Per-unit FanPowerPerFlow uses the monthly
                        // peak and a threshold of 0.01.
                        FenreRia.VentilationUnit ventilationUnit = new VentilationUnit()
                        {
                            ContainingZone = new Designation() { strCode = "Z0", Name = zone.strName },
                            strCode = "RLT" + index.ToString(),
                            Name = ac.strName,
                            IsHeating = (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingFunction)
                                        || (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction),
                            IsCooling = (zone.ZoneVentilation.MechanicalVentilationForNonResZone.enAirConditioning == DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning.ACTemperaturControlledWithHeatingAndCoolingFunction),

                            ControlCharacteristics = new ControlCharacteristics()
                            {
                                Constant = ac.P3ResultsForUnit.bIsKVS,
                                DemandDependant = !ac.P3ResultsForUnit.bIsKVS,
                                CoolLoadDependant = zone.ZoneVentilation.MechanicalVentilationForNonResZone.bCoolingDemandIsCompleteMetByIncreaseOfAirVolumeFlow
                            },

                            FunctionCharacteristics = new FunctionCharacteristics()
                            {
                                GeoThermalHeatExchanger = false,

                                SolarAirCollector = false,

                                HasMoisterRecovery = (ac.enTypeHeatRecovery == DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_WithTransfer),

                                HasHeatRecovery = (ac.enTypeHeatRecovery != DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.NoHeatRecovery),

                                HeatRecoveryEfficiency = ac.fHeatRecoveryRate,

                                HeatRecoveryCoefficient = (ac.enTypeHeatRecovery == DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery.Recovery_WithTransfer) ? ac.fHeatRecoveryRate : 0,

                                IsAnnualValue = (ac.theta_ZUL_setpoint.fJan == ac.theta_ZUL_setpoint.fJun),

                                IsMonthlyValue = !(ac.theta_ZUL_setpoint.fJan == ac.theta_ZUL_setpoint.fJul),

                                AnnualValue = (ac.theta_ZUL_setpoint.fJan == ac.theta_ZUL_setpoint.fJun) ?  ac.theta_ZUL_setpoint.fJan.ToString("N0") : "k.A.",
                                MonthlyValueFrom = (ac.theta_ZUL_setpoint.fJan != ac.theta_ZUL_setpoint.fJun) ? Math.Min(ac.theta_ZUL_setpoint.fJan, ac.theta_ZUL_setpoint.fJul).ToString("N0") : "k.A.",
                                MonthlyValueTo = (ac.theta_ZUL_setpoint.fJan != ac.theta_ZUL_setpoint.fJun) ? Math.Max(ac.theta_ZUL_setpoint.fJan, ac.theta_ZUL_setpoint.fJul).ToString("N0") : "k.A."
                            },

                            Supply = new MechanicalVentilationCharacteristics()
                            {
                                DesignVolumeFlow = ac.P3ResultsForUnit.fVdot_ac_ZUL,
                                FanPower = supplyAir,
                                FanPowerPerFlow = (ac.P3ResultsForUnit.fVdot_ac_ZUL > 0.01f) ? supplyAir / ac.P3ResultsForUnit.fVdot_ac_ZUL * 3600 : 0,
                                TotalEfficiency = ac.feta_ZUL
                            },

                            Exhaust = new MechanicalVentilationCharacteristics()
                            {
                                DesignVolumeFlow = ac.P3ResultsForUnit.fVdot_ac_ABL,
                                FanPower = exhaustAir,
                                FanPowerPerFlow = (ac.P3ResultsForUnit.fVdot_ac_ABL > 0.01f) ? exhaustAir / ac.P3ResultsForUnit.fVdot_ac_ABL * 3600 : 0,
                                TotalEfficiency = ac.feta_ABL
                            }
                        };

                        // Humidifier type and tolerance are set only for units with
                        // humidification. A requirement value of 2 sets WithoutTolerance, 1 sets
                        // WithTolerance, and any other value sets neither.
                        if (ac.P3ResultsForUnit.bWithHumidification)
                        {
                            ventilationUnit.IsWaterMoistener = ac.P3ResultsForUnit.bWithHumidificationByEvaporation;
                            ventilationUnit.IsSteamMoistener = ac.P3ResultsForUnit.bWithHumidificationBySteam;

                            ventilationUnit.ControlCharacteristics.WithoutTolerance = zone.BoundaryCondition.UserProfile.enumHumidificationRequirement == 2;
                            ventilationUnit.ControlCharacteristics.WithTolerance = zone.BoundaryCondition.UserProfile.enumHumidificationRequirement == 1;
                        }

                        // The three checks run in order and each overwrites OperatingMode, so the
                        // last one that matches wins: a demand-dependent unit that is also
                        // cool-load dependent ends up with the load-dependent text. Exactly one of
                        // Constant and DemandDependant is true, so a mode is always written.
                        if (ventilationUnit.ControlCharacteristics.Constant)
                        {
                            ventilationUnit.FunctionCharacteristics.OperatingMode = "konstant";
                        }

                        if (ventilationUnit.ControlCharacteristics.DemandDependant)
                        {
                            ventilationUnit.FunctionCharacteristics.OperatingMode = "bedarfsabhängig";
                        }

                        if (ventilationUnit.ControlCharacteristics.CoolLoadDependant)
                        {
                            ventilationUnit.FunctionCharacteristics.OperatingMode = "lastabhängig";
                        }

                        // Each extra-power option appends its text with a trailing comma and
                        // space, so several options form one list in FilterClass.
                        if (ac.bHasExtendedPower13779_HEPAFilter)
                        {
                            ventilationUnit.Supply.FilterClass += "HEPA-Filter (+1000 W/(m³/s)), ";
                        }

                        if (ac.bHasExtendedPower13779_HeatRecoveryClassH2orH1)
                        {
                            ventilationUnit.Supply.FilterClass += "Wärmerückführungsklasse H1 (+300 W/(m³/s)), ";
                        }

                        if (ac.bHasExtendedPower13779_GasFilter)
                        {
                            ventilationUnit.Supply.FilterClass += "Gasfilter(+300 W / (m³/ s))), ";
                        }



                        index++;

                        ventilation.Units.Add(ventilationUnit);

                        // After each add, every unit in the list is renumbered from 1 in list
                        // order, including units that were there before this method ran.
                        int index2 = 1;
                        foreach (VentilationUnit ventUnit in ventilation.Units)
                        {
                            ventUnit.Index = index2++;
                        }
                    }
                   

                   
                }
            }
        }

        /// <summary>
        /// Prepares the information needed to calculate the DHW units balances.
        /// </summary>
        private void AddMapDHWUnits()
        {
            // Each call replaces DHWSystem with a new object, which discards any earlier DHW data
            // before the energy balance is built.
            this.m_building.DHWSystem = new FenreRia.HVACSystem();
            FenreRia.HVACEnergyBalanceAtBuildingLevel energyAtBuildingLevel = this.m_building.DHWSystem.EnergyBalance = new FenreRia.HVACEnergyBalanceAtBuildingLevel();

            // The conditioned area comes from the building-level figure for thermally conditioned
            // area, not from a sum over the zones.
            energyAtBuildingLevel.TotalConditionedArea = this.m_DIN18599Building.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;
            energyAtBuildingLevel.EnergyAbsolute = new FenreRia.HVACEnergyForConditionedAreas();
            float ag = 0;

            int cont = 0;
            // Serviced area and zone count include only zones with positive DHW net energy. Zones
            // of 100, 50 and 30 with DHW values of 5, 0 and 2 give an area of 130 and a count of
            // 2.
            foreach (DIN18599DataModel.P0GeneralModel.P0Zone zone in this.m_DIN18599Building.Zones.Values)
            {
                if (zone.NetEnergy.DHW.fValue > 0)
                {
                    ag += zone.Geometry.fA_NGF;
                    cont++;
                }
            }

            energyAtBuildingLevel.TotalServicedArea = ag;
            energyAtBuildingLevel.NumberOfServicedZones = cont;

            foreach (DIN18599DataModel.P58HeatingDHWSystems.P8DHWGenerationUnit dhwUnit in this.m_DIN18599Building.UnitDHW.Values)
            {
                // Each DHW unit's annual fQ_w is passed to the helper together with the same
                // EnergyAbsolute object, so every unit feeds one building-level target.
                GetEnergyValuesNeededForAggregation(dhwUnit.ResultsEnergy.Annual.fQ_w, energyAtBuildingLevel.EnergyAbsolute);
            }
        }
    }
}
