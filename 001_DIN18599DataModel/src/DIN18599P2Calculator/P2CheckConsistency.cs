/*
 * Works out, for each construction element of a zone and each window in it, the boundary condition
 * for heating and for cooling, the U-value and solar parameters, the thermal-bridge surcharge and
 * the resulting heat transfer coefficients. It then sums the element areas per boundary type for
 * the zone and the building. Results go into result objects that ResetResultsCE and ResetResultsFS
 * create fresh, and several later steps add to them with +=, so a reset has to come before each
 * run. Per element, the element-only results are computed first and copied into the combined
 * element-plus-window set. Each window then adds its share to that set and to the element's total
 * area. A later pass fills only daylight values for windows the first pass left unmarked, and
 * problems are reported through theAdditionalInterfaces.theEvents when it is set.
 */
namespace DIN18599P2Calculator {
	using System;
	using BeldeRen;
	using BeldeRen.DIN13370Calculator;
	using DIN18599DataModel.P0GeneralModel;
	using DIN18599DataModel.P2HeatingCooling;
	using DIN18599DataModel.P4Lighting;
	using DIN18599DataModel.DIN18599Enumerations;
	using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;

	// Entscheidung, welche Bedingungen für eine Berechnung herangezogen werden
	internal class P2CheckConsistency {

		/// <summary>
		/// Supplies the event sink used for every warning and error here, plus the method-parameter
		/// providers for Fx values and EnEV reference values.
		/// </summary>
		internal AdditionalInterfaces theAdditionalInterfaces;
		internal Calculator13370LowerCompletion theCalculator13370Ground;

		/// <summary>
		/// Both collaborators are stored as given and read later by the check methods; nothing is
		/// validated here.
		/// </summary>
		internal P2CheckConsistency(AdditionalInterfaces pAdditionalInterfaces, Calculator13370LowerCompletion pCalculator13370Ground) {
			theAdditionalInterfaces = pAdditionalInterfaces;
			theCalculator13370Ground = pCalculator13370Ground;
		}

		/// <summary>
		/// Replaces every result object on the element with a new instance, so values from an
		/// earlier run cannot carry into the sums that the check methods build with +=.
		/// </summary>
		public virtual void ResetResultsCE(P0ConstructionElement pCE) {
			pCE.ResultsParameter = new P2ResultsParameterConstructionElement();
			pCE.ResultsCe_Zone1 = new P2ResultsTransmissionAndSolar();
			pCE.ResultsCe_Zone2 = new P2ResultsTransmissionAndSolar();
			pCE.ResultsCeFs_Zone1 = new P2ResultsTransmissionAndSolar();
			pCE.ResultsCeFs_Zone2 = new P2ResultsTransmissionAndSolar();
			// Each per-zone result set is tagged with the zone on that side, so the first and
			// second adjacent zones keep separate heating and cooling results for the same
			// element.
			pCE.ResultsCe_Zone1.strZoneID = pCE.strAdjacentZoneID1;
			pCE.ResultsCe_Zone2.strZoneID = pCE.strAdjacentZoneID2;
			pCE.ResultsCeFs_Zone1.strZoneID = pCE.strAdjacentZoneID1;
			pCE.ResultsCeFs_Zone2.strZoneID = pCE.strAdjacentZoneID2;
			// Windows are reset together with their element, so a full element reset also clears
			// the flag that marks a window's check as done.
			foreach (P0FenestrationSystem tempFS in pCE.FenestrationSystems) {
				ResetResultsFS(tempFS);
			}
		}
		/// <summary>
		/// Gives the window its own new result objects, which in turn clears bConsistencyCheckDone
		/// and lets the lighting-only pass pick the window up again.
		/// </summary>
		public virtual void ResetResultsFS(P0FenestrationSystem pFS) {
			pFS.ResultsParameter = new P2ResultsParameterFenestrationSystem();
			pFS.ResultsFs_Zone1 = new P2ResultsTransmissionAndSolar();
			pFS.ResultsFs_Zone2 = new P2ResultsTransmissionAndSolar();
			// The window's zone IDs are taken from the element it sits in through ContainedIn, so
			// a window always reports the same two zones as its host element.
			pFS.ResultsFs_Zone1.strZoneID = pFS.ContainedIn.strAdjacentZoneID1;
			pFS.ResultsFs_Zone2.strZoneID = pFS.ContainedIn.strAdjacentZoneID2;
		}

		/// <summary>
		/// Runs the zone in a fixed order. All elements are checked first, including their windows.
		/// The lighting-only pass follows for windows still unmarked, then the elements of lighting
		/// domains that do not share the zone's element list. Area totals and the thermal-bridge
		/// hook come last, because they read fA_tot and the boundary conditions the earlier steps
		/// produced.
		/// </summary>
		protected internal virtual void CheckConstructionElements_GetA_U_etc_18599(DIN18599Building pBuilding, P0Zone pZone, bool WithOverrulingForKfW) {
			// When the zone has no user profile, this 0.9 is the window ventilation factor handed
			// down to every element and window check of the zone.
			float theF_v_UP = 0.9F;
			if (pZone.BoundaryCondition.UserProfile != null) {
				theF_v_UP = pZone.BoundaryCondition.UserProfile.fF_v;
			}

			// This loop must finish for the zone before the lighting pass below, because it sets
			// bConsistencyCheckDone on each window it fully processes and the lighting pass skips
			// those.
			foreach (P0ConstructionElement tempCE in pZone.ConstructionElements.Values) {
				CheckConstructionElementAndItsFenestrationSystemsAndGetA_U_etc_18599(pBuilding, pZone, tempCE, theF_v_UP, WithOverrulingForKfW);
			}
			// Picks up windows whose element stopped early, for example an element that is
			// internal in both cases or lacks ground data, so they still get daylight values.
			foreach (P0ConstructionElement tempCE in pZone.ConstructionElements.Values) {
				CheckConsistencyCEForLightingOnly(pBuilding, pZone, tempCE, theF_v_UP);
			}

			// Lighting domains with their own element lists are only visited when the zone does
			// not hand its elements to all domains; otherwise those elements were already covered
			// by the zone loop above.
			foreach (P4LightingDomain tempLD in pZone.LightingDomains.Values) {
				if (!pZone.UseConstructionElementsFromZoneForAllLightingDomains) {
					foreach (P0ConstructionElement tempCE in tempLD.ConstructionElements) {
						CheckConsistencyCEForLightingOnly(pBuilding, pZone, tempCE, theF_v_UP);
					}
				}
			}

			// Must come after the element loops, since it sums the fA_tot values that the window
			// checks have enlarged.
			GetHeatTransferringArea(pBuilding, pZone);
			GetThermalBrigdesForHeatTransferringArea(pBuilding, pZone);
		}
		/// <summary>
		/// Returns at once when the building has no simplified geometry or its element map is null
		/// or empty; otherwise each element goes to the simplified per-element check.
		/// </summary>
		protected internal virtual void CheckConstructionElements_GetA_U_etc__SimplifiedAssigning(DIN18599Building pBuilding) {
			if (pBuilding.SimplifiedGeometryAssigningFromBuilding?.ConstructionElements == null) {
				return;
			}
			if (pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count < 1) {
				return;
			}

			// The per-element simplified check has an empty body in this class, so this loop only
			// has an effect when a derived type overrides that virtual method.
			foreach (P0ConstructionElement tempCE in pBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Values) {
				CheckConstructionElementAndItsFenestrationSystemsAndGet_U_etc_Simplified(pBuilding, tempCE);
			}
		}

		// Den Wert für die Methode 18599 aus Bauteil und Zone vorher in Variablen kopieren
		protected internal virtual void CheckConstructionElementAndItsFenestrationSystemsAndGetA_U_etc_18599(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, bool WithOverrulingForKfW) {
			// theResParam is the element-wide parameter set, while theResultsCeZoneX is the result
			// set for the side of the element that faces pZone; the element-only values go there.
			P2ResultsParameterConstructionElement theResParam = pCE.ResultsParameter;
			P2ResultsTransmissionAndSolar theResultsCeZoneX = pCE.GetResultsForCe(pZone.strObjectID);

			// Areas below 0.0001 are written back to the element as exactly 0, so every later
			// product with the area also comes out as 0.
			if (pCE.fA < 0.0001F) {
				pCE.fA = 0.0F;
			}

			bool IamHeatedToUnconditionedOrOutside = false;
			bool IAmHeatedToFloor = false;
			bool IAmCooled = false;

			// Net and total start equal to the element's own area. Each window later adds its area
			// to fA_tot only, e.g. wall 20 plus window 4 gives fA_tot 24 and fA_net 20.
			theResParam.fA_tot = theResParam.fA_net = pCE.fA;

			// Innenbedingung setzen
			switch (pCE.enumAdjacentTo) {
				// Heating condition between two zones. If no adjacent zone is found, a warning is
				// raised and the element is treated as an outside wall with solar gains. With both
				// zones unheated it is Internal. With both heated it is ZoneZone only if the zone
				// interrelation asks for heat transfer, otherwise Internal. With exactly one side
				// heated it becomes ZoneUnconditionedZone.
				case (short)AdjacentTo.ZoneZone: {
					P0Zone ZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
					if (ZoneAdjacent == null) {
						//Fehler: Adjacent keine Zone/unkonditioniert/Zone gefunden
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
						theResParam.bHasSolarGains = true;
						IamHeatedToUnconditionedOrOutside = true;
					} else {
						if (!pZone.ResultsParameterZone.IsHeated && !ZoneAdjacent.ResultsParameterZone.IsHeated) {
							theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.Internal;
						} else if (pZone.ResultsParameterZone.IsHeated && ZoneAdjacent.ResultsParameterZone.IsHeated) {
							if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferHeating(pZone.strObjectID, ZoneAdjacent.strObjectID)) {
								theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneZone;
							} else {
								theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.Internal;
							}
						} else {
							theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
							// Solar gains are only switched on when the neighbour is neither
							// heated nor cooled and its unconditioned-zone type is not Internal;
							// in every other mixed case bHasSolarGains keeps its earlier value.
							if (ZoneAdjacent.ResultsParameterZone.IsNeitherHeatedNorCooled) {
								theResParam.bHasSolarGains = (ZoneAdjacent.enumTypeUnconditionedZone != (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.TypeUnconditionedZone.Internal);//Solargewinne wenn nicht Draussenluftvolumen
							}
							IamHeatedToUnconditionedOrOutside = true;
						}
					}
				}
				break;
				case (short)AdjacentTo.ZoneOutside: {
					theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
					theResParam.bHasSolarGains = true;
					IamHeatedToUnconditionedOrOutside = true;
				}
				break;
				// A ground element is marked for the DIN 13370 ground value and raises
				// IAmHeatedToFloor, which later requires HeatTransferToGroundProperty to exist.
				case (short)AdjacentTo.ZoneGround: {
					theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
					theResParam.bHasSolarGains = false;
					IamHeatedToUnconditionedOrOutside = true;
					IAmHeatedToFloor = true;
					theResultsCeZoneX.bUseValueOfDIN13370 = true;
				}
				break;
				// An element declared as facing an unconditioned zone takes no transmission in the
				// heating case here; enumAdjacentTo values not listed leave the heating condition
				// as the reset left it.
				case (short)AdjacentTo.ZoneUnconditionedZone: {
					theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.Internal;
				}
				break;
			}

			// evtl. Überschreibung durch Nutzung des Fx-Wertes
			if (IamHeatedToUnconditionedOrOutside && pZone.ResultsParameterZone.IsHeated && pCE.Fx.bCalculateCaseHeatingWithFx) {
				theResultsCeZoneX.bCalculateWithFXCaseHeating = true;
				
				// A NotDefined type warns and falls back to outside with solar gains. Roof and
				// outside-wall types map to outside. Unheated attic, basement and space types map
				// to unconditioned without gains, and glazed buffer types to unconditioned with
				// gains. All ground and floor types map to ground with the DIN 13370 value and the
				// floor flag switched off, so their Fx handles the ground loss instead.
				switch (pCE.Fx.enumConstructionElementType) {
					case (short)P2Enums.ConstructionElementType.NotDefined: {//Schranke
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0017");
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
						theResParam.bHasSolarGains = true;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Roof_SystemBoundary:  //Dach, Kellerdecke oder Decke
					case (short)P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside: {//Fenster
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
						theResParam.bHasSolarGains = true;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:  
					case (short)P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic: 
					case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation: 
					case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
					case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate:
					case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace: { 
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
						theResParam.bHasSolarGains = false;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
					case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
					case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing: {
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
						theResParam.bHasSolarGains = true;
					}
					break;
					case (short)P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:
					case (short)P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground: {
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
						theResParam.bHasSolarGains = false;
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
					}
					break;
					case (short)P2Enums.ConstructionElementType.SimplifiedToGround:
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
					case (short)P2Enums.ConstructionElementType.Elevated_Floor:
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter://WU und B1 und B2
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
					case (short)P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces: {//HDS
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
						theResParam.bHasSolarGains = false;
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
					}
					break;
					// Wall_Ceiling_2_LowHeatedSpace is treated as facing an unconditioned zone,
					// without solar gains and without the ground value.
					case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace: {
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;//Haus beheizt, daher unkonditioniert
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
						theResParam.bHasSolarGains = false;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows: {//unbeheizt
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
						theResParam.bHasSolarGains = false;
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows: {
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
						theResParam.bHasSolarGains = false;
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
					}
					break;
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
					case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep: {
						theResultsCeZoneX.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
						theResParam.bHasSolarGains = false;
						IAmHeatedToFloor = false;
						theResultsCeZoneX.bUseValueOfDIN13370 = false;
					}
					break;
				}

				// For a NotDefined Fx type the factor is set to 1 at this point, whether or not an
				// override was wanted.
				if (pCE.Fx.enumConstructionElementType == (short)P2Enums.ConstructionElementType.NotDefined) {
					theResParam.fFx = 1F; ;//wird immer berücksichtigt, egal ob man eine Überschreibung haben will.	
				}
			}

			// check, ob Kühlung berücksichtigt werden muss
			if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0) {
				if (pZone.ResultsParameterZone.IsCooled) {
					IAmCooled = false;
				} else {
					// P2Results.Theta_u_c kann auch für beheizte Zonen berechnet werden, deshalb noch zusätzlicher Check mit IsConsideredForCalculationUncooledZones 
					bool CalculateSnaPgLeft = false;
					// Theta_u_c can also exist for heated zones, so its presence alone is not
					// enough; the zone must also be flagged for the uncooled-zone calculation.
					if (pZone.P2Results.Theta_u_c != null && pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones) {
						CalculateSnaPgLeft = true;
					}

					if (CalculateSnaPgLeft) {
						if (pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled) {
							IAmCooled = true;
						} else {
							IAmCooled = false;
						}
					} else {
						IAmCooled = true;
					}
				}
			} else {
				IAmCooled = true;
			}

			// Außenbedingung setzen
			if (!IAmCooled) {
				// When this block is skipped, the cooling condition stays as the reset left it,
				// and only the heating case decides whether the element counts.
				switch (pCE.enumAdjacentTo) {
					case (short)AdjacentTo.ZoneZone: {
						P0Zone ZoneAdjacent = pCE.GetAdjacentZone(pZone.strObjectID);
						if (ZoneAdjacent == null) {
							//Fehler: Adjacent keine Zone/unkonditioniert/Zone gefunden
							theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");
							theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;
						} else {
							// This follows the heating logic with IsCooled in place of IsHeated.
							// In the mixed case the element counts as Internal when the uncooled
							// side, this zone first and then the neighbour, fulfils summer heat
							// protection; only otherwise is it ZoneUnconditionedZone.
							if (!pZone.ResultsParameterZone.IsCooled && !ZoneAdjacent.ResultsParameterZone.IsCooled) {
								theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.Internal;
							} else if (pZone.ResultsParameterZone.IsCooled && ZoneAdjacent.ResultsParameterZone.IsCooled) {
								if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferCooling(pZone.strObjectID, ZoneAdjacent.strObjectID)) {
									theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.ZoneZone;
								} else {
									theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.Internal;

								}
							} else {
								if (!pZone.ResultsParameterZone.IsCooled && pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled) {
									theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.Internal;
								} else if (!ZoneAdjacent.ResultsParameterZone.IsCooled && ZoneAdjacent.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled) {
									theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.Internal;
								} else {
									theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.ZoneUnconditionedZone;
								}
							}
						}
					}
					break;
					case (short)AdjacentTo.ZoneOutside: {
						theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;
					}
					break;
					// Cooling against ground switches the floor flag and the DIN 13370 value back
					// on, even when the Fx override cleared them for heating.
					case (short)AdjacentTo.ZoneGround: {
						theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.ZoneGround;
						IAmHeatedToFloor = true;
						theResultsCeZoneX.bUseValueOfDIN13370 = true;
					}
					break;
					case (short)AdjacentTo.ZoneUnconditionedZone: {
						theResultsCeZoneX.enAdjacentToCaseCooling = AdjacentTo.Internal;
					}
					break;
				}
			}

			// An element that is Internal for both heating and cooling only defines interior
			// conditions, so it gets no U-value, no coefficients and no window processing here;
			// its windows are then left to the lighting-only pass.
			if (theResultsCeZoneX.enAdjacentToCaseHeating == AdjacentTo.Internal && theResultsCeZoneX.enAdjacentToCaseCooling == AdjacentTo.Internal) {
				return;          	//kein Berechnung weiter ausführen. Bauteil dient ausschließlich zur Definition der internen Randbedingungen
			}


			// Heattransfercoefficientproperty holen wegen Fehlerprüfung
			P2HeatTransmissionCoefficientDIN13370 theHeatTransferProperty = null;
			// A ground element without HeatTransferToGroundProperty raises an error on the zone
			// and stops here, so neither U-values nor window results are produced for it.
			if (IAmHeatedToFloor) {
				theHeatTransferProperty = pCE.HeatTransferToGroundProperty;
				if (theHeatTransferProperty == null) {
					theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 25, "P2_Calculator_Error_0001", true);
					return;
				}

				// A ground property with L_s below 0.0001 only warns, naming the element, unless
				// the element's DIN 13370 ground data says it need not be considered.
				if (theHeatTransferProperty.fL_s < 0.0001F && !pCE.DIN13370Ground.bNotNecessaryToBeConsidered) {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0001", "Bauteil: " + pCE.strName + " (" + pCE.strObjectID + ")");
				}
			}

			// U-Werte gemäß DIN 18599 holen
			switch ((P0ConstructionElement.enumUseWhichHeatTransferCoefficientForCE)pCE.enumUseWhichHeatTransferCoefficient) {
				case P0ConstructionElement.enumUseWhichHeatTransferCoefficientForCE.Construction: {
					GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, theResParam);
				}
				break;
				case P0ConstructionElement.enumUseWhichHeatTransferCoefficientForCE.DesignValue: {
					GetCEValues_Defaults(pBuilding, pZone, pCE, pF_v_UP, theResParam);
				}
				break;
				case P0ConstructionElement.enumUseWhichHeatTransferCoefficientForCE.EnEV09: {
					// Under EnEV09 a conditioned zone must have an element type other than none,
					// otherwise an error is raised. The code still goes on to the reference
					// lookup.
					if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled &&
					(P0ConstructionElement.enumEnEV09BaseClass)pCE.enumEnEV09ConstructionElementType == P0ConstructionElement.enumEnEV09BaseClass.none) {
						theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065", true);
					}
					if ((P0ConstructionElement.enumEnEV09BaseClass)pCE.enumEnEV09ConstructionElementType == P0ConstructionElement.enumEnEV09BaseClass.ExistingWall ||
					(P0ConstructionElement.enumEnEV09BaseClass)pCE.enumEnEV09ConstructionElementType == P0ConstructionElement.enumEnEV09BaseClass.ExistingCeiling ||
					(P0ConstructionElement.enumEnEV09BaseClass)pCE.enumEnEV09ConstructionElementType == P0ConstructionElement.enumEnEV09BaseClass.ExistingWindow ||
					(P0ConstructionElement.enumEnEV09BaseClass)pCE.enumEnEV09ConstructionElementType == P0ConstructionElement.enumEnEV09BaseClass.ExistingUpperFloor) {
						GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, theResParam);
					} else {
						GetCEValues_Reference(pBuilding, pZone, pCE, pF_v_UP, theResParam);
					}
				}
				break;
			}

			// Fx holen
			theResParam.fFx = theAdditionalInterfaces.theP2MethodParameters.GetFx(pBuilding, pCE, pCE.Fx.enumConstructionElementType, pCE.Fx.fB, theResParam.fU, pZone.strObjectID);
			theResultsCeZoneX.fH_T_net = theResParam.fA_net * theResParam.fU;

			// WB holen
			float fDeltaU_wbDIN13370 = pCE.fdelta_U_wb_calculated;  // erstmal die Bauteilwerte holen
			P0ConstructionElement.enumModeThermalBridgeCE theModeThermalBridge = (P0ConstructionElement.enumModeThermalBridgeCE)pCE.enumModeThermalBridge;
			switch (theModeThermalBridge) {
				case P0ConstructionElement.enumModeThermalBridgeCE.Take_from_Zone: {
					// dann Zonenwerte holen falls gefragt wird ob die Zonenwerte verwendet werden sollen
					fDeltaU_wbDIN13370 = pZone.fdelta_U_wb_calculated;
					theModeThermalBridge = (P0ConstructionElement.enumModeThermalBridgeCE)pZone.enumModeThermalBridge;
				}
				break;
			}

			// Fixed-surcharge modes multiply the net area by a set value. SimpleThermalBridging
			// with an area of 20 gives 20 x 0.1 = 2.0. A mode with no matching case leaves
			// fDeltaU_wb and fH_T_wb unchanged.
			switch (theModeThermalBridge) {
				case P0ConstructionElement.enumModeThermalBridgeCE.Without: {
					theResParam.fDeltaU_wb = 0.0F;
					theResultsCeZoneX.fH_T_wb = 0.0F;
				}
				break;
				case P0ConstructionElement.enumModeThermalBridgeCE.SimpleThermalBridging: {
					theResParam.fDeltaU_wb = 0.1F;
					theResultsCeZoneX.fH_T_wb = theResParam.fA_net * theResParam.fDeltaU_wb;
				}
				break;
				case P0ConstructionElement.enumModeThermalBridgeCE.ExtraLowThermalBridging: {
					theResParam.fDeltaU_wb = 0.15F;
					theResultsCeZoneX.fH_T_wb = theResParam.fA_net * theResParam.fDeltaU_wb;
				}
				break;
				case P0ConstructionElement.enumModeThermalBridgeCE.LowThermalBridging: {
					theResParam.fDeltaU_wb = 0.05F;
					theResultsCeZoneX.fH_T_wb = theResParam.fA_net * theResParam.fDeltaU_wb;
				}
				break;
				case P0ConstructionElement.enumModeThermalBridgeCE.BeiplanBiPV: {
					theResParam.fDeltaU_wb = 0.03F;
					theResultsCeZoneX.fH_T_wb = theResParam.fA_net * theResParam.fDeltaU_wb;
				}
				break;
				case P0ConstructionElement.enumModeThermalBridgeCE.AccordingToDIN13370: {
					theResParam.fDeltaU_wb = fDeltaU_wbDIN13370;					//Wert aus DIN 13370
					theResultsCeZoneX.fH_T_wb = theResParam.fA_net * fDeltaU_wbDIN13370;
				}
				break;
				// For numeric proof the surcharge stays 0 and the bridge part is the sum of length
				// times psi over the element's linear bridges, e.g. 5 x 0.05 + 3 x 0.1 = 0.55. An
				// empty or missing list only warns and leaves 0.
				case P0ConstructionElement.enumModeThermalBridgeCE.AccordingToNumericProof: {
					theResParam.fDeltaU_wb = 0.0F;
					theResultsCeZoneX.fH_T_wb = 0.0F;
					if (pCE.LinearThermalBridges == null || pCE.LinearThermalBridges.Count < 1) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0003");
					} else {
						foreach (P2LinearThermalBridge temp in pCE.LinearThermalBridges) {
							theResultsCeZoneX.fH_T_wb += (temp.fL * temp.fPhi);
						}
					}
				}
				break;
			}
			// Continuing the example with net 6.0 and bridges 2.0, the element total is 8.0. The
			// heating and cooling buckets below take this total.
			theResultsCeZoneX.fH_T_tot = theResultsCeZoneX.fH_T_net + theResultsCeZoneX.fH_T_wb;
			//***************************************************************************************
			//* Innen- und Außenbedingungen so eintragen, dass Heiz- und Kühlberechnung getrennt läuft
			//***************************************************************************************
			switch (theResultsCeZoneX.enAdjacentToCaseHeating) {
				case AdjacentTo.ZoneZone: {
					theResultsCeZoneX.Heating.fH_T_iz = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneOutside: {
					theResultsCeZoneX.Heating.fH_T_D = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneUnconditionedZone: {
					theResultsCeZoneX.Heating.fH_T_iu = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneGround: {
					if (theResultsCeZoneX.bUseValueOfDIN13370) {
						theResultsCeZoneX.fH_T_net = theResultsCeZoneX.fH_T_tot = theResultsCeZoneX.Heating.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
					} else {
						theResultsCeZoneX.Heating.fH_T_s = theResultsCeZoneX.fH_T_tot;
					}

				}
				break;
				case AdjacentTo.UnconditionedZoneUnconditionedZone: {
					// keine Fehlerermittlung
				}
				break;
			}
			// AddUp on the heating set runs only after its single bucket has been filled for this
			// element.
			theResultsCeZoneX.Heating.AddUp();

			// Cooling uses the same bucket mapping as heating, but keyed on the cooling condition,
			// so the two cases can place the same total in different buckets.
			switch (theResultsCeZoneX.enAdjacentToCaseCooling) {
				case AdjacentTo.ZoneZone: {
					theResultsCeZoneX.Cooling.fH_T_iz = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneOutside: {
					theResultsCeZoneX.Cooling.fH_T_D = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneUnconditionedZone: {
					theResultsCeZoneX.Cooling.fH_T_iu = theResultsCeZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneGround: {
					if (theResultsCeZoneX.bUseValueOfDIN13370) {
						theResultsCeZoneX.fH_T_net = theResultsCeZoneX.fH_T_tot = theResultsCeZoneX.Cooling.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
					} else {
						theResultsCeZoneX.Cooling.fH_T_s = theResultsCeZoneX.fH_T_tot;
					}

				}
				break;
				case AdjacentTo.UnconditionedZoneUnconditionedZone: {
					// keine Fehlerermittlung
				}
				break;
			}
			theResultsCeZoneX.Cooling.AddUp();
			// Ergebnisse auf CE und FS übergeben
			TransferResultsFromCEToCeAndFS(theResultsCeZoneX, pCE.GetResultsForCeAndFs(pZone.strObjectID));

			// FS holen
			foreach (P0FenestrationSystem tempF in pCE.FenestrationSystems) {
				// Windows run after the element's thermal bridge step, since Take_from_CE reads
				// the element's fDeltaU_wb and the window adopts the conditions just copied.
				CheckFenestrationSystemAndGetA_U_etc_18599(pBuilding, pZone, pCE, tempF, pF_v_UP);
			}

		}
		/// <summary>
		/// Empty in this class; the simplified geometry loop only does work when a derived type
		/// overrides it.
		/// </summary>
		protected internal virtual void CheckConstructionElementAndItsFenestrationSystemsAndGet_U_etc_Simplified(DIN18599Building pBuilding, P0ConstructionElement pCE) {

		}

		/// <summary>
		/// Copies field by field the conditions, Fx flags, the DIN 13370 flag, both bucket sets and
		/// the three totals. The target keeps its own zone ID from the reset.
		/// </summary>
		internal void TransferResultsFromCEToCeAndFS(P2ResultsTransmissionAndSolar pResCE, P2ResultsTransmissionAndSolar pResCeFs) {
			pResCeFs.enAdjacentToCaseHeating = pResCE.enAdjacentToCaseHeating;
			pResCeFs.bCalculateWithFXCaseHeating = pResCE.bCalculateWithFXCaseHeating;
			pResCeFs.enAdjacentToCaseCooling = pResCE.enAdjacentToCaseCooling;
			pResCeFs.bCalculateWithFXCaseCooling = pResCE.bCalculateWithFXCaseCooling;
			pResCeFs.bUseValueOfDIN13370 = pResCE.bUseValueOfDIN13370;

			pResCeFs.Heating.fValue = pResCE.Heating.fValue;
			pResCeFs.Heating.fH_T_D = pResCE.Heating.fH_T_D;
			pResCeFs.Heating.fH_T_iu = pResCE.Heating.fH_T_iu;
			pResCeFs.Heating.fH_T_iz = pResCE.Heating.fH_T_iz;
			pResCeFs.Heating.fH_T_s = pResCE.Heating.fH_T_s;

			pResCeFs.Cooling.fValue = pResCE.Cooling.fValue;
			pResCeFs.Cooling.fH_T_D = pResCE.Cooling.fH_T_D;
			pResCeFs.Cooling.fH_T_iu = pResCE.Cooling.fH_T_iu;
			pResCeFs.Cooling.fH_T_iz = pResCE.Cooling.fH_T_iz;
			pResCeFs.Cooling.fH_T_s = pResCE.Cooling.fH_T_s;

			pResCeFs.fH_T_tot = pResCE.fH_T_tot;
			pResCeFs.fH_T_net = pResCE.fH_T_net;
			pResCeFs.fH_T_wb = pResCE.fH_T_wb;
		}

		/// <summary>
		/// A missing construction raises an error and returns, leaving U and solar parameters as
		/// the reset left them. Otherwise U comes from the construction, and solar parameters are
		/// filled only when the element has solar gains.
		/// </summary>
		private void GetCEValues_Construction(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pResParamCE) {
			if (pCE.Construction == null) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0001", true);
				return;
			}
			pResParamCE.fU = pCE.Construction.fU;

			if (pResParamCE.bHasSolarGains) {
				pResParamCE.fAlpha = GetAlpha(pCE);

				// Transparent thermal insulation needs R_e, F_F and g_TI. Each value at or below
				// 0.0001 warns and takes a default of 0.04, 1 or 0.35.
				if (pCE.Construction.bHasTransparentThermalInsulation) {
					if (pCE.Construction.fR_e > 0.0001F) {
						pResParamCE.fR_e = pCE.Construction.fR_e;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "R_e");
						pResParamCE.fR_e = 0.04F;
					}

					if (pCE.Construction.fF_F > 0.0001F) {
						pResParamCE.fF_F = pCE.Construction.fF_F;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "F_f");
						pResParamCE.fF_F = 1F;
					}

					if (pCE.Construction.fg_TI > 0.0001F) {
						pResParamCE.fg_TI = pCE.Construction.fg_TI;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");
						pResParamCE.fg_TI = 0.35F;
					}

					// If F_w is already included in g_TI, both F_w and alpha are forced to 1 so
					// the factor is not applied twice. Otherwise F_w comes from the construction,
					// or 0.9 with a warning.
					if (pCE.Construction.bF_wAlreadyConsideredInG_TI) {
						pResParamCE.fF_w = 1F;
						pResParamCE.fAlpha = 1F;
					} else {
						if (pCE.Construction.fF_w > 0.0001F) {
							pResParamCE.fF_w = pCE.Construction.fF_w;
						} else {
							theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");
							pResParamCE.fF_w = 0.9F;
						}
					}
				} else {
					// Opaque elements with gains get an emissivity and the external surface
					// resistance R_se, which defaults to 0.04 when the construction gives 0.0001
					// or less.
					pResParamCE.fepsilon = GetEpsilon(pCE);
					if (pCE.Construction.fR_se > 0.0001F) {
						pResParamCE.fR_se = pCE.Construction.fR_se;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "R_se");
						pResParamCE.fR_se = 0.04F;
					}
				}
			}

		}
		/// <summary>
		/// Design values: a U below 0.0001 raises an error but is still used. Alpha, epsilon and
		/// R_se 0.04 are set whether or not the element has solar gains.
		/// </summary>
		private void GetCEValues_Defaults(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pResParamCE) {
			if (pCE.fU_design < 0.0001F) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0064", true);
			}
			pResParamCE.fU = pCE.fU_design;
			pResParamCE.fAlpha = GetAlpha(pCE);
			pResParamCE.fepsilon = GetEpsilon(pCE);
			pResParamCE.fR_se = 0.04F;
		}

		private void GetCEValues_Reference(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pResParamCE) {
			float fU_Max;
			float fU_Ref;
			// The reference U and the maximum U come from the EnEV catalogue by element type,
			// residential or non-residential use, and whether the heating setpoint is at least 19;
			// all other option flags are passed as false.
			theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, false, out fU_Ref, out fU_Max);

			pResParamCE.fU = pResParamCE.fU_Ref = fU_Ref;
			pResParamCE.fU_Max = fU_Max;

			if (pResParamCE.bHasSolarGains) {
				// Reference elements use the EnEV default alpha, 0.8 for dark roofs or else 0.5,
				// and ignore any alpha given on the element or its construction.
				pResParamCE.fAlpha = GetAlphaDefaultsFromEnEV(pCE);

				// The transparent insulation branch needs an actual construction; without one, the
				// default epsilon and R_se 0.04 are used instead.
				if ((pCE.Construction != null) && (pCE.Construction.bHasTransparentThermalInsulation == true)) {
					if (pCE.Construction.fR_e > 0.0001F) {
						pResParamCE.fR_e = pCE.Construction.fR_e;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "R_e");
						pResParamCE.fR_e = 0.04F;
					}

					if (pCE.Construction.fF_F > 0.0001F) {
						pResParamCE.fF_F = pCE.Construction.fF_F;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "F_f");
						pResParamCE.fF_F = 1F;
					}

					if (pCE.Construction.fg_TI > 0.0001F) {
						pResParamCE.fg_TI = pCE.Construction.fg_TI;
					} else {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");
						pResParamCE.fg_TI = 0.35F;
					}

					if (pCE.Construction.bF_wAlreadyConsideredInG_TI) {
						pResParamCE.fF_w = 1F;
						pResParamCE.fAlpha = 1F;
					} else {
						if (pCE.Construction.fF_w > 0.0001F) {
							pResParamCE.fF_w = pCE.Construction.fF_w;
						} else {
							theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");
							pResParamCE.fF_w = 0.9F;
						}
					}
				} else {
					pResParamCE.fepsilon = GetEpsilonDefaultsFromEnEV(pCE);
					pResParamCE.fR_se = 0.04F;
				}
			}
		}

		/// <summary>
		/// Window results are built from the host element's state, so the element check must
		/// already have run for the same zone. The window takes over the element's conditions, Fx
		/// value, Fx flags and solar-gain flag.
		/// </summary>
		private void CheckFenestrationSystemAndGetA_U_etc_18599(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, float pF_v_UP) {
			P2ResultsParameterConstructionElement theResParamCE = pCE.ResultsParameter;
			P2ResultsParameterFenestrationSystem theResParamFS = pFS.ResultsParameter;
			P2ResultsTransmissionAndSolar theResultsFsZoneX = pFS.GetResultsForFs(pZone.strObjectID);
			P2ResultsTransmissionAndSolar theResultsCeFsZoneX = pCE.GetResultsForCeAndFs(pZone.strObjectID);

			theResultsFsZoneX.bCalculateWithFXCaseHeating = theResultsCeFsZoneX.bCalculateWithFXCaseHeating;
			theResultsFsZoneX.bCalculateWithFXCaseCooling = theResultsCeFsZoneX.bCalculateWithFXCaseCooling;

			theResParamFS.bConsiderThisCEForFurtherIterations = theResParamCE.bConsiderThisCEForFurtherIterations;
			theResultsFsZoneX.enAdjacentToCaseHeating = theResultsCeFsZoneX.enAdjacentToCaseHeating;
			theResultsFsZoneX.enAdjacentToCaseCooling = theResultsCeFsZoneX.enAdjacentToCaseCooling;
			theResParamFS.fFx = theResParamCE.fFx;
			theResParamFS.bHasSolarGains = theResParamCE.bHasSolarGains;

			// A window area below 0.0001 is written back as 0. The window's area then becomes its
			// own net and total, and it is added to the element's fA_tot.
			if (pFS.fA < 0.0001F) {
				pFS.fA = 0.0F;
			}
			theResParamFS.fA_net = theResParamFS.fA_tot = pFS.fA;
			theResParamCE.fA_tot += pFS.fA;

			// Check auf richtige Standardnutzung
			if (theResParamFS.bHasSolarGains) {
				if (!pZone.ResultsParameterZone.bIsNonResidentialZone && (P0FenestrationSystem.enumFenestrationSolarProtection)pFS.enumTypeSolarProtection == P0FenestrationSystem.enumFenestrationSolarProtection.DIN18599_Sonnenschutz) {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0022");
					pFS.enumTypeSolarProtection = (short)P0FenestrationSystem.enumFenestrationSolarProtection.None;
				}
				// A ventilation factor above 0.01 from the window is used, otherwise the zone's
				// pF_v_UP. The solar branch of each value method below assigns fF_V again with its
				// own fallbacks.
				if (pFS.fF_V > 0.01F) {
					theResParamFS.fF_V = pFS.fF_V;
				} else {
					theResParamFS.fF_V = pF_v_UP;
				}
			}

			// Same source choice as for elements: the window component, direct design values, or
			// EnEV09 reference values, with existing windows and glazed doors under EnEV09 using
			// the real window.
			switch ((P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS)pFS.enumUseWhichHeatTransferCoefficient) {
				case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.Window: {
					GetFSValues_Window(pBuilding, pZone, pCE, pFS, theResParamFS, pF_v_UP);
				}
				break;
				case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.DesignValue: {
					GetFSValues_DirectEntry(pBuilding, pZone, pCE, pFS, theResParamFS, pF_v_UP);
				}
				break;
				case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.EnEV09: {
					if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled &&
						(P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)pFS.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.none) {
						theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065", true);
					}
					if ((P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)pFS.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.ExistingWindow ||
						(P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)pFS.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.ExistingDoorWithGlazing) {
						GetFSValues_Window(pBuilding, pZone, pCE, pFS, theResParamFS, pF_v_UP);
					} else {
						GetFSEValues_Reference(pBuilding, pZone, pCE, pFS, theResParamFS, pF_v_UP);
					}
				}
				break;
			}
			// The net coefficient uses the window's own area, e.g. 4 x 1.3 = 5.2.
			theResultsFsZoneX.fH_T_net = pFS.fA * theResParamFS.fU;

			switch ((P0FenestrationSystem.enumModeThermalBridgeFS)pFS.enumModeThermalBridge) {
				// Take_from_CE reuses the element's surcharge, so with 0.1 the window above gets 4
				// x 0.1 = 0.4 and a total of 5.6.
				case P0FenestrationSystem.enumModeThermalBridgeFS.Take_from_CE: {
					theResParamFS.fDeltaU_wb = theResParamCE.fDeltaU_wb;
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.Without: {
					theResParamFS.fDeltaU_wb = 0.0F;
					theResultsFsZoneX.fH_T_wb = 0.0F;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.SimpleThermalBridging: {
					theResParamFS.fDeltaU_wb = 0.1F;
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.ExtraLowThermalBridging: {
					theResParamFS.fDeltaU_wb = 0.15F;
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.LowThermalBridging: {
					theResParamFS.fDeltaU_wb = 0.05F;
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.AccordingToDIN13370: {
					theResParamFS.fDeltaU_wb = pFS.fdelta_U_wb_calculated;          //Wert aus DIN 13370
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.BeiplanBiPV: {
					theResParamFS.fDeltaU_wb = 0.03F;
					theResultsFsZoneX.fH_T_wb = theResParamFS.fA_net * theResParamFS.fDeltaU_wb;
				}
				break;
				case P0FenestrationSystem.enumModeThermalBridgeFS.AccordingToNumericProof: {
					theResParamFS.fDeltaU_wb = 0.0F;
					theResultsFsZoneX.fH_T_wb = 0.0F;
					// Numeric proof for a window: its linear bridges are listed on the element and
					// count once, with the element; the window adds none of its own.
					if (pCE.LinearThermalBridges == null || pCE.LinearThermalBridges.Count < 1) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0003");
					}
				}
				break;
			}
			theResultsFsZoneX.fH_T_tot = theResultsFsZoneX.fH_T_net + theResultsFsZoneX.fH_T_wb;

			// Each window total is written both to its own bucket and fValue and added to the same
			// bucket of the combined set. With an element total of 8.0 and a window of 5.6, an
			// outside wall ends at 13.6.
			switch (theResultsFsZoneX.enAdjacentToCaseHeating) {
				case AdjacentTo.ZoneZone: {
					theResultsFsZoneX.Heating.fValue = theResultsFsZoneX.Heating.fH_T_iz = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Heating.fH_T_iz += theResultsFsZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneOutside: {
					theResultsFsZoneX.Heating.fValue = theResultsFsZoneX.Heating.fH_T_D = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Heating.fH_T_D += theResultsFsZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneUnconditionedZone: {
					theResultsFsZoneX.Heating.fValue = theResultsFsZoneX.Heating.fH_T_iu = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Heating.fH_T_iu += theResultsFsZoneX.fH_T_tot;
				}
				break;
				// A window condition of ground adds nothing to either result set.
				case AdjacentTo.ZoneGround: {
					// kann so eigentlich nicht vorkommen, denn bei FS zwischen Zonen und gegen die Erde wird dies nicht unterstützt
				}
				break;
				case AdjacentTo.UnconditionedZoneUnconditionedZone: {
					// keine Fehlerermittlung
				}
				break;
			}
			switch (theResultsFsZoneX.enAdjacentToCaseCooling) {
				case AdjacentTo.ZoneZone: {
					theResultsFsZoneX.Cooling.fValue = theResultsFsZoneX.Cooling.fH_T_iz = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Cooling.fH_T_iz += theResultsFsZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneOutside: {
					theResultsFsZoneX.Cooling.fValue = theResultsFsZoneX.Cooling.fH_T_D = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Cooling.fH_T_D += theResultsFsZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneUnconditionedZone: {
					theResultsFsZoneX.Cooling.fValue = theResultsFsZoneX.Cooling.fH_T_iu = theResultsFsZoneX.fH_T_tot;
					theResultsCeFsZoneX.Cooling.fH_T_iu += theResultsFsZoneX.fH_T_tot;
				}
				break;
				case AdjacentTo.ZoneGround: {
					// kann so eigentlich nicht vorkommen, denn bei FS zwischen Zonen und gegen die Erde wird dies nicht unterstützt
				}
				break;
				case AdjacentTo.UnconditionedZoneUnconditionedZone: {
					// keine Fehlerermittlung
				}
				break;
			}
			// The combined sets are summed again after each window. Total, net and bridge parts
			// accumulate, so two windows of 5.6 on an element of 8.0 give 19.2.
			theResultsCeFsZoneX.Heating.AddUp();
			theResultsCeFsZoneX.Cooling.AddUp();
			theResultsCeFsZoneX.fH_T_tot += theResultsFsZoneX.fH_T_tot;
			theResultsCeFsZoneX.fH_T_net += theResultsFsZoneX.fH_T_net;
			theResultsCeFsZoneX.fH_T_wb += theResultsFsZoneX.fH_T_wb;
			// Marks the window as fully processed so CheckConsistencyCEForLightingOnly skips it.
			theResParamFS.bConsistencyCheckDone = true;
		}
		/// <summary>
		/// Alpha is taken from the element if above 0.0001, then from its construction, then 0.8
		/// for dark painted roofs, else 0.5.
		/// </summary>
		protected internal virtual float GetAlpha(P0ConstructionElement pCE) {
			if (pCE.falpha > 0.0001F) {
				return pCE.falpha;
			} else if (pCE.Construction != null && pCE.Construction.falpha > 0.0001F) {
				return pCE.Construction.falpha;
			} else if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV) {
				return 0.8F;
			} else {
				return 0.5F;
			}
		}
		protected internal virtual float GetAlphaDefaultsFromEnEV(P0ConstructionElement pCE) {
			if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV) {
				return 0.8F;
			} else {
				return 0.5F;
			}
		}
		/// <summary>
		/// Epsilon comes from the element when above 0.0001, otherwise 0.8; the EnEV variant below
		/// always gives 0.8.
		/// </summary>
		protected internal virtual float GetEpsilon(P0ConstructionElement pCE) {
			if (pCE.fepsilon > 0.0001F) {
				return pCE.fepsilon;
			} else {
				return 0.8F;
			}
		}
		protected internal virtual float GetEpsilonDefaultsFromEnEV(P0ConstructionElement pCE) {
			return 0.8F;
		}

		/// <summary>
		/// A missing window component raises an error and returns with no values set, since no
		/// other source is available.
		/// </summary>
		private void GetFSValues_Window(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			// Keine andere Vorbelegung möglich
			if (pFS.Window == null) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0008", true);
				return;
			}

			// Prüfung auf Werte
			if (pFS.Window.fU < 0.01F) {
				theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "U");
				pResParamFS.fU = 0.0F;               //evtl. Fehlereintrag?? nehme an, dass die Komponente keine Transmissionswärme abgibt
			} else {
				pResParamFS.fU = pFS.Window.fU;     //Wert von der Komponente
			}

			// Solar values are read only when the window has gains. F_F defaults to 0.7, while g
			// and tau below 0.01 warn and become 0.
			if (pResParamFS.bHasSolarGains) {
				if (pFS.Window.fF_F > 0.0001F) {
					pResParamFS.fF_F = pFS.Window.fF_F;
				} else {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "f_F");
					pResParamFS.fF_F = 0.7F;
				}
				if (pFS.Window.fg_perpendicular < 0.01F) {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_senkrecht");
					pResParamFS.fg = 0.0F;
				} else {
					pResParamFS.fg = pFS.Window.fg_perpendicular;
				}
				if (pFS.Window.ftau_D65_SNA < 0.01F) {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "tau_D65_SNA");
					pResParamFS.ftau_D_65_SNA = 0.0F;
				} else {
					pResParamFS.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
				}
				// Both branches take g_tot from the window, or from fg_tot_Reference in a
				// reference building when that is above 0.0001. A result below 0.01 warns and
				// becomes 0.
				if (pZone.ResultsParameterZone.IsCooled) {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				} else {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				}
				// Fensterventilation
				if (pFS.fF_V > 0.0001F) {
					pResParamFS.fF_V = pFS.fF_V;
				} else {
					if (pZone.BoundaryCondition.UserProfile != null) {
						if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F) {
							pResParamFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
						} else {
							pResParamFS.fF_V = 0.9F;
						}
					} else {
						pResParamFS.fF_V = 0.9F;
					}
				}
				// Tau is assigned again from the window and scaled by its three k factors, e.g.
				// 0.7 x 0.9 x 0.95 x 0.85 = 0.509.
				pResParamFS.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
				pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;
			}
		}
		/// <summary>
		/// Missing design U, g or tau each raise an error, but the values are still copied as
		/// given.
		/// </summary>
		private void GetFSValues_DirectEntry(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			// Prüfung auf Werte
			if (pFS.fU_design < 0.0001F) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0064", true);
			}
			if (pFS.fg_design < 0.0001F) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0066", true);
			}
			if (pFS.ftau_d_65_SNA_design < 0.0001F) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0067", true);
			}

			pResParamFS.fU = pFS.fU_design;
			pResParamFS.fg = pFS.fg_design;
			pResParamFS.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design;
			// Without window k factors, the fixed product 0.7 x 0.9 x 0.85 = 0.5355 is used, e.g.
			// tau 0.8 gives 0.428.
			pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;

			// Direct entry fixes F_F at 0.7 and fills g_tot and F_V the same way as the window
			// method.
			if (pResParamFS.bHasSolarGains) {
				pResParamFS.fF_F = 0.7F;
				if (pZone.ResultsParameterZone.IsCooled) {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				} else {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				}
				// Fensterventilation
				if (pFS.fF_V > 0.0001F) {
					pResParamFS.fF_V = pFS.fF_V;
				} else {
					if (pZone.BoundaryCondition.UserProfile != null) {
						if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F) {
							pResParamFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
						} else {
							pResParamFS.fF_V = 0.9F;
						}
					} else {
						pResParamFS.fF_V = 0.9F;
					}
				}
			}
		}
		private void GetFSEValues_Reference(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			float fU_Max = 0.0F;
			float fU_Ref = 0.0F;
			float fg_Ref = 0.0F;
			float ftau_D_65_SNA_Ref = 0.0F;
			// U, g and tau all come from the EnEV reference catalogue for the window type, with
			// the same zone flags as for elements and the remaining options false.
			theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out fU_Ref, out fg_Ref, out ftau_D_65_SNA_Ref, out fU_Max);
			pResParamFS.fU = pResParamFS.fU_Ref = fU_Ref;
			pResParamFS.fU_Max = fU_Max;
			pResParamFS.fg = fg_Ref;
			pResParamFS.ftau_D_65_SNA = ftau_D_65_SNA_Ref;
			pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;

			// abhängig von der Gesamtenergiedurchlässigkeit 
			if (pResParamFS.bHasSolarGains) {
				// F_F is the only value taken from a real window component, and only when one
				// exists with a value above 0.0001; otherwise it warns and uses 0.7.
				if (pFS.Window != null && pFS.Window.fF_F > 0.0001F) {
					pResParamFS.fF_F = pFS.Window.fF_F;
				} else {
					theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "f_F");
					pResParamFS.fF_F = 0.7F;
				}
				if (pZone.ResultsParameterZone.IsCooled) {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				} else {
					pResParamFS.fg_tot = pFS.fg_tot;
					if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001F) {
						pResParamFS.fg_tot = pFS.fg_tot_Reference;
					}
					if (pResParamFS.fg_tot < 0.01F) {
						theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");
						pResParamFS.fg_tot = 0.0F;
					}
				}
				// Fensterventilation
				if (pFS.fF_V > 0.0001F) {
					pResParamFS.fF_V = pFS.fF_V;
				} else {
					if (pZone.BoundaryCondition.UserProfile != null) {
						if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F) {
							pResParamFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
						} else {
							pResParamFS.fF_V = 0.9F;
						}
					} else {
						pResParamFS.fF_V = 0.9F;
					}
				}
			}
		}

		/// <summary>
		/// Zones that are neither heated nor cooled add nothing. For the others, each element
		/// counts with its fA_tot, wall plus windows, under its heating condition only.
		/// </summary>
		private void GetHeatTransferringArea(DIN18599Building pBuilding, P0Zone pZone) {
			if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled) {
				return;
			}

			P0HeatTransferringArea theZoneArea = pZone.ResultsParameterZone.A;
			P2ResultsParameterConstructionElement theResParam;
			P2ResultsTransmissionAndSolar theResults = null;

			P0HeatTransferringArea buildingArea = pBuilding.ResultsParameterBuilding.A;
			foreach (P0ConstructionElement tempCE in pZone.ConstructionElements.Values) {
				theResParam = tempCE.ResultsParameter;
				theResults = tempCE.GetResultsForCeAndFs(pZone.strObjectID);
				if (theResults.enAdjacentToCaseHeating != AdjacentTo.Internal) {

					// Elements flagged for exclusion still count in the boundary sums below, but
					// not in the area used for the thermal bridge surcharge.
					if (!tempCE.bExcludeThisForHeatTransferringAreaForHeatBridges) {
						pZone.ResultsParameterZone.fA_for_WBCalculation += theResParam.fA_tot;
					}

					// Zone-to-zone area goes only into the zone sum, while outside, unconditioned
					// and ground areas go into both the zone and the building sums. A 20 m² wall
					// with a 4 m² window facing outside adds 24 to both A_D values.
					switch (theResults.enAdjacentToCaseHeating) {
						case AdjacentTo.UnconditionedZoneUnconditionedZone: {
							//keine Berücksichtigung, es bleibt auf dieser Ebene jede Transmission durch nicht konditionierte
							//zwischen zwei nicht konditionierten Zonen unberücksichtigt.
						}
						break;
						case AdjacentTo.ZoneZone: {
							theZoneArea.fA_iz += theResParam.fA_tot;
						}
						break;
						case AdjacentTo.ZoneOutside: {
							theZoneArea.fA_D += theResParam.fA_tot;
							buildingArea.fA_D += theResParam.fA_tot;
						}
						break;
						case AdjacentTo.ZoneUnconditionedZone: {
							theZoneArea.fA_iu += theResParam.fA_tot;
							buildingArea.fA_iu += theResParam.fA_tot;
						}
						break;
						case AdjacentTo.ZoneGround: {
							theZoneArea.fA_s += theResParam.fA_tot;
							buildingArea.fA_s += theResParam.fA_tot;
						}
						break;
					}
				}
			}
			// Both area objects are totalled after each zone, so the building sum reflects every
			// zone processed so far.
			theZoneArea.AddUp();
			buildingArea.AddUp();
		}
		/// <summary>
		/// Handles only windows with a result parameter set whose full check has not run. They get
		/// daylight and reference values, but no transmission coefficients.
		/// </summary>
		private void CheckConsistencyCEForLightingOnly(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP) {
			P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS enumUseWhichHeatTransferCoefficient = 0;
			P2ResultsParameterFenestrationSystem theResParamFS = null;
			foreach (P0FenestrationSystem tempFen in pCE.FenestrationSystems) {
				enumUseWhichHeatTransferCoefficient = (P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS)tempFen.enumUseWhichHeatTransferCoefficient;

				theResParamFS = tempFen.ResultsParameter;
				if (theResParamFS != null && !theResParamFS.bConsistencyCheckDone) {
					// The heating condition is copied directly from the element's adjacency,
					// without the heated and unheated decision used in the full check.
					tempFen.GetResultsForFs(pZone.strObjectID).enAdjacentToCaseHeating = pCE.enAdjacentTo;

					// Solar gains are always assumed here, and F_V follows the same 0.01 threshold
					// and zone fallback as the full window check.
					theResParamFS.bHasSolarGains = true;
					if (tempFen.fF_V > 0.01F) {
						theResParamFS.fF_V = tempFen.fF_V;
					} else {
						theResParamFS.fF_V = pF_v_UP;
					}

					switch (enumUseWhichHeatTransferCoefficient) {
						case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.Window: {
							GetFSValues_WindowForLightingOnly(pBuilding, pZone, pCE, tempFen, theResParamFS, pF_v_UP);
						}
						break;
						case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.DesignValue: {
							GetFSValues_DirectEntryForLightingOnly(pBuilding, pZone, pCE, tempFen, theResParamFS, pF_v_UP);
						}
						break;
						case P0FenestrationSystem.enumUseWhichHeatTransferCoefficientForFS.EnEV09: {
							// Keine Fehlermöglichkeit bei NONE&Zone-Zone --> warum sollte angegeben werden, welche Komponenten zwischen den Zonen sind, wenn nicht beheizt wird!!!
							if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled &&
								(P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)tempFen.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.none) {
								theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065", true);
							}
							if ((P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)tempFen.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.ExistingWindow ||
							(P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass)tempFen.enumEnEV09FenestrationSystemType == P0FenestrationSystem.enumEnEV09FenestrationSystemBaseClass.ExistingDoorWithGlazing) {
								GetFSValues_WindowForLightingOnly(pBuilding, pZone, pCE, tempFen, theResParamFS, pF_v_UP);
							} else {
								GetFSEValues_ReferenceForLightingOnly(pBuilding, pZone, pCE, tempFen, theResParamFS, pF_v_UP);
							}
						}
						break;
					}
				}
			}
		}
		/// <summary>
		/// Reference values are fetched even when the window component is missing, so they are
		/// available for later output before the method returns.
		/// </summary>
		private void GetFSValues_WindowForLightingOnly(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			// die Werte werden nur für die spätere Ausgabe benötigt
			float fU_Max = 0.0F;
			float fU_Ref = 0.0F;
			float fg_Ref = 0.0F;
			float ftau_D_65_SNA_Ref = 0.0F;

			// Keine andere Vorbelegung möglich
			if (pFS.Window == null) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0008", true);
			}

			theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out fU_Ref, out fg_Ref, out ftau_D_65_SNA_Ref, out fU_Max);
			pResParamFS.fU_Ref = fU_Ref; pResParamFS.fU_Max = fU_Max; pResParamFS.ftau_D_65_SNA_Ref = ftau_D_65_SNA_Ref; pResParamFS.fg_Ref = fg_Ref;

			if (pFS.Window == null)
				return;

			// A tau below 0.01 warns and falls back to the reference tau, not to 0 as in the full
			// window check, and is then scaled by the window's k factors.
			if (pFS.Window.ftau_D65_SNA < 0.01F) {
				theAdditionalInterfaces.theEvents?.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "tau_D65_SNA");
				pResParamFS.ftau_D_65_SNA = ftau_D_65_SNA_Ref;
			} else {
				pResParamFS.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
			}
			pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;

		}
		/// <summary>
		/// Design U, g and tau are copied as given after the tau check, with the reference values
		/// stored next to them and the fixed 0.5355 factor applied to tau.
		/// </summary>
		private void GetFSValues_DirectEntryForLightingOnly(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			float fU_Max = 0.0F;
			float fU_Ref = 0.0F;
			float fg_Ref = 0.0F;
			float ftau_D_65_SNA_Ref = 0.0F;

			// Prüfung auf Werte
			if (pFS.ftau_d_65_SNA_design < 0.0001F) {
				theAdditionalInterfaces.theEvents?.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0067", true);
			}
			theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out fU_Ref, out fg_Ref, out ftau_D_65_SNA_Ref, out fU_Max);
			pResParamFS.fU_Ref = fU_Ref; pResParamFS.fU_Max = fU_Max; pResParamFS.ftau_D_65_SNA_Ref = ftau_D_65_SNA_Ref; pResParamFS.fg_Ref = fg_Ref;

			pResParamFS.fU = pFS.fU_design;
			pResParamFS.fg = pFS.fg_design;
			pResParamFS.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design;
			pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;
		}
		/// <summary>
		/// Every value is taken from the EnEV reference catalogue and stored both as the working
		/// value and as its reference copy.
		/// </summary>
		private void GetFSEValues_ReferenceForLightingOnly(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResParamFS, float pF_v_UP) {
			float fU_Max = 0.0F;
			float fU_Ref = 0.0F;
			float fg_Ref = 0.0F;
			float ftau_D_65_SNA_Ref = 0.0F;
			theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out fU_Ref, out fg_Ref, out ftau_D_65_SNA_Ref, out fU_Max);
			pResParamFS.fU = pResParamFS.fU_Ref = fU_Ref;
			pResParamFS.fU_Max = fU_Max;
			pResParamFS.fg = pResParamFS.fg_Ref = fg_Ref;
			pResParamFS.ftau_D_65_SNA = pResParamFS.ftau_D_65_SNA_Ref = ftau_D_65_SNA_Ref;
			pResParamFS.ftau_eff_D65_SNA = pResParamFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;
		}

		/// <summary>
		/// Has no body in this class; CheckConstructionElements_GetA_U_etc_18599 calls it last for
		/// each zone, so an override sees the finished area sums.
		/// </summary>
		public virtual void GetThermalBrigdesForHeatTransferringArea(DIN18599Building pBuilding, P0Zone pZone) {
		}

		/// <summary>
		/// Has no body in this class.
		/// </summary>
		public virtual void CollectInformationOnLowerCompletion(DIN18599Building pBuilding) {
		}
	}
}
