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
    public class P5HeatEmissionTABS : P5EmissionData, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatEmissionTABS = 30047;

        /// <summary>
        /// Returns a full copy through the copy constructor. All state lives in the base class.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionTABS(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionTABS CloneThis()
        {
            return new P5HeatEmissionTABS(this);
        }
        
        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatEmissionTABS(P5HeatEmissionTABS pExistingObject)
            : base(pExistingObject)
        {
            //all properties of P5EmissionData are already copied
            if (pExistingObject == null)
                return;
        }

        ///
        /// Standard constructor
        /// 
        public P5HeatEmissionTABS()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatEmissionTABS()
        {
        }

        #endregion //Constructors


        /// <summary>
        /// Creates a new item marked as TABS emission on a hot-water circuit, then applies the
        /// defaults.
        /// </summary>
        internal P5HeatEmissionTABS(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.TABS;
            enCircuitType = P0Enums.CircuitType.HeatWater;
            SetDefaultValues();
        }

        private void SetDefaultValues()
        {
            // The emission arrangement code defaults to 0 for this emission type.
            m_enumEmissionArrangementType = 0;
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
        protected P5HeatEmissionTABS(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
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
            info.AddValue("m_SerVersionP5HeatEmissionTABS", m_SerVersionP5HeatEmissionTABS);
            // The version key is written ahead of the base data. The base constructor reads
            // everything this class needs.
            base.GetObjectData(info, context);
        }
        #endregion //Serialization

    }
}
