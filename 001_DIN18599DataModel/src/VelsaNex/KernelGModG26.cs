/*
 * Builds the calculation kernel and runs the full DIN V 18599 GModG26 calculation for a building
 * and a reference building derived from it. The constructor creates the shared event handler, IO,
 * method parameters and CE distribution, and loads the database from an embedded resource. It then
 * fills theCalculatorsInterfaces with the P1 to P9 calculators, which all parts share. Calculate
 * prepares and checks the actual building, fixes the services to consider, runs the full
 * calculation, and clones the building into the reference building. It prepares and calculates
 * that reference building, then computes primary energy and envelope results. It returns the
 * reference building, or null after any failure. The actual building's user profiles are restored
 * on every exit once the services step has started. The remaining public methods delegate to these
 * shared objects.
 */
using System;
using System.Runtime.InteropServices;
using System.IO;
using System.Text; // for stringbuilder
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599EventHandling;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using VelsaNex.GModG26;

namespace VelsaNex
{
    public class Class1
    {
        public Class1()
        {
        }
    }
    /// <summary>
    /// Main class for kernel
    /// It is exposed to COM.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class KernelGModG26 : IVelsaNex, BeldeRen.IBeldeRenBase
    {
        /// <summary>
        /// Prepares the reference building and changes the actual building's user profiles during a
        /// run; RestoreOriginalUserProfiles undoes that.
        /// </summary>
        internal TalveLio.BuildingPreparationGEG20 theReferenceBuildingPreparation;
        internal ReferenceBuildingPVGModG26 theReferenceBuildingPV;
        internal EnvelopeEvaluation theEnEVCalc;
        internal GModG26.UseOfRenewableEnergiesGModG26.UseOfRenewableEnergiesGModG26 theUseOfRenewableEnergies;
        /// <summary>
        /// Replaced in the constructor by an instance built with the interfaces and calculators;
        /// this first instance is only a placeholder value.
        /// </summary>
        internal BeldeRen.P1NavigatorCalulationControl theFullCalc = new BeldeRen.P1NavigatorCalulationControl();
        /// <summary>
        /// Shared by every calculator, by each building passed through UpdateDataBaseAndReferences,
        /// and by buildings created with NewBuilding.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces = new BeldeRen.AdditionalInterfaces();
        /// <summary>
        /// Holds the calculator instances; P1CalcLCA and the other calculators receive this same
        /// object and reach one another through it.
        /// </summary>
        internal BeldeRen.CalculatorsInterfaces theCalculatorsInterfaces = new BeldeRen.CalculatorsInterfaces();
        internal DIN13370ForEvdaNia.DIN13370ForKernel theKernelDIN13370 = new DIN13370ForEvdaNia.DIN13370ForKernel();

        public KernelGModG26()
        {            
            // The event handler is created first so that the database error below can be raised on
            // it without a null check.
            theAdditionalInterfaces.theEvents = new EventHandling();
            theAdditionalInterfaces.theIIO = new DIN18599DataModel.DIN18599IO.IO(theAdditionalInterfaces);
            theAdditionalInterfaces.theMethodParameters = new GModG26.MethodParameters.MethodParametersGModG26(theAdditionalInterfaces);
            theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();

            DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures _theDataBase = null;
            // Deserializes the method-parameter database from the embedded resource bytes. The
            // as-cast yields null both when reading fails and when the object has another type.
            using (Stream _theStream = new MemoryStream(VelteVo.Properties.Resources.DIN18599_DataBase))
            {
                _theDataBase = theAdditionalInterfaces.theIIO.ReadObjectFromStream(_theStream, true) as DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures;
            }
            if (_theDataBase == null) theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.DataBase_Error_0002, "DataBase_Error_0002", "Could not read database object. Please check.", true);
            theAdditionalInterfaces.theMethodParameters.SetDataBaseobject(_theDataBase);

            // Each calculator receives the same two interface objects; P1 and P2 also get
            // theCalculatorsInterfaces, so they can call the other calculators once all are
            // assigned.
            theCalculatorsInterfaces.CalculatorP1 = new VelsaNex.GModG26.P1CalculatorGModG26.P1CalcGModG26(theAdditionalInterfaces, theCalculatorsInterfaces);
            theCalculatorsInterfaces.CalculatorP2 = new VelsaNex.GModG26.P2CalculatorGModG26.P2CalcGModG26(theAdditionalInterfaces, theCalculatorsInterfaces);
            theCalculatorsInterfaces.CalculatorP3 = new SyraTia.P3Calculator2018.P3Calc2018(theAdditionalInterfaces);
            theCalculatorsInterfaces.CalculatorP4 = new VelsaNex.GModG26.P4CalculatorGModG26.P4CalcGModG26(theAdditionalInterfaces);
            theCalculatorsInterfaces.CalculatorP58 = new VelsaNex.GModG26.P58CalculatorGModG26.P58CalcGModG26(theAdditionalInterfaces);
            theCalculatorsInterfaces.CalculatorP7 = new VelsaNex.GModG26.P7CalculatorGModG26.P7CalcGModG26(theAdditionalInterfaces);
            //new P9 Calculator for P6 powertable
            theCalculatorsInterfaces.CalculatorP9 = theCalculatorsInterfaces.CalculatorP58.m_CalculatorP9 = new VelsaNex.GModG26.P9CalculatorGModG26.P9CalcGModG26(theAdditionalInterfaces);
            // Created only after every calculator slot is filled, because it receives the finished
            // theCalculatorsInterfaces.
            theFullCalc = new BeldeRen.P1NavigatorCalulationControl(theAdditionalInterfaces, theCalculatorsInterfaces);
            theKernelDIN13370.AdviseMethodParameters(theAdditionalInterfaces, theCalculatorsInterfaces);
            // Gets the whole kernel rather than single interfaces.
            theUseOfRenewableEnergies = new VelsaNex.GModG26.UseOfRenewableEnergiesGModG26.UseOfRenewableEnergiesGModG26(this);
            theEnEVCalc = new EnvelopeEvaluation(theAdditionalInterfaces);
            theReferenceBuildingPreparation = new TalveLio.BuildingPreparationGEG20(theAdditionalInterfaces);
            theReferenceBuildingPV = new ReferenceBuildingPVGModG26(theCalculatorsInterfaces, theAdditionalInterfaces);
        }

        /// <summary>
        /// Public entry: calculates on the passed building itself (workingOnACopy false), checks
        /// against the GModG26 version, and returns the reference building.
        /// </summary>
        public DIN18599Building CalculateForGModG26(DIN18599Building pOriginalBuilding)
        {
            return Calculate(pOriginalBuilding, false, "GModG26");
        }
        /// <summary>
        /// The actual building is calculated in place and the reference building is a clone
        /// returned to the caller. Any null return means the run stopped, with an event raised
        /// unless a DIN18599InternalException stopped it.
        /// </summary>
        private DIN18599Building Calculate(DIN18599Building pOriginalBuilding, bool workingOnACopy, string versionToCheck)
        {
            if (pOriginalBuilding == null)
            {
                if (theAdditionalInterfaces.theEvents != null) theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001", false);
                return null;
            }

            // update building
            UpdateDataBaseAndReferences(pOriginalBuilding);

            // prepare calculation
            try
            {
                // Prepares the actual building step by step: building data, automation class,
                // zones with user-profile values, zone HVAC configuration, relation checks, the P6
                // check and AC unit links.
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);
                theCalculatorsInterfaces.CalculatorP1.DetermineAutomationClass(pOriginalBuilding);
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);
                pOriginalBuilding.GenerateZoneHVACConfig();
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);
                //new 6.2 function that checks consistency and fills in merged profiles
                theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);
                //link unit for P3 calc (and P58)
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);
            }
            catch (Exception ex) // do not wrap DIN18599InternalExceptions
            {
                // Any exception other than DIN18599InternalException is reported as
                // general_error_0001 with source, message and stack trace; a
                // DIN18599InternalException only ends the run. No profile restore is needed here
                // because the services step has not run yet.
                if (!(ex is DIN18599InternalException) && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                return null;
            }

            // prepare the reference building
            try
            {
                // From this step on, every exit path calls RestoreOriginalUserProfiles, either
                // directly or at the restore after the reference preparation, because this step
                // can change the actual building's profiles.
                theReferenceBuildingPreparation.DetermineServicesToConsider(pOriginalBuilding, workingOnACopy);
            }
            catch (Exception ex) // do not wrap DIN18599InternalExceptions
            {
                if (!(ex is DIN18599InternalException) && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                theReferenceBuildingPreparation.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            //start calculation (kWh)
            if (theFullCalc.RunTheFullCalculation(pOriginalBuilding, true, true, false, versionToCheck, workingOnACopy) < 0)
            {
                theReferenceBuildingPreparation.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            DIN18599Building _theReferenceBuilding = null;
            // The Settings flag picks between the building's copy constructor and the IO clone;
            // either one may return null, which is handled below.
            if (pOriginalBuilding.Settings.UseCopyConstructorForCloning) //new in version 5.98
            {
                _theReferenceBuilding = pOriginalBuilding.CloneThis();
            }
            else
            {
                _theReferenceBuilding = theAdditionalInterfaces.theIIO.CloneBuilding(pOriginalBuilding);
            }
            if (_theReferenceBuilding == null)// do not use pOriginalBuilding.CloneMe(); since this does not update the database!!!
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten", false);
                theReferenceBuildingPreparation.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            // The clone is tied to this kernel's interfaces, its method-parameter references are
            // resolved, and only then is it marked as reference. The flag makes reference-only
            // branches apply, such as the fixed n_nutz of 0.5 and the reduced operating-day
            // handling.
            UpdateDataBaseAndReferences(_theReferenceBuilding); //important
            theAdditionalInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(_theReferenceBuilding);
            _theReferenceBuilding.IsReferenceBuilding = true;

            try
            {
                // The reference building goes through the same preparation as the actual building.
                // Reference steps are mixed in: zone preparation from the original, conditioning
                // changes, extension-zone marking, full reference preparation, DHW net energy, AC
                // collection for non-residential zones, reference PV and the P6 check.
                theReferenceBuildingPreparation.PrepareReferenceZones(pOriginalBuilding, _theReferenceBuilding, workingOnACopy);
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(_theReferenceBuilding, 10); // referenz gebäude
                //Determine reference profile for refBuilding
                theReferenceBuildingPreparation.AdjustConditioningOfZones(_theReferenceBuilding);

                _theReferenceBuilding.GenerateZoneHVACConfig();
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(_theReferenceBuilding);
                theReferenceBuildingPreparation.MarkExtensionZones(pOriginalBuilding, _theReferenceBuilding);
                theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(_theReferenceBuilding);

                // Link to AC System Object
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(_theReferenceBuilding);
                theReferenceBuildingPreparation.MarkExtensionZones(pOriginalBuilding, _theReferenceBuilding);
                theReferenceBuildingPreparation.PrepareReferenceBuilding(pOriginalBuilding, _theReferenceBuilding, workingOnACopy);
                theCalculatorsInterfaces.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding(_theReferenceBuilding);

                // Only non-residential zones pass their mechanical ventilation to the AC unit
                // collection; residential zones are skipped.
                foreach (P0Zone zone in _theReferenceBuilding.Zones.Values)
                {
                    if (zone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(_theReferenceBuilding, zone, zone.ZoneVentilation.MechanicalVentilationForNonResZone, zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
                    }
                }
                //added in ver 5.55
                theReferenceBuildingPV.CalculateGModG(_theReferenceBuilding, pOriginalBuilding);

                theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(_theReferenceBuilding, true);
            }
            catch (Exception ex) // do not wrap DIN18599InternalExceptions
            {
                if (!(ex is DIN18599InternalException) && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
                theReferenceBuildingPreparation.RestoreOriginalUserProfiles(pOriginalBuilding); // needed after PreparationReferenceBuilding(Building pOriginalBuilding, Building _theReferenceBuilding); and in case of errors
                return null;
            }

            // On success the profiles are restored here, before the reference calculation, so the
            // actual building keeps its original profiles even if that calculation fails.
            theReferenceBuildingPreparation.RestoreOriginalUserProfiles(pOriginalBuilding); // needed after PreparationReferenceBuilding(Building pOriginalBuilding, Building _theReferenceBuilding); and in case of errors

            //start calculation
            if (theFullCalc.RunTheFullCalculation(_theReferenceBuilding, true, true, false, versionToCheck, workingOnACopy) < 0) return null;

            // Runs only after both full calculations have succeeded, and is applied to each
            // building separately.
            theFullCalc.CleanUpUnusedFinalEnergyByEnergySources(pOriginalBuilding);
            theFullCalc.CleanUpUnusedFinalEnergyByEnergySources(_theReferenceBuilding);

            // Calculation of primary energy and total cost
            PrimaryEnergyCalculation(pOriginalBuilding, _theReferenceBuilding, pOriginalBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, workingOnACopy);

            return _theReferenceBuilding;
        }


        /// <summary>
        /// Fills the primary-energy values of the actual and reference buildings first, then the
        /// envelope results, so the second call can use the values the first one set.
        /// </summary>
        private void PrimaryEnergyCalculation(DIN18599Building pOriginalBuilding, DIN18599Building _theReferenceBuilding,
            string strEnergySourceIDForElectricalEnergy, bool workingOnACopy)
        {

            //fill in RefBuildingproperties for building has and has not pv in EnEVCalc
            theEnEVCalc.GetPrimaryEnergyExistAndRef_EnEV(pOriginalBuilding, _theReferenceBuilding, pOriginalBuilding.InputEnEV.bIsExistingBuilding, pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied);

            // WP/Waermeverluste/prim.Energie
            theEnEVCalc.CalculateEnvelopeResults(pOriginalBuilding, _theReferenceBuilding, workingOnACopy);
        }
        /// <summary>
        /// Passes the three flags through and always sets the last parameter to false.
        /// </summary>
        public ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW)
        {
            return theEnEVCalc.CreateMeanUValueLimits(pAbove19Degrees, pIsExistingBuilding, pWithOverrulingByKfW, false);
        }

        public EventHandling GetEventHandling()
        {
            if (theAdditionalInterfaces.theEvents != null)
                return theAdditionalInterfaces.theEvents;
            else
                return null;
        }
        public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            theAdditionalInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
        }
        public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            return theAdditionalInterfaces.theMethodParameters;
        }
        public DIN18599DataModel.DIN18599IO.IO GetIO()
        {
            return theAdditionalInterfaces.theIIO;
        }
        /// <summary>
        /// Builds the text from fixed lines and the running assembly's version number.
        /// </summary>
        public string GetKernelVersion()
        {
            return "evdania for DIN V 18599\r\nNorthwind Research Lab\r\nCopyright: 2006-2026\r\n" +
                "Version: " + GetType().Assembly.GetName().Version;
        }
        public void ExitEngine()
        {
        }
        public BeldeRen.AdditionalInterfaces GetAdditionalInterfaces()
        {
            return (theAdditionalInterfaces);
        }
        public object GetCalculatorsInterfaces()
        {
            return (theCalculatorsInterfaces);
        }
        public DIN18599Building NewBuilding()
        {
            return new DIN18599Building(theAdditionalInterfaces);
        }

        /// <summary>
        /// A null energy source gives 0. Without a building the source's total factor is returned;
        /// with a building the P1 calculator decides, using the factor type stored in the
        /// building's results.
        /// </summary>
        public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            if (pESrc == null) return (float)0;

            if (pBuilding == null)
                return pESrc.ff_p_total;
            else
                return (theCalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor));
        }
        /// <summary>
        /// Same pattern as the primary energy factor: null source gives 0, no building gives the
        /// source's own CO2 value, otherwise the P1 calculator.
        /// </summary>
        public float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            if (pESrc == null) return (float)0;

            if (pBuilding == null)
                return pESrc.fCO2;
            else
                return (theCalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc));
        }

        public DIN18599Building NewBuilding(string pID, string pName)
        {
            return new DIN18599Building(pID, pName, theAdditionalInterfaces);
        }

        /// <summary>
        /// Only attaches this kernel's shared interfaces to the building; Calculate calls it for
        /// the original and again for the clone so both use the same events, IO and method
        /// parameters.
        /// </summary>
        public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
        {
            pBuilding.AdditionalInterfaces = theAdditionalInterfaces;
        }

        /// <summary>
        /// A null building does nothing. A failure during distribution is reported as
        /// general_error_0001 and not rethrown, so the caller sees no exception.
        /// </summary>
        public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
        {
            if (pBuilding == null) return;
            try
            {
                theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (Exception ex)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
            }
        }
        public void SetLicence(string pLicenceString)
        {
        }
    }
}
