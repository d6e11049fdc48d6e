/*
 * Holds one energy result split by end use in absolute and per-area form. The end uses are
 * heating, hot water, lighting, ventilation, cooling, auxiliary, additional electrical demand, and
 * produced electricity that is used on site. Reset zeroes both sets.
 * GetSpecificValuesFromAbsoluteValues fills the specific set by scaling every absolute field, so
 * it must run after the absolute values and their total are set.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.GModG
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ResultsGmodGEnergyAbsoluteAndSpecific
    {

        /// <summary>
        /// Both sets are created up front because Reset and the area division dereference them
        /// without null checks.
        /// </summary>
        public ResultsGmodGEnergyShares AbsoluteValues { get; set; } = new ResultsGmodGEnergyShares();
        public ResultsGmodGEnergyShares SpecificValues { get; set; } = new ResultsGmodGEnergyShares();
        public void Reset()
        {
            AbsoluteValues.ResetValues();
            SpecificValues.ResetValues();
        }

        public void GetSpecificValuesFromAbsoluteValues(float Area)
        {
            SpecificValues.DivideByArea(AbsoluteValues, Area);
        }

    }


    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class ResultsGmodGEnergyShares
    {
        public float TotalValue { get; set; }
        public float Heating { get; set; }
        public float DHW { get; set; }
        public float Lighting { get; set; }
        public float Ventilation { get; set; }
        public float Cooling { get; set; }
        public float Aux { get; set; }
        public float AdditionalElectricalDemand { get; set; }
        public float ProducedAndUsedElectricalEnergy { get; set; }
        internal void ResetValues()
        {
            TotalValue = 0;
            Heating = 0;
            DHW = 0;
            Lighting = 0;
            Ventilation = 0;
            Cooling = 0;
            Aux = 0;
            AdditionalElectricalDemand = 0;
            ProducedAndUsedElectricalEnergy = 0;
        }

        internal void CalculateTotal()
        {
             // Produced and used electricity is subtracted from the sum of the other shares. Any
             // result below 0.0001, which includes every negative one, is stored as 0; for
             // example, shares of 10 with 12 produced give -2, which is stored as 0.
             TotalValue = Heating + DHW + Lighting + Ventilation + Cooling + Aux + AdditionalElectricalDemand - ProducedAndUsedElectricalEnergy;
            if (TotalValue < 0.0001f)
                TotalValue = 0;
        }

        internal void DivideByArea(ResultsGmodGEnergyShares source, float area)
        {
            float factor = 1.0f;

            // Areas of 0.01 or less, including zero and negative areas, keep factor 1, so the
            // specific values copy the absolute ones instead of dividing by zero. For example, an
            // area of 200 gives factor 0.005, which turns 5000 into 25.
            if (area > 0.01f)
                factor = 1.0f / area;
            // The total is scaled from the source rather than recomputed, so it is only correct if
            // CalculateTotal ran on the source first.
            TotalValue = source.TotalValue * factor;
            Heating = source.Heating * factor;
            DHW = source.DHW * factor;
            Lighting = source.Lighting * factor;
            Ventilation = source.Ventilation * factor;
            Cooling = source.Cooling * factor;
            Aux = source.Aux * factor;
            AdditionalElectricalDemand = source.AdditionalElectricalDemand * factor;
            ProducedAndUsedElectricalEnergy = source.ProducedAndUsedElectricalEnergy * factor;

        }
    }
}
