using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.LCA
{
    /// <summary>
    /// Per zone of the reference (notional) building: the QNG factors by which the final energy
    /// of each use was weighted for module B6 (ResultsEnEV09Zone.theResultsLCAPrimaryEnergyPerZoneNotionalBuilding).
    /// </summary>
    [Serializable()]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class ResultsLCAPrimaryEnergyPerZoneNotionalBuilding
    {
        private ResultsLCAPrimaryEnergyPerUse m_Heating = new ResultsLCAPrimaryEnergyPerUse();
        private ResultsLCAPrimaryEnergyPerUse m_Lighting = new ResultsLCAPrimaryEnergyPerUse();
        private ResultsLCAPrimaryEnergyPerUse m_Cooling = new ResultsLCAPrimaryEnergyPerUse();
        private ResultsLCAPrimaryEnergyPerUse m_Ventilation = new ResultsLCAPrimaryEnergyPerUse();

        public ResultsLCAPrimaryEnergyPerZoneNotionalBuilding()
        {
        }

        /// <summary>
        /// Sets every use back to the start state (factor 1, the energy taken unweighted).
        /// </summary>
        public void Reset()
        {
            m_Heating.Reset();
            m_Lighting.Reset();
            m_Cooling.Reset();
            m_Ventilation.Reset();
        }

        public ResultsLCAPrimaryEnergyPerUse Heating
        {
            get { return m_Heating; }
            set { m_Heating = value; }
        }
        public ResultsLCAPrimaryEnergyPerUse Lighting
        {
            get { return m_Lighting; }
            set { m_Lighting = value; }
        }
        public ResultsLCAPrimaryEnergyPerUse Cooling
        {
            get { return m_Cooling; }
            set { m_Cooling = value; }
        }
        public ResultsLCAPrimaryEnergyPerUse Ventilation
        {
            get { return m_Ventilation; }
            set { m_Ventilation = value; }
        }
    }

    /// <summary>
    /// One use of ResultsLCAPrimaryEnergyPerZoneNotionalBuilding.
    /// </summary>
    [Serializable()]
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class ResultsLCAPrimaryEnergyPerUse
    {
        /// <summary>
        /// Factor applied to the final energy of this use; 1 leaves it unweighted.
        /// </summary>
        private float m_fFactor = 1.0f;

        public ResultsLCAPrimaryEnergyPerUse()
        {
        }

        public void Reset()
        {
            m_fFactor = 1.0f;
        }

        public float fFactor
        {
            get { return m_fFactor; }
            set { m_fFactor = value; }
        }
    }
}
