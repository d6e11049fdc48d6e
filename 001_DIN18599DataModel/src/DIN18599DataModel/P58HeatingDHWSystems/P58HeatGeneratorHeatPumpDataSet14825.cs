/*
 * Wraps one P58HeatGeneratorHeatPumpData14825 so that a default table entry can be copied and
 * serialized as a unit. Copying goes through the copy constructor of the wrapped type, and
 * serialization stores the wrapped object under a single key after the version tag.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// One default data set of the heat pump tables (DataTablesAndStructures,
    /// m_Part5_TablesC_HeatpumpDefaults): the DIN EN 14825 data of one kind of heat pump.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPumpDataSet14825 : ISerializable, ICloneable
    {
        private int m_SerVersionP58HeatGeneratorHeatPumpDataSet14825 = 10702;
        /// <summary>
        /// Starts as a new data object, so Data14825 is not null on a set made by the parameterless
        /// constructor unless null is assigned.
        /// </summary>
        private P58HeatGeneratorHeatPumpData14825 m_Data14825 = new P58HeatGeneratorHeatPumpData14825();

        public object Clone()
        {
            return CloneThis();
        }

        public P58HeatGeneratorHeatPumpDataSet14825 CloneThis()
        {
            return new P58HeatGeneratorHeatPumpDataSet14825(this);
        }

        public P58HeatGeneratorHeatPumpDataSet14825(P58HeatGeneratorHeatPumpDataSet14825 pExistingObject)
        {
            if (pExistingObject == null)
                return;
            // Builds a new wrapped object from the source's, so the copy and the source do not
            // share that instance.
            m_Data14825 = new P58HeatGeneratorHeatPumpData14825(pExistingObject.m_Data14825);
        }

        public P58HeatGeneratorHeatPumpDataSet14825()
        {
        }

        public P58HeatGeneratorHeatPumpData14825 Data14825
        {
            get { return m_Data14825; }
            set { m_Data14825 = value; }
        }

        protected P58HeatGeneratorHeatPumpDataSet14825(SerializationInfo info, StreamingContext context)
        {
            // Replaces the object the field initializer created with the one read from the stream;
            // a missing key throws a SerializationException.
            m_Data14825 = (P58HeatGeneratorHeatPumpData14825)info.GetValue("m_Data14825", typeof(P58HeatGeneratorHeatPumpData14825));
            m_SerVersionP58HeatGeneratorHeatPumpDataSet14825 = 10702;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpDataSet14825", m_SerVersionP58HeatGeneratorHeatPumpDataSet14825);
            info.AddValue("m_Data14825", m_Data14825);
        }
    }
}
