/*
 * Declares a COM-visible engine interface whose single calculation entry point,
 * CalculateForGModG26, returns a DIN18599Building. Unlike its TalveLio siblings, it declares
 * neither CalculateHeatTransferToGroundDIN13370 nor
 * CalculateHeatTransferCoefficientForExtensionOfBuilding, so clients holding only IVelsaNex cannot
 * call them.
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

namespace VelsaNex
{
    [ComVisible(true)]
    public interface IVelsaNex : IBeldeRenBase
    {
        DIN18599Building CalculateForGModG26(DIN18599Building pOriginalBuilding);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        /// <summary>
        /// Takes no building; its three flags give eight combinations, such as true, false, false
        /// for a new building above 19 degrees without KfW overruling.
        /// </summary>
        DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        BeldeRen.AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }
}
