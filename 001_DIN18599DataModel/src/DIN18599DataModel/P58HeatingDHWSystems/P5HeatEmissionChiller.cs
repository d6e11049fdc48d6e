/*
 * Represents a heat emission of type Chiller on a HeatWaterForAC circuit. It has no fields of its
 * own, so copying and serialization only add a version key to what the base class handles.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionChiller : P58Emission, System.Runtime.Serialization.ISerializable, ICloneable
    {
        public override P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionChiller(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionChiller CloneThis()
        {
            return (new P5HeatEmissionChiller(this));
        }

        private int m_SerVersion = 10702;

        public P5HeatEmissionChiller(P5HeatEmissionChiller pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
        }

        public P5HeatEmissionChiller()
            : base()
        {
        }

        ~P5HeatEmissionChiller()
        {
        }

        /// <summary>
        /// Assigns the identity and the Chiller and HeatWaterForAC types. The public constructors
        /// leave these to the base class or to the copied object.
        /// </summary>
        internal P5HeatEmissionChiller(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_enHceEmissionType = DIN18599Enumerations.P58Enums.HceEmissionType.Chiller;
            m_enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForAC;
        }

        // Konstruktor beim Laden
        protected P5HeatEmissionChiller(System.Runtime.Serialization.SerializationInfo data,
                         System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // The version in the stream is never read, and the object is saved again as 10702.
            m_SerVersion = 10702;
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                      System.Runtime.Serialization.StreamingContext context)
        {
            // Declared new; the formatter calls it because the class lists ISerializable again.
            // The chiller-specific version key goes in before the base keys.
            info.AddValue("m_SerVersionP5HeatEmissionChiller", m_SerVersion);
            base.GetObjectData(info, context);
        }

    } // P5HeatEmissionChiller
} // DIN18599DataModel.P58HeatingDHWSystems 
