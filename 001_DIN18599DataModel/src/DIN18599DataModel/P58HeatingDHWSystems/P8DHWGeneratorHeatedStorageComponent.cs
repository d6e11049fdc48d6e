/*
 * Models a domestic hot water generator of the heated-storage type that is tied to one storage of
 * its parent DHW unit by ID rather than by object reference. The link is held as two strings, the
 * parent unit ID and the storage ID, and is resolved on each access through
 * Building.GetUnitDHW(...).GetStorage(...). Both link setters keep the storage's iReferenceCount
 * in step by releasing the old link before taking the new one. A monthly value, fQ_w_g_100, is
 * reset and aggregated together with the base generator data, cloned as a separate instance, and
 * serialized with a version number that picks the old float-array layout or the current one.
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
    /// ComVisible with an AutoDual class interface exposes the public members to COM clients.
    /// ISerializable routes binary serialization through the protected constructor and
    /// GetObjectData below.
    /// </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    public class P8DHWGeneratorHeatedStorageComponent : P58HeatGeneratorComponent, ISerializable, ICloneable
    {

        // Note: if additional Properties (variables) are added, then this is a new version and m_iSerVersion
        //         defined at that section has to get an incremented entry !!

        #region Construction and serialization

        public override P0BaseClass CloneLeaf()
        {
            // Overrides the base hook so that generic cloning yields this concrete type, with its
            // storage link and monthly values copied.
            return (new P8DHWGeneratorHeatedStorageComponent(this));
        }

        public object Clone()
        {
            return (CloneThis());
        }

        public P8DHWGeneratorHeatedStorageComponent CloneThis()
        {
            return (new P8DHWGeneratorHeatedStorageComponent(this));
        }


        #endregion Construction and serialization

        #region private class variables

        //  serialization and versioning

        private int m_iSerVersion = 10901;
        private string m_strLinkedStorageID;
        /// <summary>
        /// Created empty at construction, so Reset, AddUp and the legacy deserialization path can
        /// write into it at once. The property setter can still replace it with another instance or
        /// with null.
        /// </summary>
        private P0MonthlyValue m_fQ_w_g_100 = new P0MonthlyValue();
        private string m_strParentUnitID;

        #endregion

        #region C'tors

        public P8DHWGeneratorHeatedStorageComponent(P8DHWGeneratorHeatedStorageComponent pExistingObject)
            : base((P58HeatGeneratorComponent)pExistingObject)
        {
            // For a null source the field initializers have already run, so the copy keeps an
            // empty fQ_w_g_100 and null IDs.
            if (pExistingObject == null)
                return;

            // The IDs are copied straight into the fields, bypassing the property setters, so
            // cloning does not raise the linked storage's iReferenceCount.
            m_strLinkedStorageID = pExistingObject.m_strLinkedStorageID;

            m_strParentUnitID = pExistingObject.m_strParentUnitID;

            // A new P0MonthlyValue is built from the source's, so the clone does not share the
            // same instance. A null source value leaves the clone with its own empty one.
            if (pExistingObject.m_fQ_w_g_100 != null)
                m_fQ_w_g_100 = new P0MonthlyValue(pExistingObject.m_fQ_w_g_100);
        }

        public P8DHWGeneratorHeatedStorageComponent() : base()
        {
        }

        ~P8DHWGeneratorHeatedStorageComponent()
        {
        }

        //constructor       for use with 18599 database implementation (native dlls)
        internal P8DHWGeneratorHeatedStorageComponent(string strKey, string strObjectID,
                                                        DIN18599Building pBuilding)
            : base()
        {
            m_strObjectID = strKey;
            m_strName = strObjectID;
            enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWHeatedStorage;

            // The building must be set before Initialize and before m_AmbientTemperature, because both use it.
            SetBuilding(pBuilding);
            Initialize();

            m_AmbientTemperature = new P0AmbientTemperature(m_Building, m_strObjectID, false);
        }

        internal override void SetObjectValuesToZero()
        {
            // Both checks must pass: the ID must be non-empty and must resolve to a storage.
            // Assigning null through LinkedStorage then lowers that storage's iReferenceCount by
            // one and leaves the ID as an empty string.
            if ((m_strLinkedStorageID != null && m_strLinkedStorageID != string.Empty) && LinkedStorage != null)
                LinkedStorage = null;
        }

        private void Initialize()
        {
            SetDefaults();
        }

        #endregion C'tors

        #region public functions

        public void Reset()
        {
            // Base values are reset first, then this generator's monthly heat quantity.
            base.Reset();
            m_fQ_w_g_100.Reset();
        }

        public void AddUp()
        {
            base.AddUp();
            // fQ_w_g_100 is combined with AddUpAverage, not with a plain AddUp.
            m_fQ_w_g_100.AddUpAverage();
        }

        #endregion public functions

        #region public properties

        // adjusted to store strObjectID of linked storage and to prevent circular references in XmlSerializer
        public string strLinkedStorageID
        {
            set
            {
                // Release step: the storage currently named is looked up in the parent DHW unit,
                // and its count is lowered by one before the ID changes.
                if (m_strLinkedStorageID != null)
                {
                    P58StorageComponent v = Building.GetUnitDHW(m_strParentUnitID).GetStorage(m_strLinkedStorageID);
                    if (v != null)
                        v.iReferenceCount--;
                }

                // Null and empty both clear the link to an empty string and take no new reference.
                if (value == null || value == "")
                {
                    m_strLinkedStorageID = "";
                    return;
                }

                m_strLinkedStorageID = value;
                // Example: changing from S1 to S2 lowers S1's count by one and raises S2's by one.
                // If S2 is not in the parent unit, the ID is still stored but no count rises.
                P58StorageComponent v2 = Building.GetUnitDHW(m_strParentUnitID).GetStorage(m_strLinkedStorageID);
                if (v2 != null)
                    v2.iReferenceCount++;
            }
            get
            {
                return (m_strLinkedStorageID);
            }
        }

        [XmlIgnore]
        public P58StorageComponent LinkedStorage
        {
            set
            {
                // Same release-then-acquire order as strLinkedStorageID. Here the new storage is
                // given as an object, so its count is raised directly without a lookup, and only
                // its strObjectID is kept.
                if (m_strLinkedStorageID != null)
                {
                    P58StorageComponent v = Building.GetUnitDHW(m_strParentUnitID).GetStorage(m_strLinkedStorageID);
                    if (v != null)
                        v.iReferenceCount--;
                }

                if (value == null)
                {
                    m_strLinkedStorageID = "";
                    return;
                }

                m_strLinkedStorageID = value.strObjectID;
                value.iReferenceCount++;
            }
            get
            {
                // Resolved on every read, so the result follows the parent unit's current storages
                // and is never cached.
                return (Building.GetUnitDHW(m_strParentUnitID).GetStorage(m_strLinkedStorageID));
            }
        }
        public string strParentUnitID
        {
            set
            {
                m_strParentUnitID = value;
            }
            get
            {
                return m_strParentUnitID;
            }
        }

        public P0MonthlyValue fQ_w_g_100
        {
            set
            {
                m_fQ_w_g_100 = value;
            }
            get
            {
                return m_fQ_w_g_100;
            }
        }

        #endregion public properties

        #region Serialization

        /// <summary> For Serialization only
        /// Don't forget to modify the Get. on next modification it will break again.</summary>
        protected P8DHWGeneratorHeatedStorageComponent(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            //  Backwards compatibility
            m_iSerVersion = 0;
            // The version entry is searched for instead of being read with GetInt32, so streams
            // without it load as version 0 instead of failing.
            SerializationInfoEnumerator SerInfoEnum = info.GetEnumerator();
            while (SerInfoEnum.MoveNext())
            {
                if (SerInfoEnum.Current.Name.Equals("m_SerVersionP8DHWGeneratorHeatedStorageComponent"))
                {
                    m_iSerVersion = info.GetInt32("m_SerVersionP8DHWGeneratorHeatedStorageComponent");
                    break;
                }
            }

            m_strLinkedStorageID = info.GetString("m_strLinkedStorageID");
            m_strParentUnitID = info.GetString("m_strParentUnitID");
            // Older streams hold twelve monthly floats, copied month by month into the field's
            // existing P0MonthlyValue. Example: a stream written at 10900 takes this branch, while
            // one written at 10901 reads the object directly.
            if (m_iSerVersion < 10901)
            {
                float[] fValues = (float[])info.GetValue("m_fQ_w_g_100", typeof(float[]));
                for (short s = 0; s < 12; s++)
                    m_fQ_w_g_100[s] = fValues[s];
            }
            else
            {
                m_fQ_w_g_100 = (P0MonthlyValue)info.GetValue("m_fQ_w_g_100", typeof(P0MonthlyValue));
            }

            // After loading, the object reports the current version, so the next save writes the
            // P0MonthlyValue layout.
            m_iSerVersion = 10901;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Written before the base data. The constructor above finds it by name, so its
            // position among the entries carries no meaning.
            info.AddValue("m_SerVersionP8DHWGeneratorHeatedStorageComponent", m_iSerVersion);

            base.GetObjectData(info, context);

            info.AddValue("m_strLinkedStorageID", m_strLinkedStorageID);
            info.AddValue("m_strParentUnitID", m_strParentUnitID);
            info.AddValue("m_fQ_w_g_100", m_fQ_w_g_100);
        }

        #endregion Serialization
    }
}
