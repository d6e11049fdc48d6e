/*
 * Supplies DIN V 18599-3 method parameters read from a DataTablesAndStructures instance that
 * callers attach with SetDataTablesAndStructuresObject. Lookups of the mechanical-ventilation
 * temperature difference first map operating time onto the 12 h and 24 h tables, then map
 * set-point temperature or recovery rate onto table rows. Each method blends neighbouring rows
 * linearly, then blends the 12 h and 24 h results by the time ratio. Default air-conditioning
 * configurations are found by composing an ID string and scanning the configuration list. Missing
 * IDs and invalid combinations are reported through the event sink held in m_AdditionalInterfaces,
 * when one is present.
 */
using System.Linq;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Utilities;
using BeldeRen;

namespace DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning
{
    /// <summary>
    /// Providing parameters of method for calculating monthly heating/cooling requirements of HAC zone 
    /// according DIN V 18599-3.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P3MethodParameters : IP3MethodParameters
    {
        /// <summary>
        /// Source of every table and configuration list read here; the design-value properties
        /// tolerate it being null, but the lookup and configuration methods dereference it without
        /// a check.
        /// </summary>
        private DataTablesAndStructures theData;
        /// <summary>
        /// Only its theEvents member is used, and only after a null check, to raise warnings and
        /// errors.
        /// </summary>
        internal AdditionalInterfaces m_AdditionalInterfaces;

        public P3MethodParameters(AdditionalInterfaces pAdditionalInterfaces)
        {
            m_AdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Setzt die Klasse DataTableAndStructure
        /// </summary>
        /// <param name="pData">DataTablesAndStructures-Objekt</param>
        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            theData = pData;
        }

        /// <summary>
        /// Gets the design values for outdoor air flow for winter case.
        /// </summary>
        public DesignDimensionValuesAC DesignValuesOutdoorAirACWinter
        {
            get
            {
                // Without attached data, callers get a fresh default-constructed object rather
                // than null.
                if (theData == null)
                    return new DesignDimensionValuesAC();

                return theData.m_Part3_DesignValuesOutdoorAirACWinter;
            }
        }

        /// <summary>
        /// Gets the design values for outdoor air flow for summer case.
        /// </summary>
        public DesignDimensionValuesAC DesignValuesOutdoorAirACSummer
        {
            get
            {
                if (theData == null)
                    return new DesignDimensionValuesAC();

                return theData.m_Part3_DesignValuesOutdoorAirACSummer;
            }
        }

        /// <summary>
        /// Gets the design values of extract air flow for winter case.
        /// </summary>
        public DesignDimensionValuesAC[] DesignValuesExtractAirACWinter
        {
            get
            {
                // Unlike the single-value properties, the array properties return null when no
                // data is attached.
                if (theData == null)
                    return null;

                return theData.m_Part3_DesignValuesExtractAirACWinter;
            }
        }

        /// <summary>
        /// Gets the design values of extract air flow for summer case.
        /// </summary>
        public DesignDimensionValuesAC[] DesignValuesExtractAirACSummer
        {
            get
            {
                if (theData == null)
                    return null;

                return theData.m_Part3_DesignValuesExtractAirACSummer;
            }
        }

        /// <summary>
        /// Get temperature difference of mechanical ventilation theta_V_me in K.
        /// </summary>
        /// <param name="pSetPointTemperatureSupplyAir">Set point temperature of supply air in °C.</param>
        /// <param name="pOperatingTime">Operating time in hours.</param>
        /// <param name="pMonth">Number of month (from 1 to 12).</param>
        public float GetTheta_V_mechFromTable3(float pSetPointTemperatureSupplyAir, float pOperatingTime, short pMonth)
        {
            bool bInterpolateTime;
            short vTimeRandIndexCeiling;
            short vTimeRandIndexFloor;
            float vTimeRatio;
            // The time mapping yields either a single table (12 h or 24 h) or a blend of both;
            // only bInterpolateTime, the floor index and vTimeRatio are used below.
            this.IndexValue_t3(pOperatingTime, out bInterpolateTime,
                    out vTimeRandIndexCeiling, out vTimeRandIndexFloor,
                    out vTimeRatio);


            //** SetpointTemperatur
            bool bInterpolateTemperature;
            short vSetPtRandIndexCeiling;
            short vSetPtRandIndexFloor;
            float vSetPtRatio;
            // The set-point mapping selects row indices that are reused unchanged for both the 12
            // h and the 24 h tables.
            IndexValue_t3SetPoint(pSetPointTemperatureSupplyAir, out bInterpolateTemperature,
                    out vSetPtRandIndexCeiling, out vSetPtRandIndexFloor,
                    out vSetPtRatio);

            float vTmp = 0;
            // Example: 18 h operating time gives vTimeRatio 0.5, so the result is midway between
            // the 12 h and 24 h values at the same set point and month.
            if (bInterpolateTime)
            {
                float vTmpfloor =  Interpolate_t3(theData.m_Part3_theta_V_mech_m_HeatingOnly_12hd, bInterpolateTemperature, vSetPtRandIndexCeiling, vSetPtRandIndexFloor, vSetPtRatio, pMonth);
                float vTmpceiling = Interpolate_t3(theData.m_Part3_theta_V_mech_m_HeatingOnly_24hd, bInterpolateTemperature, vSetPtRandIndexCeiling, vSetPtRandIndexFloor, vSetPtRatio, pMonth);
                vTmp = vTmpfloor + (vTmpceiling - vTmpfloor) * vTimeRatio;//interpolate the time first

            }
            else if (vTimeRandIndexFloor == 0)
            {
                // Floor index 0 without interpolation means an operating time up to about 12 h, so
                // only the 12 h table is read.
                vTmp = Interpolate_t3(theData.m_Part3_theta_V_mech_m_HeatingOnly_12hd, bInterpolateTemperature, vSetPtRandIndexCeiling, vSetPtRandIndexFloor, vSetPtRatio, pMonth);
            }
            else
            {
                // Reached when the operating time matches 24 h, so only the 24 h table is read.
                vTmp = Interpolate_t3(theData.m_Part3_theta_V_mech_m_HeatingOnly_24hd, bInterpolateTemperature, vSetPtRandIndexCeiling, vSetPtRandIndexFloor, vSetPtRatio, pMonth);
            }
            return vTmp;
        }

        /// <summary>
        /// Maps operating time onto table index 0 (12 h) or 1 (24 h). A value strictly between them
        /// sets interpolation with ratio (t − 12) / 12; for example, 15 h gives 0.25. A value above
        /// 24 that CompareFloats3 does not match as 24 also takes the interpolation branch, giving
        /// a ratio above 1.
        /// </summary>
        private void IndexValue_t3(float pValue, out bool bInterpolateTime, out short vTimeRandIndexCeiling, out short vTimeRandIndexFloor, out float vTimeRatio)
        {
            bInterpolateTime = false;
            vTimeRandIndexCeiling = 0;
            vTimeRandIndexFloor = 0;
            vTimeRatio = 0;

            // Values below 12.001 count as exactly 12 h, so 12.0005 reads the 12 h table
            // unblended.
            if (pValue < 12.001)//handle boundary cases as belong to the next group
            {
                bInterpolateTime = false;
                vTimeRandIndexCeiling = 0;
                vTimeRandIndexFloor = 0;
                vTimeRatio = 0;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 24))
            {
                bInterpolateTime = false;
                vTimeRandIndexCeiling = 1;
                vTimeRandIndexFloor = 1;
                vTimeRatio = 0;
                return;
            }
            else
            {
                bInterpolateTime = true;
                vTimeRandIndexCeiling = 0;
                vTimeRandIndexFloor = 1;
                vTimeRatio = (pValue - 12) / 12;
            }
        }

        /// <summary>
        /// Maps a supply-air set point onto rows 0 to 4, which correspond to 14, 16, 18, 20 and 22
        /// °C, 2 K apart. Between two rows, the ratio is the distance above the lower row divided
        /// by 2. The output named Ceiling is always the lower row and Floor is the upper row.
        /// Example: 17 °C gives rows 1 and 2 with ratio 0.5. Values at or below about 14 clamp to
        /// row 0, and values from 21.9999 up clamp to row 4.
        /// </summary>
        private void IndexValue_t3SetPoint(float pValue, out bool vInterpolateTemperature, out short vSetPtRandIndexCeiling, out short vSetPtRandIndexFloor, out float vSetPtRatio)
        {
            vInterpolateTemperature = false;
            vSetPtRandIndexCeiling = 0;
            vSetPtRandIndexFloor = 0;
            vSetPtRatio = 0;

            // 14.005 reads row 0 directly, while 14.02 interpolates toward row 1 with ratio 0.01.
            if (pValue < 14.01)//handle boundary cases as belong to the next group
            {
                return;
            }
            else if (pValue < 15.9999)
            {
                vInterpolateTemperature = true;
                vSetPtRandIndexCeiling = 0;
                vSetPtRandIndexFloor = 1;
                vSetPtRatio = (pValue - 14) / 2;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 16))
            {
                vSetPtRandIndexCeiling = 1;
                vSetPtRandIndexFloor = 1;
                return;
            }
            else if (pValue < 17.9999)
            {
                vInterpolateTemperature = true;
                vSetPtRandIndexCeiling = 1;
                vSetPtRandIndexFloor = 2;
                vSetPtRatio = (pValue - 16) / 2;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 18))
            {
                vSetPtRandIndexCeiling = 2;
                vSetPtRandIndexFloor = 2;
                return;
            }
            else if (pValue < 19.9999)
            {
                vInterpolateTemperature = true;
                vSetPtRandIndexCeiling = 2;
                vSetPtRandIndexFloor = 3;
                vSetPtRatio = (pValue - 18) / 2;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 20))
            {
                vSetPtRandIndexCeiling = 3;
                vSetPtRandIndexFloor = 3;
                return;
            }
            else if (pValue < 21.9999)
            {
                vInterpolateTemperature = true;
                vSetPtRandIndexCeiling = 3;
                vSetPtRandIndexFloor = 4;
                vSetPtRatio = (pValue - 20) / 2;
                return;
            }
            else
            {
                vSetPtRandIndexCeiling = 4;
                vSetPtRandIndexFloor = 4;
            }

        }

        /// <summary>
        /// Maps a heat-recovery rate onto rows 0 to 3, which correspond to 0, 0.45, 0.6 and 0.75.
        /// Between rows, the ratio is the offset from the lower row divided by the row spacing.
        /// Example: 0.5 gives rows 1 and 2 with ratio (0.5 − 0.45) / 0.15 ≈ 0.333. As with the set
        /// point, Ceiling holds the lower row, and rates from 0.7499 upward clamp to row 3.
        /// </summary>
        private void IndexValue_t4(float pValue, out bool vInterpolateEfficiency, out short vRecoveryRndIndexCeiling, out short vrecoveryRndIndexFloor, out float vEfficiencyRatio)
        {
            vInterpolateEfficiency = false;
            vRecoveryRndIndexCeiling = 0;
            vrecoveryRndIndexFloor = 0;
            vEfficiencyRatio = 0;

            if (Utilities.CompareFloats3(pValue, 0))
            {
                return;
            }
            else if (pValue < 0.4499)
            {
                vInterpolateEfficiency = true;
                vRecoveryRndIndexCeiling = 0;
                vrecoveryRndIndexFloor = 1;
                // The first interval starts at 0, so the ratio is the rate itself over the 0.45
                // spacing; for example, 0.225 gives 0.5.
                vEfficiencyRatio = pValue / 0.45F;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 0.45F))
            {
                vRecoveryRndIndexCeiling = 1;
                vrecoveryRndIndexFloor = 1;
                return;
            }
            else if (pValue < 0.5999)
            {
                vInterpolateEfficiency = true;
                vRecoveryRndIndexCeiling = 1;
                vrecoveryRndIndexFloor = 2;
                vEfficiencyRatio = (pValue - 0.45F) / 0.15F;
                return;
            }
            else if (Utilities.CompareFloats3(pValue, 0.6F))
            {
                vRecoveryRndIndexCeiling = 2;
                vrecoveryRndIndexFloor = 2;
                return;
            }
            else if (pValue < 0.7499)
            {
                vInterpolateEfficiency = true;
                vRecoveryRndIndexCeiling = 2;
                vrecoveryRndIndexFloor = 3;
                vEfficiencyRatio = (pValue - 0.6F) / 0.15F;
                return;
            }
            else
            {
                vRecoveryRndIndexCeiling = 3;
                vrecoveryRndIndexFloor = 3;
            }

        }

        /// <summary>
        /// Returns the 12 monthly values of the lower row, blended element-wise toward the upper
        /// row by the ratio when interpolation is set. Both rows must hold at least 12 entries. The
        /// blend is written into the array that GetRowFromArray returned.
        /// </summary>
        private float[] Interpolate_t4(float[][] pTable, bool vInterpolateEfficiency, short pRecoveryRndIndexCeiling, short pRecoveryRndIndexFloor, float pEfficiencyRatio)
        {
            float[] vTmp = Utilities.GetRowFromArray(pTable, pRecoveryRndIndexCeiling);
            if (vInterpolateEfficiency)
            {
                float[] vTmpHeatGain = Utilities.GetRowFromArray(pTable, pRecoveryRndIndexFloor);
                for (short i = 0; i < 12; i++)
                {
                    vTmp[i] = vTmp[i] + (vTmpHeatGain[i] - vTmp[i]) * pEfficiencyRatio;
                }
            }
            return vTmp;
        }

        /// <summary>
        /// Reads one cell at the given month column from the first row index, then blends toward
        /// the second row. The parameter labelled Floor receives the caller's Ceiling variable,
        /// which is the lower row, so the blend runs from the lower to the upper set-point row.
        /// </summary>
        private float Interpolate_t3(float[][] pTable, bool vInterpolateRndSetpoint, short pSetPtRandIndexFloor, short pSetPtRandIndexCeiling, float pSetPtRatio, short pMonth)
        {
            float vTmp = Utilities.GetCellFromArray(pTable, pSetPtRandIndexFloor, pMonth);
            if (vInterpolateRndSetpoint)
            {
                float vTemp = Utilities.GetCellFromArray(pTable, pSetPtRandIndexCeiling, pMonth);
                vTmp = vTmp + (vTemp - vTmp) * pSetPtRatio;
            }
            return vTmp;
        }

        /// <summary>
        /// Get temperature difference of mechanical ventilation theta_V_me in K.
        /// </summary>
        /// <param name="pRecoveryRateAbs">Recovery rate [0..1].</param>
        /// <param name="pOperatingTime">Operating time in hours.</param>
        public float[] GetTheta_V_mechFromTable4(float pRecoveryRateAbs, float pOperatingTime)
        {
            bool bInterpolateTime;
            short vTimeRandIndexCeiling;
            short vTimeRandIndexFloor;
            float vTimeRatio;
            this.IndexValue_t3(pOperatingTime, out bInterpolateTime,
                    out vTimeRandIndexCeiling, out vTimeRandIndexFloor,
                    out vTimeRatio);

            bool bInterpolateRecoveryRate;
            short vrecoveryRndIndexCeiling;
            short vrecoveryRndIndexFloor;
            float vRecoveryRatio;
            this.IndexValue_t4(pRecoveryRateAbs, out bInterpolateRecoveryRate, out vrecoveryRndIndexCeiling, out vrecoveryRndIndexFloor, out vRecoveryRatio);

            // This array is only filled in the interpolating branch; the other branches replace it
            // with the array returned by Interpolate_t4.
            float[] vTmp = new float[12];
            if (bInterpolateTime)
            {
                float[] vTmpfloor = Interpolate_t4(theData.m_Part3_theta_V_mech_m_NoHeatingCooling_12hd, bInterpolateRecoveryRate, vrecoveryRndIndexCeiling, vrecoveryRndIndexFloor, vRecoveryRatio);
                float[] vTmpceiling = Interpolate_t4(theData.m_Part3_theta_V_mech_m_NoHeatingCooling_24hd, bInterpolateRecoveryRate, vrecoveryRndIndexCeiling, vrecoveryRndIndexFloor, vRecoveryRatio);
                for (short i = 0; i < 12; i++)
                {
                    // Each month is blended separately, for example 12 h value 2.0 and 24 h value
                    // 3.0 at vTimeRatio 0.5 give 2.5.
                    vTmp[i] = vTmpfloor[i] + (vTmpceiling[i] - vTmpfloor[i]) * vTimeRatio;//interpolate the time first
                }
            }
            else if (vTimeRandIndexFloor == 0)
            {
                vTmp = Interpolate_t4(theData.m_Part3_theta_V_mech_m_NoHeatingCooling_12hd, bInterpolateRecoveryRate, vrecoveryRndIndexCeiling, vrecoveryRndIndexFloor, vRecoveryRatio);
            }
            else
            {
                vTmp = Interpolate_t4(theData.m_Part3_theta_V_mech_m_NoHeatingCooling_24hd, bInterpolateRecoveryRate, vrecoveryRndIndexCeiling, vrecoveryRndIndexFloor, vRecoveryRatio);
            }
            return vTmp;
        }

        

        /// <summary>
        /// Normalises the flags before building the lookup ID. A humidification requirement of 0
        /// forces the humidification system to 0. A heat-recovery flag of 0 forces the rate to 0,
        /// and a preset rate of 0 forces the heat-recovery flag to 0. Example: requirement 0,
        /// system 3, recovery 1, rate 0 gives "v_0_0_0_0". Returns null when no configuration
        /// carries the ID.
        /// </summary>
        public P3ACDefaultConfiguration GetDefaultConfiguration(string pBuildingID,string pZoneName, string pZoneID, short pHumidificationRequirement, short pHumidificationSystem, short pHeatRecovery, short pPresetHeatRecoveryRate)
        {
            short tmpHumidificationSystem = pHumidificationSystem;
            if (pHumidificationRequirement == 0)
                tmpHumidificationSystem = (short)0;

            short tmpHeatRecoveryRate = pPresetHeatRecoveryRate;
            if (pHeatRecovery == 0)
                tmpHeatRecoveryRate = 0;

            short tmpHeatRecovery = pHeatRecovery;
            if (pPresetHeatRecoveryRate == 0)
                tmpHeatRecovery = 0;

            // The error for requirement 0 combined with heat recovery 2 does not stop the lookup;
            // the ID is still built and searched.
            if (pHumidificationRequirement == 0 && pHeatRecovery ==2 && m_AdditionalInterfaces.theEvents != null)
            {
                m_AdditionalInterfaces.theEvents.TriggerError(pBuildingID, pZoneID, pZoneName, 40, "MethodParameters_Error_0006", true);
            }

            // The requirement is used as passed in, while the other three parts use the normalised
            // values; for example, requirement 1, system 2, recovery 1, rate 3 gives "v_1_2_1_3".
            string ID = "v_" + pHumidificationRequirement.ToString() + "_" + tmpHumidificationSystem.ToString() + "_" + tmpHeatRecovery.ToString() + "_" + tmpHeatRecoveryRate.ToString();

            return getConfigurationByID(ID);
        }

        /// <summary>
        /// Linear scan that returns the first entry whose strID equals the ID exactly (ordinal
        /// string equality), or null when none matches.
        /// </summary>
        private P3ACDefaultConfiguration getConfigurationByID(string pID)
        {
            foreach (P3ACDefaultConfiguration data in theData.m_Part3_ACDefaultSystems)
            {
                if (data.strID == pID)
                    return data;
            }
            return null;
        }

        /// <summary>
        /// Same scan as getConfigurationByID, reporting only whether a match exists.
        /// </summary>
        private bool existsConfigurationByID(string pID)
        {
            foreach (P3ACDefaultConfiguration data in theData.m_Part3_ACDefaultSystems)
            {
                if (data.strID == pID)
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Unlike GetDefaultConfiguration, the zone ID comes before the zone name in the
        /// parameters. An unknown ID raises warning 26 or error 27, depending on the flag, with the
        /// ID appended, and returns null. A known ID is found by a second scan of the list.
        /// </summary>
        public P3ACDefaultConfiguration GetDefaultConfigurationByID(string pBuildingID,string pZoneID, string pZoneName, string pConfigurationID, bool pTriggerWarningInsteadOfError)
        {       
            if (existsConfigurationByID(pConfigurationID) == false)
            {
                if (pTriggerWarningInsteadOfError == true)
                {
                    if (m_AdditionalInterfaces.theEvents != null)
                        m_AdditionalInterfaces.theEvents.TriggerWarning(pBuildingID, pZoneID, pZoneName, 26, "P3_Calculator_Warning_0005", "ID: " + pConfigurationID);
                }
                else
                {
                    if (m_AdditionalInterfaces.theEvents != null)
                        m_AdditionalInterfaces.theEvents.TriggerError(pBuildingID, pZoneID, pZoneName, 27, "P3_Calculator_Error_0002", "ID: " + pConfigurationID, true);
                }
                return null;
            }
            return getConfigurationByID(pConfigurationID);
        }
    }
}
