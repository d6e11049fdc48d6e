/*
 * Extension methods that derive area-related results from absolute ones by scaling with a factor,
 * and that convert results between upper and lower calorific value using each result's HsHi ratio.
 * The per-area fills write scaled copies of the absolute values into RelatedToArea, creating it if
 * missing, and rebuild its per-carrier list from fresh items sorted by Name. The calorific
 * conversion instead rescales existing objects in place, so calling it twice applies the factor
 * twice.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.Serialization;

namespace AlsaDex
{
  public static class ExtensionEnergyResult
  {
    public static void RecalculateResultWthRequiredHsOrHi(this EnergyResult pSourceObject, enumCalorificValueUsed designatedReference)
    {
      if (pSourceObject==null) return;
      if (pSourceObject.Absolute == null) return;
      if (pSourceObject.RelatedToArea==null) return;

      // For LowerCalorificValue the factor is the inverse of HsHi, otherwise HsHi itself; with
      // HsHi 1.11 that gives about 0.901 or 1.11. An HsHi of 0 gives an infinite float factor, not
      // an exception.
      float factor = designatedReference==enumCalorificValueUsed.LowerCalorificValue? 1/pSourceObject.Absolute.HsHi: pSourceObject.Absolute.HsHi;

      // This rescales Absolute in place from itself. The next line rescales RelatedToArea in
      // place from itself in the same way.
      pSourceObject.Absolute.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.Absolute, factor);
      pSourceObject.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.RelatedToArea, factor);

      if (pSourceObject.Absolute.ByEnergyCarrier!=null)
      {
        foreach (var energCarrierdAbs in pSourceObject.Absolute.ByEnergyCarrier)
        {
          // Each carrier uses its own HsHi rather than the aggregate one, so carriers with
          // different ratios are scaled differently.
          var factor2 = designatedReference == enumCalorificValueUsed.LowerCalorificValue ? 1 / energCarrierdAbs.HsHi : energCarrierdAbs.HsHi;
          energCarrierdAbs.AddAndMultiply(energCarrierdAbs, factor2);
        }
        
      }
    }


    /// <summary>
    /// Absolute must be present; a missing RelatedToArea is created first so the fill below always
    /// has a target.
    /// </summary>
    public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResult pSourceObject, float pFactor)
    {
      if (pSourceObject == null) return;
      if (pSourceObject.Absolute == null) return;
      if (pSourceObject.RelatedToArea == null) pSourceObject.RelatedToArea = new EnergyResultWithShareAndEnergyCarriers();
      pSourceObject.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.Absolute, pFactor);

      List<EnergyResultsWithShares> resultList = new List<EnergyResultsWithShares>();
      EnergyResultsWithShares newItem = null;

      if (pSourceObject.Absolute.ByEnergyCarrier != null)
      {
        foreach (EnergyResultsWithShares itemAbs in pSourceObject.Absolute.ByEnergyCarrier)
        {
          newItem = new EnergyResultsWithShares();
          resultList.Add(newItem);
          newItem.AddAndMultiply(itemAbs, pFactor);
        }
        // OrderBy is stable, so items with equal Name keep the order they had in Absolute. If
        // Absolute has no carrier list, the existing RelatedToArea list is left unchanged.
        pSourceObject.RelatedToArea.ByEnergyCarrier = resultList.OrderBy(fmw => fmw.Name).ToList();
      }
    }
  }

  public static class ExtensionEnergyResultConversion
  {

    public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultConversion pSourceObject, EnergyResultConversionAndEnergyCarriers pAbsoluteValues, float pFactor)
    {
      if (pSourceObject == null) return;
      if (pSourceObject.Absolute == null) return;
      if (pSourceObject.RelatedToArea==null) pSourceObject.RelatedToArea = new EnergyResultConversionAndEnergyCarriers();
      pSourceObject.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.Absolute, pFactor);
      
      List<EnergyResultsConversion> resultList = new List<EnergyResultsConversion>();
      EnergyResultsConversion newItem = null;
      if (pSourceObject.Absolute.ByEnergyCarrier != null)
      {
        foreach (EnergyResultsConversion itemAbs in pSourceObject.Absolute.ByEnergyCarrier)
        {
          newItem = new EnergyResultsConversion();
          resultList.Add(newItem);
          newItem.AddAndMultiply(itemAbs, pFactor);
        }
      }

      // Unlike the EnergyResult version, this assignment runs even without an absolute carrier
      // list, leaving RelatedToArea.ByEnergyCarrier as an empty list.
      pSourceObject.RelatedToArea.ByEnergyCarrier = resultList.OrderBy(fmx => fmx.Name).ToList();
    }

  }

  public static class ExtensionEnergyResultConversionAndEnergyCarriers
  {
    /// <summary>
    /// pAbsoluteValues must be non-null, since only the target is checked.
    /// </summary>
    public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultConversionAndEnergyCarriers pSourceObject, EnergyResultConversionAndEnergyCarriers pAbsoluteValues, float pFactor)
    {
      if (pSourceObject == null) return;

      pSourceObject.Name = pAbsoluteValues.Name;
      pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
      pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;
      pSourceObject.HsHi = pAbsoluteValues.HsHi;

      // Only DeliveredEnergy and PrimaryEnergyOrCO2 are scaled; the name, factors and HsHi copied
      // above stay as they are, so a factor of 0.5 halves the energies but keeps every factor
      // unchanged.
      pSourceObject.DeliveredEnergy = pAbsoluteValues.DeliveredEnergy * pFactor;

      pSourceObject.PrimaryEnergyOrCO2 = pAbsoluteValues.PrimaryEnergyOrCO2 * pFactor;
    }


  }

}
