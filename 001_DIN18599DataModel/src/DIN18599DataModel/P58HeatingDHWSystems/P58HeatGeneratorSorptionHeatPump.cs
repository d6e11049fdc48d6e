/*
 * Stores the input data of a gas sorption heat pump on top of the generator base class: a short
 * kind code, a flag for the part load data, and two power values in kW. The copy constructor, the
 * deserializing constructor and GetObjectData each handle all four fields by name, and a new field
 * must be added to each of them. CloneLeaf, Clone and CloneThis all build a new object through the
 * copy constructor.
 */
using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using System.Collections;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Gas sorption heat pump object of DIN V 18599-5/-8: kind of sorption heat pump, the standard or
    /// manufacturer's part load data, the lower modulation limit and the rated electric power.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorSorptionHeatPump : P58Generator, ISerializable, ICloneable
    {
        /// <summary>
        /// Version tag written first in this class's part of the stream; loading sets it to 10702
        /// without reading it.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorSorptionHeatPump = 10702;

        protected short m_enumHeatPumpType;
        /// <summary>
        /// Starts true while the two power values start at zero.
        /// </summary>
        protected bool m_bDataPerBin_Standard = true;
        protected float m_fP_int_lower;
        protected float m_fP_n_WP;

        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorSorptionHeatPump(this);
        }

        /// <summary>
        /// Hides the base Clone; the re-listed ICloneable maps to this method for this type.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorSorptionHeatPump CloneThis()
        {
            return new P58HeatGeneratorSorptionHeatPump(this);
        }

        #region Constructors

        public P58HeatGeneratorSorptionHeatPump(P58HeatGeneratorSorptionHeatPump pExistingObject)
            : base(pExistingObject)
        {
            // With a null source the fields keep their initial values: the flag true, the rest
            // zero.
            if (pExistingObject == null)
                return;
            m_enumHeatPumpType = pExistingObject.m_enumHeatPumpType;
            m_bDataPerBin_Standard = pExistingObject.m_bDataPerBin_Standard;
            m_fP_int_lower = pExistingObject.m_fP_int_lower;
            m_fP_n_WP = pExistingObject.m_fP_n_WP;
        }

        public P58HeatGeneratorSorptionHeatPump()
        {
        }

        /// <summary>
        /// Sets identifier and name on the inherited fields and marks the generation type as
        /// SorptionGasHeatPump, which the parameterless constructor does not do here.
        /// </summary>
        internal P58HeatGeneratorSorptionHeatPump(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enGenerationType = P58Enums.HgHeatGenerationType.SorptionGasHeatPump;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of gas sorption heat pump (P58Enums.HgGasSorptionHeatPumpType).</summary>
        public short enumHeatPumpType
        {
            get { return m_enumHeatPumpType; }
            // Any short is stored; it is not checked against P58Enums.HgGasSorptionHeatPumpType.
            set { m_enumHeatPumpType = value; }
        }

        public bool bDataPerBin_Standard
        {
            get { return m_bDataPerBin_Standard; }
            set { m_bDataPerBin_Standard = value; }
        }

        /// <summary>Lower modulation limit of the heat output in kW.</summary>
        public float fP_int_lower
        {
            get { return m_fP_int_lower; }
            set { m_fP_int_lower = value; }
        }

        /// <summary>Heat output of the heat pump part in kW.</summary>
        public float fP_n_WP
        {
            get { return m_fP_n_WP; }
            set { m_fP_n_WP = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Base data is read first, then the four fields by the keys GetObjectData uses; a missing
        /// key throws a SerializationException.
        /// </summary>
        protected P58HeatGeneratorSorptionHeatPump(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumHeatPumpType = info.GetInt16("m_enumHeatPumpType");
            m_bDataPerBin_Standard = info.GetBoolean("m_bDataPerBin_Standard");
            m_fP_int_lower = info.GetSingle("m_fP_int_lower");
            m_fP_n_WP = info.GetSingle("m_fP_n_WP");
            m_SerVersionP58HeatGeneratorSorptionHeatPump = 10702;
        }

        /// <summary>
        /// Hides the base method. The re-listed ISerializable makes the formatter call this one, so
        /// it calls base.GetObjectData itself before writing its own fields.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorSorptionHeatPump", m_SerVersionP58HeatGeneratorSorptionHeatPump);
            base.GetObjectData(info, context);
            info.AddValue("m_enumHeatPumpType", m_enumHeatPumpType);
            info.AddValue("m_bDataPerBin_Standard", m_bDataPerBin_Standard);
            info.AddValue("m_fP_int_lower", m_fP_int_lower);
            info.AddValue("m_fP_n_WP", m_fP_n_WP);
        }

        #endregion //Serialization
    }
}
