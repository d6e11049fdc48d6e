using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Generation unit of DIN V 18599-5/-8: the generators, storages and storage distributions
    /// that supply the heating or DHW circuits related to it. Base of P5HeatGenerationUnit and
    /// P8DHWGenerationUnit; enUnitType tells which of the two it is.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58GenerationUnit : P0CircuitHVAC, ISerializable, ICloneable
    {
        private int m_SerVersionP58GenerationUnit = 10702;

        /// <summary>Generator components (P58HeatGeneratorComponent and derived).</summary>
        protected ArrayList m_Generators = new ArrayList();
        /// <summary>Storage components (P58StorageComponent).</summary>
        protected ArrayList m_Storages = new ArrayList();
        /// <summary>Distributions between storage and generators (P5HeatDistribution or P8DHWDistribution).</summary>
        protected ArrayList m_Distributions = new ArrayList();
        protected P0Geometry m_Geometry = new P0Geometry();
        protected bool m_bAdoptGeometry = true;
        protected P58Enums.HeatingDHW m_enUnitType = P58Enums.HeatingDHW.NotDefined;
        protected short m_enumMultiGeneratorPrinciple;
        protected string m_enumGeneratorType;
        protected string m_enumHeatSourceType;

        public override P0BaseClass CloneLeaf()
        {
            return new P58GenerationUnit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58GenerationUnit CloneThis()
        {
            return new P58GenerationUnit(this);
        }

        #region Constructors

        /// <summary>
        /// Generators, storages and distributions are cloned one by one through CloneLeaf, so the
        /// copy holds its own components of the same kinds.
        /// </summary>
        public P58GenerationUnit(P58GenerationUnit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            foreach (P0BaseClass oGenerator in pExistingObject.m_Generators)
                m_Generators.Add(oGenerator.CloneLeaf());
            foreach (P0BaseClass oStorage in pExistingObject.m_Storages)
                m_Storages.Add(oStorage.CloneLeaf());
            foreach (P0BaseClass oDistribution in pExistingObject.m_Distributions)
                m_Distributions.Add(oDistribution.CloneLeaf());
            if (pExistingObject.m_Geometry != null)
                m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
            m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;
            m_enUnitType = pExistingObject.m_enUnitType;
            m_enumMultiGeneratorPrinciple = pExistingObject.m_enumMultiGeneratorPrinciple;
            m_enumGeneratorType = pExistingObject.m_enumGeneratorType;
            m_enumHeatSourceType = pExistingObject.m_enumHeatSourceType;
        }

        public P58GenerationUnit()
        {
        }

        ~P58GenerationUnit()
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the results of the storages and the expenditure numbers; generators and
        /// distributions are reset by the derived unit, which knows their kinds.
        /// </summary>
        public void Reset()
        {
            foreach (P58StorageComponent oStorage in m_Storages)
                oStorage.Reset();
            if (m_ExpenditureNumbers != null)
                m_ExpenditureNumbers.Reset();
        }

        /// <summary>
        /// Forms the annual sums of the storages and generators.
        /// </summary>
        public void AddUp()
        {
            foreach (P58StorageComponent oStorage in m_Storages)
                oStorage.AddUp();
            foreach (P58HeatGeneratorComponent oGenerator in m_Generators)
                oGenerator.AddUp();
        }

        /// <summary>
        /// A unit can be deleted while no circuit or other unit refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        /// <summary>
        /// Called by DIN18599Building before the unit is removed: the storages and generators give
        /// up their references to the storage and generator objects, and the relations of the unit
        /// to its circuits are deleted.
        /// </summary>
        public void OnDelete()
        {
            foreach (P58StorageComponent oStorage in m_Storages)
                oStorage.CleanUp();
            foreach (P58HeatGeneratorComponent oGenerator in m_Generators)
                oGenerator.Generator = null;
            if (m_Building != null && m_Building.UnitCircuitInterrelation != null)
                m_Building.UnitCircuitInterrelation.DeleteAllRelationsOfUnit(strObjectID);
        }

        /// <summary>
        /// Returns null when no generator has the given ID.
        /// </summary>
        public P58HeatGeneratorComponent GetGenerator(string pID)
        {
            foreach (P58HeatGeneratorComponent oGenerator in m_Generators)
            {
                if (oGenerator.strObjectID == pID)
                    return oGenerator;
            }
            return null;
        }

        /// <summary>
        /// Returns null when no storage has the given ID.
        /// </summary>
        public P58StorageComponent GetStorage(string pID)
        {
            foreach (P58StorageComponent oStorage in m_Storages)
            {
                if (oStorage.strObjectID == pID)
                    return oStorage;
            }
            return null;
        }

        /// <summary>
        /// The new storage takes the unit type of this unit and is appended; duplicate IDs are not
        /// checked, so GetStorage then returns the first match.
        /// </summary>
        public P58StorageComponent NewStorage(string pID, string pName)
        {
            P58StorageComponent oStorage = new P58StorageComponent(pID, pName, m_Building);
            oStorage.enUnitType = m_enUnitType;
            m_Storages.Add(oStorage);
            return oStorage;
        }

        public P58HeatGeneratorDistrictComponent NewGeneratorDistrict(string pID, string pName)
        {
            P58HeatGeneratorDistrictComponent oGenerator = new P58HeatGeneratorDistrictComponent(pID, pName, m_Building);
            oGenerator.enUnitType = m_enUnitType;
            m_Generators.Add(oGenerator);
            return oGenerator;
        }

        #endregion //Methods

        #region Properties

        public ArrayList Generators
        {
            get { return m_Generators; }
        }

        public ArrayList Storage
        {
            get { return m_Storages; }
        }

        public ArrayList StorageDistribution
        {
            get { return m_Distributions; }
        }

        public P0Geometry Geometry
        {
            get { return m_Geometry; }
            set { m_Geometry = value; }
        }

        /// <summary>
        /// True: the geometry is taken over from the zones supplied (see AdoptGeometry of the
        /// consistency check); false: the user's geometry is kept.
        /// </summary>
        public bool bAdoptGeometry
        {
            get { return m_bAdoptGeometry; }
            set { m_bAdoptGeometry = value; }
        }

        public P58Enums.HeatingDHW enUnitType
        {
            get { return m_enUnitType; }
            set { m_enUnitType = value; }
        }

        /// <summary>
        /// Principle of a multi-generator plant (1 = main generator for heating and DHW).
        /// </summary>
        public short enumMultiGeneratorPrinciple
        {
            get { return m_enumMultiGeneratorPrinciple; }
            set { m_enumMultiGeneratorPrinciple = value; }
        }

        /// <summary>
        /// Kind of the main generator of the unit as its name ("HeatPump", "SolarFlat", ...) for
        /// the life cycle data; null when not given.
        /// </summary>
        public string enumGeneratorType
        {
            get { return m_enumGeneratorType; }
            set { m_enumGeneratorType = value; }
        }

        /// <summary>
        /// Heat source of a heat pump as its name ("Exhaust", "Both", ...) for the life cycle
        /// data; null when not given.
        /// </summary>
        public string enumHeatSourceType
        {
            get { return m_enumHeatSourceType; }
            set { m_enumHeatSourceType = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58GenerationUnit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_Generators = (ArrayList)info.GetValue("m_Generators", typeof(ArrayList));
            m_Storages = (ArrayList)info.GetValue("m_Storages", typeof(ArrayList));
            m_Distributions = (ArrayList)info.GetValue("m_Distributions", typeof(ArrayList));
            m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
            m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");
            m_enUnitType = (P58Enums.HeatingDHW)info.GetValue("m_enUnitType", typeof(P58Enums.HeatingDHW));
            m_enumMultiGeneratorPrinciple = info.GetInt16("m_enumMultiGeneratorPrinciple");
            m_enumGeneratorType = info.GetString("m_enumGeneratorType");
            m_enumHeatSourceType = info.GetString("m_enumHeatSourceType");
            m_SerVersionP58GenerationUnit = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58GenerationUnit", m_SerVersionP58GenerationUnit);
            base.GetObjectData(info, context);
            info.AddValue("m_Generators", m_Generators);
            info.AddValue("m_Storages", m_Storages);
            info.AddValue("m_Distributions", m_Distributions);
            info.AddValue("m_Geometry", m_Geometry);
            info.AddValue("m_bAdoptGeometry", m_bAdoptGeometry);
            info.AddValue("m_enUnitType", m_enUnitType);
            info.AddValue("m_enumMultiGeneratorPrinciple", m_enumMultiGeneratorPrinciple);
            info.AddValue("m_enumGeneratorType", m_enumGeneratorType);
            info.AddValue("m_enumHeatSourceType", m_enumHeatSourceType);
        }

        #endregion //Serialization
    }
}
