using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions
{
    /// <summary>
    /// Climate data of a heat pump that is calculated with its own weather data instead of the
    /// climate of the building (DIN V 18599-5, appendix B): the temperature classes, the hourly
    /// temperatures of the test reference year and, per month and temperature (class), the hours
    /// and Kelvin hours. MethodParameters.SetHeatPumpClimateDataObject swaps these tables in.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P10ClimaticZoneHeatPumpData : ICloneable
    {
        private float[] m_Temperatures = new float[0];
        private float[] m_HourlyTemperatures = new float[0];
        private float[][] m_HoursPerMonthAndTemperature = new float[0][];
        private float[][] m_HoursPerMonthAndTemperatureClass = new float[0][];
        private float[][] m_KelvinHoursPerMonthAndTemperatureClass = new float[0][];

        public P10ClimaticZoneHeatPumpData()
        {
        }

        public P10ClimaticZoneHeatPumpData(P10ClimaticZoneHeatPumpData pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_Temperatures = (float[])pExistingObject.m_Temperatures.Clone();
            m_HourlyTemperatures = (float[])pExistingObject.m_HourlyTemperatures.Clone();
            m_HoursPerMonthAndTemperature = CopyTable(pExistingObject.m_HoursPerMonthAndTemperature);
            m_HoursPerMonthAndTemperatureClass = CopyTable(pExistingObject.m_HoursPerMonthAndTemperatureClass);
            m_KelvinHoursPerMonthAndTemperatureClass = CopyTable(pExistingObject.m_KelvinHoursPerMonthAndTemperatureClass);
        }

        public object Clone()
        {
            return new P10ClimaticZoneHeatPumpData(this);
        }

        private static float[][] CopyTable(float[][] pTable)
        {
            float[][] lCopy = new float[pTable.Length][];
            for (int i = 0; i < pTable.Length; i++)
                lCopy[i] = pTable[i] == null ? null : (float[])pTable[i].Clone();
            return lCopy;
        }

        /// <summary>temperatures of the 1 K steps [°C]</summary>
        [ComVisible(false)]
        public float[] Temperatures { get { return m_Temperatures; } set { m_Temperatures = value; } }
        /// <summary>8760 hourly outside temperatures [°C]</summary>
        [ComVisible(false)]
        public float[] HourlyTemperatures { get { return m_HourlyTemperatures; } set { m_HourlyTemperatures = value; } }
        /// <summary>hours per month and 1 K temperature step</summary>
        [ComVisible(false)]
        public float[][] HoursPerMonthAndTemperature { get { return m_HoursPerMonthAndTemperature; } set { m_HoursPerMonthAndTemperature = value; } }
        /// <summary>hours per month and temperature class</summary>
        [ComVisible(false)]
        public float[][] HoursPerMonthAndTemperatureClass { get { return m_HoursPerMonthAndTemperatureClass; } set { m_HoursPerMonthAndTemperatureClass = value; } }
        /// <summary>Kelvin hours per month and temperature class</summary>
        [ComVisible(false)]
        public float[][] KelvinHoursPerMonthAndTemperatureClass { get { return m_KelvinHoursPerMonthAndTemperatureClass; } set { m_KelvinHoursPerMonthAndTemperatureClass = value; } }
    }
}
