/*
 * Stores water panel heating settings (medium, construction system, insulation level, single-room
 * control) as short codes on top of P5HeatEmissionAuxiliary. An instance comes from one of three
 * paths. The internal ID/name constructor applies defaults. The copy constructor serves all three
 * clone methods. The deserialization constructor checks versions. GetObjectData writes all four
 * codes under version 40046, while reading also accepts older streams that lack the single-room
 * control entry.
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
    public class P5HeatEmissionWaterPanel : P5HeatEmissionAuxiliary, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatEmissionWaterPanel = 40046;

        private short m_enumMediumType;
        private short m_enumConstructionSystem;
        private short m_enumInsulationLevel;
        /// <summary>
        /// Protected, unlike the other three codes, so derived classes can assign it directly; it
        /// is the only code whose read depends on stream version 40046.
        /// </summary>
        protected short m_enumSingleRoomControl;

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionWaterPanel(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionWaterPanel CloneThis()
        {
            return new P5HeatEmissionWaterPanel(this);
        }

        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatEmissionWaterPanel(P5HeatEmissionWaterPanel pExistingObject)
            : base(pExistingObject)
        {
            // The base has already copied its part from the same argument; a null source leaves
            // all four codes at 0.
            if (pExistingObject == null)
                return;

            m_enumMediumType = pExistingObject.m_enumMediumType;
            m_enumConstructionSystem = pExistingObject.m_enumConstructionSystem; 
            m_enumInsulationLevel = pExistingObject.m_enumInsulationLevel;
            m_enumSingleRoomControl = pExistingObject.m_enumSingleRoomControl;
        }    

        ///
        /// Standard constructor
        /// 
        public P5HeatEmissionWaterPanel()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatEmissionWaterPanel()
        {
        }

        #endregion //Constructors

        /// <summary>
        /// Sets PanelHeating on a HeatWater circuit before SetDefaultValues, which also changes the
        /// inherited arrangement type; single-room control is not set here and stays 0.
        /// </summary>
        internal P5HeatEmissionWaterPanel(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.PanelHeating;
            enCircuitType = P0Enums.CircuitType.HeatWater;
            SetDefaultValues();
        }

        private void SetDefaultValues()
        {
            m_enumMediumType = 0;
            m_enumConstructionSystem = 0;
            m_enumInsulationLevel = 0;

            // The medium was just set to 0, so case 0 is taken and the arrangement type becomes 4;
            // a medium outside 0 and 1 would leave the arrangement type untouched.
            switch (m_enumMediumType)
            {
                case 0:
                    m_enumEmissionArrangementType = 4;
                    break;
                case 1:
                    m_enumEmissionArrangementType = 0;
                    break;
            }
        }

        /// <summary>
        /// Changing the medium later does not rerun the switch in SetDefaultValues, so the
        /// arrangement type chosen there stays as it was.
        /// </summary>
        public short enumMediumType
        {
            get
            {
                return m_enumMediumType;
            }
            set
            {
                m_enumMediumType = value;
            }
        }
        public short enumConstructionSystem
        {
            get
            {
                return m_enumConstructionSystem;
            }
            set
            {
                m_enumConstructionSystem = value;
            }
        }
        public short enumInsulationLevel
        {
            get
            {
                return m_enumInsulationLevel;
            }
            set
            {
                m_enumInsulationLevel = value;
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


        #region Serialization

        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        ///Serialization Information
        ///Streaming buffer for deserialization
        ///
        /// Deserialization constructor, called when object is deserialized
        /// 
        protected P5HeatEmissionWaterPanel(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // GetInt32 throws if the version entry is missing, so this reader needs streams that
            // carry it; the three codes after it are also read without any check.
            int ser_version = info.GetInt32("m_SerVersionP5HeatEmissionWaterPanel");
            m_enumMediumType = info.GetInt16("m_enumMediumType");
            m_enumConstructionSystem = info.GetInt16("m_enumConstructionSystem");
            m_enumInsulationLevel = info.GetInt16("m_enumInsulationLevel");
            // Example: a stream tagged 40045 skips this read, and single-room control keeps the
            // default 0; a stream tagged 40046 or later must contain the entry.
            if (ser_version >= 40046)
            {
                m_enumSingleRoomControl = info.GetInt16("m_enumSingleRoomControl");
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
            info.AddValue("m_SerVersionP5HeatEmissionWaterPanel", m_SerVersionP5HeatEmissionWaterPanel);
            // Writes the version first, then the base entries, then the four codes; only the names
            // matter for reading.
            base.GetObjectData(info, context);
            info.AddValue("m_enumMediumType", m_enumMediumType);
            info.AddValue("m_enumConstructionSystem", m_enumConstructionSystem);
            info.AddValue("m_enumInsulationLevel", m_enumInsulationLevel);
            // Written on every save, so an object loaded from a pre-40046 stream is saved again in
            // the 40046 layout, with this code as 0 unless it was set since.
            info.AddValue("m_enumSingleRoomControl", m_enumSingleRoomControl);
        }
        #endregion //Serialization

    }
}
