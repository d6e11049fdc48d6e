/*
 * Linearly interpolates tabulated y values over x, in one or two dimensions. The two-dimensional
 * lookup first runs the one-dimensional s21DPoint routine along each inner table at pRow. It then
 * runs it again across the outer fx values at pColumn. The one-dimensional variants differ mainly
 * in what they do outside the table: clamp to the end value, return -1, or extrapolate along the
 * end segment. Every method is static and keeps no state between calls.
 */
using System.Security.Permissions;

namespace DIN18599DataModel.DIN18599Utilities
{
    #region "Class Interpolation"

    public class Interpolation
    {
        /// <summary>
        /// pArray[j].fx is the column coordinate, and pArray[j].fy holds that column's points keyed
        /// by row. Example: columns at 0 and 10 whose inner tables give 4 and 8 at pRow yield 5 for
        /// pColumn 2.5. Both passes clamp, so coordinates outside a table never extrapolate.
        /// </summary>
        static public float Get_2DInterpolation(float pRow, float pColumn, s22DPoint[] pArray)
        {
            s21DPoint[] ar3rd = new s21DPoint[pArray.Length];

            for (int j = 0; j < pArray.Length; j++)
            {
                s21DPoint[] ar2nd = new s21DPoint[pArray[j].fy.Length];

                for (int k = 0; k < pArray[j].fy.Length; k++)
                {
                    ar2nd[k] = new s21DPoint();
                    ar2nd[k] = pArray[j].fy[k];
                }

                ar3rd[j] = new s21DPoint();
                ar3rd[j].fx = pArray[j].fx;
                // Reduces this column's inner table to its single value at pRow. The result is
                // keyed by the column's own fx for the second pass.
                ar3rd[j].fy = InterpolateNonAequidistantArray(ar2nd, pRow);
            }

            float value = InterpolateNonAequidistantArray(ar3rd, pColumn);
            return value;
        }

        /// <summary>
        /// Expects fx in ascending order. Empty input gives 0 and a single point gives its fy.
        /// Values beyond either end are clamped to that end point's fy. Example: points (0,10) and
        /// (10,20) with pValue 2.5 give factor 0.25 and a result of 12.5.
        /// </summary>
        static public float InterpolateNonAequidistantArray(s21DPoint[] pArray, float pValue)
        {
            if (pArray.Length < 1) return 0.0f;
            if (pArray.Length < 2) return pArray[0].fy;

            float factor;
            int lower = 0;
            int upper = 1;

            if (pValue < pArray[0].fx)
            {
                return pArray[0].fy;
            }

            if (pValue > pArray[pArray.Length - 1].fx)
            {
                return pArray[pArray.Length - 1].fy;
            }

            // Later matches overwrite earlier ones, so a value sitting exactly on a shared point
            // uses the segment to its right. Both segments give that point's fy anyway.
            for (int i = 0; i < pArray.Length - 1; i++)
            {
                if (pValue >= pArray[i].fx && pValue <= pArray[i + 1].fx)
                {
                    lower = i;
                    upper = i + 1;
                }
            }

            // Points closer than 0.0001 in x are treated as one point. The lower fy is returned
            // rather than dividing by a near-zero spacing.
            if ((pArray[upper].fx - pArray[lower].fx) > 0.0001f)
            {
                factor = (pValue - pArray[lower].fx) / (pArray[upper].fx - pArray[lower].fx);
            }
            else
            {
                factor = 0.0f;
            }

            return (pArray[lower].fy + factor * (pArray[upper].fy - pArray[lower].fy));
        }

        /// <summary>
        /// Uses the same lookup as the clamping overload, but any pValue before the first fx or
        /// after the last fx returns -1 instead of an end value.
        /// </summary>
        static public float InterpolateNonAequidistantArrayWithoutExtrapolation(s21DPoint[] pArray, float pValue)
        {
            if (pArray.Length < 1) return 0.0f;
            if (pArray.Length < 2) return pArray[0].fy;

            float factor;
            int lower = 0;
            int upper = 1;

            if (pValue < pArray[0].fx)
            {
                return -1f;
            }

            if (pValue > pArray[pArray.Length - 1].fx)
            {
                return -1f;
            }

            for (int i = 0; i < pArray.Length - 1; i++)
            {
                if (pValue >= pArray[i].fx && pValue <= pArray[i + 1].fx)
                {
                    lower = i;
                    upper = i + 1;
                }
            }

            factor = (pValue - pArray[lower].fx) / (pArray[upper].fx - pArray[lower].fx);
            return (pArray[lower].fy + factor * (pArray[upper].fy - pArray[lower].fy));
        }

        /// <summary>
        /// Overload for s20DPoint arrays with the same clamping rule, but without the length
        /// checks. Indexes 0 and 1 are read without a guard, so it expects at least two points.
        /// </summary>
        static public float InterpolateNonAequidistantArray(s20DPoint[] pArray, float pValue)
        {
            float factor;
            int lower = 0;
            int upper = 1;

            if (pValue < pArray[0].fx)
            {
                return pArray[0].fy;
            }

            if (pValue > pArray[pArray.Length - 1].fx)
            {
                return pArray[pArray.Length - 1].fy;
            }

            for (int i = 0; i < pArray.Length - 1; i++)
            {
                if (pValue >= pArray[i].fx && pValue <= pArray[i + 1].fx)
                {
                    lower = i;
                    upper = i + 1;
                }
            }

            factor = (pValue - pArray[lower].fx) / (pArray[upper].fx - pArray[lower].fx);
            return (pArray[lower].fy + factor * (pArray[upper].fy - pArray[lower].fy));
        }

        /// <summary>
        /// Unlike the other methods, accepts fx running either ascending or descending, and
        /// extrapolates linearly instead of clamping. Example: with points (0,0) and (10,100),
        /// pValue 15 lies above the highest fx. The last segment is used with factor 1.5, giving
        /// 150.
        /// </summary>
        static public float InterAndExtrapolateArray(s21DPoint[] pArray, float pValue)
        {
            float factor;
            short value1_greater = 0;
            short pPValueOutOfRange = 0;
            int lower = 0;
            int upper = 1;

            if (pArray.Length == 0) return 0.0f;
            if (pArray.Length == 1) return pArray[0].fy;

            // Only the first two points set this flag. When their fx are equal, the factor below
            // is fixed at 1 and the upper point's fy is returned, whichever segment was chosen.
            if (pArray[1].fx > pArray[0].fx)
            {
                value1_greater = 1;
            }
            else if (pArray[1].fx < pArray[0].fx)
            {
                value1_greater = -1;
            }
            else
            {
                value1_greater = 0;
            }

            // The range comes from the true minimum and maximum, so the out-of-range test does not
            // depend on sort direction.
            float lowestValue = pArray[0].fx;
            float highestValue = pArray[0].fx;

            for (int i = 0; i < pArray.Length; i++)
            {
                if (pArray[i].fx < lowestValue)
                {
                    lowestValue = pArray[i].fx;
                }
                if (pArray[i].fx > highestValue)
                {
                    highestValue = pArray[i].fx;
                }
            }

            if (pValue < lowestValue)
            {
                pPValueOutOfRange = -1;
            }
            else if (pValue > highestValue)
            {
                pPValueOutOfRange = 1;
            }
            else
            {
                pPValueOutOfRange = 0;
            }

            if (pPValueOutOfRange == 0)
            {
                for (int i = 0; i < pArray.Length - 1; i++)
                {
                    // Accepts a bracketing segment in either direction, so descending tables are
                    // matched too.
                    if ((pArray[i].fx <= pValue && pValue <= pArray[i + 1].fx) ||
                        (pArray[i].fx >= pValue && pValue >= pArray[i + 1].fx))
                    {
                        lower = i;
                        upper = i + 1;
                    }
                }
            }
            else if (pPValueOutOfRange == -1)
            {
                // Below the smallest fx the first segment is extended; above the largest fx the
                // last segment is extended.
                lower = 0;
                upper = 1;
            }
            else if (pPValueOutOfRange == 1)
            {
                lower = pArray.Length - 2;
                upper = pArray.Length - 1;
            }

            if (value1_greater == 0)
            {
                factor = 1.0f;
            }
            else
            {
                factor = (pValue - pArray[lower].fx) / (pArray[upper].fx - pArray[lower].fx);
            }

            return (pArray[lower].fy + factor * (pArray[upper].fy - pArray[lower].fy));
        }

    }

    #endregion
}
