/*
 * Arithmetic helpers on one EnergyResultsWithShares object, covering Total and the heating, AC
 * heating, cooling, AC cooling, DHW, lighting, humidification and ventilation shares.
 * AddEnergyMultipliedByArea accumulates weighted values and MultiplyWithFactor scales them in
 * place, which together give a weighted average when the caller resets first and passes the
 * inverse area as factor. The two Fill methods overwrite the shares with source values times a
 * factor. Every method copies the primary energy and CO2 factors unscaled, except
 * MultiplyWithFactor, which leaves them alone.
 */
namespace CyvaNo
{
  public static class ExtensionEnergyResultsWithShares
  {
    /// <summary>
    /// Adds energy results.
    /// </summary>
    /// <param name="pSourceObject">The energy with shares object.</param>
    /// <param name="pEnergyToAdd">The energy to add.</param>
    /// <param name="pAreaFactor">The area factor.</param>
    public static void AddEnergyMultipliedByArea(this EnergyResultsWithShares pSourceObject, EnergyResultsWithShares pEnergyToAdd, float pAreaFactor)
    {
      // Only the target is checked for null; pEnergyToAdd is read without a check.
      if (pSourceObject == null)
        return;

      // Factors are overwritten, not weighted, so repeated calls leave the factors of the last
      // added object.
      pSourceObject.PrimaryEnergyFactor = pEnergyToAdd.PrimaryEnergyFactor;
      pSourceObject.CO2Factor = pEnergyToAdd.CO2Factor;

      // Adds with +=, so the caller must reset the target before the first call. Example: Total 40
      // with area 25 adds 1000.
      pSourceObject.Total += pEnergyToAdd.Total*pAreaFactor;
      pSourceObject.HeatingTotal += pEnergyToAdd.HeatingTotal*pAreaFactor;
      pSourceObject.HeatingOnlyAC += pEnergyToAdd.HeatingOnlyAC*pAreaFactor;
      pSourceObject.CoolingTotal += pEnergyToAdd.CoolingTotal*pAreaFactor;
      pSourceObject.CoolingOnlyAC += pEnergyToAdd.CoolingOnlyAC*pAreaFactor;
      pSourceObject.DHW += pEnergyToAdd.DHW*pAreaFactor;
      pSourceObject.Lighting += pEnergyToAdd.Lighting*pAreaFactor;
      pSourceObject.Humidification += pEnergyToAdd.Humidification*pAreaFactor;
      pSourceObject.Ventilation += pEnergyToAdd.Ventilation*pAreaFactor;
    }

    /// <summary>
    /// Multiplies the energy with a factor.
    /// </summary>
    /// <param name="pSourceObject">The energy with shares object.</param>
    /// <param name="pFactor">The factor.</param>
    public static void MultiplyWithFactor(this EnergyResultsWithShares pSourceObject, float pFactor)
    {
      if (pSourceObject == null)
        return;

      // Scales in place; a factor of 0 clears every share, and the primary energy and CO2 factors
      // are not touched.
      pSourceObject.Total *= pFactor;
      pSourceObject.HeatingTotal *= pFactor;
      pSourceObject.HeatingOnlyAC *= pFactor;
      pSourceObject.CoolingTotal *= pFactor;
      pSourceObject.CoolingOnlyAC *= pFactor;
      pSourceObject.DHW *= pFactor;
      pSourceObject.Lighting *= pFactor;
      pSourceObject.Humidification *= pFactor;
      pSourceObject.Ventilation *= pFactor;
    }

    /// <summary>
    /// Fills the energy results from absolute values and factor.
    /// </summary>
    /// <param name="pSourceObject">The source object.</param>
    /// <param name="pAbsoluteValues">The absolute values.</param>
    /// <param name="pFactor">The factor.</param>
    public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultsWithShares pSourceObject,
                                                              EnergyResultsWithShares pAbsoluteValues, float pFactor)
    {
      if (pSourceObject == null)
        return;

      pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
      pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;

      // Plain assignment replaces previous values, so unlike AddEnergyMultipliedByArea no reset is
      // needed beforehand. Example: Total 1000 with factor 0.01 gives 10.
      pSourceObject.Total = pAbsoluteValues.Total*pFactor;
      pSourceObject.HeatingTotal = pAbsoluteValues.HeatingTotal*pFactor;
      pSourceObject.HeatingOnlyAC = pAbsoluteValues.HeatingOnlyAC*pFactor;
      pSourceObject.CoolingTotal = pAbsoluteValues.CoolingTotal*pFactor;
      pSourceObject.CoolingOnlyAC = pAbsoluteValues.CoolingOnlyAC*pFactor;
      pSourceObject.DHW = pAbsoluteValues.DHW*pFactor;
      pSourceObject.Lighting = pAbsoluteValues.Lighting*pFactor;
      pSourceObject.Humidification = pAbsoluteValues.Humidification*pFactor;
      pSourceObject.Ventilation = pAbsoluteValues.Ventilation*pFactor;
    }

    /// <summary>
    /// Fills the results from absolute values and factor area weighted.
    /// </summary>
    /// <param name="pSourceObject">The source object.</param>
    /// <param name="pAbsoluteValues">The absolute values.</param>
    /// <param name="pFactor">The factor.</param>
    public static void FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this EnergyResultsWithShares pSourceObject,
                                                              EnergyResultsWithShares pAbsoluteValues, float pFactor)
    {
      if (pSourceObject == null)
        return;

      pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
      pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;

      // Computes the same as FillResultsFromAbsoluteValuesAndFactor; any area weighting has to be
      // contained in pFactor.
      pSourceObject.Total = pAbsoluteValues.Total * pFactor;
      pSourceObject.HeatingTotal = pAbsoluteValues.HeatingTotal * pFactor;
      pSourceObject.HeatingOnlyAC = pAbsoluteValues.HeatingOnlyAC * pFactor;
      pSourceObject.CoolingTotal = pAbsoluteValues.CoolingTotal * pFactor;
      pSourceObject.CoolingOnlyAC = pAbsoluteValues.CoolingOnlyAC * pFactor;
      pSourceObject.DHW = pAbsoluteValues.DHW * pFactor;
      pSourceObject.Lighting = pAbsoluteValues.Lighting * pFactor;
      pSourceObject.Humidification = pAbsoluteValues.Humidification * pFactor;
      pSourceObject.Ventilation = pAbsoluteValues.Ventilation * pFactor;
    }
  }
}
