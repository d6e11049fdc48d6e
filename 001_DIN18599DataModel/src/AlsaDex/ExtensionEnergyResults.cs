/*
 * Aggregates per-zone and per-energy-source results into one EnergyResults object, changing it in
 * place. The first method rebuilds the area-related figures of a building's results by summing
 * each zone's absolute values weighted by that zone's net floor area and then scaling the sums by
 * a caller-supplied factor. The second method rebuilds the absolute delivered, primary and CO2
 * aggregates. With a non-empty zone list it sums the zones' values and routes each energy source
 * into electrical or other buckets. Without one it takes the sums straight from the raw per-source
 * values. Both methods write into the object they extend and return nothing, and
 * PopulateEnergyGroup also rescales and overwrites fields on the energy sources it reads.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AlsaDex.Extensions;

namespace AlsaDex
{
    /// <summary>
    /// Holds the extension methods; neither method keeps state of its own, so everything they
    /// produce lives in the EnergyResults object passed as the receiver and in its energy sources.
    /// </summary>
    public static class ExtensionEnergyResults
    {
        /// <summary>
        /// Rebuilds the RelatedToArea part of 13 targets on pSourceObject: the net energy need, all
        /// six delivered-energy variants, and the three "without environmental" variants each of
        /// primary energy and CO2. Each target is reset, fed once per zone of pBuilding, and then
        /// scaled by pFactor.
        /// </summary>
        public static void FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this EnergyResults pSourceObject, Building pBuilding, float pFactor)
        {
            // A null receiver is a no-op, so extension-call syntax on a null reference returns
            // without touching anything.
            if (pSourceObject == null)
                return;
            // With no raw energy sources the method returns before any reset. Whatever
            // RelatedToArea values the object already held stay as they were rather than being
            // cleared.
            if (!pSourceObject.RawEnergyResultsBySource.EnergySource.Any())
                return;

            #region Net Energy Need

            // Every target is reset before the zone loop and in the same grouping the loop uses,
            // so the additions below start fresh on each call. Skipping a reset here would let a
            // second call add on top of the first call's results.
            pSourceObject.EnergyNeed.RelatedToArea.ResetValues();

            #endregion

            #region Delivered Energy

            #region Without Environmental

            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            #endregion

            #region Including Environmental

            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.ResetValues();

            pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            #endregion

            #endregion

            #region Primary Energy

            #region Without Environmental

            // For primary energy and CO2 only the three "without environmental" variants are
            // reset, filled and scaled. The "including environmental" variants exist only for
            // delivered energy in this method.
            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();

            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();

            pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            #endregion

            #endregion

            #region CO2

            #region Without Environmental

            pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();

            pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();

            pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

            #endregion

            #endregion


            #region Add all zone energies multiplied with the area of each zone, then multiply them with the given factor

            // Each zone contributes its Absolute value for every target together with its
            // NetFloorArea, following the pattern described in the region title. Example with two
            // zones: need 80 at area 100 and need 120 at area 50 give a sum of 80·100 + 120·50 =
            // 14000 before the factor is applied.
            foreach (var zone in pBuilding.Zones)
            {
                // NetFloorArea is cast to float for every call. Each zone's EnergyResults and
                // Geometry must be populated beforehand, because the loop dereferences them
                // without checks.
                pSourceObject.EnergyNeed.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.EnergyNeed.Absolute, (float)zone.Geometry.NetFloorArea);


                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);

                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);


                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);


                pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute, (float)zone.Geometry.NetFloorArea);
                pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.
                    AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute, (float)zone.Geometry.NetFloorArea);


            }

            // The factor is applied only after all zones have been added, so it scales the whole
            // weighted sum once. Continuing the example, a factor of 1/150 (the inverse of the
            // total area 100 + 50) turns 14000 into about 93.3, an area-weighted average of the
            // zone values.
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

            pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.MultiplyWithFactor(pFactor);
            pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.MultiplyWithFactor(pFactor);


            #endregion
        }


        /// <summary>
        /// Rebuilds the absolute aggregates of pEnergyResults. When zones are given, their absolute
        /// values are summed and the sources are sorted by type and electrical category into the
        /// ByEnergyCarrier-based buckets. When zones are null or empty, the sources' Q_del_in,
        /// Q_del and Q_prod feed the aux variants directly.
        /// </summary>
        public static void PopulateEnergyGroup(this EnergyResults pEnergyResults, List<Zone> pZones = null)
        {
            // Computed before the null check. A null list and an empty list both select the
            // source-only path.
            bool _useZones = pZones != null && pZones.Any();

            if (pEnergyResults == null)
                return;

            #region Init Energies

            // These three aggregates are replaced with new objects on every call, so earlier
            // values are discarded rather than accumulated. EnergyNeed and
            // RawEnergyResultsBySource are left untouched.
            pEnergyResults.DeliveredEnergy = new DeliveredEnergy();
            pEnergyResults.PrimaryEnergy = new EnergyResultConversionAggregates();
            pEnergyResults.CO2 = new EnergyResultConversionAggregates();

            #endregion


            #region Add the energies of all zones and energy sources
            if (_useZones)
            {
                #region Init Absolute and Share Values for each value type

                // Every zone needs fully populated DeliveredEnergy, PrimaryEnergy and CO2 results,
                // because all twelve absolute variants are read for each zone without null checks.
                foreach (var zone in pZones)
                {
                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                            zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute);

                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute);

                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute);

                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute);

                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute);

                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute);


                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute);

                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute);

                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute);

                    pEnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute);

                    pEnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute);

                    pEnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute.AddEnergyMultipliedByAreaIfUseZones(
                        zone.EnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute);

                }
                #endregion
            }

            // The source loop runs in both modes. The CO2 rescale below happens first for every
            // source, so both paths use the adjusted factor.
            foreach (var source in pEnergyResults.RawEnergyResultsBySource.EnergySource)
            {
                // The rescale writes back into the source itself, so the change persists beyond
                // this call. Example: a CO2Factor of 400 becomes 0.4, and a later call leaves 0.4
                // alone because it is no longer above 100. A value of exactly 100 is never
                // divided.
                if(source.CO2Factor > 100)
                {
                    source.CO2Factor = source.CO2Factor / 1000;
                }


                // Source-only path: each source is added to all the aux variants, and the helper
                // called for each variant decides what part of the value it takes.
                if (!_useZones)
                {
                    #region Without Zones: We need to separate values by final and primary energy

                    // The "without environmental" variants are fed only from Q_del_in.
                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.
                                AddValueWithoutAuxIfUseZones(source.Q_del_in);
                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.
                                AddValueOnlyAuxIfUseZones(source.Q_del_in);
                    pEnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.
                                AddValueIncludingAuxIfUseZones(source.Q_del_in);

                    // The "including environmental" WithoutAux and IncludingAux variants each
                    // receive two additions per source, Q_del and then Q_prod.
                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute.
                                AddValueWithoutAuxIfUseZones(source.Q_del);
                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute.
                                AddValueWithoutAuxIfUseZones(source.Q_prod);
                    // OnlyAux receives Q_del only; Q_prod is not added to this variant.
                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute.
                                AddValueOnlyAuxIfUseZones(source.Q_del);
                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute.
                                AddValueIncludingAuxIfUseZones(source.Q_del);
                    pEnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute.
                                AddValueIncludingAuxIfUseZones(source.Q_prod);

                    #region Primary Energy

                    // Primary energy takes the same Q_del_in inputs as the delivered "without
                    // environmental" variants, passed together with the source's ConversionFactor.
                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute.
                        AddValueWithoutAuxIfUseZones(source.Q_del_in, source.ConversionFactor);
                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute.
                        AddValueOnlyAuxIfUseZones(source.Q_del_in, source.ConversionFactor);
                    pEnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute.
                        AddValueIncludingAuxIfUseZones(source.Q_del_in, source.ConversionFactor);

                    #endregion

                    #region CO2

                    // CO2 mirrors the primary-energy calls but passes the CO2Factor, which has
                    // already been rescaled above where needed.
                    pEnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute.
                        AddValueWithoutAuxIfUseZones(source.Q_del_in, source.CO2Factor);
                    pEnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute.
                        AddValueOnlyAuxIfUseZones(source.Q_del_in, source.CO2Factor);
                    pEnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute.
                        AddValueIncludingAuxIfUseZones(source.Q_del_in, source.CO2Factor);

                    #endregion

                    #endregion
                }

                else
                {
                    // Scratch references to the current target buckets. They are reassigned before
                    // each use, so their value never carries over from one source to the next.
                    EnergyResultWithShareAndEnergyCarriers _energyResults = null;
                    EnergyResultConversionAndEnergyCarriers _energyPrimaryResults = null;
                    EnergyResultConversionAndEnergyCarriers _energyCO2Results = null;

                    // Only In and Produced sources are handled. A source of any other type adds
                    // nothing in the zone path, because the switch has no default branch.
                    switch (source.Type)
                    {
                        case enumTypeOfEnergySource.In:
                            {
                                // A source counts as electrical if any one of four checks holds:
                                // category, SourceId, an objectID containing "Electrical", or a
                                // FullName containing "Strom" or "PV". The string checks use
                                // Contains, so they are case-sensitive, and a null objectID or
                                // FullName simply fails that check.
                                if (source.Category == enumCategoryOfEnergySource.Electrical ||
                                    source.SourceId == enumEnergSourceId.Electrical ||
                                    (source.objectID != null && source.objectID.Contains("Electrical")) ||
                                    (source.FullName != null && ((source.FullName.Contains("Strom")) || (source.FullName.Contains("PV")))))
                                {
                                    // ElectricalEnergyDemand receives Q_del, and these three
                                    // demand calls are the only ones that pass the trailing true
                                    // flag. The result of the demand-minus-in subtraction after
                                    // the loop depends on this bucket being filled from Q_del.
                                    _energyResults = pEnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute;
                                    _energyResults.AddValueIfUseZones(_energyResults.ByEnergyCarrier, source, source.Q_del, true);

                                    _energyPrimaryResults = pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute;
                                    _energyPrimaryResults.AddValueIfUseZones(_energyPrimaryResults.ByEnergyCarrier, source, source.Q_del, source.ConversionFactor, true);

                                    _energyCO2Results = pEnergyResults.CO2.ElectricalEnergyDemand.Absolute;
                                    _energyCO2Results.AddValueIfUseZones(_energyCO2Results.ByEnergyCarrier, source, source.Q_del, source.CO2Factor, true);

                                    // The same source also feeds ElectricalEnergyIn, this time
                                    // with Q_del_in. Each electrical In source therefore lands in
                                    // both the demand and the in buckets.
                                    _energyResults = pEnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute;
                                    _energyResults.AddValueIfUseZones(_energyResults.ByEnergyCarrier, source, source.Q_del_in);

                                    _energyPrimaryResults = pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute;
                                    _energyPrimaryResults.AddValueIfUseZones(_energyPrimaryResults.ByEnergyCarrier, source, source.Q_del_in, source.ConversionFactor);

                                    _energyCO2Results = pEnergyResults.CO2.ElectricalEnergyIn.Absolute;
                                    _energyCO2Results.AddValueIfUseZones(_energyCO2Results.ByEnergyCarrier, source, source.Q_del_in, source.CO2Factor);
                                }
                                else
                                {
                                    // Non-electrical incoming sources go into OtherEnergySources
                                    // using Q_del_in, with primary and CO2 values derived from the
                                    // same quantity and the source's factors.
                                    _energyResults = pEnergyResults.DeliveredEnergy.OtherEnergySources.Absolute;
                                    _energyResults.AddValueIfUseZones(_energyResults.ByEnergyCarrier, source, source.Q_del_in);

                                    _energyPrimaryResults = pEnergyResults.PrimaryEnergy.OtherEnergySources.Absolute;
                                    _energyPrimaryResults.AddValueIfUseZones(_energyPrimaryResults.ByEnergyCarrier, source, source.Q_del_in, source.ConversionFactor);

                                    _energyCO2Results = pEnergyResults.CO2.OtherEnergySources.Absolute;
                                    _energyCO2Results.AddValueIfUseZones(_energyCO2Results.ByEnergyCarrier, source, source.Q_del_in, source.CO2Factor);
                                }
                            }
                            break;

                        // Produced sources are split the same way into electrical and thermal, but
                        // both branches add Q_prod rather than Q_del or Q_del_in.
                        case enumTypeOfEnergySource.Produced:
                            {
                                if (source.Category == enumCategoryOfEnergySource.Electrical ||
                                    source.SourceId == enumEnergSourceId.Electrical ||
                                    (source.objectID != null && source.objectID.Contains("Electrical")) ||
                                    (source.FullName != null && ((source.FullName.Contains("Strom")) || (source.FullName.Contains("PV")))))
                                {
                                        // Electrical production goes into ElectricalEnergyProduced
                                        // in the delivered, primary and CO2 aggregates. Its
                                        // primary and CO2 factors are copied into
                                        // ElectricalEnergyUsedProduced after the loop.
                                        _energyResults = pEnergyResults.DeliveredEnergy.ElectricalEnergyProduced.Absolute;
                                    _energyResults.AddValueIfUseZones(_energyResults.ByEnergyCarrier, source, source.Q_prod);

                                    _energyPrimaryResults = pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute;
                                    _energyPrimaryResults.AddValueIfUseZones(_energyPrimaryResults.ByEnergyCarrier, source, source.Q_prod, source.ConversionFactor);

                                    _energyCO2Results = pEnergyResults.CO2.ElectricalEnergyProduced.Absolute;
                                    _energyCO2Results.AddValueIfUseZones(_energyCO2Results.ByEnergyCarrier, source, source.Q_prod, source.CO2Factor);
                                }
                                else
                                {
                                        // The thermal buckets are only chosen here; nothing is
                                        // added until the source's values have been adjusted
                                        // below.
                                        _energyResults = pEnergyResults.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute;

                                    _energyPrimaryResults = pEnergyResults.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute;

                                    _energyCO2Results = pEnergyResults.CO2.ProducedAndUsedThermalEnergies.Absolute;

                                    // When the annual delivered value is positive, Q_pr_used and
                                    // Q_prod on the source are replaced by Q_del, and that change
                                    // stays on the source after the call. When the annual value is
                                    // zero or negative, the source's original Q_prod is used
                                    // unchanged.
                                    if (source.Q_del.AnnualValue > 0)
                                    {
                                        // Q_pr_used uses the delivered value
                                        source.Q_pr_used = source.Q_del;
                                    }

                                    if (source.Q_del.AnnualValue > 0)
                                    {
                                        // Q_prod uses the delivered value
                                        source.Q_prod = source.Q_del;
                                    }

                                        // These three additions run after the overwrite, so a
                                        // positive Q_del reaches the thermal buckets as the
                                        // produced quantity.
                                        _energyResults.AddValueIfUseZones(_energyResults.ByEnergyCarrier, source, source.Q_prod);

                                        _energyPrimaryResults.AddValueIfUseZones(_energyPrimaryResults.ByEnergyCarrier, source, source.Q_prod, source.ConversionFactor);

                                        _energyCO2Results.AddValueIfUseZones(_energyCO2Results.ByEnergyCarrier, source, source.Q_prod, source.CO2Factor);
                                }
                            }
                            break;
                    }
                }
            }

            // Runs after all sources have been processed, because it reads the finished demand, in
            // and produced buckets.
            if (_useZones)
            {
                // Also fill in the values for the used-produced and total energies
                pEnergyResults.DeliveredEnergy.ElectricalEnergyUsedProduced.Absolute.Total =
                    pEnergyResults.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total -
                    (pEnergyResults.DeliveredEnergy.ElectricalEnergyIn != null ? pEnergyResults.DeliveredEnergy.ElectricalEnergyIn.Absolute.Total : 0.0f);

                // Primary energy gets the same demand-minus-in subtraction, done separately for
                // the delivered quantity and for the PrimaryEnergyOrCO2 quantity. Example: a
                // demand of 5000 with an in value of 3000 leaves 2000 attributed to the used own
                // production.
                pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                    pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.DeliveredEnergy -
                    (pEnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0.0f);

                pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                    pEnergyResults.PrimaryEnergy.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 -
                    (pEnergyResults.PrimaryEnergy.ElectricalEnergyIn != null ? pEnergyResults.PrimaryEnergy.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0.0f);

                // The factor is not computed from the differences. It is copied directly from the
                // produced-electricity bucket.
                pEnergyResults.PrimaryEnergy.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyFactor =
                    pEnergyResults.PrimaryEnergy.ElectricalEnergyProduced.Absolute.PrimaryEnergyFactor;

                // CO2 repeats the same pair of subtractions. A missing ElectricalEnergyIn counts
                // as zero, so the used-produced value then equals the full demand.
                pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.DeliveredEnergy =
                    pEnergyResults.CO2.ElectricalEnergyDemand.Absolute.DeliveredEnergy -
                    (pEnergyResults.CO2.ElectricalEnergyIn != null ? pEnergyResults.CO2.ElectricalEnergyIn.Absolute.DeliveredEnergy : 0.0f);

                pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.PrimaryEnergyOrCO2 =
                    pEnergyResults.CO2.ElectricalEnergyDemand.Absolute.PrimaryEnergyOrCO2 -
                    (pEnergyResults.CO2.ElectricalEnergyIn != null ? pEnergyResults.CO2.ElectricalEnergyIn.Absolute.PrimaryEnergyOrCO2 : 0.0f);

                // As with primary energy, the CO2 factor is taken unchanged from
                // ElectricalEnergyProduced rather than derived from the subtracted totals.
                pEnergyResults.CO2.ElectricalEnergyUsedProduced.Absolute.CO2Factor =
                    pEnergyResults.CO2.ElectricalEnergyProduced.Absolute.CO2Factor;
            }
            #endregion

        }
    }
}
