/*
 * Declares a COM-visible engine interface whose single calculation entry point, CalculateForQNG,
 * takes the original DIN18599Building and returns a DIN18599Building. It has no GetMaxMeanU or
 * building-extension method, only the distribution helper and the shared engine members.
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
    public interface IEvdaNiaLCA : IBeldeRenBase
    {
        DIN18599Building CalculateForQNG(DIN18599Building pOriginalBuilding);

        /// <summary>
        /// AddElementsToFirstLightingDomain is the only option this call takes beyond the building.
        /// </summary>
        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        BeldeRen.AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        /// <summary>
        /// Returns a short, unlike CalculateForQNG, which returns a building.
        /// </summary>
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }
}
