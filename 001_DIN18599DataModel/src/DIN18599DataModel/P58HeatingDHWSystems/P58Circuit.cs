using System;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Heating or DHW circuit of DIN V 18599-5/-8: the emission components that link it with the
    /// zones it supplies, and its distributions. Base of P5Circuit and P8DHWCircuit; the circuit
    /// type of P0CircuitHVAC tells which circuit it is.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58Circuit : P0CircuitHVAC, ISerializable, ICloneable
    {
        private int m_SerVersionP58Circuit = 10702;

        /// <summary>Emission components (P5HeatEmissionComponent or P8DHWEmissionComponent).</summary>
        protected ArrayList m_Emissions = new ArrayList();
        /// <summary>Distributions (P5HeatDistribution or P8DHWDistribution).</summary>
        protected ArrayList m_Distributions = new ArrayList();
        protected P0Geometry m_Geometry = new P0Geometry();
        protected bool m_bAdoptGeometry = true;

        public override P0BaseClass CloneLeaf()
        {
            return new P58Circuit(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58Circuit CloneThis()
        {
            return new P58Circuit(this);
        }

        #region Constructors

        /// <summary>
        /// Emissions and distributions are cloned one by one through CloneLeaf.
        /// </summary>
        public P58Circuit(P58Circuit pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            foreach (P0BaseClass oEmission in pExistingObject.m_Emissions)
                m_Emissions.Add(oEmission.CloneLeaf());
            foreach (P0BaseClass oDistribution in pExistingObject.m_Distributions)
                m_Distributions.Add(oDistribution.CloneLeaf());
            if (pExistingObject.m_Geometry != null)
                m_Geometry = new P0Geometry(pExistingObject.m_Geometry);
            m_bAdoptGeometry = pExistingObject.m_bAdoptGeometry;
        }

        public P58Circuit()
        {
        }

        ~P58Circuit()
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Forms the annual sums of the emission and distribution results.
        /// </summary>
        public void AddUp()
        {
            foreach (P58EmissionComponent oEmission in m_Emissions)
                oEmission.ResultsEnergy.AddUp();
            foreach (P58Distribution oDistribution in m_Distributions)
                oDistribution.ResultsEnergy.AddUp();
        }

        /// <summary>
        /// A circuit can be deleted while no unit refers to it.
        /// </summary>
        public bool CanBeDeleted()
        {
            if (iReferenceCount > 0)
                return false;
            return true;
        }

        /// <summary>
        /// Called by DIN18599Building before the circuit is removed: the emission components give
        /// up their emission objects, and the relations of the circuit to its units are deleted.
        /// </summary>
        public void OnDelete()
        {
            foreach (P58EmissionComponent oEmission in m_Emissions)
                oEmission.Emission = null;
            if (m_Building == null || m_Building.UnitCircuitInterrelation == null)
                return;
            foreach (P5HeatGenerationUnit oUnit in m_Building.UnitCircuitInterrelation.GetAllRelatedHeatingUnits(strObjectID))
                m_Building.UnitCircuitInterrelation.DeleteRelation(oUnit.strObjectID, strObjectID);
            foreach (P8DHWGenerationUnit oUnit in m_Building.UnitCircuitInterrelation.GetAllRelatedDHWUnits(strObjectID))
                m_Building.UnitCircuitInterrelation.DeleteRelation(oUnit.strObjectID, strObjectID);
        }

        #endregion //Methods

        #region Properties

        public ArrayList Emissions
        {
            get { return m_Emissions; }
        }

        public ArrayList Distributions
        {
            get { return m_Distributions; }
        }

        public P0Geometry Geometry
        {
            get { return m_Geometry; }
            set { m_Geometry = value; }
        }

        public bool bAdoptGeometry
        {
            get { return m_bAdoptGeometry; }
            set { m_bAdoptGeometry = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58Circuit(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_Emissions = (ArrayList)info.GetValue("m_Emissions", typeof(ArrayList));
            m_Distributions = (ArrayList)info.GetValue("m_Distributions", typeof(ArrayList));
            m_Geometry = (P0Geometry)info.GetValue("m_Geometry", typeof(P0Geometry));
            m_bAdoptGeometry = info.GetBoolean("m_bAdoptGeometry");
            m_SerVersionP58Circuit = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58Circuit", m_SerVersionP58Circuit);
            base.GetObjectData(info, context);
            info.AddValue("m_Emissions", m_Emissions);
            info.AddValue("m_Distributions", m_Distributions);
            info.AddValue("m_Geometry", m_Geometry);
            info.AddValue("m_bAdoptGeometry", m_bAdoptGeometry);
        }

        #endregion //Serialization
    }
}
