using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Emission type of a heat air circuit (DIN18599Building.NewEmissionHeatAirRV, stored with the
    /// P58 emissions): the room control and the position of the air vents as inputs, the factors
    /// and monthly efficiencies eta_rv_ce the P58 emission calculator sets, and the control power
    /// for the auxiliary energy (sNumControls × P_C_rv × operating hours).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6HeatAirEmission : P58Emission, ISerializable, ICloneable
    {
        private int m_SerVersionP6HeatAirEmission = 10702;

        protected short m_enumControlType;
        protected short m_enumAirVent;
        protected bool m_bCalculateAuxiliaryEnergy = true;
        protected short m_sNumControls = 1;

        // set by the calculation (not saved)
        [NonSerialized]
        protected float m_ff_int = 1.0f;
        [NonSerialized]
        protected float m_ff_Radiant = 1.0f;
        [NonSerialized]
        protected float m_ff_hydr = 1.0f;
        [NonSerialized]
        protected float m_fP_C_rv;
        [NonSerialized]
        protected P0MonthlyValue m_feta_rv_ce = new P0MonthlyValue();

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatAirEmission(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6HeatAirEmission CloneThis()
        {
            return new P6HeatAirEmission(this);
        }

        #region Constructors

        public P6HeatAirEmission(P6HeatAirEmission pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumControlType = pExistingObject.m_enumControlType;
            m_enumAirVent = pExistingObject.m_enumAirVent;
            m_bCalculateAuxiliaryEnergy = pExistingObject.m_bCalculateAuxiliaryEnergy;
            m_sNumControls = pExistingObject.m_sNumControls;
        }

        public P6HeatAirEmission()
        {
        }

        internal P6HeatAirEmission(string pID, string pName)
        {
            m_strObjectID = pID;
            m_strName = pName;
            enCircuitType = P0Enums.CircuitType.HeatAirRV;
        }

        #endregion //Constructors

        #region Properties

        /// <summary>Room control of the air heating (P6Enums.RVEmissionControl codes).</summary>
        public short enumControlType
        {
            get { return m_enumControlType; }
            set { m_enumControlType = value; }
        }

        /// <summary>Position of the air vents (P6Enums.RVAirVent codes: external or internal wall).</summary>
        public short enumAirVent
        {
            get { return m_enumAirVent; }
            set { m_enumAirVent = value; }
        }

        public bool bCalculateAuxiliaryEnergy
        {
            get { return m_bCalculateAuxiliaryEnergy; }
            set { m_bCalculateAuxiliaryEnergy = value; }
        }

        /// <summary>Number of room controls.</summary>
        public short sNumControls
        {
            get { return m_sNumControls; }
            set { m_sNumControls = value; }
        }

        /// <summary>Factor for intermittent operation.</summary>
        public float ff_int
        {
            get { return m_ff_int; }
            set { m_ff_int = value; }
        }

        /// <summary>Factor for the radiation effect.</summary>
        public float ff_Radiant
        {
            get { return m_ff_Radiant; }
            set { m_ff_Radiant = value; }
        }

        /// <summary>Factor for the hydraulic balancing.</summary>
        public float ff_hydr
        {
            get { return m_ff_hydr; }
            set { m_ff_hydr = value; }
        }

        /// <summary>Electric power of one room control in W.</summary>
        public float fP_C_rv
        {
            get { return m_fP_C_rv; }
            set { m_fP_C_rv = value; }
        }

        /// <summary>Monthly efficiency of the emission.</summary>
        public P0MonthlyValue feta_rv_ce
        {
            get
            {
                if (m_feta_rv_ce == null)
                    m_feta_rv_ce = new P0MonthlyValue();
                return m_feta_rv_ce;
            }
            set { m_feta_rv_ce = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6HeatAirEmission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumControlType = info.GetInt16("m_enumControlType");
            m_enumAirVent = info.GetInt16("m_enumAirVent");
            m_bCalculateAuxiliaryEnergy = info.GetBoolean("m_bCalculateAuxiliaryEnergy");
            m_sNumControls = info.GetInt16("m_sNumControls");
            m_ff_int = 1.0f;
            m_ff_Radiant = 1.0f;
            m_ff_hydr = 1.0f;
            m_SerVersionP6HeatAirEmission = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6HeatAirEmission", m_SerVersionP6HeatAirEmission);
            base.GetObjectData(info, context);
            info.AddValue("m_enumControlType", m_enumControlType);
            info.AddValue("m_enumAirVent", m_enumAirVent);
            info.AddValue("m_bCalculateAuxiliaryEnergy", m_bCalculateAuxiliaryEnergy);
            info.AddValue("m_sNumControls", m_sNumControls);
        }

        #endregion //Serialization
    }
}
