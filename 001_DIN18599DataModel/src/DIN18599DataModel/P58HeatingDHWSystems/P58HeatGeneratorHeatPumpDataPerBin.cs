/*
 * Holds one operating point of a heat pump as float values plus a data-kind enumeration, and moves
 * them between copies and serialization streams. The copy constructor, the deserializing
 * constructor and GetObjectData each handle every field by name. A new field therefore has to be
 * added in all three, with the same key in the last two. CloneLeaf, Clone and CloneThis all end in
 * the copy constructor and return a new object with the same values. The stream holds a version
 * number first, then the base class data, then this class's values.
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
    /// One operating point of a heat pump from the manufacturer's data or the standard tables
    /// (DIN V 18599-5, 6.3.4): source and sink temperature, electric power, COP and the kind of
    /// data (heating, DHW, single or multi stage).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorHeatPumpDataPerBin : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Version tag written at the head of this class's part of the stream.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorHeatPumpDataPerBin = 10702;

        protected float m_ftheta_source_i;
        protected float m_ftheta_sink_i;
        protected float m_fp_el_x_WP_i;
        protected float m_fCOP_t_x_i;
        protected float m_fepsilon_el_h_WP_i;
        protected float m_fCOP_w_t_i;
        protected float m_fPhi_g_rel_i;
        protected P58Enums.HpHeatPumpDataClassType m_enDataType;
        protected float m_fVdotAtDatapoint;

        /// <summary>
        /// Overrides the base member, so a call through a P0BaseClass reference also returns a full
        /// P58HeatGeneratorHeatPumpDataPerBin.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorHeatPumpDataPerBin(this);
        }

        /// <summary>
        /// Hides rather than overrides the base Clone. Because the class lists ICloneable again,
        /// ICloneable.Clone on this type maps here, while a call on a P0BaseClass reference reaches
        /// the base version.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorHeatPumpDataPerBin CloneThis()
        {
            return new P58HeatGeneratorHeatPumpDataPerBin(this);
        }

        #region Constructors

        /// <summary>
        /// Copies the base part through the base copy constructor, then every field of this class.
        /// </summary>
        public P58HeatGeneratorHeatPumpDataPerBin(P58HeatGeneratorHeatPumpDataPerBin pExistingObject)
            : base(pExistingObject)
        {
            // With a null source the fields keep their defaults: zero for the floats and enum
            // value 0 for the data kind.
            if (pExistingObject == null)
                return;
            m_ftheta_source_i = pExistingObject.m_ftheta_source_i;
            m_ftheta_sink_i = pExistingObject.m_ftheta_sink_i;
            m_fp_el_x_WP_i = pExistingObject.m_fp_el_x_WP_i;
            m_fCOP_t_x_i = pExistingObject.m_fCOP_t_x_i;
            m_fepsilon_el_h_WP_i = pExistingObject.m_fepsilon_el_h_WP_i;
            m_fCOP_w_t_i = pExistingObject.m_fCOP_w_t_i;
            m_fPhi_g_rel_i = pExistingObject.m_fPhi_g_rel_i;
            m_enDataType = pExistingObject.m_enDataType;
            m_fVdotAtDatapoint = pExistingObject.m_fVdotAtDatapoint;
        }

        public P58HeatGeneratorHeatPumpDataPerBin()
        {
        }

        /// <summary>
        /// Passes identifier and name to the base constructor; all values start at zero.
        /// </summary>
        internal P58HeatGeneratorHeatPumpDataPerBin(string pID, string pName)
            : base(pID, pName)
        {
        }

        #endregion //Constructors

        /// <summary>
        /// Int16 view of the kind of data for COM callers.
        /// </summary>
        public short enumDataType
        {
            get { return (short)m_enDataType; }
            // The cast is not checked, so any short is stored, even one with no named member in
            // HpHeatPumpDataClassType, and the getter returns it unchanged.
            set { m_enDataType = (P58Enums.HpHeatPumpDataClassType)value; }
        }

        #region Properties

        /// <summary>Source temperature in °C.</summary>
        public float ftheta_source_i
        {
            get { return m_ftheta_source_i; }
            set { m_ftheta_source_i = value; }
        }

        /// <summary>Sink (flow) temperature in °C.</summary>
        public float ftheta_sink_i
        {
            get { return m_ftheta_sink_i; }
            set { m_ftheta_sink_i = value; }
        }

        /// <summary>Electric power in kW.</summary>
        public float fp_el_x_WP_i
        {
            get { return m_fp_el_x_WP_i; }
            set { m_fp_el_x_WP_i = value; }
        }

        /// <summary>Coefficient of performance at the point.</summary>
        public float fCOP_t_x_i
        {
            get { return m_fCOP_t_x_i; }
            set { m_fCOP_t_x_i = value; }
        }

        public float fepsilon_el_h_WP_i
        {
            get { return m_fepsilon_el_h_WP_i; }
            set { m_fepsilon_el_h_WP_i = value; }
        }

        /// <summary>Coefficient of performance for DHW at the point.</summary>
        public float fCOP_w_t_i
        {
            get { return m_fCOP_w_t_i; }
            set { m_fCOP_w_t_i = value; }
        }

        /// <summary>Heating capacity relative to the nominal capacity at the point.</summary>
        public float fPhi_g_rel_i
        {
            get { return m_fPhi_g_rel_i; }
            set { m_fPhi_g_rel_i = value; }
        }

        public P58Enums.HpHeatPumpDataClassType enDataType
        {
            get { return m_enDataType; }
            set { m_enDataType = value; }
        }

        public float fVdotAtDatapoint
        {
            get { return m_fVdotAtDatapoint; }
            set { m_fVdotAtDatapoint = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Reads each value under the key GetObjectData writes. A missing key makes GetSingle or
        /// GetValue throw a SerializationException, so a stream lacking any of these keys cannot be
        /// loaded.
        /// </summary>
        protected P58HeatGeneratorHeatPumpDataPerBin(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_ftheta_source_i = info.GetSingle("m_ftheta_source_i");
            m_ftheta_sink_i = info.GetSingle("m_ftheta_sink_i");
            m_fp_el_x_WP_i = info.GetSingle("m_fp_el_x_WP_i");
            m_fCOP_t_x_i = info.GetSingle("m_fCOP_t_x_i");
            m_fepsilon_el_h_WP_i = info.GetSingle("m_fepsilon_el_h_WP_i");
            m_fCOP_w_t_i = info.GetSingle("m_fCOP_w_t_i");
            m_fPhi_g_rel_i = info.GetSingle("m_fPhi_g_rel_i");
            // The enum was stored as an object, so it is read back with its type and then cast.
            m_enDataType = (P58Enums.HpHeatPumpDataClassType)info.GetValue("m_enDataType", typeof(P58Enums.HpHeatPumpDataClassType));
            m_fVdotAtDatapoint = info.GetSingle("m_fVdotAtDatapoint");
            // The version in the stream is not read; a loaded object always carries 10702, the
            // same value the field initializer gives.
            m_SerVersionP58HeatGeneratorHeatPumpDataPerBin = 10702;
        }

        /// <summary>
        /// Hides the base GetObjectData. Since the class lists ISerializable again, the formatter
        /// calls this method, and it has to call base.GetObjectData itself for the inherited data
        /// to be stored.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorHeatPumpDataPerBin", m_SerVersionP58HeatGeneratorHeatPumpDataPerBin);
            base.GetObjectData(info, context);
            info.AddValue("m_ftheta_source_i", m_ftheta_source_i);
            info.AddValue("m_ftheta_sink_i", m_ftheta_sink_i);
            info.AddValue("m_fp_el_x_WP_i", m_fp_el_x_WP_i);
            info.AddValue("m_fCOP_t_x_i", m_fCOP_t_x_i);
            info.AddValue("m_fepsilon_el_h_WP_i", m_fepsilon_el_h_WP_i);
            info.AddValue("m_fCOP_w_t_i", m_fCOP_w_t_i);
            info.AddValue("m_fPhi_g_rel_i", m_fPhi_g_rel_i);
            info.AddValue("m_enDataType", m_enDataType);
            info.AddValue("m_fVdotAtDatapoint", m_fVdotAtDatapoint);
        }

        #endregion //Serialization
    }
}
