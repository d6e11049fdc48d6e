using System;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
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
	/// COM-visible kernel for QNG life-cycle assessment. It builds its own calculator set with LCA
	/// variants for P1 and P9 and adds an LCA calculator.
	/// </summary>
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class KernelLCA : KernelGEG23, IEvdaNiaLCA, IBeldeRenBase
	{
		/// <summary>
		/// Runs the adjusted energy demand and material lists for both buildings and the final LCA
		/// evaluation.
		/// </summary>
		private LCACalculatorGEG24 theLCACalculatorGEG24;
		
		/// <summary>
		/// Used instead of the GEG24 importer to link the reference PV system.
		/// </summary>
		internal PVInputFromComponentDefaultsImporterLCA thePVImporterLCA;
		
		public KernelLCA()
		{
			theAdditionalInterfaces.theEvents = new DIN18599DataModel.DIN18599EventHandling.EventHandling();
			
			theAdditionalInterfaces.theIIO = new IO(theAdditionalInterfaces);
			
			theAdditionalInterfaces.theMethodParameters = new MethodParametersGEG20(theAdditionalInterfaces);
			
			theAdditionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DIN18599DataModel.SimplifiedDistribution.DistributeCEsFromBuildingToZone();
			
			DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures theDataBase = null;
			
			{
				
				System.IO.Stream s = new System.IO.MemoryStream(SyraTia.Properties.Resources.db_obj_GEG2023);
				// A failed cast yields null, which is reported below. Construction still
				// continues.
				theDataBase = theAdditionalInterfaces.theIIO.ReadObjectFromStream(s, true) as DIN18599DataModel.DIN18599MethodParameters.DataTablesAndStructures;
				s.Dispose();
				
			}
			
			if (theDataBase == null)
			{
				// The error is raised, but the null database is still passed on.
				theAdditionalInterfaces.theEvents.TriggerError(39, "DataBase_Error_0002", "Could not read database object. Please check.", true);
			}
			
			theAdditionalInterfaces.theMethodParameters.SetDataBaseobject(theDataBase);
			
			// The LCA variant of P1 replaces the GEG20 one; P2 to P7 match the GEG24 kernel.
			theCalculators.CalculatorP1 = new P1CalculatorGEG20.P1CalcLCA(theAdditionalInterfaces, theCalculators);
			theCalculators.CalculatorP2 = new DIN18599P2CalculatorGEG20.P2CalcGEG20(theAdditionalInterfaces, theCalculators);
			theCalculators.CalculatorP3 = new SyraTia.P3Calculator2018.P3Calc2018(theAdditionalInterfaces);
			theCalculators.CalculatorP4 = new P4CalculatorGEG20.P4CalcGEG20(theAdditionalInterfaces);
			theCalculators.CalculatorP58 = new SyraTia.P58Calculator2018.P58Calc2018(theAdditionalInterfaces);
			theCalculators.CalculatorP7 = new SyraTia.P7Calculator2018.P7Calc2018(theAdditionalInterfaces);
			// The shared P9 instance is the LCA variant, used by both the calculator set and P58.
			theCalculators.CalculatorP9 = theCalculators.CalculatorP58.m_CalculatorP9 = new P9Calculator.P9CalcLCA(theAdditionalInterfaces);
			
			this.theP1NavigatorCalulationControl = new P1NavigatorCalulationControl(theAdditionalInterfaces, theCalculators);
			
			theMethodParametersInterface.AdviseMethodParameters(theAdditionalInterfaces, theCalculators);
			
			// The LCA renewable-energy calculator is created, but CalculateForQNG does not invoke
			// it.
			theResultsMisc3Calculator_Sham = new UseOfRenewableEnergies.UseOfRenewableEnergiesCalculationEnEVGEG20(this);
			OutputProvider = new ReducedReferenceEnergyBalance(theAdditionalInterfaces);
			theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20 = new BuildingPreparationGEG20(theAdditionalInterfaces);
			thePVCalculatorGEG24 = new ReferenceHeatGenerationSetup(theCalculators, theAdditionalInterfaces);
			
			thePVImporterLCA = new PVInputFromComponentDefaultsImporterLCA(theCalculators, theAdditionalInterfaces);
			
			// Created last. It is only used by Calculate and CalculateForQNG, after construction.
			this.theLCACalculatorGEG24 = new LCACalculatorGEG24(theAdditionalInterfaces);
		}
		
		
		/// <summary>
		/// Energy calculation under "EnergyForQNG" without overruling, then the LCA. The LCA is
		/// skipped when Calculate returns null.
		/// </summary>
		public DIN18599Building CalculateForQNG(DIN18599Building pOriginalBuilding)
		{
			DIN18599Building theReferenceBuilding = Calculate(pOriginalBuilding, false, "EnergyForQNG");
			if (theReferenceBuilding == null)
			{
				return null;
			}
			
			// Needs both buildings fully calculated, with EnergyResultsLCA filled by Calculate.
			theLCACalculatorGEG24.CalculateLCABuilding(pOriginalBuilding, theReferenceBuilding);
			
			return theReferenceBuilding;
		}
		
		
		/// <summary>
		/// Calculates the demand and supply for a building - both base and reference
		/// </summary>
		/// <param name="pOriginalBuilding"></param>
		/// <returns></returns>
		private DIN18599Building Calculate(DIN18599Building pOriginalBuilding, bool overruleSims, string pNavigatorName)
		{
			if (pOriginalBuilding == null)
			{
				if (theAdditionalInterfaces.theEvents != null)
				{
					theAdditionalInterfaces.theEvents.TriggerError(21, "P1_Navigator_Error_0001");
				}
				return null;
			}
			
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
				if (!(ex is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
				{
					if (theAdditionalInterfaces.theEvents != null)
					{
						theAdditionalInterfaces.theEvents.TriggerError(0X2a, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace);
					}
				}
				
				return null;
			}
			
			try
			{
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
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
				return null;
			}
			
			//
			// Calculate the results for P1 - P9
			//
			pOriginalBuilding.EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();
			// The adjusted energy demand is computed only for buildings that are not purely
			// residential. Materials are listed for every building.
			if (pOriginalBuilding.ResultsParameterBuilding.IsPureResidentialBuilding == false)
			{
				theLCACalculatorGEG24.CalculateAdjustedEnergyDemandForBaseBuilding(pOriginalBuilding.theAdditionalInputLCA, pOriginalBuilding.EnergyResultsLCA.theResultsBuildingAsIs);
			}
			// Materials are collected before the full calculation, and so from the building as
			// prepared and not yet calculated.
			theLCACalculatorGEG24.CalculateMaterialsList(pOriginalBuilding, pOriginalBuilding.EnergyResultsLCA.theResultsBuildingAsIs);
			if (theP1NavigatorCalulationControl.RunTheFullCalculation(pOriginalBuilding, true, true, false, pNavigatorName, overruleSims) < 0)
			{
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
				return null;
			}
			
			//
			// Create and calculate the reference building
			//
			DIN18599Building theReferenceBuilding = null;
			// Unlike GEG24, the settings flag is ignored and the copy constructor is always used.
			theReferenceBuilding = pOriginalBuilding.CloneThis();
			if (theReferenceBuilding == null)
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
			UpdateDataBaseAndReferences(theReferenceBuilding);
			
			//
			// Get the method parameters objekt for ref building, if not given copy the objekt from base building
			//
			theAdditionalInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(theReferenceBuilding);
			
			theReferenceBuilding.IsReferenceBuilding = true;
			
			//
			// Is a building that can be used as reference building, so modify the construction elements according to the method
			// Independent of the input the ref building has natural ventilation later in the calculation we use that information
			//
			try
			{
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.PrepareReferenceZones(pOriginalBuilding, theReferenceBuilding, overruleSims);
				
				//
				// Prepare the reference building 
				//
				theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(theReferenceBuilding, 10);
				
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.AdjustConditioningOfZones(theReferenceBuilding);
				
				//
				// Generate zonal hvac configuration
				//
				theReferenceBuilding.GenerateZoneHVACConfig();
				
				//
				// Prepare all zones within the reference building 
				//
				theCalculators.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(theReferenceBuilding);
				
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.MarkExtensionZones(pOriginalBuilding, theReferenceBuilding);
				
				//
				// do the consistency checks
				//
				theCalculators.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(theReferenceBuilding);
				
				//
				// check consistency with P3 stuff
				//
				theCalculators.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(theReferenceBuilding);
				
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.MarkExtensionZones(pOriginalBuilding, theReferenceBuilding);
				
				theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.PrepareReferenceBuilding(pOriginalBuilding, theReferenceBuilding, overruleSims);
				
				//
				// Back calculate the net energy demand for DHW
				//
				theCalculators.CalculatorP1.DetermineNetEnergyForDHWForRefBuilding(theReferenceBuilding);
				
				foreach(P0Zone aZone in theReferenceBuilding.Zones.Values)
				{
					if (aZone.ResultsParameterZone.bIsNonResidentialZone)
					{
						// collect the nominal air flow rates for non res zones and add the to plant units, so they might be added to the FT plant units
						theCalculators.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(theReferenceBuilding, aZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone, aZone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
					}
				}
				
				//
				// Perform some rekalculations on input after clone, e.g. mech cooling, humidifiation
				//
				theReferenceBuildingCreatorGEG20.Apply(theReferenceBuilding);
				
				//
				// add PV considerations to refbuilding
				//
				this.thePVCalculatorGEG24.BeforeMainCalculaitionForReferenceBuilding(theReferenceBuilding, pOriginalBuilding);
				
				//
				// Set the pointer of reference PV system to original building (base building)
				//
				thePVImporterLCA.SetReferencePVSystem(theReferenceBuilding, pOriginalBuilding);
				
				//
				// check for P6 interior lighting plausibility
				//
				theCalculators.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(theReferenceBuilding, true);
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
				return null;
			}
			
			// The base is reset before the reference LCA input is computed, so any base values it
			// reads are the restored ones.
			theThermalTransmittanceOfBuildingEnvelopeCalculatorGEG20.RestoreOriginalUserProfiles(pOriginalBuilding);
			
			// The reference gets its own result object rather than the cloned one.
			theReferenceBuilding.EnergyResultsLCA = new DIN18599DataModel.LCA.ResultsLCABuilding();
			// The residential test reads the base building, not the reference.
			if (pOriginalBuilding.ResultsParameterBuilding.IsPureResidentialBuilding == false)
			{
				// Reads LCA input from the base building but writes into the reference's
				// reference-building slot.
				theLCACalculatorGEG24.CalculateAdjustedEnergyDemandForReferenceBuilding(pOriginalBuilding.theAdditionalInputLCA, theReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding);
			}
			theLCACalculatorGEG24.CalculateMaterialsList(theReferenceBuilding, theReferenceBuilding.EnergyResultsLCA.theResultsReferenceBuilding);
			
			//
			// Repeat calculation for reference building and PV
			//
			if (theP1NavigatorCalulationControl.RunTheFullCalculation(theReferenceBuilding, true,true,false,pNavigatorName,overruleSims) < 0)
			{
				// No reset follows here either, because the base was already reset above.
				return null;
			}
			
			//
			// Some last conditional adjustments due to approximation
			//
			theP1NavigatorCalulationControl.CleanUpUnusedFinalEnergyByEnergySources(pOriginalBuilding);
			theP1NavigatorCalulationControl.CleanUpUnusedFinalEnergyByEnergySources(theReferenceBuilding);
			
			
			//
			// Done
			//
			return theReferenceBuilding;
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
		/// Get the current primary energy factor
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pESrc"></param>
		/// <returns></returns>
		public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
		{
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
		/// Get the current CO2 emission factor
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pESrc"></param>
		/// <returns></returns>
		public float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
		{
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
		/// Create a new and empty building model with the given id and name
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
		/// Links the building object to the interfaces of this kernel
		/// </summary>
		/// <param name="pBuilding"></param>
		public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
		{
			// Overwrites any earlier binding to other interfaces.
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
			
			try
			{
				// Errors are reported as events and not rethrown.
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
	}
}
