using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Emission object of DIN V 18599-5/-8 (the catalogue entry that emission components refer to):
    /// its emission type and the kind of circuit it belongs to. Base of the P5 emission data classes,
    /// P5HeatEmissionAC, P5HeatEmissionChiller and P8DHWEmission.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58Emission : P0ComponentHVAC, ISerializable, ICloneable
    {
        private int m_SerVersionP58Emission = 10702;

        protected P58Enums.HceEmissionType m_enHceEmissionType = P58Enums.HceEmissionType.NotDefined;
        protected P0Enums.CircuitType m_enCircuitType = P0Enums.CircuitType.NotDefined;
        protected short m_enumEmissionArrangementType;

        public override P0BaseClass CloneLeaf()
        {
            return new P58Emission(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58Emission CloneThis()
        {
            return new P58Emission(this);
        }

        #region Constructors

        public P58Emission(P58Emission pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enHceEmissionType = pExistingObject.m_enHceEmissionType;
            m_enCircuitType = pExistingObject.m_enCircuitType;
            m_enumEmissionArrangementType = pExistingObject.m_enumEmissionArrangementType;
        }

        public P58Emission()
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// An emission object can be deleted while no emission component refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        #endregion //Methods

        #region Properties of the kind

        /// <summary>
        /// Int16 view of the emission type for COM callers and the calculators' switches.
        /// </summary>
        public short enumEmissionType
        {
            get { return (short)m_enHceEmissionType; }
            set { m_enHceEmissionType = (P58Enums.HceEmissionType)value; }
        }

        /// <summary>
        /// Int16 view of the circuit type the emission belongs to.
        /// </summary>
        public short enumCircuitType
        {
            get { return (short)m_enCircuitType; }
            set { m_enCircuitType = (P0Enums.CircuitType)value; }
        }

        #endregion //Properties of the kind

        #region Properties

        public P58Enums.HceEmissionType enHceEmissionType
        {
            get { return m_enHceEmissionType; }
            set { m_enHceEmissionType = value; }
        }

        public P0Enums.CircuitType enCircuitType
        {
            get { return m_enCircuitType; }
            set { m_enCircuitType = value; }
        }

        /// <summary>Arrangement of the emission (set by the emission kinds: 0 panel in the floor, 3 radiator, 4 panel in wall or ceiling).</summary>
        public short enumEmissionArrangementType
        {
            get { return m_enumEmissionArrangementType; }
            set { m_enumEmissionArrangementType = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58Emission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enHceEmissionType = (P58Enums.HceEmissionType)info.GetValue("m_enHceEmissionType", typeof(P58Enums.HceEmissionType));
            m_enCircuitType = (P0Enums.CircuitType)info.GetValue("m_enCircuitType", typeof(P0Enums.CircuitType));
            m_enumEmissionArrangementType = info.GetInt16("m_enumEmissionArrangementType");
            m_SerVersionP58Emission = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58Emission", m_SerVersionP58Emission);
            base.GetObjectData(info, context);
            info.AddValue("m_enHceEmissionType", m_enHceEmissionType);
            info.AddValue("m_enCircuitType", m_enCircuitType);
            info.AddValue("m_enumEmissionArrangementType", m_enumEmissionArrangementType);
        }

        #endregion //Serialization
    }
}
