using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using CircuitType = DIN18599DataModel.DIN18599Enumerations.P0Enums.CircuitType;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Base class of the distributions of Part 7 (cold water, cold water for AC, air, heat recovery
    /// and water moistener of an AC unit): the circuit type, the zones the distribution runs
    /// through and the cold and heat results of the distribution.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7Distribution : P0ComponentHVAC, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7Distribution(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P7Distribution CloneThis()
        {
            return new P7Distribution(this);
        }

        private int m_SerVersionP7Distribution = 10702;

        protected CircuitType m_enCircuitType = CircuitType.NotDefined;
        /// <summary>zones the distribution runs through (sinks and sources of the distribution)</summary>
        protected P0AmbientZone m_AmbientZone = new P0AmbientZone();
        [NonSerialized]
        protected P7ResultsComponent m_ResultsEnergyCold = new P7ResultsComponent();
        [NonSerialized]
        protected P7ResultsComponent m_ResultsEnergyHeat = new P7ResultsComponent();

        /// <summary>
        /// Copy-Konstruktor: für SR.Clone() und für explizites Clonen; results are not copied.
        /// </summary>
        public P7Distribution(P7Distribution pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_enCircuitType = pExistingObject.m_enCircuitType;
            if (pExistingObject.m_AmbientZone != null)
                m_AmbientZone = new P0AmbientZone(pExistingObject.m_AmbientZone);
        }

        public P7Distribution()
        {
        }

        ~P7Distribution()
        {
        }

        /// <summary>
        /// Binds a new distribution to the building it is created in.
        /// </summary>
        protected void SetDefaults(DIN18599Building pParentBuilding)
        {
            Building = pParentBuilding;
        }

        /// <summary>
        /// Clears the cold results. The heat results are cleared by the classes that carry heat
        /// (air distribution, heat recovery).
        /// </summary>
        public void Reset()
        {
            m_ResultsEnergyCold.Reset();
        }

        /// <summary>Forms the annual sums of the cold and heat results.</summary>
        public void AddUp()
        {
            m_ResultsEnergyCold.AddUp();
            m_ResultsEnergyHeat.AddUp();
        }

        public CircuitType enCircuitType { get { return m_enCircuitType; } set { m_enCircuitType = value; } }
        /// <summary>Int16 view of enCircuitType for COM</summary>
        public Int16 enumCircuitType { get { return (Int16)m_enCircuitType; } set { m_enCircuitType = (CircuitType)value; } }
        public P0AmbientZone AmbientZone { get { return m_AmbientZone; } set { m_AmbientZone = value; } }
        public P7ResultsComponent ResultsEnergyCold { get { return m_ResultsEnergyCold; } set { m_ResultsEnergyCold = value; } }
        public P7ResultsComponent ResultsEnergyHeat { get { return m_ResultsEnergyHeat; } set { m_ResultsEnergyHeat = value; } }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7Distribution(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7Distribution");
            m_enCircuitType = (CircuitType)info.GetValue("m_enCircuitType", typeof(CircuitType));
            m_AmbientZone = (P0AmbientZone)info.GetValue("m_AmbientZone", typeof(P0AmbientZone));
            m_ResultsEnergyCold = new P7ResultsComponent();
            m_ResultsEnergyHeat = new P7ResultsComponent();
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7Distribution", m_SerVersionP7Distribution);
            base.GetObjectData(info, context);
            info.AddValue("m_enCircuitType", m_enCircuitType);
            info.AddValue("m_AmbientZone", m_AmbientZone);
        }
    }

    /// <summary>
    /// Distribution with pumps (cold water, cold water for AC, heat recovery, water moistener).
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7DistributionWithPump : P7Distribution, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7DistributionWithPump(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7DistributionWithPump CloneThis()
        {
            return new P7DistributionWithPump(this);
        }

        private int m_SerVersionP7DistributionWithPump = 10702;

        /// <summary>P7CircuitPumpComponent objects of the distribution</summary>
        protected SOLRETECArrayList m_Pumps = new SOLRETECArrayList();

        public P7DistributionWithPump(P7DistributionWithPump pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_Pumps = new SOLRETECArrayList(pExistingObject.m_Pumps);
        }

        public P7DistributionWithPump()
        {
        }

        ~P7DistributionWithPump()
        {
        }

        /// <summary>
        /// The new pump takes the circuit type of the distribution and is bound to the building of
        /// the distribution.
        /// </summary>
        public P7CircuitPumpComponent NewPump(string pID, string pName)
        {
            P7CircuitPumpComponent pNew = new P7CircuitPumpComponent(pID, pName, Building);
            pNew.strParentID = strObjectID;
            pNew.enCircuitType = enCircuitType;
            m_Pumps.Add(pNew);
            return pNew;
        }

        /// <summary>
        /// Binds the distribution and its pumps to the building.
        /// </summary>
        public void SetBuildOwnerTo(DIN18599Building pBuilding)
        {
            Building = pBuilding;
            foreach (P7CircuitPumpComponent pPump in m_Pumps)
                pPump.SetBuilding(pBuilding);
        }

        /// <summary>
        /// Called before the distribution is removed: the pumps give up their pump objects.
        /// </summary>
        public void OnDelete()
        {
            foreach (P7CircuitPumpComponent pPump in m_Pumps)
                pPump.Delete();
        }

        public new void Reset()
        {
            base.Reset();
            foreach (P7CircuitPumpComponent pPump in m_Pumps)
                pPump.Reset();
        }

        public new void AddUp()
        {
            base.AddUp();
            foreach (P7CircuitPumpComponent pPump in m_Pumps)
                pPump.AddUp();
        }

        public SOLRETECArrayList Pumps { get { return m_Pumps; } }

        protected P7DistributionWithPump(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7DistributionWithPump");
            m_Pumps = (SOLRETECArrayList)info.GetValue("m_Pumps", typeof(SOLRETECArrayList));
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7DistributionWithPump", m_SerVersionP7DistributionWithPump);
            base.GetObjectData(info, context);
            info.AddValue("m_Pumps", m_Pumps);
        }
    }

    /// <summary>
    /// Air distribution of an air circuit: the surface of the air ducts outside the conditioned
    /// area and the insulation factors for heating and cooling air.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7AirDistribution : P7Distribution, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7AirDistribution(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7AirDistribution CloneThis()
        {
            return new P7AirDistribution(this);
        }

        private int m_SerVersionP7AirDistribution = 10702;

        /// <summary>Oberfläche der Luftkanäle außerhalb der konditionierten Zone</summary>
        private float m_fA_K_A;
        /// <summary>Dämmfaktor Heizluft (result)</summary>
        private float m_ff_vh_d;
        /// <summary>Dämmfaktor Kühlluft (result)</summary>
        private float m_ff_vc_d;

        public P7AirDistribution(P7AirDistribution pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_fA_K_A = pExistingObject.m_fA_K_A;
        }

        public P7AirDistribution()
        {
        }

        ~P7AirDistribution()
        {
        }

        internal P7AirDistribution(string pID, string pName, DIN18599Building pParentBuilding)
        {
            strObjectID = pID;
            strName = pName;
            SetDefaults(pParentBuilding);
            enCircuitType = CircuitType.Air;
        }

        /// <summary>
        /// Clears cold and heat results and the insulation factors; the duct surface stays.
        /// </summary>
        public new void Reset()
        {
            base.Reset();
            m_ResultsEnergyHeat.Reset();
            m_ff_vh_d = 0;
            m_ff_vc_d = 0;
        }

        public float fA_K_A { get { return m_fA_K_A; } set { m_fA_K_A = value; } }
        public float ff_vh_d { get { return m_ff_vh_d; } set { m_ff_vh_d = value; } }
        public float ff_vc_d { get { return m_ff_vc_d; } set { m_ff_vc_d = value; } }

        protected P7AirDistribution(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7AirDistribution");
            m_fA_K_A = info.GetSingle("m_fA_K_A");
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7AirDistribution", m_SerVersionP7AirDistribution);
            base.GetObjectData(info, context);
            info.AddValue("m_fA_K_A", m_fA_K_A);
        }
    }
}
