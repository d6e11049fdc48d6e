/*
 * Groups the operating points of one kind of heat pump data under a short type code. The heat pump
 * keeps these groups in its DataClasses list and looks one up by enumDataClassType, the first
 * match winning. Copies are deep through CloneLeaf, and binary serialization writes the type code
 * and point list by name after the base fields.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using System.Collections;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// The operating points of one kind of heat pump data (P58Enums.HpHeatPumpDataClassType:
    /// single or multi stage, heating or DHW) of a heat pump.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPumpDataClass : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Written by GetObjectData but never read back; the deserialization constructor resets it
        /// to the same constant.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorHeatPumpDataClass = 10702;

        protected short m_enumDataClassType;
        protected ArrayList m_DataPerBin = new ArrayList();

        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorHeatPumpDataClass(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorHeatPumpDataClass CloneThis()
        {
            return new P58HeatGeneratorHeatPumpDataClass(this);
        }

        #region Constructors

        /// <summary>
        /// Each point must be a P0BaseClass or the cast throws; points are cloned, so the copy
        /// shares none with the source. A null source leaves the empty list from the initializer.
        /// </summary>
        public P58HeatGeneratorHeatPumpDataClass(P58HeatGeneratorHeatPumpDataClass pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumDataClassType = pExistingObject.m_enumDataClassType;
            foreach (P0BaseClass oPoint in pExistingObject.m_DataPerBin) m_DataPerBin.Add(oPoint.CloneLeaf());
        }

        public P58HeatGeneratorHeatPumpDataClass()
        {
        }

        #endregion //Constructors

        #region Properties

        /// <summary>
        /// Raw code, not checked against P58Enums.HpHeatPumpDataClassType; GetDataClassPerBin
        /// compares it with the kind it is asked for.
        /// </summary>
        public short enumDataClassType
        {
            get { return m_enumDataClassType; }
            set { m_enumDataClassType = value; }
        }

        /// <summary>Operating points (P58HeatGeneratorHeatPumpDataPerBin).</summary>
        public ArrayList DataPerBin
        {
            get { return m_DataPerBin; }
            set { m_DataPerBin = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58HeatGeneratorHeatPumpDataClass(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumDataClassType = info.GetInt16("m_enumDataClassType");
            // Restores the list as stored, so it is null if null was written; a missing name
            // throws SerializationException.
            m_DataPerBin = (ArrayList)info.GetValue("m_DataPerBin", typeof(ArrayList));
            m_SerVersionP58HeatGeneratorHeatPumpDataClass = 10702;
        }

        /// <summary>
        /// Because the class lists ISerializable again, the formatter calls this method instead of
        /// the hidden base one; base fields are written between the version and the fields declared
        /// here.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpDataClass", m_SerVersionP58HeatGeneratorHeatPumpDataClass);
            base.GetObjectData(info, context);
            info.AddValue("m_enumDataClassType", m_enumDataClassType);
            info.AddValue("m_DataPerBin", m_DataPerBin);
        }

        #endregion //Serialization
    }
}
