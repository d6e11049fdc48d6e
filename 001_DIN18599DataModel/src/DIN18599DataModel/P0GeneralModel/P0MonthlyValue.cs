/*
 * Holds twelve monthly floats in m_fValues plus an annual figure in the fValue inherited from
 * P0ResultsBaseClass, with constructors, operators, scaling, import and averaging methods that
 * fill and combine them. The array and fValue are not linked: some paths recompute fValue as the
 * twelve-month sum through AddUp, some apply the same operation to fValue as to each month, and
 * some leave it untouched, so callers that edit months directly must call AddUp, AddUpAverage or
 * AddUpWeightedAverage afterwards. Nearly every method indexes months 0 to 11 directly and needs
 * an array of at least twelve entries; only the indexer checks the range. Binary operators return
 * new instances and leave their operands unchanged, while the Multiply and Import methods
 * overwrite or add into the instance they are called on.
 */
using System;
using System.Linq;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P0GeneralModel
{
    /// <summary>
    /// results holder for monthly values
    /// </summary>
    [Serializable, System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P0MonthlyValue : P0ResultsBaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Written into the stream by GetObjectData under its own key; the deserialization
        /// constructors do not read it back, so a restored object carries this initializer value.
        /// </summary>
        private int m_SerVersionP0MonthlyValue = 30028;
        #region members
        /// <summary>
        /// float array, monthly values
        /// </summary>
        protected float[] m_fValues = new float[12];
        #endregion
        #region Constructors
        /// <summary>
        /// default constructor
        /// </summary>
        public P0MonthlyValue()
        { }
        /// <summary>
        /// constructor with float array
        /// </summary>
        public P0MonthlyValue(float[] fValues)
        {
            // Copies the caller's values into this instance's own twelve-slot array rather than
            // keeping the caller's array, then AddUp sets fValue to their sum; fValues needs at
            // least twelve entries.
            this.ImportFloatArray(fValues);
        }
        /// <summary>
        /// "set zone to constant value", setzt bei allen Werten den selben Wert
        /// </summary>
        public P0MonthlyValue(float pConstantValue)
        {
            // fValue takes the constant itself, not twelve times it; for a constant of 5 the
            // months hold 5 each and fValue is 5, while AddUp would give 60.
            this.fValue = pConstantValue;
            this.m_fValues[0] = pConstantValue;
            this.m_fValues[1] = pConstantValue;
            this.m_fValues[2] = pConstantValue;
            this.m_fValues[3] = pConstantValue;
            this.m_fValues[4] = pConstantValue;
            this.m_fValues[5] = pConstantValue;
            this.m_fValues[6] = pConstantValue;
            this.m_fValues[7] = pConstantValue;
            this.m_fValues[8] = pConstantValue;
            this.m_fValues[9] = pConstantValue;
            this.m_fValues[10] = pConstantValue;
            this.m_fValues[11] = pConstantValue;
        }
        /// <summary>
        /// constructor by month
        /// </summary>
        public P0MonthlyValue(float pJan, float pFeb, float pMar, float pApr, float pMay, float pJun, float pJul,
            float pAug, float pSep, float pOct, float pNov, float pDec)
        {
            // fValue stays 0 here even when months are nonzero, so call AddUp or an averaging
            // method before reading the annual figure.
            fValue = 0;

            this.m_fValues[0] = pJan;
            this.m_fValues[1] = pFeb;
            this.m_fValues[2] = pMar;
            this.m_fValues[3] = pApr;
            this.m_fValues[4] = pMay;
            this.m_fValues[5] = pJun;
            this.m_fValues[6] = pJul;
            this.m_fValues[7] = pAug;
            this.m_fValues[8] = pSep;
            this.m_fValues[9] = pOct;
            this.m_fValues[10] = pNov;
            this.m_fValues[11] = pDec;

        }
        /// <summary>
        /// copy constructor
        /// </summary>
        public P0MonthlyValue(P0MonthlyValue pSource)
        {
            // The base default constructor runs here, not the base copy constructor, so fValue is
            // copied explicitly; a null pSource throws NullReferenceException on this line.
            fValue = pSource.fValue;
            this.m_fValues[0] = pSource.m_fValues[0];
            this.m_fValues[1] = pSource.m_fValues[1];
            this.m_fValues[2] = pSource.m_fValues[2];
            this.m_fValues[3] = pSource.m_fValues[3];
            this.m_fValues[4] = pSource.m_fValues[4];
            this.m_fValues[5] = pSource.m_fValues[5];
            this.m_fValues[6] = pSource.m_fValues[6];
            this.m_fValues[7] = pSource.m_fValues[7];
            this.m_fValues[8] = pSource.m_fValues[8];
            this.m_fValues[9] = pSource.m_fValues[9];
            this.m_fValues[10] = pSource.m_fValues[10];
            this.m_fValues[11] = pSource.m_fValues[11];
        }
        #endregion
        #region Clone
        /// <summary>
        /// cloning
        /// </summary>
        public new object Clone()
        {
            // Declared with new and re-listed with ICloneable in the class's base list, so a call
            // through ICloneable reaches this method and returns a P0MonthlyValue; a call through
            // a P0ResultsBaseClass-typed reference still reaches the base Clone.
            return this.CloneThis();
        }
        /// <summary>
        /// cloning
        /// </summary>
        public new P0MonthlyValue CloneThis()
        {
            // The copy constructor writes into the new instance's own array, so later edits to the
            // clone's months do not reach this instance.
            P0MonthlyValue ret = new P0MonthlyValue(this);
            return ret;
        }
        #endregion
        #region reset & sum Methods
        /// <summary>
        /// reset all values to 0
        /// </summary>
        public override void Reset()
        {
            // Replaces the array with a new zeroed one instead of clearing it in place, so a
            // reference obtained earlier from fValues keeps the old numbers.
            m_fValues = new float[12];
            fValue = 0;
        }
        /// <summary>
        /// sets all values to pConstantValue
        /// </summary>
        public void Reset(float pConstantValue)
        {
            // Unlike the parameterless Reset, this writes into the existing array, and fValue
            // becomes the constant, not the twelve-month sum.
            fValue = pConstantValue;
            this.m_fValues[0] = pConstantValue;
            this.m_fValues[1] = pConstantValue;
            this.m_fValues[2] = pConstantValue;
            this.m_fValues[3] = pConstantValue;
            this.m_fValues[4] = pConstantValue;
            this.m_fValues[5] = pConstantValue;
            this.m_fValues[6] = pConstantValue;
            this.m_fValues[7] = pConstantValue;
            this.m_fValues[8] = pConstantValue;
            this.m_fValues[9] = pConstantValue;
            this.m_fValues[10] = pConstantValue;
            this.m_fValues[11] = pConstantValue;
        }
        /// <summary>
        /// adds all values together
        /// </summary>
        public override void AddUp()
        {
            // Overwrites whatever fValue held with the plain sum of all twelve months, so any
            // scaling or averaging applied to fValue alone is lost.
            fValue = m_fValues[0] + m_fValues[1] + m_fValues[2] + m_fValues[3] + m_fValues[4] + m_fValues[5] +
                m_fValues[6] + m_fValues[7] + m_fValues[8] + m_fValues[9] + m_fValues[10] + m_fValues[11];
        }
        /// <summary>
        /// Adds this instance month by month and in fValue into the argument; the argument is
        /// changed and this instance is not, which is the reverse direction of
        /// ImportAndAddP0MonthlyValue.
        /// </summary>
        public void AddToMonthlyValue(P0MonthlyValue pMonthlyValueToAddTo)
        {
            // fValue is added as stored, not recomputed, so if either side's fValue is stale the
            // target's annual figure will not equal its month sum.
            pMonthlyValueToAddTo.fValue = fValue + pMonthlyValueToAddTo.fValue;
            pMonthlyValueToAddTo.m_fValues[0] = m_fValues[0] + pMonthlyValueToAddTo.m_fValues[0];
            pMonthlyValueToAddTo.m_fValues[1] = m_fValues[1] + pMonthlyValueToAddTo.m_fValues[1];
            pMonthlyValueToAddTo.m_fValues[2] = m_fValues[2] + pMonthlyValueToAddTo.m_fValues[2];
            pMonthlyValueToAddTo.m_fValues[3] = m_fValues[3] + pMonthlyValueToAddTo.m_fValues[3];
            pMonthlyValueToAddTo.m_fValues[4] = m_fValues[4] + pMonthlyValueToAddTo.m_fValues[4];
            pMonthlyValueToAddTo.m_fValues[5] = m_fValues[5] + pMonthlyValueToAddTo.m_fValues[5];
            pMonthlyValueToAddTo.m_fValues[6] = m_fValues[6] + pMonthlyValueToAddTo.m_fValues[6];
            pMonthlyValueToAddTo.m_fValues[7] = m_fValues[7] + pMonthlyValueToAddTo.m_fValues[7];
            pMonthlyValueToAddTo.m_fValues[8] = m_fValues[8] + pMonthlyValueToAddTo.m_fValues[8];
            pMonthlyValueToAddTo.m_fValues[9] = m_fValues[9] + pMonthlyValueToAddTo.m_fValues[9];
            pMonthlyValueToAddTo.m_fValues[10] = m_fValues[10] + pMonthlyValueToAddTo.m_fValues[10];
            pMonthlyValueToAddTo.m_fValues[11] = m_fValues[11] + pMonthlyValueToAddTo.m_fValues[11];
        }
        /// <summary>
        /// calculates the average value
        /// </summary>
        public void AddUpAverage()
        {
            // Example: months all equal to 6 give a sum of 72 from AddUp, and dividing by 12
            // leaves fValue at 6; every month counts equally regardless of its length.
            this.AddUp();
            this.fValue /= 12;
        }
        /// <summary>
        /// calculates the weighted average value
        /// </summary>
        public void AddUpWeightedAverage(P0MonthlyValue lWeights)
        {
            // Only fValue is written; the months and lWeights stay as they are, and lWeights is
            // read through its indexer.
            float lSum = 0;
            float lSumWeights = 0;
            for (int i = 0; i < 12; i++)
            {
                // Example: months 10 and 20 in January and February and 0 elsewhere, weights 1 and
                // 3 there and 0 elsewhere, give a sum of 70 and a weight sum of 4.
                lSum += m_fValues[i] * lWeights[i];
                lSumWeights += lWeights[i];
            }
            // Continuing the example, fValue becomes 70 / 4 = 17.5; a total weight of zero or
            // below, such as all-zero weights, gives fValue 0 instead of a division by zero.
            if (lSumWeights > 0) this.fValue = lSum / lSumWeights;
            else this.fValue = 0;
        }
        #endregion
        #region operators
        /// <summary>
        /// Each month is summed pairwise into a new instance; neither operand changes, and null
        /// operands throw NullReferenceException.
        /// </summary>
        public static P0MonthlyValue operator +(P0MonthlyValue oM1, P0MonthlyValue oM2)
        {
            P0MonthlyValue ret = new P0MonthlyValue();
            ret.fValues[0] = oM1.fValues[0] + oM2.fValues[0];
            ret.fValues[1] = oM1.fValues[1] + oM2.fValues[1];
            ret.fValues[2] = oM1.fValues[2] + oM2.fValues[2];
            ret.fValues[3] = oM1.fValues[3] + oM2.fValues[3];
            ret.fValues[4] = oM1.fValues[4] + oM2.fValues[4];
            ret.fValues[5] = oM1.fValues[5] + oM2.fValues[5];
            ret.fValues[6] = oM1.fValues[6] + oM2.fValues[6];
            ret.fValues[7] = oM1.fValues[7] + oM2.fValues[7];
            ret.fValues[8] = oM1.fValues[8] + oM2.fValues[8];
            ret.fValues[9] = oM1.fValues[9] + oM2.fValues[9];
            ret.fValues[10] = oM1.fValues[10] + oM2.fValues[10];
            ret.fValues[11] = oM1.fValues[11] + oM2.fValues[11];
            // fValue is the sum of the two stored fValues, not recomputed from the new months, so
            // it is only the month sum when both inputs were.
            ret.fValue = oM1.fValue + oM2.fValue;
            return ret;
        }
        /// <summary>
        /// Same shape as the plus operator: months and fValue are each subtracted pairwise into a
        /// new instance.
        /// </summary>
        public static P0MonthlyValue operator -(P0MonthlyValue oM1, P0MonthlyValue oM2)
        {
            P0MonthlyValue ret = new P0MonthlyValue();
            ret.fValues[0] = oM1.fValues[0] - oM2.fValues[0];
            ret.fValues[1] = oM1.fValues[1] - oM2.fValues[1];
            ret.fValues[2] = oM1.fValues[2] - oM2.fValues[2];
            ret.fValues[3] = oM1.fValues[3] - oM2.fValues[3];
            ret.fValues[4] = oM1.fValues[4] - oM2.fValues[4];
            ret.fValues[5] = oM1.fValues[5] - oM2.fValues[5];
            ret.fValues[6] = oM1.fValues[6] - oM2.fValues[6];
            ret.fValues[7] = oM1.fValues[7] - oM2.fValues[7];
            ret.fValues[8] = oM1.fValues[8] - oM2.fValues[8];
            ret.fValues[9] = oM1.fValues[9] - oM2.fValues[9];
            ret.fValues[10] = oM1.fValues[10] - oM2.fValues[10];
            ret.fValues[11] = oM1.fValues[11] - oM2.fValues[11];
            ret.fValue = oM1.fValue - oM2.fValue;
            return ret;
        }
        /// <summary>
        /// Scales every month and fValue by the same factor into a new instance, so a valid sum or
        /// average in fValue stays valid after scaling.
        /// </summary>
        public static P0MonthlyValue operator *(P0MonthlyValue oMonth, float fVal)
        {
            P0MonthlyValue ret = new P0MonthlyValue();
            ret.fValues[0] = oMonth.fValues[0] * fVal;
            ret.fValues[1] = oMonth.fValues[1] * fVal;
            ret.fValues[2] = oMonth.fValues[2] * fVal;
            ret.fValues[3] = oMonth.fValues[3] * fVal;
            ret.fValues[4] = oMonth.fValues[4] * fVal;
            ret.fValues[5] = oMonth.fValues[5] * fVal;
            ret.fValues[6] = oMonth.fValues[6] * fVal;
            ret.fValues[7] = oMonth.fValues[7] * fVal;
            ret.fValues[8] = oMonth.fValues[8] * fVal;
            ret.fValues[9] = oMonth.fValues[9] * fVal;
            ret.fValues[10] = oMonth.fValues[10] * fVal;
            ret.fValues[11] = oMonth.fValues[11] * fVal;
            ret.fValue = oMonth.fValue * fVal;
            return ret;
        }
        /// <summary>
        /// Multiplies month by month; fValue is then rebuilt by AddUp as the sum of the products,
        /// not the product of the two fValues: all months 2 times all months 3 gives months of 6
        /// and fValue 72.
        /// </summary>
        public static P0MonthlyValue operator *(P0MonthlyValue oM1, P0MonthlyValue oM2)
        {
            P0MonthlyValue ret = new P0MonthlyValue();
            ret.fValues[0] = oM1.fValues[0] * oM2.fValues[0];
            ret.fValues[1] = oM1.fValues[1] * oM2.fValues[1];
            ret.fValues[2] = oM1.fValues[2] * oM2.fValues[2];
            ret.fValues[3] = oM1.fValues[3] * oM2.fValues[3];
            ret.fValues[4] = oM1.fValues[4] * oM2.fValues[4];
            ret.fValues[5] = oM1.fValues[5] * oM2.fValues[5];
            ret.fValues[6] = oM1.fValues[6] * oM2.fValues[6];
            ret.fValues[7] = oM1.fValues[7] * oM2.fValues[7];
            ret.fValues[8] = oM1.fValues[8] * oM2.fValues[8];
            ret.fValues[9] = oM1.fValues[9] * oM2.fValues[9];
            ret.fValues[10] = oM1.fValues[10] * oM2.fValues[10];
            ret.fValues[11] = oM1.fValues[11] * oM2.fValues[11];
            ret.AddUp();
            return ret;
        }
        /// <summary>
        /// Divides months and fValue by the same scalar into a new instance, keeping fValue
        /// consistent in the same way the scalar multiply does.
        /// </summary>
        public static P0MonthlyValue operator /(P0MonthlyValue oMonth, float fVal)
        {
            // A zero divisor returns an all-zero instance with fValue 0 instead of months of
            // infinity or NaN.
            if (fVal == 0) return new P0MonthlyValue();
            P0MonthlyValue ret = new P0MonthlyValue();
            ret.fValues[0] = oMonth.fValues[0] / fVal;
            ret.fValues[1] = oMonth.fValues[1] / fVal;
            ret.fValues[2] = oMonth.fValues[2] / fVal;
            ret.fValues[3] = oMonth.fValues[3] / fVal;
            ret.fValues[4] = oMonth.fValues[4] / fVal;
            ret.fValues[5] = oMonth.fValues[5] / fVal;
            ret.fValues[6] = oMonth.fValues[6] / fVal;
            ret.fValues[7] = oMonth.fValues[7] / fVal;
            ret.fValues[8] = oMonth.fValues[8] / fVal;
            ret.fValues[9] = oMonth.fValues[9] / fVal;
            ret.fValues[10] = oMonth.fValues[10] / fVal;
            ret.fValues[11] = oMonth.fValues[11] / fVal;
            ret.fValue = oMonth.fValue / fVal;
            return ret;
        }
        /// <summary>
        /// Divides month by month by the second operand; any month whose divisor is 0 stays 0 in
        /// the result, e.g. 10 over 0 gives 0 while 10 over 4 gives 2.5.
        /// </summary>
        public static P0MonthlyValue operator /(P0MonthlyValue oMonth, P0MonthlyValue oMonthDividend)
        {
            P0MonthlyValue ret = new P0MonthlyValue();
            // The check reads the second operand through its indexer while the division reads its
            // array directly; both reach the same slot for months 0 to 11.
            if (oMonthDividend[0] != 0)
                ret.fValues[0] = oMonth.fValues[0] / oMonthDividend.fValues[0];
            if (oMonthDividend[1] != 0)
                ret.fValues[1] = oMonth.fValues[1] / oMonthDividend.fValues[1];
            if (oMonthDividend[2] != 0)
                ret.fValues[2] = oMonth.fValues[2] / oMonthDividend.fValues[2];
            if (oMonthDividend[3] != 0)
                ret.fValues[3] = oMonth.fValues[3] / oMonthDividend.fValues[3];
            if (oMonthDividend[4] != 0)
                ret.fValues[4] = oMonth.fValues[4] / oMonthDividend.fValues[4];
            if (oMonthDividend[5] != 0)
                ret.fValues[5] = oMonth.fValues[5] / oMonthDividend.fValues[5];
            if (oMonthDividend[6] != 0)
                ret.fValues[6] = oMonth.fValues[6] / oMonthDividend.fValues[6];
            if (oMonthDividend[7] != 0)
                ret.fValues[7] = oMonth.fValues[7] / oMonthDividend.fValues[7];
            if (oMonthDividend[8] != 0)
                ret.fValues[8] = oMonth.fValues[8] / oMonthDividend.fValues[8];
            if (oMonthDividend[9] != 0)
                ret.fValues[9] = oMonth.fValues[9] / oMonthDividend.fValues[9];
            if (oMonthDividend[10] != 0)
                ret.fValues[10] = oMonth.fValues[10] / oMonthDividend.fValues[10];
            if (oMonthDividend[11] != 0)
                ret.fValues[11] = oMonth.fValues[11] / oMonthDividend.fValues[11];
            // fValue is the ratio of the two stored fValues, not a value derived from the
            // per-month ratios; a zero divisor fValue leaves it 0.
            if (oMonthDividend.fValue != 0)
                ret.fValue = oMonth.fValue / oMonthDividend.fValue;
            return ret;
        }
        #endregion
        #region multipliers
        /// <summary>
        /// multiplies all values from all months with pFactor
        /// </summary>
        public void MultiplyWithFactor(float pFactor)
        {
            // Scales in place, applying the same factor to fValue so a previously computed sum or
            // average stays in step with the months.
            fValue *= pFactor;
            m_fValues[0] = m_fValues[0] * pFactor;
            m_fValues[1] = m_fValues[1] * pFactor;
            m_fValues[2] = m_fValues[2] * pFactor;
            m_fValues[3] = m_fValues[3] * pFactor;
            m_fValues[4] = m_fValues[4] * pFactor;
            m_fValues[5] = m_fValues[5] * pFactor;
            m_fValues[6] = m_fValues[6] * pFactor;
            m_fValues[7] = m_fValues[7] * pFactor;
            m_fValues[8] = m_fValues[8] * pFactor;
            m_fValues[9] = m_fValues[9] * pFactor;
            m_fValues[10] = m_fValues[10] * pFactor;
            m_fValues[11] = m_fValues[11] * pFactor;
        }
        /// <summary>
        /// multiplies all values from pInput with pFactor and writes them into member variable
        /// </summary>
        public void MultiplyWithFactor(P0MonthlyValue pInput, float pFactor)
        {
            // Overwrites this instance with pInput times pFactor and leaves pInput unchanged;
            // passing this instance as pInput is the same as the one-argument overload.
            fValue = pInput.fValue * pFactor;
            m_fValues[0] = pInput.m_fValues[0] * pFactor;
            m_fValues[1] = pInput.m_fValues[1] * pFactor;
            m_fValues[2] = pInput.m_fValues[2] * pFactor;
            m_fValues[3] = pInput.m_fValues[3] * pFactor;
            m_fValues[4] = pInput.m_fValues[4] * pFactor;
            m_fValues[5] = pInput.m_fValues[5] * pFactor;
            m_fValues[6] = pInput.m_fValues[6] * pFactor;
            m_fValues[7] = pInput.m_fValues[7] * pFactor;
            m_fValues[8] = pInput.m_fValues[8] * pFactor;
            m_fValues[9] = pInput.m_fValues[9] * pFactor;
            m_fValues[10] = pInput.m_fValues[10] * pFactor;
            m_fValues[11] = pInput.m_fValues[11] * pFactor;
        }
        /// <summary>
        /// multiplies all values from the pMonthlyValue with pFactor and adds them to the current values. This method 
        /// is similar to the method "MultiplyWithFactor" but here the values are added to the ones from before
        /// </summary>
        public void MultiplyWithFactorAndAddUp(P0MonthlyValue pInput, float pFactor)
        {
            // Accumulates pInput times pFactor onto the current months and fValue, so repeated
            // calls over several inputs build a weighted total; start from Reset if the old
            // contents should not count.
            fValue += pInput.fValue * pFactor;
            m_fValues[0] += pInput.m_fValues[0] * pFactor;
            m_fValues[1] += pInput.m_fValues[1] * pFactor;
            m_fValues[2] += pInput.m_fValues[2] * pFactor;
            m_fValues[3] += pInput.m_fValues[3] * pFactor;
            m_fValues[4] += pInput.m_fValues[4] * pFactor;
            m_fValues[5] += pInput.m_fValues[5] * pFactor;
            m_fValues[6] += pInput.m_fValues[6] * pFactor;
            m_fValues[7] += pInput.m_fValues[7] * pFactor;
            m_fValues[8] += pInput.m_fValues[8] * pFactor;
            m_fValues[9] += pInput.m_fValues[9] * pFactor;
            m_fValues[10] += pInput.m_fValues[10] * pFactor;
            m_fValues[11] += pInput.m_fValues[11] * pFactor;
        }
        /// <summary>
        /// multiplies all month with a monthly specific factor
        /// </summary>
        public void MultiplyWithMonthlyFactor(float[] pFactor)
        {
            // pFactor needs at least twelve entries or IndexOutOfRangeException is thrown partway,
            // after some months have already been scaled.
            m_fValues[0] = m_fValues[0] * pFactor[0];
            m_fValues[1] = m_fValues[1] * pFactor[1];
            m_fValues[2] = m_fValues[2] * pFactor[2];
            m_fValues[3] = m_fValues[3] * pFactor[3];
            m_fValues[4] = m_fValues[4] * pFactor[4];
            m_fValues[5] = m_fValues[5] * pFactor[5];
            m_fValues[6] = m_fValues[6] * pFactor[6];
            m_fValues[7] = m_fValues[7] * pFactor[7];
            m_fValues[8] = m_fValues[8] * pFactor[8];
            m_fValues[9] = m_fValues[9] * pFactor[9];
            m_fValues[10] = m_fValues[10] * pFactor[10];
            m_fValues[11] = m_fValues[11] * pFactor[11];
            // fValue is recomputed as the new month sum because month-specific factors cannot be
            // applied to the annual figure directly; a prior average in fValue is replaced by a
            // sum.
            this.AddUp();
        }
        #endregion
        #region Properties
        /// <summary>
        /// Gives direct access to the internal array, not a copy, so writes through it change this
        /// instance without updating fValue.
        /// </summary>
        public float[] fValues
        {
            get { return m_fValues; }
            // Any array, including null or one shorter than twelve, is accepted; the fixed-index
            // methods then throw NullReferenceException or IndexOutOfRangeException on it.
            set { this.m_fValues = value; }
        }
        /// <summary>
        /// The only member that guards the month range, so it is the form used when reading other
        /// instances in the import and divide methods.
        /// </summary>
        public float this[int index]
        {
            get
            {
                // An index outside 0 to 11 reads as 0 instead of throwing, e.g. index 12 returns
                // 0.
                if (index < 0 || index > 11)
                    return 0;
                return m_fValues[index];
            }
            set
            {
                // An out-of-range write is dropped silently; an in-range write updates the month
                // but not fValue.
                if (index < 0 || index > 11)
                    return;
                m_fValues[index] = value;
            }
        }
        #region individual properties by month name
        /// <summary>
        /// a property by individual month names. Data is handled in the array, so this value is not serialized explicitly
        /// </summary>
        [System.Xml.Serialization.XmlIgnore()]
        public float fJan
        {
            // Reads and writes slot 0 of the shared array; XmlIgnore keeps the XML serializer from
            // writing the month twice, since the data also goes out through fValues.
            get { return m_fValues[0]; }
            set { this.m_fValues[0] = value; }
        }
        /// <summary>
        /// Each of the following month properties maps to the next array slot in order, from 1 for
        /// February to 11 for December, with the same XmlIgnore reasoning.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore()]
        public float fFeb
        {
            get { return m_fValues[1]; }
            set { this.m_fValues[1] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fMar
        {
            get { return m_fValues[2]; }
            set { this.m_fValues[2] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fApr
        {
            get { return m_fValues[3]; }
            set { this.m_fValues[3] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fMay
        {
            get { return m_fValues[4]; }
            set { this.m_fValues[4] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fJun
        {
            get { return m_fValues[5]; }
            set { this.m_fValues[5] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fJul
        {
            get { return m_fValues[6]; }
            set { this.m_fValues[6] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fAug
        {
            get { return m_fValues[7]; }
            set { this.m_fValues[7] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fSep
        {
            get { return m_fValues[8]; }
            set { this.m_fValues[8] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fOct
        {
            get { return m_fValues[9]; }
            set { this.m_fValues[9] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fNov
        {
            get { return m_fValues[10]; }
            set { this.m_fValues[10] = value; }
        }
        [System.Xml.Serialization.XmlIgnore()]
        public float fDec
        {
            get { return m_fValues[11]; }
            set { this.m_fValues[11] = value; }
        }
        #endregion
        #endregion

        #region import / export
        /// <summary>
        /// imports all monthly values from another instance
        /// </summary>
        public void ImportP0MonthlyValue(P0MonthlyValue pMonthlyValue)
        {
            // Copies month values into this instance's existing array rather than taking the
            // source's array, so the two instances stay independent afterwards.
            m_fValues[0] = pMonthlyValue[0];
            m_fValues[1] = pMonthlyValue[1];
            m_fValues[2] = pMonthlyValue[2];
            m_fValues[3] = pMonthlyValue[3];
            m_fValues[4] = pMonthlyValue[4];
            m_fValues[5] = pMonthlyValue[5];
            m_fValues[6] = pMonthlyValue[6];
            m_fValues[7] = pMonthlyValue[7];
            m_fValues[8] = pMonthlyValue[8];
            m_fValues[9] = pMonthlyValue[9];
            m_fValues[10] = pMonthlyValue[10];
            m_fValues[11] = pMonthlyValue[11];
            // fValue is copied as stored rather than recomputed, so this instance ends up exactly
            // as consistent as the source was.
            fValue = pMonthlyValue.fValue;
        }
        /// <summary>
        /// imports all monthly values from another instance and adds them to the current values
        /// </summary>
        public void ImportAndAddP0MonthlyValue(P0MonthlyValue pMonthlyValue)
        {
            // Adds the source's months and fValue onto this instance; the source is unchanged.
            m_fValues[0] += pMonthlyValue[0];
            m_fValues[1] += pMonthlyValue[1];
            m_fValues[2] += pMonthlyValue[2];
            m_fValues[3] += pMonthlyValue[3];
            m_fValues[4] += pMonthlyValue[4];
            m_fValues[5] += pMonthlyValue[5];
            m_fValues[6] += pMonthlyValue[6];
            m_fValues[7] += pMonthlyValue[7];
            m_fValues[8] += pMonthlyValue[8];
            m_fValues[9] += pMonthlyValue[9];
            m_fValues[10] += pMonthlyValue[10];
            m_fValues[11] += pMonthlyValue[11];
            fValue += pMonthlyValue.fValue;
        }
        /// <summary>
        /// imports all monthly values from another instance and adds them to the current values weighted by pFactor
        /// </summary>
        public void ImportAndAddP0MonthlyValueWithFactor(P0MonthlyValue pMonthlyValue, float pFactor)
        {
            // The same weighted accumulation as MultiplyWithFactorAndAddUp, but reading the source
            // through its indexer; a factor of 1 matches ImportAndAddP0MonthlyValue.
            m_fValues[0] += pMonthlyValue[0] * pFactor;
            m_fValues[1] += pMonthlyValue[1] * pFactor;
            m_fValues[2] += pMonthlyValue[2] * pFactor;
            m_fValues[3] += pMonthlyValue[3] * pFactor;
            m_fValues[4] += pMonthlyValue[4] * pFactor;
            m_fValues[5] += pMonthlyValue[5] * pFactor;
            m_fValues[6] += pMonthlyValue[6] * pFactor;
            m_fValues[7] += pMonthlyValue[7] * pFactor;
            m_fValues[8] += pMonthlyValue[8] * pFactor;
            m_fValues[9] += pMonthlyValue[9] * pFactor;
            m_fValues[10] += pMonthlyValue[10] * pFactor;
            m_fValues[11] += pMonthlyValue[11] * pFactor;
            fValue += pMonthlyValue.fValue * pFactor;
        }
        /// <summary>
        /// imports the array. fValue is valid afterwards (by calling AddUp)
        /// </summary>
        public void ImportFloatArray(float[] pArray)
        {
            // Reads exactly the first twelve entries of pArray; extra entries are ignored and a
            // shorter array throws IndexOutOfRangeException after the earlier months are written.
            m_fValues[0] = pArray[0];
            m_fValues[1] = pArray[1];
            m_fValues[2] = pArray[2];
            m_fValues[3] = pArray[3];
            m_fValues[4] = pArray[4];
            m_fValues[5] = pArray[5];
            m_fValues[6] = pArray[6];
            m_fValues[7] = pArray[7];
            m_fValues[8] = pArray[8];
            m_fValues[9] = pArray[9];
            m_fValues[10] = pArray[10];
            m_fValues[11] = pArray[11];
            // Unlike the other import methods, fValue is recomputed here as the month sum because
            // a plain array carries no annual figure.
            AddUp();
        }
        /// <summary>
        /// values are set to pValue
        /// </summary>
        public void SetConstantValues(float pValue)
        {
            // fValue is left as it was, unlike Reset(float) and the constant constructor, so call
            // AddUp or set fValue when the annual figure must match.
            m_fValues[0] = pValue;
            m_fValues[1] = pValue;
            m_fValues[2] = pValue;
            m_fValues[3] = pValue;
            m_fValues[4] = pValue;
            m_fValues[5] = pValue;
            m_fValues[6] = pValue;
            m_fValues[7] = pValue;
            m_fValues[8] = pValue;
            m_fValues[9] = pValue;
            m_fValues[10] = pValue;
            m_fValues[11] = pValue;
        }
        #endregion
        #region serialization
        /// <summary>
        /// deserialization constructor
        /// </summary>
		protected P0MonthlyValue(SerializationInfo info, StreamingContext context)
			: base( info, context )
		{
			// The base constructor has already restored fValue, falling back to 0 if its key is
			// missing; the array comes back at whatever length was stored.
			this.m_fValues = (float[])info.GetValue( "m_fValues", typeof(Single[]));
		}
        /// <summary>
        /// deserialization constructor
        /// </summary>
        protected P0MonthlyValue(SerializationInfo info, StreamingContext context, Int16 version)
            : base(info, context)
        {
            // Restores the array from the same key as the two-argument constructor, so both
            // produce the same object state.
            this.m_fValues = (float[])info.GetValue("m_fValues", typeof(Single[]));
        }
        /// <summary>
        /// serialization method
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version key is written first, then the base class adds its own version and
            // fValue, and the array follows; the order of AddValue calls does not matter to the
            // reader, which looks entries up by name.
            info.AddValue("m_SerVersionP0MonthlyValue", m_SerVersionP0MonthlyValue);
            base.GetObjectData(info, context);
            // Stored under the key m_fValues, which must match the deserialization constructors
            // and is distinct from the base class's m_fValue key.
            info.AddValue("m_fValues", m_fValues);
        }
		#endregion
    }
}
