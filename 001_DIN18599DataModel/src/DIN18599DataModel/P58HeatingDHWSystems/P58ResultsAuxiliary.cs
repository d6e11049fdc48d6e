using System;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Auxiliary energy of one month or of the year, split into the steps emission (ce),
    /// distribution (d), storage (s) and generation (g); fValue holds their sum after AddUp.
    /// Counterpart of P58ResultsEnergy for the auxiliary energy.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P58ResultsAuxiliary
    {
        public P58ResultsAuxiliary()
        {
        }

        ~P58ResultsAuxiliary()
        {
        }

        /// <summary>
        /// The total is the sum of the four steps, e.g. 2 + 3 + 0 + 5 gives 10.
        /// </summary>
        public void AddUp()
        {
            fValue = ce_aux + d_aux + s_aux + g_aux;
        }

        public void Reset()
        {
            ce_aux = 0;
            d_aux = 0;
            s_aux = 0;
            g_aux = 0;
            fValue = 0;
        }

        public float ce_aux { get; set; }
        public float d_aux { get; set; }
        public float s_aux { get; set; }
        public float g_aux { get; set; }
        public float fValue { get; set; }
    }
}
