/*
 * Keeps a few float energy figures for one result. AddUp writes outg as the sum of b, ce, d and s,
 * and Reset zeroes every property, outg included.
 */
using System;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P58ResultsEnergy
    {
        public P58ResultsEnergy()
        {
        }
        ~P58ResultsEnergy()
        {
        }
        public void AddUp()
        {
            // g and the three f_ values are not part of the sum. Example: b 1, ce 2, d 3, s 4
            // gives outg 10.
            outg = b + ce + d + s;
        }
        public void Reset()
        {
            b = 0;
            ce = 0;
            d = 0;
            s = 0;
            outg = 0;
            g = 0;
            f_in = 0;
            f_prod = 0;
            f_Bonus_CHP = 0;
        }
        // for speeding up ctr - bonus
        // ------------------------------
        public float b { get; set; }
        public float ce { get; set; }
        public float d { get; set; }
        public float s { get; set; }
        public float outg { get; set; }
        public float g { get; set; }
        public float f_prod { get; set; }
        public float f_in { get; set; }
        public float f_Bonus_CHP { get; set; }
    }
}
