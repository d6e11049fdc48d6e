using System;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;
using SyraTia;
using System.Linq;
using System.Diagnostics.Eventing.Reader;

namespace TalveLio
{
    /// <summary>
    /// COM-visible kernel for the GEG 2024 method. It rebuilds the whole calculator set in its own
    /// constructor, so every calculator used here is a GEG24/GEG20 variant rather than one
    /// inherited from the base kernel.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class KernelGEG24: KernelGEG20, IEvdaNiaGEG24, IBeldeRenBase
    {
        /// <summary>
        /// Used only on the reference building, to point its PV system at the base building's one.
        /// </summary>
        internal BuildingReferenceMutator thePVImporterGEG24;

        /// <summary>
        /// initializing constructor
        /// </summary>
        public KernelGEG24()
        {
            //
            // Create main object instances
            //
            
            
            theAdditionalInterfaces.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
           
            // The IO object is created before the database is read because the embedded database
            // is deserialised through it.
            theAdditionalInterfaces.theIIO = new IO(theAdditionalInterfaces);

            // Method parameters must exist before SetDataBaseobject further down is called on
            // them.
            theAdditionalInterfaces.theMethodParameters = new MethodParametersGEG20(theAdditionalInterfaces);
            
            theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();
            //
            // read the database into an internal structure
            //
            DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures theDataBase = null;

            {
 
                    // The database ships as an embedded resource, so no file access is needed at
                    // construction time.
                    System.IO.Stream s = new System.IO.MemoryStream(SyraTia.Properties.Resources.db_obj_GEG2023);
                    // The "as" cast yields null for a stream that does not hold a
                    // DataTablesAndStructures object, which the null check below then reports.
                    theDataBase = theAdditionalInterfaces.theIIO.ReadObjectFromStream(s, true) as DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures;
                    // Dispose is skipped if ReadObjectFromStream throws; a MemoryStream holds no
                    // unmanaged resource, so nothing leaks beyond memory the GC reclaims.
                    s.Dispose();

            }

            // A failed read raises an error event but does not stop construction;
            // SetDataBaseobject still receives null afterwards.
            if (theDataBase == null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(39, "DataBase_Error_0002", "Could not read database object. Please check.", true);
            }

            // Called even with a null database, so later calculations depend on how the method
            // parameters cope with that.
            theAdditionalInterfaces.theMethodParameters.SetDataBaseobject(theDataBase);

            //
            // create the calculators
            //
            
            theCalculators.CalculatorP1 = new P1CalculatorGEG20.P1CalcGEG20(theAdditionalInterfaces, theCalculators);
            // P2 receives theCalculators as well as the interfaces, like P1, while the other
            // calculators get only the interfaces.
            theCalculators.CalculatorP2 = new DIN18599P2CalculatorGEG20.P2CalcGEG20(theAdditionalInterfaces, theCalculators);
            theCalculators.CalculatorP3 = new SyraTia.P3Calculator2018.P3Calc2018(theAdditionalInterfaces);
            theCalculators.CalculatorP4 = new P4CalculatorGEG20.P4CalcGEG20(theAdditionalInterfaces);
            theCalculators.CalculatorP58 = new SyraTia.P58Calculator2018.P58Calc2018(theAdditionalInterfaces);
            theCalculators.CalculatorP7 = new SyraTia.P7Calculator2018.P7Calc2018(theAdditionalInterfaces);
            // One P9 instance is shared by the calculator set and by the P58 calculator, so both
            // work on the same object.
            theCalculators.CalculatorP9 = theCalculators.CalculatorP58.m_CalculatorP9 = new P9Calculator.P9CalcGEG20(theAdditionalInterfaces);


            // Created only after all calculators are assigned, because it receives theCalculators.
            this.theP1NavigatorCalulationControl = new P1NavigatorCalulationControl(theAdditionalInterfaces, theCalculators);

            // Must follow calculator creation, since the method parameters are advised with the
            // finished calculator set.
            theMethodParametersInterface.AdviseMethodParameters(theAdditionalInterfaces, theCalculators);

            // The renewable-energy calculator takes the kernel itself and is invoked after
            // Calculate by the public entry points.
            theResultsMisc3Calculator_Sham = new UseOfRenewableEnergies.UseOfRenewableEnergiesCalculationEnEVGEG20(this);
            // GEG24 certificate output; GetMaxMeanU and the primary-energy results are read
            // through it.
            OutputProvider = new ReducedReferenceEnergyBalance(theAdditionalInterfaces);
            theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20 = new BuildingPreparationGEG20(theAdditionalInterfaces);

            // This constructor creates the GEG24 PV importer.
            thePVImporterGEG24 = new BuildingReferenceMutator(theCalculators, theAdditionalInterfaces);

            // Used on the reference building before its full calculation.
            thePVCalculatorGEG24 = new ReferenceHeatGenerationSetup(theCalculators, theAdditionalInterfaces);
        }

        /// <summary>
        /// Calculates the base and reference building according to the Gebaeudeenergiegesetz  (GEG) of 2024
        /// </summary>
        /// <param name="pOriginalBuilding">the base building instance</param>
        /// <returns>the reference building instance</returns>
        public DIN18599Building CalculateForGEG24(DIN18599Building pOriginalBuilding)
        {
            // Runs without KfW/simulation overruling, under the navigator name "GEG24".
            DIN18599Building referenceBuilding = Calculate(pOriginalBuilding, false, "GEG24");

            // A failure in the renewable-energy step is swallowed without an error event; the
            // reference building is returned anyway.
            try
            {
                // Renewable energies are computed only when Calculate succeeded. They are computed
                // for the base building, not the reference.
                if (referenceBuilding != null)
                {
                    theResultsMisc3Calculator_Sham.CalculateUseOfRenewableEnergies(pOriginalBuilding);
                }
            }
            catch
            {
                // Returns the same value as the normal path, so callers cannot tell that the
                // renewable-energy step failed.
                return referenceBuilding;
            }

            return referenceBuilding;
        }


        /// <summary>
        /// Same as CalculateForGEG24, but with overruleSims set to true under the navigator name
        /// "TFAQ5_0". This also enables the gas warning at the end of Calculate.
        /// </summary>
        public DIN18599Building CalculateForTFAQ5_0(DIN18599Building pOriginalBuilding)
        {
            // overruleSims is true here, which flows into the envelope, full-calculation and
            // primary-energy steps.
            DIN18599Building referenceBuilding = Calculate(pOriginalBuilding, true, "TFAQ5_0");

            try
            {
                if (referenceBuilding != null)
                {
                    theResultsMisc3Calculator_Sham.CalculateUseOfRenewableEnergies(pOriginalBuilding);
                }
            }
            catch
            {
                // Renewable-energy failures are swallowed here too.
                return referenceBuilding;
            }

            return referenceBuilding;
        }

        /// <summary>
        /// Calculates the demand and supply for a building - both base and reference
        /// </summary>
        /// <param name="pOriginalBuilding"></param>
        /// <returns></returns>
        private DIN18599Building Calculate(DIN18599Building pOriginalBuilding, bool overruleSims, string pNavigatorName)
        {
            // A null building gives an error event when a handler exists, and null as the result.
            if (pOriginalBuilding == null)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(21, "P1_Navigator_Error_0001");
                }
                return null;
            }

            // Binds the building to this kernel's interfaces before any calculator touches it.
            UpdateDataBaseAndReferences(pOriginalBuilding);


            try
            {
                //
                // Prepare the base building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);

                //
                // Determine the correct automation classes for all zones in this building. This takes lighting control etc into account so has to be seperated by zone domains
                //
                theCalculators.CalculatorP1.DetermineAutomationClass(pOriginalBuilding);

                //
                // Prepare all zones within the base building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

                //
                // Generate zonal hvac configuration
                //
                pOriginalBuilding.GenerateZoneHVACConfig();

                //
                // do the consistency checks
                //
                theCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);

                //
                // check for P6 interior lighting plausibility
                //
                theCalculators.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);

                //
                // check consistency with P3 stuff
                //
                theCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);

            }
            catch (System.Exception ex)
            {
                // Internal exceptions are treated as already reported. Only foreign exceptions are
                // turned into a general error, with source, message and stack trace.
                if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }

                // Preparation failures leave nothing to reset, because the envelope calculation
                // has not yet run.
                return null;
            }

            try
            {
                // This modifies the base building for the heat-transfer calculation. Every failure
                // path after it must call ResetBuildingForHTHeatTransferCoefficientCalculation.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.DetermineServicesToConsider(pOriginalBuilding, overruleSims);
            }
            catch (System.Exception ex)
            {
                if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }
                // Undoes the envelope changes on the base building before returning.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            //
            // Calculate the results for P1 - P9
            //
            if (theP1NavigatorCalulationControl.RunTheFullCalculation(pOriginalBuilding, true, true, false, pNavigatorName, overruleSims) < 0)
            {
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            //
            // Create and calculate the reference building
            //
            DIN18599Building referenceBuilding = null;
            // The building's settings choose between its copy constructor and the IO clone. LCA
            // always uses CloneThis.
            if (pOriginalBuilding.Settings.UseCopyConstructorForCloning)
            {
                referenceBuilding = pOriginalBuilding.CloneThis();
            }
            else
            {
                referenceBuilding = theAdditionalInterfaces.theIIO.CloneBuilding(pOriginalBuilding);
            }
            
            // Both cloning routes may yield null, which is reported as a general error with a
            // German message.
            if (referenceBuilding == null)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten");
                }
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);

                return null;
            }

            //
            // update after the clone
            //
            UpdateDataBaseAndReferences(referenceBuilding);

            //
            // Get the method parameters objekt for ref building, if not given copy the objekt from base building
            //
            theAdditionalInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(referenceBuilding);

            // Flag set before the envelope and preparation steps, so those steps can act on the
            // reference variant.
            referenceBuilding.IsReferenceBuilding = true;

            //
            // Is a building that can be used as reference building, so modify the construction elements according to the method
            // Independent of the input the ref building has natural ventilation later in the calculation we use that information
            //
            try
            {
                // Derives the reference envelope from the base building. It has to run before the
                // reference building is prepared.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.PrepareReferenceZones(pOriginalBuilding, referenceBuilding, overruleSims);

                //
                // Prepare the reference building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(referenceBuilding, 10);

                // Runs after PrepareCalculationBuilding on the reference. The zone HVAC
                // configuration is generated from its result.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.AdjustConditioningOfZones(referenceBuilding);

                //
                // Generate zonal hvac configuration
                //
                referenceBuilding.GenerateZoneHVACConfig();

                //
                // Prepare all zones within the reference building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(referenceBuilding);

                // Heat capacity is computed both before and after the consistency checks. Keep the
                // second call at line 307 so the checked state is the one used.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.MarkExtensionZones(pOriginalBuilding, referenceBuilding);

                //
                // do the consistency checks
                //
                theCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(referenceBuilding);

                //
                // check consistency with P3 stuff
                //
                theCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(referenceBuilding);

                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.MarkExtensionZones(pOriginalBuilding, referenceBuilding);

                // Extension heat transfer for the reference uses the base building's values. This
                // is why the base is reset only after this block.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.PrepareReferenceBuilding(pOriginalBuilding, referenceBuilding, overruleSims);

                //
                // Back calculate the net energy demand for DHW
                //
                theCalculators.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding(referenceBuilding);

                // Only non-residential zones feed nominal air flows into the plant units.
                foreach (P0Zone aZone in referenceBuilding.Zones.Values)
                {
                    if (aZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // collect the nominal air flow rates for non res zones and add the to plant units, so they might be added to the FT plant units
                        theCalculators.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(referenceBuilding, aZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
                    }
                }

                //
                // Perform some rekalculations on input after clone, e.g. mech cooling, humidifiation
                //
                theReferenceBuildingCreatorGEG20.Apply(referenceBuilding);

                //
                // add PV considerations to refbuilding
                //
                thePVCalculatorGEG24.BeforeMainCalculaitionForReferenceBuilding(referenceBuilding, pOriginalBuilding);

                //
                // Set the pointer of reference PV system to original building (base building)
                //
                thePVImporterGEG24.SetReferencePVSystem(referenceBuilding, pOriginalBuilding);

                //
                // check for P6 interior lighting plausibility
                //
                theCalculators.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(referenceBuilding, true);
            }
            catch (System.Exception ex)
            {
                // Any failure in building the reference resets the base building. The half-built
                // reference is discarded.
                if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }
                // The reference is dropped on failure, so only the base needs resetting.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            // The base building is reset once the reference is derived. The reference calculation
            // therefore does not see the temporary envelope state.
            theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);

            //
            // Repeat calculation for reference building and PV
            //
            if (theP1NavigatorCalulationControl.RunTheFullCalculation(referenceBuilding, true,true,false,pNavigatorName,overruleSims) < 0)
            {
                // A failed reference calculation yields null even though the base building is
                // fully calculated.
                return null;
            }

            //
            // Some last conditional adjustments due to approximation
            //
            theP1NavigatorCalulationControl.CleanUpUnusedFinalEnergyByEnergySources(pOriginalBuilding);
            // Both buildings are cleaned only after both full calculations have run.
            theP1NavigatorCalulationControl.CleanUpUnusedFinalEnergyByEnergySources(referenceBuilding);

            //
            // Get primary energy for existing buildings and / or include Q_c into Q_p
            //
            GetPrimaryEnergyExistAndRef_EnEV(pOriginalBuilding, referenceBuilding, pOriginalBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, overruleSims);
    
            // Uses the base building's existing-building and simplified-NR flags for both
            // buildings.
            AddPrimaryEnergyForCoolingSimplified(pOriginalBuilding, referenceBuilding, pOriginalBuilding.InputEnEV.bIsExistingBuilding, pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied, overruleSims);
            
            // The gas warning is given only in overrule mode, that is, through the TFAQ5_0 entry
            // point.
            if (overruleSims)
            {
                WarningForGasUsageInKfW(pOriginalBuilding);
            }

            //
            // Done
            //
            return referenceBuilding;
        }

        /// <summary>
        /// Warns once for every gas or biogas energy source with positive final energy. Several
        /// such sources raise several warnings.
        /// </summary>
        private void WarningForGasUsageInKfW(DIN18599Building pOriginalBuilding)
        {
            // The building input can suppress the warning entirely.
            if (pOriginalBuilding.InputEnEV.bNoWarningForBEGwithGas)
            {
                return;
            }

            foreach(P1FinalEnergyValues aESSum in pOriginalBuilding.FinalEnergy.FinalEnergyByEnergySource.Values)
            {
                if (aESSum.enCategoryOfEnergySource == P1Enums.CategoryEnergySource.Gas ||
                    aESSum.enCategoryOfEnergySource == P1Enums.CategoryEnergySource.Biogas)
                {
                    // Sources with zero or negative Q_f_in raise no warning.
                    if (aESSum.Q_f_in.fValue > 0)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(43, "EnEV_Warning_0009");
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Runs only the base-building part of Calculate, without automation-class determination or
        /// a reference building, and then transfers the max/mean U values. Returns false on any
        /// failure.
        /// </summary>
        public bool CalculateHeatTransferCoefficientForExtensionOfBuilding(DIN18599Building pOriginalBuilding, bool pWithOverrulingForKfW)
        {
            if (pOriginalBuilding == null)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(21, "P1_Navigator_Error_0001");
                }
                return false;
            }

            // This path always runs the full calculation as "GEG20" without overruling, whatever
            // the pWithOverrulingForKfW argument.
            UpdateDataBaseAndReferences(pOriginalBuilding);

            try
            {
                //
                // Prepare the base building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);

                //
                // Prepare all zones within the base building 
                //
                theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

                //
                // Generate zonal hvac configuration
                //
                pOriginalBuilding.GenerateZoneHVACConfig();

                //
                // do the consistency checks
                //
                theCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);

                //
                // check for P6 interior lighting plausibility
                //
                theCalculators.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);

                //
                // check consistency with P3 stuff
                //
                theCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);

            }
            catch (System.Exception ex)
            {
                if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }

                return false;
            }

            try
            {
                // Every failure after this call must reset the base building's envelope state.
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.DetermineServicesToConsider(pOriginalBuilding, pWithOverrulingForKfW);
                
            }
            catch (System.Exception ex)
            {
                if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                    }
                }
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
                return false;
            }


            //
            // Calculate the results for P1 - P9
            //
            if (theP1NavigatorCalulationControl.RunTheFullCalculation(pOriginalBuilding, true, true, false, "GEG20", false) < 0)
            {
                theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
                return false;
            }

            // Transfer
            OutputProvider.CalculateValuesFor19Paragraph14Und15ForExtensionKfWHouses(pOriginalBuilding);

            theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
            return true;
        }

        #region private methods
        /// <summary>
        /// Passes the base building's flags for both buildings, then adds the HTC results.
        /// </summary>
        private void GetPrimaryEnergyExistAndRef_EnEV(DIN18599Building pExistBuilding, DIN18599Building pRefBuilding, string pEnergySourceIDForElectricalEnergy, bool overruleSimsGEG2020)
        {
            OutputProvider.GetPrimaryEnergyExistAndRef_EnEV(pExistBuilding, pRefBuilding, pExistBuilding.InputEnEV.bIsExistingBuilding, pExistBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied, pEnergySourceIDForElectricalEnergy, overruleSimsGEG2020);
            OutputProvider.CalculateValuesFor19Paragraph14And15KfWHouses(pExistBuilding, pRefBuilding, overruleSimsGEG2020);
        }



        #endregion private methods

        #region ICCInterfaceForGEG20
        public ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW)
        {
            // The fourth argument is always false for callers of this interface.
            return OutputProvider.GetMeanUValueLimits(pAbove19Degrees, pIsExistingBuilding, pWithOverrulingByKfW, false);
        }
        #endregion ICCInterfaceForGEG20

        #region IEvdaNiaCommon

        /// <summary>
        /// Returns the inbuilt event handling interface to be able to add other event handlers to the kernel
        /// </summary>
        /// <returns></returns>
        public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
        {
            if (theAdditionalInterfaces.theEvents != null)
            {
                // A replaced handler that is not an EventHandling makes this return null.
                return theAdditionalInterfaces.theEvents as DIN18599DataModel.DIN18599EventHandling.EventHandling;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Replaces the inbuilt event handling object with the given
        /// </summary>
        /// <param name="pEventHandling"></param>
        public void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error. Null switches event reporting off.
            theAdditionalInterfaces.theEvents = DIN18599DataModel.DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
        }

        /// <summary>
        /// Returns all method parameters according to DIN V 18599
        /// Before any modification to the method parameters, the method parameters have to be copied! otherwise all referencing buildings within the package would also change
        /// </summary>
        /// <returns></returns>
        public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            // This is the shared instance. Callers must copy it before changing it, or every
            // building using it changes too.
            return theAdditionalInterfaces.theMethodParameters;
        }

        /// <summary>
        /// Returns the io object pointer
        /// </summary>
        /// <returns></returns>
        public IO GetIO()
        {
            return theAdditionalInterfaces.theIIO;
        }

        /// <summary>
        /// Returns the kernel version as string
        /// </summary>
        /// <returns></returns>
        public string GetKernelVersion()
        {
            return "evdania for DIN V 18599\r\nBravavex Institut für Bauphysik\r\nCopyright: 2006\r\n" +
                "Version: " + this.GetType().Assembly.GetName().Version?.ToString();
        }

        /// <summary>
        /// Performs any cleanup the calculation kernel might need
        /// </summary>
        public void ExitEngine()
        {
        }

        /// <summary>
        /// Return to an internal structure that contains collected pointers to all calculators and so forth. This interface should be distributed in branched classes or modules.
        /// </summary>
        /// <returns></returns>
        public AdditionalInterfaces GetAdditionalInterfaces()
        {
            return theAdditionalInterfaces;
        }

        /// <summary>
        /// Return to an internal structure that contains collected pointers to all calculators and so forth. This interface should be distributed in branched classes or modules.
        /// </summary>
        /// <returns></returns>
        public object GetCalculatorsInterfaces()
        {
            // Returned as object, so COM clients get no typed access to the calculators.
            return theCalculators;
        }

        /// <summary>
        /// Calculates the heat transfer of so far not calculated ground contact constructional elements.
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <returns></returns>
        public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
        {
            // Binds only unbound buildings. An existing binding to another kernel is kept here,
            // unlike in UpdateDataBaseAndReferences.
            if (pBuilding.AdditionalInterfaces == null)
            {
                pBuilding.AdditionalInterfaces = theAdditionalInterfaces;
            }
            return theMethodParametersInterface.CalculateHeatTransferToGroundDIN13370(pBuilding, true);
        }

        /// <summary>
        /// Create a new and empty building model and return its object
        /// </summary>
        /// <returns></returns>
        public DIN18599Building NewBuilding()
        {
            DIN18599Building aEmptyBuilding = new DIN18599Building(theAdditionalInterfaces);
            return aEmptyBuilding;
        }

        /// <summary>
        /// Get the current primary energy factor for EnEV
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pESrc"></param>
        /// <returns></returns>
        public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            // A null source gives 0; a null building falls back to the source's non-renewable
            // factor, without building-specific adjustment.
            if (pESrc == null)
            {
                return 0.0f;
            }
            else
            {
                if (pBuilding == null)
                {
                    return pESrc.ff_p_notRenewable;
                }
                else
                {
                    return theCalculators.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor);
                }
            }
        }


        /// <summary>
        /// Get the current CO2 emission factor for EnEV
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pESrc"></param>
        /// <returns></returns>
        public float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            // Same fallbacks as GetPrimaryEnergyFactor, using the source's stored fCO2.
            if (pESrc == null)
            {
                return 0.0f;
            }
            else
            {
                if (pBuilding == null)
                {
                    return pESrc.fCO2;
                }
                else
                {
                    return theCalculators.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
                }
            }
        }

        /// <summary>
        /// Create a new and empty building model especially for methods, where certain parts of the new building are fixed and cannot be adjusted by the enduser
        /// </summary>
        /// <param name="pID">The id of the building</param>
        /// <param name="pName">The optional name of the building</param>
        /// <returns></returns>
        public DIN18599Building NewBuilding(string pID, string pName)
        {
            DIN18599Building aEmptyBuilding = new DIN18599Building(pID, pName, theAdditionalInterfaces);
            return aEmptyBuilding;
        }

        /// <summary>
        /// This function should be called whenever a new or modified building object is submitted to the iterface. 
        /// It updates all references within the method parameter database and the calculated and inputted values for master data and calculation settings this building object
        /// </summary>
        /// <param name="pBuilding"></param>
        public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
        {
            // Overwrites any earlier binding, which is why the clone is rebound after creation.
            pBuilding.AdditionalInterfaces = theAdditionalInterfaces;
        }


        /// <summary>
        /// Distributes constructional elements inside one main domain
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="AddElementsToFirstLightingDomain"></param>
        public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
        {
            if (pBuilding == null)
            {
                return;
            }

            // Distribution failures are reported as events, never rethrown. The building may be
            // left partly distributed.
            try
            {
                theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (System.Exception ex)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
                }
            }
        }

        public void SetLicence(string pLicenceString)
        {
        }
        #endregion IEvdaNiaCommon 
    }
}
