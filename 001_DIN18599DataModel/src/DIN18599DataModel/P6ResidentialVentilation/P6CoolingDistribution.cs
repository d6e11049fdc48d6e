using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Distribution of a residential cooling circuit (P6CoolingCircuit.NewDistribution). The loss
    /// is (1 - eta_rc_d) × demand, with eta_rc_d the design value when one is given
    /// (feta_rc_d_design not negative), otherwise the standard value of DIN V 18599-6 for the
    /// emission type and flow temperature; the auxiliary energy is fan plus pump power (W) times
    /// the limited operating hours.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6CoolingDistribution : P7DistributionWithPump, ISerializable, ICloneable
    {
        private int m_SerVersionP6CoolingDistribution = 10702;

        protected float m_fP_fan;
        protected float m_fP_pu;
        /// <summary>Negative: no design value given.</summary>
        protected float m_feta_rc_d_design = -1.0f;
        [NonSerialized]
        protected float m_feta_rc_d = 1.0f;

        public override P0BaseClass CloneLeaf()
        {
            return new P6CoolingDistribution(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6CoolingDistribution CloneThis()
        {
            return new P6CoolingDistribution(this);
        }

        #region Constructors

        public P6CoolingDistribution(P6CoolingDistribution pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fP_fan = pExistingObject.m_fP_fan;
            m_fP_pu = pExistingObject.m_fP_pu;
            m_feta_rc_d_design = pExistingObject.m_feta_rc_d_design;
        }

        public P6CoolingDistribution()
        {
        }

        ~P6CoolingDistribution()
        {
        }

        internal P6CoolingDistribution(string pID, string pName, DIN18599Building pParentBuilding)
        {
            strObjectID = pID;
            strName = pName;
            SetDefaults(pParentBuilding);
            enCircuitType = P0Enums.CircuitType.CoolingRV;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Electric power of the fans in W.</summary>
        public float fP_fan
        {
            get { return m_fP_fan; }
            set { m_fP_fan = value; }
        }

        /// <summary>Electric power of the pumps in W.</summary>
        public float fP_pu
        {
            get { return m_fP_pu; }
            set { m_fP_pu = value; }
        }

        /// <summary>Efficiency of the distribution used by the calculation.</summary>
        public float feta_rc_d
        {
            get { return m_feta_rc_d; }
            set { m_feta_rc_d = value; }
        }

        public float feta_rc_d_design
        {
            get { return m_feta_rc_d_design; }
            set { m_feta_rc_d_design = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6CoolingDistribution(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_fP_fan = info.GetSingle("m_fP_fan");
            m_fP_pu = info.GetSingle("m_fP_pu");
            m_feta_rc_d_design = info.GetSingle("m_feta_rc_d_design");
            m_feta_rc_d = 1.0f;
            m_SerVersionP6CoolingDistribution = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6CoolingDistribution", m_SerVersionP6CoolingDistribution);
            base.GetObjectData(info, context);
            info.AddValue("m_fP_fan", m_fP_fan);
            info.AddValue("m_fP_pu", m_fP_pu);
            info.AddValue("m_feta_rc_d_design", m_feta_rc_d_design);
        }

        #endregion //Serialization
    }
}
