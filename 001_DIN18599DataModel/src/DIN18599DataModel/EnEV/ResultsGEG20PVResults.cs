/*
 * Groups the PV figures of a GEG result as COM-visible auto-properties: the PVProducedAndUsed
 * monthly series, scalar limits, deduction and minimum-size values, and flags. Nothing here
 * computes or checks them.
 */
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.EnEV
{
    [ClassInterfaceAttribute(ClassInterfaceType.AutoDual), ComVisibleAttribute(true)]
    public class ResultsGEG20PVResults
    {
        public P0MonthlyValue PVProducedAndUsed { get; set; } = new P0MonthlyValue();

        public ResultsGEG20PVResults()
        {
        }

        /// <summary>
        /// Scalars default to 0 and flags to false until the calculation fills them.
        /// </summary>
        public float fQ_e_AT { get; set; }
        public bool bPeakPower_high_enough { get; set; }
        public bool bPV_Battery_large_enough { get; set; }
        public float fP_total { get; set; }
        public float fEligibleAmount { get; set; }
        public float fLimit_Q_P { get; set; }
        public float fLimit_Q_Ertrag { get; set; }
        public float fDeduction { get; set; }
        public bool bUseDetailedMethod { get; set; }
        public float fMinimumSizeOfBatteryForBonus { get; set; }
        public float fMinimumSizeOfPeakPowerForBonus { get; set; }
        public float fLimit_Q_P_ref { get; set; }
    }
}
