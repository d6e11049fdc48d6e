/*
 * Declares a COM-visible engine interface with two calculation entry points, CalculateForGEG24 and
 * CalculateForTFAQ5_0, each returning a DIN18599Building. It also carries the mean U-value limit
 * lookup, the building-extension check and the shared engine members.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using TalveLio;
using BeldeRen;

namespace TalveLio
{
    [ComVisible(true)]
    public interface IEvdaNiaGEG24 : IBeldeRenBase
    {
        DIN18599Building CalculateForGEG24(DIN18599Building pOriginalBuilding);

        /// <summary>
        /// Has the same signature as CalculateForGEG24, so the method called is the only thing that
        /// separates the two runs.
        /// </summary>
        DIN18599Building CalculateForTFAQ5_0(DIN18599Building pOriginalBuilding);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        /// <summary>
        /// Takes no building argument; the three flags, eight combinations in all, are the only
        /// per-call inputs.
        /// </summary>
        DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW);

        /// <summary>
        /// Returns bool and no building, so results beyond success must be read from the passed
        /// building or the engine.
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
