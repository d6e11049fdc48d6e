using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P0GeneralModel;
using System;
using System.Linq;
using System.Runtime.Serialization;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// This class define the monthly values of the heat pump defined in DIN 18599-5 chapter 6.3.4
    /// </summary>
    /// <remarks>Annex E (Heat pumps - Method of calculation)</remarks>
    [Serializable()]
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    public class P6HeatGeneratorHeatPumpDataPerBin : P0BaseClass, ISerializable, ICloneable
    {
        /// <summary>
        /// Field names keep the standard's symbols; the serialized keys differ for two of them
        /// ("m_fp_el_h_WP_i", "m_fCOP_t_w_i"), so renaming a field must not change the key strings.
        /// </summary>
        private float m_ftheta_source_i;
        private float m_ftheta_sink_i;
        private float m_fp_el_x_WP_i;
        private float m_fCOP_t_x_i;
        private float m_fepsilon_el_h_WP_i;

        private HpHeatPumpDataClassType m_enDataType;

        private Int16 m_sReserved;
        /// <summary>
        /// Written as the version marker; the deserializing constructor gates fields on 20010,
        /// 49901 and 49902, so a new stored field needs a higher number here and a matching branch
        /// there.
        /// </summary>
        private int m_SerVersion = 49902;
        private float m_fVdotAtDatapoint;

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatGeneratorHeatPumpDataPerBin(this);
        }

        public object Clone()
        {
            return CloneThis();
        }
        public P6HeatGeneratorHeatPumpDataPerBin CloneThis()
        {
            return new P6HeatGeneratorHeatPumpDataPerBin(this);
        }
        /// <summary>
        /// constructor - using an existing object a a template
        /// </summary>
        /// <param name="pExistingObject">object to take the values from</param>
        public P6HeatGeneratorHeatPumpDataPerBin(P6HeatGeneratorHeatPumpDataPerBin pExistingObject)
            : base(pExistingObject)
        {
            // A null template leaves every field at its default rather than throwing.
            if (pExistingObject == null)
                return;
            m_ftheta_source_i = pExistingObject.m_ftheta_source_i;
            m_ftheta_sink_i = pExistingObject.m_ftheta_sink_i;
            m_fp_el_x_WP_i = pExistingObject.m_fp_el_x_WP_i;
            m_fCOP_t_x_i = pExistingObject.m_fCOP_t_x_i;
            m_fepsilon_el_h_WP_i = pExistingObject.m_fepsilon_el_h_WP_i;
            // m_ftheta_sink_i and m_enDataType are copied here, so a clone keeps the sink
            // temperature and data type.
            m_enDataType = pExistingObject.m_enDataType;
            fVdotAtDatapoint = pExistingObject.fVdotAtDatapoint;
        }


        /// <summary>
        /// The constructoion
        /// </summary>
        public P6HeatGeneratorHeatPumpDataPerBin()
        {
        }

        internal P6HeatGeneratorHeatPumpDataPerBin(string pID, string pName)
            : base(pID, pName)
        {
        }

        /// <summary>
        /// constructor using serializatoin object as parameter
        /// </summary>
        /// <param name="info">The SerializationInfo that contains the data</param>
        /// <param name="context">The StreamingContext - not used</param>
        protected P6HeatGeneratorHeatPumpDataPerBin(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Files without the version entry read as version 0, which skips every field, so such
            // objects load with defaults.
            System.Int32 version = 0;
            System.Runtime.Serialization.SerializationInfoEnumerator SIEr = info.GetEnumerator();
            // The entries are scanned first because GetInt32 throws when a name is absent.
            while (SIEr.MoveNext())
            {
                if (SIEr.Current.Name.Equals("m_SerVersionP6HeatGeneratorHeatPumpDataPerBin"))
                {
                    version = info.GetInt32("m_SerVersionP6HeatGeneratorHeatPumpDataPerBin");
                    break;
                }
            }
            if (version >= 20010)
            {
                m_ftheta_source_i = info.GetSingle("m_ftheta_source_i");
                // The electric power is stored under the older "_h_" key and the COP under "_t_w_"
                // so that older files keep the same names.
                m_fp_el_x_WP_i = info.GetSingle("m_fp_el_h_WP_i");
                m_fCOP_t_x_i = info.GetSingle("m_fCOP_t_w_i");
                m_fepsilon_el_h_WP_i = info.GetSingle("m_fepsilon_el_h_WP_i");
            }
            if (version >= 49901)
            {
                m_ftheta_sink_i = info.GetSingle("m_ftheta_sink_i");
                m_enDataType = (HpHeatPumpDataClassType)info.GetInt16("m_enDataType");
            }
            else
            {
                // Before 49901 the same key is read again and only fills the power when the first
                // read left it near zero (below 0.0001), and the data type falls back to
                // single-stage heating only.
                var fp_el_h_WP_i = info.GetSingle("m_fp_el_h_WP_i");
                if (m_fp_el_x_WP_i<0.0001f)
                    m_fp_el_x_WP_i= fp_el_h_WP_i;
                enDataType = HpHeatPumpDataClassType.SingleStage_HeatingOnly;
            }
            if (version >= 49902)
            {
                // Written by every save, but read only when the file says 49902 or later.
                fVdotAtDatapoint =info.GetSingle("fVdotAtDatapoint");
            }
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version is added before the base data so that the reader finds it under its
            // class-specific name.
            info.AddValue("m_SerVersionP6HeatGeneratorHeatPumpDataPerBin", m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_ftheta_source_i", m_ftheta_source_i);
            info.AddValue("m_ftheta_sink_i", m_ftheta_sink_i);
            info.AddValue("m_fp_el_h_WP_i", m_fp_el_x_WP_i);
            info.AddValue("m_fCOP_t_w_i", m_fCOP_t_x_i);
            info.AddValue("m_fepsilon_el_h_WP_i", m_fepsilon_el_h_WP_i);
            // Stored as Int16 through enumDataType, which matches the GetInt16 read on load.
            info.AddValue("m_enDataType", enumDataType);
            info.AddValue("fVdotAtDatapoint", fVdotAtDatapoint);
        }

        /// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>
        public float ftheta_source_i
        {
            get { return m_ftheta_source_i; }
            set { m_ftheta_source_i = value; }
        }
		
		/// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>
        public float ftheta_sink_i
        {
            get { return m_ftheta_sink_i; }
            set { m_ftheta_sink_i = value; }
        }
		
        /// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>
        public float fp_el_x_WP_i
        {
            get { return m_fp_el_x_WP_i; }
            set { m_fp_el_x_WP_i = value; }
        }
        /// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>
        public float fepsilon_el_h_WP_i
        {
            get { return m_fepsilon_el_h_WP_i; }
            set { m_fepsilon_el_h_WP_i = value; }
        }
        /// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>
        public float fCOP_t_x_i
        {
            get { return m_fCOP_t_x_i; }
            set { m_fCOP_t_x_i = value; }
        }
        /// <summary>
        /// FROM DIN 18599 page ?? --- DIN value not available yet
        /// </summary>

        public HpHeatPumpDataClassType enDataType
        {
            get { return m_enDataType; }
            set { m_enDataType = value; }
        }
        /// <summary>
        /// Int16 view of enDataType for COM clients and for serialization; any Int16 is cast
        /// without a range check.
        /// </summary>
        public Int16 enumDataType
        {
            get { return (Int16)m_enDataType; }
            set { m_enDataType = (HpHeatPumpDataClassType)value; }
        }
        public float fVdotAtDatapoint
        {
            get { return m_fVdotAtDatapoint; }
            set { m_fVdotAtDatapoint = value; }
        }
    }
}
