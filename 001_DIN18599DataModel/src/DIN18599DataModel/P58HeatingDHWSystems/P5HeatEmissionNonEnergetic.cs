/*
 * Marks an emission entry as non-energetic. It adds no fields to P5EmissionData and only fixes the
 * emission type and circuit type in its internal constructor. Copying relies on the base copy
 * constructor for all data, and serialization writes this class's version number ahead of the base
 * entries.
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
    public class P5HeatEmissionNonEnergetic : P5EmissionData, ISerializable, ICloneable
    {
        //serialization version number of this class
        private int m_SerVersionP5HeatEmissionNonEnergetic = 20010;

        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionNonEnergetic(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionNonEnergetic CloneThis()
        {
            return new P5HeatEmissionNonEnergetic(this);
        }

        #region Constructors		
        ///
        /// Copy constructor
        /// 
        ///Existing object to be copied
        ///
        /// Copy constructor
        /// 
        public P5HeatEmissionNonEnergetic(P5HeatEmissionNonEnergetic pExistingObject)
            : base(pExistingObject)
        {
            //all properties of P5EmissionData are already copied
            if (pExistingObject == null)
                return;
        }
               

        ///
        /// Standard constructor
        /// 
        public P5HeatEmissionNonEnergetic()
            : base()
        {
        }

        /// 
        /// Destructor
        /// 
        ~P5HeatEmissionNonEnergetic()
        {
        }

        #endregion //Constructors

        /// <summary>
        /// The parameterless base constructor runs first. This constructor then sets the identity
        /// and fixes the type to NonEnergetic on a HeatWater circuit, with no separate
        /// default-setting step.
        /// </summary>
        internal P5HeatEmissionNonEnergetic(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.NonEnergetic;
            enCircuitType = P0Enums.CircuitType.HeatWater;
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
        protected P5HeatEmissionNonEnergetic(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Starts at 0 so the field has a defined value while the entries are searched.
            m_SerVersionP5HeatEmissionNonEnergetic = 0;
            // Entries are scanned by name instead of calling GetInt32 directly, because GetInt32
            // throws a SerializationException when the key is absent, as in data written without
            // this version entry.
            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                if (enumerator.Current.Name.Equals("m_SerVersionP5HeatEmissionNonEnergetic"))
                {
                    m_SerVersionP5HeatEmissionNonEnergetic = info.GetInt32("m_SerVersionP5HeatEmissionNonEnergetic");
                    break;
                   
                }
            }

            // Whatever the stream held, the field ends at 20010, so the next GetObjectData writes
            // the current version.
            m_SerVersionP5HeatEmissionNonEnergetic = 20010;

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
            info.AddValue("m_SerVersionP5HeatEmissionNonEnergetic", m_SerVersionP5HeatEmissionNonEnergetic);
            // The base adds its own entries to the same SerializationInfo. The names must stay
            // distinct, because AddValue throws when a name is already present.
            base.GetObjectData(info, context);
        }
        #endregion //Serialization

    }
}
