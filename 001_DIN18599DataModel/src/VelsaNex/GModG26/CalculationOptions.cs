/*
 * Plain holder for calculation options as public, mutable fields with no logic, so any code with
 * an instance reads and writes them directly.
 */
using DIN18599DataModel.DIN18599Enumerations;
using System.Collections.Generic;

namespace VelsaNex.GModG26
{
    internal class CalculationOptions
    {
        /// <summary>
        /// Both building groups start as Undefined until a caller assigns them.
        /// </summary>
        public P0Enums.BuildingGroup PrimaryBuildingGroup = P0Enums.BuildingGroup.Undefined;

        public P0Enums.BuildingGroup SecondaryBuildingGroup = P0Enums.BuildingGroup.Undefined;

        /// <summary>
        /// Each entry list starts empty rather than null, so callers can add to it without first
        /// checking for null.
        /// </summary>
        public List<string> EntriesN = new List<string>();

        public List<string> EntriesO = new List<string>();

        public List<string> EntriesP = new List<string>();

        public List<string> EntriesT = new List<string>();

        public List<string> EntriesU = new List<string>();

        public List<string> EntriesV = new List<string>();

        public List<string> EntriesY = new List<string>();

        /// <summary>
        /// Fields without initializers take the language defaults: false for flags, 0 for Factor
        /// and the zero value for both net-type enums.
        /// </summary>
        public bool FlagA, FlagB, FlagC, FlagD, FlagE, FlagF;

        public float Factor;

        public bool FlagH, FlagI;

        public P58Enums.HdNetTypeHeating HeatingNetType;

        public P58Enums.HdNetTypeDHW HotWaterNetType;

        public bool FlagQ, FlagR, FlagS, FlagW, FlagX;
    }
}
