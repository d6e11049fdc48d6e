/*
 * Fills the area-related part of an EnergyResult from its Absolute part by scaling with pFactor.
 * The factor is typically the reciprocal of a reference area. It does nothing when the result or
 * its Absolute part is null, and it creates RelatedToArea if missing.
 */
using System.Xml.Serialization;
using System.Collections.Generic;
using System.Linq;

namespace CyvaNo {
    public static class ExtensionEnergyResult
    {
        public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResult pSourceObject, EnergyResultsWithShares pAbsoluteValues, float pFactor)
        {
            if (pSourceObject == null)
                return;

            if (pSourceObject.Absolute == null)
                return;

            if (pSourceObject.RelatedToArea == null)
                pSourceObject.RelatedToArea = new EnergyResultsWithSharesAndListOfEnergyCarriers();

            // The totals are handled by the target type's own fill method, using the object's
            // Absolute values, not the pAbsoluteValues argument.
            pSourceObject.RelatedToArea.FillResultsFromAbsoluteValuesAndFactor(pSourceObject.Absolute, pFactor);

            List<EnergyResultsWithShares> lEnergyResultsWithShares = new List<EnergyResultsWithShares>();
            EnergyResultsWithShares lCurrentValue = null;

            // When Absolute has no per-carrier list, any existing RelatedToArea.ByEnergyCarrier is
            // left untouched.
            if (pSourceObject.Absolute.ByEnergyCarrier != null)
            {
                foreach (EnergyResultsWithShares lCurrentAbsoluteValue in pSourceObject.Absolute.ByEnergyCarrier)
                {
                    lCurrentValue = new EnergyResultsWithShares();

                    lEnergyResultsWithShares.Add(lCurrentValue);

                    lCurrentValue.AddAndMultiply(lCurrentAbsoluteValue, pFactor);
                }

                // The list is rebuilt with fresh objects and sorted by Name, so the area-related
                // entries never share instances with the absolute ones.
                pSourceObject.RelatedToArea.ByEnergyCarrier = lEnergyResultsWithShares.OrderBy(eys => eys.Name).ToList();
            }
        }
    }
}
