/*
 * Models a cold generation unit as a container of generator components and of the pump components
 * of the primary and recooling circuits, together with the circuit temperatures, the cooling
 * system, the storage type and the storage zone. The unit keeps its calculation results in fields
 * that GetObjectData does not write, so after loading or Reset they start empty or at 0. Reset,
 * AddUp and OnDelete each walk the same three lists and forward the call to every component. The
 * factory methods attach each new component by setting its parent ID to the unit's ID. The ID
 * constructor sets the owning building, which OnDelete uses to remove the unit's circuit
 * relations.
 */
using System;
using System.Runtime.Serialization;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P0GeneralModel.Results;
using static DIN18599DataModel.DIN18599Enumerations.P7Enums;

namespace DIN18599DataModel.P7Cooling
{
    /// <summary>
    /// Cold generation unit [P7 Kälteerzeugung]: the cold generators, the pumps of the primary and
    /// of the recooling circuit and the cold storage, supplying cold water and cold water for AC
    /// circuits.
    /// </summary>
    [Serializable()]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P7ColdGenerationUnit : P7Unit, ISerializable, ICloneable
    {
        /// <summary>
        /// A virtual leaf clone: a copy requested through a P7Unit or P0BaseClass reference is
        /// still a P7ColdGenerationUnit built by the copy constructor.
        /// </summary>
        public override P0BaseClass CloneLeaf()
        {
            return new P7ColdGenerationUnit(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P7ColdGenerationUnit CloneThis()
        {
            return new P7ColdGenerationUnit(this);
        }

        /// <summary>
        /// Format number saved under its own key with each unit and read back first by the
        /// deserialization constructor.
        /// </summary>
        private int m_SerVersionP7ColdGenerationUnit = 10702;

        #region input data
        /// <summary>
        /// The three lists are created empty by their initializers, so Reset, AddUp, OnDelete and
        /// IsFreeCoolingActive work on a new unit without null checks.
        /// </summary>
        private SOLRETECArrayList m_Generators = new SOLRETECArrayList();
        private SOLRETECArrayList m_PrimaryCircuitPumps = new SOLRETECArrayList();
        private SOLRETECArrayList m_RecoolingCircuitPumps = new SOLRETECArrayList();
        /// <summary>
        /// The only typed enum among the inputs; it is saved and read through GetValue with its
        /// enum type rather than as an Int16.
        /// </summary>
        private CoolingSystem m_enumCoolingSystem;
        private Int16 m_enumCoolingStorageType;
        private float m_ftheta_VL;
        private float m_ftheta_RL;
        private float m_ftheta_VL_RKK;
        private float m_ftheta_RL_RKK;
        /// <summary>zone(s) in which the cold storage stands; null when the storage is outside</summary>
        private P0AmbientZone m_AmbientStorage;
        #endregion

        #region results (not saved)
        /// <summary>
        /// The result objects carry NonSerialized; GetObjectData never writes them, and the
        /// deserialization constructor creates new empty ones.
        /// </summary>
        [NonSerialized]
        private P7ResultsEnergyCold m_ResultsEnergy = new P7ResultsEnergyCold();
        [NonSerialized]
        private P0ResultsExpenditureNumbersHVAC m_ExpenditureNumbers = new P0ResultsExpenditureNumbersHVAC();
        [NonSerialized]
        private P1FinalEnergyBuilding m_FinalEnergy = new P1FinalEnergyBuilding();
        [NonSerialized]
        private P0MonthlyValue m_fQ_d_aux_PRI = new P0MonthlyValue();
        [NonSerialized]
        private P0MonthlyValue m_fQ_d_aux_RKK = new P0MonthlyValue();
        /// <summary>
        /// These three floats carry no NonSerialized flag, but GetObjectData does not write them
        /// and the deserialization constructor does not read them, so a loaded unit has them at 0
        /// like the other results.
        /// </summary>
        private float m_fQ_d_aux_PRI_a;
        private float m_fQ_d_aux_RKK_a;
        private float m_feta_C_s;
        #endregion

        /// <summary>
        /// Copy-Konstruktor: the generator and pump components are copied as new objects; results
        /// are not copied.
        /// </summary>
        public P7ColdGenerationUnit(P7ColdGenerationUnit pExistingObject)
            : base(pExistingObject)
        {
            // With a null source only the base copy runs, and the unit keeps its empty lists, its
            // null storage zone and new result objects.
            if (pExistingObject == null)
                return;
            // A new list object is created for each list, so the copy does not share list
            // instances with the source.
            m_Generators = new SOLRETECArrayList(pExistingObject.m_Generators);
            m_PrimaryCircuitPumps = new SOLRETECArrayList(pExistingObject.m_PrimaryCircuitPumps);
            m_RecoolingCircuitPumps = new SOLRETECArrayList(pExistingObject.m_RecoolingCircuitPumps);
            m_enumCoolingSystem = pExistingObject.m_enumCoolingSystem;
            m_enumCoolingStorageType = pExistingObject.m_enumCoolingStorageType;
            m_ftheta_VL = pExistingObject.m_ftheta_VL;
            m_ftheta_RL = pExistingObject.m_ftheta_RL;
            m_ftheta_VL_RKK = pExistingObject.m_ftheta_VL_RKK;
            m_ftheta_RL_RKK = pExistingObject.m_ftheta_RL_RKK;
            // A null storage zone (storage outside) stays null in the copy; otherwise the zone is
            // copied through its own copy constructor instead of being shared.
            if (pExistingObject.m_AmbientStorage != null)
                m_AmbientStorage = new P0AmbientZone(pExistingObject.m_AmbientStorage);
        }

        /// <summary>
        /// Leaves the lists empty, the storage zone null and all input numbers at 0.
        /// </summary>
        public P7ColdGenerationUnit()
        {
        }

        ~P7ColdGenerationUnit()
        {
        }

        /// <summary>
        /// Constructor for Object, SR-Klasse
        /// </summary>
        internal P7ColdGenerationUnit(string pID, string pName, DIN18599Building pParentBuilding)
        {
            // OnDelete later reads the owner set here (theBuildOwner) to delete the unit's circuit
            // relations.
            strObjectID = pID;
            strName = pName;
            SetBuildOwnerTo(pParentBuilding);
        }

        #region methods
        /// <summary>
        /// Clears the results of the unit, of its generators and of its pumps. The inputs stay.
        /// </summary>
        public new void Reset()
        {
            // The base results are cleared first, then the unit's own results, then every
            // component. The foreach loops cast each element, so the lists must hold only the
            // named component types; any other type throws an InvalidCastException.
            base.Reset();
            m_ResultsEnergy.Reset();
            m_ExpenditureNumbers.Reset();
            m_FinalEnergy.Reset();
            m_fQ_d_aux_PRI.Reset();
            m_fQ_d_aux_RKK.Reset();
            // The annual pump energies and the storage efficiency are plain floats, so they are
            // set to 0 directly instead of being reset.
            m_fQ_d_aux_PRI_a = 0;
            m_fQ_d_aux_RKK_a = 0;
            m_feta_C_s = 0;
            foreach (P7ColdGeneratorComponent pGenerator in m_Generators)
                pGenerator.Reset();
            foreach (P7CircuitPumpComponent pPump in m_PrimaryCircuitPumps)
                pPump.Reset();
            foreach (P7CircuitPumpComponent pPump in m_RecoolingCircuitPumps)
                pPump.Reset();
        }

        /// <summary>
        /// Forms the annual sums of the generators, of the pumps and of the pump energies of the unit.
        /// </summary>
        public void AddUp()
        {
            // The components sum their own months first, and the unit's two monthly pump energies
            // follow; the float annual fields are not changed here.
            foreach (P7ColdGeneratorComponent pGenerator in m_Generators)
                pGenerator.AddUp();
            foreach (P7CircuitPumpComponent pPump in m_PrimaryCircuitPumps)
                pPump.AddUp();
            foreach (P7CircuitPumpComponent pPump in m_RecoolingCircuitPumps)
                pPump.AddUp();
            m_fQ_d_aux_PRI.AddUp();
            m_fQ_d_aux_RKK.AddUp();
        }

        /// <summary>
        /// Called by DIN18599Building before the unit is removed: the generators give up their
        /// generator objects, the pumps their pump objects, and the relations of the unit to its
        /// circuits are deleted.
        /// </summary>
        public void OnDelete()
        {
            // Generators are detached by clearing their Generator reference and pumps by their own
            // Delete. These loops run whether or not the unit has an owner; only the relation
            // cleanup below depends on one.
            foreach (P7ColdGeneratorComponent pGenerator in m_Generators)
                pGenerator.Generator = null;
            foreach (P7CircuitPumpComponent pPump in m_PrimaryCircuitPumps)
                pPump.Delete();
            foreach (P7CircuitPumpComponent pPump in m_RecoolingCircuitPumps)
                pPump.Delete();
            // Both the owner and its relation table may be null; in that case no relations are
            // removed, and the components are still detached.
            if (theBuildOwner != null && theBuildOwner.UnitCircuitInterrelation != null)
                theBuildOwner.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(strObjectID);
        }

        public P7ColdGeneratorComponentCompressionChiller NewColdGeneratorCompressionChiller(string pID, string pName)
        {
            // The new chiller gets the unit's Building, takes the unit's ID as its parent ID and
            // is appended at the end of Generators; IDs are not checked against existing ones
            // here.
            P7ColdGeneratorComponentCompressionChiller pNew = new P7ColdGeneratorComponentCompressionChiller(pID, pName, Building);
            pNew.strParentID = strObjectID;
            m_Generators.Add(pNew);
            return pNew;
        }

        public P7CircuitPumpComponent NewPrimaryCircuitPump(string pID, string pName)
        {
            P7CircuitPumpComponent pNew = new P7CircuitPumpComponent(pID, pName, Building);
            pNew.strParentID = strObjectID;
            // The circuit type marks the pump as a primary-circuit pump before it is added to
            // PrimaryCircuitPumps.
            pNew.enCircuitType = DIN18599Enumerations.P0Enums.CircuitType.ColdGenerationPrimaryCircuit;
            m_PrimaryCircuitPumps.Add(pNew);
            return pNew;
        }
        #endregion

        #region properties
        /// <summary>
        /// True when at least one generator of the unit uses free cooling or free recooling
        /// (enumFreeCooling or enumFreeReCooling not 0; the 2018 generation calculator treats
        /// both 0 as "no free cooling").
        /// </summary>
        public bool IsFreeCoolingActive
        {
            get
            {
                // Returns at the first generator with either code not 0, and an empty Generators
                // list gives false. Example: free cooling 0 and free recooling 2 give true; 0 and
                // 0 on every generator give false.
                foreach (P7ColdGeneratorComponent pGenerator in m_Generators)
                {
                    if (pGenerator.enumFreeCooling != 0 || pGenerator.enumFreeReCooling != 0)
                        return true;
                }
                return false;
            }
        }
        /// <summary>P7ColdGeneratorComponent objects of the unit</summary>
        public SOLRETECArrayList Generators { get { return m_Generators; } }
        /// <summary>P7CircuitPumpComponent objects of the primary circuit</summary>
        public SOLRETECArrayList PrimaryCircuitPumps { get { return m_PrimaryCircuitPumps; } }
        /// <summary>P7CircuitPumpComponent objects of the recooling circuit</summary>
        public SOLRETECArrayList RecoolingCircuitPumps { get { return m_RecoolingCircuitPumps; } }
        public CoolingSystem enumCoolingSystem { get { return m_enumCoolingSystem; } set { m_enumCoolingSystem = value; } }
        /// <summary>Art des Kältespeichers</summary>
        public Int16 enumCoolingStorageType { get { return m_enumCoolingStorageType; } set { m_enumCoolingStorageType = value; } }
        /// <summary>Vorlauftemperatur Primärkreis</summary>
        public float ftheta_VL { get { return m_ftheta_VL; } set { m_ftheta_VL = value; } }
        /// <summary>Rücklauftemperatur Primärkreis</summary>
        public float ftheta_RL { get { return m_ftheta_RL; } set { m_ftheta_RL = value; } }
        /// <summary>Vorlauftemperatur Rückkühlkreis</summary>
        public float ftheta_VL_RKK { get { return m_ftheta_VL_RKK; } set { m_ftheta_VL_RKK = value; } }
        /// <summary>Rücklauftemperatur Rückkühlkreis</summary>
        public float ftheta_RL_RKK { get { return m_ftheta_RL_RKK; } set { m_ftheta_RL_RKK = value; } }
        public P0AmbientZone AmbientStorage { get { return m_AmbientStorage; } set { m_AmbientStorage = value; } }
        /// <summary>
        /// The setters accept any object, but Reset calls Reset on each result object and AddUp
        /// calls AddUp on the two monthly values, so none of them may be set to null.
        /// </summary>
        public P7ResultsEnergyCold ResultsEnergy { get { return m_ResultsEnergy; } set { m_ResultsEnergy = value; } }
        public P0ResultsExpenditureNumbersHVAC ExpenditureNumbers { get { return m_ExpenditureNumbers; } set { m_ExpenditureNumbers = value; } }
        /// <summary>Final energy of the unit per energy source (P7Calculator.TransferResultsFromCoolingGeneratorToUnit reads P1FinalEnergyValues per source).</summary>
        public P1FinalEnergyBuilding FinalEnergy { get { return m_FinalEnergy; } set { m_FinalEnergy = value; } }
        /// <summary>Hilfsenergie der Pumpen des Primärkreises</summary>
        public P0MonthlyValue fQ_d_aux_PRI { get { return m_fQ_d_aux_PRI; } set { m_fQ_d_aux_PRI = value; } }
        /// <summary>
        /// Annual auxiliary energy of the primary pumps as a plain float; AddUp does not fill it,
        /// and GetObjectData does not save it.
        /// </summary>
        public float fQ_d_aux_PRI_a { get { return m_fQ_d_aux_PRI_a; } set { m_fQ_d_aux_PRI_a = value; } }
        /// <summary>Hilfsenergie der Pumpen des Rückkühlkreises</summary>
        public P0MonthlyValue fQ_d_aux_RKK { get { return m_fQ_d_aux_RKK; } set { m_fQ_d_aux_RKK = value; } }
        public float fQ_d_aux_RKK_a { get { return m_fQ_d_aux_RKK_a; } set { m_fQ_d_aux_RKK_a = value; } }
        /// <summary>Nutzungsgrad des Kältespeichers</summary>
        public float feta_C_s { get { return m_feta_C_s; } set { m_feta_C_s = value; } }
        #endregion

        #region serialization
        protected P7ColdGenerationUnit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            // Keys are looked up by name, so the read order need not match GetObjectData; a stream
            // that lacks any key makes SerializationInfo throw.
            int iSerVersion = info.GetInt32("m_SerVersionP7ColdGenerationUnit");
            m_Generators = (SOLRETECArrayList)info.GetValue("m_Generators", typeof(SOLRETECArrayList));
            m_PrimaryCircuitPumps = (SOLRETECArrayList)info.GetValue("m_PrimaryCircuitPumps", typeof(SOLRETECArrayList));
            m_RecoolingCircuitPumps = (SOLRETECArrayList)info.GetValue("m_RecoolingCircuitPumps", typeof(SOLRETECArrayList));
            // The enum is read with its own type, which matches GetObjectData writing the
            // CoolingSystem value directly.
            m_enumCoolingSystem = (CoolingSystem)info.GetValue("m_enumCoolingSystem", typeof(CoolingSystem));
            m_enumCoolingStorageType = info.GetInt16("m_enumCoolingStorageType");
            m_ftheta_VL = info.GetSingle("m_ftheta_VL");
            m_ftheta_RL = info.GetSingle("m_ftheta_RL");
            m_ftheta_VL_RKK = info.GetSingle("m_ftheta_VL_RKK");
            m_ftheta_RL_RKK = info.GetSingle("m_ftheta_RL_RKK");
            // A storage zone saved as null comes back as null.
            m_AmbientStorage = (P0AmbientZone)info.GetValue("m_AmbientStorage", typeof(P0AmbientZone));
            // results are not saved; field initializers do not run here
            m_ResultsEnergy = new P7ResultsEnergyCold();
            m_ExpenditureNumbers = new P0ResultsExpenditureNumbersHVAC();
            m_FinalEnergy = new P1FinalEnergyBuilding();
            m_fQ_d_aux_PRI = new P0MonthlyValue();
            m_fQ_d_aux_RKK = new P0MonthlyValue();
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The version key comes first, then the base data, then the inputs; the results,
            // including the three annual floats, are left out.
            info.AddValue("m_SerVersionP7ColdGenerationUnit", m_SerVersionP7ColdGenerationUnit);
            base.GetObjectData(info, context);
            info.AddValue("m_Generators", m_Generators);
            info.AddValue("m_PrimaryCircuitPumps", m_PrimaryCircuitPumps);
            info.AddValue("m_RecoolingCircuitPumps", m_RecoolingCircuitPumps);
            info.AddValue("m_enumCoolingSystem", m_enumCoolingSystem);
            info.AddValue("m_enumCoolingStorageType", m_enumCoolingStorageType);
            info.AddValue("m_ftheta_VL", m_ftheta_VL);
            info.AddValue("m_ftheta_RL", m_ftheta_RL);
            info.AddValue("m_ftheta_VL_RKK", m_ftheta_VL_RKK);
            info.AddValue("m_ftheta_RL_RKK", m_ftheta_RL_RKK);
            info.AddValue("m_AmbientStorage", m_AmbientStorage);
        }
        #endregion
    }
}
