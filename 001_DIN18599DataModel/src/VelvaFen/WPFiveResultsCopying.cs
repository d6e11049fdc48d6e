using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace VelvaFen
{
    /// <summary>
    /// Preparation of the original and the reference building for the EnEV 2013/2016 proof. The
    /// steps are those of the GEG preparation (TalveLio.BuildingPreparationGEG20), which keeps its zone flags in
    /// ResultsEnEV13 already; the building-wide flag of the simplified procedure is kept in
    /// ResultsGEG20 there and is handed on to ResultsEnEV13 here, where the EnEV 2013 calculators
    /// read it.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(false)]
    internal class WPFiveResultsCopying : TalveLio.BuildingPreparationGEG20
    {
        internal WPFiveResultsCopying(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Runs after the preparation of the original building, which has created a fresh
        /// ResultsEnEV13.
        /// </summary>
        internal void PrepareResultsForCopying(DIN18599Building pBuilding)
        {
            DetermineServicesToConsider(pBuilding, false);
            pBuilding.ResultsEnEV13.bSimplifiedCalculationForNRBuildingsIsApplied = pBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied;
        }

        /// <summary>
        /// The reference building takes the flags of the original building; its preparation has
        /// left it without ResultsGEG20, which the GEG step copies them into.
        /// </summary>
        internal void ApplyResultsToReferenceBuilding(DIN18599Building pOriginalBuilding, DIN18599Building pReferenceBuilding, bool pWithOverrulingForKfW)
        {
            if (pReferenceBuilding.ResultsGEG20 == null)
            {
                pReferenceBuilding.ResultsGEG20 = new DIN18599DataModel.EnEV.ResultsGEG20Building();
            }
            PrepareReferenceBuilding(pOriginalBuilding, pReferenceBuilding, pWithOverrulingForKfW);
            pReferenceBuilding.ResultsEnEV13.bSimplifiedCalculationForNRBuildingsIsApplied = pReferenceBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied;
        }
    }
}
