using System;
using System.Collections;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P0GeneralModel.Results;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Base class of the circuits of Part 7 (cold water, cold water for AC, air, cooling of
    /// residential ventilation): the emission components into the zones, the distributions, the
    /// supply and return temperatures, the geometry of the supplied area and the operating data
    /// collected for a calculation.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7Circuit : P0CircuitHVAC, ISerializable, ICloneable
    {
        public override P0BaseClass CloneLeaf()
        {
            return new P7Circuit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P7Circuit CloneThis()
        {
            return new P7Circuit(this);
        }

        private int m_SerVersionP7Circuit = 10702;

        /// <summary>P7EmissionComponent objects of the circuit (rejects a second object with the same ID)</summary>
        protected SOLRETECArrayList m_P2Emissions = new SOLRETECArrayList();
        /// <summary>P7Distribution objects of the circuit</summary>
        protected SOLRETECArrayList m_AddOns = new SOLRETECArrayList();
        protected Int16 m_enumLibraryType;
        protected float m_ftheta_VL;
        protected float m_ftheta_RL;
        protected bool m_bAdoptUnitGeometry = true;
        protected P0Geometry m_Geometry = new P0Geometry();
        [NonSerialized]
        protected P7OperatingData m_OperatingData = new P7OperatingData();

        /// <summary>
        /// Copy-Konstruktor: emissions and distributions are copied as new objects.
        /// </summary>
        public P7Circuit(P7Circuit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_P2Emissions = new SOLRETECArrayList(pExistingObject.m_P2Emissions);
            m_AddOns = new SOLRETECArrayList(pExistingObject.m_AddOns);
            m_enumLibraryType = pExistingObject.m_enumLibraryType;
            m_ftheta_VL = pExistingObject.m_ftheta_VL;
            m_ftheta_RL = pExistingObject.m_ftheta_RL;
            m_bAdoptUnitGeometry = pExistingObject.m_bAdoptUnitGeometry;
            if (pExistingObject.m_Geometry != null)
                m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
        }

        public P7Circuit()
        {
        }

        ~P7Circuit()
        {
        }

        /// <summary>
        /// Binds a new circuit to the building it is created in.
        /// </summary>
        protected void SetDefaults(DIN18599Building pParentBuilding)
        {
            Building = pParentBuilding;
        }

        /// <summary>
        /// Clears the operating data, the expenditure numbers and the results of the emissions.
        /// The circuit classes clear their own results and distributions.
        /// </summary>
        public void Reset()
        {
            m_OperatingData.Reset();
            m_ExpenditureNumbers.Reset();
            foreach (P7EmissionComponent pEmission in m_P2Emissions)
                pEmission.Reset();
        }

        /// <summary>
        /// Forms the annual sums of the emissions and distributions (with their pumps).
        /// </summary>
        public void AddUp()
        {
            foreach (P7EmissionComponent pEmission in m_P2Emissions)
                pEmission.AddUp();
            foreach (P7Distribution pDistribution in m_AddOns)
            {
                if (pDistribution is P7DistributionWithPump)
                    ((P7DistributionWithPump)pDistribution).AddUp();
                else
                    pDistribution.AddUp();
            }
        }

        /// <summary>
        /// A circuit can be deleted while no other object refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        /// <summary>
        /// Called by DIN18599Building before the circuit is removed: the emissions give up their
        /// emission types, the pumps their pump types, and the relations of the circuit to its
        /// units are deleted.
        /// </summary>
        public void OnDelete()
        {
            foreach (P7EmissionComponent pEmission in m_P2Emissions)
                pEmission.Emission = null;
            foreach (P7Distribution pDistribution in m_AddOns)
            {
                if (pDistribution is P7DistributionWithPump)
                    ((P7DistributionWithPump)pDistribution).OnDelete();
            }
            if (Building == null || Building.UnitCircuitInterrelation == null)
                return;
            ArrayList lRelations = new ArrayList();
            foreach (P0UnitCircuitInterrelationElement pRelation in Building.UnitCircuitInterrelation.Interrelations.Values)
            {
                if (pRelation.strIDCircuit == strObjectID)
                    lRelations.Add(pRelation);
            }
            foreach (P0UnitCircuitInterrelationElement pRelation in lRelations)
                Building.UnitCircuitInterrelation.DeleteRelation(pRelation.strIDUnit, pRelation.strIDCircuit);
        }

        /// <summary>P7EmissionComponent objects of the circuit</summary>
        public SOLRETECArrayList Emissions { get { return m_P2Emissions; } }
        /// <summary>P7Distribution objects of the circuit</summary>
        public SOLRETECArrayList Distributions { get { return m_AddOns; } }
        public Int16 enumLibraryType { get { return m_enumLibraryType; } set { m_enumLibraryType = value; } }
        /// <summary>Vorlauftemperatur</summary>
        public float ftheta_VL { get { return m_ftheta_VL; } set { m_ftheta_VL = value; } }
        /// <summary>Rücklauftemperatur</summary>
        public float ftheta_RL { get { return m_ftheta_RL; } set { m_ftheta_RL = value; } }
        /// <summary>the geometry of the supplying unit is used for the circuit</summary>
        public bool bAdoptUnitGeometry { get { return m_bAdoptUnitGeometry; } set { m_bAdoptUnitGeometry = value; } }
        public P0Geometry Geometry { get { return m_Geometry; } set { m_Geometry = value; } }
        public P7OperatingData OperatingData { get { return m_OperatingData; } set { m_OperatingData = value; } }

        // construction for deserialization (standard procedure in .NET) preferred over explicite method (Loadingmethod)
        protected P7Circuit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            int iSerVersion = info.GetInt32("m_SerVersionP7Circuit");
            m_P2Emissions = (SOLRETECArrayList)info.GetValue("m_P2Emissions", typeof(SOLRETECArrayList));
            m_AddOns = (SOLRETECArrayList)info.GetValue("m_AddOns", typeof(SOLRETECArrayList));
            m_enumLibraryType = info.GetInt16("m_enumLibraryType");
            m_ftheta_VL = info.GetSingle("m_ftheta_VL");
            m_ftheta_RL = info.GetSingle("m_ftheta_RL");
            m_bAdoptUnitGeometry = info.GetBoolean("m_bAdoptUnitGeometry");
            m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
            // not saved: field initializers do not run on deserialization
            m_OperatingData = new P7OperatingData();
            m_ExpenditureNumbers = new P0ResultsExpenditureNumbersHVAC();
        }

        // implementation of the ISerializable interface
        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP7Circuit", m_SerVersionP7Circuit);
            base.GetObjectData(info, context);
            info.AddValue("m_P2Emissions", m_P2Emissions);
            info.AddValue("m_AddOns", m_AddOns);
            info.AddValue("m_enumLibraryType", m_enumLibraryType);
            info.AddValue("m_ftheta_VL", m_ftheta_VL);
            info.AddValue("m_ftheta_RL", m_ftheta_RL);
            info.AddValue("m_bAdoptUnitGeometry", m_bAdoptUnitGeometry);
            info.AddValue("m_Geometry", m_Geometry);
        }
    }
}
