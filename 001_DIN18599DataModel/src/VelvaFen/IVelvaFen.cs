/*
 * Declares a COM-visible engine interface with four calculation entry points, for EnEV13, EnEV16,
 * KfW13 and KfW16, each returning a DIN18599Building. Two supplement calculations return bool, and
 * the interface also carries the distribution helper and the shared engine members.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599IO;

namespace VelvaFen
{
    [ComVisible(true)]
    public interface IVelvaFen : IBeldeRenBase
    {
        /// <summary>
        /// All four entry points share one signature, so the rule year and program are selected
        /// only by the method called.
        /// </summary>
        DIN18599Building CalculateForEnEV13(DIN18599Building pOriginalBuilding);
        DIN18599Building CalculateForEnEV16(DIN18599Building pOriginalBuilding);
        DIN18599Building CalculateForKfW13(DIN18599Building pOriginalBuilding);
        DIN18599Building CalculateForKfW16(DIN18599Building pOriginalBuilding);

        
        /// <summary>
        /// Each supplement method returns bool and no building, and the EnEV13 and EnEV16 variants
        /// differ only by name.
        /// </summary>
        bool CalculateSupplement2EnEV13(DIN18599Building pBuilding);
        bool CalculateSupplement2EnEV16(DIN18599Building pBuilding);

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
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }
}
