using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Air circuit of an AC unit [P7 Luftkreis]: air heater, air cooler and humidification of the
    /// supply air, emitted into the zones by air emissions and distributed by air ducts.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7AirCircuit : P7Circuit, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7AirCircuit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7AirCircuit CloneThis()
        {
            return new P7AirCircuit(this);
        }

        private int m_SerVersionP7AirCircuit = 10702;

        /// <summary>
        /// Results are not persisted; the deserialization constructor gives a new, empty object.
        /// </summary>
        [NonSerialized]
        private P7ResultsEnergyAC m_ResultsEnergy = new P7ResultsEnergyAC();

        public P7AirCircuit(P7AirCircuit pExistingObject)
            : base(pExistingObject)
        {
        }

        public P7AirCircuit()
        {
        }

        ~P7AirCircuit()
        {
        }

        /// <summary>
        /// Constructor for Object, called by DIN18599Building.NewCircuitAir
        /// </summary>
        internal P7AirCircuit(string pID, string pName, DIN18599Building pParentBuilding)
        {
            strObjectID = pID;
            strName = pName;
            SetDefaults(pParentBuilding);
            enCircuitType = CircuitType.Air;
        }

        /// <summary>
        /// Clears the circuit, its results and each air distribution; the inputs stay.
        /// </summary>
        public new void Reset()
        {
            base.Reset();
            m_ResultsEnergy.Reset();
            foreach (P7AirDistribution pDistribution in m_AddOns)
                pDistribution.Reset();
        }

        /// <summary>
        /// This returns null when the emission list rejects the new item because of a duplicate ID.
        /// On success the emission inherits the circuit's type and is bound to its building.
        /// </summary>
        public P7EmissionComponent NewEmission(string pID, string pName)
        {
            P7EmissionComponent pNew = new P7EmissionComponent(pID, pName, enumLibraryType);
            pNew.strParentID = strObjectID;
            pNew.Building = Building;
            if (!m_P2Emissions.Add(pNew))
                return null;
            pNew.enCircuitType = enCircuitType;
            return pNew;
        }

        /// <summary>
        /// This returns null when the distribution list rejects the new item.
        /// </summary>
        public P7AirDistribution NewDistribution(string pID, string pName)
        {
            P7AirDistribution pNew = new P7AirDistribution(pID, pName, Building);
            pNew.strParentID = strObjectID;
            if (!m_AddOns.Add(pNew))
                return null;
            return pNew;
        }

        public P7ResultsEnergyAC ResultsEnergy { get { return m_ResultsEnergy; } set { m_ResultsEnergy = value; } }

        protected P7AirCircuit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7AirCircuit");
            m_ResultsEnergy = new P7ResultsEnergyAC();
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7AirCircuit", m_SerVersionP7AirCircuit);
            base.GetObjectData(info, context);
        }
    }
}
