/*
 * Prepares the heat-transmission and solar input data of one zone, element by element and window
 * by window. For each surface it decides what the surface counts against for heating and for
 * cooling. It then fills in U, reference U, solar and optical values, using fallbacks and warnings
 * where input is missing, and computes the transmission coefficients with their thermal bridge
 * shares. EnsureConsistency runs the steps in a fixed order. CheckConsistencyOfCE classifies each
 * non-internal element, and through CheckConsistencyOfFSZone it handles that element's windows and
 * marks them done. CalculateConsistencyOfFs then fills the values of any window not yet marked,
 * and CalculateCategoryAandWWR finally sums areas and window-to-wall shares. All results live in
 * result objects on the elements, windows, zone and building. Input problems go to the optional
 * event sink and are mostly replaced by default or reference values rather than stopping the run.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.EnEV;
using DIN18599P2Calculator;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;
using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace IxroVex.P2CalculatorEnEV07
{
    #region class P2CheckConsistencyEnEV07

    /// <summary>
    /// Calculator for P2 to check consistency and create once the needed data structures
    /// </summary>
    internal class P2CheckConsistencyEnEV07 : P2CheckConsistency
    {
        /// <summary>
        /// Constructor
        /// </summary>
        protected internal P2CheckConsistencyEnEV07(AdditionalInterfaces additionalInterfaces, BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion lowerCompletion)
            : base(additionalInterfaces, lowerCompletion)
        {

        }

        /// <summary>
        /// Main entry to ensure consitency
        /// </summary>
        public void EnsureConsistency(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Fallback passed on as fUserbasedFv: 0.9 when the zone has no user profile, otherwise
            // the profile's fF_v taken as it is, with no range check here. The window steps use it
            // for fF_V when a window's own fF_V is not above 0.01.
            float fl_BenutzerFv = 0.9F;
            if (pZone.BoundaryCondition.UserProfile != null)
            {
                fl_BenutzerFv = pZone.BoundaryCondition.UserProfile.fF_v;
            }
            // First pass: each element not entered as Internal is classified and gets its
            // transmission values, and its windows are handled within the same call. Elements
            // entered as Internal get no per-zone adjacency from this loop.
            foreach (P0ConstructionElement pce in pZone.ConstructionElements.Values)
            {
                if (pce.enumAdjacentTo != (short)AdjacentTo.Internal)
                {
                    CheckConsistencyOfCE(pBuilding, pZone, pce, pBuilding.IsReferenceBuilding, fl_BenutzerFv);
                }
            }
            // Second pass over all elements, Internal ones included. Windows already marked done
            // by the first pass are skipped. This pass therefore mainly reaches windows of
            // Internal elements and of elements where CheckConsistencyOfCE returned early: those
            // internal for both heating and cooling, or those missing ground data.
            foreach (P0ConstructionElement c_constructionElements in pZone.ConstructionElements.Values)
            {
                CalculateConsistencyOfFs(pBuilding, pZone, c_constructionElements, pBuilding.IsReferenceBuilding, fl_BenutzerFv);
            }
            // The zone flag is tested once per lighting domain. When the zone's own elements serve
            // every domain nothing happens here; otherwise each domain's own element list gets the
            // same window pass, again skipping windows already marked done.
            foreach (P4LightingDomain pld in pZone.LightingDomains.Values)
            {
                if (!pZone.UseConstructionElementsFromZoneForAllLightingDomains)
                {
                    foreach (P0ConstructionElement ce in pld.ConstructionElements)
                    {
                        CalculateConsistencyOfFs(pBuilding, pZone, ce, pBuilding.IsReferenceBuilding, fl_BenutzerFv);
                    }
                }
            }

            // Must run last, because its area sums read each element's fA_tot, which only includes
            // the window areas after CheckConsistencyOfFSZone has added them.
            CalculateCategoryAandWWR(pBuilding, pZone);
        }

        /// <summary>
        /// Consistency
        /// </summary>
        private void CheckConsistencyOfCE(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, bool bIstReferenzGebaeude, float fUserbasedFv)
        {
            // rPaCE holds the element's results regardless of zone, while rPaCEAndZone is looked
            // up by this zone's id. An element shared by two zones therefore gets a separate
            // adjacency result per zone, but a single U, area and Fx.
            P2ResultsParameterConstructionElement rPaCE = pCE.ResultsParameter;
            P2ResultsTransmissionAndSolar rPaCEAndZone = pCE.GetResultsForCe(pZone.strObjectID);

            // These receive the two out values of GetRefValueForCe, which are stored below as
            // fU_Ref and fU_Max. They stay 0 for a coefficient mode that the switch further down
            // does not list.
            float l_infiltrationSet = 0F;
            float l_ventilationPhiSet = 0F;

            // Tiny areas are snapped to zero on the input element itself, so a stray 0.00005
            // contributes nothing to the area times U product further down.
            if (pCE.fA < 0.0001F)
            {
                pCE.fA = 0.0F;
            }

            // bDoExtraCalculateFx requests the ground-property check below. bHasCeFxZone allows
            // the Fx element type to override the heating adjacency. bIssetPoint, once true,
            // leaves the cooling adjacency untouched in this call.
            bool bDoExtraCalculateFx = false;
            bool bHasCeFxZone = false;
            bool bIssetPoint = false;
            // Net and total area both start at the element area. Each window later adds its own
            // area to fA_tot only, so fA_tot minus fA_net ends up as the window area used for the
            // window-to-wall share.
            rPaCE.fA_tot = rPaCE.fA_net = pCE.fA;
            // First heating classification, based only on the adjacency entered for the element.
            switch (pCE.enumAdjacentTo)
            {
                case (short)AdjacentTo.ZoneZone:
                    // The neighbour is looked up from this zone's side. Null means no zone on the
                    // other side could be resolved for this element.
                    P0Zone p0z1 = pCE.GetAdjacentZone(pZone.strObjectID);
                    // Without a resolvable neighbour the surface is booked as facing outside air
                    // with solar gains, and it stays open to the Fx override below.
                    if (p0z1 == null)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0024");
                        }
                        rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                        rPaCE.bHasSolarGains = true;
                        bHasCeFxZone = true;
                    }
                    else
                    {
                        // Both zones unheated gives Internal. Both heated gives zone-to-zone only
                        // when the building's zone interrelation asks for heat transfer between
                        // this pair, otherwise Internal. One heated and one not makes the surface
                        // face an unconditioned zone.
                        if (!pZone.ResultsParameterZone.IsHeated && !p0z1.ResultsParameterZone.IsHeated)
                        {
                            //Internal
                            rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.Internal;

                        }
                        else if (pZone.ResultsParameterZone.IsHeated && p0z1.ResultsParameterZone.IsHeated)
                        {
                            if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferHeating(pZone.strObjectID, p0z1.strObjectID))
                            {
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneZone;
                            }
                            else
                            {
                                //Internal
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.Internal;

                            }
                        }
                        else
                        {
                            rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                            // Solar gains are set here only when the neighbour is neither heated
                            // nor cooled, and a neighbour of unconditioned type Internal then
                            // blocks them. In every other zone-to-zone branch bHasSolarGains keeps
                            // whatever value it already held.
                            if (p0z1.ResultsParameterZone.IsNeitherHeatedNorCooled)
                            {
                                rPaCE.bHasSolarGains = (p0z1.enumTypeUnconditionedZone != (short)TypeUnconditionedZone.Internal);
                            }
                            bHasCeFxZone = true;
                        }
                    }
                    break;
                case (short)AdjacentTo.ZoneOutside:
                    rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                    rPaCE.bHasSolarGains = true;
                    bHasCeFxZone = true;
                    break;
                // Ground contact carries no solar gains and triggers the ground-property check
                // later. Its heat transfer is taken from the DIN 13370 value instead of area times
                // U, unless the Fx override below clears these flags.
                case (short)AdjacentTo.ZoneGround:
                    rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                    rPaCE.bHasSolarGains = false;
                    bHasCeFxZone = true;
                    bDoExtraCalculateFx = true;
                    rPaCEAndZone.bUseValueOfDIN13370 = true;
                    break;
                case (short)AdjacentTo.Internal:
                    rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.Internal;
                    break;
            }
            // The Fx element type can override the heating classification, but only under three
            // conditions: the element reached the outside, ground or unconditioned branch above,
            // the zone is heated, and the element's Fx asks for heating with Fx. Fx types not
            // listed in the switch keep the adjacency found above.
            if (bHasCeFxZone)
            {
                if (pZone.ResultsParameterZone.IsHeated)
                {
                    if (pCE.Fx.bCalculateCaseHeatingWithFx)
                    {
                        // Set before the type switch, so it stays true even for an Fx type that
                        // the switch does not list.
                        rPaCEAndZone.bCalculateWithFXCaseHeating = true;
                        switch (pCE.Fx.enumConstructionElementType)
                        {
                            // A system-boundary roof is booked as facing outside air with solar
                            // gains, and a warning is raised. Its fFx is also pinned to 1 right
                            // after this block.
                            case (short)ConstructionElementType.Roof_SystemBoundary:
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0017");
                                }
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                                rPaCE.bHasSolarGains = true;
                                break;
                            case (short)ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                            // AW_Mit_Oenungen: same row (Wall_Window_Ceiling_2_Outside) as the label above
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                                rPaCE.bHasSolarGains = true;
                                break;
                            case (short)ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                            // Innentuer: same row (Wall_Ceiling_2_UnheatedSpace) as the label above
                            // Innenfenster: same row (Wall_Ceiling_2_UnheatedSpace) as the label above
                            case (short)ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                                // Walls and ceilings to unheated space and walls to an unheated
                                // glazed buffer face an unconditioned zone and take no solar
                                // gains.
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                                rPaCE.bHasSolarGains = false;
                                break;
                            case (short)ConstructionElementType.Wall_Ceiling_2_Abseite:
                            case (short)ConstructionElementType.Ceiling_2_UnheatedAttic:
                            // ID_mit_Oeffnungen_angrenzend_Raum_nicht_ausgebaut: same row (Ceiling_2_UnheatedAttic) as the label above
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                                // Wall_Ceiling_2_Abseite and ceilings to an unheated attic face an
                                // unconditioned zone but keep their solar gains.
                                rPaCE.bHasSolarGains = true;
                                break;
                            // AWD/AW_ohne_Oenungen(_fensterlos) are row Wall_Window_Ceiling_2_Outside (outside air, case above):
                            // case (short)ConstructionElementType.AWD_ohne_Oenungen:
                            // case (short)ConstructionElementType.AW_ohne_Oenungen:
                                // // Exterior walls without openings are booked like ground contact,
                                // // without the 13370 ground value. The Fx factor then carries the
                                // // reduced temperature difference.
                                // rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                                // rPaCE.bHasSolarGains = false;
                                // bDoExtraCalculateFx = false;
                                // rPaCEAndZone.bUseValueOfDIN13370 = false;
                                // break;
                            case (short)ConstructionElementType.HeatedBasementWall_2_Ground:
                            case (short)ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                            case (short)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            // Waende_gegen_Erdreich: same row (HeatedBasementWall_2_Ground) as Aussenwand_ans_Erdreich
                            // aAussenwand_ans_Erdreich: same row (HeatedBasementWall_2_Ground) as Aussenwand_ans_Erdreich
                            case (short)ConstructionElementType.Floor_2_Ground_With_Perimeter:
                            case (short)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                                // Ground-type Fx elements are booked as ground contact by the Fx
                                // route: no ground-property check and no DIN 13370 value, so their
                                // transmission comes from area times U. Example: a floor entered
                                // as ZoneOutside with Fx type Floor_2_Ground_With_Perimeter ends
                                // up here, and its heating share lands in fH_T_s.
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                                rPaCE.bHasSolarGains = false;
                                bDoExtraCalculateFx = false;
                                rPaCEAndZone.bUseValueOfDIN13370 = false;
                                break;
                            case (short)ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            // Treppenraum: row Wall_Ceiling_2_UnheatedSpace, taken by the Innenwand case above
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                                rPaCE.bHasSolarGains = false;
                                bDoExtraCalculateFx = false;
                                rPaCEAndZone.bUseValueOfDIN13370 = false;
                                break;
                            case (short)ConstructionElementType.Elevated_Floor:
                                // Elevated_Floor is booked as ground contact through Fx, again
                                // with the DIN 13370 value switched off.
                                rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                                rPaCE.bHasSolarGains = false;
                                bDoExtraCalculateFx = false;
                                rPaCEAndZone.bUseValueOfDIN13370 = false;
                                break;
                            // case (short)ConstructionElementType.AW_ohne_Oenungen_fensterlos:
                                // rPaCEAndZone.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                                // rPaCE.bHasSolarGains = false;
                                // bDoExtraCalculateFx = false;
                                // rPaCEAndZone.bUseValueOfDIN13370 = false;
                                // break;

                        }
                    }
                }
            }
            // This pin applies whatever the zone or adjacency. The GetFx call further down
            // overwrites fFx for every element that reaches it, so this value is the one kept only
            // when the method returns early.
            if (pCE.Fx.enumConstructionElementType == (short)ConstructionElementType.Roof_SystemBoundary)
            {
                rPaCE.fFx = 1.0F;
            }
            // Decides whether a cooling classification is made. A building without any cooled zone
            // skips it, and a cooled zone always gets it.
            if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0)
            {
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    bIssetPoint = false;
                }
                else
                {
                    // For an uncooled zone in a building with cooling: if any of this zone's
                    // interrelations is marked for cooling, the zone is classified only when its
                    // summer heat protection is not fulfilled. With no such interrelation, or a
                    // null list, it is skipped.
                    bool bHandSwCooling = false;
                    P2ZoneInterrelationElement[] p2zie = pBuilding.ZoneInterrelation.GetAllZoneInterrelationElements(pZone.strObjectID);
                    if (p2zie != null)
                    {
                        foreach (P2ZoneInterrelationElement iE in p2zie)
                        {
                            if (iE.bConsiderForCooling)
                            {
                                bHandSwCooling = true;
                                break;
                            }
                        }
                    }

                    if (bHandSwCooling)
                    {
                        if (pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                        {
                            bIssetPoint = true;
                        }
                        else
                        {
                            bIssetPoint = false;
                        }
                    }
                    else
                    {
                        bIssetPoint = true;
                    }
                }
            }
            else
            {
                bIssetPoint = true;
            }

            // When skipped, enAdjacentToCaseCooling keeps the value it held before this call,
            // because nothing here resets it.
            if (!bIssetPoint)
            {
                bool bUseFulfilledpoints = false;
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // In a cooled zone of an existing building, an Fx-cooled element of a ground
                    // or unheated-space type is classified from its Fx type, and the adjacency
                    // switch below is bypassed. Other Fx types, and new buildings, fall through to
                    // the adjacency switch.
                    if (pCE.Fx.bCalculateCaseCoolingWithFx && pBuilding.InputEnEV.bIsExistingBuilding)
                    {
                        switch (pCE.Fx.enumConstructionElementType)
                        {
                            // AWD_ohne_Oenungen: row Wall_Window_Ceiling_2_Outside is outside air, not ground
                            // AW_ohne_Oenungen: row Wall_Window_Ceiling_2_Outside is outside air, not ground
                            case (short)ConstructionElementType.HeatedBasementWall_2_Ground:
                            case (short)ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                            case (short)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            // Waende_gegen_Erdreich: same row (HeatedBasementWall_2_Ground) as Aussenwand_ans_Erdreich
                            // AW_ohne_Oenungen_fensterlos: row Wall_Window_Ceiling_2_Outside is outside air, not ground
                            // aAussenwand_ans_Erdreich: same row (HeatedBasementWall_2_Ground) as Aussenwand_ans_Erdreich
                            case (short)ConstructionElementType.Floor_2_Ground_With_Perimeter:
                            case (short)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                                // Ground-type elements are cooled against ground with Fx.
                                // bUseValueOfDIN13370 is left as the heating step set it, and the
                                // cooling split below reads that same flag.
                                rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneGround;
                                rPaCEAndZone.bCalculateWithFXCaseCooling = true;
                                if (pCE.Fx.enumConstructionElementType == (short)ConstructionElementType.Roof_SystemBoundary)
                                {
                                    rPaCE.fFx = 1.0F;
                                }
                                bUseFulfilledpoints = true;
                                break;
                            case (short)ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            case (short)ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                                // Unheated roof spaces and unheated spaces are cooled against an
                                // unconditioned zone with Fx.
                                rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneUnconditionedZone;
                                rPaCEAndZone.bCalculateWithFXCaseCooling = true;
                                if (pCE.Fx.enumConstructionElementType == (short)ConstructionElementType.Roof_SystemBoundary)
                                {
                                    rPaCE.fFx = 1.0F;
                                }
                                bUseFulfilledpoints = true;
                                break;
                        }

                    }
                }
                if (! bUseFulfilledpoints)
                {
                    // Cooling classification from the entered adjacency. It mirrors the first
                    // heating switch, using cooled instead of heated and the cooling interrelation
                    // flag.
                    switch (pCE.enumAdjacentTo)
                    {
                        case (short)AdjacentTo.ZoneZone:
                            P0Zone p0z2 = pCE.GetAdjacentZone(pZone.strObjectID);
                            if (p0z2 == null)
                            {
                                //only warning, stays since it is only cooling and adjacent to reference building
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0024");
                                }
                                // A missing neighbour books the surface as facing outside air for
                                // cooling; solar gains are not changed in this branch.
                                rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;
                            }
                            else
                            {
                                // Neither zone cooled gives Internal. Both cooled gives
                                // zone-to-zone only when the interrelation asks for cooling
                                // transfer. With exactly one cooled, the surface is Internal if
                                // the uncooled side fulfils summer heat protection, checking this
                                // zone first and then the neighbour; otherwise it faces an
                                // unconditioned zone.
                                if ((!pZone.ResultsParameterZone.IsCooled) && (!p0z2.ResultsParameterZone.IsCooled))
                                {
                                    rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else if (pZone.ResultsParameterZone.IsCooled && p0z2.ResultsParameterZone.IsCooled)
                                {
                                    if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferCooling(pZone.strObjectID, p0z2.strObjectID))
                                    {
                                        rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneZone;
                                    }
                                    else
                                    {
                                        rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                    }
                                }
                                else if (!pZone.ResultsParameterZone.IsCooled && pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                {
                                    rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else if (!p0z2.ResultsParameterZone.IsCooled && p0z2.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                {
                                    rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else
                                {
                                    rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneUnconditionedZone;
                                }
                            }
                            break;
                        case (short)AdjacentTo.ZoneOutside:
                            rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;
                            break;
                        case (short)AdjacentTo.ZoneGround:
                            rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.ZoneGround;
                            // Ground contact for cooling requests the ground-property check and
                            // the DIN 13370 value. bUseValueOfDIN13370 is one flag shared by both
                            // splits, so setting it here also switches the heating ground share to
                            // fL_s, even if the heating Fx step had cleared it.
                            bDoExtraCalculateFx = true;
                            rPaCEAndZone.bUseValueOfDIN13370 = true;
                            break;
                        case (short)AdjacentTo.Internal:
                            rPaCEAndZone.enAdjacentToCaseCooling = AdjacentTo.Internal;
                            break;
                    }
                }
            }

            // A surface that is internal for both heating and cooling gets no U, Fx or
            // transmission values here, and its windows are left to CalculateConsistencyOfFs.
            if ((rPaCEAndZone.enAdjacentToCaseHeating == AdjacentTo.Internal) &&
                (rPaCEAndZone.enAdjacentToCaseCooling == AdjacentTo.Internal))
            {
                return;
            }
            // Ground elements on the DIN 13370 route need a ground property. If it is missing, an
            // error is raised and the method stops, which again leaves this element's windows to
            // the later pass.
            if (bDoExtraCalculateFx)
            {
                P2HeatTransmissionCoefficientDIN13370 p2htd = pCE.HeatTransferToGroundProperty;
                if (p2htd == null)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Error_0001, "P2_Calculator_Error_0001", true);
                    }
                    return;
                }
                // A near-zero fL_s only raises a warning, and no warning at all if the element's
                // DIN13370Ground marks it as not needing consideration. The value is still used in
                // the ground split below.
                if ((p2htd.fL_s < 0.0001F) && (!pCE.DIN13370Ground.bNotNecessaryToBeConsidered))
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0001", "Bauteil: " + pCE.strName + " (" + pCE.strObjectID + ")");
                    }
                }
            }
            // Chooses where U comes from. Each listed mode first fetches the reference and maximum
            // U for the element's EnEV type and zone use. A mode not listed leaves fU, fU_Ref and
            // fU_Max as they were.
            switch (pCE.enumUseWhichHeatTransferCoefficient)
            {
                case (short)UseWhichHeatTransferCoefficient.Construction:
                    if (pCE.Construction == null)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0001", true);
                        }
                    }
                    // The lookup depends on the element's EnEV type, whether the zone is
                    // non-residential, and the negated btheta_i_h_setpointIsBelow19 flag; the
                    // remaining switches are passed as false.
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, false, out l_infiltrationSet, out l_ventilationPhiSet);

                    // The first out value becomes the reference U and the second becomes the
                    // maximum U.
                    rPaCE.fU_Ref = l_infiltrationSet;
                    rPaCE.fU_Max = l_ventilationPhiSet;

                    rPaCE.fU = pCE.Construction.fU;

                    // Solar parameters are only filled for surfaces that take solar gains. Other
                    // surfaces keep their previous alpha, epsilon and resistance values.
                    if (rPaCE.bHasSolarGains)
                    {
                        // fAlpha is 0.8 when the element is flagged for the dark painted roof
                        // coefficient, and 0.5 otherwise. The same choice is made in all three
                        // modes.
                        if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV)
                        {
                            rPaCE.fAlpha = 0.8F;
                        }
                        else
                        {
                            rPaCE.fAlpha = 0.5F;
                        }
                        // With transparent thermal insulation, R_e, F_F, g_TI and F_w are taken
                        // from the construction when above 0.0001. Otherwise a warning is raised
                        // and 0.04, 1.0, 0.35 and 0.9 are used in their place.
                        if (pCE.Construction.bHasTransparentThermalInsulation)
                        {
                            if (pCE.Construction.fR_e > 0.0001F)
                            {
                                rPaCE.fR_e = pCE.Construction.fR_e;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0007", "R_e");
                                }
                                rPaCE.fR_e = 0.04F;
                            }

                            if (pCE.Construction.fF_F > 0.0001F)
                            {
                                rPaCE.fF_F = pCE.Construction.fF_F;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "F_f");
                                }
                                rPaCE.fF_F = 1.0F;
                            }
                            if (pCE.Construction.fg_TI > 0.0001F)
                            {
                                rPaCE.fg_TI = pCE.Construction.fg_TI;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_TI");
                                }
                                rPaCE.fg_TI = 0.35F;
                            }
                            // When the construction flags F_w as already part of g_TI, fF_w and
                            // fAlpha are both set to 1, overriding the 0.8 or 0.5 alpha chosen
                            // above.
                            if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                            {
                                rPaCE.fF_w = 1.0F;
                                rPaCE.fAlpha = 1.0F;
                            }
                            else
                            {
                                if (pCE.Construction.fF_w > 0.0001F)
                                {
                                    rPaCE.fF_w = pCE.Construction.fF_w;
                                }
                                else
                                {
                                    if (theAdditionalInterfaces.theEvents != null)
                                    {
                                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_TI");
                                    }
                                    rPaCE.fF_w = 0.9F;
                                }
                            }
                        }
                        else
                        {
                            // Opaque surfaces without transparent insulation get fepsilon 0.8 and
                            // the construction's fR_se, or 0.04 when that value is not above
                            // 0.0001.
                            rPaCE.fepsilon = 0.8F;
                            if (pCE.Construction.fR_se > 0.0001F)
                            {
                                rPaCE.fR_se = pCE.Construction.fR_se;
                            }
                            else
                            {
                                rPaCE.fR_se = 0.04F;
                            }

                        }
                    }

                    break;
                case (short)UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, false, out l_infiltrationSet, out l_ventilationPhiSet);

                    rPaCE.fU_Ref = l_infiltrationSet;
                    rPaCE.fU_Max = l_ventilationPhiSet;


                    // A design U below 0.0001 raises an error, but fU_design is copied into fU
                    // either way.
                    if (pCE.fU_design < 0.0001F)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0064", true);
                        }
                    }
                    rPaCE.fU = pCE.fU_design;

                    // Direct entry reads no construction, so fixed solar values are used: alpha
                    // chosen as above, fepsilon 0.8 and fR_se 0.04.
                    if (rPaCE.bHasSolarGains)
                    {
                        if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV)
                        {
                            rPaCE.fAlpha = 0.8F;
                        }
                        else
                        {
                            rPaCE.fAlpha = 0.5F;
                        }
                        rPaCE.fepsilon = 0.8F;
                        rPaCE.fR_se = 0.04F;
                    }
                    break;
                case (short)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, false, out l_infiltrationSet, out l_ventilationPhiSet);

                    // Reference mode uses the reference U as the element's own U, so fU and fU_Ref
                    // end up equal.
                    rPaCE.fU_Ref = rPaCE.fU = l_infiltrationSet;
                    rPaCE.fU_Max = l_ventilationPhiSet;


                    if (rPaCE.bHasSolarGains)
                    {
                        if (pCE.bUseSolarAbsorptionCoefficientForDarkPaintedRoofsForEnEV)
                        {
                            rPaCE.fAlpha = 0.8F;
                        }
                        else
                        {
                            rPaCE.fAlpha = 0.5F;
                        }
                        // The construction is optional in this mode. Without one, or without
                        // transparent insulation, the opaque branch applies and fR_se falls back
                        // to 0.04.
                        if (pCE.Construction != null && pCE.Construction.bHasTransparentThermalInsulation)
                        {
                            if (pCE.Construction.fR_e > 0.0001F)
                            {
                                rPaCE.fR_e = pCE.Construction.fR_e;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "R_e");
                                }
                                rPaCE.fR_e = 0.04F;
                            }

                            if (pCE.Construction.fF_F > 0.0001F)
                            {
                                rPaCE.fF_F = pCE.Construction.fF_F;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "F_f");
                                }
                                rPaCE.fF_F = 1.0F;
                            }
                            if (pCE.Construction.fg_TI > 0.0001F)
                            {
                                rPaCE.fg_TI = pCE.Construction.fg_TI;
                            }
                            else
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_TI");
                                }
                                rPaCE.fg_TI = 0.35F;
                            }
                            if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                            {
                                rPaCE.fF_w = 1.0F;
                                rPaCE.fAlpha = 1.0F;
                            }
                            else
                            {
                                if (pCE.Construction.fF_w > 0.0001F)
                                {
                                    rPaCE.fF_w = pCE.Construction.fF_w;
                                }
                                else
                                {
                                    if (theAdditionalInterfaces.theEvents != null)
                                    {
                                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_TI");
                                    }
                                    rPaCE.fF_w = 0.9F;
                                }
                            }
                        }
                        else
                        {
                            rPaCE.fepsilon = 0.8F;
                            if ((pCE.Construction != null) && (pCE.Construction.fR_se > 0.0001F))
                            {
                                rPaCE.fR_se = pCE.Construction.fR_se;
                            }
                            else
                            {
                                rPaCE.fR_se = 0.04F;
                            }
                        }
                    }
                    break;
            }

            // Fx is computed from the building, the element, its Fx type and fB, the U just chosen
            // and this zone's id. It replaces any fFx set earlier in this call.
            rPaCE.fFx = theAdditionalInterfaces.theP2MethodParameters.GetFx(pBuilding, pCE, pCE.Fx.enumConstructionElementType, pCE.Fx.fB, rPaCE.fU, pZone.strObjectID);

            // Net transmission of the opaque part is area times U; for example, area 12 at U 0.25
            // gives 3.0.
            rPaCEAndZone.fH_T_net = pCE.fA * rPaCE.fU;

            float fDeltaUWBCalculated = pCE.fdelta_U_wb_calculated;
            short enDeltaUWBType = pCE.enumModeThermalBridge;

            if (enDeltaUWBType == (short)ConsiderationOfThermalBridges.Use_Default)
            {
                ///determine now from the zone, since it cannot be set in construction element level
                enDeltaUWBType = pZone.enumModeThermalBridge;
                fDeltaUWBCalculated = pZone.fdelta_U_wb_calculated;
            }
            // Thermal bridge share. The fixed modes multiply fA_net by 0.05, 0.10 or 0.15: fA_net
            // 12 with Delta_U_wb_010 gives fH_T_wb 1.2, which with fH_T_net 3.0 makes a total of
            // 4.2. A mode not listed leaves fDeltaU_wb and fH_T_wb as they were.
            switch (enDeltaUWBType)
            {
                case (short)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                    rPaCE.fDeltaU_wb = 0.0F;
                    rPaCEAndZone.fH_T_wb = 0.0F;
                    break;
                case (short)ConsiderationOfThermalBridges.Delta_U_wb_010:
                    rPaCE.fDeltaU_wb = 0.1F;
                    rPaCEAndZone.fH_T_wb = rPaCE.fA_net * rPaCE.fDeltaU_wb;
                    break;
                case (short)ConsiderationOfThermalBridges.Delta_U_wb_015:
                    rPaCE.fDeltaU_wb = 0.15F;
                    rPaCEAndZone.fH_T_wb = rPaCE.fA_net * rPaCE.fDeltaU_wb;
                    break;
                case (short)ConsiderationOfThermalBridges.Delta_U_wb_005:
                    rPaCE.fDeltaU_wb = 0.05F;
                    rPaCEAndZone.fH_T_wb = rPaCE.fA_net * rPaCE.fDeltaU_wb;
                    break;
                case (short)ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                    rPaCE.fDeltaU_wb = fDeltaUWBCalculated;
                    rPaCEAndZone.fH_T_wb = rPaCE.fA_net * fDeltaUWBCalculated;
                    break;
                case (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                    rPaCE.fDeltaU_wb = 0.0F;
                    rPaCEAndZone.fH_T_wb = 0.0F;
                    // With linear bridges the area share is zero, and fH_T_wb becomes the sum of
                    // fL times fPhi over the element's list; for example, 4 × 0.05 + 10 × 0.1
                    // gives 1.2. An empty or missing list only raises a warning and leaves 0.
                    if ((pCE.LinearThermalBridges == null) || (pCE.LinearThermalBridges.Count < 1))
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0003");
                        }
                    }
                    else
                    {
                        foreach (P2LinearThermalBridge ltb in pCE.LinearThermalBridges)
                        {
                            rPaCEAndZone.fH_T_wb += ltb.fL * ltb.fPhi;
                        }
                    }
                    break;
            }
            // Total of the opaque part. Window totals are added later to the object from
            // GetResultsForCeAndFs, not to this one.
            rPaCEAndZone.fH_T_tot = rPaCEAndZone.fH_T_net + rPaCEAndZone.fH_T_wb;
            // Books the total into exactly one heating part according to the heating adjacency.
            // Internal books nothing.
            switch (rPaCEAndZone.enAdjacentToCaseHeating)
            {
                case AdjacentTo.ZoneZone:
                    rPaCEAndZone.Heating.fH_T_iz = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    rPaCEAndZone.Heating.fH_T_D = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    rPaCEAndZone.Heating.fH_T_iu = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    // On the DIN 13370 route, net, total and the ground part are all replaced by
                    // fL_s, so the area times U value and the bridge share are dropped for this
                    // element.
                    if (rPaCEAndZone.bUseValueOfDIN13370)
                    {
                        rPaCEAndZone.fH_T_net = rPaCEAndZone.Heating.fH_T_s = rPaCEAndZone.fH_T_tot = pCE.GetHeatTransferToGround().fL_s;
                    }
                    else
                    {
                        rPaCEAndZone.Heating.fH_T_s = rPaCEAndZone.fH_T_tot;
                    }
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            rPaCEAndZone.Heating.AddUp();
            // The cooling split follows the heating one. In the ground case without DIN 13370,
            // fH_T_net is also set to the total, bridge share included.
            switch (rPaCEAndZone.enAdjacentToCaseCooling)
            {
                case AdjacentTo.ZoneZone:
                    rPaCEAndZone.Cooling.fH_T_iz = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    rPaCEAndZone.Cooling.fH_T_D = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    rPaCEAndZone.Cooling.fH_T_iu = rPaCEAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    if (rPaCEAndZone.bUseValueOfDIN13370)
                    {
                        rPaCEAndZone.fH_T_net = rPaCEAndZone.Cooling.fH_T_s = rPaCEAndZone.fH_T_tot = pCE.GetHeatTransferToGround().fL_s;
                    }
                    else
                    {
                        rPaCEAndZone.fH_T_net = rPaCEAndZone.Cooling.fH_T_s = rPaCEAndZone.fH_T_tot;
                    }
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            rPaCEAndZone.Cooling.AddUp();

            // Runs before the window loop, which adds each window's share onto the object returned
            // by GetResultsForCeAndFs.
            TransferResultsFromCEToCeAndFS(rPaCEAndZone, pCE.GetResultsForCeAndFs(pZone.strObjectID));

            // Each window inherits this element's adjacency, Fx and solar flag, so the element
            // must be fully classified before this loop.
            foreach (P0FenestrationSystem ffs in pCE.FenestrationSystems)
            {
                CheckConsistencyOfFSZone(pBuilding, pZone, pCE, ffs, bIstReferenzGebaeude, fUserbasedFv);
            }

            return;
        }

        /// <summary>
        /// Consistency of windows
        /// </summary>
        private void CheckConsistencyOfFSZone(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, bool bIstReferenzGebaeude, float fUserbasedFv)
        {
            // Out values of GetRefValueForFs: reference U, reference g, reference tau and maximum
            // U, in that order.
            float l_fU_Ref = 0.0F;
            float l_g_senkrecht_Ref = 0.0F;
            float l_tau_g_senkrecht_Ref = 0.0F;
            float l_fU_Max = 0.0F;

            P2ResultsParameterConstructionElement rPaCE = pCE.ResultsParameter;
            P2ResultsParameterFenestrationSystem rPaFS = pFS.ResultsParameter;
            P2ResultsTransmissionAndSolar rPaFSAndZone = pFS.GetResultsForFs(pZone.strObjectID);
            // The combined element-and-window result of this zone; the window's shares are added
            // onto it below.
            P2ResultsTransmissionAndSolar rPaCEAndZone = pCE.GetResultsForCeAndFs(pZone.strObjectID);

            // The window has no classification of its own. It takes over the element's Fx flags,
            // iteration flag, heating and cooling adjacency, fFx and solar flag.
            rPaFSAndZone.bCalculateWithFXCaseHeating = rPaCEAndZone.bCalculateWithFXCaseHeating;
            rPaFSAndZone.bCalculateWithFXCaseCooling = rPaCEAndZone.bCalculateWithFXCaseCooling;
            rPaFS.bConsiderThisCEForFurtherIterations = rPaCE.bConsiderThisCEForFurtherIterations;

            rPaFSAndZone.enAdjacentToCaseHeating = rPaCEAndZone.enAdjacentToCaseHeating;
            rPaFSAndZone.enAdjacentToCaseCooling = rPaCEAndZone.enAdjacentToCaseCooling;
            rPaFS.fFx = rPaCE.fFx;

            rPaFS.bHasSolarGains = rPaCE.bHasSolarGains;
            // Same near-zero snap as for elements, written back onto the input window.
            if (pFS.fA < 0.0001F)
            {
                pFS.fA = 0.0F;
            }
            // The window area is added to the element's total area, leaving fA_net as the opaque
            // area. Only CheckConsistencyOfCE resets fA_tot, so this step must run once per window
            // after that reset.
            rPaFS.fA_net = rPaFS.fA_tot = pFS.fA;
            rPaCE.fA_tot += pFS.fA;

            if (rPaFS.bHasSolarGains)
            {
                // In residential zones the DIN18599_Sonnenschutz protection type raises a warning
                // and is replaced by None on the input window.
                if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    if (pFS.enumTypeSolarProtection == (short)P0FenestrationSystem.enumFenestrationSolarProtection.DIN18599_Sonnenschutz)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0022");
                        }
                        pFS.enumTypeSolarProtection = (short)P0FenestrationSystem.enumFenestrationSolarProtection.None;
                    }
                }
                // Provisional fF_V: the window's own value when above 0.01, else fUserbasedFv.
                // Each coefficient mode below sets fF_V again by its own rule.
                if (pFS.fF_V > 0.01F)
                {
                    rPaFS.fF_V = pFS.fF_V;
                }
                else
                {
                    rPaFS.fF_V = fUserbasedFv;
                }

            }

            // As for elements, the mode picks the source of U, g and tau. Each mode also looks up
            // the reference values for the window's EnEV type and zone use.
            switch (pFS.enumUseWhichHeatTransferCoefficient)
            {
                case (short)UseWhichHeatTransferCoefficient.Construction:
                    if (pFS.Window == null)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0008", true);
                        }
                    }
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);

                    rPaFS.fU_Ref = l_fU_Ref;

                    rPaFS.fU_Max = l_fU_Max;
                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;
					rPaFS.fg_Ref = l_g_senkrecht_Ref;
                    // A window U below 0.01 raises a warning and falls back to the reference U.
                    if (pFS.Window.fU < 0.01F)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "U");
                        }
                        rPaFS.fU = l_fU_Ref;
                    }
                    else
                    {
                        rPaFS.fU = pFS.Window.fU;
                    }

                    // Solar values are only filled for windows that take solar gains.
                    if (rPaFS.bHasSolarGains)
                    {
                        // fF_F comes from the window record when above 0.0001, otherwise 0.7 with
                        // a warning.
                        if (pFS.Window.fF_F > 0.0001F)
                        {
                            rPaFS.fF_F = pFS.Window.fF_F;
                        }
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "f_F");
                            }
                            rPaFS.fF_F = 0.7F;
                        }

                        // g and tau below 0.01 each raise a warning and fall back to their
                        // reference values.
                        if (pFS.Window.fg_perpendicular < 0.01F)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_senkrecht");
                            }
                            rPaFS.fg = l_g_senkrecht_Ref;
                        }
                        else
                        {
                            rPaFS.fg = pFS.Window.fg_perpendicular;
                        }

                        if (pFS.Window.ftau_D65_SNA < 0.01F)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "tau_D65_SNA");
                            }
                            rPaFS.ftau_D_65_SNA = l_tau_g_senkrecht_Ref;
                        }
                        else
                        {
                            rPaFS.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
                        }

                        // fg_tot starts as the window's value; in the reference building it is
                        // replaced by fg_tot_Reference when that is above 0.0001. Anything still
                        // below 0.01 warns and falls back to the reference g, so fg_tot 0 with no
                        // reference value gives l_g_senkrecht_Ref. The cooled and uncooled
                        // branches differ only in the warning key.
                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            rPaFS.fg_tot = pFS.fg_tot;

                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;
                            }
                        }
                        else
                        {
                            rPaFS.fg_tot = pFS.fg_tot;
                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0010", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;

                            }
                        }


                        // Final fF_V: the window's value when above 0.0001, else the profile's
                        // fF_v when above 0.0001, else 0.9. This replaces the provisional value,
                        // whose threshold was 0.01.
                        if (pFS.fF_V > 0.0001F)
                        {
                            rPaFS.fF_V = pFS.fF_V;
                        }
                        else
                        {
                            if (pZone.BoundaryCondition.UserProfile != null)
                            {
                                if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F)
                                {
                                    rPaFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                                }
                                else
                                {
                                    rPaFS.fF_V = 0.9F;
                                }
                            }
                            else
                            {
                                rPaFS.fF_V = 0.9F;
                            }
                        }
                    }
                    // The effective tau is derived from tau times the three reduction factors of the window.
                    rPaFS.ftau_eff_D65_SNA = rPaFS.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;
                    break;
                case (short)UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    // Missing design U, g or tau each raise an error, but the design values are
                    // copied regardless.
                    if (pFS.fU_design < 0.0001F)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0064", true);
                        }
                    }
                    if (pFS.fg_design < 0.0001F)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0066", true);
                        }
                    }
                    if (pFS.ftau_d_65_SNA_design < 0.0001F)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0067", true);
                        }
                    }
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false,
                                                                                out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);
                    rPaFS.fU_Ref = l_fU_Ref;
                    rPaFS.fU_Max = l_fU_Max;
                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;

                    rPaFS.fg_Ref = l_g_senkrecht_Ref;

                    rPaFS.fU = pFS.fU_design;
                    rPaFS.fg = pFS.fg_design;
                    rPaFS.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design;

                    // Direct entry reads no window record, so tau is reduced by the fixed factors
                    // 0.7, 0.9 and 0.85, together 0.5355; for example, tau 0.6 gives about 0.321.
                    rPaFS.ftau_eff_D65_SNA = rPaFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;

                    if (rPaFS.bHasSolarGains)
                    {
                        // fF_F is fixed at 0.7 in this mode, with no warning.
                        rPaFS.fF_F = 0.7F;
                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            rPaFS.fg_tot = pFS.fg_tot;
                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;
                            }
                        }
                        else
                        {
                            rPaFS.fg_tot = pFS.fg_tot;
                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;

                            }
                        }

                        if (pFS.fF_V > 0.0001F)
                        {
                            rPaFS.fF_V = pFS.fF_V;
                        }
                        else
                        {
                            if (pZone.BoundaryCondition.UserProfile != null)
                            {
                                if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F)
                                {
                                    rPaFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                                }
                                else
                                {
                                    rPaFS.fF_V = 0.9F;
                                }
                            }
                            else
                            {
                                rPaFS.fF_V = 0.9F;
                            }
                        }
                    }
                    break;
                case (short)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false,
                                                                                out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);
                    // When a window record exists, its glazing type replaces the looked-up
                    // reference g and tau with fixed pairs; for example, TwoPaneGlazing gives g
                    // 0.65 and tau 0.78. Glazing types not listed keep the lookup result.
                    if (pFS.Window != null)
                    {
                        switch ((EnEVEnums.EnEVGlazingType)pFS.Window.enumEnEVGlazingType)
                        {
                            case EnEVEnums.EnEVGlazingType.TwoPaneGlazing:
                                l_g_senkrecht_Ref = 0.65F;
                                l_tau_g_senkrecht_Ref = 0.78F;
                                break;
                            case EnEVEnums.EnEVGlazingType.TripplePaneGlazing:
                                l_g_senkrecht_Ref = 0.48F;
                                l_tau_g_senkrecht_Ref = 0.72F;
                                break;
                            case EnEVEnums.EnEVGlazingType.SunProtectionGlazing:
                                l_g_senkrecht_Ref = 0.35F;
                                l_tau_g_senkrecht_Ref = 0.62F;
                                break;
                            case EnEVEnums.EnEVGlazingType.LightBand:
                                l_g_senkrecht_Ref = 0.7F;
                                l_tau_g_senkrecht_Ref = 0.62F;
                                break;
                            case EnEVEnums.EnEVGlazingType.LightDome:
                                l_g_senkrecht_Ref = 0.72F;
                                l_tau_g_senkrecht_Ref = 0.73F;
                                break;
                        }
                    }

                    // Reference mode makes U, g and tau equal to their reference values. For
                    // example, TripplePaneGlazing gives an effective tau of 0.72 × 0.5355, about
                    // 0.386.
                    rPaFS.fU = rPaFS.fU_Ref = l_fU_Ref;
                    rPaFS.fU_Max = l_fU_Max;
                    rPaFS.fg = l_g_senkrecht_Ref;
                    rPaFS.fg_Ref = l_g_senkrecht_Ref;
                    rPaFS.ftau_D_65_SNA = l_tau_g_senkrecht_Ref;
                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;

                    // The effective tau is derived from the reference tau and fixed reduction factors.
                    rPaFS.ftau_eff_D65_SNA = l_tau_g_senkrecht_Ref * 0.7F * 0.9F * 0.85F;
                    
                    if (rPaFS.bHasSolarGains)
                    {
                        // fF_F comes from the window record when one exists and is above 0.0001,
                        // otherwise 0.7 with a warning.
                        if ((pFS.Window != null) && (pFS.Window.fF_F > 0.0001F))
                        {
                            rPaFS.fF_F = pFS.Window.fF_F;
                        }
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "f_F");
                            }
                            rPaFS.fF_F = 0.7F;
                        }

                        if (pZone.ResultsParameterZone.IsCooled)
                        {
                            rPaFS.fg_tot = pFS.fg_tot;
                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;
                            }
                        }
                        else
                        {
                            rPaFS.fg_tot = pFS.fg_tot;
                            if (pBuilding.IsReferenceBuilding && (pFS.fg_tot_Reference > 0.0001F))
                            {
                                rPaFS.fg_tot = pFS.fg_tot_Reference;
                            }
                            if (rPaFS.fg_tot < 0.01F)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "g_tot");
                                }
                                rPaFS.fg_tot = l_g_senkrecht_Ref;

                            }
                        }

                        if (pFS.fF_V > 0.0001F)
                        {
                            rPaFS.fF_V = pFS.fF_V;
                        }
                        else
                        {
                            if (pZone.BoundaryCondition.UserProfile != null)
                            {
                                if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001F)
                                {
                                    rPaFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                                }
                                else
                                {
                                    rPaFS.fF_V = 0.9F;
                                }
                            }
                            else
                            {
                                rPaFS.fF_V = 0.9F;
                            }
                        }
                    }

                    break;
            }

            // Window net transmission is area times U; for example, area 2.0 at U 1.3 gives 2.6.
            rPaFSAndZone.fH_T_net = pFS.fA * rPaFS.fU;
            if (pFS.enumModeThermalBridge == (short)ConsiderationOfThermalBridges.Use_Default)
            {
                // Use_Default inherits the element's fDeltaU_wb, which may itself come from the
                // zone. If the element used linear bridges that value is 0, so the window then
                // adds no bridge share.
                rPaFS.fDeltaU_wb = rPaCE.fDeltaU_wb;
                rPaFSAndZone.fH_T_wb = rPaFS.fA_net * rPaFS.fDeltaU_wb;
            }
            else
            {
                // A window with its own mode uses the same fixed values, or its own calculated
                // value, times its net area. A mode not listed leaves the window's values as they
                // were.
                switch (pFS.enumModeThermalBridge)
                {
                    case (short)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                        rPaFS.fDeltaU_wb = 0.0F;
                        rPaFSAndZone.fH_T_wb = 0.0F;
                        break;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_010:
                        rPaFS.fDeltaU_wb = 0.1F;
                        rPaFSAndZone.fH_T_wb = rPaFS.fA_net * rPaFS.fDeltaU_wb;
                        break;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_015:
                        rPaFS.fDeltaU_wb = 0.15F;
                        rPaFSAndZone.fH_T_wb = rPaFS.fA_net * rPaFS.fDeltaU_wb;
                        break;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_005:
                        rPaFS.fDeltaU_wb = 0.05F;
                        rPaFSAndZone.fH_T_wb = rPaFS.fA_net * rPaFS.fDeltaU_wb;
                        break;
                    case (short)ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                        rPaFS.fDeltaU_wb = pFS.fdelta_U_wb_calculated;
                        rPaFSAndZone.fH_T_wb = rPaFS.fA_net* rPaFS.fDeltaU_wb;
                        break;
                    case (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                        rPaFS.fDeltaU_wb = 0.0F;
                        rPaFSAndZone.fH_T_wb = 0.0F;
                        // Catalogue bridges are on the element's list and count once, with the
                        // element; the window adds none of its own.
                        if ((pCE.LinearThermalBridges == null) || (pCE.LinearThermalBridges.Count < 1))
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0003");
                            }
                        }
                        break;
                }
            }
            // Window total is its net transmission plus its bridge share.
            rPaFSAndZone.fH_T_tot = rPaFSAndZone.fH_T_net + rPaFSAndZone.fH_T_wb;

            // The window total is booked into the same heating part as its element, both on the
            // window itself (fValue included) and added onto the combined element result. Ground
            // and Internal book nothing here.
            switch (rPaFSAndZone.enAdjacentToCaseHeating)
            {
                case AdjacentTo.ZoneZone:
                    rPaFSAndZone.Heating.fValue = rPaFSAndZone.Heating.fH_T_iz = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Heating.fH_T_iz += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    rPaFSAndZone.Heating.fValue = rPaFSAndZone.Heating.fH_T_D = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Heating.fH_T_D += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    rPaFSAndZone.Heating.fValue = rPaFSAndZone.Heating.fH_T_iu = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Heating.fH_T_iu += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    //not possible, should be resolved in construction element
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            // AddUp on the combined heating result is called again after each window's share is
            // added; the cooling side follows the same steps.
            rPaCEAndZone.Heating.AddUp();

            switch (rPaFSAndZone.enAdjacentToCaseCooling)
            {
                case AdjacentTo.ZoneZone:
                    rPaFSAndZone.Cooling.fValue = rPaFSAndZone.Cooling.fH_T_iz = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Cooling.fH_T_iz += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    rPaFSAndZone.Cooling.fValue = rPaFSAndZone.Cooling.fH_T_D = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Cooling.fH_T_D += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    rPaFSAndZone.Cooling.fValue = rPaFSAndZone.Cooling.fH_T_iu = rPaFSAndZone.fH_T_tot;
                    rPaCEAndZone.Cooling.fH_T_iu += rPaFSAndZone.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    //not possible, should be resolved in construction element
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            rPaCEAndZone.Cooling.AddUp();

            // The window's values are also added to the combined net, bridge and total values, so
            // after the window loop these cover the element plus all its windows.
            rPaCEAndZone.fH_T_tot += rPaFSAndZone.fH_T_tot;
            rPaCEAndZone.fH_T_net += rPaFSAndZone.fH_T_net;
            rPaCEAndZone.fH_T_wb += rPaFSAndZone.fH_T_wb;

            // Marks the window so CalculateConsistencyOfFs leaves it alone.
            rPaFS.bConsistencyCheckDone = true;

            return;
        }

        /// <summary>
        /// Calculate categories 'A' and 'window to wall ratio'
        /// </summary>
        private void CalculateCategoryAandWWR(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Zones that are neither heated nor cooled contribute no areas.
            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
            {
                return;
            }
            if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                //EnEV aspect does not apply to residential zones
                return;
            }

            // alias results of area
            P0HeatTransferringArea rPaA = pZone.ResultsParameterZone.A;
            // Zone area sums, EnEV area sums and the window-to-wall result. The building's area
            // sums are shared by all zones, so each zone's call adds to them.
            ResultsEnEVA revEV07A = pZone.ResultsEnEV07.A;
            ResultsEnEVWindowWallRatio revEV07WWR = pZone.ResultsEnEV07.f;

            // Summary for Areas of ZoneWithHeatingSystem
            P2ResultsParameterConstructionElement rPaCE;
            P2ResultsTransmissionAndSolar rPaCEAndZone = null;

            // Summary for Areas of whole Building
            P0HeatTransferringArea rPaBA = pBuilding.ResultsParameterBuilding.A;

            float fValue;
            float fValue2;

            // Only elements whose heating adjacency is not Internal are counted. Their adjacency,
            // fA_net and fA_tot must already have been set by CheckConsistencyOfCE and its window
            // step.
            foreach (P0ConstructionElement pce in pZone.ConstructionElements.Values)
            {
                rPaCE = pce.ResultsParameter;
                rPaCEAndZone = pce.GetResultsForCeAndFs(pZone.strObjectID);
                if (rPaCEAndZone.enAdjacentToCaseHeating != AdjacentTo.Internal)
                {
                    // base data
                    fValue = rPaCE.fA_net;
                    // fValue is the opaque area and fValue2 the window area. For a wall of area 20
                    // with windows of 3 and 2, fA_tot is 25, fValue 20 and fValue2 5. A negative
                    // or tiny difference is set to 0.
                    fValue2 = rPaCE.fA_tot - rPaCE.fA_net;
                    if (fValue2 < 0.0001F)
                    {
                        fValue2 = 0.0F;
                    }
                    // The total area including windows goes to the zone sum matching its
                    // adjacency. Zone-to-zone area counts only for the zone, while outside,
                    // unconditioned and ground areas also go to the building and EnEV sums.
                    switch (rPaCEAndZone.enAdjacentToCaseHeating)
                    {
                        case AdjacentTo.ZoneZone:
                            rPaA.fA_iz += rPaCE.fA_tot;
                            break;
                        case AdjacentTo.ZoneOutside:
                            rPaA.fA_D += rPaCE.fA_tot;
                            rPaBA.fA_D += rPaCE.fA_tot;
                            revEV07A.fA_D += rPaCE.fA_tot;

                            break;
                        case AdjacentTo.ZoneUnconditionedZone:
                            rPaA.fA_iu += rPaCE.fA_tot;
                            rPaBA.fA_iu += rPaCE.fA_tot;
                            revEV07A.fA_iu += rPaCE.fA_tot;

                            break;
                        case AdjacentTo.ZoneGround:
                            rPaA.fA_s += rPaCE.fA_tot;
                            rPaBA.fA_s += rPaCE.fA_tot;
                            revEV07A.fA_s += rPaCE.fA_tot;
                            break;
                        case AdjacentTo.UnconditionedZoneUnconditionedZone:
                            break;
                    }
                    // EnEV aspect
                    if (rPaCEAndZone.bCalculateWithFXCaseHeating)
                    {
                        // Sonderbehandlung für Fensterluft I
                        switch (pce.Fx.enumConstructionElementType)
                        {
                            case (short)ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                            // AW_Mit_Oenungen: same row (Wall_Window_Ceiling_2_Outside) as a label here
                            case (short)ConstructionElementType.Wall_Ceiling_2_Abseite:
                            case (short)ConstructionElementType.Ceiling_2_UnheatedAttic:
                            // ID_mit_Oeffnungen_angrenzend_Raum_nicht_ausgebaut: same row (Ceiling_2_UnheatedAttic) as a label here
                            case (short)ConstructionElementType.Roof_SystemBoundary:
                                if (pce.fIncline > 61.0F)
                                {
                                    revEV07WWR.fA_W += fValue2;
                                    revEV07WWR.fA_AW += fValue;
                                }
                                break;
                        }
                    }
                    else
                    {
                        // Sonderbehandlung für Fensterluft II
                        switch (rPaCEAndZone.enAdjacentToCaseHeating)
                        {
                            // Without Fx, outside-facing elements count when fIncline is above 61.
                            // Elements facing an unconditioned zone count only if the neighbour
                            // resolves and is not of type Internal. Zone, ground and
                            // unconditioned-to-unconditioned elements do not count.
                            case AdjacentTo.ZoneZone:
                                break;
                            case AdjacentTo.ZoneGround:
                                break;
                            case AdjacentTo.UnconditionedZoneUnconditionedZone:
                                break;
                            case AdjacentTo.ZoneOutside:
                                if (pce.fIncline > 61.0F)
                                {
                                    revEV07WWR.fA_W += fValue2;
                                    revEV07WWR.fA_AW += fValue;
                                }
                                break;
                            case AdjacentTo.ZoneUnconditionedZone:
                                P0Zone p0z = pce.GetAdjacentZone(pZone.strObjectID);
                                if (p0z == null)
                                {
                                    // A missing neighbour skips the rest of this element's loop
                                    // body, including the AddUp calls and the design override
                                    // below.
                                    continue;
                                }
                                else
                                {
                                    //only for unheated unconditioned zones
                                    if (p0z.enumTypeUnconditionedZone != (short)TypeUnconditionedZone.Internal)
                                    {
                                        if (pce.fIncline > 61.0F)
                                        {
                                            revEV07WWR.fA_W += fValue2;
                                            revEV07WWR.fA_AW += fValue;
                                        }
                                    }
                                }
                                break;
                        }
                    }

                    // summary
                    rPaA.AddUp();
                    rPaBA.AddUp();
                    revEV07WWR.AddUp();
                    revEV07A.AddUp();
                    // Overwrite of window to wall ratio if defined in zone.InputForEnEV
                    if (pZone.InputForEnEV.ff_Design > 0.0001F)
                    {
                        // Runs after the AddUp calls for each counted element, so after that
                        // element fValue holds the design ratio while fA_AW and fA_W are zero.
                        revEV07WWR.fA_AW = 0.0F;
                        revEV07WWR.fA_W = 0.0F;

                        revEV07WWR.fValue = pZone.InputForEnEV.ff_Design;
                    }
                }
            }
        }

        /// <summary>
        /// Consistency of windows whose consistency check has not been done yet
        /// </summary>
        private void CalculateConsistencyOfFs(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, bool bIstReferenzGebaeude, float fUserbasedFv)
        {
            short enModeUseHeatTransferCoefficient = 0;

            P2ResultsParameterFenestrationSystem rPaFS = null;
            P2ResultsTransmissionAndSolar rPaCEAndZone = null;
            P2ResultsTransmissionAndSolar rPaFSAndZone = null;
            // Visits every window of the element, but changes only those whose
            // bConsistencyCheckDone is still false, so windows already handled by
            // CheckConsistencyOfCE are not redone. No area or transmission values are set here.
            // The flag is not set here either, so a window reached again, for example through a
            // lighting domain's element list, is filled again from the same inputs.
            foreach (P0FenestrationSystem fct in pCE.FenestrationSystems)
            {
                enModeUseHeatTransferCoefficient = fct.enumUseWhichHeatTransferCoefficient;
                // For the reference building every window uses reference mode, whatever mode was
                // entered.
                if (bIstReferenzGebaeude)
                {
                    enModeUseHeatTransferCoefficient = (short)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09;
                }
                {
                    float l_fU_Ref = 0.0F;
                    float l_fU_Max = 0.0F;
                    float l_g_senkrecht_Ref = 0.0F;
                    float l_tau_g_senkrecht_Ref = 0.0F;

                    rPaFS = fct.ResultsParameter;
                    rPaCEAndZone = pCE.GetResultsForCe(pZone.strObjectID);
                    rPaFSAndZone = fct.GetResultsForFs(pZone.strObjectID);
                    if (rPaFS != null)
                    {
                        if (rPaFS.bConsistencyCheckDone == false)
                        {
                            // Adjacency is copied from the element's per-zone result returned by
                            // GetResultsForCe.
                            rPaFSAndZone.enAdjacentToCaseHeating = rPaCEAndZone.enAdjacentToCaseHeating;
                            rPaFSAndZone.enAdjacentToCaseCooling = rPaCEAndZone.enAdjacentToCaseCooling;

                            // Windows handled here are marked as taking solar gains. fF_V is the
                            // window's value when above 0.01, else fUserbasedFv.
                            rPaFS.bHasSolarGains = true;
                            if (fct.fF_V > 0.01F)
                            {
                                rPaFS.fF_V = fct.fF_V;
                            }
                            else
                            {
                                rPaFS.fF_V = fUserbasedFv;
                            }

                            switch (enModeUseHeatTransferCoefficient)
                            {
                                // Construction mode sets only the reference values and the tau
                                // values. fU and fg keep whatever they held.
                                case (short)UseWhichHeatTransferCoefficient.Construction:
                                    if (fct.Window == null)
                                    {
                                        if (theAdditionalInterfaces.theEvents != null)
                                        {
                                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0008", true);
                                        }
                                    }
                                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(fct.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);

                                    rPaFS.fU_Ref = l_fU_Ref;
                                    rPaFS.fU_Max = l_fU_Max;
                                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;
                                    rPaFS.fg_Ref = l_g_senkrecht_Ref;

                                    // tau below 0.01 raises a warning and falls back to the
                                    // reference tau; the effective tau then uses the window
                                    // record's three factors.
                                    if (fct.Window.ftau_D65_SNA < 0.01F)
                                    {
                                        if (theAdditionalInterfaces.theEvents != null)
                                        {
                                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, fct.strObjectID, fct.strName, (short)P2_Calculator_VocabularyKeys.VocKey_P2_Calculator_Warning_0024, "P2_Calculator_Warning_0025", "tau_D65_SNA");
                                        }
                                        rPaFS.ftau_D_65_SNA = l_tau_g_senkrecht_Ref;
                                    }
                                    else
                                    {
                                        rPaFS.ftau_D_65_SNA = fct.Window.ftau_D65_SNA;
                                    }
                                    // Example: tau 0.7 with k1 0.7, k2 0.9, k3 0.85 gives an
                                    // effective tau of about 0.375.
                                    rPaFS.ftau_eff_D65_SNA = rPaFS.ftau_D_65_SNA * fct.Window.fk_1 * fct.Window.fk_2 * fct.Window.fk_3;

                                    break;
                                case (short)UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:

                                    // Direct entry checks only the design tau. Design U and g are
                                    // copied without a check.
                                    if (fct.ftau_d_65_SNA_design < 0.0001F)
                                    {
                                        if (theAdditionalInterfaces.theEvents != null)
                                        {
                                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)P0_DataModel_VocabularyKeys.VocKey_P0_DataModel_Error_0001, "P0_DataModel_Error_0067", true);
                                        }
                                    }
                                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(fct.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);

                                    rPaFS.fU_Ref = l_fU_Ref;
                                    rPaFS.fU_Max = l_fU_Max;
                                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;
                                    rPaFS.fg_Ref = l_g_senkrecht_Ref;

                                    rPaFS.fU = fct.fU_design;
                                    rPaFS.fg = fct.fg_design;
                                    rPaFS.ftau_D_65_SNA = fct.ftau_d_65_SNA_design;

                                    // Same fixed reduction as in CheckConsistencyOfFSZone: 0.7 ×
                                    // 0.9 × 0.85 = 0.5355 times the design tau.
                                    rPaFS.ftau_eff_D65_SNA = rPaFS.ftau_D_65_SNA * 0.7F * 0.9F * 0.85F;

                                    break;
                                case (short)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                                    theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(fct.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, false, false, false, false, out l_fU_Ref, out l_g_senkrecht_Ref, out l_tau_g_senkrecht_Ref, out l_fU_Max);

                                    // The glazing-type pairs override the looked-up reference g
                                    // and tau exactly as in CheckConsistencyOfFSZone. U, g and tau
                                    // then all equal their reference values.
                                    if (fct.Window != null)
                                    {
                                        switch ((EnEVEnums.EnEVGlazingType)fct.Window.enumEnEVGlazingType)
                                        {
                                            case EnEVEnums.EnEVGlazingType.TwoPaneGlazing:
                                                l_g_senkrecht_Ref = 0.65F;
                                                l_tau_g_senkrecht_Ref = 0.78F;
                                                break;
                                            case EnEVEnums.EnEVGlazingType.TripplePaneGlazing:
                                                l_g_senkrecht_Ref = 0.48F;
                                                l_tau_g_senkrecht_Ref = 0.72F;
                                                break;
                                            case EnEVEnums.EnEVGlazingType.SunProtectionGlazing:
                                                l_g_senkrecht_Ref = 0.35F;
                                                l_tau_g_senkrecht_Ref = 0.62F;
                                                break;
                                            case EnEVEnums.EnEVGlazingType.LightBand:
                                                l_g_senkrecht_Ref = 0.7F;
                                                l_tau_g_senkrecht_Ref = 0.62F;
                                                break;
                                            case EnEVEnums.EnEVGlazingType.LightDome:
                                                l_g_senkrecht_Ref = 0.72F;
                                                l_tau_g_senkrecht_Ref = 0.73F;
                                                break;
                                        }
                                    }

                                    rPaFS.fU = rPaFS.fU_Ref = l_fU_Ref;
                                    rPaFS.fU_Max = l_fU_Max;
                                    rPaFS.fg = l_g_senkrecht_Ref;
                                    rPaFS.fg_Ref = l_g_senkrecht_Ref;
                                    rPaFS.ftau_D_65_SNA = l_tau_g_senkrecht_Ref;
                                    rPaFS.ftau_D_65_SNA_Ref = l_tau_g_senkrecht_Ref;
                                    rPaFS.ftau_eff_D65_SNA = l_tau_g_senkrecht_Ref * 0.7F * 0.9F * 0.85F;
                                    break;
                            }
                        }
                    }
                }
            }
            return;
        }
    }
    #endregion // P2CheckConsistencyEnEV07
}
