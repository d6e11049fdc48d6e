/*
 * Stores the emission parameters of a heating emission: a control type code, eight float factors,
 * flags for intermittent operation and a certified product, a room height and a design temperature
 * difference. The copy constructor copies each value field, while Reset zeroes only the eight
 * float factors. Binary serialization writes all fields under fixed key names. Loading is
 * version-gated, so older streams that lack later keys leave those fields at their defaults, and
 * the object is then saved again in the newest layout.
 */
using System;
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5EmissionData : P58Emission, System.Runtime.Serialization.ISerializable, ICloneable
    {
        protected short m_enumControlType;
        protected float m_fn;
        protected float m_ff_int;
        protected float m_ff_Radiant;
        protected float m_ff_hydr;
        protected float m_feta_h_ce;
        protected float m_feta_C;
        protected float m_feta_L;
        protected float m_feta_B;
        protected bool m_bIntermittent;
        protected float m_fRoomHeight;
        private bool m_bCertifiedProduct;

        public override P0BaseClass CloneLeaf()
        {
            return new P5EmissionData(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5EmissionData CloneThis()
        {
            return (new P5EmissionData(this));
        }

        /// <summary>
        /// Loading never changes this field, so any loaded object is saved again with version 49901
        /// and every key, including keys the source stream lacked.
        /// </summary>
        private int m_SerVersion = 49901;
        /// <summary>
        /// Stays -1 for objects built with the parameterless constructor and for streams older than
        /// 49901, which do not contain this key.
        /// </summary>
        private float m_fDeltaTheta_ctr_design = -1;

        /// <summary>
        /// Copies every value field declared in this class; the version stays at its initializer.
        /// </summary>
        public P5EmissionData(P5EmissionData pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            m_enumControlType = pExistingObject.m_enumControlType;
            m_fn = pExistingObject.m_fn;
            m_ff_int = pExistingObject.m_ff_int;
            m_ff_Radiant = pExistingObject.m_ff_Radiant;
            m_ff_hydr = pExistingObject.m_ff_hydr;
            m_feta_h_ce = pExistingObject.m_feta_h_ce;
            m_feta_C = pExistingObject.m_feta_C;
            m_feta_L = pExistingObject.m_feta_L;
            m_feta_B = pExistingObject.m_feta_B;
            m_bIntermittent = pExistingObject.m_bIntermittent;
            m_fRoomHeight = pExistingObject.m_fRoomHeight;
            m_bCertifiedProduct = pExistingObject.m_bCertifiedProduct;
            m_fDeltaTheta_ctr_design = pExistingObject.m_fDeltaTheta_ctr_design;
        }

        public P5EmissionData()
        {
        }

        ~P5EmissionData()
        {
        }

        /// <summary>
        /// The control type, intermittent flag, room height, certified flag and design temperature
        /// difference keep their values.
        /// </summary>
        public void Reset()
        {
            m_fn = 0.0f;
            m_ff_int = 0.0f;
            m_ff_Radiant = 0.0f;
            m_ff_hydr = 0.0f;
            m_feta_h_ce = 0.0f;
            m_feta_C = 0.0f;
            m_feta_L = 0.0f;
            m_feta_B = 0.0f;
        }

        public short enumControlType
        {
            get { return (m_enumControlType); }
            set { m_enumControlType = value; }
        }

        public float feta_h_ce
        {
            get { return (m_feta_h_ce); }
            set { m_feta_h_ce = value; }
        }

        public float ff_int
        {
            get { return (m_ff_int); }
            set { m_ff_int = value; }
        }

        public float ff_Radiant
        {
            get { return (m_ff_Radiant); }
            set { m_ff_Radiant = value; }
        }

        public float ff_hydr
        {
            get { return (m_ff_hydr); }
            set { m_ff_hydr = value; }
        }

        public float feta_C
        {
            get { return (m_feta_C); }
            set { m_feta_C = value; }
        }

        public float feta_L
        {
            get { return (m_feta_L); }
            set { m_feta_L = value; }
        }

        public float feta_B
        {
            get { return (m_feta_B); }
            set { m_feta_B = value; }
        }

        public float fn
        {
            get { return (m_fn); }
            set { m_fn = value; }
        }

        public bool bIntermittent
        {
            get { return (m_bIntermittent); }
            set { m_bIntermittent = value; }
        }

        public float fRoomHeight
        {
            get { return (m_fRoomHeight); }
            set { m_fRoomHeight = value; }
        }

        public bool bCertifiedProduct
        {
            get { return (m_bCertifiedProduct); }
            set { m_bCertifiedProduct = value; }
        }

        public float fDeltaTheta_ctr_design
        {
            get { return (m_fDeltaTheta_ctr_design); }
            set { m_fDeltaTheta_ctr_design = value; }
        }

        // Konstruktor beim Laden
        protected P5EmissionData(System.Runtime.Serialization.SerializationInfo data,
                                 System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // Read first because the gates below depend on it. GetInt32 throws
            // SerializationException for a missing name, so every stream loaded here must carry
            // this key.
            int iSerVersion = data.GetInt32("m_SerVersionP5EmissionData");

            // These nine keys are read without a gate, so they must exist in every stream,
            // whatever its version.
            m_enumControlType = data.GetInt16("m_enumControlType");
            m_fn = data.GetSingle("m_fn");
            m_ff_int = data.GetSingle("m_ff_int");
            m_ff_Radiant = data.GetSingle("m_ff_Radiant");
            m_ff_hydr = data.GetSingle("m_ff_hydr");
            m_feta_h_ce = data.GetSingle("m_feta_h_ce");
            m_feta_C = data.GetSingle("m_feta_C");
            m_feta_L = data.GetSingle("m_feta_L");
            m_feta_B = data.GetSingle("m_feta_B");

            // Example: a stream with version 30055 restores the intermittent flag, but room height
            // stays 0, the certified flag stays false and the design difference stays -1.
            if (iSerVersion >= 30055)
            {
                m_bIntermittent = data.GetBoolean("m_bIntermittent");
            }
            if (iSerVersion >= 30056)
            {
                m_fRoomHeight = data.GetSingle("m_fRoomHeight");
                m_bCertifiedProduct = data.GetBoolean("m_bCertifiedProduct");
            }

            if (iSerVersion >= 49901)
            {
                m_fDeltaTheta_ctr_design = data.GetSingle("m_fDeltaTheta_ctr_design");
            }
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                  System.Runtime.Serialization.StreamingContext context)
        {
            // The class lists ISerializable again, so the formatter calls this method rather than
            // the base one. The version goes in before base.GetObjectData, and every later key is
            // written unconditionally, matching the newest read path of the loading constructor.
            info.AddValue("m_SerVersionP5EmissionData", m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_enumControlType", m_enumControlType);
            info.AddValue("m_fn", m_fn);
            info.AddValue("m_ff_int", m_ff_int);
            info.AddValue("m_ff_Radiant", m_ff_Radiant);
            info.AddValue("m_ff_hydr", m_ff_hydr);
            info.AddValue("m_feta_h_ce", m_feta_h_ce);
            info.AddValue("m_feta_C", m_feta_C);
            info.AddValue("m_feta_L", m_feta_L);
            info.AddValue("m_feta_B", m_feta_B);
            info.AddValue("m_bIntermittent", m_bIntermittent);
            info.AddValue("m_fRoomHeight", m_fRoomHeight);
            info.AddValue("m_bCertifiedProduct", m_bCertifiedProduct);
            info.AddValue("m_fDeltaTheta_ctr_design", m_fDeltaTheta_ctr_design);
        }
    }
} // DIN18599DataModel.P58HeatingDHWSystems 
