/*
 * Sets up a COM-visible calculation engine and runs a two-pass energy calculation: first the
 * submitted building, then a reference building cloned from it and prepared with the first pass's
 * results. The constructor fills one shared service bundle (events, IO, method parameters, element
 * distribution, database) and one set of part calculators, and hands both to the helpers that need
 * them. Each public Calculate entry point goes through MainRoutine, which fills the original
 * building's results in place and returns the reference building, or null after reporting a
 * failure through the event handling.
 */
using System;
using System.IO;
using VelvaFen.P1CalculatorEnEV13;
using DIN18599P2Calculator;
using QuavoNix.P3Calculator2011;
using VelvaFen.P4CalculatorEnEV13;
using QuavoNix.P58Calculator2011;
using QuavoNix.P7Calculator2011;
using QuavoNix.P9Calculator2011;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters;
using BeldeRen;
using DIN13370ForEvdaNia;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using System.Runtime.InteropServices;
using FenraRio.CalculationEnEV13;
using DIN18599DataModel.SimplifiedDistribution;

namespace VelvaFen
{
	/// <summary>
	/// AutoDual makes COM generate a dual class interface, so COM clients can reach these public
	/// members by early or late binding.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class KernelEnEV13 : IVelvaFen, IBeldeRenBase
	{
		/// <summary>
		/// Drives RunTheFullCalculation and the final-energy clean-up; the constructor replaces
		/// this instance with one bound to the shared interfaces and calculators.
		/// </summary>
		private BeldeRen.P1NavigatorCalulationControl theCalcControl = new BeldeRen.P1NavigatorCalulationControl();
		/// <summary>
		/// Shared service bundle: the same instance goes to every calculator and helper built in
		/// the constructor and is attached to each building through UpdateDataBaseAndReferences.
		/// </summary>
		internal BeldeRen.AdditionalInterfaces theAddedInterfaces = new BeldeRen.AdditionalInterfaces();
		/// <summary>
		/// Holds the part calculators; it is passed to P1, P2, the calculation control, the DIN
		/// 13370 helper, the supplement 2 calculator and the reference heat setup so they can reach
		/// sibling calculators.
		/// </summary>
		internal BeldeRen.CalculatorsInterfaces theCalcs = new BeldeRen.CalculatorsInterfaces();

		#region Methods and Variables for external calculation modules
		private DIN13370ForKernel theHeatTransferToGroundDIN13370 = new DIN13370ForKernel();
		private Supplement2CalculatorEnEV13 theSupplement2Calc = new Supplement2CalculatorEnEV13();
		#endregion

		#region Methods and Variables for Internal Steps
        /// <summary>
        /// Compares original and reference buildings for final and primary energy and U-values in
        /// BaseFinalEnergyHandling.
        /// </summary>
        private FinalEnergyAndPrimaryEnergyCalculator theBuildingComparison;
		/// <summary>
		/// Prepares the original's results for copying, builds the reference zones from them and
		/// restores the original's user profiles afterwards.
		/// </summary>
		private WPFiveResultsCopying theBuildingCopying;
		private TalveLio.ReferenceHeatGenerationSetup thePrimaryEnergyHHandler;
		/// <summary>
		/// Adjusts cooling of the reference building during its preparation.
		/// </summary>
		private EnEV13ReferenceCoolingAdjustment thePrimaryEnergyPCalculation = new EnEV13ReferenceCoolingAdjustment();
		#endregion

		public KernelEnEV13()
		{
			// Events are created first so that a failure while loading the database can already be
			// reported.
			theAddedInterfaces.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
			theAddedInterfaces.theIIO = new DIN18599DataModel.DIN18599IO.IO(theAddedInterfaces);
			theAddedInterfaces.theMethodParameters = new MethodParametersEnEV13(theAddedInterfaces);
			theAddedInterfaces.theDistributionOfCEsFromBuildingToZone = new DistributeCEsFromBuildingToZone();

			DataTablesAndStructures theDatTabKM = null;
			// The database comes from an embedded resource byte array; the as-cast gives null when
			// the stored object is not DataTablesAndStructures.
			using (Stream str = new MemoryStream(QuavoNix.Properties.Resources.DataBase2011DAT))
			{
				theDatTabKM = theAddedInterfaces.theIIO.ReadObjectFromStream(str, true) as DataTablesAndStructures;
			}
			if (theDatTabKM == null)
			{
				// Unlike the other error calls in this class, this one passes true as its last
				// argument.
				theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.DataBase_Error_0002, "DataBase_Error_0002", "Could not read database object. Please check.", true);
			}
			theAddedInterfaces.theMethodParameters.SetDataBaseobject(theDatTabKM);

			// Calculators are created only after the database object has been handed to the method
			// parameters.
			theCalcs.CalculatorP1 = new P1CalcEnEV13(theAddedInterfaces, theCalcs);
			theCalcs.CalculatorP2 = new P2CalcEnEV13(this.theAddedInterfaces, theCalcs);
			theCalcs.CalculatorP3 = new P3Calc2011(this.theAddedInterfaces);
			theCalcs.CalculatorP4 = new P4CalcEnEV13(this.theAddedInterfaces);
			theCalcs.CalculatorP58 = new P58Calc2011(this.theAddedInterfaces);
			theCalcs.CalculatorP7 = new P7Calc2011(this.theAddedInterfaces);
			// One P9 instance is shared by theCalcs and P58's m_CalculatorP9, so both work on the
			// same object.
			theCalcs.CalculatorP9 = theCalcs.CalculatorP58.m_CalculatorP9 = new P9Calc2011(this.theAddedInterfaces); 
			// Built once theCalcs holds every calculator, since it receives that bundle.
			theCalcControl = new P1NavigatorCalulationControl(this.theAddedInterfaces, this.theCalcs);
			theHeatTransferToGroundDIN13370.AdviseMethodParameters( theAddedInterfaces, theCalcs );
			// The supplement 2 calculator also receives this kernel itself.
			theSupplement2Calc.InitFenraRio(theAddedInterfaces, theCalcs, this);
			theBuildingComparison = new FinalEnergyAndPrimaryEnergyCalculator(this.theAddedInterfaces);
			theBuildingCopying = new WPFiveResultsCopying(this.theAddedInterfaces);
			thePrimaryEnergyHHandler = new TalveLio.ReferenceHeatGenerationSetup(this.theCalcs, this.theAddedInterfaces);
		}

        #region Normal functions. Entry point for Normal routines
        /// <summary>
        /// Passing false as pbKfW70 selects the normal (non-KfW) path of MainRoutine.
        /// </summary>
        public DIN18599Building CalculateForEnEV13(DIN18599Building pOriginalBuilding)
        {
            return this.MainRoutine(pOriginalBuilding, false, "EnEV13");
        }

        /// <summary>
        /// EnEV16 version!
        /// </summary>
        /// <param name="pOriginalBuilding"></param>
        /// <returns></returns>
        public DIN18599Building CalculateForEnEV16(DIN18599Building pOriginalBuilding)
        {
            return this.MainRoutine(pOriginalBuilding, false, "EnEV16");
        }

        /// <summary>
        /// The KfW variants pass true as pbKfW70, which reaches reference zone preparation, result
        /// transfer, both full calculations and the final-energy comparison.
        /// </summary>
        public DIN18599Building CalculateForKfW13(DIN18599Building pOriginalBuilding)
        {
            return this.MainRoutine(pOriginalBuilding, true, "EnEV13");
        }
        
        /// <summary>
        /// EnEV16 version!
        /// </summary>
        /// <param name="pOriginalBuilding"></param>
        /// <returns></returns>
        public DIN18599Building CalculateForKfW16(DIN18599Building pOriginalBuilding)
        {
            return this.MainRoutine(pOriginalBuilding, true, "EnEV16");
        }
		/// <summary>
		/// Gets the reference at the moment.
		/// </summary>
		/// <returns></returns>
		private DIN18599Building MainRoutine(DIN18599Building pOriginalBuilding, bool pbKfW70, string pstrYear)
		{
			// A null building is reported as P1_Navigator_Error_0001 and nothing is calculated.
			if (pOriginalBuilding == null) 
			{
                if (theAddedInterfaces.theEvents != null) 
				{
                    theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001", false);
                }
                return null;
            }

			// Attaching the kernel's interfaces first makes the preparation steps below use this
			// kernel's database and parameters.
			UpdateDataBaseAndReferences(pOriginalBuilding);

			// Prepare calculation
            try 
			{
                // Order matters: zones take values from user profiles before the HVAC
                // configuration is generated, and the consistency checks run on the finished
                // configuration.
                this.theCalcs.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(pOriginalBuilding, 10);
                this.theCalcs.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(pOriginalBuilding);
                pOriginalBuilding.GenerateZoneHVACConfig();
                this.theCalcs.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(pOriginalBuilding);
                this.theCalcs.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(pOriginalBuilding, true);
                this.theCalcs.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(pOriginalBuilding);
            }
            catch (Exception e)
            {
                // Only exceptions other than DIN18599InternalException are reported here; in every
                // case the method returns null.
                if (!(e is DIN18599InternalException) && theAddedInterfaces.theEvents != null)
                {
                    theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
                }
                return null;
            }

            try
            {
                // From here on, every exit restores the original's user profiles through
                // RestoreOriginalUserProfiles, whether the run fails or succeeds.
                this.theBuildingCopying.PrepareResultsForCopying(pOriginalBuilding);
            }
            catch (Exception e)
            {
                if (!(e is DIN18599InternalException) && theAddedInterfaces.theEvents != null)
                {
                    theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
                }
                this.theBuildingCopying.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

			//Calculation
			if (this.theCalcControl.RunTheFullCalculation(pOriginalBuilding, true, true, false, pstrYear, pbKfW70) < 0) 
			{
                this.theBuildingCopying.RestoreOriginalUserProfiles(pOriginalBuilding);
				return null;
			}

            // Cloned only after the original has been calculated, so the reference is taken from
            // the calculated building.
            DIN18599Building theRefBuilding = this.theAddedInterfaces.theIIO.CloneBuilding(pOriginalBuilding);
            if (theRefBuilding == null)
            {
                if (theAddedInterfaces.theEvents != null)
                {
                    theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten", false);
                }
                this.theBuildingCopying.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }
            // The clone gets the kernel's interfaces again, and method parameter references that
            // carry only an ID are resolved to their objects.
            UpdateDataBaseAndReferences(theRefBuilding);
            this.theAddedInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(theRefBuilding);
			
            // Marks the clone as the reference building.
            theRefBuilding.IsReferenceBuilding = true;

            //Preparation
            try
            {
                // Reference zones are built from the original first; conditioning is adjusted
                // before the HVAC configuration is generated, so that configuration follows the
                // adjusted conditioning.
                this.theBuildingCopying.PrepareReferenceZones(pOriginalBuilding, theRefBuilding, pbKfW70);

                this.theCalcs.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(theRefBuilding, 10);

                this.theBuildingCopying.AdjustConditioningOfZones(theRefBuilding);
                theRefBuilding.GenerateZoneHVACConfig();

                this.theCalcs.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(theRefBuilding);

                this.theBuildingCopying.MarkExtensionZones(pOriginalBuilding, theRefBuilding);
                
                this.theCalcs.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(theRefBuilding);
                this.theCalcs.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(theRefBuilding);
                
                this.theBuildingCopying.MarkExtensionZones(pOriginalBuilding, theRefBuilding);
                // Carries results from the original into the reference, with the KfW flag deciding
                // how.
                this.theBuildingCopying.ApplyResultsToReferenceBuilding(pOriginalBuilding, theRefBuilding, pbKfW70);

				// Net energy for domestic hot water is determined for the reference before the
				// main calculation.
				this.theCalcs.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding(theRefBuilding);

				foreach (P0Zone aZone in theRefBuilding.Zones.Values)
				{
					// Only non-residential zones pass their mechanical ventilation data on to the
					// AC system units.
					if (aZone.ResultsParameterZone.bIsNonResidentialZone)
					{
						this.theCalcs.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(theRefBuilding, aZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
					}
				}

				// Cooling adjustment and reference heat generation setup run before the P6
				// consistency check that closes the preparation.
				thePrimaryEnergyPCalculation.AdjustCooling(theRefBuilding);

				thePrimaryEnergyHHandler.BeforeMainCalculaitionForReferenceBuilding(theRefBuilding, pOriginalBuilding);

				this.theCalcs.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(theRefBuilding, true);
            }
            catch (Exception e)
            {
                if (!(e is DIN18599InternalException) && theAddedInterfaces.theEvents != null)
                {
                    theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
                }
                this.theBuildingCopying.RestoreOriginalUserProfiles(pOriginalBuilding);
                return null;
            }

            // The original's profiles are restored once the reference preparation is done, so a
            // failed reference calculation below can return null without another restore.
            this.theBuildingCopying.RestoreOriginalUserProfiles(pOriginalBuilding);

            //Calculation
            if (this.theCalcControl.RunTheFullCalculation(theRefBuilding, true, true, false, pstrYear, pbKfW70) < 0)
            {
                return null;
            }

            //Clean-up
			this.theCalcControl.CleanUpUnusedFinalEnergyByEnergySources(pOriginalBuilding);
			this.theCalcControl.CleanUpUnusedFinalEnergyByEnergySources(theRefBuilding);

			//Besonderheiten im NWG
			BaseFinalEnergyHandling(pOriginalBuilding, theRefBuilding, pOriginalBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy, pbKfW70);

			// The reference building is returned; the original's results stay on the object passed
			// in.
			return theRefBuilding;
		}

		/// <summary>
		/// Uses the original's existing-building flag and its simplified non-residential
		/// calculation flag for the comparison, then computes transmission and mean U-values.
		/// </summary>
		private void BaseFinalEnergyHandling(DIN18599DataModel.P0GeneralModel.DIN18599Building pOriginalBuilding, DIN18599DataModel.P0GeneralModel.DIN18599Building pRefBuilding, string strEnergySourceIDForElectricalEnergy, bool pbKfW)
		{
			this.theBuildingComparison.CalculateFinalAndPrimaryEnergy(pOriginalBuilding, pRefBuilding, pOriginalBuilding.InputEnEV.bIsExistingBuilding, pOriginalBuilding.ResultsEnEV13.bSimplifiedCalculationForNRBuildingsIsApplied, strEnergySourceIDForElectricalEnergy, pbKfW);
			this.theBuildingComparison.CalculateTransmissionAndMeanUValues(pOriginalBuilding, pRefBuilding, pbKfW);
		}

        #endregion

        /// <summary>
        /// Returns null when the bundle or its event handling is missing.
        /// </summary>
        public DIN18599DataModel.DIN18599EventHandling.EventHandling GetEventHandling()
        {
            if (theAddedInterfaces != null && theAddedInterfaces.theEvents != null)
            {
                return theAddedInterfaces.theEvents;
            }
            return null;
        }
		public void ReplaceEventHandler(DIN18599DataModel.DIN18599EventHandling.IDIN18599EventHandling pEventHandling)
		{
			// An EventHandling is taken as it is; any other implementation gets a new EventHandling that
			// passes it each warning and error.
			this.theAddedInterfaces.theEvents = DIN18599DataModel.DIN18599EventHandling.EventHandling.ForHost(pEventHandling);
		}


        /// <summary>
        /// GetMethodParameters
        /// </summary>
        /// <returns></returns>
		public DIN18599DataModel.DIN18599MethodParameters.MethodParameters GetMethodParameters()
        {
            return this.theAddedInterfaces.theMethodParameters;
        }


        /// <summary>
        /// Die Methode GetIO liefert ein Objekt des Types IO zurück.
        /// Es ermöglicht das Laden und Speichern von Gebäuden im DIN V 18599 / EnEV Format.
        /// </summary>
		public DIN18599DataModel.DIN18599IO.IO GetIO()
        {
            return this.theAddedInterfaces.theIIO;
        }

        /// <summary>
        /// Die Methode GetKernelVersion liefert eine Zeichenkette, die unter anderem die aktuelle 
        /// Versionsnummer und das Erstellungsdatum enthält.
        /// </summary>
        /// <returns></returns>
		public string GetKernelVersion()
        {
            // Version text is built from this assembly's version at run time.
            return "evdania for DIN V 18599\r\n" +
                "Example Software Lab\r\n"+
                "Copyright: 2006\r\n"+
                "Version: " + this.GetType().Assembly.GetName().Version;
        }

        /// <summary>
        /// Tut momentan nichts?!
        /// </summary>
		public void ExitEngine()
        {
        }
		public AdditionalInterfaces GetAdditionalInterfaces()
        {
            return this.theAddedInterfaces;
        }
		public System.Object GetCalculatorsInterfaces()
        {
            return this.theCalcs;
        }
		/// <summary>
		/// Attaches the kernel's interfaces only when the building has none, whereas
		/// UpdateDataBaseAndReferences always overwrites them.
		/// </summary>
		public short CalculateHeatTransferToGroundDIN13370(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			if (pBuilding.AdditionalInterfaces == null)
			{
				pBuilding.AdditionalInterfaces = this.theAddedInterfaces;
			}
			return theHeatTransferToGroundDIN13370.CalculateHeatTransferToGroundDIN13370( pBuilding, true );
		}

		public bool CalculateSupplement2EnEV13(DIN18599Building pBuilding)
		{
			return theSupplement2Calc.CalculateSupplement2EnEV13( pBuilding );
		}

        public bool CalculateSupplement2EnEV16(DIN18599Building pBuilding)
        {
            return this.theSupplement2Calc.CalculateSupplement2EnEV16(pBuilding);
        }
    

        public DIN18599Building NewBuilding()
		{
			return new DIN18599Building(this.theAddedInterfaces);
		}

		public DIN18599Building NewBuilding(string pID, string pName)
		{
			return new DIN18599Building(pID, pName, this.theAddedInterfaces);
		}
		/// <summary>
		/// A null energy source gives 0; a null building gives the source's non-renewable factor
		/// whatever factor type is asked for; otherwise P1 decides.
		/// </summary>
		public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc, DIN18599DataModel.DIN18599Enumerations.P1Enums.TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
		{
			if (pESrc == null)
			{
				return 0.0f;
			}
			if (pBuilding == null)
			{
				return pESrc.ff_p_notRenewable;
			}
			return this.theCalcs.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pTypeOfPrimaryEnergyFactor);
		}
		/// <summary>
		/// A null energy source gives 0; a null building gives the source's own CO2 factor;
		/// otherwise P1 decides.
		/// </summary>
		public float GetCO2EmissionFactor(DIN18599Building pBuilding, DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource pESrc)
		{
			if (pESrc == null)
			{
				return 0.0f;
			}
			if (pBuilding == null)
			{
				return pESrc.fCO2;
			}
			return this.theCalcs.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
		}
		/// <summary>
		/// Always overwrites the building's interfaces with this kernel's bundle.
		/// </summary>
		public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
		{
			pBuilding.AdditionalInterfaces = theAddedInterfaces;
		}

		/// <summary>
		/// A null building returns at once with no report.
		/// </summary>
		public void DistributeConstructionElementsFromBuildingToZones(DIN18599Building pBuilding, bool AddElementsToFirstLightingDomain)
		{
			if (pBuilding == null)
			{
				return;
			}
			try
			{
				this.theAddedInterfaces.theDistributionOfCEsFromBuildingToZone.Distribute(pBuilding, AddElementsToFirstLightingDomain);
			}
			catch (Exception e)
			{
				// Every exception is reported, DIN18599InternalException included, and none is
				// passed on to the caller.
				if (theAddedInterfaces.theEvents != null)
				{
					theAddedInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
				}
			}
		}
		
		public void SetLicence( string pLicenceString )
		{
		}
    }
}
