/*
 * Defines the emission types of Part 7 cooling: a base class that holds the circuit type, plus an
 * air subclass and a cold-water-for-AC subclass. Each class copies itself through its copy
 * constructor, which CloneLeaf, Clone and CloneThis all reach. Each class saves itself through
 * ISerializable: GetObjectData writes a version number for its own class level, then the base
 * data, then its own fields, and the protected constructor reads the same keys back. CanBeDeleted
 * guards deletion with the inherited reference count.
 */
using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Base class of the emission types of Part 7: the building keeps one object per emission type
    /// in P7Emissions, and the P7EmissionComponent objects of the circuits refer to it by ID
    /// (reference counted).
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7Emission : P0ComponentHVAC, ISerializable, ICloneable
    {
        /// <summary>
        /// Because CloneLeaf is an override, a call through a P0BaseClass reference still yields
        /// the runtime type; every subclass below overrides it for this reason.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7Emission(this);
        }

        /// <summary>
        /// ICloneable needs an object result, so the typed copy is left to CloneThis.
        /// </summary>
        public object Clone()
        {
            return CloneThis();
        }

        public P7Emission CloneThis()
        {
            return new P7Emission(this);
        }

        /// <summary>
        /// Each class level writes its own version entry under its own key, so base and subclass
        /// versions are stored side by side.
        /// </summary>
        private int m_SerVersionP7Emission = 10702;

        /// <summary>
        /// Stays NotDefined until a setter or a subclass's internal constructor assigns Air or
        /// ColdWaterForAC.
        /// </summary>
        protected CircuitType m_enCircuitType = CircuitType.NotDefined;

        /// <summary>
        /// Copy-Konstruktor: für SR.Clone() und für explizites Clonen
        /// </summary>
        public P7Emission(P7Emission pExistingObject)
            : base(pExistingObject)
        {
            // With a null source only the base constructor runs, and the circuit type stays
            // NotDefined.
            if (pExistingObject == null)
                return;
            m_enCircuitType = pExistingObject.m_enCircuitType;
        }

        public P7Emission()
        {
        }

        ~P7Emission()
        {
        }

        /// <summary>
        /// An emission type cannot be deleted while any emission component refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            // Gives false for any positive count; for example, two linked components give 2 and
            // false, and once both have released the link the count is 0 and the result is true.
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        public CircuitType enCircuitType { get { return m_enCircuitType; } set { m_enCircuitType = value; } }
        /// <summary>Int16 view of enCircuitType for COM</summary>
        public Int16 enumCircuitType { get { return (Int16)m_enCircuitType; } set { m_enCircuitType = (CircuitType)value; } }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7Emission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // GetInt32 throws SerializationException if the key is absent, so every stored object
            // must carry this entry.
            int iSerVersion = info.GetInt32("m_SerVersionP7Emission");
            m_enCircuitType = (CircuitType)info.GetValue("m_enCircuitType", typeof(CircuitType));
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Each class lists ISerializable again, so the formatter calls the most derived public
            // GetObjectData; each level must call base.GetObjectData, or the inherited fields are
            // not written.
            info.AddValue("m_SerVersionP7Emission", m_SerVersionP7Emission);
            base.GetObjectData(info, context);
            info.AddValue("m_enCircuitType", m_enCircuitType);
        }
    }

    /// <summary>
    /// Emission type of an air circuit: efficiencies of the air heater and air cooler emission.
    /// With the standard flag set, the calculator takes the standard value.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7AirEmission : P7Emission, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7AirEmission(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7AirEmission CloneThis()
        {
            return new P7AirEmission(this);
        }

        private int m_SerVersionP7AirEmission = 10702;

        /// <summary>Nutzungsgrad der Übergabe Heizluft</summary>
        private float m_feta_vh_ce;
        /// <summary>
        /// Both standard flags start true, so a new air emission uses the standard value until the
        /// flag is cleared; the efficiency fields start at 0.
        /// </summary>
        private bool m_beta_vh_ce_Standard = true;
        /// <summary>Nutzungsgrad der Übergabe Kühlluft</summary>
        private float m_feta_vc_ce;
        private bool m_beta_vc_ce_Standard = true;

        public P7AirEmission(P7AirEmission pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            // All four values are copied, so a clone keeps both the user efficiencies and their
            // standard flags.
            m_feta_vh_ce = pExistingObject.m_feta_vh_ce;
            m_beta_vh_ce_Standard = pExistingObject.m_beta_vh_ce_Standard;
            m_feta_vc_ce = pExistingObject.m_feta_vc_ce;
            m_beta_vc_ce_Standard = pExistingObject.m_beta_vc_ce_Standard;
        }

        public P7AirEmission()
        {
        }

        ~P7AirEmission()
        {
        }

        /// <summary>
        /// Sets only the ID, the name and the Air circuit type; no building is bound here.
        /// </summary>
        internal P7AirEmission(string pID, string pName)
        {
            strObjectID = pID;
            strName = pName;
            enCircuitType = CircuitType.Air;
        }

        public float feta_vh_ce { get { return m_feta_vh_ce; } set { m_feta_vh_ce = value; } }
        public bool beta_vh_ce_Standard { get { return m_beta_vh_ce_Standard; } set { m_beta_vh_ce_Standard = value; } }
        public float feta_vc_ce { get { return m_feta_vc_ce; } set { m_feta_vc_ce = value; } }
        public bool beta_vc_ce_Standard { get { return m_beta_vc_ce_Standard; } set { m_beta_vc_ce_Standard = value; } }

        protected P7AirEmission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7AirEmission");
            // All four keys are read unconditionally, so the data must contain each one that
            // GetObjectData writes.
            m_feta_vh_ce = info.GetSingle("m_feta_vh_ce");
            m_beta_vh_ce_Standard = info.GetBoolean("m_beta_vh_ce_Standard");
            m_feta_vc_ce = info.GetSingle("m_feta_vc_ce");
            m_beta_vc_ce_Standard = info.GetBoolean("m_beta_vc_ce_Standard");
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7AirEmission", m_SerVersionP7AirEmission);
            base.GetObjectData(info, context);
            info.AddValue("m_feta_vh_ce", m_feta_vh_ce);
            info.AddValue("m_beta_vh_ce_Standard", m_beta_vh_ce_Standard);
            info.AddValue("m_feta_vc_ce", m_feta_vc_ce);
            info.AddValue("m_beta_vc_ce_Standard", m_beta_vc_ce_Standard);
        }
    }

    /// <summary>
    /// Emission type of a cold-water circuit for AC (the cooler of the AC unit). The emission
    /// efficiencies come from the method parameters (Get_eta_c_ac_ce).
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7ColdWaterForACEmission : P7Emission, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdWaterForACEmission(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7ColdWaterForACEmission CloneThis()
        {
            return new P7ColdWaterForACEmission(this);
        }

        private int m_SerVersionP7ColdWaterForACEmission = 10702;

        /// <summary>
        /// No own fields to copy; the base constructor carries over the circuit type.
        /// </summary>
        public P7ColdWaterForACEmission(P7ColdWaterForACEmission pExistingObject)
            : base(pExistingObject)
        {
        }

        public P7ColdWaterForACEmission()
        {
        }

        ~P7ColdWaterForACEmission()
        {
        }

        /// <summary>
        /// Fixes the circuit type to ColdWaterForAC; this class adds no further data.
        /// </summary>
        internal P7ColdWaterForACEmission(string pID, string pName)
        {
            strObjectID = pID;
            strName = pName;
            enCircuitType = CircuitType.ColdWaterForAC;
        }

        protected P7ColdWaterForACEmission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Only the version key is read here, because the class stores nothing beyond the base
            // data.
            int iSerVersion = info.GetInt32("m_SerVersionP7ColdWaterForACEmission");
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Follows the same order as the other levels: this level's version first, then the
            // base data, which includes the circuit type.
            info.AddValue("m_SerVersionP7ColdWaterForACEmission", m_SerVersionP7ColdWaterForACEmission);
            base.GetObjectData(info, context);
        }
    }
}
