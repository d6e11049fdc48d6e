/*
 * Serves as the COM-visible entry point for the heating and cooling calculation. The constructor
 * builds one of each sub-calculator, and most methods then forward a building- or zone-level step
 * to one of them, sometimes after checking whether the zone is heated, cooled or neither. No
 * method returns a value: each step reads and writes results stored on the building, zone and
 * construction-element objects, so the caller decides the order of steps. The net-energy
 * calculator is handed the same ventilation calculator instance, so the two share its state.
 * GetWindowWallRatioPerZone is the one calculation done here: it sums window and wall areas of
 * heated zones into each zone's window-wall-ratio result.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599Enumerations;
using System.Diagnostics;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;


namespace DIN18599P2Calculator
{
	#region "External interface to the dll to be used by COM clients"

	/// <summary>
	///Provides the interface to all available functionality
	/// </summary>
	[System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual),
	System.Runtime.InteropServices.ComVisible(true)]
	public class P2Calculator : IDIN18599P2Calculator
	{
		// Constructor of P2Calculator.
		// Creates one instance of each internal class.
		//

		internal BeldeRen.CalculatorsInterfaces theCalculatorsInterfaces;
		/// <summary>
		/// The sub-calculators are created in the constructor and reused for every building and
		/// zone passed to later calls.
		/// </summary>
		internal P2CalculatorTemperatures CalculatorTemperatures;
		internal P2CalculatorTransmission CalculatorTransmission;
		internal P2CalculatorVentilation CalculatorVentilation;
		internal P2CalculatorSinkSource CalculatorSinkSource;
		internal P2CalculatorRadiation CalculatorRadiation;
		internal P2CalculatorMaximumPower CalculatorMaximumPower;
		internal P2CalculatorNetEnergy CalculatorNetEnergy;
		internal P2CheckConsistency CheckConsistency;
		/// <summary>
		/// Ground calculator for the lower completion; the constructor passes an instance of it to
		/// CheckConsistency.
		/// </summary>
		internal BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion theCalculator13370Ground;
		#region "Constructor"

		/// <summary>
		/// Constructor, available in C#
		/// </summary>
		/// <param name="pAdditionalInterfaces"> AdditionalInterfaces Class for logging</param>
		public P2Calculator(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
		{
			theCalculatorsInterfaces = pCalculatorsInterfaces;

			CalculatorTemperatures = new P2CalculatorTemperatures();

			CalculatorTransmission = new P2CalculatorTransmission(pAdditionalInterfaces);

			// Ventilation is the only sub-calculator that also receives pCalculatorsInterfaces.
			CalculatorVentilation = new P2CalculatorVentilation(pAdditionalInterfaces, pCalculatorsInterfaces);

			CalculatorSinkSource = new P2CalculatorSinkSource();

			CalculatorRadiation = new P2CalculatorRadiation(pAdditionalInterfaces);

			CalculatorMaximumPower = new P2CalculatorMaximumPower();

			// Net energy receives the ventilation calculator object itself, so this must run after
			// the ventilation calculator is created, or it would receive null.
			CalculatorNetEnergy = new P2CalculatorNetEnergy(CalculatorVentilation);

			theCalculator13370Ground = new BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion();

			// The consistency checker receives the ground calculator created just above, so that
			// instance must already exist.
			CheckConsistency = new P2CheckConsistency(pAdditionalInterfaces, theCalculator13370Ground);

			theCalculator13370Ground = new BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion();
		}
		#endregion

		/// <summary>
		/// Clears the zone's result objects through the zone itself; virtual so a derived
		/// calculator can change what is reset.
		/// </summary>
		protected internal virtual void ResetZoneResults(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			pZone.ResetResultsObjects();
		}

		/// <summary>
		/// Resets per-element results for the zone and its lighting domains; pBuilding is not used
		/// here.
		/// </summary>
		protected internal virtual void CheckConstructionElements_ResetResults(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			foreach (P0ConstructionElement thisConstructionElement in pZone.ConstructionElements.Values)
			{
				CheckConsistency.ResetResultsCE(thisConstructionElement);
			}
			foreach (DIN18599DataModel.P4Lighting.P4LightingDomain thisLightingDomain in pZone.LightingDomains.Values)
			{
				// With this flag set, the domain's list is rebuilt from the zone's elements, whose
				// results the first loop has already reset, so no second reset is done for them.
				if (pZone.UseConstructionElementsFromZoneForAllLightingDomains)
				{
					thisLightingDomain.ConstructionElements.Clear();
					foreach (P0ConstructionElement thisConstructionElement in pZone.ConstructionElements.Values)
					{
						thisLightingDomain.ConstructionElements.Add(thisConstructionElement);
					}
				}
				else
				{
					// A domain's own elements need not be in the zone's collection, so their
					// results are reset here separately.
					foreach (P0ConstructionElement thisConstructionElement in thisLightingDomain.ConstructionElements)
					{
						CheckConsistency.ResetResultsCE(thisConstructionElement);
					}
				}
			}
		}

		protected internal virtual void CheckConstructionElements_ResetResults_Simplified(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			// Buildings without a simplified geometry taken from the building have nothing to
			// reset.
			if (pBuilding.SimplifiedGeometryAssigningFromBuilding == null)
				return;
			foreach (P0ConstructionElement thisConstructionElement in pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Values)
			{
				CheckConsistency.ResetResultsCE(thisConstructionElement);
			}
		}

		protected internal void CheckConstructionElements_GetA_U_etc_18599(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CheckConsistency.CheckConstructionElements_GetA_U_etc_18599(pBuilding, pZone, false);
		} // void CheckConstructionElements_GetA_U_etc_18599()

		protected internal void Calculate_HeatTransferCoefficientForTransmission(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, bool pForEnev, bool pForEnEV09)
		{
			CalculatorTransmission.CalculateSpecificHeatTransferCoefficientsForTransmission(pBuilding, pZone, pForEnev, pForEnEV09);
		}

		/// <summary>
		/// Works in two passes over the zones. Zones neither heated nor cooled get their sinks,
		/// sources and solar gains first; conditioned zones follow. For zones A (unconditioned), B
		/// (heated) and C (unconditioned), the order is A, C, then B, so every unconditioned zone
		/// has results before any conditioned zone is processed.
		/// </summary>
		protected internal void Calculate_InternalAndSolarSinksAndSources(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pForEnEV, bool pForEnEV07)
		{
			// Collects the conditioned zones for the second pass.
			System.Collections.ArrayList SaveZonePointers = new System.Collections.ArrayList();
			foreach (P0Zone thisZone in pBuilding.Zones.Values)
			{
				if (thisZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				{
					CalculatorSinkSource.DetermineInternalSinksAndSources_UnconditionedZones(pBuilding, thisZone);

					//solar heat gains and losses do not depend on consistent zone temperatures. It is therefore independent of the iteration step 
					CalculatorRadiation.DetermineSolarHeatGainsAndLosses(pBuilding, thisZone, pForEnEV, pForEnEV07);
				}
				else
				{
					SaveZonePointers.Add(thisZone);
				}
			}

			foreach (P0Zone thisZone in SaveZonePointers)
			{
				CalculatorSinkSource.DetermineInternalSinksAndSources_ConditionedZones(pBuilding, thisZone);

				//solar heat gains and losses do not depend on consistent zone temperatures. It is therefore independent of the iteration step 
				CalculatorRadiation.DetermineSolarHeatGainsAndLosses(pBuilding, thisZone, pForEnEV, pForEnEV07);
			}
		}

		protected internal void Calculate_TemperaturesForMaximumCoolingPower(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			CalculatorMaximumPower.CalculateMaximumCoolingPowerWithoutMechVent(pBuilding, pForEnEV, pForEnEV07, pForEnEV09);
		}

		protected internal void Calculate_MaximumCoolingPower_WithoutMechVent(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			CalculatorMaximumPower.CalculateMaximumCoolingPowerWithoutMechVent(pBuilding, pForEnEV, pForEnEV07, pForEnEV09);
		}

		protected internal void DetermineBasicVentilationParameters(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CalculatorVentilation.DetermineBasicVentilationParameters(pBuilding, pZone);
		}

		protected internal void CalculateHeatTransferCoefficientAirVolumeFlowsAndAirChangeRatesForMechanicalVentilation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, bool pForEnEV)
		{
			CalculatorVentilation.CalculateHeatTransferCoefficientAirVolumeFlowsAndAirChangeRatesForMechanicalVentilation(pBuilding, pZone, pForEnEV);
		}

		protected internal void Calculate_HeatTransferCoefficientForVentilation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, bool pConsiderMechanicalVentilation)
		{
			CalculatorVentilation.CalculateSpecificHeatTransferVentilation(pBuilding, pZone, pConsiderMechanicalVentilation);
		}

		protected internal void UpdateAirVolumeFlowToAdjacentZones(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CalculatorVentilation.UpdateAirVolumeFlowToAdjacentZones(pBuilding, pZone);
		}

		protected internal void Calculate_Temperatures_UnconditionedZonesMaxHeatingPower(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
		{

			CalculatorTemperatures.CalculateTemperatures_UnconditionedZonesMaxHeatingPower(pBuilding, pFirstRun, pForEnEV, pForEnEV09);
		}

		protected internal void Calculate_Temperatures_UnconditionedZones_(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
		{
			CalculatorTemperatures.CalculateTemperatures_UnconditionedZones(pBuilding, pFirstRun, pForEnEV, pForEnEV09);
		}

		protected internal void Calculate_Temperatures_UnconditionedZonesForMaxCoolingPower(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pFirstRun, bool pForEnEV, bool pForEnEV09)
		{
			CalculatorTemperatures.CalculateTemperatures_UnconditionedZonesForMaxCoolingPower(pBuilding, pForEnEV, pForEnEV09);
		}

		protected internal void Calculate_Temperatures_ConditionedZone(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CalculatorTemperatures.CalculateTemperatures_ConditionedZone(pBuilding, pZone);
		}

		/// <summary>
		/// The time constant is only determined for heated or cooled zones; other zones return
		/// without any change.
		/// </summary>
		protected internal void Calculate_TimeConstant(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				return;
			CalculatorTemperatures.DetermineTimeConstant(pBuilding, pZone);
		}

		/// <summary>
		/// Like the time constant, thermal mass is skipped for zones that are neither heated nor
		/// cooled.
		/// </summary>
		protected internal void Calculate_ThermalMass(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				return;
			CalculatorTemperatures.DetermineThermalMass(pBuilding, pZone);
		}

		/// <summary>
		/// Only cooled zones get a final maximum cooling power; unconditioned and heated-only zones
		/// return early.
		/// </summary>
		protected internal void Calculate_MaximumCoolingPower_Final(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
				return;
			if (!pZone.ResultsParameterZone.IsCooled)
				return;
			CalculatorMaximumPower.Calculate_MaximumCoolingPower_Final(pBuilding, pZone);
		}

		/// <summary>
		/// Non-heated zones are skipped without change; the maximum heating power is only
		/// calculated for heated zones.
		/// </summary>
		protected internal void Calculate_MaximumHeatingPower(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, bool pIsForEnEV, bool pForEnEV07, bool pForEnEV09)
		{
			if (pZone.ResultsParameterZone.IsHeated)
				CalculatorMaximumPower.CalculateMaximumHeatingPower(pBuilding, pZone, pIsForEnEV, pForEnEV07, pForEnEV09);

		}

		/// <summary>
		/// A zone that is both heated and cooled is run through both cases, each writing into its
		/// own balance object: Q_h_b_a for heating, Q_c_b_a for cooling. The first-iteration
		/// variants also take pForEnEV09, which later iterations do not receive.
		/// </summary>
		protected internal void Calculate_SinksAndSources_Transmission(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, bool pFirstIteration, bool pIsForEnEV, bool pIsForEnEv07, bool pForEnEV09)
		{
			if (pZone.ResultsParameterZone.IsHeated)
			{
				// The first iteration and all later ones use separate transmission routines.
				if (pFirstIteration)
				{
					CalculatorTransmission.CalculateSinksAndSourcesTransmissionForFirstIterationCaseHeating(pBuilding, pZone, pZone.P2Results.Q_h_b_a, pIsForEnEV, pIsForEnEv07, pForEnEV09);
				}
				else
				{
					CalculatorTransmission.CalculateSinksAndSourcesTransmissionForSecondAndMoreIterationCaseHeating(pBuilding, pZone, pZone.P2Results.Q_h_b_a, pIsForEnEV, pIsForEnEv07);
				}
			}
			if (pZone.ResultsParameterZone.IsCooled)
			{

				if (pFirstIteration)
				{
					CalculatorTransmission.CalculateSinksAndSourcesTransmissionForFirstIterationCaseCooling(pBuilding, pZone, pZone.P2Results.Q_c_b_a, pIsForEnEV, pIsForEnEv07, pForEnEV09);
				}
				else
				{
					CalculatorTransmission.CalculateSinksAndSourcesTransmissionForSecondAndMoreIterationCaseCooling(pBuilding, pZone, pZone.P2Results.Q_c_b_a, pIsForEnEV, pIsForEnEv07);
				}
			}
		}

		/// <summary>
		/// Uses the same ventilation method for both cases; only the balance object passed tells
		/// heating from cooling.
		/// </summary>
		protected internal void Calculate_SinksAndSources_Ventilation(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			if (pZone.ResultsParameterZone.IsHeated)
			{
				CalculatorVentilation.CalculateSinksAndSourcesVentilation(pBuilding, pZone, pZone.P2Results.Q_h_b_a);

			}
			if (pZone.ResultsParameterZone.IsCooled)
			{
				CalculatorVentilation.CalculateSinksAndSourcesVentilation(pBuilding, pZone, pZone.P2Results.Q_c_b_a);

			}
		}

		/// <summary>
		/// implemented in  case full implementation => it is done in original dll
		/// </summary>
		/// <param name="pBuilding"></param>
		/// <param name="pForEnEV"></param>
		/// <param name="pIterationStep"></param>
		protected internal virtual void Calculate_NetEnergyHeatingCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, bool pForEnEV, int pIterationStep)
		{
			// In heated zones with non-operating times, the non-operating case is calculated
			// before the operating case, both into the same heating balance. Cooled zones get a
			// single cooling calculation without that split.
			foreach (P0Zone thisZone in pBuilding.Zones.Values)
			{
				if (thisZone.ResultsParameterZone.IsHeated)
				{
					if (thisZone.bHasNonOperatingTimes)
						CalculatorNetEnergy.Calculate_NetHeatingEnergyZone(pBuilding, thisZone, thisZone.P2Results.Q_h_b_a, P2Enums.Operating.NonOperating, pIterationStep);

					CalculatorNetEnergy.Calculate_NetHeatingEnergyZone(pBuilding, thisZone, thisZone.P2Results.Q_h_b_a, P2Enums.Operating.Operating, pIterationStep);

				}

				if (thisZone.ResultsParameterZone.IsCooled)
				{
					CalculatorNetEnergy.Calculate_NetCoolingEnergyZone(pBuilding, thisZone, thisZone.P2Results.Q_c_b_a, pIterationStep);

				}
				// Only at iteration step 0, and only when the building requests it, is the result
				// of CloneOnlyMonthlyResults on the heating balance kept. This preserves the state
				// before later iterations write into Q_h_b_a again.
				if (pIterationStep == 0)
				{
					if (pBuilding.BuildingParameters.bKeepResultsBeforeFirstIteration)
					{
						if (thisZone.ResultsParameterZone.IsHeated)
						{

							thisZone.P2Results.Q_b_mthForHeatingDemandClassBeforeFirstIteration = thisZone.P2Results.Q_h_b_a.CloneOnlyMonthlyResults();
						}
					}
				}
			}
		}

		protected internal void CalculateCoolingTime(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CalculatorMaximumPower.CalculateCoolingTime(pBuilding, pZone);
		}

		protected internal void CalculateHeatingTime(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
		{
			CalculatorMaximumPower.CalculateHeatingTime(pBuilding, pZone);
		}

		protected internal void DistributeInternalGainsForHeatinCoolingSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			CalculatorNetEnergy.DistributeInternalGainsForHeatinCoolingSystem(pBuilding);
		}


		/// <summary>
		/// Passes the building's ZoneInterrelation as the second input, so the setpoint differences
		/// are worked out across related zones for the whole building at once.
		/// </summary>
		protected internal void CalculateAllSetpointTemperatureDifferences(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			CalculatorTemperatures.CalculateAllSetpointTemperatureDifferences(pBuilding, pBuilding.ZoneInterrelation);
		}


		/// <summary>
		/// For each heated zone, adds to the zone's window-wall-ratio result the window area (gross
		/// minus net of each element) in fA_W and the element area fA in fA_AW, then calls AddUp.
		/// Elements without results, or whose heating-case adjacency is Internal, add nothing.
		/// </summary>
		protected internal void GetWindowWallRatioPerZone(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			P2ResultsParameterConstructionElement theResults = null;
			P2ResultsTransmissionAndSolar theResults18599 = null;
			float fhelp = 0.0f;
			float fAwHelp = 0.0f;

			DIN18599DataModel.EnEV.ResultsEnEVWindowWallRatio ResultEnEV = null;

			//for each zone in building
			foreach (P0Zone thisZone in pBuilding.Zones.Values)
			{
				//heated zones only
				if (thisZone.ResultsParameterZone.IsHeated)
				{
					// The sums go into the result object the zone already holds; the two helpers
					// restart at zero for each zone.
					ResultEnEV = thisZone.ResultsParameterZone.EnEVWindowWallRatio;
					fAwHelp = 0.0f;
					fhelp = 0.0f;

					//for each ce in that zone
					foreach (P0ConstructionElement theCE in thisZone.ConstructionElements.Values)
					{
						theResults = theCE.ResultsParameter;
						// Looks up the element's transmission and solar results as seen from this
						// zone, by the zone's object ID.
						theResults18599 = theCE.GetResultsForCe(thisZone.strObjectID);



						// Both result objects are needed: adjacency comes from the 18599 results,
						// and the areas come from the element's parameter results.
						if ((theResults18599 != null) && (theResults18599.enAdjacentToCaseHeating != P2Enums.AdjacentTo.Internal))
						{
							if (theResults != null)
							{

								fAwHelp = theCE.fA;
								fhelp = theResults.fA_tot - theResults.fA_net; //gross minus net => frame area included

								// Differences below 0.0001 are set to zero, so rounding noise or a
								// negative value adds no window area. For example, 12.00003 minus
								// 12.0 counts as 0.
								if (fhelp < 0.0001f)
								{
									fhelp = 0.0f;
								}

								// Elements calculated with Fx are classified by construction
								// element type; all others are classified by their heating-case
								// adjacency.
								if (theResults18599.bCalculateWithFXCaseHeating) // ignore Fx=f_light
								{
									// Outside walls, system-boundary roofs and walls toward
									// unheated glazed buffers count only when fIncline exceeds 61:
									// an element at 90 counts, a roof at 45 does not.
									if ((theCE.Fx.enConstructionElementType == ConstructionElementType.Wall_Window_Ceiling_2_Outside) ||
										(theCE.Fx.enConstructionElementType == ConstructionElementType.Roof_SystemBoundary) ||
										(theCE.Fx.enConstructionElementType == ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer) || (theCE.Fx.enConstructionElementType == ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing) || (theCE.Fx.enConstructionElementType == ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing))
									{
										// 2019 changed. given up distinction between external and internal wall
										if (theCE.fIncline > 61.0f)
										{
											ResultEnEV.fA_W += fhelp;
											ResultEnEV.fA_AW += fAwHelp;
										}
									}
									else
									{
										// Walls and ceilings toward unheated space follow the same
										// incline rule. Every element in this branch, including
										// those, is written to debug output; other types add
										// nothing.
										if (theCE.Fx.enConstructionElementType == ConstructionElementType.Wall_Ceiling_2_UnheatedSpace)
										{
											if (theCE.fIncline > 61.0f)
											{
												ResultEnEV.fA_W += fhelp;
												ResultEnEV.fA_AW += fAwHelp;
											}
										}

										System.Diagnostics.Debug.WriteLine("{0}:{1}", theCE.Fx.enumConstructionElementType, theCE.strObjectID);
									}
								}
								else
								{

									// Without Fx, only outside-adjacent elements and elements
									// toward certain unconditioned zones count, and the incline is
									// not checked.
									switch (theResults18599.enAdjacentToCaseHeating)
									{
										case P2Enums.AdjacentTo.ZoneZone: //ignore
											break;

										case P2Enums.AdjacentTo.ZoneGround: // ignore
											break;

										case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone: // ignore
											break;

										case P2Enums.AdjacentTo.ZoneOutside:
											ResultEnEV.fA_W += fhelp;
											ResultEnEV.fA_AW += fAwHelp;
											break;

										// Elements bordering an unconditioned zone count only if
										// that zone qualifies under the check below.
										case P2Enums.AdjacentTo.ZoneUnconditionedZone:
											P0Zone zone2 = theCE.GetAdjacentZone(thisZone.strObjectID);
											// Counts only when the adjacent zone is found and its
											// unconditioned-zone type differs from the enum's
											// default value, cast to short to match the stored
											// field.
											if ((zone2 != null) && (zone2.enumTypeUnconditionedZone != (short)default(P2Enums.TypeUnconditionedZone)))
											{
												ResultEnEV.fA_W += fhelp;
												ResultEnEV.fA_AW += fAwHelp;
											}
											break;

										default:
											break;
									}
								}
							}
						}

					}
					// Runs once per heated zone, after all of its elements have been added.
					ResultEnEV.AddUp();


				}
			}
		}

		/// <summary>
		/// Forwards to the consistency checker, which was built with the ground calculator.
		/// </summary>
		public void CollectInformationOnLowerCompletion(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			CheckConsistency.CollectInformationOnLowerCompletion(pBuilding);
		}


		/// <summary>
		/// Forwards to the transmission calculator, which works out the correction values for the
		/// whole building.
		/// </summary>
		public void GetTemperatureCorrectionValues(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
		{
			CalculatorTransmission.GetTemperatureCorrectionValues(pBuilding);
		}
	}
	#endregion // IDIN18599P2Calculator
}  // namespace   
