using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Heat pump data after DIN EN 14825: the test points of the high temperature row (nTn, 55 °C)
    /// and of the medium temperature row (mTn, 35 °C), found by their letter, and the operating
    /// limit of the flow temperature.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPumpData14825 : ISerializable, ICloneable
    {
        private int m_SerVersionP58HeatGeneratorHeatPumpData14825 = 10702;

        private List<P58HeatGeneratorHeatPumpDataPoint14825> m_lstPoints_nTn = new List<P58HeatGeneratorHeatPumpDataPoint14825>();
        private List<P58HeatGeneratorHeatPumpDataPoint14825> m_lstPoints_mTn = new List<P58HeatGeneratorHeatPumpDataPoint14825>();

        public object Clone()
        {
            return CloneThis();
        }

        public P58HeatGeneratorHeatPumpData14825 CloneThis()
        {
            return new P58HeatGeneratorHeatPumpData14825(this);
        }

        /// <summary>
        /// Every point is copied, so the copy shares no point with the source.
        /// </summary>
        public P58HeatGeneratorHeatPumpData14825(P58HeatGeneratorHeatPumpData14825 pExistingObject)
        {
            if (pExistingObject == null)
                return;
            fTheta_VL_WTOL = pExistingObject.fTheta_VL_WTOL;
            foreach (P58HeatGeneratorHeatPumpDataPoint14825 oPoint in pExistingObject.m_lstPoints_nTn)
                m_lstPoints_nTn.Add(new P58HeatGeneratorHeatPumpDataPoint14825(oPoint));
            foreach (P58HeatGeneratorHeatPumpDataPoint14825 oPoint in pExistingObject.m_lstPoints_mTn)
                m_lstPoints_mTn.Add(new P58HeatGeneratorHeatPumpDataPoint14825(oPoint));
        }

        public P58HeatGeneratorHeatPumpData14825()
        {
        }

        /// <summary>
        /// Test point of the high temperature row with the given letter; null if there is none.
        /// </summary>
        public P58HeatGeneratorHeatPumpDataPoint14825 GetDatapoint_nTn(string strPoint)
        {
            return m_lstPoints_nTn.Find(item => item.strPoint == strPoint);
        }

        /// <summary>
        /// Test point of the medium temperature row with the given letter; null if there is none.
        /// </summary>
        public P58HeatGeneratorHeatPumpDataPoint14825 GetDatapoint_mTn(string strPoint)
        {
            return m_lstPoints_mTn.Find(item => item.strPoint == strPoint);
        }

        /// <summary>Operating limit of the flow temperature (TOL) in °C.</summary>
        public float fTheta_VL_WTOL { get; set; }

        [ComVisible(false)]
        public List<P58HeatGeneratorHeatPumpDataPoint14825> Points_nTn
        {
            get { return m_lstPoints_nTn; }
            set { m_lstPoints_nTn = value; }
        }

        [ComVisible(false)]
        public List<P58HeatGeneratorHeatPumpDataPoint14825> Points_mTn
        {
            get { return m_lstPoints_mTn; }
            set { m_lstPoints_mTn = value; }
        }

        /// <summary>Transfer buffers: the formatter restores the points after the constructor, so OnDeserialized makes the lists.</summary>
        private P58HeatGeneratorHeatPumpDataPoint14825[] m_Points_nTnForSerialization, m_Points_mTnForSerialization;

        protected P58HeatGeneratorHeatPumpData14825(SerializationInfo info, StreamingContext context)
        {
            fTheta_VL_WTOL = info.GetSingle("fTheta_VL_WTOL");
            m_Points_nTnForSerialization = (P58HeatGeneratorHeatPumpDataPoint14825[])info.GetValue("m_lstPoints_nTn", typeof(P58HeatGeneratorHeatPumpDataPoint14825[]));
            m_Points_mTnForSerialization = (P58HeatGeneratorHeatPumpDataPoint14825[])info.GetValue("m_lstPoints_mTn", typeof(P58HeatGeneratorHeatPumpDataPoint14825[]));
            m_SerVersionP58HeatGeneratorHeatPumpData14825 = 10702;
        }

        [OnDeserialized]
        private void OnDeserialized(StreamingContext context)
        {
            m_lstPoints_nTn = new List<P58HeatGeneratorHeatPumpDataPoint14825>(m_Points_nTnForSerialization);
            m_lstPoints_mTn = new List<P58HeatGeneratorHeatPumpDataPoint14825>(m_Points_mTnForSerialization);
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpData14825", m_SerVersionP58HeatGeneratorHeatPumpData14825);
            info.AddValue("fTheta_VL_WTOL", fTheta_VL_WTOL);
            info.AddValue("m_lstPoints_nTn", m_lstPoints_nTn.ToArray());
            info.AddValue("m_lstPoints_mTn", m_lstPoints_mTn.ToArray());
        }
    }
}
