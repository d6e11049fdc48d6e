/*
 * Holds four short-coded settings for warm-air hall heating on top of the hall emission data
 * inherited from P5HeatEmissionHall, and carries them through copying and serialization. Clone,
 * CloneThis and CloneLeaf each build a new instance through the copy constructor. That constructor
 * lets the base copy its fields first, then copies the four codes. GetObjectData writes the
 * version number, then the base entries, then the four codes by field name. The protected
 * deserialization constructor reads the same four names back, so streams this class writes load
 * through it again.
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
    /// Room: Leaf class of B.3.5.7
    /// 
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionHallWarmAirHeating : P5HeatEmissionHall, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatEmissionHallWarmAirHeating = 10702;

        /// <summary>
        /// The four codes are raw shorts with no range check anywhere in this class; 0 is both the
        /// language default and the value SetDefaultValues assigns.
        /// </summary>
        private short m_enumAirDistributionType;
        private short m_enumPositionAirOutlet;
        private short m_enumBurnerType;
        private short m_enumIndirectAirType;

        /// <summary>
        /// Returns the copy typed as P0BaseClass, so code that only knows the base type can still
        /// duplicate this leaf.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionHallWarmAirHeating(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionHallWarmAirHeating CloneThis()
        {
            return new P5HeatEmissionHallWarmAirHeating(this);
        }


        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatEmissionHallWarmAirHeating(P5HeatEmissionHallWarmAirHeating pExistingObject)
            : base(pExistingObject)
        {
            // The base constructor has already run with the same argument, so a null source yields
            // an object holding only defaults instead of failing here.
            if (pExistingObject == null)
                return;

            m_enumAirDistributionType = pExistingObject.m_enumAirDistributionType;
            m_enumPositionAirOutlet = pExistingObject.m_enumPositionAirOutlet;
            m_enumBurnerType = pExistingObject.m_enumBurnerType;
            m_enumIndirectAirType = pExistingObject.m_enumIndirectAirType;
        }

        ///
        /// Standard constructor
        /// 
        public P5HeatEmissionHallWarmAirHeating()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatEmissionHallWarmAirHeating()
        {
        }

        #endregion //Constructors

        /// <summary>
        /// No base constructor is named, so the parameterless base constructor runs before these
        /// assignments. The emission type is fixed to HallHeating, the circuit to HeatWater, and
        /// the residual heat delivery method to 0 before the four codes are defaulted.
        /// </summary>
        internal P5HeatEmissionHallWarmAirHeating(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.HallHeating;
            m_enumResidualHeatDeliveryMethod = 0;
            enCircuitType = P0Enums.CircuitType.HeatWater;

            SetDefaultValues();
        }

        private void SetDefaultValues()
        {
            m_enumAirDistributionType = 0;
            m_enumPositionAirOutlet = 0;
            m_enumBurnerType = 0;
            m_enumIndirectAirType = 0;
        }

        /// <summary>
        /// Setters store any short as given, with no validation and no effect on other fields.
        /// </summary>
        public short enumAirDistributionType
        {
            get
            {
                return m_enumAirDistributionType;
            }
            set
            {
                m_enumAirDistributionType = value;
            }
        }
        public short enumPositionAirOutlet
        {
            get
            {
                return m_enumPositionAirOutlet;
            }
            set
            {
                m_enumPositionAirOutlet = value;
            }
        }
        public short enumBurnerType
        {
            get
            {
                return m_enumBurnerType;
            }
            set
            {
                m_enumBurnerType = value;
            }
        }
        public short enumIndirectAirType
        {
            get
            {
                return m_enumIndirectAirType;
            }
            set
            {
                m_enumIndirectAirType = value;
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
        protected P5HeatEmissionHallWarmAirHeating(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // All four names are read without a version check, so a stream lacking any of them
            // makes GetInt16 throw a SerializationException.
            m_enumAirDistributionType = info.GetInt16("m_enumAirDistributionType");
            m_enumPositionAirOutlet = info.GetInt16("m_enumPositionAirOutlet");
            m_enumBurnerType = info.GetInt16("m_enumBurnerType");
            m_enumIndirectAirType = info.GetInt16("m_enumIndirectAirType");

            //Reset serialization version number to the number of current version
            m_SerVersionP5HeatEmissionHallWarmAirHeating = 10702;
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
            info.AddValue("m_SerVersionP5HeatEmissionHallWarmAirHeating", m_SerVersionP5HeatEmissionHallWarmAirHeating);
            // The version is added before the base entries, but SerializationInfo looks entries up
            // by name, so the order of AddValue calls does not affect reading.
            base.GetObjectData(info, context);

            // These names must match the ones read in the deserialization constructor exactly;
            // renaming either side stops existing streams from loading.
            info.AddValue("m_enumAirDistributionType", m_enumAirDistributionType);
            info.AddValue("m_enumPositionAirOutlet", m_enumPositionAirOutlet);
            info.AddValue("m_enumBurnerType", m_enumBurnerType);
            info.AddValue("m_enumIndirectAirType", m_enumIndirectAirType);
        }
        #endregion //Serialization

    }
}
