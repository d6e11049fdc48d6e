using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599DataModel.P6ResidentialVentilation
{
    /// <summary>
    /// Emission component of a heat air circuit (P6HeatAirCircuit.NewEmissionHeatAir): links the
    /// circuit with a zone (strIDLink) and, inside the zone, with the residential ventilation
    /// domain it supplies (strLinkedRVDomain). DIN18599Building weights the component with the
    /// domain's share of the zone area; without a matching domain the whole zone counts.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P6HeatAirEmissionComponent : P5HeatEmissionComponent, ISerializable, ICloneable
    {
        private int m_SerVersionP6HeatAirEmissionComponent = 10702;
        protected string m_strLinkedRVDomain = "";

        public override P0BaseClass CloneLeaf()
        {
            return new P6HeatAirEmissionComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P6HeatAirEmissionComponent CloneThis()
        {
            return new P6HeatAirEmissionComponent(this);
        }

        #region Constructors

        public P6HeatAirEmissionComponent(P6HeatAirEmissionComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strLinkedRVDomain = pExistingObject.m_strLinkedRVDomain;
        }

        public P6HeatAirEmissionComponent()
        {
        }

        internal P6HeatAirEmissionComponent(string pID, string pName, DIN18599Building pBuilding)
            : base(pID, pName, pBuilding)
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Links the component with the zone of the given ID (the zone it supplies).
        /// </summary>
        public void LinkZone(string pZoneID)
        {
            strIDLink = pZoneID;
        }

        #endregion //Methods

        #region Properties

        /// <summary>
        /// ID of the residential ventilation domain (P6RVDomain) in the linked zone; empty: the
        /// whole zone.
        /// </summary>
        public string strLinkedRVDomain
        {
            get { return m_strLinkedRVDomain; }
            set { m_strLinkedRVDomain = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P6HeatAirEmissionComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_strLinkedRVDomain = info.GetString("m_strLinkedRVDomain");
            m_SerVersionP6HeatAirEmissionComponent = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP6HeatAirEmissionComponent", m_SerVersionP6HeatAirEmissionComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_strLinkedRVDomain", m_strLinkedRVDomain);
        }

        #endregion //Serialization
    }
}
