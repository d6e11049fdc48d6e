/*
 * Models a domestic hot water station as a generator component that links to one heating unit and
 * one heat water circuit of the building and holds three monthly results. Each link is stored as
 * an ID string, and the object-typed properties resolve it through Building on every read. All
 * four link setters lower the count of the currently linked object before storing the new ID and
 * raising the new object's count. FixDependencies drops the heating unit link, and AddUp
 * aggregates the monthly values. Serialization keeps the links as strings, and the version number
 * decides whether the circuit ID and the return temperature configuration are present.
 */
namespace DIN18599DataModel.P58HeatingDHWSystems
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;
    using DIN18599DataModel.DIN18599Enumerations;
    using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
    using DIN18599DataModel.P0GeneralModel;

    /// <summary>
    /// Exposed to COM with an AutoDual interface. ISerializable routes binary serialization through
    /// the protected constructor and GetObjectData.
    /// </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    public class P8DHWGeneratorStationComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
    {

        // Note: if additional Properties (variables) are added, then this is a new version and m_iSerVersion
        //         defined at that section has to get an incremented entry !!

        #region Construction and serialization

        public override P0BaseClass CloneLeaf()
        {
            // Overrides the base hook so that generic cloning yields this concrete type, with its
            // links, configuration and monthly values copied.
            return (new P8DHWGeneratorStationComponent(this));
        }

        public object Clone()
        {
            return (CloneThis());
        }

        public P8DHWGeneratorStationComponent CloneThis()
        {
            return (new P8DHWGeneratorStationComponent(this));
        }


        #endregion Construction and serialization

        #region private class variables

        //  serialization and versioning
        private int m_iSerVersion = 49902;
        private string m_strLinkedHeatingUnitID;
        /// <summary>
        /// The three monthly values start as empty instances, so AddUp can run on a freshly built
        /// object. The properties can replace them.
        /// </summary>
        private P0MonthlyValue Om8Station__kappa = new P0MonthlyValue();
        private P0MonthlyValue Om10OverstepByStation__Q_w_outg_WST = new P0MonthlyValue();
        private P0MonthlyValue Om10OverstepByStation__Q_w_outg_bu = new P0MonthlyValue();
        private string m_strLinkedHeatingCircuitID;
        private HgStationReturnTempConfiguration m_enStationConfiguration;

        #endregion

        #region C'tors

        public P8DHWGeneratorStationComponent(P8DHWGeneratorStationComponent pExistingObject)
            : base((P58HeatGeneratorComponent)pExistingObject)
        {
            if (pExistingObject == null)
                return;

            // Each monthly value is rebuilt from the source's, so the clone holds its own
            // instances. A null value in the source leaves the clone with its empty instance.
            if (pExistingObject.Om8Station__kappa != null)
                Om8Station__kappa = new P0MonthlyValue(pExistingObject.Om8Station__kappa);
            if (pExistingObject.Om10OverstepByStation__Q_w_outg_WST != null)
                Om10OverstepByStation__Q_w_outg_WST = new P0MonthlyValue(pExistingObject.Om10OverstepByStation__Q_w_outg_WST);
            if (pExistingObject.Om10OverstepByStation__Q_w_outg_bu != null)
                Om10OverstepByStation__Q_w_outg_bu = new P0MonthlyValue(pExistingObject.Om10OverstepByStation__Q_w_outg_bu);

            // IDs are copied into the fields, not through the setters, so cloning changes no
            // reference counts on the unit or the circuit.
            m_strLinkedHeatingUnitID = pExistingObject.m_strLinkedHeatingUnitID;

            m_strLinkedHeatingCircuitID = pExistingObject.m_strLinkedHeatingCircuitID;

            m_enStationConfiguration = pExistingObject.m_enStationConfiguration;
        }

        public P8DHWGeneratorStationComponent()
            : base()
        {
        }

        ~P8DHWGeneratorStationComponent()
        {
        }

        //constructor       for use with 18599 database implementation (native dlls)
        internal P8DHWGeneratorStationComponent(string strKey, string strObjectID,
                                                        DIN18599Building pBuilding)
            : base()
        {
            m_strObjectID = strKey;
            m_strName = strObjectID;
            // Station type is set here. The building must be set before Initialize and m_AmbientTemperature.
            enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWStation;

            SetBuilding(pBuilding);
            Initialize();
            m_AmbientTemperature = new P0AmbientTemperature(m_Building, m_strObjectID, false);
        }

        internal void FixDependencies()
        {
            // Assigning null through LinkedHeatingUnit lowers that unit's count by one and stores
            // an empty ID. The heating circuit link is left unchanged.
            if ((m_strLinkedHeatingUnitID != null && m_strLinkedHeatingUnitID != string.Empty) && LinkedHeatingUnit != null)
                LinkedHeatingUnit = null;
        }

        private void Initialize()
        {
            SetDefaults();
        }

        #endregion C'tors

        #region public functions

        public void AddUp()
        {
            // Kappa is combined with AddUpAverage, and the two heat quantities with AddUp. Unlike
            // the heated-storage generator, base.AddUp is not called here.
            Om8Station__kappa.AddUpAverage();
            Om10OverstepByStation__Q_w_outg_WST.AddUp();
            Om10OverstepByStation__Q_w_outg_bu.AddUp();
        }

        #endregion public functions

        #region public fields connected to 18599 dlls

        public P0MonthlyValue Kappa
        {
            set
            {
                Om8Station__kappa = value;
            }
            get
            {
                return Om8Station__kappa;
            }
        }

        public P0MonthlyValue Q_w_outg_WST
        {
            set
            {
                Om10OverstepByStation__Q_w_outg_WST = value;
            }
            get
            {
                return Om10OverstepByStation__Q_w_outg_WST;
            }
        }

        public P0MonthlyValue Q_w_outg_bu
        {
            set
            {
                Om10OverstepByStation__Q_w_outg_bu = value;
            }
            get
            {
                return Om10OverstepByStation__Q_w_outg_bu;
            }
        }

        public HgStationReturnTempConfiguration enStationConfiguration
        {
            get
            {
                return (m_enStationConfiguration);
            }
            set
            {
                m_enStationConfiguration = value;
            }
        }

        // adjusted to store strObjectID of linked heating unit and to prevent circular 
        // references in XmlSerializer
        public string strLinkedHeatingUnitID
        {
            set
            {
                // The old unit is found through the getter, that is, by the ID still stored,
                // before the field changes.
                if (m_strLinkedHeatingUnitID != null && LinkedHeatingUnit != null)
                    LinkedHeatingUnit.iReferenceCount--;

                if (value == null || value == "")
                {
                    m_strLinkedHeatingUnitID = "";
                    return;
                }

                // The field must be set before the increment, because LinkedHeatingUnit resolves
                // the new ID through Building. Example: switching from U1 to U2 lowers U1's count
                // by one and raises U2's by one.
                m_strLinkedHeatingUnitID = value;
                LinkedHeatingUnit.iReferenceCount++;
            }
            get
            {
                return (m_strLinkedHeatingUnitID);
            }
        }

        [XmlIgnore]
        public P5HeatGenerationUnit LinkedHeatingUnit
        {
            set
            {
                if (m_strLinkedHeatingUnitID != null && LinkedHeatingUnit != null)
                    LinkedHeatingUnit.iReferenceCount--;

                // Null clears the ID to an empty string without taking a new reference.
                if (value == null)
                {
                    m_strLinkedHeatingUnitID = "";
                    return;
                }

                m_strLinkedHeatingUnitID = value.strObjectID;
                // The passed object's count is raised directly, without checking that Building
                // holds it.
                value.iReferenceCount++;
            }
            get
            {
                return (Building.GetUnitHeating(m_strLinkedHeatingUnitID));
            }
        }

        // adjusted to store strObjectID of linked Heating Circuit and to prevent circular 
        // references in XmlSerializer
        public string strLinkedHeatingCircuitID
        {
            set
            {
                // Same release-then-acquire order as the heating unit link, with
                // Building.GetCircuitHeatWater used for the lookups.
                if (m_strLinkedHeatingCircuitID != null && LinkedHeatingCircuit != null)
                    LinkedHeatingCircuit.iReferenceCount--;

                if (value == null || value == "")
                {
                    m_strLinkedHeatingCircuitID = "";
                    return;
                }

                m_strLinkedHeatingCircuitID = value;
                // As with the unit link, the new ID must be stored first so the getter resolves
                // the new circuit for the increment.
                LinkedHeatingCircuit.iReferenceCount++;
            }
            get
            {
                return (m_strLinkedHeatingCircuitID);
            }
        }

        [XmlIgnore]
        public P5HeatWaterCircuit LinkedHeatingCircuit
        {
            set
            {
                if (m_strLinkedHeatingCircuitID != null && LinkedHeatingCircuit != null)
                    LinkedHeatingCircuit.iReferenceCount--;

                if (value == null)
                {
                    m_strLinkedHeatingCircuitID = "";
                    return;
                }

                m_strLinkedHeatingCircuitID = value.strObjectID;
                value.iReferenceCount++;
            }
            get
            {
                // Resolved on every read from the stored circuit ID; the circuit is never cached.
                return (Building.GetCircuitHeatWater(m_strLinkedHeatingCircuitID));
            }
        }

        #endregion public fields connected to 18599 dlls

        #region Serialization

        /// <summary> For Serialization only
        /// Don't forget to modify the Get. on next modification it will break again.</summary>
        protected P8DHWGeneratorStationComponent(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // Read with GetInt32, so this entry must be present. Its value decides which later
            // fields exist.
            int iSerVersion = info.GetInt32("m_SerVersionP8DHWGeneratorStationComponent");
            m_strLinkedHeatingUnitID = info.GetString("m_strLinkedHeatingUnitID");
            // The monthly values are stored under keys without the field prefixes, and these names
            // must match those in GetObjectData.
            Om8Station__kappa = (P0MonthlyValue)info.GetValue("m_Kappa", typeof(P0MonthlyValue));
            Om10OverstepByStation__Q_w_outg_WST = (P0MonthlyValue)info.GetValue("m_Q_w_outg_WST", typeof(P0MonthlyValue));
            Om10OverstepByStation__Q_w_outg_bu = (P0MonthlyValue)info.GetValue("m_Q_w_outg_bu", typeof(P0MonthlyValue));

            // Streams older than 49901 have no circuit ID, which leaves it null. Streams older
            // than 49902 have no configuration, which leaves the enum at its default value.
            if (iSerVersion >= 49901)
                m_strLinkedHeatingCircuitID = info.GetString("m_strLinkedHeatingCircuitID");
            if (iSerVersion >= 49902)
                m_enStationConfiguration = (HgStationReturnTempConfiguration)info.GetValue("m_enStationConfiguration", typeof(HgStationReturnTempConfiguration));
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Base data comes first, then the version and the fields. Every entry is written on
            // each save, whatever version was read.
            base.GetObjectData(info, context);

            info.AddValue("m_SerVersionP8DHWGeneratorStationComponent", m_iSerVersion);
            info.AddValue("m_Kappa", Om8Station__kappa);
            info.AddValue("m_Q_w_outg_WST", Om10OverstepByStation__Q_w_outg_WST);
            info.AddValue("m_Q_w_outg_bu", Om10OverstepByStation__Q_w_outg_bu);
            info.AddValue("m_strLinkedHeatingUnitID", m_strLinkedHeatingUnitID);
            info.AddValue("m_strLinkedHeatingCircuitID", m_strLinkedHeatingCircuitID);
            info.AddValue("m_enStationConfiguration", m_enStationConfiguration);
        }

        #endregion Serialization
    }
}
