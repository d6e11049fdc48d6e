using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace BrivaLio
{
    /// <summary>
    /// Preparation of the original and the reference building for the EnEV 2009 proof. The steps
    /// are those of the GEG preparation (TalveLio.BuildingPreparationGEG20); that one keeps its zone flags in
    /// ResultsEnEV13 and the building-wide flags in ResultsGEG20, while EnEV 2009 reads them from
    /// ResultsEnEV09. So the zone result object of EnEV 2009 is handed to the preparation as
    /// ResultsEnEV13 (one object under both names) and the flag of the simplified procedure is
    /// copied to the building's ResultsEnEV09.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    internal class BuildingPreparationEnEV09 : TalveLio.BuildingPreparationGEG20
    {
        internal BuildingPreparationEnEV09(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Services to consider and the simplified procedure for the original building.
        /// </summary>
        internal void PrepareOriginalBuildingEnEV09(DIN18599Building pBuilding)
        {
            ShareZoneResults(pBuilding);
            DetermineServicesToConsider(pBuilding, false);
            pBuilding.ResultsEnEV09.bSimplifiedCalculationForNRBuildingsIsApplied = pBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied;
        }

        /// <summary>
        /// Extension zones of both buildings; the reference building has fresh zone results after
        /// its preparation, so both are shared again first.
        /// </summary>
        internal void MarkExtensionZonesEnEV09(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding)
        {
            ShareZoneResults(pOriginalBuilding);
            ShareZoneResults(pReferenceBuilding);
            MarkExtensionZones(pOriginalBuilding, pReferenceBuilding);
        }

        /// <summary>
        /// Reference lighting, ventilation and envelope; the reference building takes the flags of
        /// the original building.
        /// </summary>
        internal void PrepareReferenceBuildingEnEV09(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding, bool pWithOverrulingForKfW)
        {
            ShareZoneResults(pReferenceBuilding);
            if (pReferenceBuilding.ResultsGEG20 == null)
            {
                pReferenceBuilding.ResultsGEG20 = new DIN18599DataModel.EnEV.ResultsGEG20Building();
            }
            PrepareReferenceBuilding(pOriginalBuilding, pReferenceBuilding, pWithOverrulingForKfW);
            pReferenceBuilding.ResultsEnEV09.bSimplifiedCalculationForNRBuildingsIsApplied = pReferenceBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied;
        }

        private void ShareZoneResults(DIN18599Building pBuilding)
        {
            foreach (P0Zone zone in pBuilding.Zones.Values)
            {
                zone.ResultsEnEV13 = zone.ResultsEnEV09;
            }
        }
    }
}
