/*
 * Computes monthly and annual B6 energy figures for a life-cycle assessment of an as-is building
 * and its reference building. CalculateMaterialsList fills B6_3 from each zone's per-area
 * electricity. The two adjusted-demand methods fill B6_2 from elevator tables plus area-based
 * low-voltage and video demands, spread over months by day share. CalculateLCABuilding runs
 * CalculateZoneB6 on qualifying zones to fill B6_1 and per-source summaries, then subtracts
 * produced-and-used electricity from B6_1 + B6_2 + B6_3 month by month, clamping at zero. It only
 * reads B6_2 and B6_3, so these must be written into the same result sets first to count.
 * Reference zones weight cooling and ventilation by profile-based factors.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using BeldeRen;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace TalveLio
{
    /// <summary>
    /// The lookup tables and monthly shares are instance arrays, so each instance carries its own
    /// copy. No method here writes to them after construction.
    /// </summary>
    internal class LCACalculatorGEG24
    {
        internal AdditionalInterfaces theAdditionalInterfaces;

        internal LCACalculatorGEG24(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Share of a 365-day year per month, January to December, used to spread an annual value
        /// over months. January is 31/365 = 0.0849 and February 28/365 = 0.0767, so the twelve
        /// entries sum to about 1.
        /// </summary>
        float[] fMonthlyShareOfYear = new float[] { 0.084931507f, 0.076712325f, 0.084931507f, 0.082191780f,
            0.084931507f, 0.082191780f, 0.084931507f, 0.084931507f, 0.082191780f,
            0.084931507f, 0.082191780f, 0.084931507f };

        /// <summary>
        /// calculate and set electrical energy demand for additional requirements of lca and sustainable building
        /// NF - Nutzfläche
        /// </summary>
        internal void CalculateMaterialsList(DIN18599Building pBuilding, ResultSetLCA pResults)
        {
            // With a null result set nothing is written and the annual total is not rebuilt.
            if (pResults == null)
                return;

            // Every zone of the building is included, with no filter on user profile or heating
            // and cooling, unlike the zone pass in CalculateLCABuilding. Results add onto whatever
            // the monthly series already holds.
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                // Index i runs 0 to 11 for January to December and is passed to GetDaysPerMonth.
                // Each month is therefore scaled by its day count from that call rather than by
                // the fixed shares used for B6_2.
                for (int i = 0; i < 12; i++)
                {
                    // Example: fq_el_b = 10, fA_NGF = 200 m² and 31 days gives 10 * 200 * 31 *
                    // 0.001 = 62 for that month. The 0.001 is the unit conversion noted at the end
                    // of the line.
                    pResults.mvFinalEnergy_ElectricalPower_B6_3[i] += zone.ResultsParameterZone.fq_el_b * zone.Geometry.fA_NGF * DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth(i) * 0.001f;  // kWh/m²a -> kWh/a
                }
            }
            // The annual total is rebuilt only after every zone has been added, so it reflects all
            // zones.
            pResults.mvFinalEnergy_ElectricalPower_B6_3.AddUp();
        }

        /// <summary>
        /// Each table holds five annual values indexed by elevator usage category minus one. Its
        /// name gives the efficiency class, load and velocity it covers. Values rise with category,
        /// load, velocity and from class A to D.
        /// </summary>
        float[] fClassA_LowLoad_LowVelocity = new float[] { 527, 661, 1106, 1774, 3110 };
        float[] fClassA_LowLoad_HighVelocity = new float[] { 583, 800, 1523, 2608, 4779 };
        float[] fClassA_HighLoad_LowVelocity = new float[] { 670, 1018, 2177, 3915, 7393 };
        float[] fClassA_HighLoad_HighVelocity = new float[] { 811, 1371, 3236, 6035, 11631 };
        float[] fClassB_LowLoad_LowVelocity = new float[] { 1008, 1205, 1864, 2853, 4829 };
        float[] fClassB_LowLoad_HighVelocity = new float[] { 1091, 1414, 2490, 4104, 7333 };
        float[] fClassB_HighLoad_LowVelocity = new float[] { 1222, 1741, 3470, 6065, 11253 };
        float[] fClassB_HighLoad_HighVelocity = new float[] { 1434, 2271, 5060, 9243, 17611 };
        float[] fClassC_LowLoad_LowVelocity = new float[] { 1946, 2237, 3207, 4662, 7572 };
        float[] fClassC_LowLoad_HighVelocity = new float[] { 2071, 2550, 4146, 6540, 11327 };
        float[] fClassC_HighLoad_LowVelocity = new float[] { 2267, 3040, 5616, 9480, 17208 };
        float[] fClassC_HighLoad_HighVelocity = new float[] { 2585, 3835, 8000, 14248, 26745 };
        float[] fClassD_LowLoad_LowVelocity = new float[] { 3788, 4213, 5632, 7760, 12015 };
        float[] fClassD_LowLoad_HighVelocity = new float[] { 3975, 4683, 7040, 10576, 17648 };
        float[] fClassD_HighLoad_LowVelocity = new float[] { 4270, 5418, 9245, 14987, 26469 };
        float[] fClassD_HighLoad_HighVelocity = new float[] { 4746, 6610, 12821, 22139, 40774 };

        /// <summary>
        /// calculate and set electrical energy demand for B6_2 (eg. elevator)
        /// </summary>
        internal void CalculateAdjustedEnergyDemandForBaseBuilding(AdditionalInputLCA pInput, ResultSetLCA pResults)
        {
            // Collects one annual figure from elevators, low-voltage systems and video
            // surveillance before any monthly split. Elevators are taken with their entered
            // efficiency class, and an empty elevator list adds 0.
            float sum = 0;

            foreach (LCAElevator elev in pInput.Elevators)
            {
                sum += GetElevatorEnergyDemand(elev);
            }

            // Each low-voltage system adds the full amount for the same net room area, so two
            // systems count twice.
            for (int i = 0; i < pInput.iNumberOfLowVoltageSystems; i++)
            {
                sum += GetLowVoltageSystemEnergyDemand(pInput.fArea_nrf);
            }

            // Video surveillance is added once for its area. For example, 200 m² adds 120, and a
            // negative area adds 0 through the helper.
            sum += GetVideoSurveillanceEnergyDemand(pInput.fVideoSurveilleidArea);

            for (int i = 0; i < 12; i++)
            {
                // Every month first holds the whole annual sum. The multiplication below turns it
                // into the month's part, for example 1000 * 0.0849 = 84.9 for January.
                pResults.mvFinalEnergy_ElectricalPower_B6_2.fValues[i] = sum;
            }

            // The split happens after the loop, so all twelve months come from the same annual
            // sum. Because the shares add to about 1, the months add back to roughly the annual
            // value.
            pResults.mvFinalEnergy_ElectricalPower_B6_2.MultiplyWithMonthlyFactor(fMonthlyShareOfYear);
        }

        /// <summary>
        /// calculate and set electrical energy demand for B6_2 (eg. elevator) according to lca for GEG namely QNG
        /// </summary>
        internal void CalculateAdjustedEnergyDemandForReferenceBuilding(AdditionalInputLCA pInput, ResultSetLCA pResults)
        {
            // Has the same shape as the base-building method, except that elevators are
            // recalculated with a fixed efficiency class set by the QNG level. Low-voltage and
            // video demands use the same inputs as the base building.
            float sum = 0;

            foreach (LCAElevator elev in pInput.Elevators)
            {
                // Under Plus each elevator is rated as class B whatever class was entered.
                // Example: category 2, high load and high velocity gives 2271.
                if (pInput.enumLevelOfRequirement == LCAEnums.LevelQNG.Plus)
                {
                    // A new object is built so that the user's elevator entry keeps its own
                    // efficiency class.
                    LCAElevator pElevator = new LCAElevator()
                    {
                        enumCategory = elev.enumCategory,
                        enumEfficiencyClass = LCAEnums.EfficiencyClass.B,
                        enumNominalLoad = elev.enumNominalLoad,
                        enumVelocity = elev.enumVelocity
                    };

                    sum += GetElevatorEnergyDemand(pElevator);
                }
                // Premium uses class A, so the same elevator gives 1371. For any level other than
                // Plus or Premium neither branch runs, and elevators add nothing to the reference
                // sum.
                if (pInput.enumLevelOfRequirement == LCAEnums.LevelQNG.Premium)
                {
                    LCAElevator pElevator = new LCAElevator()
                    {
                        enumCategory = elev.enumCategory,
                        enumEfficiencyClass = LCAEnums.EfficiencyClass.A,
                        enumNominalLoad = elev.enumNominalLoad,
                        enumVelocity = elev.enumVelocity
                    };

                    sum += GetElevatorEnergyDemand(pElevator);
                }
            }

            for (int i = 0; i < pInput.iNumberOfLowVoltageSystems; i++)
            {
                sum += GetLowVoltageSystemEnergyDemand(pInput.fArea_nrf);
            }

            sum += GetVideoSurveillanceEnergyDemand(pInput.fVideoSurveilleidArea);

            for (int i = 0; i < 12; i++)
            {
                // As in the base method, the series is overwritten rather than added to. A second
                // call therefore replaces the earlier B6_2 instead of doubling it.
                pResults.mvFinalEnergy_ElectricalPower_B6_2.fValues[i] = sum;
            }

            pResults.mvFinalEnergy_ElectricalPower_B6_2.MultiplyWithMonthlyFactor(fMonthlyShareOfYear);
        }

        /// <summary>
        /// um informative Höchstzahllasten (HöLa) des Aufzugs (wie in DIN EN 81-2)
        /// </summary>
        public float GetElevatorEnergyDemand(LCAElevator pElevator)
        {
            // Any unset attribute gives 0 instead of an error, so an incomplete elevator entry
            // drops out of the sum.
            if (pElevator.enumEfficiencyClass == LCAEnums.EfficiencyClass.NotSet)
                return 0;

            if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.NotSet)
                return 0;

            if (pElevator.enumVelocity == LCAEnums.Velocity.NotSet)
                return 0;

            // This check comes before indexing because category values are shifted down by one. A
            // category outside 1 to 5 would index past the five-entry tables.
            if (pElevator.enumCategory == LCAEnums.CategoryElevatorUsage.NotSet)
                return 0;

            // Selection runs by class, then load, then velocity, which picks one of the sixteen
            // tables. The category then picks the entry within that table.
            switch (pElevator.enumEfficiencyClass)
            {
                case LCAEnums.EfficiencyClass.A:
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            // Example: class A, low load, low velocity, category 3 reads index 2,
                            // which is 1106.
                            return fClassA_LowLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassA_LowLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassA_HighLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassA_HighLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    // Reached when load or velocity matches neither named value. The break then
                    // leads to the final return of 0.
                    break;
                case LCAEnums.EfficiencyClass.B:
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassB_LowLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassB_LowLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassB_HighLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassB_HighLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    break;
                case LCAEnums.EfficiencyClass.C:
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassC_LowLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassC_LowLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassC_HighLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassC_HighLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    break;
                case LCAEnums.EfficiencyClass.D:
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.LowNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassD_LowLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassD_LowLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    if (pElevator.enumNominalLoad == LCAEnums.NominalLoad.HighNominalLoad)
                    {
                        if (pElevator.enumVelocity == LCAEnums.Velocity.LowVelocity)
                        {
                            return fClassD_HighLoad_LowVelocity[(short)pElevator.enumCategory - 1];
                        }
                        else if (pElevator.enumVelocity == LCAEnums.Velocity.HighVelocity)
                        {
                            return fClassD_HighLoad_HighVelocity[(short)pElevator.enumCategory - 1];
                        }
                    }
                    break;
                default:
                    break;
            }

            // Also the result for a class outside A to D, reached through the default branch.
            return 0;
        }

        /// <summary>
        /// um Hausanschluss
        /// </summary>
        /// <returns>kWh/m² NRF,a</returns>
        public float GetLowVoltageSystemEnergyDemand(float pArea_nrf)
        {
            // A negative area gives 0. A zero area also gives 0, through the multiplication below.
            if (pArea_nrf < 0)
                return 0;
            // Areas above 1000 use the lower rate on the whole area, not only on the part above
            // 1000. Example: 800 m² gives 760 and 1200 m² gives 840, while 1000 m² still takes
            // 0.95 and gives 950.
            if (pArea_nrf > 1000)
                return 0.7f * pArea_nrf;
            else
                return 0.95f * pArea_nrf;
        }

        /// <summary>
        /// um Videoüberwachung
        /// </summary>
        public float GetVideoSurveillanceEnergyDemand(float pArea)
        {
            // Example: 200 m² gives 0.6 * 200 = 120.
            if (pArea < 0)
                return 0;
            else
                return 0.6f * pArea;
        }

        /// <summary>
        /// complete B6 calculations for with and without PV to have B6 without PV (as in report) and B6 with PV (energy demand)
        /// </summary>
        internal void CalculateLCABuilding(DIN18599Building pBuilding, DIN18599Building pReferenceBuilding)
        {
            // CalculateZoneB6 picks its weighting factors from the building's IsReferenceBuilding
            // flag. The as-is pass here and the reference pass below can therefore use different
            // factors.
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                // Zones without a user profile or without heating or cooling contribute nothing to
                // B6.
                if (zone.BoundaryCondition.UserProfile == null)
                    continue;

                if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    continue;

                // Zone results accumulate into the building's single result set, so B6_1 and the
                // per-source summaries hold the sum over all included zones.
                CalculateZoneB6(pBuilding, zone, pBuilding.EnergyResultsLCA.theResultsBuildingAsIs);
            }

            // The annual B6_1 total is built only after all zones have been added.
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_1.AddUp();
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_1.fValue;

            // Each per-source summary is totalled and its annual value added to the
            // incoming-demand figure. That figure is added to, not set, so it also includes
            // whatever it held before this call.
            foreach (ResultsEnEVEnergySummaryFinalEnergy each in pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.OtherEnergySourcesByEnergyCarrier_HI)
            {
                each.AddUp();

                pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand += each.fValue;
            }

            // On-site production is read from the building-level final energy, not from the zones,
            // and only for sources of type Produced.
            foreach (P1FinalEnergyValues pFinalEnergyValues in pBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                if (pFinalEnergyValues.enTypeOfEnergySource == TypeOfEnergySource.Produced)
                {
                    for (int i = 0; i < 12; i++)
                    {
                        // ProducedOnSite gathers the three production series for reporting. Only
                        // ProducedAndUsedOnSite, summed below, enters the deduction.
                        pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedOnSite.fValues[i] +=
                            (pFinalEnergyValues.Q_f_prod.Q_f_prod_PV.fValues[i]
                            + pFinalEnergyValues.Q_f_prod.Q_f_prod_WEA.fValues[i]
                            + pFinalEnergyValues.Q_f_prod.Q_f_prod_CHP.fValues[i]);

                        pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValues[i] += pFinalEnergyValues.Q_f_prod_used.fValues[i];
                    }
                }
            }

            // Annual totals of the production series are built before their values are copied into
            // the scalar fields below.
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedOnSite.AddUp();
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.AddUp();
            // AddUp is called twice on the same series. This only works if AddUp recomputes the
            // total rather than adding to it.
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.AddUp();

            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedOnSite = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedOnSite.fValue;
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValue;
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_1 = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_1.fValue;
            // B6_2 and B6_3 are only read here. They hold whatever the adjusted-demand and
            // materials methods wrote into this result set earlier, or their previous contents if
            // those methods were not run.
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_2 = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_2.fValue;
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6_3 = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_3.fValue;

            //PV deduction
            for (int i = 0; i < 12; i++)
            {
                // Only production that is used on site is deducted, not all production. Example:
                // 500 + 100 + 50 - 700 = -50, which is then set to 0.
                pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6[i] =
                    pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_1.fValues[i]
                    + pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_2.fValues[i]
                    + pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6_3.fValues[i]
                    - pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValues[i];

                // The clamp works per month, so a surplus in one month cannot lower another
                // month's B6.
                if (pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6[i] < 0)
                {
                    pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6[i] = 0;
                }
            }

            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6.AddUp();
            // The annual B6 is the sum of the clamped months, not B6_1 + B6_2 + B6_3 minus the
            // annual used production. Example: months of +100 and -50 give 100 + 0 = 100, not 50.
            pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.fFinalEnergy_ElectricalPower_B6 = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs.mvFinalEnergy_ElectricalPower_B6.fValue;

            // The reference building repeats the same steps against its own
            // theResultsReferenceBuilding set. If its IsReferenceBuilding flag is set,
            // CalculateZoneB6 applies the profile factors here.
            foreach (P0Zone zone in pReferenceBuilding.Zones.Values)
            {
                if (zone.BoundaryCondition.UserProfile == null)
                    continue;

                if (zone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                    continue;

                CalculateZoneB6(pReferenceBuilding, zone, pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding);
            }

            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.AddUp();
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1 = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValue;

            foreach (ResultsEnEVEnergySummaryFinalEnergy each in pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.OtherEnergySourcesByEnergyCarrier_HI)
            {
                each.AddUp();

                pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_OtherEnergySources_B6_HI_IngoingDemand += each.fValue;
            }

            // Production for the reference case is read from the reference building's own
            // FinalEnergyHi, so it can differ from the as-is building.
            foreach (P1FinalEnergyValues pFinalEnergyValues in pReferenceBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                if (pFinalEnergyValues.enTypeOfEnergySource == TypeOfEnergySource.Produced)
                {
                    for (int i = 0; i < 12; i++)
                    {
                        pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedOnSite.fValues[i] +=
                            (pFinalEnergyValues.Q_f_prod.Q_f_prod_PV.fValues[i]
                            + pFinalEnergyValues.Q_f_prod.Q_f_prod_WEA.fValues[i]
                            + pFinalEnergyValues.Q_f_prod.Q_f_prod_CHP.fValues[i]);

                        pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValues[i] += pFinalEnergyValues.Q_f_prod_used.fValues[i];
                    }
                }
            }

            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedOnSite.AddUp();
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.AddUp();
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.AddUp();

            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedOnSite = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedOnSite.fValue;
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_ProducedAndUsedOnSite = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValue;

            //PV deduction
            for (int i = 0; i < 12; i++)
            {
                // Applies the same monthly deduction and zero clamp as for the as-is building.
                pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6[i] =
                    pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValues[i]
                    + pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_2.fValues[i]
                    + pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_3.fValues[i]
                    - pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_ProducedAndUsedOnSite.fValues[i];

                if (pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6[i] < 0)
                {
                    pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6[i] = 0;
                }
            }

            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6.AddUp();
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6 = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6.fValue;

            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_1 = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_1.fValue;
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_2 = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_2.fValue;
            pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.fFinalEnergy_ElectricalPower_B6_3 = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding.mvFinalEnergy_ElectricalPower_B6_3.fValue;

            // Each building ends up holding the other's result set, so both hold the pair of as-is
            // and reference results.
            pBuilding.EnergyResultsLCA.theResultsReferenceBuilding = pReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding;
            pReferenceBuilding.EnergyResultsLCA.theResultsBuildingAsIs = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs;
        }

        /// <summary>
        /// calculate the zone's energy demand for B6 using the qng factors of the notional building
        /// </summary>
        private void CalculateZoneB6(DIN18599Building pBuilding, P0Zone pZone, ResultSetLCA pResults)
        {
            // Factors of 1 leave every use unchanged, which is what a building not flagged as
            // reference gets.
            float fHeatingAuxFactor = 1;
            float fLightingAuxFactor = 1;
            float fCoolingAuxFactor = 1;
            float fVentilationAuxFactor = 1;

            if (pBuilding.IsReferenceBuilding)
            {
                // Heating and lighting come from helpers that return 1 for every profile, so in
                // practice only cooling and ventilation change here.
                fHeatingAuxFactor = GetHeatingAuxFactor(pZone.BoundaryCondition.strUserProfileID);
                fLightingAuxFactor = GetLightingAuxFactor(pZone.BoundaryCondition.strUserProfileID);
                // Cooling and ventilation also depend on the QNG version set in the building's
                // EnEV input.
                fCoolingAuxFactor = GetCoolingAuxFactor(pZone.BoundaryCondition.strUserProfileID, pBuilding.InputEnEV.enumVersionQNGDefinition);
                fVentilationAuxFactor = GetVentilationAuxFactor(pZone.BoundaryCondition.strUserProfileID, pBuilding.InputEnEV.enumVersionQNGDefinition);
            }

            P1EnergySource pEnergySource = null;
            ResultsEnEVEnergySummaryFinalEnergy pResultsLCAEnergySummaryOHI = null;
            // Holds one month's weighted electrical total before it is added to B6_1.
            float auxDummy = 0;

            // Each zone's final energy is grouped by energy source. Each entry is routed either
            // into electrical B6_1 or into a per-source summary.
            foreach (P1EnergySummary pP1EnergySummary in pZone.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                auxDummy = 0;

                // Produced energy is excluded here. It is handled as on-site production in the
                // caller.
                if (pP1EnergySummary.enTypeOfEnergySource != TypeOfEnergySource.In)
                    continue;

                // The source is looked up on the building by ID to read its category.
                pEnergySource = pBuilding.GetEnergySource(pP1EnergySummary.strEnergySourceID);
                // Sources that cannot be found on the building are skipped without error.
                if (pEnergySource == null)
                    continue;

                if (pEnergySource.enCategory == CategoryEnergySource.Electrical)
                {
                    // Example for one month with factors 1, 1, 0 and 0.5: heating 100 + aux 10 and
                    // DHW 20 + aux 2 give 132, lighting 30 gives 30, cooling 50 + aux 5 gives 0,
                    // and ventilation 40 + aux 4 gives 22, for a total of 184.
                    for (int i = 0; i < 12; i++)
                    {
                        // DHW is weighted by the heating factor, as the code uses no separate DHW
                        // factor. Lighting has no auxiliary share.
                        auxDummy = (pP1EnergySummary.Heating[i] + pP1EnergySummary.Aux.Heating[i]) * fHeatingAuxFactor
                            + (pP1EnergySummary.DHW[i] + pP1EnergySummary.Aux.DHW[i]) * fHeatingAuxFactor
                            + (pP1EnergySummary.Lighting[i]) * fLightingAuxFactor
                            + (pP1EnergySummary.Cooling[i] + pP1EnergySummary.Aux.Cooling[i]) * fCoolingAuxFactor
                            + (pP1EnergySummary.Ventilation[i] + pP1EnergySummary.Aux.Ventilation[i]) * fVentilationAuxFactor;

                        pResults.mvFinalEnergy_ElectricalPower_B6_1[i] += auxDummy;
                    }
                }
                else
                {
                    // Non-electrical sources keep their uses apart, in a summary shared by all
                    // zones with the same source ID. The same factors apply as for electricity.
                    pResultsLCAEnergySummaryOHI = GetOtherEnergySourceSummary(pResults, pP1EnergySummary);
                    for (int i = 0; i < 12; i++)
                    {
                        pResultsLCAEnergySummaryOHI.Heating[i] += (pP1EnergySummary.Heating[i] + pP1EnergySummary.Aux.Heating[i]) * fHeatingAuxFactor;
                        pResultsLCAEnergySummaryOHI.DHW[i] += (pP1EnergySummary.DHW[i] + pP1EnergySummary.Aux.DHW[i]) * fHeatingAuxFactor;
                        pResultsLCAEnergySummaryOHI.Lighting[i] += (pP1EnergySummary.Lighting[i]) * fLightingAuxFactor;
                        pResultsLCAEnergySummaryOHI.Cooling[i] += (pP1EnergySummary.Cooling[i] + pP1EnergySummary.Aux.Cooling[i]) * fCoolingAuxFactor;
                        pResultsLCAEnergySummaryOHI.Ventilation[i] += (pP1EnergySummary.Ventilation[i] + pP1EnergySummary.Aux.Ventilation[i]) * fVentilationAuxFactor;
                    }

                    // The totals are rebuilt after each zone, so after the last zone they cover
                    // all zones.
                    pResultsLCAEnergySummaryOHI.AddUp();
                }
            }

            if (pBuilding.IsReferenceBuilding)
            {
                // The factors used are stored on the zone after a reset, so a repeat run does not
                // keep stale values.
                pZone.ResultsEnEV13.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding.Reset();
                pZone.ResultsEnEV13.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding.Heating.fFactor = fHeatingAuxFactor;
                pZone.ResultsEnEV13.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding.Lighting.fFactor = fLightingAuxFactor;
                pZone.ResultsEnEV13.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding.Cooling.fFactor = fCoolingAuxFactor;
                pZone.ResultsEnEV13.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding.Ventilation.fFactor = fVentilationAuxFactor;
            }
        }

        /// <summary>
        /// Returns the summary for the energy source, matched by ID, creating and appending one on
        /// first use. This keeps one entry per source across all zones.
        /// </summary>
        private ResultsEnEVEnergySummaryFinalEnergy GetOtherEnergySourceSummary(ResultSetLCA pResults, P1EnergySummary pP1EnergySummary)
        {
            // Matching is on source ID only, so two sources with the same ID share one summary.
            foreach (ResultsEnEVEnergySummaryFinalEnergy each2 in pResults.OtherEnergySourcesByEnergyCarrier_HI)
            {
                if (each2.strEnergySourceID == pP1EnergySummary.strEnergySourceID)
                    return each2;
            }

            // The first zone that brings a source supplies its name, conversion factors and CO2
            // value. Later zones with the same ID reuse this entry without changing them.
            ResultsEnEVEnergySummaryFinalEnergy pResultsLCAEnergySummaryOHI = new ResultsEnEVEnergySummaryFinalEnergy()
            {
                strEnergySourceID = pP1EnergySummary.strEnergySourceID,
                strEnergySourceName = pP1EnergySummary.strEnergySourceName,
                fConversionFactor = pP1EnergySummary.fConversionFactor,
                fConversionFactorTotal = pP1EnergySummary.fConversionFactorTotal,
                ff_HS_HI = pP1EnergySummary.ff_HS_HI,
                fCO2 = pP1EnergySummary.fCO2
            };

            pResults.OtherEnergySourcesByEnergyCarrier_HI.Add(pResultsLCAEnergySummaryOHI);
            return pResultsLCAEnergySummaryOHI;
        }

        private float GetHeatingAuxFactor(string sID)
        {
            // Returns 1 for any profile, so heating and DHW in reference zones keep their full
            // value.
            return 1;
        }

        private float GetLightingAuxFactor(string sID)
        {
            // Returns 1 for any profile, so lighting in reference zones keeps its full value.
            return 1;
        }

        /// <summary>
        /// Cooling factor 1 keeps cooling demand and 0 drops it. For QNG2022 and 1.3.1 only the
        /// three listed profiles keep cooling. Other versions drop it only for the listed profiles
        /// and keep it for any profile not listed.
        /// </summary>
        private float GetCoolingAuxFactor(string sID, EnEVEnums.VersionQNGDefinition versionQNG)
        {
            // Under these two versions only the three listed profiles keep cooling. Every other
            // ID, including an unknown one, gets 0.
            if (versionQNG == EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10 || versionQNG == EnEVEnums.VersionQNGDefinition.QNGVersion_1_3_1_2023_04_14)
            {
                switch (sID)
                {
                    case "u09_auditorium":
                    case "u21_computer_centre":
                    case "u35_FitnessRoom":
                        return 1;
                    default:
                        return 0;
                }
            }

            // For other versions, the listed profiles get 0 and any ID not named keeps 1. Example:
            // u03_office_big gives 0 under either branch, while an unlisted ID gives 0 above but 1
            // here.
            switch (sID)
            {
                case "u09_auditorium":
                case "u21_computer_centre":
                case "u35_FitnessRoom":
                    return 1;
                case "u03_office_big":
                case "u13_restaurant":
                case "u31_sports_hall":
                case "u01_Single_Office":
                case "u02_office_small":
                case "u04_meeting_room":
                case "u08_classroom_school":
                case "u18_auxiliary_spaces":
                case "u19_circulation_area":
                case "u29_library_freehand":
                case "u12_canteen":
                case "u14_kitchen_in_nonresidental_buildings":
                case "u15_kitchen_prearrangement_storage":
                case "u16_toilet_sanitary_facilities":
                case "u17_miscellaneous_lounge":
                case "u28_library_reading_room":
                case "u20_storage_plant_archive":
                case "u27_exhibition_room_museum":
                case "u30_library_repository":
                    return 0;
                default:
                    return 1;
            }
        }

        /// <summary>
        /// Ventilation factor: 0.5 halves the demand, 1 keeps it and 0 drops it. For QNG2022 and
        /// 1.3.1, profiles not listed get 0. Other versions give 1 to profiles not listed.
        /// </summary>
        private float GetVentilationAuxFactor(string sID, EnEVEnums.VersionQNGDefinition versionQNG)
        {
            // Example: u01_Single_Office gives 0.5 in both branches, while an unlisted ID gives 0
            // here but 1 below.
            if (versionQNG == EnEVEnums.VersionQNGDefinition.QNGVersion_1_2_2023_08_10 || versionQNG == EnEVEnums.VersionQNGDefinition.QNGVersion_1_3_1_2023_04_14)
            {
                switch (sID)
                {
                    case "u01_Single_Office":
                    case "u02_office_small":
                    case "u03_office_big":
                    case "u08_classroom_school":
                        return 0.5f;
                    case "u04_meeting_room":
                    case "u09_auditorium":
                    case "u13_restaurant":
                    case "u12_canteen":
                    case "u14_kitchen_in_nonresidental_buildings":
                    case "u15_kitchen_prearrangement_storage":
                    case "u16_toilet_sanitary_facilities":
                    case "u21_computer_centre":
                    case "u31_sports_hall":
                    case "u35_FitnessRoom":
                        return 1;
                    default:
                        return 0;
                }
            }

            // u18_auxiliary_spaces and the other profiles in the last group get 0 explicitly,
            // which matches what the first branch gives them by default. Only unlisted IDs differ
            // between the two branches.
            switch (sID)
            {
                case "u01_Single_Office":
                case "u02_office_small":
                case "u03_office_big":
                case "u08_classroom_school":
                    return 0.5f;
                case "u04_meeting_room":
                case "u09_auditorium":
                case "u13_restaurant":
                case "u12_canteen":
                case "u14_kitchen_in_nonresidental_buildings":
                case "u15_kitchen_prearrangement_storage":
                case "u16_toilet_sanitary_facilities":
                case "u21_computer_centre":
                case "u31_sports_hall":
                case "u35_FitnessRoom":
                    return 1;
                case "u18_auxiliary_spaces":
                case "u19_circulation_area":
                case "u29_library_freehand":
                case "u17_miscellaneous_lounge":
                case "u28_library_reading_room":
                case "u20_storage_plant_archive":
                case "u27_exhibition_room_museum":
                case "u30_library_repository":
                    return 0;
                default:
                    return 1;
            }
        }
    }
}
