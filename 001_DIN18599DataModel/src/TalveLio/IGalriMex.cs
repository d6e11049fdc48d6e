/*
 * Declares a COM-visible engine interface with three calculation entry points, CalculateForGEG20,
 * CalculateForGEG20AndUseOfRenewables and CalculateForBEG21. Each takes the original
 * DIN18599Building and returns a DIN18599Building. It also has mean U-value limits, the
 * building-extension check and the shared engine members, matching the layout of IEvdaNiaGEG23.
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
    public interface IGalriMex : IBeldeRenBase
    {
        DIN18599Building CalculateForGEG20(DIN18599Building pOriginalBuilding);

        /// <summary>
        /// Same signature as CalculateForGEG20, so the caller selects the renewables variant only
        /// by calling this method.
        /// </summary>
        DIN18599Building CalculateForGEG20AndUseOfRenewables(DIN18599Building pOriginalBuilding);

        DIN18599Building CalculateForBEG21(DIN18599Building pOriginalBuilding);


        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        /// <summary>
        /// Takes no building; the result depends on the three flags and the engine, for example
        /// false, false, false for a new building at or below 19 degrees without KfW overruling.
        /// </summary>
        DIN18599DataModel.EnEV.ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW);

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
