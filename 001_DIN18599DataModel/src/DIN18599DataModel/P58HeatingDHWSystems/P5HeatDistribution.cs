/*
 * Holds the heating-specific settings of a heat distribution network: network type, hydraulic
 * balance, temperature adaption and limitation codes, an overflow valve flag, gamma, two building
 * groups and a radiator count. Several settings are exposed twice, as a typed enum and as an Int16
 * view of the same field. The internal constructor creates a heating distribution bound to a
 * building, as the circuit does when adding a new one. Loading checks the stream version to decide
 * which keys exist and in which form they were stored, and saving always writes the full newest
 * layout.
 */
using System;
using System.Runtime.InteropServices;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.P0GeneralModel;

namespace DIN18599DataModel.P58HeatingDHWSystems
{
    [Serializable]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P5HeatDistribution : P58Distribution, System.Runtime.Serialization.ISerializable, ICloneable
    {
        /// <summary>
        /// A new object starts with a double-pipe network, standard gamma of 0.35, one radiator and
        /// an undefined design building group. Streams too old to hold these keys keep the same
        /// starting values.
        /// </summary>
        private HdNetworkType m_enNetworkType = HdNetworkType.DoublePipeNetwork;
        private short m_enumHydraulicBalance;
        private short m_enumFlowTemperatureAdaption;
        private short m_enumReturnTemperatureLimitation;
        private bool m_bHasOverflowValveOrEqual;
        private bool m_bGamma_Standard = true;
        private float m_fGamma = 0.35f;
        private BuildingGroup m_enBuildingGroup;
        private BuildingGroup m_enBuildingGroup_design = BuildingGroup.Undefined;
        private short m_enumNetworkTypeHeating;
        private short m_sNumberOfRadiators = 1;
        public override P0BaseClass CloneLeaf()
        {
            return new P5HeatDistribution(this);
        }

        public object Clone()
        {
            return CloneThis();
        }

        public P5HeatDistribution CloneThis()
        {
            return (new P5HeatDistribution(this));
        }

        /// <summary>
        /// Loading never assigns this field, so each loaded object is saved again as 49902.
        /// </summary>
        private int m_SerVersion = 49902;

        /// <summary>
        /// Copies every settings field declared in this class after the base class has copied its
        /// own.
        /// </summary>
        public P5HeatDistribution(P5HeatDistribution pExistingObject)
            : base(pExistingObject)
        {
            if (pExistingObject == null)
            {
                return;
            }
            m_enNetworkType = pExistingObject.m_enNetworkType;
            m_enumHydraulicBalance = pExistingObject.m_enumHydraulicBalance;
            m_bGamma_Standard = pExistingObject.m_bGamma_Standard;
            m_fGamma = pExistingObject.m_fGamma;
            m_enumNetworkTypeHeating = pExistingObject.m_enumNetworkTypeHeating;
            m_enBuildingGroup = pExistingObject.m_enBuildingGroup;
            m_enBuildingGroup_design = pExistingObject.m_enBuildingGroup_design;
            m_bHasOverflowValveOrEqual = pExistingObject.m_bHasOverflowValveOrEqual;
            m_enumFlowTemperatureAdaption = pExistingObject.m_enumFlowTemperatureAdaption;
            m_enumReturnTemperatureLimitation = pExistingObject.m_enumReturnTemperatureLimitation;
            m_sNumberOfRadiators = pExistingObject.m_sNumberOfRadiators;
        }

        public P5HeatDistribution()
        {
        }

        ~P5HeatDistribution()
        {
        }

        /// <summary>
        /// Sets the distribution type to Heating and binds the object to the given building.
        /// P5Circuit.NewDistribution passes the circuit's own building here.
        /// </summary>
        internal P5HeatDistribution(string pID, string pName, DIN18599Building pBuilding)
        {
            m_strObjectID = pID;
            m_strName = pName;
            m_Building = pBuilding;
            enTypeOfDistribution = HeatingDHW.Heating;
        }
        /// <summary>
        /// Casting an Int16 to the enum does no range check, so any value is stored as given and
        /// both views return it unchanged.
        /// </summary>
        public Int16 enumNetworkType
        {
            get { return ((Int16)m_enNetworkType); }
            set { m_enNetworkType = (HdNetworkType)value; }
        }

        public HdNetworkType enNetworkType
        {
            get { return m_enNetworkType; }
            set { m_enNetworkType = value; }
        }

        public Int16 enumHydraulicBalance
        {
            get { return (m_enumHydraulicBalance); }
            set { m_enumHydraulicBalance = value; }
        }

        public bool bHasOverflowValveOrEqual
        {
            get { return (m_bHasOverflowValveOrEqual); }
            set { m_bHasOverflowValveOrEqual = value; }
        }

        public Int16 enumReturnTemperatureLimitation
        {
            get { return (m_enumReturnTemperatureLimitation); }
            set { m_enumReturnTemperatureLimitation = value; }
        }

        public Int16 enumFlowTemperatureAdaption
        {
            get { return (m_enumFlowTemperatureAdaption); }
            set { m_enumFlowTemperatureAdaption = value; }
        }

        public bool bGamma_Standard
        {
            get { return (m_bGamma_Standard); }
            set { m_bGamma_Standard = value; }
        }

        public float fGamma
        {
            get { return (m_fGamma); }
            set { m_fGamma = value; }
        }

        public Int16 enumBuildingGroup
        {
            get { return ((Int16)m_enBuildingGroup); }
            set { m_enBuildingGroup = (BuildingGroup)value; }
        }

        public BuildingGroup enBuildingGroup
        {
            get { return m_enBuildingGroup; }
            set { m_enBuildingGroup = value; }
        }

        public Int16 enumBuildingGroup_design
        {
            get { return ((Int16)m_enBuildingGroup_design); }
            set { m_enBuildingGroup_design = (BuildingGroup)value; }
        }

        public BuildingGroup enBuildingGroup_design
        {
            get { return m_enBuildingGroup_design; }
            set { m_enBuildingGroup_design = value; }
        }

        public Int16 sNumberOfRadiators
        {
            get { return (m_sNumberOfRadiators); }
            set { m_sNumberOfRadiators = value; }
        }

        public short enumNetworkTypeHeating
        {
            get { return (m_enumNetworkTypeHeating); }
            set { m_enumNetworkTypeHeating = value; }
        }

        protected P5HeatDistribution(System.Runtime.Serialization.SerializationInfo data,
                                     System.Runtime.Serialization.StreamingContext pContext)
                : base(data, pContext)
        {
            // Like each key read without a gate below, a missing version key makes GetInt32 throw
            // SerializationException.
            int iSerVersion = data.GetInt32("m_SerVersionP5HeatDistribution");
            if (iSerVersion >= 30045)
            {
                m_enumHydraulicBalance = data.GetInt16("m_enumHydraulicBalance");
                m_bGamma_Standard = data.GetBoolean("m_bGamma_Standard");
                m_fGamma = data.GetSingle("m_fGamma");
            }
            if (iSerVersion >= 30046)
            {
                m_enumNetworkTypeHeating = data.GetInt16("m_enumNetworkTypeHeating");
                m_bHasOverflowValveOrEqual = data.GetBoolean("m_bHasOverflowValveOrEqual");
                m_enumFlowTemperatureAdaption = data.GetInt16("m_enumFlowTemperatureAdaption");
                m_enumReturnTemperatureLimitation = data.GetInt16("m_enumReturnTemperatureLimitation");
            }
            if (iSerVersion >= 40046)
            {
                m_sNumberOfRadiators = data.GetInt16("m_sNumberOfRadiators");
            }
            // From 40099 on, the network type is stored as the enum itself; older streams stored
            // it as an Int16. GetObjectData now writes only the enum form.
            if (iSerVersion < 40099)
                m_enNetworkType = (HdNetworkType)data.GetInt16("m_enumNetworkType");
            else
                m_enNetworkType = (HdNetworkType)data.GetValue("m_enumNetworkType", typeof(HdNetworkType));
            // The building group is read as an enum value from 49901 and as an Int16 from 30046.
            // Before 30046 there is no key, and the field keeps the enum's default value.
            if (iSerVersion >= 49901)
                m_enBuildingGroup = (BuildingGroup)data.GetValue("m_enumBuildingGroup", typeof(BuildingGroup));
            else if (iSerVersion >= 30046)
                m_enBuildingGroup = (BuildingGroup)data.GetInt16("m_enumBuildingGroup");

            // Streams before 49902 have no design group, so it is copied from the building group
            // just read. Example: a 40099 stream reads gamma, the 30046 set and the radiator
            // count, reads the network type as an enum and the building group as an Int16, then
            // copies that group into the design group.
            if (iSerVersion >= 49902)
                m_enBuildingGroup_design = (BuildingGroup)data.GetInt16("m_enumBuildingGroup_design");
            else
                m_enBuildingGroup_design = m_enBuildingGroup;
        }

        // Methode für Serialisierung: Diese Funktion wird beim Speichern durch den Formatter aufgerufen.
        public void GetObjectData(System.Runtime.Serialization.SerializationInfo info,
                                  System.Runtime.Serialization.StreamingContext context)
        {
            // Writes the version first, then the base keys, then each field of this class. The
            // names must match those read by the loading constructor.
            info.AddValue("m_SerVersionP5HeatDistribution", m_SerVersion);
            base.GetObjectData(info, context);

            info.AddValue("m_enumNetworkType", m_enNetworkType);
            info.AddValue("m_enumHydraulicBalance", m_enumHydraulicBalance);
            info.AddValue("m_bGamma_Standard", m_bGamma_Standard);
            info.AddValue("m_fGamma", m_fGamma);
            info.AddValue("m_enumNetworkTypeHeating", m_enumNetworkTypeHeating);
            info.AddValue("m_enumBuildingGroup", m_enBuildingGroup);
            info.AddValue("m_enumBuildingGroup_design", m_enBuildingGroup_design);
            info.AddValue("m_bHasOverflowValveOrEqual", m_bHasOverflowValveOrEqual);
            info.AddValue("m_enumFlowTemperatureAdaption", m_enumFlowTemperatureAdaption);
            info.AddValue("m_enumReturnTemperatureLimitation", m_enumReturnTemperatureLimitation);
            info.AddValue("m_sNumberOfRadiators", m_sNumberOfRadiators);
        }
    }
}
