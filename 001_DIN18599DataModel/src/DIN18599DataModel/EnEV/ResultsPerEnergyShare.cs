/*
 * Keeps monthly series per energy use, plus Total, FeedInElectricity and CHPBonus series. Reset
 * clears them all, and AddUp rebuilds Total from the per-use series before calling Total's own
 * AddUp.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]

    public class ResultsPerEnergyShare
    {
        public P0MonthlyValue Heating { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue DHW { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Lighting { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Ventilation { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Cooling { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Steam { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Aux { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue SelfUsedElectricity { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue Total { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue FeedInElectricity { get; set; } = new P0MonthlyValue();
        public P0MonthlyValue CHPBonus { get; set; } = new P0MonthlyValue();

        public ResultsPerEnergyShare()
        {
        }

        /// <summary>
        /// Clears all eleven series. A property that has been set to null makes this throw
        /// NullReferenceException.
        /// </summary>
        public void Reset()
        {
            Heating.Reset();
            DHW.Reset();
            Lighting.Reset();
            Ventilation.Reset();
            Cooling.Reset();
            Steam.Reset();
            Aux.Reset();
            SelfUsedElectricity.Reset();
            Total.Reset();
            FeedInElectricity.Reset();
            CHPBonus.Reset();
        }
        public void AddUp()
        {
            for (short i = 0; i < 12; i++)
            {
                // Total leaves out FeedInElectricity and CHPBonus. For example, Heating 10, DHW 5,
                // SelfUsedElectricity 2 and all others 0 in slot 0 give Total[0] = 17, whatever
                // the feed-in value.
                Total[i] = Heating[i] + DHW[i] + Lighting[i]
                          + Ventilation[i] + Cooling[i] + Steam[i] + Aux[i] + SelfUsedElectricity[i];
            }
            // Runs only after all twelve slots are written, so whatever Total derives from its
            // monthly values sees the new sums.
            Total.AddUp();
        }
    }
}
