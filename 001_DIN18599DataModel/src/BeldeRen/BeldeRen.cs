/*
 * Declares the COM-visible contracts of four DIN 18599 calculation engines: IBeldeRen, IQuavoNix,
 * ISyraTia and IVelteVo. All four build on IBeldeRenBase. A client gets a DIN18599Building, for
 * example from NewBuilding, passes it to the interface's calculation method and receives a short.
 * The shared members give access to event handling, method parameters, IO, ground heat transfer
 * and database updates. COM export does not copy base-interface members into a derived interface,
 * so members declared only on IBeldeRenBase are reachable over COM only through that base
 * interface.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;

namespace BeldeRen
{
    /// <summary>
    /// Member order fixes the COM vtable layout of this and every other ComVisible interface here,
    /// so inserting, removing or reordering members shifts slots for clients bound to the exported
    /// interface.
    /// </summary>
    [ComVisible(true)]
    public interface IBeldeRen : IBeldeRenBase
    {
        /// <summary>
        /// Only a short comes back, so any further results must reach the caller through the passed
        /// building or through other members such as GetIO or GetEventHandling.
        /// </summary>
        short StartCalculationAccordingDINV18599(DIN18599Building CalculationData);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        /// <summary>
        /// GetEventHandling returns the concrete EventHandling class, while ReplaceEventHandler
        /// accepts any IDIN18599EventHandling, so a custom handler passed in need not be an object
        /// GetEventHandling can return.
        /// </summary>
        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        AdditionalInterfaces GetAdditionalInterfaces();
        /// <summary>
        /// The result is typed object, which COM passes as a VARIANT, so callers must cast it to
        /// the interface they expect before use.
        /// </summary>
        object GetCalculatorsInterfaces();
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        /// <summary>
        /// Under COM export two overloads cannot share a name, so the later one,
        /// NewBuilding(string, string), is exported as NewBuilding_2.
        /// </summary>
        DIN18599Building NewBuilding();
        /// <summary>
        /// Redeclaring this IBeldeRenBase member hides the inherited one. A single public
        /// implementation satisfies both, and the redeclaration keeps the method reachable for COM
        /// clients that hold only IBeldeRen.
        /// </summary>
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }

    /// <summary>
    /// Same member set as IBeldeRen, except that the calculation entry point is
    /// CalculateForDIN18599Ver2011.
    /// </summary>
    [ComVisible(true)]
    public interface IQuavoNix : IBeldeRenBase
    {
        short CalculateForDIN18599Ver2011(DIN18599Building pBuildingToCalculate);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }

    /// <summary>
    /// Extends the IQuavoNix member set with SetMaxNumberIterations and
    /// TransferVentilationFromVersion4, and its entry point is CalculateForDIN18599Ver2018.
    /// </summary>
    [ComVisible(true)]
    public interface ISyraTia : IBeldeRenBase
    {
        short CalculateForDIN18599Ver2018(DIN18599Building pBuildingToCalculate);

        /// <summary>
        /// The limit is a short, so it cannot exceed 32767 iterations.
        /// </summary>
        void SetMaxNumberIterations(short sNum);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);

        /// <summary>
        /// Declared only on ISyraTia among these interfaces; it returns bool rather than the short
        /// used by the calculation methods.
        /// </summary>
        bool TransferVentilationFromVersion4(DIN18599Building pBuilding);
    }

    /// <summary>
    /// Mirrors ISyraTia, including SetMaxNumberIterations, but uses CalculateForDIN18599Ver2025 and
    /// has no TransferVentilationFromVersion4.
    /// </summary>
    [ComVisible(true)]
    public interface IVelteVo : IBeldeRenBase
    {
        short CalculateForDIN18599Ver2025(DIN18599Building pBuildingToCalculate);

        void SetMaxNumberIterations(short sNum);

        void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,
                                                          bool AddElementsToFirstLightingDomain);

        DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling();
        void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling);
        DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters();
        DIN18599DataModel.DIN18599IO.IO GetIO();
        void ExitEngine();
        string GetKernelVersion();
        AdditionalInterfaces GetAdditionalInterfaces();
        object GetCalculatorsInterfaces();
        short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding);
        DIN18599Building NewBuilding();
        DIN18599Building NewBuilding(string pID, string pName);
        void UpdateDataBaseAndReferences(DIN18599Building pBuilding);
    }

    /// <summary>
    /// Base of the interfaces above and of the calculation interfaces in the BrivaLio, IxroVex,
    /// TalveLio, VelsaNex and VelvaFen namespaces.
    /// </summary>
    [ComVisible(true)]
    public interface IBeldeRenBase
    {
        DIN18599Building NewBuilding(string pID, string pName);

        /// <summary>
        /// Unlike GetCO2EmissionFactor, this lookup also takes a TypeOfPrimaryEnergyFactor, so one
        /// energy source and building can yield a different float for each factor type.
        /// </summary>
        float GetPrimaryEnergyFactor(DIN18599Building pBuilding,
                                     DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc,
                                     DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor);

        /// <summary>
        /// Declared only on the base, so a COM client must query for IBeldeRenBase to call it; the
        /// same holds for GetPrimaryEnergyFactor and SetLicence.
        /// </summary>
        float GetCO2EmissionFactor(DIN18599Building pBuilding,
                                   DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc);

        void SetLicence(string pLicenceString);
    }
}
