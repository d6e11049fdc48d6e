/*
 * Holds, for one zone of the simplified geometry, how each group of construction elements is to be
 * assigned: opaque walls, roofs, floors, and windows in eight orientations plus horizontal. It
 * also holds an optional per-element table of detailed assignments and two result objects. Callers
 * read a group's mode through GetWayOfAssigningCeInZoneForGroup, which maps a construction-element
 * type to one of twelve stored modes, or look up one building element's detailed setting by its ID
 * through GetDetailedDistributionForCE. Clone, CloneThis and the copy constructor copy the modes
 * and rebuild the detail table, but give the copy fresh result objects. GetObjectData writes a
 * version number, the twelve modes and the table, and the protected constructor reads them back
 * according to that version, so the result objects are never stored.
 */
using System;
using System.Runtime;
using System.Runtime.Serialization;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry
{
    /// <summary>
    /// Description of P0SimplifiedGeometryAssigningGeneralZoneSettings.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    [Serializable()]
    public class P0SimplifiedGeometryAssigningGeneralZoneSettings : ISerializable, ICloneable
    {
        //Methoden
        public object Clone()
        {
            // Satisfies ICloneable by delegating to CloneThis, so both routes give the same copy;
            // the result is typed as object, so callers must cast it.
            return CloneThis();
        }
        /// <summary>
        /// Typed clone that goes through the copy constructor; see there for which state is
        /// duplicated and which starts fresh.
        /// </summary>
        public P0SimplifiedGeometryAssigningGeneralZoneSettings CloneThis()
        {
            return new P0SimplifiedGeometryAssigningGeneralZoneSettings(this);
        }

        //Felder
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForExternalWalls;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForExternalRoofs;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForFloors;
        /// <summary>
        /// The eight orientation fields from here down, plus the horizontal one, are read by
        /// GetWayOfAssigningCeInZoneForGroup one-to-one with the window values of
        /// TypeOfConstructionElement. Each starts at the enum's zero value until it is set, copied
        /// or deserialised.
        /// </summary>
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsNorth;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsNorthEast;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsEast;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsSouthEast;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsSouth;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsSouthWest;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsWest;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsNorthWest;
        private AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone m_enumAssignConstructionElementsForWindowsHorizontal;

        /// <summary>
        /// Serialisation format version written by GetObjectData. The deserialising constructor
        /// treats values below 2 as carrying no data, 2 as modes only, and above 2 as modes plus
        /// the detail table, so adding a stored field needs this raised and a matching branch
        /// there. Field initialisers run in every constructor, so a loaded object holds 3 again and
        /// is re-saved in the current format.
        /// </summary>
        private int m_SerVersionP0SimplifiedGeometryAssigningGeneralZoneSettings = 3;

        //Felder
        private SOLRETECHashtable m_htDetailledAssigingOfCESFromBuilding = new SOLRETECHashtable();
        /// <summary>
        /// Both result holders start as new objects and are neither copied by the copy constructor
        /// nor written by GetObjectData. Clones and loaded objects therefore begin with fresh
        /// results, and filled results stay only in the instance they were filled on.
        /// </summary>
        private P0ResultsSimplifiedGeometryAssigningInZone m_ResultsOfAssignmentInM2 = new P0ResultsSimplifiedGeometryAssigningInZone();
        private P0ResultsSimplifiedGeometryAssigningInZone m_ResultsOfAssignmentInPercent = new P0ResultsSimplifiedGeometryAssigningInZone();

        //Konstruktoren
        public P0SimplifiedGeometryAssigningGeneralZoneSettings(P0SimplifiedGeometryAssigningGeneralZoneSettings pExistingObject)
        {
            // A null source gives the same state as the parameterless constructor: modes at the
            // enum's zero value, an empty detail table and new result objects.
            if (pExistingObject == null)
            {
                return;
            }
            // The modes are enum values, so each assignment copies the value, and later changes on
            // either object do not affect the other.
            m_enumAssignConstructionElementsForExternalWalls = pExistingObject.m_enumAssignConstructionElementsForExternalWalls;
            m_enumAssignConstructionElementsForExternalRoofs = pExistingObject.m_enumAssignConstructionElementsForExternalRoofs;
            m_enumAssignConstructionElementsForFloors = pExistingObject.m_enumAssignConstructionElementsForFloors;
            m_enumAssignConstructionElementsForWindowsNorth = pExistingObject.m_enumAssignConstructionElementsForWindowsNorth;
            m_enumAssignConstructionElementsForWindowsNorthEast = pExistingObject.m_enumAssignConstructionElementsForWindowsNorthEast;
            m_enumAssignConstructionElementsForWindowsEast = pExistingObject.m_enumAssignConstructionElementsForWindowsEast;
            m_enumAssignConstructionElementsForWindowsSouthEast = pExistingObject.m_enumAssignConstructionElementsForWindowsSouthEast;
            m_enumAssignConstructionElementsForWindowsSouth = pExistingObject.m_enumAssignConstructionElementsForWindowsSouth;
            m_enumAssignConstructionElementsForWindowsSouthWest = pExistingObject.m_enumAssignConstructionElementsForWindowsSouthWest;
            m_enumAssignConstructionElementsForWindowsWest = pExistingObject.m_enumAssignConstructionElementsForWindowsWest;
            m_enumAssignConstructionElementsForWindowsNorthWest = pExistingObject.m_enumAssignConstructionElementsForWindowsNorthWest;
            m_enumAssignConstructionElementsForWindowsHorizontal = pExistingObject.m_enumAssignConstructionElementsForWindowsHorizontal;

            //Detailierte Zuordnung von BO-Bauelementen
            if (pExistingObject.m_htDetailledAssigingOfCESFromBuilding != null)
            {
                // A separate table object is created instead of sharing the source's reference.
                // Adding or removing keys on the copy therefore leaves the source's table alone.
                // How deeply the entries are copied depends on the SOLRETECHashtable constructor.
                // If the source table is null, the copy keeps its own empty table from the field
                // initializer rather than null.
                m_htDetailledAssigingOfCESFromBuilding = new SOLRETECHashtable(pExistingObject.m_htDetailledAssigingOfCESFromBuilding);
            }
        }
        /// <summary>
        /// Leaves every field at its declaration value: the twelve modes at the enum's zero value,
        /// an empty detail table, two new result objects and version 3.
        /// </summary>
        public P0SimplifiedGeometryAssigningGeneralZoneSettings()
            : base()
        {
        }

        //Properties
        /// <summary>
        /// Wenn es detailliert über die BO-Bauelemente vorgegeben wird, 
        /// welche BE welche Zone zugeordnet werden, müssen die Zuordnungen
        /// hier hinterlegt werden. Die ID ist die P2ID des vorgegebenen BO-Bauelements.
        /// </summary>
        public SOLRETECHashtable htDetailledAssigingOfCESFromBuilding
        {
            get { return m_htDetailledAssigingOfCESFromBuilding; }
            // The setter accepts null and stores the given reference without copying, so the
            // caller's table is shared with this object. With null, GetDetailedDistributionForCE
            // returns null for every ID, the copy constructor keeps its own empty table, and
            // GetObjectData stores null, which a version 3 load restores as null.
            set { m_htDetailledAssigingOfCESFromBuilding = value; }
        }
        /// <summary>
        /// Liefert bei detaillierter Vorgabe der Zuordnung einen Verweis auf den Eintrag, der die Zuordnungselemente der Zone enthält.
        /// </summary>
        public P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone GetDetailedDistributionForCE(string pObjectID)
        {
            // Guards against a table set to null through the property or loaded as null; without
            // it, ContainsKey would be called on null.
            if (m_htDetailledAssigingOfCESFromBuilding == null)
            {
                return null;
            }
            // Looks up the building element by pObjectID; an ID with no entry returns null without
            // reaching the indexer.
            if (m_htDetailledAssigingOfCESFromBuilding.ContainsKey(pObjectID))
            {
                // The as-cast yields null when the stored entry is not a
                // P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone, so callers get null
                // for a missing table, a missing key and a wrongly typed entry alike and cannot
                // tell these apart. The returned object is the entry held in the table, so
                // changing it changes this instance's stored setting.
                return m_htDetailledAssigingOfCESFromBuilding[pObjectID] as P0SimplifiedGeometryAssigningDetailledSettingPerCEInZone;
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die nichttransparenten Außenwände
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForExternalWalls
        {
            // Read by GetWayOfAssigningCeInZoneForGroup for ExternalWalls; the setter stores any
            // enum value without checking it.
            get { return m_enumAssignConstructionElementsForExternalWalls; }
            set { m_enumAssignConstructionElementsForExternalWalls = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die nichttransparenten Dachflächen
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForExternalRoofs
        {
            // Serves the UpperBuildingCompletion group in GetWayOfAssigningCeInZoneForGroup, so
            // roofs are looked up under that type, not under a roof-named one.
            get { return m_enumAssignConstructionElementsForExternalRoofs; }
            set { m_enumAssignConstructionElementsForExternalRoofs = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die gegen konditioniert Räume abgrenzenden Böden
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForFloors
        {
            // Serves the LowerBuildingCompletion group in GetWayOfAssigningCeInZoneForGroup.
            get { return m_enumAssignConstructionElementsForFloors; }
            set { m_enumAssignConstructionElementsForFloors = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung N
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsNorth
        {
            // Serves WindowsNorth in GetWayOfAssigningCeInZoneForGroup; each orientation property
            // below likewise serves the window group of the same name.
            get { return m_enumAssignConstructionElementsForWindowsNorth; }
            set { m_enumAssignConstructionElementsForWindowsNorth = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung NE
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsNorthEast
        {
            get { return m_enumAssignConstructionElementsForWindowsNorthEast; }
            set { m_enumAssignConstructionElementsForWindowsNorthEast = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung E
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsEast
        {
            get { return m_enumAssignConstructionElementsForWindowsEast; }
            set { m_enumAssignConstructionElementsForWindowsEast = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung SE
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsSouthEast
        {
            get { return m_enumAssignConstructionElementsForWindowsSouthEast; }
            set { m_enumAssignConstructionElementsForWindowsSouthEast = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung S
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsSouth
        {
            get { return m_enumAssignConstructionElementsForWindowsSouth; }
            set { m_enumAssignConstructionElementsForWindowsSouth = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung SW
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsSouthWest
        {
            get { return m_enumAssignConstructionElementsForWindowsSouthWest; }
            set { m_enumAssignConstructionElementsForWindowsSouthWest = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung W
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsWest
        {
            get { return m_enumAssignConstructionElementsForWindowsWest; }
            set { m_enumAssignConstructionElementsForWindowsWest = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster der Orientierung NW
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsNorthWest
        {
            get { return m_enumAssignConstructionElementsForWindowsNorthWest; }
            set { m_enumAssignConstructionElementsForWindowsNorthWest = value; }
        }
        /// <summary>
        /// Wie sollen die Bauelemente für die transparenten Fenster horizontal
        /// der Zone zugeordnet werden.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone enumAssignConstructionElementsForWindowsHorizontal
        {
            // Serves WindowsHorizontal, the last of the twelve groups with a stored mode; any
            // group beyond these gets the default from the switch below.
            get { return m_enumAssignConstructionElementsForWindowsHorizontal; }
            set { m_enumAssignConstructionElementsForWindowsHorizontal = value; }
        }

        /// <summary>
        /// Ergebnis der Zuordnung in m²
        /// </summary>
        public P0ResultsSimplifiedGeometryAssigningInZone ResultsOfAssignmentInM2
        {
            // The setter replaces the held result without any check, and the value set here is
            // lost on cloning and on a save and load.
            get { return m_ResultsOfAssignmentInM2; }
            set { m_ResultsOfAssignmentInM2 = value; }
        }
        /// <summary>
        /// Ergebnis der Zuordnung in Bezug zur Gesamtmenge der Gruppe
        /// </summary>
        public P0ResultsSimplifiedGeometryAssigningInZone ResultsOfAssignmentInPercent
        {
            get { return m_ResultsOfAssignmentInPercent; }
            set { m_ResultsOfAssignmentInPercent = value; }
        }
        /// <summary>
        /// Maps a construction-element group to its stored mode, so calling code can handle all
        /// twelve groups through one method instead of twelve properties. Example: WindowsSouthWest
        /// returns m_enumAssignConstructionElementsForWindowsSouthWest, and LowerBuildingCompletion
        /// returns the floors mode.
        /// </summary>
        public AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone GetWayOfAssigningCeInZoneForGroup(DIN18599Enumerations.P2Enums.TypeOfConstructionElement pEnumGroup)
        {
            switch (pEnumGroup)
            {
                case P2Enums.TypeOfConstructionElement.ExternalWalls:
                    return this.m_enumAssignConstructionElementsForExternalWalls;
                case P2Enums.TypeOfConstructionElement.UpperBuildingCompletion:
                    return this.m_enumAssignConstructionElementsForExternalRoofs;
                case P2Enums.TypeOfConstructionElement.LowerBuildingCompletion:
                    return this.m_enumAssignConstructionElementsForFloors;
                case P2Enums.TypeOfConstructionElement.WindowsNorth:
                    return this.m_enumAssignConstructionElementsForWindowsNorth;
                case P2Enums.TypeOfConstructionElement.WindowsNorthEast:
                    return this.m_enumAssignConstructionElementsForWindowsNorthEast;
                case P2Enums.TypeOfConstructionElement.WindowsEast:
                    return this.m_enumAssignConstructionElementsForWindowsEast;
                case P2Enums.TypeOfConstructionElement.WindowsSouthEast:
                    return this.m_enumAssignConstructionElementsForWindowsSouthEast;
                case P2Enums.TypeOfConstructionElement.WindowsSouth:
                    return this.m_enumAssignConstructionElementsForWindowsSouth;
                case P2Enums.TypeOfConstructionElement.WindowsSouthWest:
                    return this.m_enumAssignConstructionElementsForWindowsSouthWest;
                case P2Enums.TypeOfConstructionElement.WindowsWest:
                    return this.m_enumAssignConstructionElementsForWindowsWest;
                case P2Enums.TypeOfConstructionElement.WindowsNorthWest:
                    return this.m_enumAssignConstructionElementsForWindowsNorthWest;
                case P2Enums.TypeOfConstructionElement.WindowsHorizontal:
                    return this.m_enumAssignConstructionElementsForWindowsHorizontal;
                // Any other group, including any value without a case here, falls back to
                // CeAutomaticallyAssigned instead of failing. A new group that needs its own mode
                // needs a field, a property, a case here, and entries in the copy constructor and
                // both serialisation members.
                default:
                    return AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone.CeAutomaticallyAssigned;
            }
        }

        #region Serialisierung
        /// <summary>
        /// Deserialising constructor called by the formatter. Field initialisers have already run,
        /// so every field not read here keeps its declaration value.
        /// </summary>
        protected P0SimplifiedGeometryAssigningGeneralZoneSettings(SerializationInfo info, StreamingContext context)
        {
            // GetInt32 throws if the stored data has no entry under this name, so every stored
            // format must contain the version.
            int mnVersion = info.GetInt32("m_SerVersionP0SimplifiedGeometryAssigningGeneralZoneSettings");
            // Example: data stored with version 1 stops here, leaving the twelve modes at the
            // enum's zero value and the detail table empty.
            if (mnVersion < 2)
            {
                return;
            }
            // From version 2 on, the twelve modes are stored under their field names. The names in
            // these GetValue calls must match those written in GetObjectData exactly, since a
            // missing name throws; renaming one side breaks loading of existing data.
            m_enumAssignConstructionElementsForExternalWalls = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForExternalWalls", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForExternalRoofs = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForExternalRoofs", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForFloors = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForFloors", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsNorth = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsNorth", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsNorthEast = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsNorthEast", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsEast = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsEast", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsSouthEast = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsSouthEast", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsSouth = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsSouth", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsSouthWest = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsSouthWest", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsWest = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsWest", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsNorthWest = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsNorthWest", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));
            m_enumAssignConstructionElementsForWindowsHorizontal = (AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone)info.GetValue("m_enumAssignConstructionElementsForWindowsHorizontal", typeof(AppendixDSimplifiedGeometryEnums.SimplifiedGeometryWayOfAssigningCeInZone));

            // Only version 3 and above store the detail table. For version 2 data, the table stays
            // the empty one from the field initialiser, so lookups return null for every ID.
            if (mnVersion > 2)
            {
                // A stored null comes back as null, giving the same state as setting the
                // htDetailledAssigingOfCESFromBuilding property to null.
                m_htDetailledAssigingOfCESFromBuilding = (SOLRETECHashtable)info.GetValue("m_htDetailledAssigingOfCESFromBuilding", typeof(SOLRETECHashtable));
            }
        }

        /// <summary>
        /// Writes the state for serialisation: the version first, then the twelve modes and the
        /// detail table, under the names the deserialising constructor reads. The two result
        /// objects are not written.
        /// </summary>
        public void GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // Serialisierungsversion (noch als int-Wert) hinzufügen
            info.AddValue("m_SerVersionP0SimplifiedGeometryAssigningGeneralZoneSettings", m_SerVersionP0SimplifiedGeometryAssigningGeneralZoneSettings);

            // alle Datenfelder zu den Objekt-Informationen hinzufügen
            info.AddValue("m_enumAssignConstructionElementsForExternalWalls", m_enumAssignConstructionElementsForExternalWalls);
            info.AddValue("m_enumAssignConstructionElementsForExternalRoofs", m_enumAssignConstructionElementsForExternalRoofs);
            info.AddValue("m_enumAssignConstructionElementsForFloors", m_enumAssignConstructionElementsForFloors);
            info.AddValue("m_enumAssignConstructionElementsForWindowsNorth", m_enumAssignConstructionElementsForWindowsNorth);
            info.AddValue("m_enumAssignConstructionElementsForWindowsNorthEast", m_enumAssignConstructionElementsForWindowsNorthEast);
            info.AddValue("m_enumAssignConstructionElementsForWindowsEast", m_enumAssignConstructionElementsForWindowsEast);
            info.AddValue("m_enumAssignConstructionElementsForWindowsSouthEast", m_enumAssignConstructionElementsForWindowsSouthEast);
            info.AddValue("m_enumAssignConstructionElementsForWindowsSouth", m_enumAssignConstructionElementsForWindowsSouth);
            info.AddValue("m_enumAssignConstructionElementsForWindowsSouthWest", m_enumAssignConstructionElementsForWindowsSouthWest);
            info.AddValue("m_enumAssignConstructionElementsForWindowsWest", m_enumAssignConstructionElementsForWindowsWest);
            info.AddValue("m_enumAssignConstructionElementsForWindowsNorthWest", m_enumAssignConstructionElementsForWindowsNorthWest);
            info.AddValue("m_enumAssignConstructionElementsForWindowsHorizontal", m_enumAssignConstructionElementsForWindowsHorizontal);
            // The table reference is passed as it is, so the formatter serialises the table with
            // the entries it holds, and these must be serialisable for saving to succeed.
            info.AddValue("m_htDetailledAssigingOfCESFromBuilding", m_htDetailledAssigingOfCESFromBuilding);
        }
        #endregion
    }
}
