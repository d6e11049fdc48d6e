/*
 * Classifies each construction element of a zone as bordering outside air, ground, another zone,
 * an unconditioned zone or nothing, separately for heating and cooling. It then turns the
 * element's area and U-value into heat transfer coefficients for both cases. The main override
 * runs in a fixed order: heating adjacency, optional Fx heating override, cooling adjacency where
 * the zone's cooling state calls for it, ground check, U-value lookup, heating H_T, cooling H_T,
 * result transfer, and then each fenestration system. Heating and cooling share fH_T_tot, so the
 * cooling step reads it after the heating ground case may have replaced it. Smaller overrides set
 * the window incline factor, a default emissivity and building-level ground data.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using BeldeRen.DIN13370Calculator;

namespace VelteVo.P2Calculator2025
{
    internal class P2CheckConsistency2025 : SyraTia.P2Calculator2018.P2CheckConsistency2018
    {
        internal P2CheckConsistency2025(AdditionalInterfaces pAdditionalInterfaces, Calculator13370LowerCompletion pLowerCompletion)
            : base(pAdditionalInterfaces, pLowerCompletion)
        {
        }

        /// <summary>
        /// Fills the element's results for the given zone. pF_v_UP is passed on to the U-value
        /// getters and to every fenestration system check, and WithOverrulingForKfW goes only to
        /// the U-value getters. The method returns early, with no U-value, no H_T and no window
        /// checks, when both cases are Internal or when a ground element lacks its ground property.
        /// </summary>
        protected internal override void CheckConstructionElementAndItsFenestrationSystemsAndGetA_U_etc_18599(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, bool WithOverrulingForKfW)
        {
            #region EnEV09-Column must be given
            // Raised only for the real building and only for zones that are heated or cooled.
            // Processing goes on after the error, so the element is still classified and
            // calculated.
            if (!pBuilding.IsReferenceBuilding && !pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pCE.enumEnEV09ConstructionElementType == (short)EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065", true);
            }
            #endregion
            #region Copy some values
            P2ResultsParameterConstructionElement tpResCE = pCE.ResultsParameter;
            // tpResCEandZone is looked up by the zone's ID, while tpResCE belongs to the element
            // itself and is written whichever zone is being processed.
            P2ResultsTransmissionAndSolar tpResCEandZone = pCE.GetResultsForCe(pZone.strObjectID);

            // Tiny areas snap to zero, e.g. 0.00005 becomes 0, and so does any negative area. Net
            // and total area then both start equal to this value.
            if (pCE.fA < 0.0001f) pCE.fA = 0;
            tpResCE.fA_net = tpResCE.fA_tot = pCE.fA;
            #endregion
            #region Check the adjacent to case and set adjacent to case for heating
            // Set for outside and ground borders, and for zone borders whose neighbour is missing
            // or differs in heating state. Only these elements can take the Fx heating override
            // below.
            bool bIsAdjacentConstructionElement = false;
            // Decides whether the ground property is checked later. The Fx ground and basement
            // types clear it again.
            bool bIsGround = false;
            // When it ends up true, both cooling classification blocks are skipped and the cooling
            // adjacency keeps whatever value it already held.
            bool bCheckCoolingAdjacentToCase = false;

            // The element's own adjacency decides the heating case, and for zone borders the
            // heated state of both zones decides it. Solar gains are set only in some branches and
            // otherwise keep their earlier value.
            switch ((P0Enums.AdjacentTo)pCE.enumAdjacentTo)
            {
                #region To other Zone
                case P0Enums.AdjacentTo.ZONE:
                    // The neighbour is resolved relative to this zone's ID. A null result is
                    // reported, and the element is then treated like an outside wall with solar
                    // gains.
                    P0Zone pAdjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);

                    if (pAdjacentZone == null)
                    {
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");
                        }
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneOutside;
                        tpResCE.bHasSolarGains = true;
                        bIsAdjacentConstructionElement = true;
                    }
                    else if (!pZone.ResultsParameterZone.IsHeated && !pAdjacentZone.ResultsParameterZone.IsHeated)
                    {
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.Internal;
                    }
                    else if (pZone.ResultsParameterZone.IsHeated && pAdjacentZone.ResultsParameterZone.IsHeated)
                    {
                        // Both zones are heated here, so the building's zone interrelation
                        // decides. If it says transfer is not considered, the border becomes
                        // Internal and gets no heating H_T.
                        if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferHeating(pZone.strObjectID, pAdjacentZone.strObjectID))
                        {
                            tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneZone;
                        }
                        else
                        {
                            tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.Internal;
                        }
                    }
                    else
                    {
                        // Exactly one of the two zones is heated. Solar gains change only when the
                        // neighbour is neither heated nor cooled: they are then on unless its
                        // unconditioned type is Internal. Otherwise bHasSolarGains keeps its
                        // earlier value.
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        if (pAdjacentZone.ResultsParameterZone.IsNeitherHeatedNorCooled) tpResCE.bHasSolarGains = pAdjacentZone.enumTypeUnconditionedZone != (short)P2Enums.TypeUnconditionedZone.Internal;  
                        bIsAdjacentConstructionElement = true;
                    }
                    break;
                #endregion
                #region To Outside
                case P0Enums.AdjacentTo.OUTSIDE:
                    tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneOutside;
                    tpResCE.bHasSolarGains = true;
                    bIsAdjacentConstructionElement = true;
                    break;
                #endregion
                #region To Soil
                // Ground contact means no solar gains, eligibility for the Fx override, a later
                // ground property check, and the DIN 13370 value for H_T_s unless the override
                // switches it off.
                case P0Enums.AdjacentTo.GROUND:
                    tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneGround;
                    tpResCE.bHasSolarGains = false;
                    bIsAdjacentConstructionElement = true;
                    bIsGround = true;
                    #region Check heat transfer to the ground
                    tpResCEandZone.bUseValueOfDIN13370 = true;
                    #endregion
                    break;
                #endregion
                #region Internal
                case P0Enums.AdjacentTo.INTERNAL:
                    tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.Internal;
                    break;
                #endregion
                // Any other adjacency value leaves the heating case unchanged and the element
                // ineligible for the Fx override.
                default:
                    break;
            }
            #endregion

            #region Heizfall: Um Bauteil Typen loesen -> merkt sich ob Bauteil Innenbauteil ist
            pCE.DetermineElementCategoryForBB3();
            #endregion

            #region Heizfall und Zone an Außenluft oder unbeheizte Zone angrenzend: Ueberschreiben wenn gewuenscht
            // Applies only to adjacent elements of a heated zone whose Fx heating flag is set, and
            // replaces the heating case and solar gain flag chosen above. For example, a GROUND
            // element of Fx type Ceiling_2_UnheatedAttic becomes ZoneUnconditionedZone. Fx types
            // not listed below keep the earlier classification but are still marked to be
            // calculated with Fx.
            if (bIsAdjacentConstructionElement && pZone.ResultsParameterZone.IsHeated && pCE.Fx.bCalculateCaseHeatingWithFx)
            {
                tpResCEandZone.bCalculateWithFXCaseHeating = true;
                switch ((P2Enums.ConstructionElementType)pCE.Fx.enumConstructionElementType)
                {
                    #region Wall, ceiling above 0
                    // An undefined Fx type is reported and then handled as an outside element with
                    // solar gains.
                    case P2Enums.ConstructionElementType.NotDefined:
                        #region Fehler falls in dem übergeordneten Bauteil Gefällewerte gegeben sind
                        if (this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0017");
                        }
                        #endregion
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneOutside;
                        tpResCE.bHasSolarGains = true;
                        break;
                    #endregion
                    #region Exterior wall, roof as system boundary
                    case P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                    case P2Enums.ConstructionElementType.Roof_SystemBoundary:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneOutside;
                        tpResCE.bHasSolarGains = true;
                        break;
                    #endregion
                    #region Wall, ceiling against attic
                    // Borders to an attic, an Abseite, an unheated space or a roof space count as
                    // unconditioned-zone elements without solar gains.
                    case P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                    case P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                    case P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                    case P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        tpResCE.bHasSolarGains = false;
                        break;
                    #endregion
                    #region Wall, window against unheated glazed buffer
                    // Walls and windows to unheated glazed buffers also count as
                    // unconditioned-zone elements, but they keep solar gains.
                    case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                    case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                    case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        tpResCE.bHasSolarGains = true;
                        break;
                    #endregion
                    #region For Bodenplatte
                    // These ground types use area times U instead of DIN 13370. Both ground flags
                    // are cleared, so the later ground property check is skipped and heating H_T_s
                    // becomes A times U.
                    case P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
                    case P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                    case P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                    case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                    case P2Enums.ConstructionElementType.SimplifiedToGround:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneGround;
                        tpResCE.bHasSolarGains = false;
                        bIsGround = false;
                        tpResCEandZone.bUseValueOfDIN13370 = false;
                        break;
                    #endregion
                    #region Ceiling – Wall (2-sided perimeter insulation) against unheated basement,
                    //Ceiling – Wall (1-sided perimeter insulation) against unheated basement
                    case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                    // Basement ceilings count as unconditioned-zone elements, again without DIN
                    // 13370 and without the ground check.
                    case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        bIsGround = false;
                        tpResCEandZone.bUseValueOfDIN13370 = false;
                        tpResCE.bHasSolarGains = false;
                        break;
                    #endregion
                    #region Floor - Wall (floor in dry basement) against grade
                    // Dry basement floors between 0.5 m and 1.5 m deep are classified as ground
                    // but, like the other Fx ground types, use A times U.
                    case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
                        tpResCEandZone.enAdjacentToCaseHeating = P2Enums.AdjacentTo.ZoneGround;
                        tpResCE.bHasSolarGains = false;
                        bIsGround = false;
                        tpResCEandZone.bUseValueOfDIN13370 = false;
                        break;
                        #endregion
                }
            }
            #endregion

            #region Wall, ceiling above 0: Fx is 1
            // This runs independently of the heating override. Any element whose Fx type is
            // NotDefined gets Fx 1, even when no Fx calculation was requested; other types keep
            // the fFx set elsewhere.
            if (pCE.Fx.enumConstructionElementType == (short)P2Enums.ConstructionElementType.NotDefined)
            {
                tpResCE.fFx = 1.0f;
            }
            #endregion

            #region If Cooled check if zone is cooled
            // With no cooled zone in the building, the flag is true and no cooling classification
            // happens. A cooled zone clears the flag. An uncooled zone gets a cooling
            // classification only if it has Theta_u_c results, is considered in the uncooled-zone
            // calculation, and does not fulfil the DIN 4108-2 summer protection. Every other
            // uncooled case skips it.
            if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0) // Auch Referenzgebäude
            {
                #region If Zone cooled: Consider this Construction Element for cooling
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    bCheckCoolingAdjacentToCase = false;
                }
                else
                {
                    // Set when Theta_u_c results exist and the zone is considered in the
                    // calculation for uncooled zones.
                    bool tbThisZoneHasNoTheta_u_c = false;
                    if (pZone.P2Results.Theta_u_c != null && pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                    {
                        tbThisZoneHasNoTheta_u_c = true;
                    }
                    if (tbThisZoneHasNoTheta_u_c)
                    {
                        if (pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                        {
                            bCheckCoolingAdjacentToCase = true;
                        }
                        else
                        {
                            bCheckCoolingAdjacentToCase = false;
                        }
                    }
                    else
                    {
                        bCheckCoolingAdjacentToCase = true;
                    }
                }
                #endregion
            }
            else
            {
                bCheckCoolingAdjacentToCase = true;
            }
            // Once the Fx cooling override has set the cooling case, this keeps the
            // adjacency-based cooling classification from running.
            bool bAlreadyCheckedIfCECalculatedWithFx = false;
            if (!bCheckCoolingAdjacentToCase)
            {
                // Only cooled zones with the Fx cooling flag use Fx for cooling, and unlike the
                // heating override this does not require an adjacent element. The listed wall,
                // roof and buffer types and the basement ceilings become ZoneUnconditionedZone,
                // and the ground types become ZoneGround. NotDefined and any unlisted type fall
                // through to the adjacency-based classification.
                if (pZone.ResultsParameterZone.IsCooled && pCE.Fx.bCalculateCaseCoolingWithFx)
                {
                    switch (pCE.Fx.enConstructionElementType)
                    {
                        #region Exterior wall, roof, etc.
                        case P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        case P2Enums.ConstructionElementType.Roof_SystemBoundary:
                        case P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                        case P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                        case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                        case P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        case P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                            tpResCEandZone.bCalculateWithFXCaseCooling = true;
                            bAlreadyCheckedIfCECalculatedWithFx = true;
                            break;
                        #endregion
                        #region For Bodenplatte
                        case P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
                        case P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                        case P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                        case P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        case P2Enums.ConstructionElementType.SimplifiedToGround:
                            // The ground flags are not touched here, so bUseValueOfDIN13370 keeps
                            // the value set in the heating part. That value decides below whether
                            // cooling H_T_s comes from DIN 13370.
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneGround;
                            tpResCEandZone.bCalculateWithFXCaseCooling = true;
                            bAlreadyCheckedIfCECalculatedWithFx = true;
                            break;
                        #endregion
                        #region Ceiling – Wall (2-sided perimeter insulation) against unheated basement,
                        //Ceiling – Wall (1-sided perimeter insulation) against unheated basement
                        case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                        case P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                            tpResCEandZone.bCalculateWithFXCaseCooling = true;
                            bAlreadyCheckedIfCECalculatedWithFx = true;
                            break;
                            #endregion
                    }
                }
            }
            #endregion

            #region Cooling case: Check if anything can be overruled
            if (!bAlreadyCheckedIfCECalculatedWithFx)
            {
                if (!bCheckCoolingAdjacentToCase)
                {
                    // Mirrors the heating classification using the cooled state of both zones. An
                    // adjacency value not listed leaves the cooling case unchanged.
                    switch ((P0Enums.AdjacentTo)pCE.enumAdjacentTo)
                    {
                        #region To other Zone
                        case P0Enums.AdjacentTo.ZONE:
                            P0Zone pAdjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);

                            // A missing neighbour is reported again and treated as outside air for
                            // cooling.
                            if (pAdjacentZone == null)
                            {
                                if (this.theAdditionalInterfaces.theEvents != null)
                                {
                                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");
                                }
                                tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneOutside;
                            }
                            else if (!pZone.ResultsParameterZone.IsCooled && !pAdjacentZone.ResultsParameterZone.IsCooled)
                            {
                                tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.Internal;
                            }
                            else if (pZone.ResultsParameterZone.IsCooled && pAdjacentZone.ResultsParameterZone.IsCooled)
                            {
                                // Both zones are cooled here, so the cooling zone interrelation
                                // decides, just as the heating one does above.
                                if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferCooling(pZone.strObjectID, pAdjacentZone.strObjectID))
                                {
                                    tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneZone;
                                }
                                else
                                {
                                    tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.Internal;
                                }
                            }
                            else
                            {
                                // In the mixed case, an uncooled side that fulfils the DIN 4108-2
                                // summer protection makes the border Internal. For example, this
                                // zone cooled and the neighbour uncooled but protected gives
                                // Internal; if the neighbour is unprotected, the result is
                                // ZoneUnconditionedZone.
                                if (!pZone.ResultsParameterZone.IsCooled && pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                {
                                    tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.Internal;
                                }
                                else
                                {
                                    if (!pAdjacentZone.ResultsParameterZone.IsCooled && pAdjacentZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                    {
                                        tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.Internal;
                                    }
                                    else
                                    {
                                        tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneUnconditionedZone;
                                    }
                                }
                            }
                            break;
                        #endregion
                        #region To Outside
                        case P0Enums.AdjacentTo.OUTSIDE:
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneOutside;
                            break;
                        #endregion
                        #region To Soil
                        // A ground border sets both ground flags again, whatever the heating part
                        // left in them. Both H_T steps below read bUseValueOfDIN13370.
                        case P0Enums.AdjacentTo.GROUND:
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.ZoneGround;
                            bIsGround = true;
                            tpResCEandZone.bUseValueOfDIN13370 = true;
                            break;
                        #endregion
                        #region Internal
                        case P0Enums.AdjacentTo.INTERNAL:
                            tpResCEandZone.enAdjacentToCaseCooling = P2Enums.AdjacentTo.Internal;
                            break;
                        #endregion
                    }
                }
            }
            #endregion

            #region Both Internal -> Ende
            // Elements that are Internal for both cases end here: no U-value is looked up, no H_T
            // is written and their fenestration systems are not checked. If the cooling
            // classification was skipped, the cooling value tested is whatever it held before.
            if (tpResCEandZone.enAdjacentToCaseHeating == P2Enums.AdjacentTo.Internal && tpResCEandZone.enAdjacentToCaseCooling == P2Enums.AdjacentTo.Internal)
            {
                return;
            }
            #endregion
            #region Check heat transfer to the ground
            if (bIsGround)
            {
                // The reference building takes its own ground property. A null property raises
                // an error where an event sink exists and ends the method.
                P2HeatTransmissionCoefficientDIN13370 m = pCE.HeatTransferToGroundProperty;
                if (pBuilding.IsReferenceBuilding) m = pCE.HeatTransferToGroundProperty_ReferenceBuilding;
                if (m == null)
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 25, "P2_Calculator_Error_0001", true);
                    }
                    return;
                }
                // A ground length below 0.0001, e.g. 0, only raises a warning, and that only when
                // the element's DIN 13370 data does not mark it as unnecessary. The calculation
                // continues, and a ground H_T_s taken from DIN 13370 then becomes this small
                // value.
                if (m.fL_s < 0.0001f && !pCE.DIN13370Ground.bNotNecessaryToBeConsidered)
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0001", "Bauteil: " + pCE.strName + " (" + pCE.strObjectID + ")");
                    }
                }
            }
            #endregion
            #region Get F_Values
            //get U-Values: falls gegeben: für Bauteil von Innen nach Aussen
            switch ((P0Enums.UseWhichHeatTransferCoefficient)pCE.enumUseWhichHeatTransferCoefficient)
            {
                // The element's U-value source picks the getter. Each getter receives tpResCE, the
                // element's result object whose fU is read in the H_T step. The climatic zone ID
                // is null when the building has no climatic zone. A source value not handled here
                // looks nothing up.
                case P0Enums.UseWhichHeatTransferCoefficient.USE_CONSTRUKTION:
                    {
                        GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, tpResCE, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                        break;
                    }
                case P0Enums.UseWhichHeatTransferCoefficient.USE_DEFAULTS:
                    {
                        GetCEValues_Defaults(pBuilding, pZone, pCE, pF_v_UP, tpResCE, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                        break;
                    }
                case P0Enums.UseWhichHeatTransferCoefficient.USE_EnEV09:
                    {
                        #region EnEV09 - Fehler wenn EnEV Spalte nicht angegeben ist
                        // Same check as at the start, but here it also applies to the reference
                        // building.
                        if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pCE.enumEnEV09ConstructionElementType == (short)EnEVEnums.EnEV09ConstructionElementType.NotYetDefined && this.theAdditionalInterfaces.theEvents != null)
                        {
                            this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065", true);
                        }
                        #endregion
                        #region Anwendungsregel
                        // Under the application rule, undefined types, roof/upper ceiling/Abseite
                        // walls, external walls, and gates in residential zones use the element's
                        // own data. A design U above 0.1, e.g. 0.24, selects the defaults getter
                        // without the building's climatic zone. A design U of 0.1 or less,
                        // including 0, selects the construction getter. All other EnEV09 types,
                        // including gates in non-residential zones, use the reference getter.
                        bool tbApplyApplicationRule = false;
                        switch (pCE.enEnEV09ConstructionElementType)
                        {
                            case EnEVEnums.EnEV09ConstructionElementType.NotYetDefined:
                            case EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite:
                            case EnEVEnums.EnEV09ConstructionElementType.ExternalWall_CeilingToOutsideAir:
                                tbApplyApplicationRule = true;
                                break;
                            case EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU:
                                if (!pZone.ResultsParameterZone.bIsNonResidentialZone) tbApplyApplicationRule = true;
                                break;
                        }
                        if (tbApplyApplicationRule)
                        {
                            if (pCE.fU_design > 0.1)
                            {
                                // EnEV gegeben
                                GetCEValues_Defaults(pBuilding, pZone, pCE, pF_v_UP, tpResCE, WithOverrulingForKfW, "");
                            }
                            else
                            {
                                // EnEV nicht gegeben
                                GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, tpResCE, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                            }
                        }
                        else
                        {
                            // Normale Berechnung - alles EnEV
                            GetCEValues_Reference(pBuilding, pZone, pCE, pF_v_UP, tpResCE, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                        }
                        #endregion
                        break;
                    }
            }
            #endregion
            #region Calculate flow through the element case heating
            // Net and total H_T start as area times U, e.g. 12 × 0.28 = 3.36. The heating case
            // then books this value into one component, or into none for Internal.
            tpResCEandZone.fH_T_net = pCE.fA * tpResCE.fU;
            tpResCEandZone.fH_T_tot = tpResCEandZone.fH_T_net;
            switch (tpResCEandZone.enAdjacentToCaseHeating)
            {
                case P2Enums.AdjacentTo.ZoneZone:
                    tpResCEandZone.Heating.fH_T_iz = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    tpResCEandZone.Heating.fH_T_D = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    tpResCEandZone.Heating.fH_T_iu = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    // With the DIN 13370 value, H_T_s is the ground property's L_s, or the
                    // reference property's L_s for the reference building. It also replaces net
                    // and total H_T, so the cooling switch reads L_s instead of A·U. For example,
                    // A·U of 3.36 with L_s of 2.1 leaves 2.1 for both cases.
                    if (tpResCEandZone.bUseValueOfDIN13370)
                    {
                        tpResCEandZone.Heating.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding) tpResCEandZone.Heating.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;
                        tpResCEandZone.fH_T_tot = tpResCEandZone.fH_T_net = tpResCEandZone.Heating.fH_T_s;
                    }
                    else
                    {
                        tpResCEandZone.Heating.fH_T_s = tpResCEandZone.fH_T_tot;
                    }
                    break;
                case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            // AddUp runs for every heating case, including Internal, where no component was
            // written here.
            tpResCEandZone.Heating.AddUp();
            #endregion
            #region Calculate flow through the element case cooling
            // Cooling books fH_T_tot as the heating step left it, so both cases carry the same
            // magnitude unless the heating ground case replaced it with L_s.
            switch (tpResCEandZone.enAdjacentToCaseCooling)
            {
                case P2Enums.AdjacentTo.ZoneZone:
                    tpResCEandZone.Cooling.fH_T_iz = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneOutside:
                    tpResCEandZone.Cooling.fH_T_D = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    tpResCEandZone.Cooling.fH_T_iu = tpResCEandZone.fH_T_tot;
                    break;
                case P2Enums.AdjacentTo.ZoneGround:
                    if (tpResCEandZone.bUseValueOfDIN13370)
                    {
                        tpResCEandZone.fH_T_tot = tpResCEandZone.fH_T_net = tpResCEandZone.Cooling.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding) tpResCEandZone.fH_T_tot = tpResCEandZone.fH_T_net = tpResCEandZone.Cooling.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;
                        // Net and total H_T end up as the cooling ground value assigned just before.
                        tpResCEandZone.fH_T_tot = tpResCEandZone.fH_T_net = tpResCEandZone.Cooling.fH_T_s;
                    }
                    else
                    {
                        // Here fH_T_tot is still area times U, since the heating step replaces it
                        // only when this same DIN 13370 flag is set.
                        tpResCEandZone.Cooling.fH_T_s = tpResCEandZone.fH_T_tot;
                    }
                    break;
                case P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            tpResCEandZone.Cooling.AddUp();
            #endregion
            // Runs after both AddUp calls, passing this zone's element results and the
            // element-and-fenestration results looked up by the same zone ID.
            TransferResultsFromCEToCeAndFS(tpResCEandZone, pCE.GetResultsForCeAndFs(pZone.strObjectID));
            #region check FensterSysteme
            // Every fenestration system of the element is checked for this zone with the reference
            // building flag, after the element's own classification and H_T are in place.
            foreach (P0FenestrationSystem tpFS in pCE.FenestrationSystems)
            {
                CheckFenestrationSystem(pBuilding, pZone, pCE, tpFS, pBuilding.IsReferenceBuilding, pF_v_UP);
            }
            #endregion
        }


        /// <summary>
        /// Sets the incline factor ff_neig of a window. A north-facing element gets its value
        /// before the incline is looked at; any other element gets it by incline, e.g. Incline_45
        /// yields 1.15 on the path taken here. Incline_90 and unlisted inclines give 1.
        /// </summary>
        public override void GetFNeig(P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResFS)
        {
            bool blocked = false;
            if (pCE.enOrientation == P0Enums.Orientations.North)
            {
                if (blocked)
                {
                    pResFS.ff_neig = 1.2f;
                }
                else
                {
                    pResFS.ff_neig = 1.25f;
                }
            }
            else
            {
                switch (pCE.enIncline)
                {
                    case P0Enums.Inclines.Incline_0:
                        if (blocked)
                        {
                            pResFS.ff_neig = 1.2f;
                        }
                        else
                        {
                            pResFS.ff_neig = 1.25f;
                        }
                        break;
                    case P0Enums.Inclines.Incline_30:
                        if (blocked)
                        {
                            pResFS.ff_neig = 1.13f;
                        }
                        else
                        {
                            pResFS.ff_neig = 1.19f;
                        }
                        break;
                    case P0Enums.Inclines.Incline_45:
                        if (blocked)
                        {
                            pResFS.ff_neig = 1.07f;
                        }
                        else
                        {
                            pResFS.ff_neig = 1.15f;
                        }
                        break;
                    case P0Enums.Inclines.Incline_60:
                        if (blocked)
                        {
                            pResFS.ff_neig = 1.05f;
                        }
                        else
                        {
                            pResFS.ff_neig = 1.13f;
                        }
                        break;
                    case P0Enums.Inclines.Incline_90:
                    default:
                        pResFS.ff_neig = 1;
                        break;
                }
            }
        }

        /// <summary>
        /// Uses the element's emissivity when it is above 0.0001, so 0.85 stays 0.85. Zero,
        /// negative or tiny values fall back to 0.9.
        /// </summary>
        protected internal override float GetEpsilon(P0ConstructionElement pCE)
        {
            if (pCE.fepsilon > 0.0001f) return pCE.fepsilon;
            return 0.9f;
        }


        /// <summary>
        /// Copies the building's design values for f_Ag, f_P and f_D into its results. f_B comes
        /// from its design value when that is above 0.0001; otherwise it is f_Ag over half of f_P,
        /// e.g. 120 / (0.5 × 44) ≈ 5.45. If both are missing, f_B keeps its previous result.
        /// </summary>
        public override void CollectInformationOnLowerCompletion(DIN18599Building pBuilding)
        {
            #region Be in the new program the conditioned gross floor area, the perimeter, the width and the height of the ridge of roof of the zones automatically known, the following program code could be omitted; now for the support
            pBuilding.ResultsParameterBuilding.f_Ag = pBuilding.BuildingParameters.f_Ag_design;
            pBuilding.ResultsParameterBuilding.f_P = pBuilding.BuildingParameters.f_P_design;
            if (pBuilding.BuildingParameters.f_B_design > 0.0001f)
            {
                pBuilding.ResultsParameterBuilding.f_B = pBuilding.BuildingParameters.f_B_design;
            }
            else if (pBuilding.ResultsParameterBuilding.f_P > 0.0001f)
            {
                pBuilding.ResultsParameterBuilding.f_B = pBuilding.ResultsParameterBuilding.f_Ag / (0.5f * pBuilding.ResultsParameterBuilding.f_P);
            }
            pBuilding.ResultsParameterBuilding.f_D = pBuilding.BuildingParameters.f_D_design;
            #endregion
            #region Fractions will be read in
            // The fractions are taken over as given, with no range check.
            pBuilding.ResultsParameterBuilding.fR_f = pBuilding.BuildingParameters.fR_f_design;
            pBuilding.ResultsParameterBuilding.fR_w = pBuilding.BuildingParameters.fR_w_design;
            pBuilding.ResultsParameterBuilding.fR_WD_RD = pBuilding.BuildingParameters.fR_WD_RD_design;
            pBuilding.ResultsParameterBuilding.f_R_ub = pBuilding.BuildingParameters.f_R_ub_design;
            #endregion
        }
    }
}
