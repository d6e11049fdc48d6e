/*
 * Keeps one string-to-float table per construction-element group of a zone: external walls, roofs,
 * floors, and windows in eight compass orientations plus horizontal, each keyed by the element's
 * ID. Every public method maps a TypeOfConstructionElement value to exactly one of these twelve
 * tables through the same switch. It then reads, overwrites, accumulates or subtracts the entry
 * for one ID. Callers can seed or build up amounts with SetValueForGroup and AddValuePerGroup,
 * take amounts back with SubtractValuePerGroup, and read results with the float overload of
 * GetValueForGroupAndCE. Groups the switches don't list, including Undefined, are ignored by the
 * writers and read as 0 or null.
 */
using System.Collections.Generic;
using DIN18599DataModel.DIN18599Enumerations;
using System.Xml.Serialization;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using System.Runtime.InteropServices;


namespace DIN18599DataModel.P0GeneralModel.AppendixDSimplifiedGeometry
{
    // Class to distinguish float values dependant to areas of certain construction element
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class P0ResultsSimplifiedGeometryAssigningInZonePerCE
    {
        #region Hashtables for Summarized Shading Areas.

        /// <summary>
        /// Table for ExternalWalls. Like the eleven tables below, it is skipped by XML
        /// serialization and hidden from COM, so its contents are not written to the object's XML,
        /// and COM clients reach it only through the methods. Keys use the default ordinal,
        /// case-sensitive string comparison, so IDs that differ only in case are separate entries.
        /// The setter is public, so a caller can replace the whole table. Replacing it with null
        /// makes the reader return 0 through its catch, and makes the writers throw
        /// NullReferenceException.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfExternalWalls { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for UpperBuildingCompletion. The group name and the field name differ, so the
        /// switches below are the only link between them.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfExternalRoofs { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for LowerBuildingCompletion, linked to that group only through the switches.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfFloors { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// First of the nine window tables, one per orientation, each selected by the matching
        /// Windows enum member. Each orientation is an independent dictionary, so the same ID may
        /// hold unrelated values in several of them.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsNorth { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsNorthEast.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsNorthEast { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsEast.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsEast { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsSouthEast.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsSouthEast { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsSouth.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsSouth { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsSouthWest.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsSouthWest { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsWest.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsWest { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsNorthWest.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsNorthWest { get; set; } = new Dictionary<string, float>();

        /// <summary>
        /// Table for WindowsHorizontal, the twelfth and last group that the switches map.
        /// </summary>
        [XmlIgnoreAttribute]
        [ComVisible(false)]
        public Dictionary<string, float> htCEsOfWindowsHorizontal { get; set; } = new Dictionary<string, float>();

        #endregion

        /// <summary>
        /// Returns the stored table for a group itself, not a copy, so entries the caller adds,
        /// changes or removes through it are seen by every other method of this object. It is
        /// hidden from COM, unlike the float overload below, which COM clients use instead.
        /// </summary>
        [ComVisible(false)]
        public Dictionary<string, float> GetValueForGroupAndCE(TypeOfConstructionElement pEnumGroup)
        {
            // This group-to-table mapping is repeated in all five switches of the class. A new
            // group needs a field and a case in every switch, or it will read as 0 or null and its
            // writes will be dropped.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    return this.htCEsOfExternalWalls;
                // Roofs are requested through UpperBuildingCompletion, not through a roof-named
                // member.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    return this.htCEsOfExternalRoofs;
                // Floors are requested through LowerBuildingCompletion.
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    return this.htCEsOfFloors;
                // Window groups map one to one onto the nine orientation tables.
                case TypeOfConstructionElement.WindowsNorth:
                    return this.htCEsOfWindowsNorth;
                case TypeOfConstructionElement.WindowsNorthEast:
                    return this.htCEsOfWindowsNorthEast;
                case TypeOfConstructionElement.WindowsEast:
                    return this.htCEsOfWindowsEast;
                case TypeOfConstructionElement.WindowsSouthEast:
                    return this.htCEsOfWindowsSouthEast;
                case TypeOfConstructionElement.WindowsSouth:
                    return this.htCEsOfWindowsSouth;
                case TypeOfConstructionElement.WindowsSouthWest:
                    return this.htCEsOfWindowsSouthWest;
                case TypeOfConstructionElement.WindowsWest:
                    return this.htCEsOfWindowsWest;
                case TypeOfConstructionElement.WindowsNorthWest:
                    return this.htCEsOfWindowsNorthWest;
                case TypeOfConstructionElement.WindowsHorizontal:
                    return this.htCEsOfWindowsHorizontal;
                // Undefined and any unlisted value have no table, so callers must check the result
                // for null before using it.
                case TypeOfConstructionElement.Undefined:
                    return null;
                default:
                    return null;
            }
        }

        /// <summary>
        /// Reads one entry. It looks up the ID in the group's table and returns the stored value,
        /// or 0 when the group is unmapped or the ID is absent. An ID stored with 0 and an ID never
        /// stored therefore look the same to callers.
        /// </summary>
        public float GetValueForGroupAndCE(TypeOfConstructionElement pEnumGroup, string pIDofCE)
        {
            // The catch turns any exception into 0. Examples are a null ID, which makes
            // ContainsKey throw, and a table property that a caller has set to null. A broken
            // input is reported as a zero value, not as an error.
            try
            {
                switch (pEnumGroup)
                {
                    // Each case checks ContainsKey before indexing, because the indexer throws
                    // KeyNotFoundException for a missing ID. Example: after
                    // SetValueForGroup(ExternalWalls, "W1", 12.5f), this returns 12.5 for "W1" and
                    // 0 for "W2".
                    case TypeOfConstructionElement.ExternalWalls:
                        if (this.htCEsOfExternalWalls.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfExternalWalls[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    // Looks only in the roof table, so a value stored for the same ID under
                    // ExternalWalls is not seen here.
                    case TypeOfConstructionElement.UpperBuildingCompletion:
                        if (this.htCEsOfExternalRoofs.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfExternalRoofs[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.LowerBuildingCompletion:
                        if (this.htCEsOfFloors.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfFloors[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    // A missing ID in one orientation reads as 0, even if the same ID has a value
                    // under another orientation.
                    case TypeOfConstructionElement.WindowsNorth:
                        if (this.htCEsOfWindowsNorth.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsNorth[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsNorthEast:
                        if (this.htCEsOfWindowsNorthEast.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsNorthEast[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsEast:
                        if (this.htCEsOfWindowsEast.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsEast[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsSouthEast:
                        if (this.htCEsOfWindowsSouthEast.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsSouthEast[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsSouth:
                        if (this.htCEsOfWindowsSouth.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsSouth[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsSouthWest:
                        if (this.htCEsOfWindowsSouthWest.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsSouthWest[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsWest:
                        if (this.htCEsOfWindowsWest.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsWest[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    case TypeOfConstructionElement.WindowsNorthWest:
                        if (this.htCEsOfWindowsNorthWest.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsNorthWest[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    // Horizontal windows are read from their own table, separate from all eight
                    // compass tables.
                    case TypeOfConstructionElement.WindowsHorizontal:
                        if (this.htCEsOfWindowsHorizontal.ContainsKey(pIDofCE))
                        {
                            return (float)this.htCEsOfWindowsHorizontal[pIDofCE];
                        }
                        else
                        {
                            return 0f;
                        }
                    // Undefined and unlisted groups land here and read as 0, not as an error.
                    default:
                        return 0f;
                }
            }
            catch
            {
                return 0f;
            }
        }
        /// <summary>
        /// Overwrites the value for one ID, adding the entry if it is new, so after the call the
        /// stored value is exactly pValue whatever was there before. Unlike the reader, this method
        /// has no catch: a null ID throws ArgumentNullException to the caller.
        /// </summary>
        public void SetValueForGroup(TypeOfConstructionElement pEnumGroup, string pIDofCE, float pValue)
        {
            // Example of the difference from accumulating: setting 4 and then 7 for the same ID
            // leaves 7, while two AddValuePerGroup calls with those amounts would leave 11.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    if (this.htCEsOfExternalWalls.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfExternalWalls[pIDofCE] = pValue;
                    }
                    else
                    {
                        // Add runs only after ContainsKey returned false, so it cannot hit a
                        // duplicate key here.
                        this.htCEsOfExternalWalls.Add(pIDofCE, pValue);
                    }
                    break;
                // Writes go to the roof table through UpperBuildingCompletion, matching the
                // reader's mapping.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    if (this.htCEsOfExternalRoofs.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfExternalRoofs[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfExternalRoofs.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    if (this.htCEsOfFloors.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfFloors[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfFloors.Add(pIDofCE, pValue);
                    }
                    break;
                // Each orientation table is written on its own. Storing a window under a new
                // orientation leaves its old entry in the previous table.
                case TypeOfConstructionElement.WindowsNorth:
                    if (this.htCEsOfWindowsNorth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorth[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsNorth.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthEast:
                    if (this.htCEsOfWindowsNorthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthEast[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthEast.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsEast:
                    if (this.htCEsOfWindowsEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsEast[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsEast.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthEast:
                    if (this.htCEsOfWindowsSouthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthEast[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthEast.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouth:
                    if (this.htCEsOfWindowsSouth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouth[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsSouth.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthWest:
                    if (this.htCEsOfWindowsSouthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthWest[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthWest.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsWest:
                    if (this.htCEsOfWindowsWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsWest[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsWest.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthWest:
                    if (this.htCEsOfWindowsNorthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthWest[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthWest.Add(pIDofCE, pValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsHorizontal:
                    if (this.htCEsOfWindowsHorizontal.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsHorizontal[pIDofCE] = pValue;
                    }
                    else
                    {
                        this.htCEsOfWindowsHorizontal.Add(pIDofCE, pValue);
                    }
                    break;
                // Undefined and unlisted groups are dropped silently: nothing is stored and
                // nothing is thrown, so a later read of that group returns 0.
                default:
                    break;
            }
        }

        /// <summary>
        /// Accumulates into one entry. An existing value is increased by pAddedValue, and a missing
        /// one is created as if it had started at 0. Example: adding 3.5 and then 2.0 for the same
        /// wall ID leaves 5.5. A negative pAddedValue lowers the total, and a null ID throws
        /// ArgumentNullException.
        /// </summary>
        public void AddValuePerGroup(TypeOfConstructionElement pEnumGroup, string pIDofCE, float pAddedValue)
        {
            // Totals use float arithmetic, so many small additions can round, and the result need
            // not equal the exact decimal sum of the inputs.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    if (this.htCEsOfExternalWalls.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfExternalWalls[pIDofCE] = (((float)this.htCEsOfExternalWalls[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        // The first amount added for an ID becomes its stored value.
                        this.htCEsOfExternalWalls.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    if (this.htCEsOfExternalRoofs.ContainsKey(pIDofCE))
                    {
                        // Roof totals accumulate the same way. Their ID space is separate from the
                        // walls, so one ID can hold different sums in each table.
                        this.htCEsOfExternalRoofs[pIDofCE] = (((float)this.htCEsOfExternalRoofs[pIDofCE]) + pAddedValue); ;
                    }
                    else
                    {
                        this.htCEsOfExternalRoofs.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    if (this.htCEsOfFloors.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfFloors[pIDofCE] = (((float)this.htCEsOfFloors[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfFloors.Add(pIDofCE, pAddedValue);
                    }
                    break;
                // Each orientation accumulates on its own. Moving an amount from one orientation
                // to another takes a subtraction from the first table and an addition to the
                // second.
                case TypeOfConstructionElement.WindowsNorth:
                    if (this.htCEsOfWindowsNorth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorth[pIDofCE] = (((float)this.htCEsOfWindowsNorth[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsNorth.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthEast:
                    if (this.htCEsOfWindowsNorthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthEast[pIDofCE] = (((float)this.htCEsOfWindowsNorthEast[pIDofCE]) + pAddedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthEast.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsEast:
                    if (this.htCEsOfWindowsEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsEast[pIDofCE] = (((float)this.htCEsOfWindowsEast[pIDofCE]) + pAddedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsEast.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthEast:
                    if (this.htCEsOfWindowsSouthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthEast[pIDofCE] = (((float)this.htCEsOfWindowsSouthEast[pIDofCE]) + pAddedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthEast.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouth:
                    if (this.htCEsOfWindowsSouth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouth[pIDofCE] = (((float)this.htCEsOfWindowsSouth[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsSouth.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthWest:
                    if (this.htCEsOfWindowsSouthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthWest[pIDofCE] = (((float)this.htCEsOfWindowsSouthWest[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthWest.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsWest:
                    if (this.htCEsOfWindowsWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsWest[pIDofCE] = (((float)this.htCEsOfWindowsWest[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsWest.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthWest:
                    if (this.htCEsOfWindowsNorthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthWest[pIDofCE] = (((float)this.htCEsOfWindowsNorthWest[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthWest.Add(pIDofCE, pAddedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsHorizontal:
                    if (this.htCEsOfWindowsHorizontal.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsHorizontal[pIDofCE] = (((float)this.htCEsOfWindowsHorizontal[pIDofCE]) + pAddedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsHorizontal.Add(pIDofCE, pAddedValue);
                    }
                    break;
                // Unlisted groups and Undefined are ignored, as in SetValueForGroup.
                default:
                    break;
            }
        }

        /// <summary>
        /// Mirror of AddValuePerGroup that subtracts. Nothing keeps results at or above 0. Example:
        /// subtracting 1.5 from an ID never stored leaves -1.5, and adding 4 afterwards leaves 2.5.
        /// </summary>
        public void SubtractValuePerGroup(TypeOfConstructionElement pEnumGroup, string pIDofCE, float pSubtractedValue)
        {
            // Adding a float and then subtracting the same float need not restore the exact
            // earlier value. A total that should return to zero may be a tiny nonzero number
            // instead.
            switch (pEnumGroup)
            {
                case TypeOfConstructionElement.ExternalWalls:
                    if (this.htCEsOfExternalWalls.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfExternalWalls[pIDofCE] = (((float)this.htCEsOfExternalWalls[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        // A missing ID is stored as the negated amount, which keeps the rule that
                        // an absent entry counts as 0.
                        this.htCEsOfExternalWalls.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    if (this.htCEsOfExternalRoofs.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfExternalRoofs[pIDofCE] = (((float)this.htCEsOfExternalRoofs[pIDofCE]) - pSubtractedValue); ;
                    }
                    else
                    {
                        this.htCEsOfExternalRoofs.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    if (this.htCEsOfFloors.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfFloors[pIDofCE] = (((float)this.htCEsOfFloors[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfFloors.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                // Subtracting from one orientation leaves the other orientation tables untouched.
                case TypeOfConstructionElement.WindowsNorth:
                    if (this.htCEsOfWindowsNorth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorth[pIDofCE] = (((float)this.htCEsOfWindowsNorth[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsNorth.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthEast:
                    if (this.htCEsOfWindowsNorthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthEast[pIDofCE] = (((float)this.htCEsOfWindowsNorthEast[pIDofCE]) - pSubtractedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthEast.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsEast:
                    if (this.htCEsOfWindowsEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsEast[pIDofCE] = (((float)this.htCEsOfWindowsEast[pIDofCE]) - pSubtractedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsEast.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthEast:
                    if (this.htCEsOfWindowsSouthEast.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthEast[pIDofCE] = (((float)this.htCEsOfWindowsSouthEast[pIDofCE]) - pSubtractedValue); ;
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthEast.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouth:
                    if (this.htCEsOfWindowsSouth.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouth[pIDofCE] = (((float)this.htCEsOfWindowsSouth[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsSouth.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsSouthWest:
                    if (this.htCEsOfWindowsSouthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsSouthWest[pIDofCE] = (((float)this.htCEsOfWindowsSouthWest[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsSouthWest.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsWest:
                    if (this.htCEsOfWindowsWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsWest[pIDofCE] = (((float)this.htCEsOfWindowsWest[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsWest.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                case TypeOfConstructionElement.WindowsNorthWest:
                    if (this.htCEsOfWindowsNorthWest.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsNorthWest[pIDofCE] = (((float)this.htCEsOfWindowsNorthWest[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsNorthWest.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                // Horizontal window amounts are reduced in their own table only.
                case TypeOfConstructionElement.WindowsHorizontal:
                    if (this.htCEsOfWindowsHorizontal.ContainsKey(pIDofCE))
                    {
                        this.htCEsOfWindowsHorizontal[pIDofCE] = (((float)this.htCEsOfWindowsHorizontal[pIDofCE]) - pSubtractedValue);
                    }
                    else
                    {
                        this.htCEsOfWindowsHorizontal.Add(pIDofCE, -pSubtractedValue);
                    }
                    break;
                // Unlisted groups, Undefined among them, leave every table unchanged.
                default:
                    break;
            }
        }
    }
}
