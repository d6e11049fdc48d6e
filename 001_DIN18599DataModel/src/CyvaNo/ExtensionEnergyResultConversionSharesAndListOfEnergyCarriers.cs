/*
 * Copies Name, PrimaryEnergyFactor, CO2Factor and HsHi unchanged and multiplies only
 * DeliveredEnergy and PrimaryEnergyOrCO2 by pFactor. For example, 12000 delivered with factor
 * 1/150 gives 80. A null target returns without change.
 */
using System.Xml.Serialization;

namespace CyvaNo {
    public static class ExtensionEnergyResultConversionSharesAndListOfEnergyCarriers
    {
        public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultConversionSharesAndListOfEnergyCarriers pSourceObject, EnergyResultConversionSharesAndListOfEnergyCarriers pAbsoluteValues, float pFactor)
        {
            if (pSourceObject == null)
                return;

            pSourceObject.Name = pAbsoluteValues.Name;
            pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;
            pSourceObject.HsHi = pAbsoluteValues.HsHi;
            pSourceObject.DeliveredEnergy = pAbsoluteValues.DeliveredEnergy * pFactor;
            pSourceObject.PrimaryEnergyOrCO2 = pAbsoluteValues.PrimaryEnergyOrCO2 * pFactor;
        }
    }
}
