using System;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    /// <summary>
    /// Emission component of a circuit (DIN V 18599-5/-8): places an emission object (strEmissionID)
    /// in the zone or unit it supplies (strIDLink) with the share fContribution of that zone's demand,
    /// and holds the monthly results of the emission losses. Base of P5HeatEmissionComponent and
    /// P8DHWEmissionComponent.
    /// </summary>
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P58EmissionComponent : P0ComponentHVAC, ISerializable, ICloneable
    {
        private int m_SerVersionP58EmissionComponent = 10702;

        protected string m_strEmissionID = "";
        protected string m_strIDLink = "";
        protected float m_fContribution = 1.0f;
        protected P0Enums.CircuitType m_enCircuitType = P0Enums.CircuitType.NotDefined;
        [NonSerialized]
        protected P58ResultsComponent m_ResultsEnergy = new P58ResultsComponent();

        public override P0BaseClass CloneLeaf()
        {
            return new P58EmissionComponent(this);
        }

        public new object Clone()
        {
            return CloneThis();
        }

        public new P58EmissionComponent CloneThis()
        {
            return new P58EmissionComponent(this);
        }

        #region Constructors

        public P58EmissionComponent(P58EmissionComponent pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
                return;
            m_strEmissionID = pExistingObject.m_strEmissionID;
            m_strIDLink = pExistingObject.m_strIDLink;
            m_fContribution = pExistingObject.m_fContribution;
            m_enCircuitType = pExistingObject.m_enCircuitType;
        }

        public P58EmissionComponent()
        {
        }

        #endregion //Constructors

        #region Methods

        /// <summary>
        /// Clears the results of a previous calculation; the links and the contribution are
        /// inputs and stay.
        /// </summary>
        public void Reset()
        {
            m_ResultsEnergy.Reset();
        }

        #endregion //Methods

        #region Links

        /// <summary>
        /// The emission object is looked up in the building on every read, so the result is null
        /// if the ID is empty or unknown. The old object loses one reference before the new one
        /// gains one.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public P58Emission Emission
        {
            get { return Building.GetP58Emission(m_strEmissionID); }
            set
            {
                if (m_strEmissionID != "" && m_strEmissionID != null)
                {
                    P58Emission oOld = Building.GetP58Emission(m_strEmissionID);
                    if (oOld != null)
                        oOld.iReferenceCount--;
                }
                if (value == null)
                {
                    m_strEmissionID = "";
                    return;
                }
                m_strEmissionID = value.strObjectID;
                value.iReferenceCount++;
            }
        }

        /// <summary>
        /// Setting the ID counts the reference on the emission object the building finds for it;
        /// an unknown ID is stored without being counted.
        /// </summary>
        public string strEmissionID
        {
            get { return m_strEmissionID; }
            set
            {
                if (m_strEmissionID != "" && m_strEmissionID != null)
                {
                    P58Emission oOld = Building.GetP58Emission(m_strEmissionID);
                    if (oOld != null)
                        oOld.iReferenceCount--;
                }
                m_strEmissionID = value ?? "";
                P58Emission oNew = Building.GetP58Emission(m_strEmissionID);
                if (oNew != null)
                    oNew.iReferenceCount++;
            }
        }

        #endregion //Links

        #region Properties

        /// <summary>ID of the zone (or unit) supplied by this emission.</summary>
        public string strIDLink
        {
            get { return m_strIDLink; }
            set { m_strIDLink = value; }
        }

        /// <summary>Share of the demand of the linked zone that this emission covers (1 = all of it).</summary>
        public float fContribution
        {
            get { return m_fContribution; }
            set { m_fContribution = value; }
        }

        public P0Enums.CircuitType enCircuitType
        {
            get { return m_enCircuitType; }
            set { m_enCircuitType = value; }
        }

        /// <summary>Monthly losses and auxiliary energy of the emission; results are not saved.</summary>
        public P58ResultsComponent ResultsEnergy
        {
            get { return m_ResultsEnergy; }
            set { m_ResultsEnergy = value; }
        }

        #endregion //Properties

        #region Serialization

        protected P58EmissionComponent(SerializationInfo info, StreamingContext context)
            : base(info, context)
        {
            m_strEmissionID = info.GetString("m_strEmissionID");
            m_strIDLink = info.GetString("m_strIDLink");
            m_fContribution = info.GetSingle("m_fContribution");
            m_enCircuitType = (P0Enums.CircuitType)info.GetValue("m_enCircuitType", typeof(P0Enums.CircuitType));
            m_ResultsEnergy = new P58ResultsComponent();
            m_SerVersionP58EmissionComponent = 10702;
        }

        public new void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP58EmissionComponent", m_SerVersionP58EmissionComponent);
            base.GetObjectData(info, context);
            info.AddValue("m_strEmissionID", m_strEmissionID);
            info.AddValue("m_strIDLink", m_strIDLink);
            info.AddValue("m_fContribution", m_fContribution);
            info.AddValue("m_enCircuitType", m_enCircuitType);
        }

        #endregion //Serialization
    }
}
