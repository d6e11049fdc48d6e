/*
 * Holds the battery data of the renewable generation unit in two layers. P9BatteryStorage keeps
 * the effective capacity and the efficiency that the balance uses. P9Battery adds the kind of
 * battery and the values given for it, with -1 standing for a value not given. Each layer's copy
 * constructor copies its own fields after the base constructor has copied the inherited ones, so a
 * P9Battery copy carries all five values. Saving and loading are layered the same way: each class
 * writes a version key and its own fields under the names its deserialization constructor reads
 * back.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P9Renewable
{
    /// <summary>
    /// Battery storage of the electricity produced (DIN V 18599-9): effective capacity and
    /// efficiency as used in the balance.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9BatteryStorage : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Reached through P0BaseClass cloning. The copy constructor does the field copying, so a
        /// new field must also be added there, or it is lost in every clone.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P9BatteryStorage(this);
        }

        /// <summary>
        /// Hides the inherited Clone and returns the copy boxed as object, so callers must cast.
        /// The class lists ICloneable again, so a call through that interface reaches this method.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P9BatteryStorage CloneThis()
        {
            return new P9BatteryStorage(this);
        }

        private int m_SerVersionP9BatteryStorage = 10702;

        /// <summary>effective storage capacity [kWh]</summary>
        protected float m_fC_eff;
        /// <summary>efficiency of the storage</summary>
        protected float m_feta;

        /// <summary>
        /// With a null source, capacity and efficiency stay at their default of 0.
        /// </summary>
        public P9BatteryStorage(P9BatteryStorage pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fC_eff = pExistingObject.m_fC_eff;
            m_feta = pExistingObject.m_feta;
        }

        public P9BatteryStorage() : base()
        {
        }

        public float fC_eff { get { return m_fC_eff; } set { m_fC_eff = value; } }
        public float feta { get { return m_feta; } set { m_feta = value; } }

        /// <summary>
        /// Reads the keys that GetObjectData writes. SerializationInfo throws a
        /// SerializationException when a key is missing, so renaming a key breaks the loading of
        /// saved files.
        /// </summary>
        protected P9BatteryStorage(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9BatteryStorage");
            m_fC_eff = info.GetSingle("m_fC_eff");
            m_feta = info.GetSingle("m_feta");
        }

        /// <summary>
        /// Writes the version key first, then the base values, then the own fields. The order is
        /// free because values are looked up by name, but each name must match the constructor
        /// above.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9BatteryStorage", m_SerVersionP9BatteryStorage);
            base.GetObjectData(info, context);
            info.AddValue("m_fC_eff", m_fC_eff);
            info.AddValue("m_feta", m_feta);
        }
    }

    /// <summary>
    /// Battery of the renewable generation unit: the kind of battery and the capacity and
    /// efficiency given for it; the calculator sets the values used (fC_eff, feta) from them or
    /// from the standard values.
    /// </summary>
    [Serializable()]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P9Battery : P9BatteryStorage, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P9Battery(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P9Battery CloneThis()
        {
            return new P9Battery(this);
        }

        private int m_SerVersionP9Battery = 10702;

        /// <summary>
        /// The kind of battery is kept as a raw number; neither the setter nor loading checks its
        /// range.
        /// </summary>
        private Int16 m_enumBatteryType;
        /// <summary>effective capacity given [kWh]; -1 when not given</summary>
        private float m_fC_eff_design = -1;
        /// <summary>efficiency given; -1 when not given</summary>
        private float m_feta_design = -1;

        /// <summary>
        /// Chains to the P9BatteryStorage copy constructor, which copies fC_eff and feta. It then
        /// copies the kind and the two given values, so a -1 in the source stays -1 in the copy.
        /// </summary>
        public P9Battery(P9Battery pExistingObject) : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumBatteryType = pExistingObject.m_enumBatteryType;
            m_fC_eff_design = pExistingObject.m_fC_eff_design;
            m_feta_design = pExistingObject.m_feta_design;
        }

        public P9Battery() : base()
        {
        }

        public Int16 enumBatteryType { get { return m_enumBatteryType; } set { m_enumBatteryType = value; } }
        public float fC_eff_design { get { return m_fC_eff_design; } set { m_fC_eff_design = value; } }
        public float feta_design { get { return m_feta_design; } set { m_feta_design = value; } }

        /// <summary>
        /// The base constructor has already read capacity and efficiency. A file saved with a value
        /// not given brings back -1, overwriting the initializer's -1 with the same value.
        /// </summary>
        protected P9Battery(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP9Battery");
            m_enumBatteryType = info.GetInt16("m_enumBatteryType");
            m_fC_eff_design = info.GetSingle("m_fC_eff_design");
            m_feta_design = info.GetSingle("m_feta_design");
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP9Battery", m_SerVersionP9Battery);
            base.GetObjectData(info, context);
            info.AddValue("m_enumBatteryType", m_enumBatteryType);
            info.AddValue("m_fC_eff_design", m_fC_eff_design);
            info.AddValue("m_feta_design", m_feta_design);
        }
    }
}
