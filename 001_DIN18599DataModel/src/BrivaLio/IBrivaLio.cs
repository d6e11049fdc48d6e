/*
 * Declares a COM-visible engine interface whose calculation methods take an original
 * DIN18599Building and return a DIN18599Building rather than a short, next to the engine members
 * shared with the BeldeRen interfaces.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599IO;

namespace BrivaLio
{
    [ComVisible(true)]
    public interface IBrivaLio : IBeldeRenBase
    {
        /// <summary>
        /// Both entry points share one signature, so the caller chooses EnEV09 or KfW handling only
        /// by which method it calls.
        /// </summary>
        DIN18599Building CalculateForEnEV09(DIN18599Building pOriginalBuilding);
        DIN18599Building CalculateForKfW(DIN18599Building pOriginalBuilding);

        /// <summary>
        /// Unlike the two calculations above, this returns bool and hands back no building.
        /// </summary>
        bool CalculateSupplement2(DIN18599Building pBuilding);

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
