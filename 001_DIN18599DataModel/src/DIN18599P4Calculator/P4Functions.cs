/*
 * Two helpers for the lighting calculation: fk returns an area-to-height ratio held at no less
 * than 0.6, and fwi returns a depth ratio, or −1 when its width terms are near zero.
 */
using BeldeRen;
using DIN18599DataModel;

namespace DIN18599P4Calculator
{
    class P4Functions
    {
        #region Functions
        /// <summary>
        /// Berechnung Flächenverhältnis Rohbaufläche vorhandene Fassadenfläche DIN 18599-4:2018-09, Gl. (19)
        /// </summary>
        protected internal float fk(float p_fa_R, float p_fb_R, float p_fh_R, float p_fh_Ne)
        {
            float test2 = (p_fh_R - p_fh_Ne) * (p_fa_R + p_fb_R);
            if (test2 < 0.0001)
                return (float)0.6;

            // Example: a 6, b 4 and height 3.8 over a plane at 0.8 give 24 / 30 = 0.8. Results
            // below 0.6, and a near-zero or negative divisor, give 0.6.
            float test = p_fa_R * p_fb_R / ((p_fh_R - p_fh_Ne) * (p_fa_R + p_fb_R));
            if (test < 0.6)
                return (float)0.6;

            return test;
        }

        /// <summary>
        /// Definition der Winkelfaktoren DIN 18599-4:2018-09, Gl. (17)
        /// </summary>
        protected internal float fwi(float p_fa_In_At, float p_fb_In_At, float p_fh_In_At)
        {
            // Callers test wi < 0.0001, so this −1 is treated as no reduction.
            if ( 2 * p_fa_In_At * p_fb_In_At < 0.0001)
                return (float) -1;

            // Example: a 4, b 6 and h 3 give 3 × 10 / 48 = 0.625.
            return p_fh_In_At * (p_fa_In_At + p_fb_In_At) / (2 * p_fa_In_At * p_fb_In_At);
        }
        #endregion
    }
}
