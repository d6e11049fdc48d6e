using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Cooling circuit of a residential ventilation system (building.CircuitCoolingRV, circuit
    /// type CoolingRV). The P7 calculator balances it like a cold water circuit; its results are
    /// the residential cooling energies fQ_c_rc (demand b, emission ce, distribution d, storage
    /// s and generation output outg = b × f_c_limit × f_c_part + ce + d + s).
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6CoolingCircuit : P7Circuit, ISerializable, ICloneable
    {
        private int m_SerVersionP6CoolingCircuit = 10702;

        /// <summary>
        /// Results are not saved; after loading the getter creates a new object.
        /// </summary>
        [NonSerialized]
        private P7ResultsEnergyCold m_ResultsEnergy = new P7ResultsEnergyCold();

        public override P0BaseClass CloneLeaf()
        {
            return new P6CoolingCircuit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6CoolingCircuit CloneThis()
        {
            return new P6CoolingCircuit(this);
        }

        #region Constructors

        public P6CoolingCircuit(P6CoolingCircuit pExistingObject)
            : base(pExistingObject)
        {
        }

        public P6CoolingCircuit()
        {
        }

        ~P6CoolingCircuit()
        {
        }

        /// <summary>
        /// Created by DIN18599Building.NewCircuitCoolingRV.
        /// </summary>
        internal P6CoolingCircuit(string pID, string pName, DIN18599Building pParentBuilding)
        {
            strObjectID = pID;
            strName = pName;
            SetDefaults(pParentBuilding);
            enCircuitType = P0Enums.CircuitType.CoolingRV;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the computed values of the circuit, its results and its distributions; the
        /// inputs stay.
        /// </summary>
        public new void Reset()
        {
            base.Reset();
            ResultsEnergy.Reset();
            foreach (P7Distribution pSub in m_AddOns)
            {
                if (pSub is P7DistributionWithPump)
                    ((P7DistributionWithPump)pSub).Reset();
                else
                    pSub.Reset();
            }
        }

        /// <summary>
        /// Returns null when the emission list rejects the new item (duplicate ID); the emission
        /// takes the circuit's type and library type.
        /// </summary>
        public P7EmissionComponent NewEmission(string pID, string pName)
        {
            P7EmissionComponent pSubNew = new P7EmissionComponent(pID, pName, enumLibraryType);
            pSubNew.strParentID = strObjectID;
            if (!m_P2Emissions.Add(pSubNew))
                return null;
            pSubNew.enCircuitType = enCircuitType;
            return pSubNew;
        }

        /// <summary>
        /// Returns null when the distribution list rejects the new item (duplicate ID).
        /// </summary>
        public P6CoolingDistribution NewDistribution(string pID, string pName)
        {
            P6CoolingDistribution pSubNew = new P6CoolingDistribution(pID, pName, Building);
            if (!m_AddOns.Add(pSubNew))
                return null;
            pSubNew.enCircuitType = enCircuitType;
            return pSubNew;
        }

        /// <summary>
        /// Returns null when no distribution has the given ID.
        /// </summary>
        public P6CoolingDistribution GetDistribution(string pID)
        {
            foreach (P7Distribution pSub in m_AddOns)
            {
                if (pSub.strObjectID == pID)
                    return pSub as P6CoolingDistribution;
            }
            return null;
        }

        #endregion //Methods

        #region Properties

        public P7ResultsEnergyCold ResultsEnergy
        {
            get
            {
                if (m_ResultsEnergy == null)
                    m_ResultsEnergy = new P7ResultsEnergyCold();
                return m_ResultsEnergy;
            }
            set { m_ResultsEnergy = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6CoolingCircuit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_SerVersionP6CoolingCircuit = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6CoolingCircuit", m_SerVersionP6CoolingCircuit);
            base.GetObjectData(info, context);
        }

        #endregion //Serialization
    }
}
