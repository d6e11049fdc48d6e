using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Energy ratios of a heat generation unit (P5HeatGenerationUnit.EnergyRatios). The unit
    /// creates it with the unit and saves it with the unit; it carries only its version number.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58EnergyRatios : ISerializable, ICloneable
    {
        private int m_SerVersionP58EnergyRatios = 10702;

        public object Clone()
        {
            return CloneThis();
        }

        public P58EnergyRatios CloneThis()
        {
            return new P58EnergyRatios(this);
        }

        #region Constructors

        public P58EnergyRatios(P58EnergyRatios pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_SerVersionP58EnergyRatios = pExistingObject.m_SerVersionP58EnergyRatios;
        }

        public P58EnergyRatios()
        {
        }

        #endregion //Constructors

        #region Serialization

        protected P58EnergyRatios(SerializationInfo info, StreamingContext context)
        {
            m_SerVersionP58EnergyRatios = info.GetInt32("m_SerVersionP58EnergyRatios");
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58EnergyRatios", m_SerVersionP58EnergyRatios);
        }

        #endregion //Serialization
    }
}
