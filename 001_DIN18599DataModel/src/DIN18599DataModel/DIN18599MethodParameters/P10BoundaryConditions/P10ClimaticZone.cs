/*
 * Holds the climate data of a location, plus a small holder for design outside temperatures, and
 * both can be copied and binary-serialized. Irradiance is stored in jagged arrays indexed by
 * orientation, then incline class, then month for the monthly table. The lookups map any
 * horizontal orientation or zero incline onto the one horizontal entry, and the degree overload
 * interpolates between two class lookups. The copy constructor deep-copies every table and
 * condition, while the array properties hand out the stored arrays themselves. Serialization
 * writes a version number, the base class data and then each field under its field name, and the
 * protected constructor reads them back by the same keys.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// Design outside condition of a climate for the dimensioning of heating or cooling.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10DimensioningCondition : ICloneable
    {
        /// <summary>design outside temperature [°C]</summary>
        private float m_ftheta_e;

        public P10DimensioningCondition()
        {
        }

        public P10DimensioningCondition(float ptheta_e)
        {
            m_ftheta_e = ptheta_e;
        }

        /// <summary>
        /// A null source leaves the temperature at 0 instead of throwing, so copying a missing
        /// condition yields a default one.
        /// </summary>
        public P10DimensioningCondition(P10DimensioningCondition pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_ftheta_e = pExistingObject.m_ftheta_e;
        }

        public object Clone()
        {
            return new P10DimensioningCondition(this);
        }

        public float ftheta_e { get { return m_ftheta_e; } set { m_ftheta_e = value; } }
    }

    /// <summary>
    /// Climate of a location (DIN V 18599-10): monthly outside temperatures, wind speeds and PV
    /// operating hours, the monthly mean irradiance and the maximum irradiance of July and
    /// September per orientation (P0Enums.Orientations) and incline class (P0Enums.Inclines: 0°,
    /// 30°, 45°, 60°, 90°), and the design conditions for heating and cooling. The standard
    /// climates are kept in the data tables (m_Part10_ClimaticZones).
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10ClimaticZone : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>incline of the incline classes [°]</summary>
        private static readonly float[] s_InclineDegrees = { 0f, 30f, 45f, 60f, 90f };

        /// <summary>
        /// Copy hook of P0BaseClass; Clone and CloneThis also go through the copy constructor, so
        /// all three give the same deep copy.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P10ClimaticZone(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P10ClimaticZone CloneThis()
        {
            return new P10ClimaticZone(this);
        }

        /// <summary>
        /// GetObjectData writes this under its own key ahead of the base data and fields, and the
        /// deserializing constructor reads it first.
        /// </summary>
        private int m_SerVersionP10ClimaticZone = 10702;

        private P0MonthlyValue m_OutsideTemperatures = new P0MonthlyValue();
        private P0MonthlyValue m_WindSpeed = new P0MonthlyValue();
        private P0MonthlyValue m_ft_d_PV = new P0MonthlyValue();
        /// <summary>monthly mean irradiance [W/m²] per orientation, incline class and month</summary>
        private float[][][] m_Radiation = new float[0][][];
        /// <summary>maximum irradiance of July [W/m²] per orientation and incline class</summary>
        private float[][] m_MaxRadiationJuly = new float[0][];
        /// <summary>maximum irradiance of September [W/m²] per orientation and incline class</summary>
        private float[][] m_MaxRadiationSeptember = new float[0][];
        /// <summary>
        /// The three conditions start as default objects, so a climate built by the parameterless
        /// or ID constructors has no null conditions.
        /// </summary>
        private P10DimensioningCondition m_Dimensioning_Heating = new P10DimensioningCondition();
        private P10DimensioningCondition m_Dimensioning_Cooling_July = new P10DimensioningCondition();
        private P10DimensioningCondition m_Dimensioning_Cooling_September = new P10DimensioningCondition();

        /// <summary>
        /// The base part is copied before the null check. The monthly values and conditions are
        /// rebuilt through their copy constructors and every array row is cloned, so editing the
        /// copy leaves the source untouched.
        /// </summary>
        public P10ClimaticZone(P10ClimaticZone pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_OutsideTemperatures = new P0MonthlyValue(pExistingObject.m_OutsideTemperatures);
            m_WindSpeed = new P0MonthlyValue(pExistingObject.m_WindSpeed);
            m_ft_d_PV = new P0MonthlyValue(pExistingObject.m_ft_d_PV);
            // The radiation table is copied in two stages: a new outer array per orientation, then
            // CopyTable clones the month row of each incline class.
            m_Radiation = new float[pExistingObject.m_Radiation.Length][][];
            for (int o = 0; o < m_Radiation.Length; o++)
                m_Radiation[o] = CopyTable(pExistingObject.m_Radiation[o]);
            m_MaxRadiationJuly = CopyTable(pExistingObject.m_MaxRadiationJuly);
            m_MaxRadiationSeptember = CopyTable(pExistingObject.m_MaxRadiationSeptember);
            m_Dimensioning_Heating = new P10DimensioningCondition(pExistingObject.m_Dimensioning_Heating);
            m_Dimensioning_Cooling_July = new P10DimensioningCondition(pExistingObject.m_Dimensioning_Cooling_July);
            m_Dimensioning_Cooling_September = new P10DimensioningCondition(pExistingObject.m_Dimensioning_Cooling_September);
        }

        public P10ClimaticZone() : base()
        {
        }

        public P10ClimaticZone(string pID, string pName) : base(pID, pName)
        {
        }

        /// <summary>
        /// Returns null for a null table and keeps null rows as null; every other row is cloned, so
        /// the copy shares no row array with the source.
        /// </summary>
        private static float[][] CopyTable(float[][] pTable)
        {
            if (pTable == null)
                return null;
            float[][] lCopy = new float[pTable.Length][];
            for (int i = 0; i < pTable.Length; i++)
                lCopy[i] = pTable[i] == null ? null : (float[])pTable[i].Clone();
            return lCopy;
        }

        #region radiation
        /// <summary>
        /// Monthly mean irradiance [W/m²] on a surface of the given orientation and incline class.
        /// A horizontal surface has the same irradiance whatever orientation is given.
        /// </summary>
        public float[] GetRadiation(short pOrientation, short pIncline)
        {
            // Any horizontal orientation or incline class 0 is redirected to the single horizontal
            // entry, so only that cell needs horizontal data. A clone is returned so callers
            // cannot change the stored months.
            if (pOrientation == (short)DIN18599Enumerations.P0Enums.Orientations.Horizontal || pIncline == (short)DIN18599Enumerations.P0Enums.Inclines.Incline_0)
                return (float[])m_Radiation[(short)DIN18599Enumerations.P0Enums.Orientations.Horizontal][(short)DIN18599Enumerations.P0Enums.Inclines.Incline_0].Clone();
            return (float[])m_Radiation[pOrientation][pIncline].Clone();
        }

        /// <summary>
        /// Monthly mean irradiance [W/m²] on a surface of the given orientation and incline in
        /// degrees, interpolated linearly between the incline classes. Example: 40° lies 2/3 of the
        /// way from 30° to 45°.
        /// </summary>
        public float[] GetRadiation(short pOrientation, float pInclineDegrees)
        {
            // Inclines outside 0..90° are clamped, so -10° reads as 0° and 120° as 90°. An integer
            // constant argument binds to the short overload as an incline class, so degrees must
            // be passed as float, for example 40f.
            float fIncline = Math.Max(0f, Math.Min(90f, pInclineDegrees));
            // The search starts at class 1 and stops at the last class, so a lower class always
            // exists. For 40°, 30° is passed and the search stops at 45° (iUpper = 2). 0° stops at
            // once at 30°, and 90° ends at the last class (iUpper = 4).
            int iUpper = 1;
            while (iUpper < s_InclineDegrees.Length - 1 && s_InclineDegrees[iUpper] < fIncline)
                iUpper++;
            int iLower = iUpper - 1;
            // This is the share of the way from the lower to the upper class. 40° gives (40 - 30)
            // / (45 - 30) ≈ 0.667, 0° gives 0, and 30° gives 1, so an incline that equals a class
            // returns that class's row.
            float fShare = (fIncline - s_InclineDegrees[iLower]) / (s_InclineDegrees[iUpper] - s_InclineDegrees[iLower]);
            // The casts to short select the class overload instead of this one. An interval
            // starting at 0° therefore takes the horizontal row as its lower end, whatever the
            // orientation.
            float[] lLower = GetRadiation(pOrientation, (short)iLower);
            float[] lUpper = GetRadiation(pOrientation, (short)iUpper);
            float[] lResult = new float[lLower.Length];
            // The result length follows the lower row, so the upper row must hold at least as many
            // months.
            for (int i = 0; i < lResult.Length; i++)
                lResult[i] = lLower[i] + fShare * (lUpper[i] - lLower[i]);
            return lResult;
        }

        /// <summary>maximum irradiance of July [W/m²] for the orientation and incline class</summary>
        public float GetMaxRadiationJuly(short pOrientation, short pIncline)
        {
            return GetFromTable(m_MaxRadiationJuly, pOrientation, pIncline);
        }

        /// <summary>maximum irradiance of September [W/m²] for the orientation and incline class</summary>
        public float GetMaxRadiationSeptember(short pOrientation, short pIncline)
        {
            return GetFromTable(m_MaxRadiationSeptember, pOrientation, pIncline);
        }

        /// <summary>
        /// This applies the same horizontal redirection as GetRadiation to the single-value tables
        /// of maximum irradiance.
        /// </summary>
        private float GetFromTable(float[][] pTable, short pOrientation, short pIncline)
        {
            if (pOrientation == (short)DIN18599Enumerations.P0Enums.Orientations.Horizontal || pIncline == (short)DIN18599Enumerations.P0Enums.Inclines.Incline_0)
                return pTable[(short)DIN18599Enumerations.P0Enums.Orientations.Horizontal][(short)DIN18599Enumerations.P0Enums.Inclines.Incline_0];
            return pTable[pOrientation][pIncline];
        }
        #endregion

        #region properties
        /// <summary>monthly mean outside temperature [°C]</summary>
        public P0MonthlyValue OutsideTemperatures { get { return m_OutsideTemperatures; } set { m_OutsideTemperatures = value; } }
        /// <summary>monthly mean wind speed [m/s]</summary>
        public P0MonthlyValue WindSpeed { get { return m_WindSpeed; } set { m_WindSpeed = value; } }
        /// <summary>monthly operating hours of PV per day [h/d]</summary>
        public P0MonthlyValue ft_d_PV { get { return m_ft_d_PV; } set { m_ft_d_PV = value; } }
        /// <summary>
        /// Unlike GetRadiation, these getters return the stored arrays themselves. Changes made
        /// through them alter this climate and every object holding the same arrays.
        /// </summary>
        [ComVisible(false)]
        public float[][][] Radiation { get { return m_Radiation; } set { m_Radiation = value; } }
        [ComVisible(false)]
        public float[][] MaxRadiationJuly { get { return m_MaxRadiationJuly; } set { m_MaxRadiationJuly = value; } }
        [ComVisible(false)]
        public float[][] MaxRadiationSeptember { get { return m_MaxRadiationSeptember; } set { m_MaxRadiationSeptember = value; } }
        public P10DimensioningCondition Dimensioning_Heating { get { return m_Dimensioning_Heating; } set { m_Dimensioning_Heating = value; } }
        public P10DimensioningCondition Dimensioning_Cooling_July { get { return m_Dimensioning_Cooling_July; } set { m_Dimensioning_Cooling_July = value; } }
        public P10DimensioningCondition Dimensioning_Cooling_September { get { return m_Dimensioning_Cooling_September; } set { m_Dimensioning_Cooling_September = value; } }
        #endregion

        #region serialization
        /// <summary>
        /// Every value is read by the key GetObjectData wrote it under, so renaming a key on either
        /// side breaks reading stored data.
        /// </summary>
        protected P10ClimaticZone(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP10ClimaticZone");
            m_OutsideTemperatures = (P0MonthlyValue)info.GetValue("m_OutsideTemperatures", typeof(P0MonthlyValue));
            m_WindSpeed = (P0MonthlyValue)info.GetValue("m_WindSpeed", typeof(P0MonthlyValue));
            m_ft_d_PV = (P0MonthlyValue)info.GetValue("m_ft_d_PV", typeof(P0MonthlyValue));
            m_Radiation = (float[][][])info.GetValue("m_Radiation", typeof(float[][][]));
            m_MaxRadiationJuly = (float[][])info.GetValue("m_MaxRadiationJuly", typeof(float[][]));
            m_MaxRadiationSeptember = (float[][])info.GetValue("m_MaxRadiationSeptember", typeof(float[][]));
            m_Dimensioning_Heating = (P10DimensioningCondition)info.GetValue("m_Dimensioning_Heating", typeof(P10DimensioningCondition));
            m_Dimensioning_Cooling_July = (P10DimensioningCondition)info.GetValue("m_Dimensioning_Cooling_July", typeof(P10DimensioningCondition));
            m_Dimensioning_Cooling_September = (P10DimensioningCondition)info.GetValue("m_Dimensioning_Cooling_September", typeof(P10DimensioningCondition));
        }

        /// <summary>
        /// The version goes in before the base class data, then each field is written with its
        /// field name as the key that the deserializing constructor expects.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP10ClimaticZone", m_SerVersionP10ClimaticZone);
            base.GetObjectData(info, context);
            info.AddValue("m_OutsideTemperatures", m_OutsideTemperatures);
            info.AddValue("m_WindSpeed", m_WindSpeed);
            info.AddValue("m_ft_d_PV", m_ft_d_PV);
            info.AddValue("m_Radiation", m_Radiation);
            info.AddValue("m_MaxRadiationJuly", m_MaxRadiationJuly);
            info.AddValue("m_MaxRadiationSeptember", m_MaxRadiationSeptember);
            info.AddValue("m_Dimensioning_Heating", m_Dimensioning_Heating);
            info.AddValue("m_Dimensioning_Cooling_July", m_Dimensioning_Cooling_July);
            info.AddValue("m_Dimensioning_Cooling_September", m_Dimensioning_Cooling_September);
        }
        #endregion
    }
}
