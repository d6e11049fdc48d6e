/*
 * Holds the input data of a direct electric heating emission: two short codes for the heater kind
 * and its position, on top of the emission data of the base class. Copies go through the copy
 * constructor. Serialization writes the class's version key first, then the base data, then the
 * two codes, and the deserialization constructor reads the codes back under the same names.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Direct electric heating emission of DIN V 18599-5: kind of electric heater and its position.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionElectric : P5EmissionData, ISerializable, ICloneable
    {
        private int m_SerVersionP5HeatEmissionElectric = 10702;

        /// <summary>
        /// The codes are stored as short, not as the enum type, so any short value is kept as given
        /// and serialized as an Int16.
        /// </summary>
        protected short m_enumElectricType;
        protected short m_enumPositionCircuit;

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionElectric(this);
        }

        /// <summary>
        /// Declared with new, so it hides the base member: a call through a base-type reference
        /// runs the base's Clone, not this one.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P5HeatEmissionElectric CloneThis()
        {
            return new P5HeatEmissionElectric(this);
        }

        #region Constructors

        public P5HeatEmissionElectric(P5HeatEmissionElectric pExistingObject)
            : base(pExistingObject)
        {
            // With a null source the base part is built from null and both codes stay at zero.
            if (pExistingObject == null)
                return;
            m_enumElectricType = pExistingObject.m_enumElectricType;
            m_enumPositionCircuit = pExistingObject.m_enumPositionCircuit;
        }

        public P5HeatEmissionElectric()
        {
        }

        /// <summary>
        /// Created by DIN18599Building (NewHeatEmission...), which adds it to the emission table.
        /// </summary>
        internal P5HeatEmissionElectric(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            // Objects made through this constructor already carry the electric-heating emission
            // kind and the heat-water circuit type; the public constructors leave both as the base
            // class sets them.
            enHceEmissionType = P58Enums.HceEmissionType.ElectricHeating;
            enCircuitType = P0Enums.CircuitType.HeatWater;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of electric heater (P58Enums.HceElectricType).</summary>
        public short enumElectricType
        {
            get { return m_enumElectricType; }
            set { m_enumElectricType = value; }
        }

        /// <summary>Position of the heater (P58Enums.HcePositionCircuitElectric).</summary>
        public short enumPositionCircuit
        {
            get { return m_enumPositionCircuit; }
            set { m_enumPositionCircuit = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P5HeatEmissionElectric(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumElectricType = info.GetInt16("m_enumElectricType");
            m_enumPositionCircuit = info.GetInt16("m_enumPositionCircuit");
            // The version field is set to the current value whatever the stream held; the stored
            // version key is not read here.
            m_SerVersionP5HeatEmissionElectric = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP5HeatEmissionElectric", m_SerVersionP5HeatEmissionElectric);
            base.GetObjectData(info, context);
            info.AddValue("m_enumElectricType", m_enumElectricType);
            info.AddValue("m_enumPositionCircuit", m_enumPositionCircuit);
        }

        #endregion //Serialization
    }
}
