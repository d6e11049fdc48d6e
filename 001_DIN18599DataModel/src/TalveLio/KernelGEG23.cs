using System;
using System.IO;
using BeldeRen;
using DIN18599DataModel.EnEV;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.SimplifiedDistribution;
using DIN18599DataModel.P0GeneralModel;
using TalveLio.P9Calculator;
using DIN18599DataModel.DIN18599MethodParameters;
using TalveLio.P1CalculatorGEG20;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using SyraTia.P3Calculator2018;
using SyraTia.P58Calculator2018;
using DIN18599DataModel.P1Navigator;
using SyraTia.P7Calculator2018;
using TalveLio.P4CalculatorGEG20;

namespace TalveLio
{
    /// <summary>KernelGEG23 is the implementation of the kernel engine for GEG 2023 and BEG 2023 calculations</summary>
    [ComVisible(true)]
    [ClassInterface(ClassInterfaceType.AutoDual)]
    public class KernelGEG23 : KernelGEG20, IEvdaNiaGEG23, IBeldeRenBase
    {
        internal BuildingReferenceMutator theBuildingReferenceMutator;

        /// Constructor
        public KernelGEG23()
        {
          theAddInterfaces.theEvents = new EventHandling();

          theAddInterfaces.theIIO = new IO( theAddInterfaces );
          theAddInterfaces.theMethodParameters = new MethodParametersGEG20( theAddInterfaces );
          theAddInterfaces.theDistributionOfCEsFromBuildingToZone = new DistributeCEsFromBuildingToZone();

          //set the adequate data base
          DataTablesAndStructures theDataBase = null;
          using ( Stream m = new MemoryStream(SyraTia.Properties.Resources.Output) )
          {
            theDataBase = theAddInterfaces.theIIO.ReadObjectFromStream( m, true ) as DataTablesAndStructures;
          }
          // A missing database is reported but construction goes on with a null database object.
          if ( theDataBase == null) { theAddInterfaces.theEvents.TriggerError( 39, "DataBase_Error_0002", "Could not read database object. Please check.", true );}
          theAddInterfaces.theMethodParameters.SetDataBaseobject( theDataBase );
          
          //Create the respective calculator
          theCalculatorsInterfaces.CalculatorP1 = new P1CalculatorGEG20.P1CalcGEG20( theAddInterfaces, theCalculatorsInterfaces );
          theCalculatorsInterfaces.CalculatorP2 = new DIN18599P2CalculatorGEG20.P2CalcGEG20( theAddInterfaces, theCalculatorsInterfaces );
          theCalculatorsInterfaces.CalculatorP3 = new P3Calc2018( theAddInterfaces);
          theCalculatorsInterfaces.CalculatorP4 = new P4CalcGEG20(theAddInterfaces );
          theCalculatorsInterfaces.CalculatorP58 = new P58Calc2018( theAddInterfaces );
          theCalculatorsInterfaces.CalculatorP7 = new P7Calc2018(theAddInterfaces );
          // P9 is one shared instance, held both by the kernel and by the P58 calculator.
          theCalculatorsInterfaces.CalculatorP9 = theCalculatorsInterfaces.CalculatorP58.m_CalculatorP9 = new P9CalcGEG20( theAddInterfaces );

          base.myNavigator = new P1NavigatorCalulationControl( theAddInterfaces, theCalculatorsInterfaces );
          
          //Advises the method parameters
          theCalculatorP13370.AdviseMethodParameters(theAddInterfaces, theCalculatorsInterfaces);
          theUseOfRenewableEnergiesCalculator = new UseOfRenewableEnergies.UseOfRenewableEnergiesCalculator(this);
          theEnEVCalculators = new ReducedReferenceEnergyBalance(theAddInterfaces);
          theEnEVReferenceBuildingCalculator = new BuildingPreparationGEG20(theAddInterfaces);
          theBuildingReferenceMutator = new BuildingReferenceMutator(theCalculatorsInterfaces, theAddInterfaces);
          theInitIndependentCalculators = new ReferenceHeatGenerationSetup(theCalculatorsInterfaces, theAddInterfaces);
        }

        public DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForGEG23(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
          return CalculateForGEG23(pOriginalBuilding, false, "GEG23");
        }

        /// <summary>
        /// Renewables are only computed if the main calculation returned a building. Any exception
        /// in that step is swallowed and the reference building is still returned.
        /// </summary>
        public DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForGEG23AndUseOfRenewables(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
          DIN18599Building res = CalculateForGEG23(pOriginalBuilding);
          try
          {
            if ( res != null )
            {
              theUseOfRenewableEnergiesCalculator.CalculateUseOfRenewableEnergies(pOriginalBuilding);
            }
            return res;
          }
          catch
          {
            return res;
          }
        }

        public DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForBEG23(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
          // Same as CalculateForGEG23AndUseOfRenewables, but with funding programme overruling and
          // the BEG23 type label.
          DIN18599Building res = CalculateForGEG23(pOriginalBuilding, true, "BEG23");
          try
          {
            if ( res != null )
            {
              theUseOfRenewableEnergiesCalculator.CalculateUseOfRenewableEnergies(pOriginalBuilding);
            }
            return res;
          }
          catch
          {
            return res;
          }
        }

        /// <summary>
        /// Funding programme calculation without the renewables step.
        /// </summary>
        internal DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForBEG23WithoutUseOfRenewables(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding)
        {
          DIN18599Building res = CalculateForGEG23(pOriginalBuilding, true, "BEG23");
          return res;
        }


        /// <summary>
        /// Runs the check for the actual building first, then clones it into the reference
        /// building, reshapes it to reference values and computes it too. Returns the reference
        /// building, or null on any failure. On every failure after InitializeEnEVCalculation
        /// succeeds, RevertSettings is called on the original building so its settings are restored
        /// before returning.
        /// </summary>
        private DIN18599DataModel.P0GeneralModel.DIN18599Building CalculateForGEG23(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding, bool pWithOverrulingForKfW, string pVersionOfTypeOfCalulation)
        {
          //Checks the building parameters for null reference
          if (pOriginalBuilding == null)
          {
            if (theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001");
            }
            return null;
          }

          //UpdateDataBaseAndReferences
          UpdateDataBaseAndReferences(pOriginalBuilding);

          try
          {
            //Prepares the building parameters for the calculation
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);
            //Determine building auto, tightness, dhw = 0
            theCalculatorsInterfaces.CalculatorP1.DetermineAutomationClass(pOriginalBuilding);

            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

            //Generate HVAC Configuration
            pOriginalBuilding.GenerateZoneHVACConfig();

            //Checks all zone consistency
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);

            //Checks the consistency of the climatic zone etc. of P6
            theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);

            //Checks some general links
            theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);


          }
          catch (Exception generalException)
          {
            //check if the exception has already be processed
            if (!(generalException is DIN18599InternalException) && theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError( 42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n"
                                    + generalException.StackTrace);
            }
            return null;
          }
          try
          {
            theEnEVReferenceBuildingCalculator.DetermineServicesToConsider(pOriginalBuilding, pWithOverrulingForKfW);
          }
          catch (Exception generalException)
          {
            //check if the exception has already be processed
            if (!(generalException is DIN18599InternalException) && theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError( 42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n"
                                    + generalException.StackTrace);
            }
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles( pOriginalBuilding );
            return null;
          }
          //Performs the whole calculation process
          if ( myNavigator.RunTheFullCalculation( pOriginalBuilding, true, true, false, pVersionOfTypeOfCalulation, pWithOverrulingForKfW) < 0)
          {
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles( pOriginalBuilding );
            return null;
          }

          DIN18599Building newBuilding = null;
          if ( pOriginalBuilding.Settings.UseCopyConstructorForCloning )
          {
            newBuilding = pOriginalBuilding.CloneThis();
          }
          else
          {
            //Create a clone of the building for post processing and updates of references
            newBuilding = theAddInterfaces.theIIO.CloneBuilding( pOriginalBuilding );
          }
          if ( newBuilding == null )
          {
            if ( theAddInterfaces.theEvents != null ) { theAddInterfaces.theEvents.TriggerError ( 42, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten" ); }
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
            return null;
          }
          // The clone must point at this kernel's interfaces before method parameters are resolved
          // by ID.
          UpdateDataBaseAndReferences( newBuilding );

          //Update Method Parameters
          theAddInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet( newBuilding );
          // Marked as reference before any reference-specific step, so later calculators can tell
          // the two buildings apart.
          newBuilding.IsReferenceBuilding = true;
          try
          {
            // The reference building is modified from the original while the settings set by
            // InitializeEnEVCalculation are still in force.
            theEnEVReferenceBuildingCalculator.PrepareReferenceZones(pOriginalBuilding, newBuilding, pWithOverrulingForKfW);

            //Prepares the building parameters for the calculation
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding( newBuilding, 10);

            //set insulation, window and sun-shading levels to reference building specifications
            theEnEVReferenceBuildingCalculator.AdjustConditioningOfZones(newBuilding);

            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles( newBuilding );

            //Sets the NEN properties
            theEnEVReferenceBuildingCalculator.MarkExtensionZones(pOriginalBuilding, newBuilding);

            //Generate HVAC Configuration
            newBuilding.GenerateZoneHVACConfig();

            //Checks all zone consistency
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations( newBuilding );

            //Checks some general links
            theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit( newBuilding );

            //Sets the NEN properties
            theEnEVReferenceBuildingCalculator.MarkExtensionZones(pOriginalBuilding, newBuilding);

            //Sets the refrigeration properties
            theEnEVReferenceBuildingCalculator.PrepareReferenceBuilding(pOriginalBuilding, newBuilding, pWithOverrulingForKfW);

            //Determines the net energy for domestic hot water of the reference building
            theCalculatorsInterfaces.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding( newBuilding );


            //Collects the air conditioning information of the non-residential zones
            foreach (P0Zone aCurrentZone in newBuilding.Zones.Values)
            {
              if ( aCurrentZone.ResultsParameterZone.bIsNonResidentialZone )
              {
                theCalculatorsInterfaces.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones( newBuilding, aCurrentZone, aCurrentZone.ZoneVentilation.MechanicalVentilationForNonResZone,
                                                                                 aCurrentZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
              }
            }

            theMonthlyContributionsCalculator.Apply( newBuilding );


            //Sets the extra efficiency of the technical systems
            theInitIndependentCalculators.BeforeMainCalculaitionForReferenceBuilding(newBuilding, pOriginalBuilding);

            //ReSets reference to the referenced PV system
            theBuildingReferenceMutator.SetReferencePVSystem(newBuilding, pOriginalBuilding);

            //Checks the consistency of the climatic zone etc. of P6
            theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(newBuilding, true);
          }
          catch (Exception generalException)
          {
            //check if the exception has already be processed
            if (!(generalException is DIN18599InternalException) && theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError( 42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n"
                                    + generalException.StackTrace);
            }
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
            return null;
          }


          //Performs the whole calculation process for the reference building
          theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
          if ( myNavigator.RunTheFullCalculation( newBuilding, true, true, false, pVersionOfTypeOfCalulation, pWithOverrulingForKfW) < 0)
          {
            return null;
          }

          // Both buildings are cleaned before comparing primary energy, so energy sources without
          // use do not enter the comparison.
          myNavigator.CleanUpUnusedFinalEnergyByEnergySources( pOriginalBuilding );
          myNavigator.CleanUpUnusedFinalEnergyByEnergySources( newBuilding );

          //Obtains the final energy till here and sets it as E_P_ref value for the referenced energy source
          GetPrimaryEnergyExistAndRef_EnEV( pOriginalBuilding, newBuilding, pOriginalBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pWithOverrulingForKfW );

          //Adds the Ep for cooling as simplified approach if needed
          AddPrimaryEnergyForCoolingSimplified(pOriginalBuilding, newBuilding, pOriginalBuilding.InputEnEV.bIsExistingBuilding, pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied, pWithOverrulingForKfW );

          // The gas warning applies only to the funding programme path (BEG23).
          if (pWithOverrulingForKfW)
          {
            //gives a warning if some gas is used
            CheckWithGasWarning(pOriginalBuilding);
          }
          return newBuilding;
        }

        /// <summary>
        /// Raises one warning per gas or biogas source with positive final energy, so several such
        /// sources give several warnings. Setting bNoWarningForBEGwithGas suppresses all of them.
        /// </summary>
        private void CheckWithGasWarning(DIN18599Building pOriginalBuilding)
        {
          if ( pOriginalBuilding.InputEnEV.bNoWarningForBEGwithGas == true )
          {
            return;
          }
          foreach ( P1FinalEnergyValues aCurrentFinalEnergy in pOriginalBuilding.FinalEnergy.FinalEnergyByEnergySource.Values )
          {
            if ( aCurrentFinalEnergy.enCategoryOfEnergySource == P1Enums.CategoryEnergySource.Gas
                 ||
                 aCurrentFinalEnergy.enCategoryOfEnergySource == P1Enums.CategoryEnergySource.Biogas)
            {
              if ( aCurrentFinalEnergy.Q_f_in.fValue > 0f )
              {
                if ( theAddInterfaces.theEvents != null )
                {
                  theAddInterfaces.theEvents.TriggerWarning( 43, "EnEV_Warning_0009" );
                }
              }

            }
          }

        }

        /// <summary>
        /// Calculates only the actual building with the "GEG20" type and no overruling, then checks
        /// the envelope; no reference building is built. Returns false on any failure.
        /// </summary>
        public bool CalculateHeatTransferCoefficientForExtensionOfBuilding( DIN18599Building pOriginalBuilding, bool pWithOverrulingForKfW)
        {
          //Checks the building parameters for null reference
          if (pOriginalBuilding == null)
          {
            if (theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001");
            }
            return false;
          }

          //UpdateDataBaseAndReferences
          UpdateDataBaseAndReferences(pOriginalBuilding);


          try
          {
            //Prepares the building parameters for the calculation
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);

            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

            //Generate HVAC Configuration
            pOriginalBuilding.GenerateZoneHVACConfig();

            //Checks all zone consistency
            theCalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);

            //Checks the consistency of the climatic zone etc. of P6
            theCalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);

            //Checks some general links
            theCalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);


          }
          catch (Exception generalException)
          {
            //check if the exception has already be processed
            if (!(generalException is DIN18599InternalException) && theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError(42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n"
                                    + generalException.StackTrace);
            }
            return false;
          }
          try
          {
            theEnEVReferenceBuildingCalculator.DetermineServicesToConsider(pOriginalBuilding, pWithOverrulingForKfW);
          }
          catch (Exception generalException)
          {
            //check if the exception has already be processed
            if (!(generalException is DIN18599InternalException) && theAddInterfaces.theEvents != null)
            {
              theAddInterfaces.theEvents.TriggerError(42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n"
                                    + generalException.StackTrace);
            }
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
            return false;
          }
          //Performs the whole calculation process
          if (myNavigator.RunTheFullCalculation(pOriginalBuilding, true, true, false, "GEG20", false) < 0)
          {
            theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
            return false;
          }


          theEnEVCalculators.CalculateValuesFor19Paragraph14Und15ForExtensionKfWHouses(pOriginalBuilding);
          theEnEVReferenceBuildingCalculator.RestoreOriginalUserProfiles(pOriginalBuilding);
          return true;
        }

        private void GetPrimaryEnergyExistAndRef_EnEV(DIN18599Building pOriginalBuilding, DIN18599Building pRefBuilding, string pStrIDOfEnergySourceForElectricity, bool pWithOverrulingForKfW)
        {
          theEnEVCalculators.GetPrimaryEnergyExistAndRef_EnEV( pOriginalBuilding, pRefBuilding, pOriginalBuilding.InputEnEV.bIsExistingBuilding, pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied, pStrIDOfEnergySourceForElectricity, pWithOverrulingForKfW );
          theEnEVCalculators.CalculateValuesFor19Paragraph14And15KfWHouses( pOriginalBuilding, pRefBuilding, pWithOverrulingForKfW);
        }

        public ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW)
        {
          return theEnEVCalculators.GetMeanUValueLimits(pAbove19Degrees, pIsExistingBuilding, pWithOverrulingByKfW, false);
        }

        public EventHandling GetEventHandling()
        {
          if (theAddInterfaces.theEvents != null)
            return theAddInterfaces.theEvents;
          else
            return null;
        }
        /// <summary>Allows to replace the internal event handling</summary>
        /// <param name="pEventHandling">the new event handling (this also enables to active/deactive the internal EventHandling</param>
        public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
        {
          // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
          // passes it each warning and error. Null switches event reporting off.
          theAddInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
        }
        /// <summary> Is used to select the mehtod parameters.</summary>
        /// <returns> The mehtod parameters.</returns>
        public MethodParameters GetMethodParameters()
        {
          return theAddInterfaces.theMethodParameters;
        }
        /// <summary> Enables file io for GUI determined formats.</summary>
        /// <returns> The io engine for the kernel.</returns>
        public IO GetIO()
        {
          return theAddInterfaces.theIIO;
        }
        /// <summary> Version information of the kernel</summary>
        /// <returns>The version information of the kernel</returns>
        public string GetKernelVersion()
        {
          // Builds the version string from the running assembly's version.
          string aVersionString =  "evdania for DIN V 18599\r\n"
                                 + "Contoso Energy Software\r\n"
                                 + "Copyright: 2006\r\n"
                                 + "Version: " + GetType().Assembly.GetName().Version;
          return aVersionString;
        }
        /// <summary> Performs clean-up of the basic EU before activities are terminated.</summary>
        public void ExitEngine()
        {
          //nothing to do
        }

        public AdditionalInterfaces GetAdditionalInterfaces()
        {
          return theAddInterfaces;
        }

        /// <summary> Extends the connectivity to 3rd party components like building model.</summary>
        public object GetCalculatorsInterfaces()
        {
          return theCalculatorsInterfaces;
        }

        /// <summary>
        /// Attaches this kernel's interfaces only if the building has none; existing ones are kept.
        /// The building must not be null.
        /// </summary>
        public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
        {
          if ( pBuilding.AdditionalInterfaces == null )
          {
            pBuilding.AdditionalInterfaces = theAddInterfaces;
          }

          return theCalculatorP13370.CalculateHeatTransferToGroundDIN13370( pBuilding, true ); 
        }
        /// <summary>Creates a new building object with a valid parameter structure</summary>
        /// <returns>See description</returns>
        public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding()
        {
          return new DIN18599DataModel.P0GeneralModel.DIN18599Building(theAddInterfaces);
        }
        /// <summary>Yields the primary energy factor of a specific energy source</summary>
        /// <param name="pBuilding">A reference to the building containing the EnEV specific parameters (uses the normative values if not set)</param>
        /// <param name="pESrc">A reference to the energy source of intrest</param>
        /// <returns>The primary energy factor of #pESrc</returns>
        public float GetPrimaryEnergyFactor(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
        {
          // With no energy source the factor is 0. With no building the source's own non-renewable
          // factor is used, ignoring the building's chosen factor type.
          if (pESrc == null) { return 0.0f; } //in case the user failed to check the referenced energy source
          if (pBuilding == null) { return pESrc.ff_p_notRenewable; }
          return theCalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor);
        }
        /// <summary>Yields the CO2 factor of a specific energy source</summary>
        /// <param name="pBuilding">A reference to the building containing the EnEV specific parameters (uses the normative values if not set)</param>
        /// <param name="pESrc">A reference to the energy source of intrest</param>
        /// <returns>The CO2 factor of #pESrc</returns>
        public float GetCO2EmissionFactor(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
        {
          // With no energy source 0 is returned. With no building the source's own CO2 value is
          // used.
          if (pESrc == null) { return 0.0f;}
          if (pBuilding == null) { return pESrc.fCO2; }
          return theCalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
        }
        /// <summary>Creates a new building object with a valid parameter structure</summary>
        /// <returns>See description</returns>
        public DIN18599DataModel.P0GeneralModel.DIN18599Building NewBuilding(string pID, string pName)
        {
          return new DIN18599DataModel.P0GeneralModel.DIN18599Building(pID, pName, theAddInterfaces);
        }
        /// <summary>Sets the additional interfaces of the building to allow for access on its child elements</summary>
        /// <param name="pBuilding">The building for which the references should be updated</param>
        public void UpdateDataBaseAndReferences(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
          pBuilding.AdditionalInterfaces = theAddInterfaces;
        }

        /// <summary>
        /// Errors are reported, not rethrown. A null building does nothing.
        /// </summary>
        public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
        {
          if (pBuilding == null) { return; }
          try
          {
            theAddInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
          }
          catch ( Exception generalException )
          {
            if ( theAddInterfaces.theEvents != null )
            {
              theAddInterfaces.theEvents.TriggerError( 42, "general_error_0001", generalException.Source + ": " + generalException.Message + "\r\n" + generalException.StackTrace );
            }
          }
        }

        public void SetLicence(string pLicenceString)
        {
        }

    }

}
