using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Emission type of a residential cooling circuit (DIN18599Building.NewEmissionCoolingRV,
    /// stored with the P7 emissions). enumCoolingEmissionType (P6Enums.CoolingEmissionType codes)
    /// selects the efficiencies eta_rc_ce (total and sensible) of DIN V 18599-6, which the P7
    /// calculator writes here; ff_c_ce_w is the specific fan factor, the design value when one is
    /// given (ff_c_ce_w_design not negative), otherwise the standard value.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6CoolingEmission : P7Emission, ISerializable, ICloneable
    {
        private int m_SerVersionP6CoolingEmission = 10702;

        protected short m_enumCoolingEmissionType;
        /// <summary>Emission system within the cooling system (row of the f_c_ce_aux table, P7_emission_typecooling).</summary>
        protected short m_enumCoolingEmissionSystem;
        /// <summary>Negative: no design value given.</summary>
        protected float m_ff_c_ce_w_design = -1.0f;

        // set by the calculation (not saved)
        [NonSerialized]
        protected float m_feta_rc_ce = 1.0f;
        [NonSerialized]
        protected float m_feta_rc_ce_sens = 1.0f;
        [NonSerialized]
        protected float m_ff_c_ce_w;

        public override P0BaseClass CloneLeaf()
        {
            return new P6CoolingEmission(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6CoolingEmission CloneThis()
        {
            return new P6CoolingEmission(this);
        }

        #region Constructors

        public P6CoolingEmission(P6CoolingEmission pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enumCoolingEmissionType = pExistingObject.m_enumCoolingEmissionType;
            m_enumCoolingEmissionSystem = pExistingObject.m_enumCoolingEmissionSystem;
            m_ff_c_ce_w_design = pExistingObject.m_ff_c_ce_w_design;
        }

        public P6CoolingEmission()
        {
        }

        ~P6CoolingEmission()
        {
        }

        internal P6CoolingEmission(string pID, string pName)
        {
            strObjectID = pID;
            strName = pName;
            enCircuitType = P0Enums.CircuitType.CoolingRV;
        }

        #endregion //Constructors

        #region Properties

        public short enumCoolingEmissionType
        {
            get { return m_enumCoolingEmissionType; }
            set { m_enumCoolingEmissionType = value; }
        }

        public short enumCoolingEmissionSystem
        {
            get { return m_enumCoolingEmissionSystem; }
            set { m_enumCoolingEmissionSystem = value; }
        }

        /// <summary>Efficiency of the emission (total).</summary>
        public float feta_rc_ce
        {
            get { return m_feta_rc_ce; }
            set { m_feta_rc_ce = value; }
        }

        /// <summary>Efficiency of the emission (sensible).</summary>
        public float feta_rc_ce_sens
        {
            get { return m_feta_rc_ce_sens; }
            set { m_feta_rc_ce_sens = value; }
        }

        /// <summary>Specific fan factor of the emission used by the calculation.</summary>
        public float ff_c_ce_w
        {
            get { return m_ff_c_ce_w; }
            set { m_ff_c_ce_w = value; }
        }

        public float ff_c_ce_w_design
        {
            get { return m_ff_c_ce_w_design; }
            set { m_ff_c_ce_w_design = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6CoolingEmission(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_enumCoolingEmissionType = info.GetInt16("m_enumCoolingEmissionType");
            m_enumCoolingEmissionSystem = info.GetInt16("m_enumCoolingEmissionSystem");
            m_ff_c_ce_w_design = info.GetSingle("m_ff_c_ce_w_design");
            m_feta_rc_ce = 1.0f;
            m_feta_rc_ce_sens = 1.0f;
            m_SerVersionP6CoolingEmission = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6CoolingEmission", m_SerVersionP6CoolingEmission);
            base.GetObjectData(info, context);
            info.AddValue("m_enumCoolingEmissionType", m_enumCoolingEmissionType);
            info.AddValue("m_enumCoolingEmissionSystem", m_enumCoolingEmissionSystem);
            info.AddValue("m_ff_c_ce_w_design", m_ff_c_ce_w_design);
        }

        #endregion //Serialization
    }
}
