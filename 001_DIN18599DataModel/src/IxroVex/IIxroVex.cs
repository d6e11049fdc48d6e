/*
 * Declares a COM-visible engine interface with a single calculation method, CalculateForEnEV,
 * alongside the shared engine members. Unlike several sibling interfaces, it offers no method for
 * distributing construction elements to zones.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599IO;

namespace IxroVex
{
    [ComVisible(true)]
    public interface IIxroVex : IBeldeRenBase
    {
        /// <summary>
        /// Takes the original building and returns a DIN18599Building, whereas
        /// CalculateHeatTransferToGroundDIN13370 below returns only a short.
        /// </summary>
        DIN18599Building CalculateForEnEV(DIN18599Building pOriginalBuilding);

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
