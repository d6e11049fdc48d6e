using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// One test point of a heat pump after DIN EN 14825 (points A to F): source and sink
    /// temperature, heating capacity absolute (kW) and relative to the rated capacity (%), and
    /// the COP at the point.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPumpDataPoint14825 : ISerializable, ICloneable
    {
        private int m_SerVersionP58HeatGeneratorHeatPumpDataPoint14825 = 10702;

        public object Clone()
        {
            return CloneThis();
        }

        public P58HeatGeneratorHeatPumpDataPoint14825 CloneThis()
        {
            return new P58HeatGeneratorHeatPumpDataPoint14825(this);
        }

        public P58HeatGeneratorHeatPumpDataPoint14825(P58HeatGeneratorHeatPumpDataPoint14825 pExistingObject)
        {
            if (pExistingObject == null)
                return;
            strPoint = pExistingObject.strPoint;
            fTheta_source = pExistingObject.fTheta_source;
            fTheta_sink = pExistingObject.fTheta_sink;
            fPhi_abs = pExistingObject.fPhi_abs;
            fPhi_rel = pExistingObject.fPhi_rel;
            fCOP = pExistingObject.fCOP;
        }

        public P58HeatGeneratorHeatPumpDataPoint14825()
        {
        }

        /// <summary>Letter of the test point (A to F).</summary>
        public string strPoint { get; set; } = "";
        /// <summary>Source temperature in °C.</summary>
        public float fTheta_source { get; set; }
        /// <summary>Sink (flow) temperature in °C.</summary>
        public float fTheta_sink { get; set; }
        /// <summary>Heating capacity in kW.</summary>
        public float fPhi_abs { get; set; }
        /// <summary>Heating capacity in % of the rated capacity.</summary>
        public float fPhi_rel { get; set; }
        public float fCOP { get; set; }

        protected P58HeatGeneratorHeatPumpDataPoint14825(SerializationInfo info, StreamingContext context)
        {
            strPoint = info.GetString("strPoint");
            fTheta_source = info.GetSingle("fTheta_source");
            fTheta_sink = info.GetSingle("fTheta_sink");
            fPhi_abs = info.GetSingle("fPhi_abs");
            fPhi_rel = info.GetSingle("fPhi_rel");
            fCOP = info.GetSingle("fCOP");
            m_SerVersionP58HeatGeneratorHeatPumpDataPoint14825 = 10702;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpDataPoint14825", m_SerVersionP58HeatGeneratorHeatPumpDataPoint14825);
            info.AddValue("strPoint", strPoint);
            info.AddValue("fTheta_source", fTheta_source);
            info.AddValue("fTheta_sink", fTheta_sink);
            info.AddValue("fPhi_abs", fPhi_abs);
            info.AddValue("fPhi_rel", fPhi_rel);
            info.AddValue("fCOP", fCOP);
        }
    }
}
