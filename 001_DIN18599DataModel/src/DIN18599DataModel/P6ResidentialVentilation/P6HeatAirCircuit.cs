using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Heat air circuit of a residential ventilation system (building.CircuitHeatAirRV): the
    /// emission components link it with the zones (and their RV domains) it supplies, the
    /// distributions hold the air ducts and fans. The P58 calculator balances it like a heating
    /// circuit (P5Circuit), with the RV branches of emission and distribution.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6HeatAirCircuit : P5Circuit, ISerializable, ICloneable
    {
        private int m_SerVersionP6HeatAirCircuit = 10702;

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatAirCircuit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6HeatAirCircuit CloneThis()
        {
            return new P6HeatAirCircuit(this);
        }

        #region Constructors

        public P6HeatAirCircuit(P6HeatAirCircuit pExistingObject)
            : base(pExistingObject)
        {
        }

        public P6HeatAirCircuit()
        {
        }

        ~P6HeatAirCircuit()
        {
        }

        /// <summary>
        /// Created by DIN18599Building.NewCircuitHeatAirRV.
        /// </summary>
        internal P6HeatAirCircuit(string pID, string pName, DIN18599Building pBuilding)
        {
            this.strObjectID = pID;
            this.strName = pName;
            this.m_Building = pBuilding;
            this.enCircuitType = P0Enums.CircuitType.HeatAirRV;
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// The new emission component takes the circuit type and the circuit as parent; the ID is
        /// not checked for duplicates (as in P5HeatWaterCircuit.NewEmissionHeatWater).
        /// </summary>
        public P6HeatAirEmissionComponent NewEmissionHeatAir(string pID, string pName)
        {
            P6HeatAirEmissionComponent emission = new P6HeatAirEmissionComponent(pID, pName, this.m_Building);
            emission.enCircuitType = P0Enums.CircuitType.HeatAirRV;
            emission.strParentID = this.strObjectID;
            this.m_Emissions.Add(emission);
            return emission;
        }

        /// <summary>
        /// The new air distribution is appended and returned; duplicate IDs are not checked.
        /// </summary>
        public new P6HeatAirDistribution NewDistribution(string pID, string pName)
        {
            P6HeatAirDistribution distribution = new P6HeatAirDistribution(pID, pName, this.m_Building);
            distribution.strParentID = this.strObjectID;
            this.m_Distributions.Add(distribution);
            return distribution;
        }

        /// <summary>
        /// Returns null when no air distribution has the given ID.
        /// </summary>
        public new P6HeatAirDistribution GetDistribution(string pID)
        {
            foreach (P5HeatDistribution hd in m_Distributions)
            {
                if (hd.strObjectID == pID)
                    return hd as P6HeatAirDistribution;
            }
            return null;
        }

        /// <summary>
        /// Called by DIN18599Building before the circuit is removed: the emission components give
        /// up their emission objects and the relations of the circuit to its ventilation units are
        /// deleted.
        /// </summary>
        public new void OnDelete()
        {
            foreach (P58EmissionComponent oEmission in m_Emissions)
                oEmission.Emission = null;
            if (m_Building == null || m_Building.UnitCircuitInterrelation == null)
                return;
            foreach (P6RVSystemUnit oUnit in m_Building.UnitCircuitInterrelation.GetAllRelatedRVUnits(strObjectID))
                m_Building.UnitCircuitInterrelation.DeleteRelation(oUnit.strObjectID, strObjectID);
        }

        #endregion //Methods

        #region Serialization

        protected P6HeatAirCircuit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_SerVersionP6HeatAirCircuit = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6HeatAirCircuit", m_SerVersionP6HeatAirCircuit);
            base.GetObjectData(info, context);
        }

        #endregion //Serialization
    }
}
