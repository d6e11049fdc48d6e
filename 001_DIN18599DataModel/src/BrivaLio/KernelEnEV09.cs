/*
 * Sets up a calculation kernel for COM callers and runs the EnEV09 check of a building against a
 * reference building derived from it. The constructor fills two shared containers: one with event
 * handling, IO, method parameters and a database read from an embedded resource, and one with the
 * part calculators. Every helper object receives these same containers.
 * CalculateWithReferenceBuilding checks and calculates the caller's building, clones it into a
 * reference building, reparameterizes and calculates that clone, and then evaluates both. It
 * returns the reference building, or null on any failure. The remaining public methods hand out
 * the shared containers or forward single calculations to the calculators.
 */
using System;
using Properties = BeldeRen.Properties;
using System.IO;
using System.Runtime.InteropServices;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.EnEV;
using DIN18599P58Calculator;
using Navigator = DIN18599DataModel.P1Navigator;
using System.Xml.XPath;
using System.Xml.Xsl;
using DIN18599DataModel.SimplifiedDistribution;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel;
using DIN18599P4Calculator;
using DIN18599P7Calculator;
using DIN18599P9Calculator;

namespace BrivaLio 
{
	[ClassInterface(ClassInterfaceType.AutoDual)]
	[ComVisible(true)]
	public class KernelEnEV09 : IBrivaLio, BeldeRen.IBeldeRenBase
	{
		/// <summary>
		/// Changes the caller's building before its calculation and must undo that through
		/// RestoreOriginalUserProfiles.
		/// </summary>
		private BuildingPreparationEnEV09 buildingPreparer;
		private ReferenceHeatGenerationSetupEnEV09 referenceParameterizer;
		/// <summary>
		/// Runs the full calculation for a building and is built only after all calculators exist,
		/// because it takes both containers.
		/// </summary>
		private BeldeRen.P1NavigatorCalulationControl calculationControl;
		private EnEV09Calculation resultEvaluator;
		private ReferenceCoolingCodeCreator airConditioningAdjuster = new ReferenceCoolingCodeCreator();
		/// <summary>
		/// Shared by every calculator and helper object, and attached to each building before it is
		/// calculated, so all of them see the same events, IO and database.
		/// </summary>
		internal BeldeRen.AdditionalInterfaces additionalInterfaces = new BeldeRen.AdditionalInterfaces();
		/// <summary>
		/// Starts empty and is filled in the constructor; calculators that receive it can reach one
		/// another through it.
		/// </summary>
		internal BeldeRen.CalculatorsInterfaces calculatorsInterfaces = new BeldeRen.CalculatorsInterfaces();
		private DIN13370ForEvdaNia.DIN13370ForKernel din13370Kernel = new DIN13370ForEvdaNia.DIN13370ForKernel();
        private FenraRio.CalculationEnEV09.Supplement2CalculatorEnEV09 supplement2Calculator = new FenraRio.CalculationEnEV09.Supplement2CalculatorEnEV09();

		/// <summary>
		/// Konstruktor
		/// </summary>
		public KernelEnEV09()
		{
			// Create Events
			additionalInterfaces.theEvents = new EventHandling();

			// Create IO class
			additionalInterfaces.theIIO = new IO(additionalInterfaces);

			// Create Method Parameters
			additionalInterfaces.theMethodParameters = new MethodParameters(additionalInterfaces);

			// Create distribution class
			additionalInterfaces.theDistributionOfCEsFromBuildingToZone = new DistributeCEsFromBuildingToZone();

			//Lese methodenrelevante Daten (DataBase)
			DataTablesAndStructures DataBaseobject = null;
			// Reads the database through the IO object created above, so the IO object has to
			// exist before this step.
			using(System.IO.Stream s = new System.IO.MemoryStream(Properties.Resources.DataBase2007DAT))
			{
				DataBaseobject = additionalInterfaces.theIIO.ReadObjectFromStream(s, true) as DataTablesAndStructures;
			}

			// On a failed read the error is raised, but construction goes on and null is still
			// passed to the method parameters.
			if (DataBaseobject==null)
			{
				additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.DataBase_Error_0002, "DataBase_Error_0002", "Could not read database object. Please check.", true);
			}
			
			additionalInterfaces.theMethodParameters.SetDataBaseobject(DataBaseobject);		
			
			// create and advise calculators
			calculatorsInterfaces.CalculatorP1 = new BrivaLio.P1CalculatorEnEV09.EnEV09P1Calculator(additionalInterfaces, calculatorsInterfaces);
			// The P1 and P2 calculators also take the calculator container, which is still being
			// filled at this point, so they can only look up other calculators later, not in their
			// own constructors.
			calculatorsInterfaces.CalculatorP2 = new BrivaLio.P2CalculatorEnEV09.P2CalcEnEV09(additionalInterfaces, calculatorsInterfaces);
			calculatorsInterfaces.CalculatorP3 = new DIN18599P3Calculator.P3Calculator(additionalInterfaces);
			calculatorsInterfaces.CalculatorP4 = new BrivaLio.P4CalculatorEnEV09.P4CalcEnEV09(additionalInterfaces);
			calculatorsInterfaces.CalculatorP58 = new DIN18599P58Calculator.P58Calculator(additionalInterfaces);
			calculatorsInterfaces.CalculatorP7 = new DIN18599P7Calculator.P7Calculator(additionalInterfaces);
			calculatorsInterfaces.CalculatorP9 = new DIN18599P9Calculator.P9Calculator(additionalInterfaces);

			// Built after all seven calculators have been assigned.
			calculationControl = new BeldeRen.P1NavigatorCalulationControl(additionalInterfaces, calculatorsInterfaces);
			din13370Kernel.AdviseMethodParameters(additionalInterfaces, calculatorsInterfaces);  // notwending für die Berechnung der Jahresschichtlinien für das Erdreich (DIN13370)
			buildingPreparer = new BuildingPreparationEnEV09(additionalInterfaces);
			referenceParameterizer = new ReferenceHeatGenerationSetupEnEV09(additionalInterfaces);
			resultEvaluator = new EnEV09Calculation(additionalInterfaces);
            // Also passes this kernel, so the supplement calculator can call back into it.
            supplement2Calculator.InitFenraRio(additionalInterfaces, calculatorsInterfaces, this);

        }

		/// <summary>
		/// Same path as the KfW variant, but with the KfW overruling switched off.
		/// </summary>
		public DIN18599Building CalculateForEnEV09(DIN18599Building pOriginalBuilding)
		{
			return CalculateWithReferenceBuilding(pOriginalBuilding, false, "EnEV09");
		}

		public DIN18599Building CalculateForKfW(DIN18599Building pOriginalBuilding)
		{
			return CalculateWithReferenceBuilding(pOriginalBuilding, true, "EnEV09");
		}

		/// <summary>
		/// Runs in a fixed order: check the original, prepare it, calculate it, clone it, turn the
		/// clone into the reference building, restore the original, calculate the reference, clean
		/// up both, and evaluate. Each failure reports an error and returns null instead of
		/// throwing.
		/// </summary>
		private DIN18599Building CalculateWithReferenceBuilding(DIN18599Building originalBuilding, bool isKfW, string regulation)
		{
			// The flag is set before the null check, so it stays on the parameterizer even when
			// the call returns null early.
			referenceParameterizer.SetOverrulingForKfW(isKfW);
			if (originalBuilding == null)
			{
				if (additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.P1_Navigator_Error_0001, "P1_Navigator_Error_0001", false);
				}
				return null;
			}
			// Attaches the shared containers so the calculators below can work on this building.
			UpdateDataBaseAndReferences(originalBuilding);
			DIN18599Building building;
			try
			{
				// These checks work on the caller's object directly, before any cloning.
				calculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(originalBuilding, 10);
				calculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(originalBuilding);
				originalBuilding.GenerateZoneHVACConfig();
				calculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(originalBuilding);
				calculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(originalBuilding, true);
				calculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(originalBuilding);
			}
			catch (Exception ex)
			{
				// Exceptions of type DIN18599InternalException are not reported again here; any
				// other exception is reported with its source, message and stack trace. In both
				// cases the result is null.
				if (!(ex is DIN18599InternalException) && additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
				}
				return null;
			}
			try
			{
                // From here on, every exit path calls buildingPreparer.RestoreOriginalUserProfiles on the original building.
                // Without that call, changes made by buildingPreparer.PrepareOriginalBuildingEnEV09 would remain on the
                // caller's object.
                buildingPreparer.PrepareOriginalBuildingEnEV09(originalBuilding);
			}
			catch (Exception ex)
			{
				if (!(ex is DIN18599InternalException) && additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
				}
				buildingPreparer.RestoreOriginalUserProfiles(originalBuilding);
				return null;
			}
			// A negative return value counts as a failed calculation.
			if (calculationControl.RunTheFullCalculation(originalBuilding, true, true, false, regulation, isKfW) < 0)
			{
				if (additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", "Die Berechnung des Originalgebäudes hat Fehler verursacht. Umparametrierung abgebrochen.", false);
				}
				buildingPreparer.RestoreOriginalUserProfiles(originalBuilding);
				return null;
			}
            // The clone is taken after the original's calculation, so the reference building
            // starts from the prepared, calculated state of the original.
            building = additionalInterfaces.theIIO.CloneBuilding(originalBuilding);
			if (building == null)
			{
				if (additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", "Fehler beim Klonen des Gebäudes aufgetreten", false);
				}
				buildingPreparer.RestoreOriginalUserProfiles(originalBuilding);
				return null;
			}
			// The clone gets the shared containers again, and method parameters that carry only an
			// ID are resolved to their objects before the clone is marked as the reference
			// building.
			UpdateDataBaseAndReferences(building);
			additionalInterfaces.theMethodParameters.CheckReferenceForMethodParametersAndGetObjectIfOnlyIDIsSet(building);
			building.IsReferenceBuilding = true;
			try
			{
				// Unlike the original, the HVAC configuration is generated here before the zones
				// are prepared from their user profiles.
				calculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationBuilding(building, 10);
				building.GenerateZoneHVACConfig();
				calculatorsInterfaces.CalculatorP1.CheckConsistency.PrepareCalculationZonesAndGetValuesFromUserProfiles(building);
				// buildingPreparer.MarkExtensionZonesEnEV09 is called both before and after the consistency checks,
				// because those checks can change the values it copies from the original building.
				buildingPreparer.MarkExtensionZonesEnEV09(originalBuilding, building);
				buildingPreparer.AdjustConditioningOfZones(building);
				calculatorsInterfaces.CalculatorP1.CheckConsistency.CheckConsistencyAndCheckRelations(building);
				calculatorsInterfaces.CalculatorP3.P3Consistency.CheckLinksToACSystemUnit(building);
				buildingPreparer.MarkExtensionZonesEnEV09(originalBuilding, building);
				buildingPreparer.PrepareReferenceBuildingEnEV09(originalBuilding, building, isKfW);
				calculatorsInterfaces.CalculatorP1.CheckConsistency.DetermineNetEnergyForDHWForRefBuilding(building);
				bool considerCentralHVAC = true;
				// considerCentralHVAC is false only for an extension under the article flag
				// without full renewal of the central HVAC. For example, extension true and
				// renewal false skips the AC collection and the reference heat generation below.
				if (originalBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5)
				{
					if (originalBuilding.InputEnEV.bRenewalOfCentralHVAC_Everything)
					{
						considerCentralHVAC = true;
					}
					else
					{
						considerCentralHVAC = false;
					}
				}
				if (considerCentralHVAC)
				{
					// Only non-residential zones pass their mechanical ventilation to the AC unit
					// collection, and this happens before the cooling code lists are built from
					// it.
					foreach (P0Zone zone in building.Zones.Values)
					{
						if (zone.ResultsParameterZone.bIsNonResidentialZone)
						{
							calculatorsInterfaces.CalculatorP3.P3Consistency.CollectACInformationForUnitFromZones(building, zone, zone.ZoneVentilation.MechanicalVentilationForNonResZone, zone.ZoneVentilation.MechanicalVentilationForNonResZone.ResultsParameterMechanicalVentilation);
						}
					}
					airConditioningAdjuster.CreateCoolingCodeLists(building);
					referenceParameterizer.SetUpReferenceHeatGeneration(building, originalBuilding);
				}
				calculatorsInterfaces.CalculatorP58.CheckConsistencyP58.CheckConsistencyP6(building, true);
			}
			catch (Exception ex)
			{
				if (!(ex is DIN18599InternalException) && additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", ex.Source + ": " + ex.Message + "\r\n" + ex.StackTrace, false);
				}
				buildingPreparer.RestoreOriginalUserProfiles(originalBuilding);
				return null;
			}
			// Restored once the reference building has been prepared, so a failed reference
			// calculation below needs no restore.
			buildingPreparer.RestoreOriginalUserProfiles(originalBuilding);
			if (calculationControl.RunTheFullCalculation(building, true, true, false, regulation, isKfW) < 0)
			{
				if (additionalInterfaces.theEvents != null)
				{
					additionalInterfaces.theEvents.TriggerError((short)ErrorCodes.general_error_0001, "general_error_0001", "Die Berechnung des Referenzgebäudes hat Fehler verursacht. Umparametrierung abgebrochen.", false);
				}
				return null;
			}
			// Both buildings are cleaned up before evaluation, which compares the original with
			// the reference using the original's electrical energy source.
			calculationControl.CleanUpUnusedFinalEnergyByEnergySources(originalBuilding);
			calculationControl.CleanUpUnusedFinalEnergyByEnergySources(building);
			EvaluateResults(originalBuilding, building, originalBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy, isKfW);
			return building;
		}

		/// <summary>
		/// Calculates primary energy first and the additional parameters second. The
		/// existing-building flag and the simplified-calculation flag are taken from the original
		/// building.
		/// </summary>
		private void EvaluateResults(DIN18599Building originalBuilding, DIN18599Building referenceBuilding, P1EnergySource electricalEnergySource, bool isKfW)
		{
			resultEvaluator.CalculateEnEV09PrimaryEnergy(originalBuilding, referenceBuilding, originalBuilding.InputEnEV.bIsExistingBuilding, originalBuilding.ResultsEnEV09.bSimplifiedCalculationForNRBuildingsIsApplied, electricalEnergySource, isKfW);
			resultEvaluator.CalculateEnev09AdditionalParameter(originalBuilding, referenceBuilding);
		}

		/// <summary>
		/// Works only on the first heated zone of the existing building, and only if that zone is
		/// non-residential. The zone with the same object ID in the reference building gets the
		/// limit values. Each value is written both to the building-level result and to the
		/// zone-level result.
		/// </summary>
		private void DetermineZonePrimaryEnergyLimits(DIN18599Building existingBuilding, DIN18599Building referenceBuilding)
		{
			P0Zone pzone = null;
			P0Zone zone = null;
			for (int zoneIndex = 0; zoneIndex < existingBuilding.Zones.Count; zoneIndex++)
			{
				if ((existingBuilding.Zones[zoneIndex] as P0Zone).ResultsParameterZone.IsHeated)
				{
					pzone = (existingBuilding.Zones[zoneIndex] as P0Zone);
					break;
				}
			}
			if (pzone == null || !pzone.ResultsParameterZone.bIsNonResidentialZone)
			{
				return;
			}
			zone = referenceBuilding.GetZone(pzone.strObjectID);
			if (zone != null)
			{
				ResultsEnEVPrimaryEnergy q_p_exist = existingBuilding.ResultsEnEV09.Q_p_exist;
				Navigator.P1EnergySummary primaryEnergyNonRenewable = pzone.PrimaryEnergyNonRenewable;
				ResultsEnEVPrimaryEnergy q_p_zone = pzone.ResultsEnEV09.Q_p_zone;
				ResultsEnEVPrimaryEnergy q_p_max = referenceBuilding.ResultsEnEV09.Q_p_max;
				Navigator.P1EnergySummary primaryEnergyNonRenewable2 = zone.PrimaryEnergyNonRenewable;
				ResultsEnEVPrimaryEnergy q_p_zone2 = zone.ResultsEnEV09.Q_p_zone;
				float value = 0f;
				// The existing side is scaled by 1.1. The reference side is scaled by 1.1, or by
				// 1.1 × 1.4 = 1.54 when the building is an existing building.
				float num = 1.1f;
				float referenceFactor = 1.1f;
				if (existingBuilding.InputEnEV.bIsExistingBuilding)
				{
					referenceFactor *= 1.4f;
				}
				// Heating, lighting and ventilation are set only when the zone's flags allow it.
				// Otherwise those fields keep their earlier values, while cooling, DHW and
				// production are always overwritten.
				if (pzone.ResultsEnEV09.bConsiderHeating)
				{
					value = primaryEnergyNonRenewable.GetTotalHeating() * num;
					q_p_exist.fHeating = (q_p_zone.fHeating = value);
					value = primaryEnergyNonRenewable2.GetTotalHeating() * referenceFactor;
					q_p_max.fHeating = (q_p_zone2.fHeating = value);
				}
				value = 0f;
				// Cooling comes from the entered areas, not from calculated energy. For example, 2
				// and 100 give 2×650 + 100×50 = 6300, then 6930 for the existing side and 9702 for
				// the reference side at 1.54.
				if (existingBuilding.InputEnEV.fAreaOfCooledServerRoom > 0.0001f)
				{
					value = existingBuilding.InputEnEV.fAreaOfCooledServerRoom * 650f;
				}
				if (existingBuilding.InputEnEV.fAreaOfCooledServiceArea > 0.0001f)
				{
					// An area above the threshold raises an error but is still added to the value.
					if (existingBuilding.InputEnEV.fAreaOfCooledServiceArea > 450.01f && additionalInterfaces.theEvents != null)
					{
						additionalInterfaces.theEvents.TriggerError(existingBuilding.strObjectID, (short)ErrorCodes.EnEV_Error_0006, "EnEV_Error_0006", "", true);
					}
					value += existingBuilding.InputEnEV.fAreaOfCooledServiceArea * 50f;
				}
				q_p_exist.fCooling = (q_p_zone.fCooling = value * num);
				q_p_max.fCooling = (q_p_zone2.fCooling = value * referenceFactor);
				value = primaryEnergyNonRenewable.GetTotalDHW() * num;
				q_p_exist.fDHW = (q_p_zone.fDHW = value);
				value = primaryEnergyNonRenewable2.GetTotalDHW() * referenceFactor;
				q_p_max.fDHW = (q_p_zone2.fDHW = value);
				if (pzone.ResultsEnEV09.bConsiderLigthing)
				{
					value = primaryEnergyNonRenewable.GetTotalLighting() * num;
					q_p_exist.fLighting = (q_p_zone.fLighting = value);
					value = primaryEnergyNonRenewable2.GetTotalLighting() * referenceFactor;
					q_p_max.fLighting = (q_p_zone2.fLighting = value);
				}
				if (pzone.ResultsEnEV09.bConsiderAuxVentilation)
				{
					value = primaryEnergyNonRenewable.GetTotalVentilation() * num;
					q_p_exist.fVentilation = (q_p_zone.fVentilation = value);
					value = primaryEnergyNonRenewable2.GetTotalVentilation() * referenceFactor;
					q_p_max.fVentilation = (q_p_zone2.fVentilation = value);
				}
				// Production comes from the whole-building totals, not from the zone, and is
				// written only to the building-level results.
				q_p_exist.fProd = existingBuilding.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * num;
				q_p_max.fProd = referenceBuilding.PrimaryEnergyNonRenewable.Q_p.Q_x.fValue * referenceFactor;
				// Totals are summed only after every component has been set.
				q_p_exist.AddUp();
				q_p_zone.AddUp();
				q_p_max.AddUp();
				q_p_zone2.AddUp();
			}
		}

		/// <summary>
		/// Schnittstelle DIN18599EventHandling
		/// </summary>
		public EventHandling GetEventHandling()
		{
			if (additionalInterfaces == null || additionalInterfaces.theEvents == null)
			{
				return null;
			}
			return additionalInterfaces.theEvents;
		}

		/// <summary>
		/// Schnittstelle DIN18599EventHandling
		/// </summary>
		public void ReplaceEventHandler(IDIN18599EventHandling pEventHandling)
		{
			// An EventHandling is taken as it is; any other implementation gets a new EventHandling that
			// passes it each warning and error.
			additionalInterfaces.theEvents = EventHandling.ForHost(pEventHandling);
		}

		/// <summary>
		/// Schnittstelle MethodParemeters DIN18599
		/// </summary>
		public MethodParameters GetMethodParameters()
		{
			return additionalInterfaces.theMethodParameters;
		}

		/// <summary>
		/// Schnittstelle IO DIN18599
		/// </summary>
		public IO GetIO()
		{
			return additionalInterfaces.theIIO;
		}


		/// <summary>
		/// Builds a text block with fixed lines and the version of the assembly that holds this
		/// class.
		/// </summary>
		public string GetKernelVersion()
		{
			return "evdania for DIN V 18599" + "\r\n"
				+ "Bravavex Institut für Bauphysik" + "\r\n"
				+ "Copyright: 2006" + "\r\n"
				+ "Version: " + this.GetType().Assembly.GetName().Version;
		}

		public void ExitEngine()
		{
		}

		public BeldeRen.AdditionalInterfaces GetAdditionalInterfaces()
		{
			return additionalInterfaces;
		}

		public object GetCalculatorsInterfaces()
		{
			return calculatorsInterfaces;
		}

		/// <summary>
		/// Attaches the kernel's interfaces only when the building has none, while
		/// UpdateDataBaseAndReferences always replaces them.
		/// </summary>
		public short CalculateHeatTransferToGroundDIN13370(DIN18599Building pBuilding)
		{
			if (pBuilding.AdditionalInterfaces == null)
			{
				pBuilding.AdditionalInterfaces = additionalInterfaces;
			}
			return din13370Kernel.CalculateHeatTransferToGroundDIN13370(pBuilding, true);
		}

		public bool CalculateSupplement2(DIN18599Building pBuilding)
		{
			return supplement2Calculator.CalculateSupplement2(pBuilding);
		}

		public DIN18599Building NewBuilding()
		{
			return new DIN18599Building(additionalInterfaces);
		}

		public DIN18599Building NewBuilding(string pID, string pName)
		{
			return new DIN18599Building(pID, pName, additionalInterfaces);
		}

        /// <summary>
        /// A missing energy source gives 0. Without a building, the source's non-renewable factor
        /// is returned whatever factor type was asked for. Otherwise the P1 calculator determines
        /// the factor.
        /// </summary>
        public float GetPrimaryEnergyFactor(DIN18599Building pBuilding, P1EnergySource pESrc, TypeOfPrimaryEnergyFactor pTypeOfPrimaryEnergyFactor)
        {
            if (pESrc == null)
            {
                return 0f;
            }
            if (pBuilding == null)
            {
                return pESrc.ff_p_notRenewable;
            }
            return calculatorsInterfaces.CalculatorP1.GetPrimaryEnergyFactor(pBuilding, pESrc, pTypeOfPrimaryEnergyFactor);
        }

		/// <summary>
		/// A missing source gives 0, and without a building the source's own CO2 value is returned.
		/// Otherwise the P1 calculator determines the factor.
		/// </summary>
		public float GetCO2EmissionFactor(DIN18599Building pBuilding, P1EnergySource pESrc)
		{
			if (pESrc == null)
			{
				return 0f;
			}
			if (pBuilding == null)
			{
				return pESrc.fCO2;
			}
			return calculatorsInterfaces.CalculatorP1.GetCO2EmissionFactor(pBuilding, pESrc);
		}

		/// <summary>
		/// Always replaces the building's interfaces with this kernel's containers.
		/// </summary>
		public void UpdateDataBaseAndReferences(DIN18599Building pBuilding)
		{
			pBuilding.AdditionalInterfaces = additionalInterfaces;
		}


		public void SetLicence(string pLicenceString)
		{
		}

	}
}
