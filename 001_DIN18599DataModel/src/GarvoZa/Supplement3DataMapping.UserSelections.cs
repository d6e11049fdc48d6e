/*
 * Turns the user's input choices in the DIN model into building-selection evaluations and into
 * true flags on Building.Characteristics. The five GetSelectionByUsers methods (BS, C, A, R, LCA)
 * each check which units, circuits and visibilities exist, then call matching Evaluate methods,
 * mostly type evaluations before detailed ones. The two LCA evaluators shown here walk heating and
 * DHW units, their circuits and the unit-circuit interrelations, and set characteristic flags. In
 * the shown code these flags are only ever set to true, never cleared, so mixed input (some
 * standard, some product values) leaves both the standard and the non-standard flag set. DIN,
 * Project and Building are the shared state that every method reads or writes.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using GarvoZa;
using FenreRia;
using System;
using System.Linq;
using System.Runtime.Serialization.Formatters.Soap;

namespace GarvoZa
{
    #region Class Supplement3DataMapping

    public partial class Supplement3DataMapping : IGarvoZa
    {
        /// <summary>
        /// Heating-side selections, gated by Project.Visibilities.IsHeated and by non-empty air,
        /// residential-ventilation and heat-generation collections; the calls run in the order
        /// written.
        /// </summary>
        private void GetSelectionByUsersBS()
        {
            if (Project.Visibilities.IsHeated)
            {
                EvaluateBuildingSelectionBy_UserData_Type_Heating();
            }
            if (Project.Visibilities.IsHeated)
            {
                EvaluateBuildingSelectionBy_UserData_Type_HeatedProcessesOrUnits();
            }

            // An empty air circuit collection skips both the type evaluation here and the detailed
            // air-system heating evaluation further down.
            if (DIN.CircuitAir.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Type_HeatingInAirSystem();
            }
            if (DIN.CircuitHeatAirRV.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Type_HeatingInResidentialVentilation();
            }

            // Runs only when at least one heat generation unit has two or more generators; two
            // units with one generator each do not qualify.
            if (DIN.UnitHeating.Values.Count > 0)
            {
                if(DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(hgU => hgU.Generators.Count > 1).Any())
                    EvaluateBuildingSelectionBy_UserData_Type_MultiHeatingGenerators();
            }
            if (DIN.UnitHeating.Values.Count > 0)
            {
                if (DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(hgU => hgU.Generators.Count > 1).Any())
                    EvaluateBuildingSelectionBy_UserData_Detailed_MultiHeatingGenerators();
            }

            if (DIN.CircuitAir.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_HeatingInAirSystem();
            }
            if (DIN.CircuitHeatAirRV.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_HeatingInResidentialVentilation();
            }
            // Because && binds tighter than ||, this reads as (units exist and some unit is Auto)
            // or (units exist and some unit is Manual); if every unit has any other backup-heater
            // mode, the detailed backup-heater evaluation is skipped.
            if ((DIN.UnitHeating.Values.Count > 0) && DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(hgU
                => hgU.BackupHeating.enumMode == P5HeatGeneratorBackupHeaterMode.Auto).Any() || (DIN.UnitHeating.Values.Count > 0) && DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().Where(hgU
                => hgU.BackupHeating.enumMode == P5HeatGeneratorBackupHeaterMode.Manual).Any())
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_BackUpHeater();
            }
        }

        /// <summary>
        /// Cooling-side selections, driven by the cooling units' generator counts, efficiency
        /// inputs and production type, and by the air, residential-ventilation, cold-water and
        /// cold-water AC circuit collections.
        /// </summary>
        private void GetSelectionByUsersC()
        {
            if (DIN.UnitCooling.Values.Count > 0)
            {
                if(DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU => cgU.Generators.Count > 1).Any())
                    EvaluateBuildingSelectionBy_UserData_Detailed_MultiColdGenerators();          
            }
            // By operator precedence, either a cooling unit with several generators or any
            // cold-water circuit is enough; a cold-water circuit alone triggers this even with no
            // cooling units.
            if ((DIN.UnitCooling.Values.Count > 0) && DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                => cgU.Generators.Count > 1).Any() || DIN.CircuitColdWater.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Type_CooledProcesses();
            }
            if (DIN.UnitCooling.Values.Count > 0)
            {
                if (DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                    => cgU.Eviu.bUsePeakLoadDesign).Any())
                {
                    EvaluateBuildingSelectionBy_UserData_Type_CoolingSystemProducerUnitsByPeakLoad();
                }
            }
            if (DIN.UnitCooling.Values.Count > 0)
            {
                // Flat efficiency means a nominal or part-load value strictly between 0 and 1,
                // e.g. 0.85; a value of exactly 0, a negative value or 1.0 does not count here.
                if (DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                    => ((0.0f < cgU.Eviu.feta_cold_EER_SEER_Nominal && cgU.Eviu.feta_cold_EER_SEER_Nominal < 1.0f)
                    || (0.0f < cgU.Eviu.feta_cold_EER_SEER_Part && cgU.Eviu.feta_cold_EER_SEER_Part < 1.0f))).Any())
                {
                    EvaluateBuildingSelectionBy_UserData_Type_CoolingSystemProducerUnitsByFlatEfficiency();
                }
            }
            if (DIN.UnitCooling.Values.Count > 0)
            {
                // EER input means a value from 1 to 200 inclusive, e.g. 3.2; a unit with nominal
                // 0.9 and part-load 3.0 triggers both this and the flat-efficiency evaluation.
                if (DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                    => ((1.0f <= cgU.Eviu.feta_cold_EER_SEER_Nominal && cgU.Eviu.feta_cold_EER_SEER_Nominal <= 200.0f)
                    || (1.0f <= cgU.Eviu.feta_cold_EER_SEER_Part && cgU.Eviu.feta_cold_EER_SEER_Part <= 200.0f))).Any())
                {
                    EvaluateBuildingSelectionBy_UserData_Type_CoolingSystemProducerUnitsByEER();
                }
            }

            if (DIN.UnitCooling.Values.Count > 0)
            {
                // Only units whose cold production type is Inner trigger the
                // producer-units-for-building evaluation.
                if (DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                    => cgU.enProductionTypeCold == UnitProductionType.Inner).Any())
                {
                    EvaluateBuildingSelectionBy_UserData_Type_CoolingSystemProducerUnitsForBuilding();
                }
            }

            if (DIN.CircuitAir.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_CoolingInAirSystem();
            }
            if (DIN.CircuitHeatAirRV.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_CoolingInResidentialVentilation();
            }
            // Same precedence as above: a multi-generator cooling unit, or any cold-water AC
            // circuit on its own, triggers the detailed AC cooling evaluation.
            if ((DIN.UnitCooling.Values.Count > 0) && DIN.UnitCooling.Values.Cast<P7ColdGenerationUnit>().Where(cgU
                => cgU.Generators.Count() > 1).Count() > 0 || DIN.CircuitColdWaterAC.Values.Count > 0)
            {
                EvaluateBuildingSelectionBy_UserData_Detailed_CoolingInAc();
            }
        }

        /// <summary>
        /// AC selection runs only when some AC system unit has more than one generator.
        /// </summary>
        private void GetSelectionByUsersA()
        {
            if(DIN.UnitAC.Values.Count > 0)
            {
                if(DIN.UnitAC.Values.Cast<P7ACSystemUnit>().Where(ACu => ACu.Generators.Count > 1).Any())
                    EvaluateBuildingSelectionBy_UserData_Detailed_MultiAirConditioning();
            }
        }

        /// <summary>
        /// Renewable selections, based on the PV and wind generator lists, the battery flag and the
        /// grid-need result.
        /// </summary>
        private void GetSelectionByUsersR()
        {
            if(DIN.UnitRenewable.GetPVGenerators().Count > 0)
                EvaluateBuildingSelectionBy_UserData_Type_InstalledPowerPV();

            if(DIN.UnitRenewable.bHasBattery)
                EvaluateBuildingSelectionBy_UserData_Type_BatteryStorage();

            // Any one of PV generators, wind generators or a positive Q_gridneed value is enough;
            // with a Q_gridneed of 0 and no PV or wind, the grid evaluation is skipped.
            if((DIN.UnitRenewable.GetPVGenerators().Count > 0) || (DIN.UnitRenewable.GetWindGenerators().Count > 0) || (DIN.UnitRenewable.ResultsEnergy.Q_gridneed.fValue > 0.0f))
                EvaluateBuildingSelectionBy_UserData_Type_IntegratedRenewablesInGridSituation();

            if(DIN.UnitRenewable.GetWindGenerators().Count > 0)
                EvaluateBuildingSelectionBy_UserData_Type_InstalledPowerWind();

            if(DIN.UnitHeating.Values.Count > 0)
            {
                // Flattens the generators of all heat units, keeps those typed Solar, casts each
                // with as and tests for manual alignment; this relies on every Solar-typed
                // component carrying a P58HeatGeneratorSolar generator.
                if(DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().SelectMany(hgU => hgU.Generators).Where(hg => hg.enGenerationType == P58Enums.HgHeatGenerationType.Solar).Select(hgSol => hgSol.Generator as P58HeatGeneratorSolar).Where(hgSol => hgSol.enAlignmentType == P58CompHeatGeneratorSolarAlignmentType.Manual).Any())
                    EvaluateBuildingSelectionBy_UserData_Type_ManuallyAlignedSolarCollector();
            }

            if(DIN.UnitHeating.Values.Count > 0)
            {
                // Same solar filter as above, but automatic alignment leads to the detailed
                // evaluation.
                if(DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().SelectMany(hgU => hgU.Generators).Where(hg => hg.enGenerationType == P58Enums.HgHeatGenerationType.Solar).Select(hgSol => hgSol.Generator as P58HeatGeneratorSolar).Where(hgSol => hgSol.enAlignmentType == P58CompHeatGeneratorSolarAlignmentType.Automatic).Any())
                    EvaluateBuildingSelectionBy_UserData_Detailed_AutomaticallyAlignedSolarCollector();
            }
        }

        /// <summary>
        /// LCA selections: each project visibility gates its own evaluator, so a heated building
        /// without DHW sets only heating flags, and the free-reference default at the end runs
        /// every time.
        /// </summary>
        private void GetSelectionByUsersLCA()
        {
            if (Project.Visibilities.IsHeated)
            {
                EvaluatBuildingSelectionBy_UserData_LCA_Type_Heating();
            }
            if (Project.Visibilities.HasDHW)
            {
                EvaluateBuildingSelectionBy_UserData_LCA_Type_WarmWater();
            }
            if (Project.Visibilities.IsCooled)
            {
                EvaluateBuildingSelectionBy_UserData_LCA_Type_Cooling();
            }
            if (Project.Visibilities.IsMechanicallyVentilated)
            {
                EvaluateBuildingSelectionBy_UserData_LCA_Type_MechanicalVentilation();
            }
            if (DIN.UnitHeating.Values.Count > 0)
            {
                if(DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>().SelectMany(hgU => hgU.Generators).Where(hg => hg.enGenerationType == P58Enums.HgHeatGenerationType.Solar).Select(hgSol => hgSol.Generator as P58HeatGeneratorSolar).Where(hgSol => hgSol.enAlignmentType == P58CompHeatGeneratorSolarAlignmentType.Automatic).Any())
                    EvaluateBuildingSelectionBy_UserData_LCA_Detailed_AutomaticallyAlignedSolarCollector();
            }
            EvaluateBuildingSelectionBy_UserData_Detailed_AutoSetDefaultFreeRef();
        }

        /// <summary>
        /// Sets heating flags in three passes: every generator of every heat generation unit, then
        /// every heat-water circuit, then every unit-circuit interrelation. For example, a boiler
        /// with standard auxiliary values next to a heat pump with product bin data sets both
        /// AreHeatingGeneratorEfficiencyParametersStandard and
        /// AreHeatingGeneratorEfficiencyParametersFromProductValues.
        /// </summary>
        private void EvaluatBuildingSelectionBy_UserData_LCA_Type_Heating()
        {
            BuildingCharacteristics bChar = Building.Characteristics;
            foreach (P5HeatGenerationUnit hgU in DIN.UnitHeating.Values.Cast<P5HeatGenerationUnit>())
            {
                foreach (P58HeatGeneratorComponent hgComp in hgU.Generators)
                {
                    switch (hgComp.enGenerationType)
                    {
                        case P58Enums.HgHeatGenerationType.Boiler:
                            // Only biomass boilers count as wood; every other boiler type is
                            // recorded as gas or oil.
                            if (((hgComp as P58HeatGeneratorBoilerComponent).Generator as P58HeatGeneratorBoiler).enumBoilerType == P58Enums.P58BoilerType.Biomass)
                                bChar.Heating.HasHeatGenerationBoilerWood = true;
                            else
                                bChar.Heating.HasHeatGenerationBoilerGasOrOil = true;

                            // Both auxiliary-power inputs must be standard; if either one is not,
                            // the efficiency parameters count as product values.
                            if ((hgComp as P58HeatGeneratorBoilerComponent).bP_aux_Pn_Standard && (hgComp as P58HeatGeneratorBoilerComponent).bP_aux_pint_Standard)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        case P58Enums.HgHeatGenerationType.DistrictHeating:
                            bChar.Heating.HasHeatGenerationLocalOrDistrictHeating = true;
                            break;
                        case P58Enums.HgHeatGenerationType.BiomassManuallyLoaded:
                            bChar.Heating.HasHeatGenerationBoilerWood = true;
                            break;
                        case P58Enums.HgHeatGenerationType.DecentralFuelSystem:
                            bChar.Heating.HasHeatGenerationOther = true;
                            break;
                        case P58Enums.HgHeatGenerationType.ElectricHeating:
                            bChar.Heating.HasHeatGenerationElectrical = true;
                            break;
                        // The residential-ventilation heat pump casts its generator to
                        // P6HeatGeneratorHeatPump, unlike the plain HeatPump case below, but both
                        // read bDataPerBin_Standard.
                        case P58Enums.HgHeatGenerationType.HeatPumpRV:
                            bChar.Heating.HasHeatGenerationHeatPump = true;
                            if ((hgComp.Generator as P6HeatGeneratorHeatPump).bDataPerBin_Standard)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        case P58Enums.HgHeatGenerationType.HeatPump:
                            bChar.Heating.HasHeatGenerationHeatPump = true;
                            if ((hgComp.Generator as P58HeatGeneratorHeatPump).bDataPerBin_Standard)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        case P58Enums.HgHeatGenerationType.SorptionGasHeatPump:
                            bChar.Heating.HasHeatGenerationHeatPump = true;
                            if ((hgComp.Generator as P58HeatGeneratorSorptionHeatPump).bDataPerBin_Standard)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        // CHP has no standard/product switch and always marks efficiency as
                        // product values.
                        case P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration:
                            bChar.Heating.HasHeatGenerationCHP = true;
                            bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        case P58Enums.HgHeatGenerationType.Solar:
                            bChar.Heating.HasHeatGenerationSolarThermal = true;
                            if ((hgComp.Generator as P58HeatGeneratorSolar).beta_0_Standard)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            // Solar also sets one of the two renewable collector-area flags, based
                            // on the component's bA_c_Standard.
                            if ((hgComp as P58HeatGeneratorSolarComponent).bA_c_Standard)
                                bChar.Renewable.IsHeatingSolarCollectorAreaStandard = true;
                            else
                                bChar.Renewable.IsHeatingSolarCollectorFreeEntry = true;
                            break;
                        case P58Enums.HgHeatGenerationType.HallHeatingDecentral:
                            bChar.Heating.HasHeatGenerationHallHeaters = true;
                            // For decentral hall heating, a negative design efficiency counts as
                            // standard: -1 sets the standard flag, while 0 or 0.9 sets the
                            // product-value flag.
                            if ((hgComp.Generator as P5HeatGeneratorHallHeatingDecentral).feta_h_gen_design < 0.0f)
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersStandard = true;
                            else
                                bChar.Heating.AreHeatingGeneratorEfficiencyParametersFromProductValues = true;
                            break;
                        // DHW station and gas flow heater set no type or efficiency flag, but
                        // still reach the power and linked-DHW checks after the switch.
                        case P58Enums.HgHeatGenerationType.DHWStation:
                            break;
                        case P58Enums.HgHeatGenerationType.DHWGasFlowHeater:
                            break;
                    }
                    // Applies to every component whatever its generation type, including types the
                    // switch does not handle.
                    if (hgComp.bQdot_N_Standard)
                        bChar.Heating.IsHeatingGeneratorPowerStandard = true;
                    else
                        bChar.Heating.IsHeatingGeneratorPowerProductValue = true;

                    // A component linked to a DHW unit is also passed to the combined
                    // heating/warm-water evaluation, so it can add DHW-side flags here as well.
                    if (hgComp.LinkedDHWUnit != null)
                    {
                        EvaluateBuildingSelectionBy_UserData_LCA_Type_CombinedHeating_WarmWater(hgComp);
                    }
                }
                // A unit with several generators marks its contribution factors as standard; the
                // detailed-planning counterpart is set from the interrelations below.
                if (hgU.Generators.Count > 1)
                    bChar.Heating.AreHeatingContributionFactorsForMultiGeneratorSystemsStandard = true;
            }
            foreach (P5HeatWaterCircuit hwcCircuit in DIN.CircuitHeatWater.Values.Cast<P5HeatWaterCircuit>())
            {
                // A circuit with no distributions counts as decentral; otherwise only its first
                // distribution is read, cast to P5HeatDistribution, and each of its pipes sets the
                // standard or detailed pipe-length flag.
                if (hwcCircuit.Distributions.Count == 0)
                    bChar.Heating.HasHeatingDistributionDecentral = true;
                else
                {
                    bChar.Heating.HasHeatingDistributionCentral = true;
                    foreach (P58CircuitPipeComponent hwcPipe in (hwcCircuit.Distributions[0] as P5HeatDistribution).Pipes)
                    {
                        if (hwcPipe.bL_Standard)
                            bChar.Heating.AreHeatingDistributionPipeLengthStandard = true;
                        else
                            bChar.Heating.AreHeatingDistributionPipeLengthFromDetailedPlanning = true;
                    }
                }
            }
            // An interrelation whose unit resolves to a heat generation unit and whose
            // contribution is below 1, e.g. 0.6, marks contribution factors as coming from
            // detailed planning; a contribution of exactly 1 does not.
            foreach (P0UnitCircuitInterrelationElement element in DIN.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (DIN.GetUnitSafe(element.strIDUnit) is P5HeatGenerationUnit && element.fContribution < 1)
                    bChar.Heating.AreHeatingContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
            }
        }

        /// <summary>
        /// Sets DHW flags: every generator of each DHW unit goes to the combined evaluation, then
        /// DHW circuits and interrelations are read in the same way as for heating.
        /// </summary>
        private void EvaluateBuildingSelectionBy_UserData_LCA_Type_WarmWater()
        {
            BuildingCharacteristics bChar = Building.Characteristics;
            foreach (P8DHWGenerationUnit dhwU in DIN.UnitDHW.Values.Cast<P8DHWGenerationUnit>())
            {
                foreach (P58HeatGeneratorComponent dhwComp in dhwU.Generators)
                {
                    EvaluateBuildingSelectionBy_UserData_LCA_Type_CombinedHeating_WarmWater(dhwComp);
                }
                // As for heating, more than one generator in a DHW unit marks the DHW contribution
                // factors as standard.
                if (dhwU.Generators.Count > 1)
                    bChar.DHW.AreDHWContributionFactorsForMultiGeneratorSystemsStandard = true;
            }
            foreach (P8DHWCircuit dhwCircuit in DIN.CircuitDHW.Values.Cast<P8DHWCircuit>())
            {
                if (dhwCircuit.Distributions.Count == 0)
                    bChar.DHW.HasDHWDistributionDecentral = true;
                else
                {
                    P8DHWDistribution dhwDis = dhwCircuit.Distributions[0] as P8DHWDistribution;
                    // Any distribution type other than Through_Flow counts as decentral even
                    // though a distribution exists; Through_Flow without circulation counts as
                    // central, and Through_Flow with circulation also sets an operating-time flag.
                    if (dhwDis.enumDistributionType != P8DHWEnums.EDHWDistributionType.Through_Flow)
                        bChar.DHW.HasDHWDistributionDecentral = true;
                    else if (dhwDis.enumCirculation == P8DHWEnums.EDHWCirculation.Without_Circulation)
                        bChar.DHW.HasDHWDistributionCentral = true;
                    else
                    {
                        bChar.DHW.HasDHWDistributionCirculation = true;
                        if (dhwDis.bz_Standard)
                            bChar.DHW.IsDHWCirculationOperatingTimeFromStandard = true;
                        else
                            bChar.DHW.IsDHWCirculationOperatingTimeFromDetailedPlanning = true;
                    }
                    // Pipe-length flags are read in all three branches above, including the
                    // decentral one.
                    foreach (P58CircuitPipeComponent dhwPipe in dhwDis.Pipes)
                    {
                        if (dhwPipe.bL_Standard)
                            bChar.DHW.AreDHWDistributionPipeLengthStandard = true;
                        else
                            bChar.DHW.AreDHWDistributionPipeLengthFromDetailedPlanning = true;
                    }
                }
            }
            // Any DHW-unit interrelation with a contribution below 1 marks DHW contribution
            // factors as coming from detailed planning.
            foreach (P0UnitCircuitInterrelationElement element in DIN.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (DIN.GetUnitSafe(element.strIDUnit) is P8DHWGenerationUnit && element.fContribution < 1)
                    bChar.DHW.AreDHWContributionFactorsForMultiGeneratorSystemsFromDetailedPlanning = true;
            }
        }
    }
    #endregion Class Supplement3DataMapping
}
