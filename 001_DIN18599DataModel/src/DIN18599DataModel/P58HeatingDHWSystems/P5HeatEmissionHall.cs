/*
 * Holds the input data shared by the hall heating emissions: short codes for the hall heating
 * kinds, residual heat delivery, warm air emission and blow-off temperature, flags for direct
 * heating and recirculation, the air outlet temperature, and the fan and emission auxiliary powers
 * with their Standard flags and factors. The copy constructor copies every field one by one. The
 * serialization pair writes and reads the same keys in the same order, version first, then the
 * base data. Only ff_h_ce_aux is left out of the stream, so a deserialized object has it at zero.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Common part of the hall heating emissions of DIN V 18599-5 (warm air, radiant and floor heating
    /// in halls): kind and detailed kind of the hall heating, the auxiliary power of fans and
    /// burners with their Standard flags, the air outlet temperature and the way residual heat is
    /// delivered.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatEmissionHall : P5EmissionData, ISerializable, ICloneable
    {
        private int m_SerVersionP5HeatEmissionHall = 10702;

        /// <summary>
        /// The kind fields are shorts holding enum codes; their setters make no range check, so any
        /// short value is stored and serialized as is.
        /// </summary>
        protected short m_enumHallEmissionType;
        protected short m_enumHallEmissionTypeDetailed;
        protected short m_enumResidualHeatDeliveryMethod;
        protected bool m_bHeatingDirect;
        protected bool m_bWithRecirculation;
        protected short m_enumHeatAirEmissionType;
        protected short m_enumBlowOffTemperature;
        protected float m_fTheta_L;
        /// <summary>
        /// These two flags start true on a new object, while the other flags start false; a copy or
        /// a deserialized object takes the stored value instead.
        /// </summary>
        protected bool m_bP_h_aux_Standard = true;
        protected float m_fP_h_aux;
        protected bool m_bP_h_ce_aux_Standard = true;
        protected float m_fP_h_ce_aux;
        /// <summary>
        /// Starts at -1, so a new object reads as having no design factor until one is set; copies
        /// and the stream keep whatever value was stored.
        /// </summary>
        protected float m_ff_h_ce_aux_design = -1.0f;
        /// <summary>
        /// Not written by GetObjectData nor read by the deserialization constructor, so its value
        /// survives only in memory and in copies.
        /// </summary>
        protected float m_ff_h_ce_aux;

        /// <summary>
        /// The override is what a call through P0BaseClass reaches; it builds the copy through the
        /// same copy constructor as Clone and CloneThis.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatEmissionHall(this);
        }

        /// <summary>
        /// Hides the base member with new, so through a base-type reference the base's Clone runs
        /// instead of this one.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P5HeatEmissionHall CloneThis()
        {
            return new P5HeatEmissionHall(this);
        }

        #region Constructors

        public P5HeatEmissionHall(P5HeatEmissionHall pExistingObject)
            : base(pExistingObject)
        {
            // A null source leaves every field at its initializer: both Standard flags true, the
            // design factor -1, the rest zero or false.
            if (pExistingObject == null)
                return;
            m_enumHallEmissionType = pExistingObject.m_enumHallEmissionType;
            m_enumHallEmissionTypeDetailed = pExistingObject.m_enumHallEmissionTypeDetailed;
            m_enumResidualHeatDeliveryMethod = pExistingObject.m_enumResidualHeatDeliveryMethod;
            m_bHeatingDirect = pExistingObject.m_bHeatingDirect;
            m_bWithRecirculation = pExistingObject.m_bWithRecirculation;
            m_enumHeatAirEmissionType = pExistingObject.m_enumHeatAirEmissionType;
            m_enumBlowOffTemperature = pExistingObject.m_enumBlowOffTemperature;
            m_fTheta_L = pExistingObject.m_fTheta_L;
            m_bP_h_aux_Standard = pExistingObject.m_bP_h_aux_Standard;
            m_fP_h_aux = pExistingObject.m_fP_h_aux;
            m_bP_h_ce_aux_Standard = pExistingObject.m_bP_h_ce_aux_Standard;
            m_fP_h_ce_aux = pExistingObject.m_fP_h_ce_aux;
            // The design factor is copied with its sign, so a source holding -1 gives a copy that
            // also has no design factor.
            m_ff_h_ce_aux_design = pExistingObject.m_ff_h_ce_aux_design;
            m_ff_h_ce_aux = pExistingObject.m_ff_h_ce_aux;
        }

        public P5HeatEmissionHall()
        {
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of hall heating (P58Enums.HceHallEmissionType).</summary>
        public short enumHallEmissionType
        {
            get { return m_enumHallEmissionType; }
            set { m_enumHallEmissionType = value; }
        }

        public short enumHallEmissionTypeDetailed
        {
            get { return m_enumHallEmissionTypeDetailed; }
            set { m_enumHallEmissionTypeDetailed = value; }
        }

        public short enumResidualHeatDeliveryMethod
        {
            get { return m_enumResidualHeatDeliveryMethod; }
            set { m_enumResidualHeatDeliveryMethod = value; }
        }

        public bool bHeatingDirect
        {
            get { return m_bHeatingDirect; }
            set { m_bHeatingDirect = value; }
        }

        public bool bWithRecirculation
        {
            get { return m_bWithRecirculation; }
            set { m_bWithRecirculation = value; }
        }

        public short enumHeatAirEmissionType
        {
            get { return m_enumHeatAirEmissionType; }
            set { m_enumHeatAirEmissionType = value; }
        }

        public short enumBlowOffTemperature
        {
            get { return m_enumBlowOffTemperature; }
            set { m_enumBlowOffTemperature = value; }
        }

        /// <summary>Air outlet temperature in °C.</summary>
        public float fTheta_L
        {
            get { return m_fTheta_L; }
            set { m_fTheta_L = value; }
        }

        public bool bP_h_aux_Standard
        {
            get { return m_bP_h_aux_Standard; }
            set { m_bP_h_aux_Standard = value; }
        }

        /// <summary>Auxiliary power of fans in W.</summary>
        public float fP_h_aux
        {
            get { return m_fP_h_aux; }
            set { m_fP_h_aux = value; }
        }

        public bool bP_h_ce_aux_Standard
        {
            get { return m_bP_h_ce_aux_Standard; }
            set { m_bP_h_ce_aux_Standard = value; }
        }

        /// <summary>Auxiliary power of the emission in W.</summary>
        public float fP_h_ce_aux
        {
            get { return m_fP_h_ce_aux; }
            set { m_fP_h_ce_aux = value; }
        }

        /// <summary>Design factor of the auxiliary energy; negative means not given.</summary>
        public float ff_h_ce_aux_design
        {
            get { return m_ff_h_ce_aux_design; }
            set { m_ff_h_ce_aux_design = value; }
        }

        /// <summary>Factor of the auxiliary energy used in the calculation.</summary>
        public float ff_h_ce_aux
        {
            get { return m_ff_h_ce_aux; }
            set { m_ff_h_ce_aux = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P5HeatEmissionHall(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // The fields are read under the same keys GetObjectData writes; none of these reads is
            // guarded, so a stream lacking any key makes the SerializationInfo getter throw.
            m_enumHallEmissionType = info.GetInt16("m_enumHallEmissionType");
            m_enumHallEmissionTypeDetailed = info.GetInt16("m_enumHallEmissionTypeDetailed");
            m_enumResidualHeatDeliveryMethod = info.GetInt16("m_enumResidualHeatDeliveryMethod");
            m_bHeatingDirect = info.GetBoolean("m_bHeatingDirect");
            m_bWithRecirculation = info.GetBoolean("m_bWithRecirculation");
            m_enumHeatAirEmissionType = info.GetInt16("m_enumHeatAirEmissionType");
            m_enumBlowOffTemperature = info.GetInt16("m_enumBlowOffTemperature");
            m_fTheta_L = info.GetSingle("m_fTheta_L");
            m_bP_h_aux_Standard = info.GetBoolean("m_bP_h_aux_Standard");
            m_fP_h_aux = info.GetSingle("m_fP_h_aux");
            m_bP_h_ce_aux_Standard = info.GetBoolean("m_bP_h_ce_aux_Standard");
            m_fP_h_ce_aux = info.GetSingle("m_fP_h_ce_aux");
            m_ff_h_ce_aux_design = info.GetSingle("m_ff_h_ce_aux_design");
            // The version field is reset to the current value after reading; the version key held
            // in the stream is not consulted here.
            m_SerVersionP5HeatEmissionHall = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version key is written before the base data and the fields; each key name must
            // match the one the deserialization constructor reads.
            info.AddValue("m_SerVersionP5HeatEmissionHall", m_SerVersionP5HeatEmissionHall);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHallEmissionType", m_enumHallEmissionType);
            info.AddValue("m_enumHallEmissionTypeDetailed", m_enumHallEmissionTypeDetailed);
            info.AddValue("m_enumResidualHeatDeliveryMethod", m_enumResidualHeatDeliveryMethod);
            info.AddValue("m_bHeatingDirect", m_bHeatingDirect);
            info.AddValue("m_bWithRecirculation", m_bWithRecirculation);
            info.AddValue("m_enumHeatAirEmissionType", m_enumHeatAirEmissionType);
            info.AddValue("m_enumBlowOffTemperature", m_enumBlowOffTemperature);
            info.AddValue("m_fTheta_L", m_fTheta_L);
            info.AddValue("m_bP_h_aux_Standard", m_bP_h_aux_Standard);
            info.AddValue("m_fP_h_aux", m_fP_h_aux);
            info.AddValue("m_bP_h_ce_aux_Standard", m_bP_h_ce_aux_Standard);
            info.AddValue("m_fP_h_ce_aux", m_fP_h_ce_aux);
            info.AddValue("m_ff_h_ce_aux_design", m_ff_h_ce_aux_design);
        }

        #endregion //Serialization
    }
}
