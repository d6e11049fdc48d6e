/*
 * Declares a COM-visible engine interface with three calculation entry points, each taking the
 * original DIN18599Building and returning a DIN18599Building. It adds helpers for mean U-value
 * limits and building extensions to the shared engine members.
 */
using System.Runtime.CompilerServices;
using TalveLio;
using System.Runtime.InteropServices;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

namespace TalveLio
{
    [ComVisible(true)]
    public interface IEvdaNiaGEG23 : IBeldeRenBase
    {
        DIN18599Building CalculateForGEG23(DIN18599Building pOriginalBuilding);

        DIN18599Building CalculateForGEG23AndUseOfRenewables(DIN18599Building pOriginalBuilding);

        DIN18599Building CalculateForBEG23(DIN18599Building pOriginalBuilding);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        /// <summary>
        /// Takes no building, so its result comes from the three flags and the engine itself. The
        /// flags give eight combinations; for example, an existing building above 19 degrees with
        /// KfW overruling is passed as true, true, true.
        /// </summary>
        DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW);

        /// <summary>
        /// pWithOverrulingByKfW matches the flag of the same name in GetMaxMeanU, and the result is
        /// a bool rather than a building.
        /// </summary>
        bool CalculateHeatTransferCoefficientForExtensionOfBuilding(DIN18599Building pBuilding, bool pWithOverrulingByKfW);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        BeldeRen.AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }
}
