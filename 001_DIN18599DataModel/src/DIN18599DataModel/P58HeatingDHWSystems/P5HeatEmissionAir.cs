/*
 * Describes an air heating emission, adding a heater type, a control variable and a performance
 * code to the auxiliary energy data it inherits. The internal constructor marks the object as
 * AirHeating on a HeatWaterForAC circuit. Copying and serialization extend the base class's
 * handling by these three shorts.
 */
using System;
using System.Runtime.InteropServices;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionAir : P5HeatEmissionAuxiliary, System.Runtime.Serialization.ISerializable, ICloneable
    {
        private short m_enumHeaterType;
        private short m_enumControlVariable;
        private short m_enumPerformance;

        public override P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionAir(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatEmissionAir CloneThis()
        {
            return (new P5HeatEmissionAir(this));
        }

        private int m_SerVersion = 10702;

        /// <summary>
        /// Copies the three codes after the base constructors have copied the auxiliary and
        /// emission fields.
        /// </summary>
        public P5HeatEmissionAir(P5HeatEmissionAir pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            m_enumHeaterType = pExistingObject.m_enumHeaterType;
            m_enumControlVariable = pExistingObject.m_enumControlVariable;
            m_enumPerformance = pExistingObject.m_enumPerformance;
        }

        public P5HeatEmissionAir()
            : base()
        {
        }

        ~P5HeatEmissionAir()
        {
        }

        /// <summary>
        /// Implicitly runs the parameterless base constructor, so InitDefaults has already set the
        /// auxiliary counts and types before the emission and circuit types are assigned here.
        /// </summary>
        internal P5HeatEmissionAir(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_enHceEmissionType = DIN18599Enumerations.P58Enums.HceEmissionType.AirHeating;
            m_enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.HeatWaterForAC;
            m_enumHeaterType = 0;
            m_enumControlVariable = 0;
            m_enumPerformance = 0;
        }

        public short enumHeaterType
        {
            get { return (m_enumHeaterType); }
            set { m_enumHeaterType = value; }
        }

        public short enumControlVariable
        {
            get { return (m_enumControlVariable); }
            set { m_enumControlVariable = value; }
        }

        public short enumPerformance
        {
            get { return (m_enumPerformance); }
            set { m_enumPerformance = value; }
        }

        // Konstruktor beim Laden
        protected P5HeatEmissionAir(System.Runtime.Serialization.SerializationInfo data,
                         System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // Read unconditionally and without looking at the version key, so every stream must
            // contain all three. The loaded version is discarded and replaced by 10702.
            m_enumHeaterType = data.GetInt16("m_enumHeaterType");
            m_enumControlVariable = data.GetInt16("m_enumControlVariable");
            m_enumPerformance = data.GetInt16("m_enumPerformance");
            m_SerVersion = 10702;
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public new void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                      System.Runtime.Serialization.StreamingContext context)
        {
            // Declared new and reached by the formatter through the re-listed ISerializable.
            // base.GetObjectData then writes the auxiliary and emission keys after this version.
            info.AddValue("m_SerVersionP5HeatEmissionAir", m_SerVersion);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHeaterType", m_enumHeaterType);
            info.AddValue("m_enumControlVariable", m_enumControlVariable);
            info.AddValue("m_enumPerformance", m_enumPerformance);
        }

    } // P5HeatEmissionAir
} // DIN18599DataModel.P58HeatingDHWSystems 
