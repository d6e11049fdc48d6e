/*
 * Represents a heat emission of type ACSystem on a HeatWaterForAC circuit. It adds no fields, so
 * copying and serialization pass through to the base class and add only a version key.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionAC : P58Emission, System.Runtime.Serialization.ISerializable, ICloneable
    {
        public override P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionAC(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionAC CloneThis()
        {
            return (new P5HeatEmissionAC(this));
        }

        private int m_SerVersion = 10702;

        public P5HeatEmissionAC(P5HeatEmissionAC pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
        }

        public P5HeatEmissionAC()
            : base()
        {
        }

        /// <summary>
        /// Assigns the identity and the two types that mark this emission. The public constructors
        /// leave these to the base class or to the copied object.
        /// </summary>
        internal P5HeatEmissionAC(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_enHceEmissionType = DIN18599Enumerations.P58Enums.HceEmissionType.ACSystem;
            m_enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForAC;
        }

        protected P5HeatEmissionAC(System.Runtime.Serialization.SerializationInfo data,
                         System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // The stored version is never read, so the object is always saved again as 10702.
            m_SerVersion = 10702;
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                      System.Runtime.Serialization.StreamingContext context)
        {
            // Declared new; the formatter reaches it because the class lists ISerializable again.
            // The class-specific version key goes in before the base keys.
            info.AddValue("m_SerVersionP5HeatEmissionAC", m_SerVersion);
            base.GetObjectData(info, context);
        }
    }
} // DIN18599DataModel.P58HeatingDHWSystems 
