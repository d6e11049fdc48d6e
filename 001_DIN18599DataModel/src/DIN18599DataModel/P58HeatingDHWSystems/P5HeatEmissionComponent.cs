using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Heating emission component of a heat water circuit (DIN V 18599-5): besides the link to its
    /// emission object and zone it holds its own operating data, the temperature rise of the
    /// heating fluid, the auxiliary power of the emission, the temperature differences of the
    /// emission (an input) and the heat left over from a ventilation heat pump (CheckForRVHeatPumps).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionComponent : P58EmissionComponent, ISerializable, ICloneable
    {
        private int m_SerVersionP5HeatEmissionComponent = 10702;

        protected P5OperatingData m_OperatingData = new P5OperatingData();
        protected float m_fTemperatureRise;
        protected P0MonthlyValue m_fQ_h_outg_remaining = new P0MonthlyValue();
        protected P0MonthlyValue m_fP_h_ce_aux = new P0MonthlyValue();
        protected P0MonthlyValue m_fP_h_aux = new P0MonthlyValue();
        protected P58ResultsEmission m_fDeltaTheta = new P58ResultsEmission();

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P5HeatEmissionComponent CloneThis()
        {
            return new P5HeatEmissionComponent(this);
        }

        #region Constructors

        public P5HeatEmissionComponent(P5HeatEmissionComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fTemperatureRise = pExistingObject.m_fTemperatureRise;
            if (pExistingObject.m_fQ_h_outg_remaining != null) m_fQ_h_outg_remaining = new P0MonthlyValue(pExistingObject.m_fQ_h_outg_remaining);
            if (pExistingObject.m_fDeltaTheta != null) m_fDeltaTheta = new P58ResultsEmission(pExistingObject.m_fDeltaTheta);
        }

        public P5HeatEmissionComponent()
        {
        }

        /// <summary>
        /// Created by the heat water circuits (NewEmissionHeatWater and the like), which then set the
        /// circuit type and the parent ID.
        /// </summary>
        internal P5HeatEmissionComponent(string pID, string pName, DIN18599Building pBuilding)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_Building = pBuilding;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the results and operating data of a previous calculation. The heat left over
        /// from a ventilation heat pump stays: the pre-calculation sets it for the following pass
        /// (P58Calculator.CheckForRVHeatPumps clears it before).
        /// </summary>
        public new void Reset()
        {
            base.Reset();
            m_OperatingData.Reset();
            m_fP_h_ce_aux.Reset();
            m_fP_h_aux.Reset();
            m_fTemperatureRise = 0.0f;
        }

        #endregion //Methods

        #region Properties

        public P5OperatingData OperatingData
        {
            get { return m_OperatingData; }
            set { m_OperatingData = value; }
        }

        /// <summary>Excess of the mean heating fluid temperature over 20 °C in K.</summary>
        public float fTemperatureRise
        {
            get { return m_fTemperatureRise; }
            set { m_fTemperatureRise = value; }
        }

        /// <summary>Monthly heat a ventilation heat pump could not deliver, left to this static emission.</summary>
        public P0MonthlyValue fQ_h_outg_remaining
        {
            get { return m_fQ_h_outg_remaining; }
            set { m_fQ_h_outg_remaining = value; }
        }

        /// <summary>Monthly auxiliary power of the emission in W.</summary>
        public P0MonthlyValue fP_h_ce_aux
        {
            get { return m_fP_h_ce_aux; }
            set { m_fP_h_ce_aux = value; }
        }

        /// <summary>Monthly auxiliary power of hall heating fans in W.</summary>
        public P0MonthlyValue fP_h_aux
        {
            get { return m_fP_h_aux; }
            set { m_fP_h_aux = value; }
        }

        /// <summary>Temperature differences of the emission (DIN V 18599-5, Table 6/7).</summary>
        public P58ResultsEmission fDeltaTheta
        {
            get { return m_fDeltaTheta; }
            set { m_fDeltaTheta = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P5HeatEmissionComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_fQ_h_outg_remaining = (P0MonthlyValue)info.GetValue("m_fQ_h_outg_remaining", typeof(P0MonthlyValue));
            m_fDeltaTheta = (P58ResultsEmission)info.GetValue("m_fDeltaTheta", typeof(P58ResultsEmission));
            m_OperatingData = new P5OperatingData();
            m_fP_h_ce_aux = new P0MonthlyValue();
            m_fP_h_aux = new P0MonthlyValue();
            m_SerVersionP5HeatEmissionComponent = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP5HeatEmissionComponent", m_SerVersionP5HeatEmissionComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_fQ_h_outg_remaining", m_fQ_h_outg_remaining);
            info.AddValue("m_fDeltaTheta", m_fDeltaTheta);
        }

        #endregion //Serialization
    }
}
