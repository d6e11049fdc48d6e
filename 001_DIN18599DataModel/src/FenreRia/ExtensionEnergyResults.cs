/*
 * Builds the aggregated energy results of an EnergyResults object from finer-grained data.
 * PopulateEnergyGroup walks the raw per-source records in RawEnergyResultsBySource and adds each
 * source into fresh delivered, primary-energy and CO2 totals. It then sorts the source into one
 * carrier group by its type and category, and finally derives the self-used share of produced
 * electricity by subtraction. FillResultsFromAbsoluteValuesAndFactorAreaWeighted builds the
 * building's area-related figures from the Absolute values of every zone, weights each zone by its
 * net floor area and scales the sums by a caller-given factor, so each zone's Absolute groups must
 * already be filled before the building-level call. Both methods return early and change nothing
 * when the results object is null or has no energy sources.
 */
using System.Collections.Generic;
using System.Linq;
using FenreRia;

namespace FenreRia
{
    /// <summary>
    /// Holds only extension methods on EnergyResults; it keeps no state of its own, and all data is
    /// read from and written into the objects passed in.
    /// </summary>
    public static class ExtensionEnergyResults
    {
        /// <summary>
        /// Calculates the building level energy results (that are based on area) from the zone level data and the factor that is given as parameter. F.e. DIN V 18599 supplement 3
        /// </summary>
        public static void FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this EnergyResults pSourceObject, Building pBuilding, float pFactor)
        {
            // Only pSourceObject is checked here; pBuilding, its Zones and each zone's nested
            // Absolute results must be non-null.
            if (pSourceObject == null)
                return;

            // Without raw per-source data the area-related values are left exactly as they were,
            // not reset to zero.
            if (!pSourceObject.RawEnergyResultsBySource.EnergySource.Any())
                return;

            // All thirteen area-related targets are cleared first because the loop below calls
            // into the same targets once per zone; without the reset a second call would add every
            // zone again on top of the old sums.
            pSourceObject.EnergyNeed.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.ResetValues();
            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.ResetValues();
            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            // Primary energy and CO2 have only the three WithoutEnvironmental variants, matching
            // what PopulateEnergyGroup fills for them, while delivered energy has both
            // environmental variants.
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
            pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
            pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            // Each zone contributes its Absolute values with its NetFloorArea as weight. Example,
            // if the call adds energy times area: zones of 100 m² at 50 and 200 m² at 80 give 5000
            // + 16000 = 21000 before scaling. An empty Zones list leaves the reset values.
            foreach (Zone zone in pBuilding.Zones)
            {
                // NetFloorArea is cast to float on every call, so the weights carry float
                // precision; EnergyNeed has a single Absolute value with no environmental or
                // auxiliary split.
                pSourceObject.EnergyNeed.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.EnergyNeed.Absolute, (float)zone.Geometry.NetFloorArea);

                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);

                // The IncludingEnvironmental variants exist only for delivered energy and are
                // summed the same way.
                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);

                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);

                pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);
            }

            // Scaling happens once, after all zones are summed; doing it inside the loop would
            // scale earlier zones repeatedly. If MultiplyWithFactor multiplies every value,
            // pFactor = 1/300 (the total area of the example above) turns 21000 into 70, an
            // area-weighted mean, while pFactor = 1 keeps the plain weighted sum.
            pSourceObject.EnergyNeed.RelatedToArea.MultiplyWithFactor(pFactor);

            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.MultiplyWithFactor(pFactor);

            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.MultiplyWithFactor(pFactor);

            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.MultiplyWithFactor(pFactor);

            // CO2 gets the same factor as the other groups, so every area-related result ends up
            // on the same scale.
            pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.MultiplyWithFactor(pFactor);
        }

        /// <summary>
        /// Rebuilds the Absolute results of delivered, primary and CO2 energy from the raw
        /// per-source records. Totals are summed over all sources, while carrier groups (electrical
        /// in, other in, electrical produced, produced thermal) collect each source into a
        /// ByEnergyCarrier list. Earlier total containers are replaced, not added to, so calling it
        /// twice does not double the totals.
        /// </summary>
        public static void PopulateEnergyGroup(this EnergyResults pEnergyResults)
        {
            if (pEnergyResults == null)
                return;

            // No sources means no groups are rebuilt; whatever results already exist stay as they
            // were.
            if (!pEnergyResults.RawEnergyResultsBySource.EnergySource.Any())
                return;

            // These three locals point at whichever delivered, primary and CO2 container the
            // current source is being filled into; the names are kept even in the non-electrical
            // branches.
            EnergyResultWithShareAndEnergyCarriers electricalEnergy = null;
            EnergyResultConversionAndEnergyCarriers electricalEnergyConversion = null;
            EnergyResultConversionAndEnergyCarriers electricalEnergyConversionCO2 = null;

            // New objects replace the Absolute containers of all twelve total groups, so the
            // additions in the loop start from fresh containers instead of adding on top of an
            // earlier run.
            pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            }; ;
            pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };
            pEnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux = new EnergyResult()
            {
                Absolute = new EnergyResultWithShareAndEnergyCarriers()
            };

            // These flags make sure each shared group is created only once per call, so later
            // sources of the same kind are added into the same container instead of replacing it.
            bool otherSourcesCreated = false;
            bool electricalProducedCreated = false;
            bool thermalProducedCreated = false;

            // Each source first goes into every total group regardless of type or category, then
            // the switch below sorts it into one carrier group.
            foreach (EnergySource source in pEnergyResults.RawEnergyResultsBySource.EnergySource)
            {
                // Delivered totals use a factor of 1f, so the source's energy is added unscaled;
                // the same Q_del_in record feeds the WithoutAux, OnlyAux and IncludingAux sums.
                pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyResultsWithoutAux(source.Q_del_in, 1f);

                pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyResultsOnlyAux(source.Q_del_in, 1f);

                pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyResultsIncludingAux(source.Q_del_in, 1f);

                // The IncludingEnvironmental totals read Q_del instead of Q_del_in; they are the
                // only totals fed from Q_del.
                pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute.AddEnergyResultsWithoutAux(source.Q_del, 1f);

                pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute.AddEnergyResultsOnlyAux(source.Q_del, 1f);

                pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute.AddEnergyResultsIncludingAux(source.Q_del, 1f);

                // P_E
                // Primary energy is the energy of Q_del_in scaled by the source's
                // ConversionFactor. Example: 1000 kWh with a factor of 1.1 gives 1100 kWh.
                pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyResultsWithoutAux(source.Q_del_in, source.ConversionFactor);

                pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyResultsOnlyAux(source.Q_del_in, source.ConversionFactor);

                pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyResultsIncludingAux(source.Q_del_in, source.ConversionFactor);
                
                // CO_2
                // CO2 uses the same Q_del_in values as primary energy, scaled by the source's
                // CO2Factor instead of the ConversionFactor.
                pEnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyResultsWithoutAux(source.Q_del_in, source.CO2Factor);

                pEnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyResultsOnlyAux(source.Q_del_in, source.CO2Factor);

                pEnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyResultsIncludingAux(source.Q_del_in, source.CO2Factor);

                // Cleared per source so no delivered container from the previous iteration is
                // carried over; every branch of the switch reassigns it together with the two
                // conversion locals.
                electricalEnergy = null;

                // Only In and Produced are handled; a source of any other type counts toward the
                // totals above but enters no carrier group.
                switch (source.Type)
                {
                    case enumTypeOfEnergySource.In:

                        // Purchased electricity fills two groups: ElectricalEnergyDemand from
                        // Q_del and ElectricalEnergyIn from Q_del_in, whose difference is used
                        // after the loop.
                        if (source.Category == enumCategoryOfEnergySource.Electrical)
                        {
                            pEnergyResults.DeliveredEnergy.ElectricalEnergyDemand = new EnergyResult();

                            pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand = new EnergyResultConversion();

                            pEnergyResults.CO2.ElectricalEnergyDemand = new EnergyResultConversion();

                            // The chained assignment stores the new container on the group and
                            // keeps the same reference in the local, so the fill calls below write
                            // into the stored object.
                            electricalEnergy = pEnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute = new EnergyResultWithShareAndEnergyCarriers();

                            electricalEnergyConversion = pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute = new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergyConversionCO2 = pEnergyResults.CO2.ElectricalEnergyDemand.Absolute = new EnergyResultConversionAndEnergyCarriers();
                            
                            electricalEnergy.ByEnergyCarrier = new List<EnergyResultsWithShares>();
                            // The list is created empty right before this call, so it receives the
                            // entries this source adds.
                            electricalEnergy.AddEnergyResultsBySource(electricalEnergy.ByEnergyCarrier, source, source.Q_del);

                            // The assignment inside the argument list evaluates to the new list,
                            // so the same list object is stored on the container and passed to the
                            // fill call.
                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversion, electricalEnergyConversion.ByEnergyCarrier = new List<EnergyResultsConversion>(), source, source.Q_del);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversionCO2, electricalEnergyConversionCO2.ByEnergyCarrier = new List<EnergyResultsConversion>(), source, source.Q_del);

                            // The locals are re-pointed to the In containers here, so the next
                            // fill calls no longer touch the Demand group.
                            pEnergyResults.DeliveredEnergy.ElectricalEnergyIn = new EnergyResult();

                            pEnergyResults.PrimaryEnergy.ElectricalEnergyIn = new EnergyResultConversion();

                            pEnergyResults.CO2.ElectricalEnergyIn = new EnergyResultConversion();

                            electricalEnergy = pEnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute = new EnergyResultWithShareAndEnergyCarriers();

                            electricalEnergyConversion = pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute = new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergyConversionCO2 = pEnergyResults.CO2.ElectricalEnergyIn.Absolute = new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergy.ByEnergyCarrier = new List<EnergyResultsWithShares>();
                            // ElectricalEnergyIn is filled from Q_del_in, the same quantity the
                            // totals above use for primary energy and CO2.
                            electricalEnergy.AddEnergyResultsBySource(electricalEnergy.ByEnergyCarrier, source, source.Q_del_in);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversion, electricalEnergyConversion.ByEnergyCarrier = new List<EnergyResultsConversion>(), source, source.Q_del_in);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversionCO2, electricalEnergyConversionCO2.ByEnergyCarrier = new List<EnergyResultsConversion>(), source, source.Q_del_in);
                        }
                        else
                        {
                            // Every non-electrical purchased source shares one OtherEnergySources
                            // group; the flag limits its creation to the first such source.
                            if (!otherSourcesCreated)
                            {
                                pEnergyResults.DeliveredEnergy.OtherEnergySources = new EnergyResult();

                                pEnergyResults.PrimaryEnergy.OtherEnergySources = new EnergyResultConversion();

                                pEnergyResults.CO2.OtherEnergySources = new EnergyResultConversion();

                                otherSourcesCreated = true;
                            }

                            // The ?? keeps an existing container, so second and later sources add
                            // to the same Absolute object instead of replacing it.
                            electricalEnergy = pEnergyResults.DeliveredEnergy.OtherEnergySources.Absolute = pEnergyResults.DeliveredEnergy.OtherEnergySources.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();

                            electricalEnergyConversion = pEnergyResults.PrimaryEnergy.OtherEnergySources.Absolute = pEnergyResults.PrimaryEnergy.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergyConversionCO2 = pEnergyResults.CO2.OtherEnergySources.Absolute = pEnergyResults.CO2.OtherEnergySources.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

                            // The carrier list is likewise kept once it exists, so it gathers the
                            // entries of all sources that fall into this group.
                            electricalEnergy.ByEnergyCarrier = electricalEnergy.ByEnergyCarrier ?? new List<EnergyResultsWithShares>();
                            electricalEnergy.AddEnergyResultsBySource(electricalEnergy.ByEnergyCarrier, source, source.Q_del_in);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversion, electricalEnergyConversion.ByEnergyCarrier = electricalEnergyConversion.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_del_in);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversionCO2, electricalEnergyConversionCO2.ByEnergyCarrier = electricalEnergyConversionCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_del_in);
                        }
                        break;

                    // Produced energy is sorted into its groups with Q_prod rather than with a
                    // delivered quantity.
                    case enumTypeOfEnergySource.Produced:

                        if (source.Category == enumCategoryOfEnergySource.Electrical)
                        {
                            // Same once-per-call creation as for other purchased sources, so
                            // several producing electrical sources share one group.
                            if (!electricalProducedCreated)
                            {
                                pEnergyResults.DeliveredEnergy.ElectricalEnergyProduced = new EnergyResult();

                                pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced = new EnergyResultConversion();

                                pEnergyResults.CO2.ElectricalEnergyProduced = new EnergyResultConversion();

                                electricalProducedCreated = true;
                            }

                            // Reusing the container via ?? lets the Q_prod of each producing
                            // electrical source accumulate in one place.
                            electricalEnergy = pEnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute = pEnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();

                            electricalEnergyConversion = pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute = pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergyConversionCO2 = pEnergyResults.CO2.ElectricalEnergyProduced.Absolute = pEnergyResults.CO2.ElectricalEnergyProduced.Absolute ?? new EnergyResultConversionAndEnergyCarriers();
                            
                            electricalEnergy.ByEnergyCarrier = electricalEnergy.ByEnergyCarrier ?? new List<EnergyResultsWithShares>();
                            electricalEnergy.AddEnergyResultsBySource(electricalEnergy.ByEnergyCarrier, source, source.Q_prod);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversion, electricalEnergyConversion.ByEnergyCarrier = electricalEnergyConversion.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_prod);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversionCO2, electricalEnergyConversionCO2.ByEnergyCarrier = electricalEnergyConversionCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_prod);
                        }
                        else
                        {
                            // Every non-electrical produced source goes to
                            // ProducedAndUsedThermalEnergies, whatever its category is.
                            if (!thermalProducedCreated)
                            {
                                pEnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies = new EnergyResult();

                                pEnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies = new EnergyResultConversion();

                                pEnergyResults.CO2.ProducedAndUsedThermalEnergies = new EnergyResultConversion();

                                thermalProducedCreated = true;
                            }

                            electricalEnergy = pEnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute = pEnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultWithShareAndEnergyCarriers();

                            electricalEnergyConversion = pEnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute = pEnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergyConversionCO2 = pEnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute = pEnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute ?? new EnergyResultConversionAndEnergyCarriers();

                            electricalEnergy.ByEnergyCarrier = electricalEnergy.ByEnergyCarrier ?? new List<EnergyResultsWithShares>();
                            // As in the electrical branch, Q_prod is the quantity added to this
                            // group's carriers.
                            electricalEnergy.AddEnergyResultsBySource(electricalEnergy.ByEnergyCarrier, source, source.Q_prod);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversion, electricalEnergyConversion.ByEnergyCarrier = electricalEnergyConversion.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_prod);

                            ExtensionEnergyResultConversion.AddEnergyResultsBySource(
                                electricalEnergyConversionCO2, electricalEnergyConversionCO2.ByEnergyCarrier = electricalEnergyConversionCO2.ByEnergyCarrier ?? new List<EnergyResultsConversion>(), source, source.Q_prod);
                        }
                        break;
                }
            }

            // Fill EnergyUsedProduced related fields 
            pEnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total = pEnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total -
                (pEnergyResults.DeliveredEnergy.ElectricalEnergyIn == null ? 0f : pEnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total);

            // Self-used produced electricity is derived as demand minus purchased input, with a
            // missing ElectricalEnergyIn counted as 0; the delivered-energy Total just above
            // follows the same rule, for example 5000 demand minus 3000 input gives 2000.
            pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced = new EnergyResultConversion()
            {
                Absolute = new EnergyResultConversionAndEnergyCarriers()
            };

            // The subtraction is done field by field, so delivered and primary values stay paired:
            // demand 5000/9000 and input 3000/5400 give 2000/3600.
            pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                - (pEnergyResults.PrimaryEnergy.ElectricalEnergyIn == null ? 0f : pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy);
            pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                - (pEnergyResults.PrimaryEnergy.ElectricalEnergyIn == null ? 0f : pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2);
            // The factor is not computed from the difference but copied from the
            // produced-electricity group, so the used share carries the factor of the produced
            // power.
            pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyFactor = pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute.PrimaryEnergyFactor;

            // The CO2 block mirrors the primary-energy block, with PrimaryEnergyOrCO2 holding the
            // CO2 value here.
            pEnergyResults.CO2.ElectricalEnergyUsedProduced = new EnergyResultConversion()
            {
                Absolute = new EnergyResultConversionAndEnergyCarriers()
            };

            pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy = pEnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy
                - (pEnergyResults.CO2.ElectricalEnergyIn == null ? 0f : pEnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy);
            pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 = pEnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2
                - (pEnergyResults.CO2.ElectricalEnergyIn == null ? 0f : pEnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2);
            // As for primary energy, the CO2 factor comes from ElectricalEnergyProduced rather
            // than from the subtraction.
            pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.CO2Factor = pEnergyResults.CO2.ElectricalEnergyProduced.Absolute.CO2Factor;
        }
    }
}
