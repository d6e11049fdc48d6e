/*
 * Runs the storage, distribution and generator stages of a building's heating and hot-water units
 * in a fixed order, moving each stage's monthly losses and covered shares into the unit's
 * operating data and results. For every unit, the open monthly demand in fQ_x_outg or fQ_w_outg is
 * first raised by storage and pipe losses. It is then lowered pass by pass: solar first, then heat
 * pumps, then combined heat and power, each pass working on what the previous one left.
 * Heating-side generators also write into the operating data of a linked hot-water unit, and the
 * hot-water method sets that data outright, so the hot-water method has to run first. Storages,
 * pipes and generators get their ambient temperatures from a shared routine that either weights
 * zone temperatures by floor area or uses fixed boundary values. A pre-pass for ventilation heat
 * pumps runs the whole chain once with full air heating, then sets each zone's air-heating share
 * from the heat the pump could not deliver.
 */
using System;
using System.Linq;
using DIN18599P58Calculator;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P6Enums;
using DIN18599DataModel.DIN18599Enumerations;

namespace QuavoNix.P58Calculator2011
{
    /// <summary>
    /// Supplies the 2011 emission and consistency-check calculators alongside the distribution,
    /// storage, generation and operating-data calculators. The generation-unit methods below only
    /// orchestrate these and copy their monthly arrays between components, units and zones.
    /// </summary>
    internal class P58Calc2011 : P58Calculator
    {
        /// <summary>
        /// Each sub-calculator receives the same interfaces object that is handed to the base
        /// constructor.
        /// </summary>
        protected internal P58Calc2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            m_CalculatorEmission = new P58CalculatorEmission2011(pAdditionalInterfaces);
            m_CalculatorDistribution = new P58CalculatorDistribution(pAdditionalInterfaces);
            m_CheckConsistency = new P58CheckConsistency2011(pAdditionalInterfaces);
            m_CalculatorStorage = new P58CalculatorStorage(pAdditionalInterfaces);
            m_CalculatorGeneration = new P58CalculatorGeneration(pAdditionalInterfaces);
            m_CalculatorOperatingData = new P58CalculatorOperatingData(pAdditionalInterfaces);
        }

        #region Generation Unit methods, which are higher level than the p5 or p8 routines
        /// <summary>
        /// Handles each heating unit in turn: nominal capacity and storage load degree, storages
        /// with the solar surplus transfer, storage distribution pipes and pumps, then three
        /// generator passes. The open heat demand lives in OperatingData.Monthly[].fQ_x_outg.
        /// Losses are added to it and each generator pass reduces or replaces it, so reordering the
        /// passes changes which generator covers which share of the demand.
        /// </summary>
        protected internal override void CalcHeatGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            #region Storage and Environmental
                    // This Method is specific for Storages and energy have to get in here
                    foreach (P5HeatGenerationUnit varP5HeatGenerationUnit in pBuilding.UnitHeating.Values)
                    {
                        // geometric and all other datas are passed on to the component
                        m_CalculatorGeneration.CalculateNominalCapacity(varP5HeatGenerationUnit, pBuilding);
                        // The storage load degree is computed before any storage or pipe loss has
                        // been added, so it reflects the unit's demand as it arrives here.
                        m_CalculatorOperatingData.CalcLoadDegreeStorage(varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.ResultsEnergy);

                        // Takes a copy of the demand before any losses are added. The loops
                        // further down raise only fQ_x_outg, so fQ_x_outg_total keeps the pre-loss
                        // value.
                        for (int iI = 0; iI < 12; iI++)
                        {
                            varP5HeatGenerationUnit.OperatingData.Monthly[iI].fQ_x_outg_total = varP5HeatGenerationUnit.OperatingData.Monthly[iI].fQ_x_outg;
                        }

                        //start storage calculations
                        foreach (P58StorageComponent varStorage in varP5HeatGenerationUnit.Storage)
                        {
                            // Calculate ambient temperature
                            m_CalculatorOperatingData.CalcMediumTemperature(varP5HeatGenerationUnit.OperatingData, null);

                            // ft_h receives the medium temperature for each month, and
                            // CalcAmbientTemperature then fills only ftheta_i. Both temperatures
                            // of the storage are therefore set before CalculateStorage runs.
                            for (short shI = 0; shI < 12; shI++)
                            {
                                varStorage.AmbientTemperature.ft_h[shI] = varP5HeatGenerationUnit.OperatingData.Monthly[shI].ft_x;
                            }
                            CalcAmbientTemperature(pBuilding, varStorage.AmbientTemperature, false);

                            // The blocks below read the storage's monthly fQ_x and fQ_x_aux after
                            // this call.
                            m_CalculatorStorage.CalculateStorage(varStorage, varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.enUnitType);


                            //solar uses up surplus heat from storage
                            if (varP5HeatGenerationUnit.OperatingData.Configuration.bSolarGeneration)
                            {
                                // Only solar generators with a single storage take part. The
                                // monthly loop works on the heating storage the solar generator is
                                // linked to and on its linked hot-water unit.
                                foreach (P58HeatGeneratorComponent varGenerator in varP5HeatGenerationUnit.Generators)
                                {
                                    if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.Solar)
                                    {
                                        P58HeatGeneratorSolarComponent varSolar = (P58HeatGeneratorSolarComponent) varGenerator;
                                        if (varSolar.enumStorageType == P58HeatGeneratorSolarComponent.StorageType.Single)
                                        {
                                            for (short shI = 0; shI < 12; shI++)
                                            {
                                                P58StorageComponent varSolarStorage = varSolar.LinkedStorageHeating;
                                                float P_denominator=0;
                                                float fWW = 0;
                                                // The sum of the linked hot-water output and the
                                                // unit's monthly value is used as a divisor, so it
                                                // is checked to be positive first. A month with a
                                                // zero total skips the transfer entirely.
                                                if (varSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shI].fQ_w.outg + varP5HeatGenerationUnit.ResultsEnergy.Monthly[shI].fValue > 0)
                                                {
                                                    P_denominator = 0f * varSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shI].fQ_w.outg /
                                                        (varSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shI].fQ_w.outg + varP5HeatGenerationUnit.ResultsEnergy.Monthly[shI].fValue);

                                                    // The computed share of storage heat is added to the
                                                    // hot-water storage term and open demand of the
                                                    // linked unit and subtracted from the heating
                                                    // storage. The total over both units therefore stays
                                                    // the same.
                                                    fWW = varSolarStorage.ResultsEnergy.fQ_x[shI] * P_denominator;
                                                    varSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shI].fQ_w.s += fWW;
                                                    varSolar.LinkedDHWUnit.OperatingData.Monthly[shI].fQ_w_outg += fWW;
                                                    varSolarStorage.ResultsEnergy.fQ_x[shI] -= fWW;

                                                    // The storage's auxiliary energy is split by the
                                                    // same share and moved the same way.
                                                    fWW = varSolarStorage.ResultsEnergy.fQ_x_aux[shI] * P_denominator;
                                                    varSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shI].fQ_w_aux.s_aux += fWW;
                                                    varSolarStorage.ResultsEnergy.fQ_x_aux[shI] -= fWW;
                                                }
                                            }
                                            // Re-totals the linked hot-water unit's operating
                                            // data, because its monthly values may have changed
                                            // above.
                                            varSolar.LinkedDHWUnit.OperatingData.AddUpMonth();
                                        }
                                    }
                                }
                            }

                            for (short shI = 0; shI < 12; shI++)
                            {
                                // Storage losses raise both the demand the generators must cover
                                // and the reported outgoing heat. For example, a monthly demand of
                                // 800 with a storage loss of 50 becomes 850 in both places.
                                varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg += varStorage.ResultsEnergy.fQ_x[shI];
                            }

                            for (short shI = 0; shI < 12; shI++)
                            {
                                varP5HeatGenerationUnit.ResultsEnergy.Monthly[shI].fQ_h.outg += varStorage.ResultsEnergy.fQ_x[shI];
                            }
                        }
                        #region Storage Distribution
                        // Storage distribution runs after every storage, so the pipes below see
                        // the demand including storage losses.
                        foreach (P58Distribution varDistribution in varP5HeatGenerationUnit.StorageDistribution)
                        {
                            // first calculate the energy gains of the distribution
                            m_CalculatorDistribution.CalculateDistribution(varDistribution, varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.Geometry);

                            // Sets the heat-carrier temperature for each month. It comes from the
                            // first storage if the unit has one, otherwise from the mean of the
                            // first generator's flow and return temperatures; for example, 55 and
                            // 45 give 50. With neither, ftheta_HK keeps its previous values.
                            if (varP5HeatGenerationUnit.Storage.Count > 0)
                            {
                                for (short shI = 0; shI < 12; shI++)
                                {
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shI].ftheta_HK = ((varP5HeatGenerationUnit.Storage[0]) as P58StorageComponent).ftheta_h_s[shI];
                                }
                            }
                            else if (varP5HeatGenerationUnit.Generators.Count > 0)
                            {
                                for (short shI = 0; shI < 12; shI++)
                                {
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shI].ftheta_HK = (((varP5HeatGenerationUnit.Generators[0]) as P58HeatGeneratorComponent).ftheta_VA + ((varP5HeatGenerationUnit.Generators[0]) as P58HeatGeneratorComponent).ftheta_RA) / 2f;
                                }
                            }

                            foreach (P58CircuitPipeComponent varPipeComponent in varDistribution.Pipes)
                            {
                                // calculate the ambient zone temperature
                                for (short shI = 0; shI < 12; shI++)
                                {
                                    // Like the storages, each pipe takes the unit's current medium
                                    // temperature as its own temperature. The ambient side is
                                    // filled by the call below, which is told this is a pipe so
                                    // the unheated-boundary rule for pipes applies.
                                    varPipeComponent.AmbientTemperature.ft_h[shI] = varP5HeatGenerationUnit.OperatingData.Monthly[shI].ft_x;
                                }

                                CalcAmbientTemperature(pBuilding, varPipeComponent.AmbientTemperature, true);

                                // second step: over the table shade factor and the zone temperature calculate the final
                                // sink
                                m_CalculatorDistribution.CalculatePipe(varPipeComponent, varDistribution, varP5HeatGenerationUnit.OperatingData, pBuilding, varP5HeatGenerationUnit.Geometry.fL * varP5HeatGenerationUnit.Geometry.fB);

                                // Pipe losses are added to the distribution total, the open demand
                                // and the reported output. The generator passes below therefore
                                // cover them too.
                                for (short shI = 0; shI < 12; shI++)
                                {
                                    varDistribution.ResultsEnergy.fQ_x[shI] += varPipeComponent.ResultsEnergy.fQ_x[shI];
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg += varPipeComponent.ResultsEnergy.fQ_x[shI];
                                    varP5HeatGenerationUnit.ResultsEnergy.Monthly[shI].fQ_h.outg += varPipeComponent.ResultsEnergy.fQ_x[shI];
                                }
                                // Hands the pipe's heat results, its ambient setting and the
                                // distribution type to the zone balance.
                                AddUpSinksAndSourcesZone(pBuilding, varPipeComponent.AmbientTemperature, varPipeComponent.ResultsEnergy,  varDistribution.enTypeOfDistribution);
                            }
                            // Pump energy is summed only into the distribution's auxiliary total
                            // and does not change the heat demand.
                            foreach (P58CircuitPumpComponent varPump in varDistribution.Pumps)
                            {
                                // second step: over the table shade factor and the zone temperature calculate the final
                                // sink
                                m_CalculatorDistribution.CalculatePump(varPump, varDistribution, varP5HeatGenerationUnit.OperatingData);
                                for (short shI = 0; shI < 12; shI++)
                                {
                                    varDistribution.ResultsEnergy.fQ_x_aux[shI] += varPump.ResultsEnergy.fQ_x_aux[shI];
                                }
                            }
                        }
                        #endregion
                        #region Calculate Generators
                        // First generator pass. Load degree and medium temperature are
                        // recalculated for each generator, so each one sees the demand as it
                        // stands at that point. Only solar generators are calculated in this pass.
                        foreach (P58HeatGeneratorComponent varGenerator in varP5HeatGenerationUnit.Generators)
                        {
                            // The flag is true when the unit is configured for a heat pump, a CHP,
                            // a ventilation heat pump or solar generation. It selects the variant
                            // of the load-degree calculation.
                            bool bPTimesRho = (varP5HeatGenerationUnit.OperatingData.Configuration.bHeatPump ||
                                               varP5HeatGenerationUnit.OperatingData.Configuration.bCHP ||
                                               varP5HeatGenerationUnit.OperatingData.RVConfiguration.bHeatPump|| 
                                               varP5HeatGenerationUnit.OperatingData.Configuration.bSolarGeneration);
                            m_CalculatorOperatingData.CalcLoadDegreeGeneration(varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.ResultsEnergy,bPTimesRho);

                            //calculate Medium temperature
                            m_CalculatorOperatingData.CalcMediumTemperature(varP5HeatGenerationUnit.OperatingData, null);

                            for (short shI = 0; shI < 12; shI++)
                            {
                                varGenerator.AmbientTemperature.ft_h[shI] = varP5HeatGenerationUnit.OperatingData.Monthly[shI].ft_x;
                            }

                            CalcAmbientTemperature(pBuilding, varGenerator.AmbientTemperature, false);
                            if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.Solar)
                            {
                                P58HeatGeneratorSolarComponent varGeneratorSolar = ((P58HeatGeneratorSolarComponent)varGenerator);
                                m_CalculatorGeneration.CalculateGeneratorSolar(varGenerator, varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.enUnitType, pBuilding);

                                // Results are re-totalled before the monthly transfer. The solar
                                // generator's own results are re-totalled after the transfer.
                                varP5HeatGenerationUnit.ResultsEnergy.AddUp();
                                for (short shMonth = 0; shMonth < 12; shMonth++)
                                {
                                    // move solar stuff to overall dhw
                                    float fQ_w_g_aux = varGeneratorSolar.fQ_w_g_aux[shMonth];
                                    float fQ_x_g_aux = varGeneratorSolar.ResultsEnergy.fQ_x_aux[shMonth];

                                    // The solar hot-water auxiliary energy is written to, not
                                    // added to, the generator auxiliary term of the linked
                                    // hot-water unit.
                                    varGeneratorSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shMonth].fQ_w_aux.g_aux = fQ_w_g_aux;
                                    varGeneratorSolar.ResultsEnergy.fQ_x_aux[shMonth] = fQ_x_g_aux;

                                    // solar limit to heat/dhw consumption
                                    if (varGeneratorSolar.fQ_h_sol[shMonth] > varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg)
                                    {
                                        varGeneratorSolar.fQ_h_sol[shMonth] = varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg;
                                    }
                                    if (varGeneratorSolar.fQ_w_sol[shMonth] > varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg)
                                    {
                                        varGeneratorSolar.fQ_w_sol[shMonth] = varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg;
                                    }

                                    // remove from circuit
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg -= varGeneratorSolar.fQ_h_sol[shMonth];
                                    // After the capped solar heating yield is subtracted, the
                                    // remaining heating demand is clamped at zero.
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = Math.Max(varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg, 0);

                                    // The solar hot-water yield counts as regenerative and
                                    // produced heat of the linked unit. It is then subtracted from
                                    // that unit's open demand and from this unit's fQ_w_outg, each
                                    // clamped at zero; for example, demand 200 with yield 150
                                    // leaves 50.
                                    varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_reg += varGeneratorSolar.fQ_w_sol[shMonth];
                                    varGeneratorSolar.LinkedDHWUnit.ResultsEnergy.Monthly[shMonth].fQ_w.f_prod += varGeneratorSolar.fQ_w_sol[shMonth];

                                    varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg -= ((P58HeatGeneratorSolarComponent)varGenerator).fQ_w_sol[shMonth];
                                    varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg = Math.Max(varGeneratorSolar.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg, 0);

                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_w_outg -= ((P58HeatGeneratorSolarComponent)varGenerator).fQ_w_sol[shMonth];
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_w_outg = Math.Max(varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_w_outg, 0);

                                }
                                varGeneratorSolar.ResultsEnergy.AddUp();
                            }

                        }
                        #endregion
                        // Re-totals the results between passes, so the heat-pump pass starts from
                        // totals that include the solar changes.
                        varP5HeatGenerationUnit.ResultsEnergy.AddUpMonth();
                        #region calculate Generators

                        foreach (P58HeatGeneratorComponent varGenerator in varP5HeatGenerationUnit.Generators)
                        {
                            // For a classic heat pump, the unit's open demand is replaced by the
                            // backup demand fQ_h_outg_bu that the heat pump leaves, clamped at
                            // zero. It becomes zero outright when the backup is integrated in the
                            // heat pump.
                            if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.HeatPump)
                            {
                                P58HeatGeneratorHeatPumpComponent varGeneratorHP = ((P58HeatGeneratorHeatPumpComponent)varGenerator);

                                m_CalculatorGeneration.CalculateGeneratorHeatPump(varGeneratorHP, varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.enUnitType, pBuilding);

                                varP5HeatGenerationUnit.ResultsEnergy.AddUp();
                                for (short shMonth = 0; shMonth < 12; shMonth++)
                                {
                                    // The backup demand is also stored separately, so the CHP pass
                                    // can limit its share to it.
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_h_outg_bu = varGeneratorHP.fQ_h_outg_bu[shMonth];

                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = varGeneratorHP.fQ_h_outg_bu[shMonth];
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = Math.Max(varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg, 0);

                                    if (varGeneratorHP.bIntegratedBackupSystemHeating) varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = 0;

                                    // A combined heat pump does the same for the linked hot-water
                                    // unit, using fQ_w_outg_bu and the integrated hot-water backup
                                    // flag.
                                    if (varGeneratorHP.bCombinedHeatPump)
                                    {
                                        P8DHWGenerationUnit varUnitDHW = varGeneratorHP.LinkedDHWUnit;
                                        varUnitDHW.OperatingData.Monthly[shMonth].fQ_w_outg_bu = varGeneratorHP.fQ_w_outg_bu[shMonth];

                                        varUnitDHW.OperatingData.Monthly[shMonth].fQ_w_outg = varGeneratorHP.fQ_w_outg_bu[shMonth];
                                        varUnitDHW.OperatingData.Monthly[shMonth].fQ_w_outg = Math.Max(varUnitDHW.OperatingData.Monthly[shMonth].fQ_w_outg, 0);

                                        if (varGeneratorHP.bIntegratedBackupSystemDHW) varUnitDHW.OperatingData.Monthly[shMonth].fQ_w_outg = 0;
                                    }
                                }
                                // Re-totals the unit's operating data after its monthly demand was
                                // replaced.
                                varP5HeatGenerationUnit.OperatingData.AddUpMonth();
                            }
                            else if(varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.HeatPumpRV)
                            {
                                #region P7 check set DHW
                                // Before the ventilation heat pump is calculated, the unit takes
                                // the highest RVSystem value, compared as short, from the
                                // ventilation units. These are found through the emissions of the
                                // heat-water-for-ventilation circuits related to this unit.
                                P5HeatWaterForRVCircuit[] varListCircuits = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatWaterForRV(varP5HeatGenerationUnit.strObjectID);
                                foreach (P5HeatWaterForRVCircuit varWWforRVCircuit in varListCircuits)
                                {
                                    foreach (P5HeatEmissionComponent varEmission in varWWforRVCircuit.Emissions)
                                    {
                                        P6RVSystemUnit varRVSystem = pBuilding.GetUnitRV(varEmission.strIDLink);
                                        varP5HeatGenerationUnit.OperatingData.enRVSystem = (RVSystem)Math.Max((short)varRVSystem.OperatingData.enRVSystem, 
                                                                                                (short)varP5HeatGenerationUnit.OperatingData.enRVSystem);
                                    }
                                }
                                #endregion

                                P6HeatGeneratorHeatPumpComponent varGeneratorHP = ((P6HeatGeneratorHeatPumpComponent)varGenerator);

                                // This overload also receives the heating unit itself.
                                m_CalculatorGeneration.CalculateGeneratorHeatPump(varGeneratorHP, varP5HeatGenerationUnit.OperatingData, varP5HeatGenerationUnit.enUnitType, pBuilding, varP5HeatGenerationUnit);

                                varP5HeatGenerationUnit.ResultsEnergy.AddUp();
                                for (short shMonth = 0; shMonth < 12; shMonth++)
                                {
                                    // fQ_h_outg_remaining is the heating demand the ventilation
                                    // heat pump left. With electric reheating, nothing stays open
                                    // for later generators; otherwise the remainder, clamped at
                                    // zero, does.
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_h_outg_bu = varGeneratorHP.fQ_h_outg_remaining[shMonth];


                                    if (varGeneratorHP.bReheatingElectric)
                                    {
                                        varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = 0;
                                    }
                                    else
                                    {
                                        varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = varGeneratorHP.fQ_h_outg_remaining[shMonth];
                                        varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg = Math.Max(varP5HeatGenerationUnit.OperatingData.Monthly[shMonth].fQ_x_outg, 0);
                                    }

                                    // A combined ventilation heat pump applies the same rule to
                                    // the linked hot-water unit, using fQ_w_outg_remaining.
                                    if (varGeneratorHP.bCombinedHeatPump)
                                    {
                                        varGeneratorHP.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg_bu = varGeneratorHP.fQ_w_outg_remaining[shMonth];

                                        if (varGeneratorHP.bReheatingElectric)
                                        {
                                            varGeneratorHP.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg = 0;
                                        }
                                        else
                                        {
                                            varGeneratorHP.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg = varGeneratorHP.fQ_w_outg_remaining[shMonth];
                                            varGeneratorHP.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg = Math.Max(varGeneratorHP.LinkedDHWUnit.OperatingData.Monthly[shMonth].fQ_w_outg, 0);
                                        }
                                    }
                                }
                                varP5HeatGenerationUnit.OperatingData.AddUpMonth();
                                // The linked hot-water unit is re-totalled only when the
                                // building's hot-water collection yields a non-null entry for its
                                // ID.
                                if(pBuilding.UnitDHW[varGeneratorHP.strLinkedDHWUnitID] != null)
                                    varGeneratorHP.LinkedDHWUnit.OperatingData.AddUpMonth();
                            }
                        }
                        // Re-totals the results once more, so the CHP pass sees the heat-pump
                        // changes.
                        varP5HeatGenerationUnit.ResultsEnergy.AddUpMonth();
                        foreach (P58HeatGeneratorComponent varGenerator in varP5HeatGenerationUnit.Generators)
                        {
                            if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                            {
                                #region CHP Heating + DHW generation
                                // CHP
                                P9CombinedHeatPowerGeneration varGenHPCHP = (P9CombinedHeatPowerGeneration) varGenerator;
                                // With a heat pump in the unit, the CHP works on the backup demand
                                // the heat pump left, for heating and for linked hot water, but on
                                // no more than is still open (none where an integrated backup
                                // covers it).
                                if (varP5HeatGenerationUnit.OperatingData.Configuration.bHeatPump)
                                {
                                    for (short shI = 0; shI < 12; shI++)
                                    {
                                        // For example, an open demand of 300 against a backup
                                        // demand of 200 is reduced to 200.
                                        varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg = Math.Min(varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg, varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_h_outg_bu);
                                    }
                                    varP5HeatGenerationUnit.OperatingData.AddUpMonth();

                                    if (varGenHPCHP.LinkedDHWUnit != null)
                                    {
                                        // Marks the CHP as serving heating and hot water. The loop
                                        // after the calculation relies on this flag to subtract
                                        // the CHP's hot-water output from the linked unit.
                                        varGenHPCHP.bCombinedHeatingDHW = true;
                                        for (short shI = 0; shI < 12; shI++)
                                        {
                                            varGenHPCHP.LinkedDHWUnit.OperatingData.Monthly[shI].fQ_w_outg = Math.Min(varGenHPCHP.LinkedDHWUnit.OperatingData.Monthly[shI].fQ_w_outg, varGenHPCHP.LinkedDHWUnit.OperatingData.Monthly[shI].fQ_w_outg_bu);
                                        }
                                        varGenHPCHP.LinkedDHWUnit.OperatingData.AddUpMonth();
                                    }
                                }
                                m_CalculatorP9.CalculateCombinedHeatPowerGeneration(varGenHPCHP, varP5HeatGenerationUnit.OperatingData, pBuilding, varP5HeatGenerationUnit.enUnitType, varP5HeatGenerationUnit);

                                for (short shI = 0; shI < 12; shI++)
                                {
                                    // The demand left after the CHP becomes fQ_h_outg_HP, clamped
                                    // at zero. The CHP hot-water output fQ_w_outg_CHP is
                                    // subtracted from the linked unit without a clamp.
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg = varGenHPCHP.fQ_h_outg_HP[shI];
                                    varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg = Math.Max(varP5HeatGenerationUnit.OperatingData.Monthly[shI].fQ_x_outg, 0);
                                    if(varGenHPCHP.bCombinedHeatingDHW)
                                        varGenHPCHP.LinkedDHWUnit.OperatingData.Monthly[shI].fQ_w_outg -= varGenHPCHP.fQ_w_outg_CHP[shI];
                                }
                                #endregion
                            }
                        }
                        #endregion
                        // Final total of the unit's results after all three passes.
                        varP5HeatGenerationUnit.ResultsEnergy.AddUp();
                    }// foreach Heating unit
            #endregion
        }

        /// <summary>
        /// For each hot-water unit this runs nominal capacity, demand from the results totals,
        /// storage and distribution losses, then the solar, heat-pump and CHP passes. fQ_w.outg and
        /// fQ_w_outg are set from the results total twice, before and after the losses, so the
        /// generator passes see a demand that includes storage and pipe losses. Because fQ_w_outg
        /// is overwritten here, changes the heating method makes to a linked hot-water unit only
        /// survive if that method runs afterwards.
        /// </summary>
        protected internal override void CalcDHWGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            #region Storage and Environmental
            //initial values from dhw
            //dhw should already be calculated by now
            foreach (P8DHWGenerationUnit varP8DHWGenerationUnit in pBuilding.UnitDHW.Values)
            {
                m_CalculatorGeneration.CalculateNominalCapacity(varP8DHWGenerationUnit, pBuilding);

                // fValue is read after AddUp, so it holds the current monthly total. For example,
                // a total of 400 becomes both the reported output and the open demand for that
                // month.
                varP8DHWGenerationUnit.ResultsEnergy.AddUp();
                for (short shI = 0; shI < 12; shI++)
                {
                    varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.outg = varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fValue;
                    varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.outg;
                }


                // calculate storage
                foreach (P58StorageComponent varStorage in varP8DHWGenerationUnit.Storage)
                {
                    // calculate temperature
                    for (short shI = 0; shI < 12; shI++)
                    {
                        varStorage.AmbientTemperature.ft_h[shI] = varP8DHWGenerationUnit.OperatingData.Monthly[shI].ft_x;
                    }
                    CalcAmbientTemperature(pBuilding, varStorage.AmbientTemperature, false);

                    // storage calculation
                    m_CalculatorStorage.CalculateStorage(varStorage, varP8DHWGenerationUnit.OperatingData, varP8DHWGenerationUnit.enUnitType);

                    // Storage heat and auxiliary losses go into the hot-water storage terms. The
                    // open demand is refreshed from the totals only after distribution.
                    for (short shI = 0; shI < 12; shI++)
                    {
                        varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.s += varStorage.ResultsEnergy.fQ_x[shI];
                        varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w_aux.s_aux += varStorage.ResultsEnergy.fQ_x_aux[shI];
                    }
                    // Storages pass their own enUnitType to the zone balance, whereas pipes pass
                    // the distribution type.
                    AddUpSinksAndSourcesZone(pBuilding, varStorage.AmbientTemperature, varStorage.ResultsEnergy, varStorage.enUnitType);
                }

                #region Storage Distribution
                foreach (P58Distribution varDistribution in varP8DHWGenerationUnit.StorageDistribution)
                {
                    // first calculate the energy gains of the distribution
                    m_CalculatorDistribution.CalculateDistribution(varDistribution, varP8DHWGenerationUnit.OperatingData, varP8DHWGenerationUnit.Geometry);

                    foreach (P58CircuitPipeComponent varPipeComponent in varDistribution.Pipes)
                    {
                        // calculate the ambient zone temperature
                        for (short shI = 0; shI < 12; shI++)
                        {
                            varPipeComponent.AmbientTemperature.ft_h[shI] = varP8DHWGenerationUnit.OperatingData.Monthly[shI].ft_x;
                        }

                        CalcAmbientTemperature(pBuilding, varPipeComponent.AmbientTemperature, true);

                        // second step: over the table shade factor and the zone temperature calculate the final
                        // sink
                        m_CalculatorDistribution.CalculatePipe(varPipeComponent, varDistribution, varP8DHWGenerationUnit.OperatingData, pBuilding, varP8DHWGenerationUnit.Geometry.fL * varP8DHWGenerationUnit.Geometry.fB);

                        for (short shI = 0; shI < 12; shI++)
                        {
                            varDistribution.ResultsEnergy.fQ_x[shI] += varPipeComponent.ResultsEnergy.fQ_x[shI];
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg += varPipeComponent.ResultsEnergy.fQ_x[shI];
                        }
                        AddUpSinksAndSourcesZone(pBuilding, varPipeComponent.AmbientTemperature, varPipeComponent.ResultsEnergy, varDistribution.enTypeOfDistribution);
                    }
                    foreach (P58CircuitPumpComponent varPump in varDistribution.Pumps)
                    {
                        // second step: over the table shade factor and the zone temperature calculate the final
                        // sink
                        m_CalculatorDistribution.CalculatePump(varPump, varDistribution, varP8DHWGenerationUnit.OperatingData);
                        for (short shI = 0; shI < 12; shI++)
                        {
                            varDistribution.ResultsEnergy.fQ_x_aux[shI] += varPump.ResultsEnergy.fQ_x_aux[shI];
                        }
                    }
                    // Each distribution's summed pipe losses and pump energy go into the unit's
                    // distribution terms d and d_aux.
                    for (short shI = 0; shI < 12; shI++)
                    {
                        varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.d += varDistribution.ResultsEnergy.fQ_x[shI];
                        varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w_aux.d_aux += varDistribution.ResultsEnergy.fQ_x_aux[shI];
                    }
                }
                #endregion
                // With the storage and distribution terms in the results, the new monthly totals
                // become both the output and the open demand for the generators.
                varP8DHWGenerationUnit.ResultsEnergy.AddUp();
                for (short shI = 0; shI < 12; shI++)
                {
                    varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.outg = varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fValue;
                    varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = varP8DHWGenerationUnit.ResultsEnergy.Monthly[shI].fQ_w.outg;
                }
                varP8DHWGenerationUnit.OperatingData.AddUpMonth();
                varP8DHWGenerationUnit.ResultsEnergy.AddUpMonth();

                foreach (P58HeatGeneratorComponent varGenerator in varP8DHWGenerationUnit.Generators)
                {
                    // In a hot-water unit, the solar yield simply reduces the open demand, clamped
                    // at zero; for example, demand 450 and yield 500 leave 0. Unlike the heating
                    // side, no cap is written back to fQ_w_sol.
                    if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.Solar)
                    {
                        m_CalculatorGeneration.CalculateGeneratorSolar(varGenerator, varP8DHWGenerationUnit.OperatingData, varP8DHWGenerationUnit.enUnitType, pBuilding);

                        P58HeatGeneratorSolarComponent varSolarGenerator = (P58HeatGeneratorSolarComponent) varGenerator;
                        // solar limit to dhw demand
                        for (short shI = 0; shI < 12; shI++)
                        {
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg -= varSolarGenerator.fQ_w_sol[shI];
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = Math.Max(varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg, 0);
                        }
                        varP8DHWGenerationUnit.OperatingData.AddUpMonth();
                    }
                }

                varP8DHWGenerationUnit.ResultsEnergy.AddUpMonth();

                foreach (P58HeatGeneratorComponent varGenerator in varP8DHWGenerationUnit.Generators)
                {
                    if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        // The unit is flagged as heat-pump-served before the heat pump is
                        // calculated.
                        varP8DHWGenerationUnit.OperatingData.bHeatPump = true;

                        P58HeatGeneratorHeatPumpComponent varGeneratorHP = (P58HeatGeneratorHeatPumpComponent)varGenerator;

                        m_CalculatorGeneration.CalculateGeneratorHeatPump(varGeneratorHP, varP8DHWGenerationUnit.OperatingData, varP8DHWGenerationUnit.enUnitType, pBuilding);

                        varP8DHWGenerationUnit.ResultsEnergy.AddUp();
                        for (short shI = 0; shI < 12; shI++)
                        {
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg_bu = varGeneratorHP.fQ_w_outg_bu[shI];
                            // When bivalent operation with an integrated backup is set, nothing
                            // remains for later generators; otherwise the backup share does.
                            if (varGeneratorHP.bBivalentOperationDHW && varGeneratorHP.bIntegratedBackupSystemDHW)
                            {
                                varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = 0;
                            }
                            else
                            {
                                varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = varGeneratorHP.fQ_w_outg_bu[shI];
                            }
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = Math.Max(varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg, 0);
                        }
                        varP8DHWGenerationUnit.OperatingData.AddUpMonth();

                    }
                    else if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.HeatPumpRV)
                    {
                        varP8DHWGenerationUnit.OperatingData.bHeatPump = true;

                        P6HeatGeneratorHeatPumpComponent varGeneratorHP = ((P6HeatGeneratorHeatPumpComponent)varGenerator);

                        // No heating unit is passed to this overload on the hot-water side.
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(varGeneratorHP, varP8DHWGenerationUnit.OperatingData, varP8DHWGenerationUnit.enUnitType, pBuilding, null);

                        varP8DHWGenerationUnit.ResultsEnergy.AddUp();
                        for (short shI = 0; shI < 12; shI++)
                        {
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg_bu = varGeneratorHP.fQ_w_outg_remaining[shI];
                            // With electric reheating the open demand becomes zero; otherwise it
                            // is the remainder, clamped at zero.
                            if (varGeneratorHP.bReheatingElectric)
                            {
                                varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = 0;
                            }
                            else
                            {
                                varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = varGeneratorHP.fQ_w_outg_remaining[shI];
                                varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = Math.Max(varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg, 0);
                            }
                        }
                        varP8DHWGenerationUnit.OperatingData.AddUpMonth();

                    }
                }

                foreach (P58HeatGeneratorComponent varGenerator in varP8DHWGenerationUnit.Generators)
                {
                    if (varGenerator.enumGenerationType == (short)P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration varGenHPCHP = (P9CombinedHeatPowerGeneration)varGenerator;

                        // The CHP works on whatever demand the solar and heat-pump passes left in
                        // fQ_w_outg.
                        m_CalculatorP9.CalculateCombinedHeatPowerGeneration(varGenHPCHP, varP8DHWGenerationUnit.OperatingData, pBuilding, varP8DHWGenerationUnit.enUnitType, varP8DHWGenerationUnit);

                        for (short shI = 0; shI < 12; shI++)
                        {
                            // The open demand becomes the CHP's fQ_w_outg_HP, clamped at zero.
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = varGenHPCHP.fQ_w_outg_HP[shI];
                            varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg = Math.Max(varP8DHWGenerationUnit.OperatingData.Monthly[shI].fQ_w_outg, 0);
                        }
                    }
                }

                varP8DHWGenerationUnit.ResultsEnergy.AddUp();
            }// foreach dhw generation unit

            #endregion
        }
        #endregion 

        #region Environmental calculations
        /// <summary>
        /// Fills pAmbient.ftheta_i with 12 monthly surrounding temperatures chosen by
        /// enumAmbientType and leaves ft_h to the caller. Types not listed leave ftheta_i
        /// unchanged. bPipesDHW only matters for the unheated standard boundary.
        /// </summary>
        protected internal override void CalcAmbientTemperature(DIN18599Building pBuilding, P0AmbientTemperature pAmbient, bool bPipesDHW)
        {
            switch (pAmbient.enumAmbientType)
            {
                case (short)P58Enums.HAmbientType.WithinZoneOrZones:
                    // eine oder mehrere Zonen werden abgefragt und der Wert Temperatur wird interpoliert
                    // Wird für Leitungen von trinkwarmwasser gebraucht
                    // wird für statische Übertragungen in der Zone benutzt

                    pAmbient.Reset_theta_i();
                    // Zone floor area fA_NGF is the weight. For example, 100 m² at 20 °C and 50 m²
                    // at 17 °C give (2000 + 850) / 150 = 19 °C.
                    float fSumFactors = 0F;

                    foreach (string strZoneID in pAmbient.AmbientZone.Values)
                    {
                        P0Zone varZone = pBuilding.GetZone(strZoneID);
                        fSumFactors += varZone.ResultsParameterZone.fA_NGF;

                        for (short shMonth = 0; shMonth < 12; shMonth++)
                        {
                            float ftheta_i;
                            // A zone that is only heated uses the heating balance temperature, and
                            // one that is only cooled uses the cooling balance temperature. A zone
                            // that is both uses whichever balance has the larger t_x that month,
                            // and an unconditioned zone uses theta_u_h.
                            if (varZone.ResultsParameterZone.IsHeated && !varZone.ResultsParameterZone.IsCooled)
                                ftheta_i = varZone.P2Results.Q_h_b_a.Q_b_mth[shMonth].Q_b_nutz.ftheta_i;
                            else if (!varZone.ResultsParameterZone.IsHeated && varZone.ResultsParameterZone.IsCooled)
                                ftheta_i = varZone.P2Results.Q_c_b_a.Q_b_mth[shMonth].Q_b_nutz.ftheta_i;
                            else if (varZone.ResultsParameterZone.IsHeated && varZone.ResultsParameterZone.IsCooled)
                            {
                                if (varZone.P2Results.Q_h_b_a.t_x[shMonth] > varZone.P2Results.Q_c_b_a.t_x[shMonth])
                                    ftheta_i = varZone.P2Results.Q_h_b_a.Q_b_mth[shMonth].Q_b_nutz.ftheta_i;
                                else
                                    ftheta_i = varZone.P2Results.Q_c_b_a.Q_b_mth[shMonth].Q_b_nutz.ftheta_i;
                            }
                            else if (!varZone.ResultsParameterZone.IsHeated && !varZone.ResultsParameterZone.IsCooled)
                                ftheta_i = varZone.P2Results.Theta_u_h.theta_u_h[shMonth].fValue;
                            else
                                ftheta_i = 13f;

                            pAmbient.ftheta_i[shMonth] += varZone.ResultsParameterZone.fA_NGF * ftheta_i;
                        }
                    }
                    // With no zones or a zero total area, the division is skipped and ftheta_i
                    // keeps what Reset_theta_i left.
                    if (fSumFactors > 0)
                    {
                        for (short shMonth = 0; shMonth < 12; shMonth++)
                        {
                            pAmbient.ftheta_i[shMonth] = pAmbient.ftheta_i[shMonth] / fSumFactors;
                        }
                    }

                    break;
                case (short)P58Enums.HAmbientType.StandardBoundaryUnheated:
                    for (short shMonth = 0; shMonth < 12; shMonth++)
                    {
                        // Hot-water pipes in unheated space always get 13 °C. Other components get
                        // 22 °C in months whose outside temperature reaches 14.9999, so a stored
                        // 15.0 counts, and 13 °C otherwise; for example, 16 °C outside gives 22
                        // and 10 °C gives 13.
                        if (bPipesDHW)
                        {
                            pAmbient.ftheta_i[shMonth] = 13.0F;
                        }
                        else
                        {
                            if (pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[shMonth] >= 14.9999F)
                                pAmbient.ftheta_i[shMonth] = 22.0F;
                            else
                                pAmbient.ftheta_i[shMonth] = 13.0F;
                        }
                    }
                    break;
                // Placements inside the heated envelope are treated as conditioned space at 20.
                case (short)P58Enums.HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding:
                // Both heated boundary types fall through to the same constant value for all 12
                // months.
                case (short)P58Enums.HAmbientType.StandardBoundaryHeated:
                    for (short shMonth = 0; shMonth < 12; shMonth++)
                    {
                        pAmbient.ftheta_i[shMonth] = 20.0F;
                    }
                    break;
            }
        }
        #endregion 


        #region RV HP methods
        /// <summary>
        /// Decides whether the air-heating shares must be derived by a pre-pass. That happens only
        /// when at least one ventilation heat pump without electric reheating exists and at least
        /// one zone has a negative design share. Zones with a design share of zero or more get it
        /// copied directly.
        /// </summary>
        protected internal override void CheckForRVHeatPumps(DIN18599Building pBuilding)
        {
            bool bRVHPExists = false;
            bool bShareHeatingByRV_design = false;

            foreach (P5HeatGenerationUnit varUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent varGen in varUnit.Generators)
                {
                    if (varGen is P6HeatGeneratorHeatPumpComponent && !((P6HeatGeneratorHeatPumpComponent)varGen).bReheatingElectric)
                    {
                        bRVHPExists = true;
                    }
                }
            }
            foreach (P0Zone varZone in pBuilding.Zones.Values)
            {
                // A design share below -0.0001 marks the zone as still to be determined. Zero, or
                // a value only marginally below zero, counts as a given share.
                if (varZone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                {
                    bShareHeatingByRV_design = true;
                }
                else
                {
                    varZone.ZoneVentilation.fShareHeatingByRV = varZone.ZoneVentilation.fShareHeatingByRV_design;
                }
            }
            // Remainders left on emission components by an earlier run are cleared before a
            // possible pre-pass writes new ones.
            foreach (P5HeatWaterCircuit varCircuit in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatEmissionComponent varEmission in varCircuit.Emissions)
                {
                    varEmission.fQ_h_outg_remaining.Reset();
                }
            }
            if (bShareHeatingByRV_design && bRVHPExists)
            {
                PreCalculateRVHeatPumps(pBuilding);
            }
        }

        /// <summary>
        /// After ResetData, runs the complete circuit and unit chain once with every undetermined
        /// zone assumed fully heated by air, to find the heat each ventilation heat pump cannot
        /// deliver. The order matters: circuits come before units, hot-water units before heating
        /// units, and storage stages before generation stages. Hot-water units go first because the
        /// heating method writes into linked hot-water operating data that the hot-water method
        /// would overwrite.
        /// </summary>
        protected internal override void PreCalculateRVHeatPumps(DIN18599Building pBuilding)
        {
            // reseting all results, calculating again & store remaining heat in emission components
            ResetData(pBuilding);
            // calculating shares of heating by air 
            foreach (P0Zone varZone in pBuilding.Zones.Values)
            {
                if (varZone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                {
                    // Undetermined zones get a share of 1 for this pass; their final share is set
                    // below from the heat pump result.
                    varZone.ZoneVentilation.fShareHeatingByRV = 1f;
                }
            }
            // creating the OperatingData
            m_CalculatorOperatingData.CollectSystemConfiguration(pBuilding);
            // regular (implicit) Heating by RV 
            CalcCircuitHeatAirRV(pBuilding, true);
            // ResidentialVentilation
            CalcResidentialVentilationUnit(pBuilding);
            // DHW & DHW with RV
            CalcDHWCircuit(pBuilding, true);
            // stat each
            CalcHeatingCircuit(pBuilding, true);
            // AC
            CalcHeatingCircuitAC(pBuilding, true);
            // CH
            CalcHeatingCircuitChiller(pBuilding, true);
            // RV
            CalcHeatingCircuitRV(pBuilding, true);
            // DHW Unit: generation, storage, distribution and environmental
            CalcDHWGenerationUnit_StorageAndEnvironmental(pBuilding);
            // Heating Unit: generation, storage, distribution and environmental
            CalcHeatGenerationUnit_StorageAndEnvironmental(pBuilding);
            // Generation methods are called
            CalcDHWGenerationUnit_Generation(pBuilding);
            CalcHeatGenerationUnit_Generation(pBuilding, false);

            P0MonthlyValue varMonthlyValue = new P0MonthlyValue();
            // Determining the un-used heat that has to be re-allocated
            foreach (P5HeatGenerationUnit varHeatingUnit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent varGenerator in varHeatingUnit.Generators)
                {
                    // Only ventilation heat pumps without electric reheating and with a positive
                    // yearly remainder take part in the re-allocation.
                    if (varGenerator is P6HeatGeneratorHeatPumpComponent)
                    {
                        P6HeatGeneratorHeatPumpComponent varHeatPump = ((P6HeatGeneratorHeatPumpComponent)varGenerator);
                        if (!varHeatPump.bReheatingElectric && varHeatPump.fQ_h_outg_remaining.fValue > 0)
                        {
                            if (varHeatPump.LinkedStaticEmission != null)
                            {
                                // The monthly remainders move to the linked static emission. The
                                // zone's air-heating share becomes the covered fraction; for
                                // example, a remainder of 300 out of fQ_outg_h_g 1200 gives 1 -
                                // 300/1200 = 0.75.
                                varHeatPump.LinkedStaticEmission.fQ_h_outg_remaining.ImportFloatArray(varHeatPump.fQ_h_outg_remaining.fValues);
                                pBuilding.GetZone(varHeatPump.LinkedStaticEmission.strIDLink).ZoneVentilation.fShareHeatingByRV = 1f - varHeatPump.fQ_h_outg_remaining.fValue / varGenerator.fQ_outg_h_g.fValue;
                            }
                            else if (theAdditionalInterfaces.theEvents != null)
                            {
                                // Without a linked static emission, the remainder is not
                                // re-allocated. Instead, a warning with key
                                // P58_Calculator_Warning_0003 is raised, but only when an events
                                // object exists.
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, varHeatPump.strObjectID, varHeatPump.strName,
                                    EventType.Warning, "P58_Calculator_Warning_0003", "Wärmepumpe: monovalenter Betrieb reicht nicht aus, es ist eine Nachheizung vorzusehen, oder eine Verknüpfung mit einer statischen Übergabe.");
                            }
                        }
                    }
                }

            }
        }
        #endregion 
        protected internal void EmptyHook()
        {
            
        }
    }
}
