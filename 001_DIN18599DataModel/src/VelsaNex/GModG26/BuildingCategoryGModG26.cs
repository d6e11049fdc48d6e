using DIN18599DataModel.DIN18599Enumerations;
using System.Collections.Generic;

namespace VelsaNex.GModG26
{
    /// <summary>
    /// Building category of the source building as gathered by ReferenceBuildingPVGModG26.GatherBuildingInfo: which kinds of
    /// zones exist, the zone ID lists per kind and the values the reference systems are sized with.
    /// A fresh object is created for every building, so nothing carries over between buildings.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    internal class BuildingCategoryGModG26
    {
        internal bool m_bResidentialBuilding;
        internal bool m_bNonResidentialBuilding;

        internal bool m_bHasHeatedZonesRES;
        internal bool m_bHasZonesWithDHW_RES;
        internal bool m_bHasHeatedZonesNonRes_LowerThan4m;
        internal bool m_bHasHeatedZonesNonRes_HigherThan4m;
        internal bool m_bHasZonesWithDHW_NonRes_GreaterThan02kWh;
        internal bool m_bHasZonesWithDHW_NonRes_SmallerThan02kWh;
        internal bool m_bHasAirHeating;
        internal bool m_bHasAirCooling;
        internal bool m_bHasACUnit;

        internal bool m_bIs_A_N_above_500;
        internal bool m_bIs_A_N_NR_above_5000;

        /// <summary>
        /// Area-weighted room height of the statically heated halls above 4 m.
        /// </summary>
        internal float m_fH_G_justified;

        internal P58Enums.HdNetTypeHeating m_enHeatNetworkType;
        internal P58Enums.HdNetTypeDHW m_enNetTypeDHW;
        internal P0Enums.BuildingGroup m_enBuildingGroupRef;

        internal List<string> m_hsHeatedZonesRES = new List<string>();
        internal List<string> m_hsDHWZonesRES = new List<string>();
        internal List<string> m_hsHeatedZonesNonRes_LowerThan4m = new List<string>();
        internal List<string> m_hsHeatedZonesNonRes_HigherThan4m = new List<string>();
        internal List<string> m_hsDHWZonesNonRes_GreaterThan02kWh = new List<string>();
        internal List<string> m_hsDHWZonesNonRes_SmallerThan02kWh = new List<string>();
        internal List<string> m_hsACZones = new List<string>();
    }
}
