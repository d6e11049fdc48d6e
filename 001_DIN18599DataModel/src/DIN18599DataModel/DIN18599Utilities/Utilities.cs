/*
 * Collects static helpers used across the model. These cover compass sectors from an azimuth,
 * month lengths, tolerance-based float comparisons, finiteness checks, sequential string ids,
 * small jagged-array accessors, rounding, min/max and incline angles. The id counter is the only
 * field that changes; it is kept per thread. The month table is handed out by reference from
 * GetDaysPerMonth().
 */
using System;
using System.Security.Permissions;
using DIN18599DataModel.DIN18599Enumerations;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599Utilities
{
	[ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
	public class Utilities : IDIN18599Utilities
	{
        /// <summary>
        /// ThreadStatic gives each thread its own counter starting at 0, so ids are unique only
        /// among calls made on the same thread.
        /// </summary>
        [ThreadStatic]
        private static int m_iIDCounter;
        //						************
        // Konstanten bzw. static. (global)
        // ******************************************************
		// nicht threadsave. aber es werden immer nur sequentielle aufrufe geschickt
		// theoretisch macht auch parallel nix, da nur gelesen wird...
        private static int[] m_DaysPerMonth = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31};
        /// <summary>
        /// Tolerance used by CompareFloats4; fTinyMinus is its negative.
        /// </summary>
        public const float fTiny = 0.0001f;
        public const float fTinyMinus = -0.0001f;

		public Utilities()
		{
		}

        /// <summary>
        /// Adding 3600 before the modulo maps negative azimuths down to -3600 into 0 to 360.
        /// Example: -45 becomes 3555 and then 315, a northwest sector. Sector edges lie 22.5
        /// degrees either side of each 45-degree direction. 22.5 already counts as northeast, 337.5
        /// is still northwest, and 202.5 is still the south sector.
        /// </summary>
        public static short GetOrientation(float pfOrientation)
        {
            pfOrientation = (pfOrientation + 3600) % 360;
            if (pfOrientation > 337.5 || pfOrientation < 22.5)
                return (short)Orientation.north;
            if (pfOrientation >= 22.5 && pfOrientation < 67.5)
                return (short)Orientation.northeast;
            if (pfOrientation >= 67.5 && pfOrientation < 112.5)
                return (short)Orientation.east;
            if (pfOrientation >= 112.5 && pfOrientation < 157.5)
                return (short)Orientation.southeast;
            if (pfOrientation >= 157.5 && pfOrientation <= 202.5)
                return (short)Orientation.southsouth;
            if (pfOrientation > 202.5 && pfOrientation <= 247.5)
                return (short)Orientation.southwest;
            if (pfOrientation > 247.5 && pfOrientation <= 292.5)
                return (short)Orientation.west;
            if (pfOrientation > 292.5 && pfOrientation <= 337.5)
                return (short)Orientation.northwest;

            // Reached only for values none of the ranges catch, such as NaN.
            return (short)Orientation.north;

        }

        /// <summary>
        /// Returns the static table itself, so writing into the returned array changes every later
        /// lookup.
        /// </summary>
        public static int[] GetDaysPerMonth()
        {
            return (m_DaysPerMonth);
        }

        /// <summary>
        /// The month index is zero-based (0 is January), and February always has 28 days. Indexes
        /// outside 0 to 11 throw IndexOutOfRangeException.
        /// </summary>
        public static int GetDaysPerMonth(short sMonth)
        {
            return (m_DaysPerMonth[sMonth]);
        }

        public static int GetDaysPerMonth(int iMonth)
        {
            return (m_DaysPerMonth[iMonth]);
        }
        #region " überladene comparisonsfunktionen"
        /// <summary>
        /// A difference exactly at the tolerance still counts as equal. The 3, 4 and 5 variants use
        /// tolerances of 0.001, 0.0001 and 0.00001.
        /// </summary>
        public static bool CompareFloats3(float f1, float f2)
        {
            if (Math.Abs(f1 - f2) > 0.001f)
            {
                return false;
            }
            return true;
        }
        public static bool CompareDoubles3(double f1, double f2)
        {
            if (Math.Abs(f1 - f2) > 0.001)
            {
                return false;
            }
            return true;
        }
        public static bool CompareFloats4(float f1, float f2)
        {
            if (Math.Abs(f1 - f2) > fTiny)
            {
                return false;
            }
            return true;
        }
        public static bool CompareFloats5(float f1, float f2)
        {
            if (Math.Abs(f1 - f2) > 0.00001f)
            {
                return false;
            }
            return true;
        }
        #endregion

        #region " überladene isValid"
        /// <summary>
        /// True for any finite value; NaN and both infinities are rejected.
        /// </summary>
        public static bool isValid (float pFloat)
        {
            if (float.IsInfinity(pFloat)) return false;
            if (float.IsNaN(pFloat)) return false;
            return (true);
        }
        #endregion

        #region " ID Aufbau-Funktion "
        /// <remarks>
        /// eindeutiger Identifier, fortlaufend hochgezaehlt
        /// </remarks>
        public static string GetID()
        {
            // The post-increment makes the first id on each thread id_0.
            return "id_" + (m_iIDCounter++).ToString();
        }
        #endregion


		//
		// lineare interpolation
		//
		public static float Interpolate (float x1, float y1, float x2, float y2, float x)
		{
			// Evaluates the line through (x1,y1) and (x2,y2) at x, without clamping. Example:
			// (0,0) and (10,100) at x 2.5 give 25.
			return ( y1 + (y2 - y1) * ( x - x1) / (x2 - x1) );
		}



		/// <summary>
		/// Copies as many entries as the first row holds. Values are boxed into an object array and
		/// then unboxed back into floats by Array.Copy. A row index out of range gives null.
		/// </summary>
		public static float[] GetRowFromArray (float[][] a, int RowIndex)
		{
			if (RowIndex < 0)
				return null;

			if (RowIndex >= a.Length)
				return null;

			int count = a[0].Length;
			Object[] array = new Object[count];

			for (int i=0; i < count; ++i)
			{
				array[i] =  a[RowIndex][i];
			}
			float[] Output = new float[array.Length];
			Array.Copy(array, Output, array.Length);
			return Output;
		}


		public static float GetCellFromArray (float[][] a, int RowIndex, int ColumnIndex)
		{
			if (RowIndex < 0)
				return 0.0f;

			if (RowIndex >= a.GetLength(0))
				return 0.0f;

			// Only the row index is checked; the column index goes straight into the array access.
			Object array =  a[RowIndex][ColumnIndex];

			return (float)array;
		}

		/// <summary>
		/// Returns the column as an object array of boxed floats, not a float array. Gives null for
		/// a negative index or one at or past the first row's width.
		/// </summary>
		public static Array GetColumnFromArray (float[][] a, int ColumnIndex)
		{
			if (ColumnIndex < 0)
				return null;

			if (a.Length > 0 && ColumnIndex >= a[0].Length)
				return null;

			int count = a.Length;
			Object[] array = new Object[count];

			for (short i=0; i < count; ++i)
			{
				array[i] =  a[i][ColumnIndex];
			}
			return array;
		}


		public static float GetMin3Vals(float f1, float f2, float f3)
		{
			// Comparing f1 with f2 and f2 with f3 still covers all three values, because f2 takes
			// part in both.
			return Math.Min((Math.Min(f1, f2)), (Math.Min(f2,f3)));

		}

		public static float GetMax3Vals(float f1, float f2, float f3)
		{
			return Math.Max((Math.Max(f1, f2)), (Math.Max(f2,f3)));
		}


		public static float GetMin2Vals(float f1, float f2)
		{
			return Math.Min (f1, f2);

		}

		public static float GetMax2Vals(float f1, float f2)
		{
			return Math.Max (f1, f2);
		}

		public static float GetLength(float f1, float f2, float f3)
		{
			// Euclidean length of (f1, f2, f3), computed in double and narrowed to float.
			return (float) (Math.Sqrt (Math.Pow(f1,2)+Math.Pow(f2,2) +Math.Pow(f3,2)));
		}

		public static float RoundF1(float pVal)
		{
			return (float)Math.Round(pVal, 1);
		}

		public static float RoundF2(float pVal)
		{
			return (float)Math.Round(pVal, 2);
		}

		public static float RoundF3(float pVal)
		{
			return (float)Math.Round(pVal, 3);
		}

		public static float RoundF4(float pVal)
		{
			return (float)Math.Round(pVal, 4);
		}
		/// <summary>
		/// Keeps fewer decimals as the magnitude grows. Exactly 10 still gets one decimal and
		/// exactly 1 still gets two. Math.Round rounds midpoints to even.
		/// </summary>
		public static float RoundF2ValueDigits(float pVal)
		{
			if (Math.Abs(pVal) > 10)
				return (float)Math.Round(pVal, 0); // z.B. 27,0123 --> 27
			
			if (Math.Abs(pVal) > 1)
				return (float)Math.Round(pVal, 1);// z.B. 2,2345 --> 2,2

			return (float)Math.Round(pVal, 2);// z.B. 0,22345 --> 0,22
		
		}

		/// <summary>
		/// Maps an index of P0Enums.Inclines to its tilt in degrees. Unknown indexes give 0, the
		/// same as Incline_0.
		/// </summary>
		internal static float GetInclineAngle(short sIndex)
		{
			switch ((P0Enums.Inclines)sIndex)
			{
				case P0Enums.Inclines.Incline_0:
					return 0.0f;
				case P0Enums.Inclines.Incline_30:
					return 30.0f;
				case P0Enums.Inclines.Incline_45:
					return 45.0f;
				case P0Enums.Inclines.Incline_60:
					return 60.0f;
				case P0Enums.Inclines.Incline_90:
					return 90.0f;
				default:
					return 0.0f;
			}
		}

		/// <summary>
		/// Raises e to the power b in double precision and narrows the result back to float.
		/// </summary>
		public static float Pow(float e, float b)
		{
            return (float)Math.Pow(e, b)    ;
		}
	}
}
