/*
 * Splits the monthly heat demand of a building's heating and DHW generation units among storage,
 * distribution, solar, heat pump, decentral fuel and CHP generators. Each unit carries twelve
 * monthly values, fQ_x_outg for heating and fQ_w_outg for DHW, giving the output still to be
 * supplied. Storage and pipe losses raise these values. Each later generator stage then reduces
 * them, or replaces them with what remains for the next stage. Heating-unit stages also write into
 * linked DHW units, so PreCalculateRVHeatPumps runs the DHW pass before the heating pass and then
 * derives each zone's RV heating share from what the RV heat pumps leave uncovered.
 */
using System;

using DIN18599DataModel.P0GeneralModel;

using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;

using DIN18599P58Calculator;
using BeldeRen;
using SyraTia.P9Calculator2018;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;

namespace SyraTia.P58Calculator2018
{
    /// <summary>
    /// Calculator whose overrides supply the storage, ambient temperature and RV heat pump stages,
    /// built on sub-calculators assigned in the constructor.
    /// </summary>
    public class P58Calc2018 : P58Calculator
    {
        /// <summary>
        /// Every sub-calculator receives the same pAdditionalInterfaces. Emission, consistency
        /// checking and operating data come from the QuavoNix.P58Calculator2011 namespace, while
        /// distribution, storage, generation and P9 use the types resolved by this file's usings.
        /// </summary>
        public P58Calc2018(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
            m_CalculatorEmission = new QuavoNix.P58Calculator2011.P58CalculatorEmission2011(pAdditionalInterfaces);
            m_CalculatorDistribution = new P58CalculatorDistribution(pAdditionalInterfaces);
            m_CheckConsistency = new QuavoNix.P58Calculator2011.P58CheckConsistency2011(pAdditionalInterfaces);
            m_CalculatorStorage = new P58CalculatorStorage(pAdditionalInterfaces);
            m_CalculatorGeneration = new P58CalculatorGeneration(pAdditionalInterfaces);
            m_CalculatorOperatingData = new QuavoNix.P58Calculator2011.P58CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorP9 = new P9Calc2018(pAdditionalInterfaces);

        }

        /// <summary>
        /// Handles every heating unit in a fixed order: nominal capacity, storage, distribution,
        /// solar, heat pumps, then decentral fuel and CHP. Because each later stage reads fQ_x_outg
        /// after the earlier ones changed it, reordering these blocks changes the result.
        /// </summary>
        protected internal override void CalcHeatGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                // Nominal capacity is worked out before any load degree or storage result for the
                // unit.
                m_CalculatorGeneration.CalculateNominalCapacity(unit, pBuilding);

                // Storage load degree is taken from the unit's operating data and energy results
                // as they stand before any storage or pipe loss is added below.
                m_CalculatorOperatingData.CalcLoadDegreeStorage(
                    unit.OperatingData,
                    unit.ResultsEnergy
                    );
                // Snapshot of the remaining output before losses are added. For example, with
                // January fQ_x_outg at 1000 and a store loss of 50, fQ_x_outg_total stays 1000
                // while fQ_x_outg becomes 1050.
                for (int month = 0; month < 12; month++)
                {
                    unit.OperatingData.Monthly[month].fQ_x_outg_total = unit.OperatingData.Monthly[month].fQ_x_outg;
                }

                foreach (P58StorageComponent store in unit.Storage)
                {
                    // Medium temperature is recomputed with no generator passed, because this is
                    // the storage stage and no generator is involved yet.
                    m_CalculatorOperatingData.CalcMediumTemperature(unit.OperatingData, null);
                    for (Int16 month = 0; month < 12; month++)
                    {
                        // Each month's ambient seed comes from the unit's ft_x before
                        // CalcAmbientTemperature fills ftheta_i for the store's placement.
                        store.AmbientTemperature.ft_h[month] = unit.OperatingData.Monthly[month].ft_x;
                    }
                    CalcAmbientTemperature(pBuilding, store.AmbientTemperature, false);
                    m_CalculatorStorage.CalculateStorage(store, unit.OperatingData, unit.enUnitType);

                    // This block runs only for units configured with solar generation. It looks at
                    // solar generators using a single store and handles the heating store linked
                    // to that solar generator.
                    if (unit.OperatingData.Configuration.bSolarGeneration)
                    {
                        foreach (P58HeatGeneratorComponent g in unit.Generators)
                        {
                            if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar)
                            {
                                P58HeatGeneratorSolarComponent solar = (P58HeatGeneratorSolarComponent)g;
                                if (solar.enumStorageType == P58HeatGeneratorSolarComponent.StorageType.Single)
                                {
                                    for (Int16 month = 0; month < 12; month++)
                                    {
                                        P58StorageComponent storageDHW = solar.LinkedStorageHeating;
                                        Single partDHW = 0;
                                        Single actual = 0;
                                        // The guard keeps the divisor of the share computation
                                        // positive. A month with no combined demand leaves both
                                        // the store and the DHW unit unchanged.
                                        if (solar.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w.outg +
                                            unit.ResultsEnergy.Monthly[month].fValue > 0)
                                        {
                                            partDHW = 0 * solar.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w.outg
                                                / (solar.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w.outg +
                                                unit.ResultsEnergy.Monthly[month].fValue);

                                            // Whatever amount is booked to the DHW unit is
                                            // subtracted from the store, so the store plus DHW
                                            // total stays the same for both heat and auxiliary
                                            // energy.
                                            actual = storageDHW.ResultsEnergy.fQ_x[month] * partDHW;
                                            solar.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w.s += actual;
                                            solar.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg += actual;
                                            storageDHW.ResultsEnergy.fQ_x[month] -= actual;

                                            actual = storageDHW.ResultsEnergy.fQ_x_aux[month] * partDHW;
                                            solar.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w_aux.s_aux += actual;
                                            storageDHW.ResultsEnergy.fQ_x_aux[month] -= actual;
                                        }

                                    }
                                    // The DHW unit's monthly figures changed, so its totals are
                                    // summed again.
                                    solar.LinkedDHWUnit.OperatingData.AddUpMonth();
                                }
                            }
                        }
                    }
                    for (Int16 month = 0; month < 12; month++)
                    {
                        // The store loss becomes extra output the generators must supply, and it
                        // is also booked as heating output loss.
                        unit.OperatingData.Monthly[month].fQ_x_outg += store.ResultsEnergy.fQ_x[month];
                        unit.ResultsEnergy.Monthly[month].fQ_h.outg += store.ResultsEnergy.fQ_x[month];
                    }
                }

                foreach (P58Distribution pd in unit.StorageDistribution)
                {
                    // The distribution is computed first, so its settings are in place before its
                    // pipes and pumps.
                    m_CalculatorDistribution.CalculateDistribution(pd, unit.OperatingData, unit.Geometry);
                    // ftheta_HK comes from the first store's monthly temperature. Without a store
                    // it is the mean of the first generator's flow and return, for example (70 +
                    // 50) / 2 = 60. With neither, it is left as it was.
                    if (unit.Storage.Count > 0)
                    {
                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].ftheta_HK =
                                (unit.Storage[0] as P58StorageComponent).ftheta_h_s[month];
                        }
                    }
                    else if (unit.Generators.Count > 0)
                    {
                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].ftheta_HK =
                                ((unit.Generators[0] as P58HeatGeneratorComponent).ftheta_VA
                                + (unit.Generators[0] as P58HeatGeneratorComponent).ftheta_RA) / 2;
                        }
                    }
                    foreach (P58CircuitPipeComponent p in pd.Pipes)
                    {
                        for (Int16 month = 0; month < 12; month++)
                        {
                            // Pipes get the same monthly ambient seed as stores. The true flag
                            // then selects the DHW-pipe branch in CalcAmbientTemperature.
                            p.AmbientTemperature.ft_h[month] = unit.OperatingData.Monthly[month].ft_x;
                        }

                        CalcAmbientTemperature(pBuilding, p.AmbientTemperature, true);

                        // The unit footprint fL * fB is passed as the area for the pipe
                        // calculation.
                        m_CalculatorDistribution.CalculatePipe(p, pd, unit.OperatingData, pBuilding,
                            unit.Geometry.fL * unit.Geometry.fB);

                        for (Int16 month = 0; month < 12; month++)
                        {
                            // Pipe losses add to the distribution total, to the output the
                            // generators must cover, and to heating output losses, the same as
                            // store losses.
                            pd.ResultsEnergy.fQ_x[month] += p.ResultsEnergy.fQ_x[month];
                            unit.OperatingData.Monthly[month].fQ_x_outg += p.ResultsEnergy.fQ_x[month];
                            unit.ResultsEnergy.Monthly[month].fQ_h.outg += p.ResultsEnergy.fQ_x[month];
                        }
                        // Hands the pipe's ambient placement and loss results to
                        // AddUpSinksAndSourcesZone, keyed by the distribution type.
                        this.AddUpSinksAndSourcesZone(pBuilding, p.AmbientTemperature, p.ResultsEnergy,
                            pd.enTypeOfDistribution);
                    }
                    // Pumps add auxiliary energy only. They do not touch fQ_x_outg.
                    foreach (P58CircuitPumpComponent p in pd.Pumps)
                    {
                        m_CalculatorDistribution.CalculatePump(p, pd, unit.OperatingData);
                        for (Int16 month = 0; month < 12; month++)
                        {
                            pd.ResultsEnergy.fQ_x_aux[month] += p.ResultsEnergy.fQ_x_aux[month];
                        }
                    }
                }
                // The decentral fuel pre-pass runs only for units flagged with a bivalent stove,
                // and before any generator is handled.
                if (unit.OperatingData.bBivalentStoveInUnit) m_CalculatorGeneration.PrecalculateDecentralFuelSystem(pBuilding, unit);
                // This hook is empty in this class. It runs after storage and distribution losses
                // are in place and before the generators.
                ProcessPowerToHeat(pBuilding, unit);

                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    // The flag reads only unit-level configuration, so it is the same for every
                    // generator of the unit. The load degree is still recomputed for each
                    // generator.
                    bool thisUsesFreeEnergies = unit.OperatingData.Configuration.bHeatPump
                        || unit.OperatingData.Configuration.bCHP
                        || unit.OperatingData.RVConfiguration.bHeatPump
                        || unit.OperatingData.bBivalentStoveInUnit
                        || unit.OperatingData.Configuration.bSolarGeneration;

                    m_CalculatorOperatingData.CalcLoadDegreeGeneration(unit.OperatingData, unit.ResultsEnergy, thisUsesFreeEnergies);

                    // Unlike the storage stage, the medium temperature here is computed for the
                    // specific generator.
                    m_CalculatorOperatingData.CalcMediumTemperature(unit.OperatingData, g);

                    for (Int16 month = 0; month < 12; month++)
                    {
                        g.AmbientTemperature.ft_h[month] = unit.OperatingData.Monthly[month].ft_x;
                    }
                    CalcAmbientTemperature(pBuilding, g.AmbientTemperature, false);
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar)
                    {
                        P58HeatGeneratorSolarComponent s = (P58HeatGeneratorSolarComponent)g;
                        // Solar runs in this first generator loop, so heat pumps and CHP in the
                        // later loops see the output that solar leaves.
                        m_CalculatorGeneration.CalculateGeneratorSolar(g, unit.OperatingData, unit.enUnitType, pBuilding);
                        unit.ResultsEnergy.AddUp();

                        for (Int16 month = 0; month < 12; month++)
                        {
                            Single e_g_aux = s.fQ_w_g_aux[month];
                            Single e_g_storage = s.ResultsEnergy.fQ_x_aux[month];

                            s.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w_aux.g_aux = e_g_aux;
                            s.ResultsEnergy.fQ_x_aux[month] = e_g_storage;

                            // Solar heating is capped at what is still required. For example,
                            // fQ_h_sol 300 against fQ_x_outg 200 becomes 200, so the remaining
                            // output drops to 0 and does not go negative.
                            if (s.fQ_h_sol[month] > unit.OperatingData.Monthly[month].fQ_x_outg)
                            {
                                s.fQ_h_sol[month] = unit.OperatingData.Monthly[month].fQ_x_outg;
                            }
                            // DHW solar yield is capped the same way, against the linked DHW
                            // unit's remaining output.
                            if (s.fQ_w_sol[month] > s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg)
                            {
                                s.fQ_w_sol[month] = s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg;
                            }

                            unit.OperatingData.Monthly[month].fQ_x_outg -= s.fQ_h_sol[month];
                            unit.OperatingData.Monthly[month].fQ_x_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_x_outg, 0);

                            // The capped DHW solar yield is credited to the linked DHW unit as
                            // regenerative heat and produced output.
                            s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_reg += s.fQ_w_sol[month];
                            s.LinkedDHWUnit.ResultsEnergy.Monthly[month].fQ_w.f_prod += s.fQ_w_sol[month];

                            // The DHW solar yield is subtracted both from this unit's fQ_w_outg
                            // and from the linked DHW unit's. Each is floored at zero.
                            unit.OperatingData.Monthly[month].fQ_w_outg -= s.fQ_w_sol[month];
                            unit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_w_outg, 0);

                            s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg -= s.fQ_w_sol[month];
                            s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(
                                s.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg, 0);

                            // Records on the DHW unit which heating unit supplied its solar share.
                            s.LinkedDHWUnit.OperatingData.strLinkingHeatUnitID = unit.strObjectID;
                        }

                        s.ResultsEnergy.AddUp();
                    }
                }
                // Monthly totals are summed again before the heat pump loop reads them.
                unit.ResultsEnergy.AddUpMonth();
                // This second loop runs after every solar generator, so heat pumps start from the
                // output left after solar.
                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        P58HeatGeneratorHeatPumpComponent heatpump = (P58HeatGeneratorHeatPumpComponent)g;

                        m_CalculatorGeneration.CalculateGeneratorHeatPump(heatpump, unit.OperatingData, unit.enUnitType, pBuilding);
                        unit.ResultsEnergy.AddUp();

                        for (Int16 month = 0; month < 12; month++)
                        {
                            // The remaining output is replaced by the heat pump's backup output,
                            // not reduced by it, and then floored at zero.
                            unit.OperatingData.Monthly[month].fQ_h_outg_bu = heatpump.fQ_h_outg_bu[month];
                            unit.OperatingData.Monthly[month].fQ_x_outg = heatpump.fQ_h_outg_bu[month];
                            unit.OperatingData.Monthly[month].fQ_x_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_x_outg, 0);
                            // An integrated backup heater covers the rest, so nothing is left for
                            // later generators such as CHP.
                            if (heatpump.bIntegratedBackupSystemHeating)
                            {
                                unit.OperatingData.Monthly[month].fQ_x_outg = 0;
                            }
                            // A combined heat pump writes the same backup logic into its linked
                            // DHW unit and records this unit as the linking heating unit.
                            if (heatpump.bCombinedHeatPump)
                            {
                                P8DHWGenerationUnit dhwunit = heatpump.LinkedDHWUnit;
                                dhwunit.OperatingData.strLinkingHeatUnitID = unit.strObjectID;
                                dhwunit.OperatingData.Monthly[month].fQ_w_outg_bu = heatpump.fQ_w_outg_bu[month];
                                dhwunit.OperatingData.Monthly[month].fQ_w_outg = heatpump.fQ_w_outg_bu[month];
                                dhwunit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(dhwunit.OperatingData.Monthly[month].fQ_w_outg, 0);
                                if (heatpump.bIntegratedBackupSystemDHW)
                                {
                                    dhwunit.OperatingData.Monthly[month].fQ_w_outg = 0;
                                }
                            }
                        }
                        unit.OperatingData.AddUpMonth();
                    }
                    else if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV)
                    {
                        // Before the RV heat pump is calculated, the unit's enRVSystem is raised
                        // to the highest numeric value among the RV units linked through its RV
                        // heat water circuits' emissions. For example, 1 against 2 gives 2.
                        P5HeatWaterForRVCircuit[] circuitsRelated = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatWaterForRV(unit.strObjectID);
                        foreach (P5HeatWaterForRVCircuit circuit in circuitsRelated)
                        {
                            foreach (P5HeatEmissionComponent circEm in circuit.Emissions)
                            {
                                P6RVSystemUnit rvunit = pBuilding.GetUnitRV(circEm.strIDLink);
                                unit.OperatingData.enRVSystem = (DIN18599Enumerations.P6Enums.RVSystem)Math.Max((short)rvunit.OperatingData.enRVSystem, (short)unit.OperatingData.enRVSystem);
                            }
                        }

                        P6HeatGeneratorHeatPumpComponent heatpump = (P6HeatGeneratorHeatPumpComponent)g;
                        // Unlike the standard heat pump call, the unit itself is passed to the RV
                        // heat pump calculation.
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(heatpump, unit.OperatingData, unit.enUnitType, pBuilding, unit);

                        unit.ResultsEnergy.AddUp();

                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_h_outg_bu = heatpump.fQ_h_outg_remaining[month];
                            // With electric reheating nothing is left for later generators.
                            // Otherwise what the heat pump leaves, floored at zero, remains.
                            if (heatpump.bReheatingElectric)
                            {
                                unit.OperatingData.Monthly[month].fQ_x_outg = 0;
                            }
                            else
                            {
                                unit.OperatingData.Monthly[month].fQ_x_outg = heatpump.fQ_h_outg_remaining[month];
                                unit.OperatingData.Monthly[month].fQ_x_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_x_outg, 0);
                            }
                            // For a combined RV heat pump, the linked DHW unit's backup and
                            // remaining values come from the heat pump's DHW remainder, with
                            // electric reheating again setting the remainder to zero.
                            if (heatpump.bCombinedHeatPump)
                            {
                                heatpump.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg_bu = heatpump.fQ_w_outg_remaining[month];
                                if (heatpump.bReheatingElectric)
                                {
                                    heatpump.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg = 0;
                                }
                                else
                                {
                                    heatpump.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg = heatpump.fQ_w_outg_remaining[month];
                                }
                            }
                        }
                        unit.OperatingData.AddUpMonth();

                        // The DHW unit's totals are summed again only when the linked ID resolves
                        // to an entry in UnitDHW.
                        if (pBuilding.UnitDHW[heatpump.strLinkedDHWUnitID] != null)
                        {
                            heatpump.LinkedDHWUnit.OperatingData.AddUpMonth();
                        }
                    }
                }
                unit.ResultsEnergy.AddUpMonth();

                // This third loop runs after all heat pumps, so CHP and decentral fuel see the
                // heat pump backup values set above.
                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    // Decentral fuel heating is calculated only when a DHW unit ID is given and
                    // resolves to a DHW unit. That DHW unit's operating data are passed to the
                    // calculation.
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.DecentralFuelSystem &&
                        g.strLinkedDHWUnitID != "")
                    {
                        P8DHWGenerationUnit unitDHW = pBuilding.GetUnitDHW(g.strLinkedDHWUnitID);
                        if (unitDHW != null)
                        {
                            unitDHW.OperatingData.strLinkingHeatUnitID = unit.strObjectID;
                            m_CalculatorGeneration.Calculate_FuelDecentral_heating(g, unitDHW.OperatingData);
                        }
                    }
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {

                        P9CombinedHeatPowerGeneration cogen = (P9CombinedHeatPowerGeneration)g;

                        // With a heat pump in the unit the CHP only serves the heat pump backup,
                        // so the remaining output is limited to that backup value before the CHP
                        // runs (none is left where an integrated backup covers it).
                        if (unit.OperatingData.Configuration.bHeatPump)
                        {
                            // For example, a remaining 500 against a backup of 120 becomes 120.
                            for (Int16 month = 0; month < 12; month++)
                            {
                                unit.OperatingData.Monthly[month].fQ_x_outg = Math.Min(unit.OperatingData.Monthly[month].fQ_x_outg, unit.OperatingData.Monthly[month].fQ_h_outg_bu);

                            }
                            unit.OperatingData.AddUpMonth();
                            // When a DHW unit is linked, the CHP is marked as serving both, and
                            // the DHW remaining output is also limited to its backup value.
                            if (cogen.LinkedDHWUnit != null)
                            {
                                cogen.bCombinedHeatingDHW = true;
                                for (Int16 month = 0; month < 12; month++)
                                {
                                    cogen.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg = Math.Min(cogen.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg, cogen.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg_bu);
                                }
                                cogen.LinkedDHWUnit.OperatingData.AddUpMonth();
                            }
                        }

                        // After the CHP calculation, the remaining heating output is replaced by
                        // the CHP's fQ_h_outg_HP, floored at zero. For a combined CHP, the CHP's
                        // DHW output is subtracted from the DHW unit's remaining output.
                        m_CalculatorP9.CalculateCombinedHeatPowerGeneration(cogen, unit.OperatingData, pBuilding, unit.enUnitType, unit);
                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_x_outg = cogen.fQ_h_outg_HP[month];
                            unit.OperatingData.Monthly[month].fQ_x_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_x_outg, 0);
                            if (cogen.bCombinedHeatingDHW)
                            {
                                cogen.LinkedDHWUnit.OperatingData.Monthly[month].fQ_w_outg -=
                                    cogen.fQ_w_outg_CHP[month];
                            }

                        }
                        if (cogen.bCombinedHeatingDHW)
                        {
                            cogen.LinkedDHWUnit.OperatingData.AddUpMonth();
                        }
                    }
                }
                // Final totals for the unit after all generators have run.
                unit.ResultsEnergy.AddUp();
            }
        }

        /// <summary>
        /// Handles every DHW unit in a fixed order: output from demand, storage and distribution
        /// losses, solar, heat pumps, then CHP. Each stage reduces or replaces fQ_w_outg for the
        /// next.
        /// </summary>
        protected internal override void CalcDHWGenerationUnit_StorageAndEnvironmental(DIN18599Building pBuilding)
        {
            foreach (P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                m_CalculatorGeneration.CalculateNominalCapacity(unit, pBuilding);

                // The results are summed first so fValue is current. Output is that total minus
                // the DHW recovery value, for example 800 - 100 = 700.
                unit.ResultsEnergy.AddUp();
                for (Int16 month = 0; month < 12; month++)
                {
                    unit.ResultsEnergy.Monthly[month].fQ_w.outg = unit.ResultsEnergy.Monthly[month].fValue -
                        unit.OperatingData.Monthly[month].Q_w_DWHR;
                    unit.OperatingData.Monthly[month].fQ_w_outg = unit.ResultsEnergy.Monthly[month].fQ_w.outg;
                }
                unit.OperatingData.AddUpMonth();

                // Scans all heating units for solar generators linked to this DHW unit. Q_h_outg_d
                // is the linked heating unit's annual fQ_x_outg times 1.1 spread over 365 days,
                // for example 3650 gives 11. If several generators match, the last one wins.
                foreach (P5HeatGenerationUnit su in pBuilding.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent g in su.Generators)
                    {
                        if (g is P58HeatGeneratorSolarComponent && (g as P58HeatGeneratorSolarComponent).LinkedDHWUnit == unit)
                        {
                            unit.OperatingData.Q_h_outg_d = su.OperatingData.fQ_x_outg * 1.1f / 365;
                            // Near-zero daily values are set to 1, so the daily figure never ends
                            // up close to zero.
                            if (unit.OperatingData.Q_h_outg_d < 0.0001f)
                            {
                                unit.OperatingData.Q_h_outg_d = 1;
                            }
                        }
                    }
                }

                foreach (P58StorageComponent s in unit.Storage)
                {
                    for (Int16 month = 0; month < 12; month++)
                    {
                        s.AmbientTemperature.ft_h[month] = unit.OperatingData.Monthly[month].ft_x;
                    }

                    CalcAmbientTemperature(pBuilding, s.AmbientTemperature, false);
                    // Each DHW store gets the same ambient seeding as heating stores. Its losses
                    // and auxiliary energy are then booked as DHW storage entries.
                    m_CalculatorStorage.CalculateStorage(s, unit.OperatingData, unit.enUnitType);

                    for (Int16 mon = 0; mon < 12; mon++)
                    {
                        unit.ResultsEnergy.Monthly[mon].fQ_w.s += s.ResultsEnergy.fQ_x[mon];
                        unit.ResultsEnergy.Monthly[mon].fQ_w_aux.s_aux += s.ResultsEnergy.fQ_x_aux[mon];
                    }
                    this.AddUpSinksAndSourcesZone(pBuilding, s.AmbientTemperature, s.ResultsEnergy,
                        s.enUnitType);
                }

                foreach (P58Distribution pd in unit.StorageDistribution)
                {
                    // DHW pipes raise fQ_w_outg month by month. The distribution totals are then
                    // booked as DHW distribution and auxiliary entries.
                    m_CalculatorDistribution.CalculateDistribution(pd, unit.OperatingData, unit.Geometry);
                    foreach (P58CircuitPipeComponent p in pd.Pipes)
                    {
                        for (Int16 month = 0; month < 12; month++)
                        {
                            p.AmbientTemperature.ft_h[month] = unit.OperatingData.Monthly[month].ft_x;
                        }

                        CalcAmbientTemperature(pBuilding, p.AmbientTemperature, true);

                        m_CalculatorDistribution.CalculatePipe(p, pd, unit.OperatingData, pBuilding,
                            unit.Geometry.fL * unit.Geometry.fB);

                        for (Int16 month = 0; month < 12; month++)
                        {
                            pd.ResultsEnergy.fQ_x[month] += p.ResultsEnergy.fQ_x[month];
                            unit.OperatingData.Monthly[month].fQ_w_outg += p.ResultsEnergy.fQ_x[month];
                        }
                        this.AddUpSinksAndSourcesZone(pBuilding, p.AmbientTemperature, p.ResultsEnergy,
                            pd.enTypeOfDistribution);
                    }
                    // DHW pumps add auxiliary energy to the distribution only.
                    foreach (P58CircuitPumpComponent p in pd.Pumps)
                    {
                        m_CalculatorDistribution.CalculatePump(p, pd, unit.OperatingData);
                        for (Int16 month = 0; month < 12; month++)
                        {
                            pd.ResultsEnergy.fQ_x_aux[month] += p.ResultsEnergy.fQ_x_aux[month];
                        }
                    }
                    for (Int16 month = 0; month < 12; month++)
                    {
                        unit.ResultsEnergy.Monthly[month].fQ_w.d += pd.ResultsEnergy.fQ_x[month];
                        unit.ResultsEnergy.Monthly[month].fQ_w_aux.d_aux += pd.ResultsEnergy.fQ_x_aux[month];
                    }
                }
                // Output is recomputed from the re-summed results after the storage and
                // distribution entries. The values written to fQ_w_outg at this point are
                // overwritten, including the pipe additions above.
                unit.ResultsEnergy.AddUp();
                for (Int16 month = 0; month < 12; month++)
                {
                    unit.ResultsEnergy.Monthly[month].fQ_w.outg = unit.ResultsEnergy.Monthly[month].fValue -
                        unit.OperatingData.Monthly[month].Q_w_DWHR;
                    unit.OperatingData.Monthly[month].fQ_w_outg = unit.ResultsEnergy.Monthly[month].fQ_w.outg;
                }

                // This hook is empty in this class and is called after losses and before the DHW
                // generators.
                ProcessPowerToHeat(pBuilding, unit);
                unit.OperatingData.AddUpMonth();
                unit.ResultsEnergy.AddUpMonth();

                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    // Solar runs first. Its yield is subtracted from the remaining DHW output and
                    // floored at zero.
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.Solar)
                    {
                        m_CalculatorGeneration.CalculateGeneratorSolar(g, unit.OperatingData, unit.enUnitType, pBuilding);
                        P58HeatGeneratorSolarComponent solar = (P58HeatGeneratorSolarComponent)g;
                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_w_outg -= solar.fQ_w_sol[month];
                            unit.OperatingData.Monthly[month].fQ_w_outg =
                                (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_w_outg, 0);
                        }
                        unit.OperatingData.AddUpMonth();
                    }
                }
                unit.ResultsEnergy.AddUpMonth();

                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    // A heat pump marks the unit's operating data as heat-pump supplied before it
                    // is calculated.
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPump)
                    {
                        unit.OperatingData.bHeatPump = true;
                        P58HeatGeneratorHeatPumpComponent heatpump = (P58HeatGeneratorHeatPumpComponent)g;
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(heatpump, unit.OperatingData, unit.enUnitType, pBuilding);
                        unit.ResultsEnergy.AddUp();

                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_w_outg_bu = heatpump.fQ_w_outg_bu[month];
                            // Nothing remains only when the heat pump is both bivalent and has an
                            // integrated DHW backup. Otherwise the backup output remains, floored
                            // at zero.
                            if (heatpump.bBivalentOperationDHW && heatpump.bIntegratedBackupSystemDHW)
                            {
                                unit.OperatingData.Monthly[month].fQ_w_outg = 0;
                            }
                            else
                            {
                                unit.OperatingData.Monthly[month].fQ_w_outg = heatpump.fQ_w_outg_bu[month];
                            }
                            unit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_w_outg, 0);
                        }
                        unit.OperatingData.AddUpMonth();
                    }
                    else if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.HeatPumpRV)
                    {
                        unit.OperatingData.bHeatPump = true;
                        P6HeatGeneratorHeatPumpComponent heatpump = (P6HeatGeneratorHeatPumpComponent)g;
                        // Unlike the heating-unit call, null is passed in place of a heating unit.
                        m_CalculatorGeneration.CalculateGeneratorHeatPump(heatpump, unit.OperatingData, unit.enUnitType, pBuilding, null);

                        unit.ResultsEnergy.AddUp();

                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_w_outg_bu = heatpump.fQ_w_outg_remaining[month];
                            // Electric reheating leaves nothing. Otherwise the RV heat pump's DHW
                            // remainder, floored at zero, remains.
                            if (heatpump.bReheatingElectric)
                            {
                                unit.OperatingData.Monthly[month].fQ_w_outg = 0;
                            }
                            else
                            {
                                unit.OperatingData.Monthly[month].fQ_w_outg = heatpump.fQ_w_outg_remaining[month];
                                unit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_w_outg, 0);
                            }
                        }
                        unit.OperatingData.AddUpMonth();
                    }

                }
                // CHP runs in its own loop after every heat pump. The remaining DHW output is
                // replaced by the CHP's fQ_w_outg_HP, floored at zero.
                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    if (g.enumGenerationType == (short)DIN18599Enumerations.P58Enums.HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration cogen = (P9CombinedHeatPowerGeneration)g;
                        m_CalculatorP9.CalculateCombinedHeatPowerGeneration(cogen, unit.OperatingData, pBuilding, unit.enUnitType, unit);
                        for (Int16 month = 0; month < 12; month++)
                        {
                            unit.OperatingData.Monthly[month].fQ_w_outg = cogen.fQ_w_outg_HP[month];
                            unit.OperatingData.Monthly[month].fQ_w_outg = (Single)Math.Max(unit.OperatingData.Monthly[month].fQ_w_outg, 0);
                        }
                    }
                }
                unit.ResultsEnergy.AddUp();
            }
        }

        /// <summary>
        /// Overload for DHW units. It does nothing here.
        /// </summary>
        protected internal virtual void ProcessPowerToHeat(DIN18599Building pBuilding, P8DHWGenerationUnit unit)
        {
        }

        /// <summary>
        /// Overload for heating units. It does nothing here.
        /// </summary>
        protected internal virtual void ProcessPowerToHeat(DIN18599Building pBuilding, P5HeatGenerationUnit unit)
        {
        }


        /// <summary>
        /// Fills pAmbient.ftheta_i for the twelve months according to the placement type. Types
        /// other than the four handled cases leave ftheta_i as it was.
        /// </summary>
        protected internal override void CalcAmbientTemperature(DIN18599Building pBuilding, P0AmbientTemperature pAmbient,
            Boolean bPipesDHW)
        {
            switch (pAmbient.enumAmbientType)
            {
                case (short)DIN18599Enumerations.P58Enums.HAmbientType.WithinZoneOrZones:
                    // The within-zone case first resets ftheta_i, since it is built up by summing
                    // below.
                    pAmbient.Reset_theta_i();
                    {
                        Single NGFtot = 0;
                        Single actualTheta;
                        // Area-weighted mean over the listed zones, weighted by fA_NGF. For
                        // example, 100 m² at 20 and 50 m² at 14 give (2000 + 700) / 150 = 18. IDs
                        // that resolve to no zone are skipped.
                        foreach (String zoneID in pAmbient.AmbientZone.Values)
                        {
                            P0Zone zone = pBuilding.GetZone(zoneID);
                            if (zone != null)
                            {
                                NGFtot += zone.ResultsParameterZone.fA_NGF;
                                for (Int16 month = 0; month < 12; month++)
                                {
                                    if (zone.ResultsParameterZone.IsHeated && !zone.ResultsParameterZone.IsCooled)
                                        actualTheta = zone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.ftheta_i;
                                    else if (!zone.ResultsParameterZone.IsHeated && zone.ResultsParameterZone.IsCooled)
                                        actualTheta = zone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.ftheta_i;
                                    else if (zone.ResultsParameterZone.IsHeated && zone.ResultsParameterZone.IsCooled)
                                    {
                                        // Zones that are both heated and cooled take the heating
                                        // or cooling indoor temperature, whichever has the larger
                                        // t_x in that month.
                                        if (zone.P2Results.Q_h_b_a.t_x[month] > zone.P2Results.Q_c_b_a.t_x[month])
                                            //heating is used in this month
                                            actualTheta = zone.P2Results.Q_h_b_a.Q_b_mth[month].Q_b_nutz.ftheta_i;
                                        else
                                            //cooling is used in this month
                                            actualTheta = zone.P2Results.Q_c_b_a.Q_b_mth[month].Q_b_nutz.ftheta_i;
                                    }
                                    else if (!zone.ResultsParameterZone.IsHeated && !zone.ResultsParameterZone.IsCooled)
                                        actualTheta = zone.P2Results.Theta_u_h.theta_u_h[month].fValue;
                                    else
                                        actualTheta = 13;

                                    pAmbient.ftheta_i[month] += zone.ResultsParameterZone.fA_NGF * actualTheta;
                                }
                            }
                        }
                        // With no matched floor area, the sums are left undivided.
                        if (NGFtot > 0)
                        {
                            for (Int16 month = 0; month < 12; month++) pAmbient.ftheta_i[month] = pAmbient.ftheta_i[month] / NGFtot;
                        }
                    }
                    break;
                case (short)DIN18599Enumerations.P58Enums.HAmbientType.StandardBoundaryUnheated:
                    for (Int16 month = 0; month < 12; month++)
                    {
                        // Unheated placements use 13 for DHW pipes. Otherwise they use 22 in
                        // months whose outside temperature is at least 15, with the 14.9999f
                        // threshold allowing for float rounding, and 13 in all other months.
                        if (bPipesDHW) pAmbient.ftheta_i[month] = 13;
                        else
                        {
                            if (pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[month]
                                >= 14.9999f)
                                pAmbient.ftheta_i[month] = 22;
                            else
                                pAmbient.ftheta_i[month] = 13;
                        }
                    }
                    break;
                case (short)DIN18599Enumerations.P58Enums.HAmbientType.StandardBoundaryHeated:
                case (short)DIN18599Enumerations.P58Enums.HAmbientType.StandardBoundaryHeatedWithDistributionOfInternalGainsWithinBuilding:
                    // Placements inside the heated envelope use a fixed 20
                    // degrees.
                    for (Int16 month = 0; month < 12; month++) pAmbient.ftheta_i[month] = 20;
                    break;
            }
        }
        /// <summary>
        /// Decides whether RV heat pumps must be pre-calculated to find each zone's heating share
        /// by RV.
        /// </summary>
        protected internal override void CheckForRVHeatPumps(DIN18599Building pBuilding)
        {
            Boolean bThereIsADominantRVHeatPump = false;
            Boolean bNoSpecifiedRVShare = false;
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    // A heat pump counts as dominant only when it is an RV heat pump without
                    // electric reheating.
                    if (g is P6HeatGeneratorHeatPumpComponent &&
                        !(g as P6HeatGeneratorHeatPumpComponent).bReheatingElectric)
                    {
                        bThereIsADominantRVHeatPump = true;
                    }
                }
            }

            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                // A design share below zero, beyond a small tolerance, means none was given. Any
                // other value is copied into the working share.
                if (zone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                {
                    bNoSpecifiedRVShare = true;
                }
                else
                {
                    zone.ZoneVentilation.fShareHeatingByRV = zone.ZoneVentilation.fShareHeatingByRV_design;
                }
            }

            foreach (P5HeatWaterCircuit hw in pBuilding.CircuitHeatWater.Values)
            {
                foreach (P5HeatEmissionComponent em in hw.Emissions)
                {
                    // Emission remainders are cleared on every heat water circuit, whether or not
                    // the pre-calculation follows.
                    em.fQ_h_outg_remaining.Reset();
                }
            }

            // Pre-calculation runs only when some zone lacks a design share and a dominant RV heat
            // pump exists.
            if (bNoSpecifiedRVShare && bThereIsADominantRVHeatPump)
            {
                PreCalculateRVHeatPumps(pBuilding);
            }
        }

        /// <summary>
        /// Runs the whole calculation chain once to learn how much heat each RV heat pump cannot
        /// cover, then writes that back as zone shares.
        /// </summary>
        protected internal override void PreCalculateRVHeatPumps(DIN18599Building pBuilding)
        {
            // Data are reset first, because the full chain run below writes into the same building
            // objects.
            this.ResetData(pBuilding);
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                if (zone.ZoneVentilation.fShareHeatingByRV_design < -0.0001f)
                {
                    // Zones without a design share start by assuming RV covers all of their
                    // heating.
                    zone.ZoneVentilation.fShareHeatingByRV = 1;
                }
            }
            m_CalculatorOperatingData.CollectSystemConfiguration(pBuilding);


            CalcCircuitHeatAirRV(pBuilding, true);
            CalcResidentialVentilationUnit(pBuilding);

            CalcDHWCircuit(pBuilding, true);
            CalcHeatingCircuit(pBuilding, true);
            CalcHeatingCircuitAC(pBuilding, true);
            CalcHeatingCircuitChiller(pBuilding, true);
            CalcHeatingCircuitRV(pBuilding, true);

            // DHW units go before heating units so that solar and heat pump links from heating
            // units act on DHW values that are already set.
            CalcDHWGenerationUnit_StorageAndEnvironmental(pBuilding);
            CalcHeatGenerationUnit_StorageAndEnvironmental(pBuilding);

            CalcDHWGenerationUnit_Generation(pBuilding);
            CalcHeatGenerationUnit_Generation(pBuilding, false);


            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent g in unit.Generators)
                {
                    if (g is P6HeatGeneratorHeatPumpComponent)
                    {
                        P6HeatGeneratorHeatPumpComponent hp = g as P6HeatGeneratorHeatPumpComponent;
                        // Only heat pumps without electric reheating that leave a positive annual
                        // remainder are adjusted.
                        if (!hp.bReheatingElectric && hp.fQ_h_outg_remaining.fValue > 0)
                        {
                            if (hp.LinkedStaticEmission != null)
                            {
                                // The uncovered remainder moves to the linked static emission. The
                                // zone share is 1 - remainder / generator output, for example 1 -
                                // 300 / 1200 = 0.75.
                                hp.LinkedStaticEmission.fQ_h_outg_remaining.ImportFloatArray(hp.fQ_h_outg_remaining.fValues);
                                pBuilding.GetZone(hp.LinkedStaticEmission.strIDLink).ZoneVentilation.fShareHeatingByRV
                                    = 1 - hp.fQ_h_outg_remaining.fValue / g.fQ_outg_h_g.fValue;
                            }
                            else
                            {
                                // With no linked static emission, a warning is raised through the
                                // events interface, if one is present, stating that monovalent
                                // operation is insufficient.
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(
                                                pBuilding.strObjectID, hp.strObjectID, hp.strName, 30,
                                    "P58_Calculator_Warning_0003",
                                        "Wärmepumpe: monovalenter Betrieb reicht nicht aus, es ist eine Nachheizung vorzusehen, oder eine Verknüpfung mit einer statischen Übergabe.");
                                }
                            }
                        }
                    }
                }
            }
        }
    }
}
