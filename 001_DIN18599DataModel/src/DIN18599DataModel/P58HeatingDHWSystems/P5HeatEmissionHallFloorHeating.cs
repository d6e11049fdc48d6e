/*
 * Holds the three floor-heating choices of a hall heat emission as short codes, on top of the
 * fields of P5HeatEmissionHall, and carries them through copying and binary serialization.
 * CloneLeaf, Clone and CloneThis all go through the copy constructor, so any new field must be
 * copied there. The serialization constructor and GetObjectData read and write the three codes
 * under matching key names, after the base part.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Hall heating by floor heating (DIN V 18599-5): kind, cover and insulation of the floor heating.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionHallFloorHeating : P5HeatEmissionHall, ISerializable, ICloneable
    {
        /// <summary>
        /// Written out by GetObjectData; the serialization constructor does not read it back and
        /// sets 10702 again.
        /// </summary>
        private int m_SerVersionP5HeatEmissionHallFloorHeating = 10702;

        /// <summary>
        /// The codes are plain shorts, not enum types: the properties below store any short value
        /// unchanged, and each code is 0 until something sets it.
        /// </summary>
        protected short m_enumFloorHeatingType;
        protected short m_enumFloorHeatingCoverType;
        protected short m_enumFloorHeatingInsulationLevel;

        /// <summary>
        /// Lets code that holds only a P0BaseClass get a copy of this exact subtype, so the three
        /// floor heating codes survive a copy made through the base type.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionHallFloorHeating(this);
        }

        /// <summary>
        /// Because ICloneable and ISerializable are listed again on this class, interface calls to
        /// Clone and GetObjectData reach these hiding members rather than the base ones.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P5HeatEmissionHallFloorHeating CloneThis()
        {
            return new P5HeatEmissionHallFloorHeating(this);
        }

        #region Constructors

        public P5HeatEmissionHallFloorHeating(P5HeatEmissionHallFloorHeating pExistingObject)
            : base(pExistingObject)
        {
            // The base part is built from the source first; with a null source the three codes
            // keep their start value of 0.
            if (pExistingObject == null)
                return;
            m_enumFloorHeatingType = pExistingObject.m_enumFloorHeatingType;
            m_enumFloorHeatingCoverType = pExistingObject.m_enumFloorHeatingCoverType;
            m_enumFloorHeatingInsulationLevel = pExistingObject.m_enumFloorHeatingInsulationLevel;
        }

        public P5HeatEmissionHallFloorHeating()
        {
        }

        /// <summary>
        /// Created by DIN18599Building (NewHeatEmission...), which adds it to the emission table.
        /// </summary>
        internal P5HeatEmissionHallFloorHeating(string pID, string pName)
        {
            // Unlike the other constructors, this one fixes the emission kind: hall heating on a
            // heat water circuit, with the hall emission kind stored as the short code for floor
            // heating.
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.HallHeating;
            enCircuitType = P0Enums.CircuitType.HeatWater;
            enumHallEmissionType = (short)P58Enums.HceHallEmissionType.FloorHeating;
        }

        #endregion //Constructors

        #region Properties

        public short enumFloorHeatingType
        {
            get { return m_enumFloorHeatingType; }
            set { m_enumFloorHeatingType = value; }
        }

        public short enumFloorHeatingCoverType
        {
            get { return m_enumFloorHeatingCoverType; }
            set { m_enumFloorHeatingCoverType = value; }
        }

        public short enumFloorHeatingInsulationLevel
        {
            get { return m_enumFloorHeatingInsulationLevel; }
            set { m_enumFloorHeatingInsulationLevel = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Reads each code by the key that GetObjectData writes; a key renamed on only one side
        /// makes GetInt16 throw while the object is read.
        /// </summary>
        protected P5HeatEmissionHallFloorHeating(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumFloorHeatingType = info.GetInt16("m_enumFloorHeatingType");
            m_enumFloorHeatingCoverType = info.GetInt16("m_enumFloorHeatingCoverType");
            m_enumFloorHeatingInsulationLevel = info.GetInt16("m_enumFloorHeatingInsulationLevel");
            m_SerVersionP5HeatEmissionHallFloorHeating = 10702;
        }

        /// <summary>
        /// Writes the version key first, then the base values, then the three codes; these key
        /// names must stay equal to those read in the serialization constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP5HeatEmissionHallFloorHeating", m_SerVersionP5HeatEmissionHallFloorHeating);
            base.GetObjectData(info, context);
            info.AddValue("m_enumFloorHeatingType", m_enumFloorHeatingType);
            info.AddValue("m_enumFloorHeatingCoverType", m_enumFloorHeatingCoverType);
            info.AddValue("m_enumFloorHeatingInsulationLevel", m_enumFloorHeatingInsulationLevel);
        }

        #endregion //Serialization
    }
}
