/*
 * Does the same for conversion results. RelatedToArea receives Absolute's name and factors
 * unchanged, and its delivered energy and primary energy or CO2 are scaled by pFactor. Null result
 * or Absolute means no change.
 */
using System.Xml.Serialization;
using System.Collections.Generic;
using System.Linq;

namespace CyvaNo {
    public static class ExtensionEnergyResultAbsoluteOrRelatedToAreaConversion
    {
        public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultAbsoluteOrRelatedToAreaConversion pSourceObject, EnergyResultConversionSharesAndListOfEnergyCarriers pAbsoluteValues, float pFactor)
        {
            if (pSourceObject == null)
                return;

            if (pSourceObject.Absolute == null)
                return;

            if (pSourceObject.RelatedToArea == null)
                pSourceObject.RelatedToArea = new EnergyResultConversionSharesAndListOfEnergyCarriers();

            // Uses the extension in ExtensionEnergyResultConversionSharesAndListOfEnergyCarriers
            // on the object's own Absolute values.
            pSourceObject.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.Absolute, pFactor);

            List<EnergyResultsConversion> lEnergyResultsWithShares = new List<EnergyResultsConversion>();
            EnergyResultsConversion lCurrentValue = null;

            if (pSourceObject.Absolute.ByEnergyCarrier != null)
            {
                foreach (EnergyResultsConversion lCurrentAbsoluteValue in pSourceObject.Absolute.ByEnergyCarrier)
                {
                    lCurrentValue = new EnergyResultsConversion();

                    lEnergyResultsWithShares.Add(lCurrentValue);

                    lCurrentValue.AddAndMultiply(lCurrentAbsoluteValue, pFactor);
                }
            }

            // Unlike the EnergyResult version, this assignment runs even when
            // Absolute.ByEnergyCarrier is null, which replaces any earlier list with an empty one.
            pSourceObject.RelatedToArea.ByEnergyCarrier = lEnergyResultsWithShares.OrderBy(eys => eys.Name).ToList();
        }

    }
}
