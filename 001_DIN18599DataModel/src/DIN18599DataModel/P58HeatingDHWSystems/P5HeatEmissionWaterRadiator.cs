/*
 * Stores radiator settings (circuit position, a single-pipe flag, single-room control and a
 * ventilated radiator code) on top of P5HeatEmissionAuxiliary. Instances come from the internal
 * constructor with defaults, from the copy constructor behind every clone method, or from the
 * deserialization constructor. Reading depends on two stream versions: 30047 for the flag and
 * 40046 for the last two codes. Writing always emits all four entries under version 40046.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.Serialization.Formatters.Binary;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    ///
    /// Aggregat: Aggregat Klasse
    /// 
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionWaterRadiator : P5HeatEmissionAuxiliary, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatEmissionWaterRadiator = 40046;

        /// <summary>
        /// Gets 1 only through SetDefaultValues in the internal constructor; the parameterless
        /// constructor leaves it at 0 until it is assigned.
        /// </summary>
        private short m_enumPositionCircuit;
        private bool m_bSinglePipeIsNotRenewed;
        /// <summary>
        /// Declared separately from the field of the same name in P5HeatEmissionWaterPanel; both
        /// classes derive from P5HeatEmissionAuxiliary, and neither sees the other's value.
        /// </summary>
        protected short m_enumSingleRoomControl;
        private short m_enumVentilatedRadiator;

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionWaterRadiator(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionWaterRadiator CloneThis()
        {
            return new P5HeatEmissionWaterRadiator(this);
        }

        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatEmissionWaterRadiator(P5HeatEmissionWaterRadiator pExistingObject)
            : base(pExistingObject)           
        {
            if (pExistingObject == null)
                return;

            // Copies all four settings; the inherited arrangement type and other base data come
            // from the base copy constructor above.
            m_enumPositionCircuit = pExistingObject.m_enumPositionCircuit;
            m_bSinglePipeIsNotRenewed = pExistingObject.m_bSinglePipeIsNotRenewed;
            m_enumSingleRoomControl = pExistingObject.m_enumSingleRoomControl;
            m_enumVentilatedRadiator = pExistingObject.m_enumVentilatedRadiator;
        }

        ///
        /// Standard constructor
        /// 
        public P5HeatEmissionWaterRadiator()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatEmissionWaterRadiator()
        {
        }
        #endregion //Constructors

        /// <summary>
        /// Fixes the type to Radiator on a HeatWater circuit, then applies defaults that differ
        /// from the language zero values.
        /// </summary>
        internal P5HeatEmissionWaterRadiator(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.Radiator;
            enCircuitType = P0Enums.CircuitType.HeatWater;
            SetDefaultValues();
        }

        private void SetDefaultValues()
        {
            // Sets the inherited arrangement type to 3 and the circuit position to 1; the flag and
            // the other two codes keep false and 0.
            m_enumEmissionArrangementType = 3;
            m_enumPositionCircuit = 1;
        }

        public short enumPositionCircuit
        {
            get
            {
                return m_enumPositionCircuit;
            }
            set
            {
                m_enumPositionCircuit = value;
            }
        }
        public bool bSinglePipeIsNotRenewed
        {
            get
            {
                return m_bSinglePipeIsNotRenewed;
            }
            set
            {
                m_bSinglePipeIsNotRenewed = value;
            }
        }
        public short enumSingleRoomControl
        {
            get
            {
                return m_enumSingleRoomControl;
            }
            set
            {
                m_enumSingleRoomControl = value;
            }
        }
        public short enumVentilatedRadiator
        {
            get
            {
                return m_enumVentilatedRadiator;
            }
            set
            {
                m_enumVentilatedRadiator = value;
            }
        }


        #region Serialization

        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        ///Serialization Information
        ///Streaming buffer for deserialization
        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        protected P5HeatEmissionWaterRadiator(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // The version entry must be present, because GetInt32 throws without it; the circuit
            // position is read from every stream version.
            int ser_version = info.GetInt32("m_SerVersionP5HeatEmissionWaterRadiator");
            m_enumPositionCircuit = info.GetInt16("m_enumPositionCircuit");
            // Example: a stream tagged 20000 yields only the circuit position, with the flag false
            // and both codes 0. One tagged 30047 also yields the flag. One tagged 40046 or later
            // yields all four settings.
            if (ser_version >= 30047)
            {
                m_bSinglePipeIsNotRenewed = info.GetBoolean("m_bSinglePipeIsNotRenewed");
            }
            if (ser_version >= 40046)
            {
                m_enumSingleRoomControl = info.GetInt16("m_enumSingleRoomControl");
                m_enumVentilatedRadiator = info.GetInt16("m_enumVentilatedRadiator");
            }
        }

        ///
        /// Serialization function
        /// 
        ///Serialization Information
        ///Streaming buffer for serialization
        ///
        /// Serialization function
        /// 
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Save serialization version number
            info.AddValue("m_SerVersionP5HeatEmissionWaterRadiator", m_SerVersionP5HeatEmissionWaterRadiator);
            // Writes the version first, then the base entries, then all four settings under the
            // names the reader expects.
            base.GetObjectData(info, context);

            info.AddValue("m_enumPositionCircuit", m_enumPositionCircuit);
            info.AddValue("m_bSinglePipeIsNotRenewed", m_bSinglePipeIsNotRenewed);
            info.AddValue("m_enumSingleRoomControl", m_enumSingleRoomControl);
            info.AddValue("m_enumVentilatedRadiator", m_enumVentilatedRadiator);
        }
        #endregion //Serialization

    }
}
