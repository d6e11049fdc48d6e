/*
 * Holds the radiant-heater data of a hall heat emission on top of the fields of
 * P5HeatEmissionHall: two kind codes as shorts, the number of units, the radiation factor with a
 * flag beside it, and a power flag. CloneLeaf, Clone and CloneThis all go through the copy
 * constructor, which takes over all six values. Binary serialization writes a version key, the
 * base values and then the six values under their field names. The serialization constructor reads
 * the six values back by those same names.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Hall heating by radiant heaters (DIN V 18599-5): bright or dark radiators, ceiling radiant
    /// panels, their number and radiation factor.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionHallRadiantHeating : P5HeatEmissionHall, ISerializable, ICloneable
    {
        /// <summary>
        /// Written by GetObjectData; the serialization constructor does not read it and sets 10702
        /// again.
        /// </summary>
        private int m_SerVersionP5HeatEmissionHallRadiantHeating = 10702;

        protected short m_enumRadiantType;
        protected short m_enumCeilingRadiationEmissionType;
        /// <summary>
        /// A short, so the count is limited to 32767; the property stores any value, including 0
        /// and negative ones.
        /// </summary>
        protected short m_sNumUnits;
        /// <summary>
        /// Unlike the other five values it starts as true. A new or null-copied instance therefore
        /// has this flag set while fR_F is still 0.
        /// </summary>
        protected bool m_bR_F_Standard = true;
        protected float m_fR_F;
        protected bool m_bPowerLess50kW;

        /// <summary>
        /// Lets code that holds only a P0BaseClass get a copy of this exact subtype, so the radiant
        /// values survive a copy made through the base type.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionHallRadiantHeating(this);
        }

        /// <summary>
        /// Because ICloneable and ISerializable are listed again on this class, interface calls to
        /// Clone and GetObjectData reach these hiding members rather than the base ones.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P5HeatEmissionHallRadiantHeating CloneThis()
        {
            return new P5HeatEmissionHallRadiantHeating(this);
        }

        #region Constructors

        public P5HeatEmissionHallRadiantHeating(P5HeatEmissionHallRadiantHeating pExistingObject)
            : base(pExistingObject)
        {
            // With a null source only the base part is built; the six values keep their start
            // values (flag true, all the rest 0 or false).
            if (pExistingObject == null)
                return;
            m_enumRadiantType = pExistingObject.m_enumRadiantType;
            m_enumCeilingRadiationEmissionType = pExistingObject.m_enumCeilingRadiationEmissionType;
            m_sNumUnits = pExistingObject.m_sNumUnits;
            m_bR_F_Standard = pExistingObject.m_bR_F_Standard;
            m_fR_F = pExistingObject.m_fR_F;
            m_bPowerLess50kW = pExistingObject.m_bPowerLess50kW;
        }

        public P5HeatEmissionHallRadiantHeating()
        {
        }

        /// <summary>
        /// Created by DIN18599Building (NewHeatEmission...), which adds it to the emission table.
        /// </summary>
        internal P5HeatEmissionHallRadiantHeating(string pID, string pName)
        {
            // Fixes the emission kind: hall heating on a heat water circuit, with the hall
            // emission kind stored as the short code for radiant heating.
            m_strObjectID = pID;
            m_strName = pName;
            enHceEmissionType = P58Enums.HceEmissionType.HallHeating;
            enCircuitType = P0Enums.CircuitType.HeatWater;
            enumHallEmissionType = (short)P58Enums.HceHallEmissionType.RadiantHeating;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of radiant heater (P58Enums.HceRadiantType).</summary>
        public short enumRadiantType
        {
            get { return m_enumRadiantType; }
            set { m_enumRadiantType = value; }
        }

        public short enumCeilingRadiationEmissionType
        {
            get { return m_enumCeilingRadiationEmissionType; }
            set { m_enumCeilingRadiationEmissionType = value; }
        }

        public short sNumUnits
        {
            get { return m_sNumUnits; }
            set { m_sNumUnits = value; }
        }

        public bool bR_F_Standard
        {
            get { return m_bR_F_Standard; }
            set { m_bR_F_Standard = value; }
        }

        /// <summary>Radiation factor of the heaters.</summary>
        public float fR_F
        {
            get { return m_fR_F; }
            set { m_fR_F = value; }
        }

        /// <summary>True: heaters of less than 50 kW each.</summary>
        public bool bPowerLess50kW
        {
            get { return m_bPowerLess50kW; }
            set { m_bPowerLess50kW = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Each value is read by the key GetObjectData writes, with the getter that matches its
        /// stored type: GetInt16 for the shorts, GetBoolean for the flags and GetSingle for the
        /// factor. A key missing from the stream makes reading throw.
        /// </summary>
        protected P5HeatEmissionHallRadiantHeating(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumRadiantType = info.GetInt16("m_enumRadiantType");
            m_enumCeilingRadiationEmissionType = info.GetInt16("m_enumCeilingRadiationEmissionType");
            m_sNumUnits = info.GetInt16("m_sNumUnits");
            m_bR_F_Standard = info.GetBoolean("m_bR_F_Standard");
            m_fR_F = info.GetSingle("m_fR_F");
            m_bPowerLess50kW = info.GetBoolean("m_bPowerLess50kW");
            m_SerVersionP5HeatEmissionHallRadiantHeating = 10702;
        }

        /// <summary>
        /// Order: version key, base values, then the six values; a field added here also needs a
        /// matching read in the serialization constructor and a copy in the copy constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP5HeatEmissionHallRadiantHeating", m_SerVersionP5HeatEmissionHallRadiantHeating);
            base.GetObjectData(info, context);
            info.AddValue("m_enumRadiantType", m_enumRadiantType);
            info.AddValue("m_enumCeilingRadiationEmissionType", m_enumCeilingRadiationEmissionType);
            info.AddValue("m_sNumUnits", m_sNumUnits);
            info.AddValue("m_bR_F_Standard", m_bR_F_Standard);
            info.AddValue("m_fR_F", m_fR_F);
            info.AddValue("m_bPowerLess50kW", m_bPowerLess50kW);
        }

        #endregion //Serialization
    }
}
