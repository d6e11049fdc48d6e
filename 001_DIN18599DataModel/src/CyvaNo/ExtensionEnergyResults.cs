/*
 * Extension methods that fill the per-area and per-group parts of an EnergyResults object. The
 * area-weighted fill resets every RelatedToArea block, adds each zone's absolute values weighted
 * by its net floor area, then scales everything by one factor, using the accumulate and scale
 * helpers of ExtensionEnergyResultsWithShares. PopulateEnergyGroup walks ResultsByEnergySource
 * and, per source type and id, replaces the delivered, primary and CO2 group objects and copies
 * delivered shares into them. The two internal helpers add a source's delivered heating, or
 * nothing, to a target's shares.
 */
using System;

namespace CyvaNo
{
  public static class ExtensionEnergyResults
  {
    /// <summary>
    /// Fills the energy results from absolute values and factor area weighted.
    /// </summary>
    /// <param name="pSourceObject">The energy results.</param>
    /// <param name="pBuilding">The building.</param>
    /// <param name="pFactor">The overall factor.</param>
    public static void FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this EnergyResults pSourceObject, Building pBuilding, float pFactor)
    {
      // Only the results object is checked; pBuilding, its Zones and each zone's EnergyResults and
      // Geometry are dereferenced without checks.
      if (pSourceObject == null)
        return;

      // Resetting must come first because AddEnergyMultipliedByArea adds with +=; without it a
      // second call would add the zone sums on top of the previous result. For primary energy and
      // CO2 only the three WithoutEnvironmental groups are handled.
      pSourceObject.EnergyNeed.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.ResetValues();
      pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.ResetValues();

      pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
      pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
      pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

      pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.ResetValues();
      pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.ResetValues();
      pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.ResetValues();

      // Each zone contributes its absolute values times its NetFloorArea. Example: zone A with 100
      // m² and heating need 50, zone B with 200 m² and heating need 20, give a running sum of
      // 100·50 + 200·20 = 9000.
      foreach (Zone zone in pBuilding.Zones)
      {
        // AddEnergyMultipliedByArea also copies the zone's PrimaryEnergyFactor and CO2Factor, so
        // after the loop the target holds those of the last zone visited.
        pSourceObject.EnergyNeed.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.EnergyNeed.Absolute, zone.Geometry.NetFloorArea);

        pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalWithoutAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalOnlyAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.DeliveredEnergy.EnergyIncludingEnvironmentalIncludingAux.Absolute, zone.Geometry.NetFloorArea);

        pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.PrimaryEnergy.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.Geometry.NetFloorArea);

        pSourceObject.CO2.EnergyWithoutEnvironmentalWithoutAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalWithoutAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.CO2.EnergyWithoutEnvironmentalOnlyAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalOnlyAux.Absolute, zone.Geometry.NetFloorArea);
        pSourceObject.CO2.EnergyWithoutEnvironmentalIncludingAux.RelatedToArea.AddEnergyMultipliedByArea(zone.EnergyResults.CO2.EnergyWithoutEnvironmentalIncludingAux.Absolute, zone.Geometry.NetFloorArea);
      }

      // Scaling happens once, after all zones are summed. Continuing the example, pFactor = 1/300
      // turns 9000 into 30, the area-weighted mean of 50 and 20; the method itself does not derive
      // pFactor from the areas.
      pSourceObject.EnergyNeed.RelatedToArea.MultiplyWithFactor(pFactor);

      // The same factor is applied to each delivered, primary and CO2 block that was reset and
      // accumulated above, keeping them consistent with each other.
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
    }


    /// <summary>
    /// Rebuilds the per-group results from ResultsByEnergySource. Each matching source replaces the
    /// group objects with fresh instances, so a later source of the same kind discards what an
    /// earlier one set. Delivered shares of other input sources are summed across sources instead.
    /// </summary>
    public static void PopulateEnergyGroup(this EnergyResults pSourceObject)
    {
      // With a null object nothing is changed; with an empty ResultsByEnergySource the loop is
      // skipped and only the closing subtraction runs.
      if (pSourceObject == null)
        return;

      // Shared across loop iterations so that every non-electrical input source adds into one
      // delivered object instead of a fresh one per source.
      EnergyResultsWithSharesAndListOfEnergyCarriers otherDeliveredIn = null;
      foreach (EnergySource item in pSourceObject.ResultsByEnergySource)
      {
        // Runs for every source, so after the loop this group holds an empty Absolute object
        // whatever the sources were.
        pSourceObject.DeliveredEnergy.EnergyWithoutEnvironmentalWithoutAux = new EnergyResult()
                                                                                                    {
                                                                                                        Absolute =
                                                                                                            new
                                                                                                                EnergyResultsWithSharesAndListOfEnergyCarriers()
                                                                                                    };

        switch (item.Type)
        {
          case enumTypeOfEnergySource.In:

            // Electrical input fills two delivered groups: the demand from Q_del and the energy
            // taken in from Q_del_in.
            if (item.SourceId == enumEnergSourceId.Electrical)
            {
              pSourceObject.DeliveredEnergy.ElectricalEnergyDemand = new EnergyResult();

              EnergyResultsWithSharesAndListOfEnergyCarriers deliveredElectricalIn;
              pSourceObject.PrimaryEnergy.ElectricalEnergyDemand = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.CO2.ElectricalEnergyDemand = new EnergyResultAbsoluteOrRelatedToAreaConversion();

              // The chained assignment stores the new object in the result and keeps a local
              // reference, so the share additions below write straight into the stored object.
              pSourceObject.DeliveredEnergy.ElectricalEnergyDemand.Absolute = deliveredElectricalIn =
                                                                              new
                                                                                  EnergyResultsWithSharesAndListOfEnergyCarriers();
              pSourceObject.PrimaryEnergy.ElectricalEnergyDemand.Absolute =
                                                                            new
                                                                                EnergyResultConversionSharesAndListOfEnergyCarriers();
              pSourceObject.CO2.ElectricalEnergyDemand.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();

              // Only the heating share comes from Q_del here; the object was just created, so the
              // result equals that one value, not a sum over sources.
              deliveredElectricalIn.HeatingTotal += item.Q_del.HeatingWithoutAux;
              deliveredElectricalIn.CoolingTotal += 0f;
              deliveredElectricalIn.HeatingOnlyAC += 0f;
              deliveredElectricalIn.CoolingOnlyAC += 0f;
              deliveredElectricalIn.Humidification += 0f;
              deliveredElectricalIn.Ventilation += 0f;
              deliveredElectricalIn.Lighting += 0f;

              pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyIn = new EnergyResult();

              EnergyResultsWithSharesAndListOfEnergyCarriers deliveredElectricalEnergyIn;
              pSourceObject.PrimaryEnergy.ElectricalEnergyIn = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.CO2.ElectricalEnergyIn = new EnergyResultAbsoluteOrRelatedToAreaConversion();

              pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute = deliveredElectricalEnergyIn =
                                                                                new
                                                                                    EnergyResultsWithSharesAndListOfEnergyCarriers();
              pSourceObject.PrimaryEnergy.ElectricalEnergyIn.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();
              pSourceObject.CO2.ElectricalEnergyIn.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();

              // Heating, cooling, humidification (from the steam value) and lighting are taken
              // from Q_del_in; the other shares are left as created.
              deliveredElectricalEnergyIn.HeatingTotal += item.Q_del_in.HeatingWithoutAux;
              deliveredElectricalEnergyIn.CoolingTotal += item.Q_del_in.CoolingWithoutAux;
              deliveredElectricalEnergyIn.HeatingOnlyAC += 0f;
              deliveredElectricalEnergyIn.CoolingOnlyAC += 0f;
              deliveredElectricalEnergyIn.Humidification += item.Q_del_in.SteamWithoutAux;
              deliveredElectricalEnergyIn.Ventilation += 0f;
              deliveredElectricalEnergyIn.Lighting += item.Q_del_in.LightingWithoutAux;
            }

            else
            {
              // Weitere Energieträger
              pSourceObject.DeliveredEnergy.OtherEnergySources = new EnergyResult();

              EnergyResultsWithSharesAndListOfEnergyCarriers deliveredIn;
              pSourceObject.PrimaryEnergy.OtherEnergySources = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.CO2.OtherEnergySources = new EnergyResultAbsoluteOrRelatedToAreaConversion();

              // The first non-electrical input source creates the shared object through ??; later
              // ones reuse it. Example: two such sources with heating 10 and 15 leave HeatingTotal
              // at 25.
              pSourceObject.DeliveredEnergy.OtherEnergySources.Absolute = deliveredIn = otherDeliveredIn =
                                                                          otherDeliveredIn ?? new
                                                                              EnergyResultsWithSharesAndListOfEnergyCarriers();
              // Primary and CO2 objects for this group are still replaced per source and get no
              // values in this method.
              pSourceObject.PrimaryEnergy.OtherEnergySources.Absolute =
                                                                        new
                                                                            EnergyResultConversionSharesAndListOfEnergyCarriers();
              pSourceObject.CO2.OtherEnergySources.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();

              // DHW is carried over for these sources, unlike the electrical input branch, which
              // carries lighting and humidification instead.
              deliveredIn.HeatingTotal += item.Q_del_in.HeatingWithoutAux;
              deliveredIn.CoolingTotal += item.Q_del_in.CoolingWithoutAux;
              deliveredIn.HeatingOnlyAC += 0f;
              deliveredIn.CoolingOnlyAC += 0f;
              deliveredIn.DHW += item.Q_del_in.DHWWithoutAux;
            }

            break;

          // Produced sources only receive fresh, empty result objects in all three groups; no
          // values are copied from the source.
          case enumTypeOfEnergySource.Produced:

            if (item.SourceId == enumEnergSourceId.Electrical)
            {
              pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyProduced = new EnergyResult();

              pSourceObject.PrimaryEnergy.ElectricalEnergyProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.CO2.ElectricalEnergyProduced = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyProduced.Absolute =
                  new EnergyResultsWithSharesAndListOfEnergyCarriers();
              pSourceObject.PrimaryEnergy.ElectricalEnergyProduced.Absolute =
                  new EnergyResultConversionSharesAndListOfEnergyCarriers();
              pSourceObject.CO2.ElectricalEnergyProduced.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();
            }

            else
            {
              // Weitere Energieträger
              pSourceObject.DeliveredEnergy.ProducedAndUsedThermalEnergies = new EnergyResult();

              pSourceObject.PrimaryEnergy.ProducedAndUsedThermalEnergies = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.CO2.ProducedAndUsedThermalEnergies = new EnergyResultAbsoluteOrRelatedToAreaConversion();
              pSourceObject.DeliveredEnergy.ProducedAndUsedThermalEnergies.Absolute =
                  new EnergyResultsWithSharesAndListOfEnergyCarriers();
              pSourceObject.PrimaryEnergy.ProducedAndUsedThermalEnergies.Absolute =
                  new EnergyResultConversionSharesAndListOfEnergyCarriers();
              pSourceObject.CO2.ProducedAndUsedThermalEnergies.Absolute = new EnergyResultConversionSharesAndListOfEnergyCarriers();
            }

            break;
        }
      }

      // Used-produced electrical energy is derived as demand total minus input total, e.g. 120 −
      // 80 = 40. It needs ElectricalEnergyEnergyUsedProduced with its Absolute to exist already,
      // and ElectricalEnergyDemand and ElectricalEnergyEnergyIn, which in this method are set only
      // by an electrical input source.
      pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyUsedProduced.Absolute.Total = pSourceObject.DeliveredEnergy.ElectricalEnergyDemand.Absolute.Total -
                                                                                        pSourceObject.DeliveredEnergy.ElectricalEnergyEnergyIn.Absolute.Total;
    }

    /// <summary>
    /// Adds only the heating share of the source's Q_del to the target; the other shares get zero
    /// added and keep their values.
    /// </summary>
    internal static void AddDeliveredHeating(EnergyResultsWithSharesAndListOfEnergyCarriers pTarget, EnergySource pSource)
    {
      pTarget.HeatingTotal += pSource.Q_del.HeatingWithoutAux;
      pTarget.CoolingTotal += 0f;
      pTarget.DHW += 0f;
      pTarget.Humidification += 0f;
      pTarget.Ventilation += 0f;
      pTarget.Lighting += 0f;
    }

    /// <summary>
    /// Adds zero to every share, so the target's values are unchanged; pSource is not read.
    /// </summary>
    internal static void AddNoEnergy(EnergyResultsWithSharesAndListOfEnergyCarriers pTarget, EnergySource pSource)
    {
      pTarget.HeatingTotal += 0f;
      pTarget.CoolingTotal += 0f;
      pTarget.DHW += 0f;
      pTarget.Humidification += 0f;
      pTarget.Ventilation += 0f;
      pTarget.Lighting += 0f;
    }
  }
}
