/*
 * Stores the characteristic values of a solar thermal collector on top of the generator base
 * class, each value paired with a boolean flag whose name ends in Standard. The flags start as
 * true and the values at zero. The copy constructor, the deserializing constructor and
 * GetObjectData each handle every field by name and have to be kept in step, with the same keys in
 * the last two. CloneLeaf, Clone and CloneThis all go through the copy constructor.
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
    /// Solar thermal collector object of DIN V 18599-5/-8: kind of collector and its characteristic
    /// values (optical efficiency eta_0, heat loss coefficients k_1 and k_2, incidence angle modifier
    /// at 50°, heat capacity c), each with its Standard flag.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58HeatGeneratorSolar : P58Generator, ISerializable, ICloneable
    {
        /// <summary>
        /// Version tag written at the head of this class's part of the stream; the deserializing
        /// constructor sets it to 10702 without reading it.
        /// </summary>
        private int m_SerVersionP58HeatGeneratorSolar = 10702;

        protected short m_enumCollectorType;
        /// <summary>
        /// Every Standard flag starts true while its value starts at zero, so a value reads 0 until
        /// it is set, whatever its flag says.
        /// </summary>
        protected bool m_beta_0_Standard = true;
        protected float m_feta_0;
        protected bool m_bk_1_Standard = true;
        protected float m_fk_1;
        protected bool m_bk_2_Standard = true;
        protected float m_fk_2;
        protected bool m_bIAM_50_Standard = true;
        protected float m_fIAM_50;
        protected bool m_bc_Standard = true;
        protected float m_fc;
        /// <summary>
        /// Unlike the other flags, this one has no value field of its own in this class.
        /// </summary>
        protected bool m_bQ_w_g_aux_Standard = true;

        /// <summary>
        /// Overrides the base member, so a call through a P0BaseClass reference also returns a full
        /// P58HeatGeneratorSolar.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P58HeatGeneratorSolar(this);
        }

        /// <summary>
        /// Hides the base Clone. Because the class lists ICloneable again, ICloneable.Clone on this
        /// type maps here, while a call on a base-typed reference reaches the base version.
        /// </summary>
        public new object Clone()
        {
            return CloneThis();
        }

        public new P58HeatGeneratorSolar CloneThis()
        {
            return new P58HeatGeneratorSolar(this);
        }

        #region Constructors

        /// <summary>
        /// The base copy constructor copies the inherited generator data before the collector
        /// fields are copied here.
        /// </summary>
        public P58HeatGeneratorSolar(P58HeatGeneratorSolar pExistingObject)
            : base(pExistingObject)
        {
            // With a null source the flags stay true and the values zero.
            if (pExistingObject == null)
                return;
            m_enumCollectorType = pExistingObject.m_enumCollectorType;
            m_beta_0_Standard = pExistingObject.m_beta_0_Standard;
            m_feta_0 = pExistingObject.m_feta_0;
            m_bk_1_Standard = pExistingObject.m_bk_1_Standard;
            m_fk_1 = pExistingObject.m_fk_1;
            m_bk_2_Standard = pExistingObject.m_bk_2_Standard;
            m_fk_2 = pExistingObject.m_fk_2;
            m_bIAM_50_Standard = pExistingObject.m_bIAM_50_Standard;
            m_fIAM_50 = pExistingObject.m_fIAM_50;
            m_bc_Standard = pExistingObject.m_bc_Standard;
            m_fc = pExistingObject.m_fc;
            m_bQ_w_g_aux_Standard = pExistingObject.m_bQ_w_g_aux_Standard;
        }

        public P58HeatGeneratorSolar()
        {
        }

        /// <summary>
        /// Sets identifier and name directly on the inherited fields instead of through a base
        /// constructor, and marks the generation type as Solar. The parameterless constructor does
        /// not set the generation type here.
        /// </summary>
        internal P58HeatGeneratorSolar(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enGenerationType = P58Enums.HgHeatGenerationType.Solar;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Kind of collector (P58Enums.HgCollectorType).</summary>
        public short enumCollectorType
        {
            get { return m_enumCollectorType; }
            // Not checked against P58Enums.HgCollectorType: any short value is stored as given.
            set { m_enumCollectorType = value; }
        }

        public bool beta_0_Standard
        {
            get { return m_beta_0_Standard; }
            set { m_beta_0_Standard = value; }
        }

        /// <summary>Optical efficiency.</summary>
        public float feta_0
        {
            get { return m_feta_0; }
            set { m_feta_0 = value; }
        }

        public bool bk_1_Standard
        {
            get { return m_bk_1_Standard; }
            set { m_bk_1_Standard = value; }
        }

        /// <summary>Linear heat loss coefficient in W/(m²K).</summary>
        public float fk_1
        {
            get { return m_fk_1; }
            set { m_fk_1 = value; }
        }

        public bool bk_2_Standard
        {
            get { return m_bk_2_Standard; }
            set { m_bk_2_Standard = value; }
        }

        /// <summary>Quadratic heat loss coefficient in W/(m²K²).</summary>
        public float fk_2
        {
            get { return m_fk_2; }
            set { m_fk_2 = value; }
        }

        public bool bIAM_50_Standard
        {
            get { return m_bIAM_50_Standard; }
            set { m_bIAM_50_Standard = value; }
        }

        /// <summary>Incidence angle modifier at 50°.</summary>
        public float fIAM_50
        {
            get { return m_fIAM_50; }
            set { m_fIAM_50 = value; }
        }

        public bool bc_Standard
        {
            get { return m_bc_Standard; }
            set { m_bc_Standard = value; }
        }

        /// <summary>Effective heat capacity in kJ/(m²K).</summary>
        public float fc
        {
            get { return m_fc; }
            set { m_fc = value; }
        }

        /// <summary>True: the auxiliary energy of the solar loop is taken from the standard values.</summary>
        public bool bQ_w_g_aux_Standard
        {
            get { return m_bQ_w_g_aux_Standard; }
            set { m_bQ_w_g_aux_Standard = value; }
        }

        #endregion //Properties

        #region Serialization

        /// <summary>
        /// Reads the base data first, then each field under the key GetObjectData writes. The
        /// boolean flags take the stream values, not their true defaults, and a missing key throws
        /// a SerializationException.
        /// </summary>
        protected P58HeatGeneratorSolar(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumCollectorType = info.GetInt16("m_enumCollectorType");
            m_beta_0_Standard = info.GetBoolean("m_beta_0_Standard");
            m_feta_0 = info.GetSingle("m_feta_0");
            m_bk_1_Standard = info.GetBoolean("m_bk_1_Standard");
            m_fk_1 = info.GetSingle("m_fk_1");
            m_bk_2_Standard = info.GetBoolean("m_bk_2_Standard");
            m_fk_2 = info.GetSingle("m_fk_2");
            m_bIAM_50_Standard = info.GetBoolean("m_bIAM_50_Standard");
            m_fIAM_50 = info.GetSingle("m_fIAM_50");
            m_bc_Standard = info.GetBoolean("m_bc_Standard");
            m_fc = info.GetSingle("m_fc");
            m_bQ_w_g_aux_Standard = info.GetBoolean("m_bQ_w_g_aux_Standard");
            m_SerVersionP58HeatGeneratorSolar = 10702;
        }

        /// <summary>
        /// Hides the base GetObjectData. Since the class lists ISerializable again, the formatter
        /// calls this method, which has to call base.GetObjectData itself for the inherited
        /// generator data to be stored.
        /// </summary>
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58HeatGeneratorSolar", m_SerVersionP58HeatGeneratorSolar);
            base.GetObjectData(info, context);
            info.AddValue("m_enumCollectorType", m_enumCollectorType);
            info.AddValue("m_beta_0_Standard", m_beta_0_Standard);
            info.AddValue("m_feta_0", m_feta_0);
            info.AddValue("m_bk_1_Standard", m_bk_1_Standard);
            info.AddValue("m_fk_1", m_fk_1);
            info.AddValue("m_bk_2_Standard", m_bk_2_Standard);
            info.AddValue("m_fk_2", m_fk_2);
            info.AddValue("m_bIAM_50_Standard", m_bIAM_50_Standard);
            info.AddValue("m_fIAM_50", m_fIAM_50);
            info.AddValue("m_bc_Standard", m_bc_Standard);
            info.AddValue("m_fc", m_fc);
            info.AddValue("m_bQ_w_g_aux_Standard", m_bQ_w_g_aux_Standard);
        }

        #endregion //Serialization
    }
}
