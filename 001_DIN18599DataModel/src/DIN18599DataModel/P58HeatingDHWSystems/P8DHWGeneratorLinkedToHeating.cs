/*
 * Models a domestic hot water generator that draws its heat from a generator of a heating unit in
 * the same building. The link is stored as a generator ID plus the ID of the heating unit that
 * holds it. Setting the generator, by ID or by object, does four things: it releases the counts of
 * the old unit and generator, searches all heating units for the new generator, raises the new
 * counts, and, for a boiler, writes a back link and copies the boiler's energy source. Reads
 * resolve through Building.GetUnitHeating on each access. Serialization stores the three IDs as
 * plain strings without touching any counts.
 */
using DIN18599DataModel.P0GeneralModel;
namespace DIN18599DataModel.P58HeatingDHWSystems
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.Serialization;
    using System.Xml.Serialization;
    using DIN18599DataModel.DIN18599Enumerations;
    using static DIN18599DataModel.DIN18599Enumerations.P58Enums;

    /// <summary>
    /// Exposed to COM with an AutoDual interface. ISerializable routes binary serialization through
    /// the protected constructor and GetObjectData.
    /// </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    [Serializable]
    public class P8DHWGeneratorLinkedToHeating : P58HeatGeneratorComponent, ISerializable, ICloneable
    {

        // Note: if additional Properties (variables) are added, then this is a new version and m_iSerVersion
        //         defined at that section has to get an incremented entry !!

        #region Construction and serialization

        public override DIN18599DataModel.P0GeneralModel.P0BaseClass CloneLeaf()
        {
            return (new P8DHWGeneratorLinkedToHeating(this));
        }

        public object Clone()
        {
            return (CloneThis());
        }

        public P8DHWGeneratorLinkedToHeating CloneThis()
        {
            return (new P8DHWGeneratorLinkedToHeating(this));
        }


        #endregion Construction and serialization

        #region private class variables

        //  serialization and versioning
        private int m_iSerVersion = 10702;
        private string m_strLinkedGeneratorID;
        private string m_strLinkedUnitID;
        private string m_strParentUnitID;

        #endregion

        #region C'tors

        public P8DHWGeneratorLinkedToHeating(P8DHWGeneratorLinkedToHeating pExistingObject)
            : base((P58HeatGeneratorComponent)pExistingObject)
        {
            if (pExistingObject == null)
                return;

            // Fields are copied directly, so cloning neither raises reference counts nor writes a
            // boiler back link.
            m_strLinkedGeneratorID = pExistingObject.m_strLinkedGeneratorID;

            m_strLinkedUnitID = pExistingObject.m_strLinkedUnitID;

            m_strParentUnitID = pExistingObject.m_strParentUnitID;
        }

        public P8DHWGeneratorLinkedToHeating()
            : base()
        {
        }

        ~P8DHWGeneratorLinkedToHeating()
        {
        }

        //constructor       for use with 18599 database implementation (native dlls)
        internal P8DHWGeneratorLinkedToHeating(string strKey, string strObjectID,
                                                DIN18599Building pBuilding)
            : base()
        {
            m_strObjectID = strKey;
            m_strName = strObjectID;
            // Unlike the heated-storage generator, this constructor makes no Initialize or
            // SetDefaults call.
            enGenerationType = DIN18599Enumerations.P58Enums.HgHeatGenerationType.DHWLinkedToHeating;

            SetBuilding(pBuilding);

            m_AmbientTemperature = new P0AmbientTemperature(m_Building, m_strObjectID, false);
        }

        internal override void SetObjectValuesToZero()
        {
            // Clearing through LinkedGenerator releases one reference on the heating unit and, if
            // the generator still resolves, one on the generator. It then empties both IDs.
            if ((m_strLinkedGeneratorID != null && m_strLinkedGeneratorID != string.Empty) && LinkedGenerator != null)
                LinkedGenerator = null;
        }

        #endregion C'tors

        #region public properties

        // adjusted to store strObjectID of linked generator and to prevent circular 
        // references in XmlSerializer
        public string strLinkedGeneratorID
        {
            set
            {
                // Release step: the old unit's count is lowered only if the unit resolves. The old
                // generator's count is lowered only inside that branch, so a generator whose unit
                // no longer resolves keeps its count.
                if (m_strLinkedUnitID != null && m_strLinkedUnitID != string.Empty)
                {

                    P5HeatGenerationUnit u1 = Building.GetUnitHeating(m_strLinkedUnitID);
                    if (u1 != null)
                    {
                        u1.iReferenceCount--;

                        if (m_strLinkedGeneratorID != null && m_strLinkedGeneratorID != string.Empty)
                        {
                            P58HeatGeneratorComponent e1 = Building.GetUnitHeating(m_strLinkedUnitID).GetGenerator(m_strLinkedGeneratorID);
                            if (e1 != null)
                                e1.iReferenceCount--;
                        }
                    }
                }

                // Null or empty clears both IDs and takes no new references.
                if (value == null || value == "")
                {
                    m_strLinkedGeneratorID = "";
                    m_strLinkedUnitID = "";
                    return;
                }

                m_strLinkedGeneratorID = value;
                // The unit ID is reset before the search, so an ID found in no unit leaves the
                // unit empty instead of keeping the previous one.
                m_strLinkedUnitID = "";

                // Every heating unit is searched for a generator with this ID. If several match,
                // the last one wins. If none match, m_strLinkedUnitID stays empty.
                foreach (P58GenerationUnit u2 in m_Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent e2 in u2.Generators)
                    {
                        if (e2.strObjectID == m_strLinkedGeneratorID)
                            m_strLinkedUnitID = u2.strObjectID;
                    }
                }

                // Example: if G1 is found in unit U2, G1's count and U2's count each rise by one.
                // If no unit matches, the lookups find nothing and neither count changes.
                P58HeatGeneratorComponent o = Building.GetUnitHeating(m_strLinkedUnitID)?.GetGenerator(m_strLinkedGeneratorID);
                if (o != null)
                    o.iReferenceCount++;
                P5HeatGenerationUnit p = Building.GetUnitHeating(m_strLinkedUnitID);
                if (p != null)
                    p.iReferenceCount++;

                // A boiler found gets a back link to this DHW unit and key, and this generator
                // takes the boiler's energy source. Another kind of generator stays linked without
                // them; if no unit holds it, nothing is linked.
                P58HeatGeneratorBoilerComponent r = m_Building.GetUnitHeating(m_strLinkedUnitID)?.GetGenerator(m_strLinkedGeneratorID) as P58HeatGeneratorBoilerComponent;
                if (r == null)
                    return;
                r.strLinkedUnitDHWID = m_strParentUnitID;
                r.strLinkedGeneratorDHWID = m_strObjectID;

                // The field is written directly here, while the LinkedGenerator setter assigns
                // through the strEnergySource property.
                m_strEnergySource = r.strEnergySource;
            }
            get
            {
                return (m_strLinkedGeneratorID);
            }
        }

        [XmlIgnore]
        public P58HeatGeneratorComponent LinkedGenerator
        {
            set
            {
                if (m_strLinkedUnitID != null && m_strLinkedUnitID != string.Empty)
                {
                    P5HeatGenerationUnit u1 = Building.GetUnitHeating(m_strLinkedUnitID);
                    if (u1 != null)
                    {
                        u1.iReferenceCount--;
                        if (m_strLinkedGeneratorID != null && m_strLinkedGeneratorID != string.Empty)
                        {
                            P58HeatGeneratorComponent e1 = Building.GetUnitHeating(m_strLinkedUnitID).GetGenerator(m_strLinkedGeneratorID);
                            if (e1 != null)
                                e1.iReferenceCount--;
                        }
                    }
                }

                if (value == null)
                {
                    m_strLinkedGeneratorID = "";
                    m_strLinkedUnitID = "";
                    return;
                }

                // Only the object's ID is used. The holding unit is found by the same search as in
                // strLinkedGeneratorID, so an object held by no heating unit is stored by ID with
                // no counts raised.
                m_strLinkedGeneratorID = value.strObjectID;
                m_strLinkedUnitID = "";

                foreach (P58GenerationUnit u2 in m_Building.UnitHeating.Values)
                {
                    foreach (P58HeatGeneratorComponent e2 in u2.Generators)
                    {
                        if (e2.strObjectID == m_strLinkedGeneratorID)
                            m_strLinkedUnitID = u2.strObjectID;
                    }
                }

                P58HeatGeneratorComponent o = Building.GetUnitHeating(m_strLinkedUnitID)?.GetGenerator(m_strLinkedGeneratorID);
                if (o != null)
                    o.iReferenceCount++;
                P5HeatGenerationUnit p = Building.GetUnitHeating(m_strLinkedUnitID);
                if (p != null)
                    p.iReferenceCount++;

                P58HeatGeneratorBoilerComponent r = m_Building.GetUnitHeating(m_strLinkedUnitID)?.GetGenerator(m_strLinkedGeneratorID) as P58HeatGeneratorBoilerComponent;
                if (r == null)
                    return;
                r.strLinkedUnitDHWID = m_strParentUnitID;
                r.strLinkedGeneratorDHWID = m_strObjectID;

                strEnergySource = r.strEnergySource;
            }
            get
            {
                // Resolved on every read from the stored unit and generator IDs. It yields null
                // when the unit lookup returns null.
                return (m_Building.GetUnitHeating(m_strLinkedUnitID)?.GetGenerator(m_strLinkedGeneratorID));
            }
        }

        public string strLinkedUnitID
        {
            set
            {
                // Plain assignment: unlike the generator setters, it changes no reference counts
                // and runs no search, so it can name a unit that does not hold the linked
                // generator.
                m_strLinkedUnitID = value;
            }
            get
            {
                return m_strLinkedUnitID;
            }
        }

        [XmlIgnore]
        public P5HeatGenerationUnit LinkedUnit
        {
            get
            {
                // Resolved on every read; the unit is never cached.
                return (m_Building.GetUnitHeating(m_strLinkedUnitID));
            }
        }

        #endregion public properties

        #region public properties not connected to 18599 dlls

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

        #endregion public properties not connected to 18599 dlls

        #region Serialization

        /// <summary> For Serialization only.
        /// Don't forget to modify the Get. on next modification it will break again.</summary>
        protected P8DHWGeneratorLinkedToHeating(SerializationInfo info, StreamingContext ctxt)
            : base(info, ctxt)
        {
            // Fields are assigned directly, so loading a stream changes no reference counts and
            // writes no boiler back link. The version entry written by GetObjectData is not read
            // here.
            m_strLinkedGeneratorID = info.GetString("m_strLinkedGeneratorID");
            m_strLinkedUnitID = info.GetString("m_strLinkedUnitID");
            m_strParentUnitID = info.GetString("m_strParentUnitID");

            // After loading, the object reports the current version for the next save.
            m_iSerVersion = 10702;
        }

        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            info.AddValue("m_SerVersionP8DHWGeneratorLinkedToHeating", m_iSerVersion);

            base.GetObjectData(info, context);

            info.AddValue("m_strLinkedGeneratorID", m_strLinkedGeneratorID);
            info.AddValue("m_strLinkedUnitID", m_strLinkedUnitID);
            info.AddValue("m_strParentUnitID", m_strParentUnitID);
        }

        #endregion Serialization
    }
}
