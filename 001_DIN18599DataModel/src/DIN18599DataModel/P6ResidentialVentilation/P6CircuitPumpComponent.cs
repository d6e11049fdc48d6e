/*
 * Fan settings added to the shared pump component of a ventilation distribution: whether fan
 * auxiliary energy is computed, standard or given fan power, fan type, fan power and fan count.
 * The copy constructor, the clone methods and the deserializing constructor each fill the same
 * five fields, and GetObjectData writes them under the key names the deserializing constructor
 * reads back.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Fan of a residential ventilation distribution (P6HeatAirDistribution.NewPump). With
    /// bP_Vent_Standard the calculator takes the standard specific fan power (Wh/m³) and scales it
    /// with the air volume and the mean mechanical air change; otherwise fP_Vent is the fan power
    /// in W. The monthly auxiliary energy is fan power × sNumFans × operating hours.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6CircuitPumpComponent : P58CircuitPumpComponent, ISerializable, ICloneable
    {
        /// <summary>
        /// Saved under a key named after this class, so it sits beside the base class's version
        /// entry without clashing; on load it is set to 10702 rather than read.
        /// </summary>
        private int m_SerVersionP6CircuitPumpComponent = 10702;
        /// <summary>
        /// These initial values (true, true, one fan) hold for objects made by the default or
        /// internal constructor and for a copy of a null source; loading replaces them with the
        /// saved values.
        /// </summary>
        protected bool m_bCalculateAuxiliaryEnergyFans = true;
        protected bool m_bP_Vent_Standard = true;
        protected short m_enumFanType;
        protected float m_fP_Vent;
        protected short m_sNumFans = 1;

        /// <summary>
        /// Overrides the base clone hook, so copying through a P0BaseClass reference still yields
        /// this type with its fan fields.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P6CircuitPumpComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        /// <summary>
        /// Declared new, so a call through a base-typed reference runs the base CloneThis and not
        /// this one.
        /// </summary>
        public new P6CircuitPumpComponent CloneThis()
        {
            return new P6CircuitPumpComponent(this);
        }

        #region Constructors

        public P6CircuitPumpComponent(P6CircuitPumpComponent pExistingObject)
            : base(pExistingObject)
        {
            // With a null source the base copy constructor also receives null, and the fields keep
            // their initial values.
            if (pExistingObject == null)
                return;
            m_bCalculateAuxiliaryEnergyFans = pExistingObject.m_bCalculateAuxiliaryEnergyFans;
            m_bP_Vent_Standard = pExistingObject.m_bP_Vent_Standard;
            m_enumFanType = pExistingObject.m_enumFanType;
            m_fP_Vent = pExistingObject.m_fP_Vent;
            m_sNumFans = pExistingObject.m_sNumFans;
        }

        public P6CircuitPumpComponent()
        {
        }

        internal P6CircuitPumpComponent(string pID, string pName, DIN18599Building pBuilding)
            : base(pID, pName, pBuilding)
        {
        }

        #endregion //Constructors

        #region Properties

        public bool bCalculateAuxiliaryEnergyFans
        {
            get { return m_bCalculateAuxiliaryEnergyFans; }
            set { m_bCalculateAuxiliaryEnergyFans = value; }
        }

        public bool bP_Vent_Standard
        {
            get { return m_bP_Vent_Standard; }
            set { m_bP_Vent_Standard = value; }
        }

        /// <summary>Fan type (P6Enums.RVFanType codes: AC or DC).</summary>
        public short enumFanType
        {
            get { return m_enumFanType; }
            set { m_enumFanType = value; }
        }

        public float fP_Vent
        {
            get { return m_fP_Vent; }
            set { m_fP_Vent = value; }
        }

        public short sNumFans
        {
            get { return m_sNumFans; }
            set { m_sNumFans = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Each key must be present in the stream, otherwise the typed getters throw a
        /// SerializationException.
        /// </summary>
        protected P6CircuitPumpComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_bCalculateAuxiliaryEnergyFans = info.GetBoolean("m_bCalculateAuxiliaryEnergyFans");
            m_bP_Vent_Standard = info.GetBoolean("m_bP_Vent_Standard");
            m_enumFanType = info.GetInt16("m_enumFanType");
            m_fP_Vent = info.GetSingle("m_fP_Vent");
            m_sNumFans = info.GetInt16("m_sNumFans");
            m_SerVersionP6CircuitPumpComponent = 10702;
        }

        /// <summary>
        /// Declared new, so the key names here must stay identical to those read in the
        /// deserializing constructor.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6CircuitPumpComponent", m_SerVersionP6CircuitPumpComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_bCalculateAuxiliaryEnergyFans", m_bCalculateAuxiliaryEnergyFans);
            info.AddValue("m_bP_Vent_Standard", m_bP_Vent_Standard);
            info.AddValue("m_enumFanType", m_enumFanType);
            info.AddValue("m_fP_Vent", m_fP_Vent);
            info.AddValue("m_sNumFans", m_sNumFans);
        }

        #endregion //Serialization
    }
}
