/*
 * Holds delivered-energy results as two lists of per-energy-source share records, one for absolute
 * values and one for specific values. Each record extends the generic share type with a source ID,
 * name, conversion factor, f_HS_HI and fCO2, and reuses the base reset, total and area-division
 * logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.GModG
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ResultsGmodGDeliveredEnergyAbsoluteAndSpecific
    {
        public void Reset()
        {

        }

        public void GetSpecificValuesFromAbsoluteValues(float Area)
        {

        }

        /// <summary>
        /// Both lists start empty rather than null, so callers can add entries without creating the
        /// lists first.
        /// </summary>
        public List<ResultsGmodGDeliveredEnergyShares> AbsoluteValues { get; set; } = new List<ResultsGmodGDeliveredEnergyShares>();
        public List<ResultsGmodGDeliveredEnergyShares> SpecificValues { get; set; } = new List<ResultsGmodGDeliveredEnergyShares>();

    }

    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ResultsGmodGDeliveredEnergyShares : ResultsGmodGEnergyShares
    {
       public string strEnergySourceID { get; set; } = "";
        public string strEnergySourceName { get; set; } = "";
        public float fConversionFactor { get; set; } = 1.0f;
        public float f_HS_HI { get; set; } = 1.00f;
        public float fCO2 { get; set; }

        /// <summary>
        /// Hides the base method with new and only delegates to it, so only the inherited share
        /// fields are zeroed and the source fields keep their values.
        /// </summary>
        internal new void ResetValues()
        {
            base.ResetValues();
        }

        internal new void CalculateTotal()
        {
            base.CalculateTotal();
        }

        internal new void DivideByArea(ResultsGmodGEnergyShares source, float area)
        {
            base.DivideByArea(source, area);
        }
    }

}
