/*
 * A COM-visible calculation kernel that builds one shared set of interfaces and calculators in its
 * constructor, loads the embedded database into the method parameters, and then calculates
 * buildings through them. The central path, CalculateInternally, first prepares, checks and fully
 * calculates the caller's building in place. It then clones that building into a reference
 * building, reshapes the clone through the preparation, consistency and setup objects, and
 * calculates the clone as well. Finally it derives the primary energy and limit values that
 * compare the two buildings. Every building handled here is first bound to the kernel's
 * m_AdditionalInterfaces, and every calculator shares that object and m_CalculatorsInterfaces.
 * Failures are reported through theEvents, and the public methods then return null or false
 * instead of throwing.
 */
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P0GeneralModel;
using TalveLio.P1CalculatorGEG20;
using TalveLio.P9Calculator;
using BeldeRen;
using SyraTia.P3Calculator2018;
using SyraTia.P58Calculator2018;
using SyraTia.P7Calculator2018;
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace TalveLio
{
    /// <summary>
    /// AutoDual makes COM generate a dual class interface from the public members, so changing
    /// their signatures or order changes what COM clients bind to.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]
    public class KernelGEG20 : IGalriMex, IBeldeRenBase
    {
        /// <summary>
        /// Chooses the services to consider, prepares the reference zones and building, and
        /// restores the original user profiles after a calculation.
        /// </summary>
        internal BuildingPreparationGEG20 m_ElementDistribution;

        /// <summary>
        /// Runs the last setup step on the reference building, just before its consistency check
        /// and full calculation.
        /// </summary>
        internal ReferenceHeatGenerationSetup m_ZoneCalculation;

        /// <summary>
        /// Supplies the primary energy comparison, the cooling additions, the extension values and
        /// the mean U-value limits.
        /// </summary>
        internal ResultsCalculatorGEG20 m_EnergeticCalculation;

        /// <summary>
        /// Built from the kernel itself rather than from the interface sets, and used only after a
        /// successful BEG21 or GEG20 calculation.
        /// </summary>
        internal UseOfRenewableEnergies.UseOfRenewableEnergiesGeneral m_RenewableEnergies;

        /// <summary>
        /// Applied to the reference building after the air-conditioning information has been
        /// collected from its zones.
        /// </summary>
        internal ReferenceCoolingSystemSetup m_ReferenceAdjustment = new ReferenceCoolingSystemSetup();

        //!< Klasse für den allgemeinen Navigator
        internal  P1NavigatorCalulationControl m_CalculationControl = new  P1NavigatorCalulationControl();

        //!< Klsse für zusätzliche Interfaces
        internal  AdditionalInterfaces m_AdditionalInterfaces = new  AdditionalInterfaces();

        //!< Klasse für Teilberechnungen
        internal  CalculatorsInterfaces m_CalculatorsInterfaces = new  CalculatorsInterfaces();

        /// <summary>
        /// Bound to both interface sets in the constructor and used for the ground heat transfer
        /// calculation.
        /// </summary>
        internal DIN13370ForEvdaNia.DIN13370ForKernel m_Calculator13370 = new DIN13370ForEvdaNia.DIN13370ForKernel();

        // The derived kernels (KernelGEG23, KernelGEG24, KernelLCA) reach the members above under these names.
        internal AdditionalInterfaces theAddInterfaces { get { return m_AdditionalInterfaces; } set { m_AdditionalInterfaces = value; } }
        /// <summary>
        /// Each pair of properties reads and writes one field, so an assignment through either name
        /// changes what both names return.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces { get { return m_AdditionalInterfaces; } set { m_AdditionalInterfaces = value; } }
        internal CalculatorsInterfaces theCalculatorsInterfaces { get { return m_CalculatorsInterfaces; } set { m_CalculatorsInterfaces = value; } }
        internal CalculatorsInterfaces theCalculators { get { return m_CalculatorsInterfaces; } set { m_CalculatorsInterfaces = value; } }
        internal P1NavigatorCalulationControl myNavigator { get { return m_CalculationControl; } set { m_CalculationControl = value; } }
        internal P1NavigatorCalulationControl theP1NavigatorCalulationControl { get { return m_CalculationControl; } set { m_CalculationControl = value; } }
        internal DIN13370ForEvdaNia.DIN13370ForKernel theCalculatorP13370 { get { return m_Calculator13370; } set { m_Calculator13370 = value; } }
        internal DIN13370ForEvdaNia.DIN13370ForKernel theMethodParametersInterface { get { return m_Calculator13370; } set { m_Calculator13370 = value; } }
        internal UseOfRenewableEnergies.UseOfRenewableEnergiesGeneral theUseOfRenewableEnergiesCalculator { get { return m_RenewableEnergies; } set { m_RenewableEnergies = value; } }
        internal UseOfRenewableEnergies.UseOfRenewableEnergiesGeneral theResultsMisc3Calculator_Sham { get { return m_RenewableEnergies; } set { m_RenewableEnergies = value; } }
        internal ResultsCalculatorGEG20 theEnEVCalculators { get { return m_EnergeticCalculation; } set { m_EnergeticCalculation = value; } }
        internal ResultsCalculatorGEG20 OutputProvider { get { return m_EnergeticCalculation; } set { m_EnergeticCalculation = value; } }
        internal BuildingPreparationGEG20 theEnEVReferenceBuildingCalculator { get { return m_ElementDistribution; } set { m_ElementDistribution = value; } }
        internal BuildingPreparationGEG20 theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20 { get { return m_ElementDistribution; } set { m_ElementDistribution = value; } }
        internal ReferenceHeatGenerationSetup theInitIndependentCalculators { get { return m_ZoneCalculation; } set { m_ZoneCalculation = value; } }
        internal ReferenceHeatGenerationSetup thePVCalculatorGEG24 { get { return m_ZoneCalculation; } set { m_ZoneCalculation = value; } }
        internal ReferenceCoolingSystemSetup theMonthlyContributionsCalculator { get { return m_ReferenceAdjustment; } set { m_ReferenceAdjustment = value; } }
        internal ReferenceCoolingSystemSetup theReferenceBuildingCreatorGEG20 { get { return m_ReferenceAdjustment; } set { m_ReferenceAdjustment = value; } }

        /// <summary>
        /// Konstruktor 
        /// </summary>
        public KernelGEG20()
        {
            //Das Mitteilungsobjekt erzeugen und einklinken
            this.m_AdditionalInterfaces.theEvents = new EventHandling();

            //Die Ein/-Ausgabefunktionen erzeugen und einklinken
            this.m_AdditionalInterfaces.theIIO = new IO(m_AdditionalInterfaces);

            //Die Methodenparameteraklasse erzeugen und einklinken
            this.m_AdditionalInterfaces.theMethodParameters = new MethodParametersGEG20(this.m_AdditionalInterfaces);

            //Erzeugen der Verteilerklasse
            this.m_AdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();

            //Die Datenbankobjekt aus einer Ressource lesen und in den Speicher laden:
            DataTablesAndStructures dataBase = null;

            //Lesen des in Ressource eingebetteten Objektes.
            using (Stream stream = new MemoryStream(SyraTia.Properties.Resources.DataBaseGEG20))
            {
                // The result is cast with as, so a stream that holds an object of another type
                // yields null just as a failed read does.
                dataBase = this.m_AdditionalInterfaces.theIIO.ReadObjectFromStream(stream, true) as DataTablesAndStructures;
            }

            // A null database is reported as error 0x27 with a final argument of true, the only
            // call in this class that passes true there.
            if (dataBase == null)
            {
                this.m_AdditionalInterfaces.theEvents.TriggerError(0x27, "DataBase_Error_0002", "Could not read database object. Please check.", true);
            }
            this.m_AdditionalInterfaces.theMethodParameters.SetDataBaseobject(dataBase);

            //CalculatorClasses
            m_CalculatorsInterfaces.CalculatorP1 = new P1CalcGEG20(this.m_AdditionalInterfaces, this.m_CalculatorsInterfaces);
            // P1 and P2 receive both interface sets, so they can reach the other calculators
            // through m_CalculatorsInterfaces; the remaining calculators receive only
            // m_AdditionalInterfaces.
            m_CalculatorsInterfaces.CalculatorP2 = new DIN18599P2CalculatorGEG20.P2CalcGEG20(this.m_AdditionalInterfaces, this.m_CalculatorsInterfaces);
            m_CalculatorsInterfaces.CalculatorP3 = new P3Calc2018(this.m_AdditionalInterfaces);
            m_CalculatorsInterfaces.CalculatorP4 = new P4CalculatorGEG20.P4CalcGEG20(this.m_AdditionalInterfaces);
            m_CalculatorsInterfaces.CalculatorP58 = new P58Calc2018(this.m_AdditionalInterfaces);
            m_CalculatorsInterfaces.CalculatorP7 = new P7Calc2018(this.m_AdditionalInterfaces);
            // One P9 instance is stored both in the calculator set and in the P58 calculator, so
            // both reach the same object.
            m_CalculatorsInterfaces.CalculatorP9 = m_CalculatorsInterfaces.CalculatorP58.m_CalculatorP9 = new P9CalcGEG20(this.m_AdditionalInterfaces);

            // Replaces the navigator created by the field initializer with one bound to both
            // interface sets.
            this.m_CalculationControl = new P1NavigatorCalulationControl(m_AdditionalInterfaces, m_CalculatorsInterfaces);

            this.m_Calculator13370.AdviseMethodParameters(this.m_AdditionalInterfaces, this.m_CalculatorsInterfaces);

            // Receives the kernel itself, not its interface sets.
            this.m_RenewableEnergies = new UseOfRenewableEnergies.UseOfRenewableEnergiesGeneral(this);
            this.m_EnergeticCalculation = new ResultsCalculatorGEG20(this.m_AdditionalInterfaces);
            this.m_ElementDistribution = new BuildingPreparationGEG20(m_AdditionalInterfaces);
            this.m_ZoneCalculation = new ReferenceHeatGenerationSetup(m_CalculatorsInterfaces, m_AdditionalInterfaces);
        }

        /// <summary>
        /// Berechnung für BEG21
        /// </summary>
        /// <param name="pOriginalBuilding"></param>
        /// <returns></returns>
        public  DIN18599Building CalculateForBEG21(DIN18599Building pOriginalBuilding)
        {
            // Runs with the BEG flag on and the label BEG21; the result is the reference building,
            // or null on any failure.
            DIN18599Building building = this.CalculateInternally(pOriginalBuilding, true, "BEG21");

            try
            {
                if (building != null)
                {
                    // The renewable energies step works on the original building, which has been
                    // calculated in place, and any exception it throws is swallowed, so the caller
                    // still receives the reference building.
                    this.m_RenewableEnergies.CalculateUseOfRenewableEnergies(pOriginalBuilding);
                }
            }
            catch { return building; }
            return building;
        }

        /// <summary>
        /// Same calculation as CalculateForBEG21, without the renewable energies step.
        /// </summary>
        internal DIN18599Building s_m_CalculateForBeg21_Postprocessing(DIN18599Building pOriginalBuilding)
        {
            DIN18599Building building = this.CalculateInternally(pOriginalBuilding, true, "BEG21");

            return building;
        }


        /// <summary>
        /// Berechnung nach EnEV
        /// </summary>
        /// <param name="pOriginalBuilding"></param>
        /// <returns></returns>
        public  DIN18599Building CalculateForGEG20(DIN18599Building pOriginalBuilding)
        {
            // Passes the label GEG23 with the BEG flag off and skips the renewable energies step.
            return (this.CalculateInternally(pOriginalBuilding, false, "GEG23"));
        }


        public DIN18599Building CalculateForGEG20AndUseOfRenewables(DIN18599Building pOriginalBuilding)
        {
            // Passes the label GEG20 with the BEG flag off; the renewable energies step below runs
            // only when the calculation succeeds.
            DIN18599Building building = this.CalculateInternally(pOriginalBuilding, false, "GEG20");
            try
            {
                if (building != null)
                {
                    this.m_RenewableEnergies.CalculateUseOfRenewableEnergies(pOriginalBuilding);
                }
            }
            catch { return building; }


            return building;
        }


        /// <summary>
        /// Calculates the building and the reference building derived from it.
        /// </summary>
        /// <param name="pOriginalBuilding">The building to calculate</param>
        /// <param name="pForBEGBuildAttribute">True, if the calculation is done for BEG</param>
        /// <param name="pEnEVLIkeBezeichnung">Name of the calculation method</param>
        /// <returns>The calculated reference building or null on error</returns>
        private DIN18599Building CalculateInternally(DIN18599Building pOriginalBuilding, bool pForBEGBuildAttribute,
            string pEnEVLIkeBezeichnung)
        {
            // A null building is reported as error 0x15 and yields null before anything is
            // touched.
            if (pOriginalBuilding == null)
            {
                if (this.m_AdditionalInterfaces.theEvents != null)
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x15, "P1_Navigator_Error_0001", false);
                }
                return null;
            }

            //Add missing data bases and set 
            this.UpdateDataBaseAndReferences(pOriginalBuilding);

            try
            {
                // Preparation order: building data, automation class, then the zones with values
                // taken from their user profiles.
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);
                this.m_CalculatorsInterfaces.CalculatorP1.DetermineAutomationClass(pOriginalBuilding);

                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

                // The zone and HVAC links are generated after the zones are prepared and before
                // CheckConsistencyAndCheckRelations runs on the building.
                pOriginalBuilding.GenerateZoneHVACConfig();

                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);
                this.m_CalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);

                this.m_CalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);
            }
            catch (Exception exception)
            {
                // DIN18599InternalException is not passed to theEvents here; any other exception
                // is reported with its source, message and stack trace, and both kinds return
                // null.
                if (!(exception is DIN18599InternalException) && (this.m_AdditionalInterfaces.theEvents != null))
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001",
                        exception.Source + ": " + exception.Message + "\r\n" + exception.StackTrace, false);
                }
                return null;
            }

            try
            {
                // From this step on, every failure on the original building calls
                // RestoreOriginalUserProfiles before returning null.
                this.m_ElementDistribution.DetermineServicesToConsider(pOriginalBuilding, pForBEGBuildAttribute);
            }
            catch (Exception exception3)
            {
                if (!(exception3 is DIN18599InternalException) && (this.m_AdditionalInterfaces.theEvents != null))
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001", exception3.Source + ": " + exception3.Message + "\r\n" + exception3.StackTrace, false);
                }
                this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            //Rufe die gesamte Navigatorberechnung für die weitere energetische Berechnung und den Vergleich der Energiequellen
            //untereinander auf.
            if (this.m_CalculationControl.RunTheFullCalculation(pOriginalBuilding,true,true,false,pEnEVLIkeBezeichnung,pForBEGBuildAttribute) < 0)
            {
                // A negative result from the navigator counts as failure.
                this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            //Erzeuge ein Refernezgebäude durch die buildingsubstraction function
            DIN18599Building reference = null;
            // Settings.UseCopyConstructorForCloning chooses between the building's own CloneThis
            // and the serialization-based CloneBuilding of the IO object.
            if (pOriginalBuilding.Settings.UseCopyConstructorForCloning)
                reference = pOriginalBuilding.CloneThis();
            else
                reference = this.m_AdditionalInterfaces.theIIO.CloneBuilding(pOriginalBuilding);
            // A failed clone is reported, the original user profiles are restored and null is
            // returned.
            if (reference == null)
            {
                if (this.m_AdditionalInterfaces.theEvents !=null)
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001",
                        "Fehler beim Klonen des Gebäudes aufgetreten", false);
                }
                m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }
            
            // Binds the clone to the kernel's interfaces and resolves any method parameter objects
            // given only by their ID.
            this.UpdateDataBaseAndReferences(reference);
            this.m_AdditionalInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(reference);

            #region PV limitation

            // The clone is flagged as the reference building before any reference preparation step
            // runs.
            reference.IsReferenceBuilding = true;
            #endregion

            try
            {
                // The reference zones are prepared from the original building before the clone
                // itself is prepared, so the later steps work on the reshaped zones.
                this.m_ElementDistribution.PrepareReferenceZones(pOriginalBuilding, reference, pForBEGBuildAttribute);
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(reference, 10);
                this.m_ElementDistribution.AdjustConditioningOfZones(reference);
                //Generate Zone <-> HVAC "Links"
                reference.GenerateZoneHVACConfig();
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(reference);

                // MarkExtensionZones runs both before and after the two checks below, so
                // PrepareReferenceBuilding sees the marks as set after those checks.
                this.m_ElementDistribution.MarkExtensionZones(pOriginalBuilding, reference);

                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(reference);
                this.m_CalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(reference);

                this.m_ElementDistribution.MarkExtensionZones(pOriginalBuilding, reference);

                this.m_ElementDistribution.PrepareReferenceBuilding(pOriginalBuilding, reference, pForBEGBuildAttribute);

                #region for current GEG
                // Net energy for domestic hot water is determined for the reference building once
                // its preparation is complete.
                this.m_CalculatorsInterfaces.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding(reference);
                #endregion

                foreach (P0Zone zone2 in reference.Zones.Values)
                {
                    // Only non-residential zones pass their mechanical ventilation to the
                    // air-conditioning collection; residential zones are skipped.
                    if (zone2.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        this.m_CalculatorsInterfaces.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(reference, zone2, zone2.ZoneVentilation.MechanicalVentilationForNonResZone, zone2.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
                    }
                }

                // The cooling reference setup runs after the air-conditioning information has been
                // collected.
                this.m_ReferenceAdjustment.Apply(reference);


                this.m_ZoneCalculation.BeforeMainCalculaitionForReferenceBuilding(reference, pOriginalBuilding);

                // The P6 consistency check is the last step before the reference building is
                // calculated.
                this.m_CalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(reference, true);

            }
            catch (Exception exception2)
            {
                // Same reporting rule as above; the original user profiles are restored before
                // null is returned.
                if (!(exception2 is DIN18599InternalException) && (this.m_AdditionalInterfaces.theEvents != null))
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001",
                        exception2.Source + ": " + exception2.Message + "\r\n" + exception2.StackTrace, false);
                }
                this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);

                return null;
            }

            // After a successful preparation the original user profiles are restored here, before
            // the reference building is calculated, so the failure return below needs no restore.
            this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
            //Now do final calculation
            if (this.m_CalculationControl.RunTheFullCalculation(reference, true, true, false, pEnEVLIkeBezeichnung, pForBEGBuildAttribute) < 0)
            {
                return null;
            }

            //Lösche die Energiefinaldaten durch die verschiedenen Energiequellen, die in keiner Berechnung verwendet werden
            this.m_CalculationControl.CleanUpUnusedFinalEnergyByEnergySources(pOriginalBuilding);
            // Final energy entries for energy sources that no calculation used are removed from
            // both buildings before the comparison values are read.
            this.m_CalculationControl.CleanUpUnusedFinalEnergyByEnergySources(reference);

            // The comparison needs both buildings fully calculated; the electrical energy source
            // is taken from the original building's parameters.
            this.m_ReadPEBergsAndNRegsFromResults(pOriginalBuilding, reference, pOriginalBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pForBEGBuildAttribute);
            // The existing-building and simplified-calculation flags both come from the original
            // building.
            this.AddPrimaryEnergyForCoolingSimplified(pOriginalBuilding,
                reference,
                pOriginalBuilding.InputEnEV.bIsExistingBuilding,
                pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied,
                pForBEGBuildAttribute);



            // The caller receives the reference building; the original building keeps its results
            // from the in-place calculation.
            return reference;
        }

        /// <summary>
        /// Virtual, so a derived kernel can replace this step; here it only forwards to the results
        /// calculator.
        /// </summary>
        internal virtual void AddPrimaryEnergyForCoolingSimplified(DIN18599Building pOriginalBuilding,
                                                            DIN18599Building pReferenceBuilding,
                                                            bool pForExistingBuilding,
                                                            bool bIsSimplifiedCalculation,
                                                            bool pWithOverrulingByKfW)
        {
            this.m_EnergeticCalculation.AddPrimaryEnergyForCoolingSimplified(pOriginalBuilding, pReferenceBuilding, pForExistingBuilding, bIsSimplifiedCalculation, pWithOverrulingByKfW);
        }


        /// <summary>
        /// Reads the primary energy values of both buildings first, then the values for section 19,
        /// paragraphs 14 and 15.
        /// </summary>
        private void m_ReadPEBergsAndNRegsFromResults(DIN18599Building pOriginalBuilding,
                                                      DIN18599Building pReferenceBuilding,
                                                      string pElectricalEnergySource,
                                                      bool pForBuilding)
        {
            this.m_EnergeticCalculation.GetPrimaryEnergyExistAndRef_EnEV(pOriginalBuilding,
                       pReferenceBuilding,
                       pOriginalBuilding.InputEnEV.bIsExistingBuilding,
                       pOriginalBuilding.ResultsGEG20.bSimplifiedCalculationForNRBuildingsIsApplied,
                       pElectricalEnergySource,
                       pForBuilding);
            this.m_EnergeticCalculation.CalculateValuesFor19Paragraph14And15KfWHouses(pOriginalBuilding, pReferenceBuilding, pForBuilding);
        }

        public  short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
        {
            // Interfaces are attached only when the building has none, unlike
            // UpdateDataBaseAndReferences, which always overwrites them.
            if (pBuilding.AdditionalInterfaces == null)
            {
                pBuilding.AdditionalInterfaces = this.m_AdditionalInterfaces;
            }
            return this.m_Calculator13370.CalculateHeatTransferToGroundDIN13370(pBuilding, true);
        }

        /// <summary>
        /// Prepares and calculates only the given building, without a reference building and
        /// without DetermineAutomationClass.
        /// </summary>
        public  bool CalculateHeatTransferCoefficientForExtensionOfBuilding(DIN18599Building pOriginalBuilding, bool pWithOverrulingForKfW)
        {
            if (pOriginalBuilding == null)
            {
                if (this.m_AdditionalInterfaces.theEvents != null)
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x15, "P1_Navigator_Error_0001", false);
                }
                return false;
            }
            this.UpdateDataBaseAndReferences(pOriginalBuilding);

            try
            {
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);

                pOriginalBuilding.GenerateZoneHVACConfig();
                this.m_CalculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);

                this.m_CalculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);
                this.m_CalculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);

            }
            catch (Exception exception)
            {
                if (!(exception is DIN18599InternalException) && (this.m_AdditionalInterfaces.theEvents != null))
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001",
                        exception.Source + ": " + exception.Message + "\r\n" + exception.StackTrace, false);
                }
                return false;
            }

            try
            {
                // pWithOverrulingForKfW reaches only this step; the full calculation below always
                // runs with the label GEG20 and the BEG flag off.
                this.m_ElementDistribution.DetermineServicesToConsider(pOriginalBuilding, pWithOverrulingForKfW);
            }
            catch (Exception exception3)
            {
                if (!(exception3 is DIN18599InternalException) && (this.m_AdditionalInterfaces.theEvents != null))
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001", exception3.Source + ": " + exception3.Message + "\r\n" + exception3.StackTrace, false);
                }
                this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
                return false;
            }

            if (this.m_CalculationControl.RunTheFullCalculation(pOriginalBuilding,true,true,false,"GEG20",false) < 0)
            {
                this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
                return false;
            }

            #region Überschreiben des U-Wert Kriteriums bei Erweiterung
            // Values for the extension are derived only after the full calculation has succeeded.
            this.m_EnergeticCalculation.CalculateValuesFor19Paragraph14Und15ForExtensionKfWHouses(pOriginalBuilding);
            #endregion

            // On success the user profiles are restored as well, so every exit after
            // DetermineServicesToConsider leaves the original profiles in place.
            this.m_ElementDistribution.RestoreOriginalUserProfiles(pOriginalBuilding);
            return true;
        }

        public ResultsEnEV09MeanUandA GetMaxMeanU(bool pAbove19Degrees, bool pIsExistingBuilding, bool pWithOverrulingByKfW)
        {

            // Forwards the three flags and always passes false as the fourth argument.
            return this.m_EnergeticCalculation.GetMeanUValueLimits(pAbove19Degrees, pIsExistingBuilding, pWithOverrulingByKfW,false);
        }

        /// <summary>
        /// Returns the error handling interface.
        /// </summary>
        /// <returns>Returns the error handling interface</returns>
        public EventHandling GetEventHandling()
        {
            // Returns the current event handler, or null when none is set.
            if (this.m_AdditionalInterfaces.theEvents != null)
            {
                return this.m_AdditionalInterfaces.theEvents;
            }
            return null;
        }

        public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
        {
            // An EventHandling is taken as it is; any other implementation gets a new EventHandling that
            // passes it each warning and error.
            m_AdditionalInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
        }

        public MethodParameters GetMethodParameters()
        {
            return this.m_AdditionalInterfaces.theMethodParameters;
        }

        public  IO GetIO()
        {
            return this.m_AdditionalInterfaces.theIIO;
        }

        public  string GetKernelVersion()
        {
            // When the assembly has no version, the null-conditional yields null and the string
            // ends after "Version: ".
            return "evdania for DIN V 18599\r\n" + "Bravavex Institut für Bauphysik\r\n" + "Copyright: 2006\r\n" + "Version: " + this.GetType().Assembly.GetName().Version?.ToString();
        }

        public  void ExitEngine()
        {
        }

        public  AdditionalInterfaces GetAdditionalInterfaces()
        {
            return this.m_AdditionalInterfaces;
        }

        /// <summary>
        /// The calculator set is returned as object.
        /// </summary>
        public  object GetCalculatorsInterfaces()
        {
            return this.m_CalculatorsInterfaces;
        }

        public  DIN18599Building NewBuilding()
        {
            // New buildings are bound to the kernel's shared interfaces from the start.
            return new DIN18599Building(this.m_AdditionalInterfaces);
        }

        public  float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            // A null energy source yields 0; with a null building the source's non-renewable
            // factor is returned whatever pTypeOfPrimaryEnergyFactor asks for.
            if (pESrc == null)
            {
                return 0f;
            }
            if (pBuilding == null)
            {
                return pESrc.ff_p_notRenewable;
            }
            // With both arguments present, the P1 calculator determines the factor for this
            // building.
            return this.m_CalculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pTypeOfPrimaryEnergyFactor);
        }

        public  float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
        {
            // Same null rules as GetPrimaryEnergyFactor, with the source's own CO2 factor as the
            // fallback.
            if (pESrc == null)
            {
                return 0f;
            }
            if (pBuilding == null)
            {
                return pESrc.fCO2;
            }
            return this.m_CalculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
        }

        public  DIN18599Building NewBuilding(string pID, string pName)
        {
            // Bound to the kernel's shared interfaces, like the parameterless overload.
            return new DIN18599Building(pID, pName, this.m_AdditionalInterfaces);
        }

        public  void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
        {
            // Always overwrites any interfaces already attached, so every calculation uses this
            // kernel's database and calculators.
            pBuilding.AdditionalInterfaces = this.m_AdditionalInterfaces;
        }

        public  void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding,bool AddElementsToFirstLightingDomain)
        {
            // A null building returns silently, without an error event.
            if (pBuilding == null) { return; }
            try
            {
                this.m_AdditionalInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
            }
            catch (Exception exception)
            {
                // Unlike the calculation methods, every exception is reported here,
                // DIN18599InternalException included, and the caller gets no result to check.
                if (this.m_AdditionalInterfaces.theEvents != null)
                {
                    this.m_AdditionalInterfaces.theEvents.TriggerError(0x2a, "general_error_0001",
                        exception.Source + ": " + exception.Message + "\r\n" + exception.StackTrace, false);
                }
            }
            
        }



        public void SetLicence(string pLicenceString)
        {
        }
    }
}
