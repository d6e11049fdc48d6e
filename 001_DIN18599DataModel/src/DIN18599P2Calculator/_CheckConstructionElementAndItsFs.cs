/*
 * Works out, for one construction element seen from one zone, what the element borders in the
 * heating case and in the cooling case: outside, ground, another zone, an unconditioned zone, or
 * nothing that counts. It then chooses the element's U-value and solar parameters, adds the
 * thermal-bridge loss, and books the resulting transmission coefficient H_T into the heating and
 * cooling buckets of the zone-specific results. Each fenestration system of the element is handled
 * afterwards by _CheckFsAndItsWindows. That method reads the element's adjacency, Fx and solar
 * flag, computes the window's own H_T and adds it on top of the element's combined CE-and-FS
 * results, so the element must be finished before its windows. Problems are reported through
 * theAdditionalInterfaces.theEvents only when that is set, and fallback values are written so the
 * calculation can go on.
 */
using System;
using System.Linq;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599P1Calculator;
using BeldeRen;
using BeldeRen.DIN13370Calculator;
using AdjacentTo = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Concrete P2CheckConsistency. Its only override is the element-and-window step; the private
    /// helpers split the U-value sourcing for elements and for fenestration systems.
    /// </summary>
    class ConsistencyChecker : P2CheckConsistency
    {
        #region ctor

        /// <summary>
        /// Only forwards to the base constructor. theAdditionalInterfaces, used throughout, is not
        /// declared here and so comes from the base class.
        /// </summary>
        internal ConsistencyChecker(AdditionalInterfaces pAdditionalInterfaces, Calculator13370LowerCompletion pCalculator13370LowerCompletion) : 
            base(pAdditionalInterfaces, pCalculator13370LowerCompletion)
        {
        }
        #endregion

        #region Protected Methods and funktions


        /// <summary>
        /// Runs once per element and zone. pF_v_UP is the fallback F_V for windows that give none
        /// of their own. WithOverrulingForKfW is passed into the reference-value lookup and also
        /// decides whether an external door keeps its own U in reference mode. Results go into
        /// pCE.ResultsParameter, which takes no zone id, and into B_T_SO, which is fetched by zone
        /// id.
        /// </summary>
        protected internal override void CheckConstructionElementAndItsFenestrationSystemsAndGetA_U_etc_18599(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, bool WithOverrulingForKfW)
        {
            // An undefined EnEV09 element type is reported only for real buildings with a
            // conditioned zone. Processing continues after the error.
            if ((!pBuilding.IsReferenceBuilding) && (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled) 
                && pCE.enumEnEV09ConstructionElementType == (Int16)EnEV09ConstructionElementType.NotYetDefined && theAdditionalInterfaces.theEvents != null)
            {

                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                    "P0_DataModel_Error_0065", true);
            }
            // PAConstrPara is fetched without a zone id, so a second call for the other zone of a
            // shared element writes into the same object.
            P2ResultsParameterConstructionElement PAConstrPara = pCE.ResultsParameter;
            // B_T_SO is keyed by this zone's id, so the same element can hold different adjacency
            // and H_T results for each zone it touches.
            P2ResultsTransmissionAndSolar B_T_SO = pCE.GetResultsForCe(pZone.strObjectID);


            // Tiny or negative areas are clamped to zero; for example 0.00005 or -0.5 both become
            // 0. Every A·U and A·ΔU_wb product below then comes out as zero instead of negative.
            if (pCE.fA < 0.0001f)
                pCE.fA = 0f;

            // Set by the heating or cooling ground classification. It triggers the DIN 13370
            // ground-coefficient lookup further down.
            bool needToConsiderGround = false;
            // Gates the heating Fx override. It is true only for outside, ground,
            // unconditioned-zone and missing-neighbour boundaries, never for internal ones.
            bool needSummerHeatProtectionConsideration = false;
            // Becomes true when the cooling Fx switch has already fixed the cooling adjacency, so
            // the standard cooling classification is skipped.
            bool celsu = false;
            // Both areas start as the opaque element area. _CheckFsAndItsWindows later adds each
            // window area to fA_tot only, so fA_net stays the opaque area used for thermal
            // bridges.
            PAConstrPara.fA_tot = PAConstrPara.fA_net = pCE.fA;

            //Bestimmung, ob CE eine thermische Huelle bildet und gegen was sie grenzt: Fall Heizen: //////////////////
            P0Zone adjacentZone;
            // The adjacency is stored as Int16 and compared against the enum cast. A value
            // matching no case leaves enAdjacentToCaseHeating as it already was in B_T_SO.
            switch (pCE.enumAdjacentTo)
            {
                case (Int16)AdjacentTo.ZoneZone:
                    // Given this zone's id, it returns the zone on the other side of the element,
                    // or null.
                    adjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);
                    // A missing neighbour is treated as building envelope toward outside, with
                    // solar gains, after warning 0024.
                    if (adjacentZone == null) //Angrenzende Zone fehlt
                    {
                        //Warnung rausgeben:
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                        "P2_Calculator_Warning_0024");
                        }
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;//Ist Gebaeudehuelle
                        PAConstrPara.bHasSolarGains = true;//Zulaessig	
                        needSummerHeatProtectionConsideration = true;//Zulaessig	
                    }
                    else if (!pZone.ResultsParameterZone.IsHeated && !adjacentZone.ResultsParameterZone.IsHeated)//sind beide nicht beheizt, dann internes Bauteil egal wie sie angeschlossen sind
                    {
                        // With neither side heated, no heating heat flow is counted through this
                        // element, however the zones are linked.
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.Internal;
                    }
                    else if (pZone.ResultsParameterZone.IsHeated && adjacentZone.ResultsParameterZone.IsHeated)
                    {
                        // With both sides heated, zone-to-zone transfer is booked only when the
                        // building's zone interrelation asks for it for this pair. Otherwise the
                        // element counts as internal.
                        if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferHeating(pZone.strObjectID, adjacentZone.strObjectID))
                            B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneZone;
                        else
                            B_T_SO.enAdjacentToCaseHeating = AdjacentTo.Internal;
                    }
                    else
                    {
                        // Exactly one side is heated here, so the element is a boundary toward an
                        // unconditioned zone.
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                        // bHasSolarGains is set only when the neighbour is fully unconditioned and
                        // its unconditioned type is not Internal. In every other branch this
                        // method leaves the flag at its prior value.
                        if (adjacentZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                        {
                            PAConstrPara.bHasSolarGains = (adjacentZone.enumTypeUnconditionedZone != (Int16)TypeUnconditionedZone.Internal);
                        }
                        needSummerHeatProtectionConsideration = true;//Zulaessig	
                    }
                    break;
                // An outside element always gets solar gains and qualifies for the Fx override.
                case (Int16)AdjacentTo.ZoneOutside:
                    B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                    PAConstrPara.bHasSolarGains = true;//Zulaessig	
                    needSummerHeatProtectionConsideration = true;//Zulaessig
                    break;
                // A ground element gets no solar gains and, unless the Fx override below clears
                // them, takes its loss from the DIN 13370 ground coefficient instead of A·U.
                case (Int16)AdjacentTo.ZoneGround:
                    B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                    PAConstrPara.bHasSolarGains = false;
                    needSummerHeatProtectionConsideration = true;//Zulaessig
                    needToConsiderGround = true;//Zulaessig		
                    B_T_SO.bUseValueOfDIN13370 = true;//Zulaessig	
                    break;
                // An internal element sets only the heating adjacency and leaves all flags off.
                case (Int16)AdjacentTo.Internal:
                    B_T_SO.enAdjacentToCaseHeating = AdjacentTo.Internal;
                    break;
            }


            //Spezialfall Fx: -----------------------------	
            if (needSummerHeatProtectionConsideration && pZone.ResultsParameterZone.IsHeated && pCE.Fx.bCalculateCaseHeatingWithFx)
            {
                // The Fx override applies only to envelope-type boundaries of heated zones whose
                // element opts in. It replaces the adjacency just found with one derived from the
                // Fx element type, and it marks the heating case for Fx use.
                B_T_SO.bCalculateWithFXCaseHeating = true; //der flag
                switch (pCE.Fx.enumConstructionElementType)
                {
                    // The roof system boundary is forced to outside with solar gains, and warning
                    // 0017 is raised.
                    case (Int16)ConstructionElementType.Roof_SystemBoundary://AW_ueberDach
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                        "P2_Calculator_Warning_0017");
                        }
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                        PAConstrPara.bHasSolarGains = true;
                        break;
                    case (Int16)ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                        PAConstrPara.bHasSolarGains = true;
                        break;
                    // Walls and ceilings toward unheated corridors, basements or attics count as
                    // unconditioned-zone boundaries without solar gains.
                    case (Int16)ConstructionElementType.Wall_Ceiling_2_UnheatedSpace://Wand zu Flur
                    case (Int16)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation: //Keller nicht beheizt
                    case (Int16)ConstructionElementType.Ceiling_2_UnheatedAttic://Decken zu unbeheiztem Dachspitz
                    case (Int16)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                    case (Int16)ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                        PAConstrPara.bHasSolarGains = false;
                        break;
                    // Glazed buffers are unconditioned-zone boundaries but keep solar gains.
                    case (Int16)ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                    case (Int16)ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                    case (Int16)ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                        PAConstrPara.bHasSolarGains = true;
                        break;

                    // In all the ground types the ground coefficient is switched off. Later the
                    // heating ground bucket then receives A·U plus bridges rather than the DIN
                    // 13370 L_s.
                    case (Int16)ConstructionElementType.HeatedBasementWall_2_Ground:
                    case (Int16)ConstructionElementType.HeatedBasementFloor_2_Ground:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                        PAConstrPara.bHasSolarGains = false;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;

                        break;
                    // The same outcome as the heated-basement ground types: ground adjacency
                    // booked with A·U plus bridges.
                    case (Int16)ConstructionElementType.Baseplate_Low_Heated_Spaces://AT to Hallenboden
                    case (Int16)ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                    case (Int16)ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                    case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter:
                    case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                        PAConstrPara.bHasSolarGains = false;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;
                        break;

                    // Shallow perimeter floors and elevated floors are handled like the other
                    // ground types.
                    case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
                    case (Int16)ConstructionElementType.Elevated_Floor:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                        PAConstrPara.bHasSolarGains = false;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;
                        break;

                    // Unheated roof spaces and Abseite count as unconditioned, without ground
                    // handling and without solar gains.
                    case (Int16)ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                    case (Int16)ConstructionElementType.Wall_Ceiling_2_Abseite:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;
                        PAConstrPara.bHasSolarGains = false;
                        break;
                    // Deep perimeter floors follow the same ground pattern.
                    case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                    case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                        PAConstrPara.bHasSolarGains = false;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;
                        break;
                    // The simplified ground case follows the same ground pattern.
                    case (Int16)ConstructionElementType.SimplifiedToGround:
                        B_T_SO.enAdjacentToCaseHeating = AdjacentTo.ZoneGround;
                        PAConstrPara.bHasSolarGains = false;
                        needToConsiderGround = false;
                        B_T_SO.bUseValueOfDIN13370 = false;
                        break;
                    // Other Fx types keep the adjacency from the first switch, but
                    // bCalculateWithFXCaseHeating stays set.
                    default:
                        // gar nix
                        break;
                }

            }


            // The roof system boundary gets fFx = 1 whatever the flags are. GetFx further down
            // reassigns fFx, so this value stays only when the method returns early for an element
            // that is internal in both cases.
            if (pCE.Fx.enumConstructionElementType == (short)ConstructionElementType.Roof_SystemBoundary)
            {
                PAConstrPara.fFx = 1f;
            }

            //-- Bestimmung wie CE gegen was grenzt: Fall Kuehlen: --------------
            if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0)//ggf ist ein Bauteil nur gegen eine gekuehlte oder eine ungekuehlte Zone oder außen, dann bleibt uns eigentlich gar keine Wahl, und es handelt sich JE NACHDEM immer um ein thermisches Hüllebauteil
            {
                // When false, the cooling adjacency is classified. When true, the cooling
                // adjacency is left as B_T_SO already holds it.
                bool considerSummerHeatProtection;
                // A cooled zone always has its cooling boundaries classified.
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    considerSummerHeatProtection = false;
                }
                else
                {
                    // An uncooled zone counts as an unconditioned cooling zone only when Theta_u_c
                    // exists and the zone is included in the uncooled-zone calculation.
                    bool unconditionedZone = false;
                    if (pZone.P2Results.Theta_u_c != null && pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                        unconditionedZone = true;

                    if (unconditionedZone)
                    {
                        // For such a zone, fulfilled DIN 4108-2 summer protection skips the
                        // cooling classification; otherwise the boundaries are classified. For
                        // example, a counted uncooled zone without fulfilled protection gets false
                        // and is classified.
                        if (pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                        {
                            considerSummerHeatProtection = true;
                        }
                        else
                        {
                            considerSummerHeatProtection = false;
                        }
                    }
                    else
                    {
                        // Uncooled zones not counted in the uncooled calculation never get a
                        // cooling classification.
                        considerSummerHeatProtection = true;
                    }
                }

                if (!considerSummerHeatProtection)
                {
                    // Reset before the cooling Fx switch so a value from the heating step cannot
                    // suppress the standard classification.
                    celsu = false;
                    // The cooling Fx override exists only for cooled zones of existing buildings
                    // whose element opts in.
                    if (pZone.ResultsParameterZone.IsCooled && pBuilding.InputEnEV.bIsExistingBuilding && pCE.Fx.bCalculateCaseCoolingWithFx)
                    {

                        // Only ground and unheated-roof-space types are matched, and both receive
                        // the 0.5·U·A treatment noted below. bUseValueOfDIN13370 is not touched
                        // here, so it keeps whatever the heating step set.
                        switch (pCE.Fx.enumConstructionElementType)
                        {
                            case (Int16)ConstructionElementType.HeatedBasementWall_2_Ground:
                            case (Int16)ConstructionElementType.HeatedBasementFloor_2_Ground:
                            case (Int16)ConstructionElementType.Baseplate_Low_Heated_Spaces:
                            case (Int16)ConstructionElementType.Elevated_Floor:
                            case (Int16)ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                            case (Int16)ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                            case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter:
                            case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                            case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
                            case (Int16)ConstructionElementType.SimplifiedToGround:
                                case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                                case (Int16)ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                                //"Auf Erdreich grenzende oder unbeheizt angrenzende Bauteile: = 0,5 x U x A"
                                B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneGround;
                                // The cooling case is marked for Fx use, matching what the heating
                                // override does for heating.
                                B_T_SO.bCalculateWithFXCaseCooling = true;
                                // Setting celsu here stops the standard cooling switch below from
                                // overwriting this adjacency.
                                celsu = true;
                                break;

                            case (Int16)ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            case (Int16)ConstructionElementType.Wall_Ceiling_2_Abseite:
                                //"Auf Erdreich grenzende oder unbeheizt angrenzende Bauteile: = 0,5 x U x A"
                                B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneUnconditionedZone;
                                // The cooling case is marked for Fx use.
                                B_T_SO.bCalculateWithFXCaseCooling = true;
                                // Setting celsu here stops the standard cooling switch below from
                                // overwriting this adjacency.
                                celsu = true;
                                break;
                            // Any other type leaves celsu false, so the standard classification
                            // runs.
                            default:
                                // gar nix
                                break;

                        }
                    }

                    if (!celsu)
                    {
                        // Mirrors the heating switch but uses the cooled flags and changes no
                        // solar-gain flag.
                        switch (pCE.enumAdjacentTo)
                        {
                            case (Int16)AdjacentTo.ZoneZone:
                                // The neighbour is looked up again. When it is missing, warning
                                // 0024 can fire a second time for the same element.
                                adjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);
                                if (adjacentZone == null) //Angrenzende Zone fehlt
                                {
                                    //Warnung rausgeben:
                                    if (theAdditionalInterfaces.theEvents != null)
                                    {
                                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                                    "P2_Calculator_Warning_0024");
                                    }
                                    // A missing neighbour is treated as envelope toward outside
                                    // for cooling, as for heating.
                                    B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;//gehört zur Gebaeudehuelle
                                }
                                else if (!pZone.ResultsParameterZone.IsCooled && !adjacentZone.ResultsParameterZone.IsCooled)
                                {
                                    // With neither side cooled, no cooling flow is counted through
                                    // this element.
                                    B_T_SO.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else if (pZone.ResultsParameterZone.IsCooled && adjacentZone.ResultsParameterZone.IsCooled)
                                {
                                    // With both sides cooled, the zone-to-zone cooling transfer
                                    // depends on the building's zone interrelation for this pair.
                                    if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferCooling(pZone.strObjectID, adjacentZone.strObjectID))
                                        B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneZone;
                                    else
                                        B_T_SO.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else if (!pZone.ResultsParameterZone.IsCooled && pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                {
                                    // One side cooled: the boundary still counts as internal if
                                    // the uncooled side fulfils DIN 4108-2 summer protection. This
                                    // zone is tested first, then the neighbour.
                                    B_T_SO.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else if (!adjacentZone.ResultsParameterZone.IsCooled && adjacentZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                {
                                    B_T_SO.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                }
                                else
                                {
                                    // One side cooled, and the uncooled side lacks summer
                                    // protection, so the boundary is toward an unconditioned zone.
                                    B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneUnconditionedZone;
                                }
                                break;
                            case (Int16)AdjacentTo.ZoneOutside:
                                B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneOutside;
                                break;
                            // Sets bUseValueOfDIN13370 again. The heating booking further down
                            // reads the same flag, so a cooling ground classification also makes
                            // the heating ground bucket use L_s.
                            case (Int16)AdjacentTo.ZoneGround:
                                B_T_SO.enAdjacentToCaseCooling = AdjacentTo.ZoneGround;
                                needToConsiderGround = true;
                                B_T_SO.bUseValueOfDIN13370 = true;
                                break;
                            case (Int16)AdjacentTo.Internal:
                                B_T_SO.enAdjacentToCaseCooling = AdjacentTo.Internal;
                                break;
                        }
                    }
                }
                //sonst bleibt internal
            }

            //nichts weiter machen: hier hat der CE keinen Einfluss auf die thermische Gebaeudehuelle 
            if (B_T_SO.enAdjacentToCaseHeating == AdjacentTo.Internal && B_T_SO.enAdjacentToCaseCooling == AdjacentTo.Internal)
                return;

            //--------------------- HeatTransferProperty to Ground
            P2HeatTransmissionCoefficientDIN13370 heatTransferToGround;
            // Reached only for elements not internal in both cases. It checks that the DIN 13370
            // ground object exists and carries a usable L_s before the booking reads it.
            if (needToConsiderGround)
            {
                // The reference-building calculation swaps in the element's reference ground
                // property.
                heatTransferToGround = pCE.HeatTransferToGroundProperty;
                if (pBuilding.IsReferenceBuilding)
                    heatTransferToGround = pCE.HeatTransferToGroundProperty_ReferenceBuilding;

                // A missing ground object is reported as error 0001 against the zone, not the
                // element.
                if (heatTransferToGround == null)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)CheckCategory.NoObjectError,
                                  "P2_Calculator_Error_0001", true);
                    }
                }
                else
                {
                    // An L_s below 0.0001 warns with the element named in the extra text, unless
                    // the DIN 13370 ground data is marked as not necessary to consider.
                    if ((heatTransferToGround.fL_s < 0.0001f) && !pCE.DIN13370Ground.bNotNecessaryToBeConsidered && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (short)CheckCategory.DataConsitencyWarning,
                                 "P2_Calculator_Warning_0001", "Bauteil: " + pCE.strName + " (" + pCE.strObjectID + ")");
                    }
                }
            }

            //das eigentliche Berechnen:
            switch (pCE.enumUseWhichHeatTransferCoefficient)
            {
                // U comes from the assigned construction, together with its solar and
                // transparent-insulation data.
                case (short)UseWhichHeatTransferCoefficient.Construction:
                    _UMethod(pBuilding, pZone, pCE, pF_v_UP, PAConstrPara, WithOverrulingForKfW);
                    break;
                // U comes from the design value entered on the element itself.
                case (short)UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    _U_DesignMethod(pBuilding, pZone, pCE, pF_v_UP, PAConstrPara, WithOverrulingForKfW);
                    break;
                // Reference mode repeats the undefined-type error for conditioned zones. Unlike
                // the check at the top, it also fires for the reference building.
                case (short)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:

                    if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pCE.enumEnEV09ConstructionElementType == (Int16)EnEV09ConstructionElementType.NotYetDefined
                        && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                                "P0_DataModel_Error_0065", true);
                    }
                    // Types outside EnEV rules, undefined types and internal doors keep their own
                    // U. An external door keeps its own U only without the KfW override. All other
                    // types take the reference U.
                    bool CalculatewithU = false;
                    switch (pCE.enumEnEV09ConstructionElementType)
                    {
                        case (Int16)EnEV09ConstructionElementType.NotYetDefined:
                        case (Int16)EnEV09ConstructionElementType.NotToBeConsideredForEnEV: // internal walls and ceilings
                        case (Int16)EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW:
                            CalculatewithU = true;
                            break;
                        case (Int16)EnEV09ConstructionElementType.ExternalDoor:
                            if (!WithOverrulingForKfW)
                                CalculatewithU = true;
                            break;
                    }

                    if (CalculatewithU)
                    {
                        // A design value above 0.1 wins; otherwise the construction's U is used.
                        // For example, fU_design = 0.08 falls back to the construction path.
                        if (pCE.fU_design > 0.1)
                            _U_DesignMethod(pBuilding, pZone, pCE, pF_v_UP, PAConstrPara, WithOverrulingForKfW);
                        else
                            _UMethod(pBuilding, pZone, pCE, pF_v_UP, PAConstrPara, WithOverrulingForKfW);
                    }
                    else
                    {
                        // The U-value is replaced by the list reference U for this element type.
                        _UMethodWithAvoidUncertaincyMethod(pBuilding, pZone, pCE, pF_v_UP, PAConstrPara, WithOverrulingForKfW);
                    }
                    break;
            }
            //-------------------- So jetzt die Fx Korrektur in Abhängigkeit von U_WB der Zone nachziehen:
            PAConstrPara.fFx = theAdditionalInterfaces.theP2MethodParameters.GetFx(pBuilding, pCE, pCE.Fx.enumConstructionElementType, pCE.Fx.fB, PAConstrPara.fU, pZone.strObjectID);

            // Net transmission is area times U; for example 12 m² × 0.24 W/m²K = 2.88 W/K.
            B_T_SO.fH_T_net = pCE.fA * PAConstrPara.fU;

            //Geometric detailing
            float myDelta_U_wb_Or_L2p;
            // The element's own calculated ΔU_wb is the default, replaced together with the mode
            // when the element defers to the zone.
            myDelta_U_wb_Or_L2p = pCE.fdelta_U_wb_calculated;
            Int16 thermalBridgeModel = pCE.enumModeThermalBridge;
            // Use_Default takes both mode and value from the zone. If the zone also holds
            // Use_Default, no case below matches, and fDeltaU_wb and fH_T_wb keep their previous
            // values.
            if (thermalBridgeModel == (Int16)ConsiderationOfThermalBridges.Use_Default)
            {
                thermalBridgeModel = pZone.enumModeThermalBridge;
                myDelta_U_wb_Or_L2p = pZone.fdelta_U_wb_calculated;
            }
            switch (thermalBridgeModel)
            {
                // Bridges are already inside U, so no extra loss is added.
                case (Int16)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                    PAConstrPara.fDeltaU_wb = 0f;
                    B_T_SO.fH_T_wb = 0f;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_010:
                    // A flat surcharge on the opaque area; for example 12 m² × 0.1 = 1.2 W/K.
                    PAConstrPara.fDeltaU_wb = 0.1f;
                    B_T_SO.fH_T_wb = (PAConstrPara.fA_net * PAConstrPara.fDeltaU_wb);
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_015:
                    PAConstrPara.fDeltaU_wb = 0.15f;
                    B_T_SO.fH_T_wb = (PAConstrPara.fA_net * PAConstrPara.fDeltaU_wb);
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_005:
                    PAConstrPara.fDeltaU_wb = 0.05f;
                    B_T_SO.fH_T_wb = (PAConstrPara.fA_net * PAConstrPara.fDeltaU_wb);
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_003:
                    PAConstrPara.fDeltaU_wb = 0.03f;
                    B_T_SO.fH_T_wb = (PAConstrPara.fA_net * PAConstrPara.fDeltaU_wb);
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                    // The calculated value, either the element's or the zone's depending on the
                    // default step above.
                    PAConstrPara.fDeltaU_wb = myDelta_U_wb_Or_L2p;
                    B_T_SO.fH_T_wb = (PAConstrPara.fA_net * myDelta_U_wb_Or_L2p);
                    break;
                // fDeltaU_wb stays 0 in this mode, and windows that use Use_Default therefore
                // inherit 0 as well.
                case (Int16)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                    PAConstrPara.fDeltaU_wb = 0f;
                    B_T_SO.fH_T_wb = 0f;
                    // No bridges listed gives warning 0003, and the bridge loss stays 0.
                    if (pCE.LinearThermalBridges == null || pCE.LinearThermalBridges.Count < 1)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                     "P2_Calculator_Warning_0003");
                        }
                    }
                    else
                    {
                        // Sums length × fPhi per bridge; for example 5 m × 0.05 + 3 m × 0.1 = 0.55
                        // W/K.
                        foreach (P2LinearThermalBridge tb in pCE.LinearThermalBridges)
                        {
                            B_T_SO.fH_T_wb += tb.fL * tb.fPhi;
                        }
                    }
                    break;
            }




            // For example 2.88 + 1.2 = 4.08 W/K. This total is what the heating and cooling
            // buckets receive, except for DIN 13370 ground elements.
            B_T_SO.fH_T_tot = B_T_SO.fH_T_net + B_T_SO.fH_T_wb;


            // Exactly one heating bucket receives the total, chosen by the heating adjacency: iz
            // zone-to-zone, D outside, iu unconditioned, s ground. Internal books nothing.
            switch (B_T_SO.enAdjacentToCaseHeating)
            {
                case AdjacentTo.Internal:
                    break;
                case AdjacentTo.ZoneZone:
                    B_T_SO.Heating.fH_T_iz = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    B_T_SO.Heating.fH_T_D = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    B_T_SO.Heating.fH_T_iu = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:

                    // For ground with DIN 13370, L_s replaces A·U plus bridges. The reference
                    // building reads its reference ground property.
                    if (B_T_SO.bUseValueOfDIN13370)
                    {
                        B_T_SO.Heating.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding)
                            B_T_SO.Heating.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;


                        // Net and total are overwritten with L_s, so the cooling booking and the
                        // window transfer see L_s too.
                        B_T_SO.fH_T_net = B_T_SO.fH_T_tot = B_T_SO.Heating.fH_T_s;
                    }

                    else
                    {
                        // Fx ground types book the ordinary A·U plus bridge total.
                        B_T_SO.Heating.fH_T_s = B_T_SO.fH_T_tot;
                    }

                    break;

                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;

            }
            // Called once the heating bucket is set. The window step calls it again on the
            // combined object after adding the window shares.
            B_T_SO.Heating.AddUp();

            // Same booking for cooling; an element can sit in different buckets for heating and
            // cooling.
            switch (B_T_SO.enAdjacentToCaseCooling)
            {
                case AdjacentTo.Internal:
                    break;
                case AdjacentTo.ZoneZone:
                    B_T_SO.Cooling.fH_T_iz = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    B_T_SO.Cooling.fH_T_D = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    B_T_SO.Cooling.fH_T_iu = B_T_SO.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    if (B_T_SO.bUseValueOfDIN13370)
                    {
                        // Writes the element's L_s into cooling ground and into net and total,
                        // then lets the reference building's L_s take over.
                        B_T_SO.fH_T_net = B_T_SO.fH_T_tot = B_T_SO.Cooling.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding)
                            B_T_SO.fH_T_net = B_T_SO.fH_T_tot = B_T_SO.Cooling.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;

                        B_T_SO.fH_T_net = B_T_SO.fH_T_tot = B_T_SO.Cooling.fH_T_s;
                    }
                    else
                        B_T_SO.Cooling.fH_T_s = B_T_SO.fH_T_tot;
                    break;

                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }


            // Called after the cooling bucket is set, matching the heating side.
            B_T_SO.Cooling.AddUp();




            //Transfer to ALL FS
            TransferResultsFromCEToCeAndFS(B_T_SO, pCE.GetResultsForCeAndFs(pZone.strObjectID));

            // Each window runs after the element results have been transferred to the combined
            // CE-and-FS object, because it reads adjacency from there and adds its own H_T into
            // it.
            foreach (P0FenestrationSystem FS in pCE.FenestrationSystems)
            {
                _CheckFsAndItsWindows(pBuilding, pZone, pCE, FS, pBuilding.IsReferenceBuilding, pF_v_UP);
            }
        }



        #region The different methods acconding the documentation invoked for UMetho, V_DesignMethod, UncertainMethod etc



        /// <summary>
        /// UMethod = U-Wert kommt aus der Konstruktion
        /// </summary>
        private void _UMethod(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pConstrPara, 
            bool pWithOverrulingForKfW = false)
        {
            // Without a construction, error 0001 is raised and the method returns. fU and the
            // reference values then keep whatever they held before.
            if (pCE.Construction == null)
            {
                //Fehler rausgeben, weil CeDef im System nicht gefunden wurde:
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                             "P0_DataModel_Error_0001", true);
                }
                return;
            }

            //U-Methode beginnt ///////////////////////                
            float uRef = 0f, uMax = 0f;
            // The lookup returns the pass-through flag and fills uRef and uMax. Its inputs are the
            // EnEV09 type, non-residential zone, a setpoint at or above 19 °C (the negated flag),
            // the KfW override, an "EnEV16" calculation, an existing building, an extension only
            // when both building and zone are flagged, and a tall hall zone.
            pConstrPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pWithOverrulingForKfW,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
                pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out uMax);

            pConstrPara.fU_Ref = uRef;
            pConstrPara.fU_Max = uMax;
            // U is taken directly from the construction, without a range check.
            pConstrPara.fU = pCE.Construction.fU;

            // With pass-through, the reference building uses the same U as the real one.
            if (pConstrPara.bPassThroughForReferenceBuilding)
                pConstrPara.fU_Ref = pConstrPara.fU;


            // Solar parameters are set only for elements with solar gains, and the rest stay as
            // they were.
            if (pConstrPara.bHasSolarGains)
            {
                // Alpha comes from EnEV defaults. The transparent-insulation branch may overwrite
                // it with 1.
                pConstrPara.fAlpha = GetAlphaDefaultsFromEnEV(pCE);
                // With transparent insulation, R_e, F_F, g_TI and F_w are each taken when above
                // 0.0001. Otherwise warning 0025 names the parameter and a fallback is written.
                if (pCE.Construction.bHasTransparentThermalInsulation)
                {
                    if (pCE.Construction.fR_e > 0.0001f)
                    {
                        pConstrPara.fR_e = pCE.Construction.fR_e;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "R_e");

                        pConstrPara.fR_e = 0.04f; //worse case
                    }
                    if (pCE.Construction.fF_F > 0.0001f)
                    {
                        pConstrPara.fF_F = pCE.Construction.fF_F;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "F_f");

                        pConstrPara.fF_F = 1f; //worse case
                    }

                    if (pCE.Construction.fg_TI > 0.0001f)
                    {
                        pConstrPara.fg_TI = pCE.Construction.fg_TI;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "g_TI");
                        pConstrPara.fg_TI = 0.35f; //worse case
                    }

                    // When F_w is already inside g_TI, both F_w and alpha become 1 so that the
                    // factor is not applied twice.
                    if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                    {
                        pConstrPara.fF_w = 1f;
                        pConstrPara.fAlpha = 1f;
                    }
                    else
                    {
                        if (pCE.Construction.fF_w > 0.0001f)
                        {
                            pConstrPara.fF_w = pCE.Construction.fF_w;
                        }
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                        "P2_Calculator_Warning_0025", "g_TI");
                            pConstrPara.fF_w = 0.9f; //worse case
                        }
                    }
                }
                else
                {
                    // Opaque surfaces get epsilon from GetEpsilon and R_se from the construction,
                    // falling back to 0.04 without a warning.
                    pConstrPara.fepsilon = GetEpsilon(pCE);
                    if (pCE.Construction.fR_se > 0.0001f)
                    {
                        pConstrPara.fR_se = pCE.Construction.fR_se;
                    }
                    else
                    {
                        pConstrPara.fR_se = 0.04f; //worse case
                    }
                }
            }

        }

        /// <summary>
        /// _U_DesignMethod =  Wert kommt aus dem Bemessungswert des Bauteils
        /// </summary>
        private void _U_DesignMethod(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pConstrPara,
            bool pWithOverrulingForKfW)
        {
            // Fetches the same reference values as _UMethod, but U comes from the element's design
            // value.
            float uRef = 0f, uMax = 0f;
            pConstrPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pWithOverrulingForKfW,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
               pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
               pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out uMax);
            pConstrPara.fU_Ref = uRef;
            pConstrPara.fU_Max = uMax;

            // A design U near zero raises error 0064, yet it is still written to fU below.
            if (pCE.fU_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                         "P0_DataModel_Error_0064", true);
            }
            pConstrPara.fU = pCE.fU_design;

            if (pConstrPara.bPassThroughForReferenceBuilding)
                pConstrPara.fU_Ref = pConstrPara.fU;

            if (pConstrPara.bHasSolarGains)
            {
                // Both alpha and epsilon come from EnEV defaults here. There is no
                // transparent-insulation branch.
                pConstrPara.fAlpha = GetAlphaDefaultsFromEnEV(pCE);
                pConstrPara.fepsilon = GetEpsilonDefaultsFromEnEV(pCE);
                // The construction is optional in this path and is used only to supply R_se.
                if (pCE.Construction != null && pCE.Construction.fR_se > 0.0001f)
                    pConstrPara.fR_se = pCE.Construction.fR_se;
                else
                    pConstrPara.fR_se = 0.04f; //worse case	

            }
        }

        /// <summary>
        /// Wert kommt aus den Referenzwerten der Bauteilart
        /// </summary>
        private void _UMethodWithAvoidUncertaincyMethod(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, float pF_v_UP, P2ResultsParameterConstructionElement pConstrPara,
            bool pWithOverrulingForKfW)
        {
            // Reference-value path: the list reference U becomes the actual U as well.
            float uRef = 0f, uMax = 0f;
            pConstrPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForCe(pCE.enumEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pWithOverrulingForKfW,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
                pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out uMax);

            // fU and fU_Ref are equal from here on, so the pass-through check below leaves them
            // unchanged.
            pConstrPara.fU = pConstrPara.fU_Ref = uRef;
            pConstrPara.fU_Max = uMax;
            //
            if (pConstrPara.bPassThroughForReferenceBuilding)
                pConstrPara.fU_Ref = pConstrPara.fU;

            if (pConstrPara.bHasSolarGains)
            {
                pConstrPara.fAlpha = GetAlphaDefaultsFromEnEV(pCE);
                // Unlike _UMethod, the construction may be null here. The transparent-insulation
                // branch then simply does not run.
                if (pCE.Construction != null && pCE.Construction.bHasTransparentThermalInsulation)
                {
                    if (pCE.Construction.fR_e > 0.0001f)
                    {
                        pConstrPara.fR_e = pCE.Construction.fR_e;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "R_e");
                        pConstrPara.fR_e = 0.04f; //worse case
                    }
                    if (pCE.Construction.fF_F > 0.0001f)
                    {
                        pConstrPara.fF_F = pCE.Construction.fF_F;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "F_f");
                        pConstrPara.fF_F = 1f; //worse case
                    }

                    if (pCE.Construction.fg_TI > 0.0001f)
                    {
                        pConstrPara.fg_TI = pCE.Construction.fg_TI;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0025", "g_TI");
                        pConstrPara.fg_TI = 0.35f; //worse case
                    }

                    if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                    {
                        pConstrPara.fF_w = 1f;
                        pConstrPara.fAlpha = 1f;
                    }
                    else
                    {
                        if (pCE.Construction.fF_w > 0.0001f)
                        {
                            pConstrPara.fF_w = pCE.Construction.fF_w;
                        }
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataConsitencyWarning,
                                        "P2_Calculator_Warning_0025", "g_TI");
                            pConstrPara.fF_w = 0.9f; //worse case
                        }
                    }
                }
                else
                {
                    // The opaque branch uses EnEV default epsilon, and R_se from the construction
                    // when present, otherwise 0.04.
                    pConstrPara.fepsilon = GetEpsilonDefaultsFromEnEV(pCE);
                    if (pCE.Construction != null && pCE.Construction.fR_se > 0.0001f)
                    {
                        pConstrPara.fR_se = pCE.Construction.fR_se;
                    }
                    else
                    {
                        pConstrPara.fR_se = 0.04f; //worse case	
                    }
                }
            }
        }



        #endregion The different methods acconding the documentation invoked for UMetho, V_DesignMethod, UncertainMethod etc..

        /// <summary>
        /// Handles one fenestration system of the element for one zone. It inherits adjacency, Fx
        /// and solar flag from the element results, picks U/g/tau by the window's own method,
        /// computes its H_T and adds it into both the window's and the combined element results.
        /// </summary>
        private void _CheckFsAndItsWindows(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE,
            P0FenestrationSystem pFS, bool pIsReferenceBuilding, float pF_v_UP)
        {

            // Undefined fenestration types are reported for real buildings with conditioned zones
            // only.
            if (!pIsReferenceBuilding && !pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pFS.enumEnEV09FenestrationSystemType == (Int16)EnEV09FenestrationSystemType.NotYetDefined
                && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                        "P0_DataModel_Error_0065", true);
            }



            // constrPara is the same element parameter object the element step filled; its fA_tot
            // is extended below.
            P2ResultsParameterConstructionElement constrPara = pCE.ResultsParameter;
            P2ResultsParameterFenestrationSystem fsPara = pFS.ResultsParameter;
            // The window's own results and the combined CE-and-FS results are both keyed by zone
            // id.
            P2ResultsTransmissionAndSolar resultsFs = pFS.GetResultsForFs(pZone.strObjectID);

            P2ResultsTransmissionAndSolar resultsCeAndFs = pCE.GetResultsForCeAndFs(pZone.strObjectID);

            // The window always follows the element's Fx decision and adjacency and never
            // classifies itself.
            resultsFs.bCalculateWithFXCaseHeating = resultsCeAndFs.bCalculateWithFXCaseHeating;
            resultsFs.bCalculateWithFXCaseCooling = resultsCeAndFs.bCalculateWithFXCaseCooling;

            // The element's iteration flag is copied to the window's parameters unchanged.
            fsPara.bConsiderThisCEForFurtherIterations = constrPara.bConsiderThisCEForFurtherIterations;

            resultsFs.enAdjacentToCaseHeating = resultsCeAndFs.enAdjacentToCaseHeating;
            resultsFs.enAdjacentToCaseCooling = resultsCeAndFs.enAdjacentToCaseCooling;

            // Fx and solar flag are the element's final values, taken after GetFx has run.
            fsPara.fFx = constrPara.fFx;
            fsPara.bHasSolarGains = constrPara.bHasSolarGains;

            // Same clamp as for the element: near-zero or negative window areas become 0.
            if (pFS.fA < 0.0001f)
                pFS.fA = 0f;

            // Window area is both net and total; the element's fA_tot also grows by this area.
            fsPara.fA_net = fsPara.fA_tot = pFS.fA;

            ////----------CE-------
            constrPara.fA_tot += pFS.fA;
            ////------------------


            if (fsPara.bHasSolarGains)
            {
                // A first F_V guess: the window's own when above 0.01, else pF_v_UP. _UMethodFs
                // and the G-system method overwrite it, and _V_DesignMethodFs does so only for
                // uncooled zones.
                if (pFS.fF_V > 0.01f)
                    fsPara.fF_V = pFS.fF_V;
                else
                    fsPara.fF_V = pF_v_UP;
            }

            // The window has its own U-source setting, separate from the element's.
            switch (pFS.enumUseWhichHeatTransferCoefficient)
            {
                case (Int16)UseWhichHeatTransferCoefficient.Construction:
                    _UMethodFs(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                    break;
                case (Int16)UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    _V_DesignMethodFs(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                    break;
                // In reference mode, residential zones keep own window data for ordinary windows,
                // skylights, curtain walls and light domes, and use pure reference values for
                // glass roofs and light bands. Non-residential zones keep own data only for light
                // domes and skylights.
                case (Int16)UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                    if (!pZone.ResultsParameterZone.IsNeitherHeatedNorCooled && pFS.enumEnEV09FenestrationSystemType == (Int16)EnEV09FenestrationSystemType.NotYetDefined
                         && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                                "P0_DataModel_Error_0065", true);
                    }

                    if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        switch (pFS.enumEnEV09FenestrationSystemType)
                        {
                            case (Int16)EnEV09FenestrationSystemType.Window_GlazedDoor:
                            case (Int16)EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                            case (Int16)EnEV09FenestrationSystemType.Skylight:
                            case (Int16)EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                            case (Int16)EnEV09FenestrationSystemType.CurtainWall:
                            case (Int16)EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                            case (Int16)EnEV09FenestrationSystemType.LightDome:
                                _UMethodFs(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                                break;
                            case (Int16)EnEV09FenestrationSystemType.GlassRoof:
                            case (Int16)EnEV09FenestrationSystemType.LightBand:
                                _V_DesignMethodFsForGSystem(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                                break;
                            default:
                                //Fehlerfalle sind schon im Check behandelt worden.
                                break;
                        }
                    }
                    else if (pFS.enumEnEV09FenestrationSystemType == (Int16)EnEV09FenestrationSystemType.LightDome ||
                        pFS.enumEnEV09FenestrationSystemType == (Int16)EnEV09FenestrationSystemType.Skylight)
                    {
                        _UMethodFs(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                    }
                    else
                    {
                        _V_DesignMethodFsForGSystem(pBuilding, pZone, pCE, pFS, fsPara, pF_v_UP);
                    }
                    break;
            }

            // Window net loss is area × U; for example 2 m² × 1.3 = 2.6 W/K.
            resultsFs.fH_T_net = pFS.fA * fsPara.fU;


            //      Geometric detailing
            switch (pFS.enumModeThermalBridge)
            {
                // Use_Default takes the element's resolved ΔU_wb times the window area; for
                // example 2 m² × 0.1 = 0.2 W/K.
                case (Int16)ConsiderationOfThermalBridges.Use_Default:
                    fsPara.fDeltaU_wb = constrPara.fDeltaU_wb;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.HeatBridgesIncluded:
                    // Bridges are counted inside U, so none are added.
                    fsPara.fDeltaU_wb = 0f;
                    resultsFs.fH_T_wb = 0f;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_010:
                    // Fixed surcharges, the same values as for elements, applied to the window's
                    // own area.
                    fsPara.fDeltaU_wb = 0.1f;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_015:
                    fsPara.fDeltaU_wb = 0.15f;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_005:
                    fsPara.fDeltaU_wb = 0.05f;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_003:
                    fsPara.fDeltaU_wb = 0.03f;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                    // Uses the window's own calculated value, not the element's or the zone's.
                    fsPara.fDeltaU_wb = pFS.fdelta_U_wb_calculated;
                    resultsFs.fH_T_wb = fsPara.fA_net * fsPara.fDeltaU_wb;
                    break;
                case (Int16)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                    fsPara.fDeltaU_wb = 0f;
                    resultsFs.fH_T_wb = 0f;

                    // In this mode the linear bridges are listed on the element, not on the
                    // fenestration system, and count once, with the element; the window adds
                    // none of its own.
                    if (pCE.LinearThermalBridges == null || pCE.LinearThermalBridges.Count < 1)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                    "P2_Calculator_Warning_0003");//"The Zone demands a linear thermal bridge, but there is not one defined")
                    }
                    break;
            }



            // For example 2.6 + 0.2 = 2.8 W/K.
            resultsFs.fH_T_tot = resultsFs.fH_T_net + resultsFs.fH_T_wb;



            // The window total fills its own bucket and fValue, and is added on top of the same
            // bucket in the combined results. For example, a wall at 4.08 plus this window gives
            // 6.88 in H_T_D. Ground and unconditioned-to-unconditioned book nothing for windows.
            switch (resultsFs.enAdjacentToCaseHeating)
            {
                case AdjacentTo.Internal:
                    break;
                case AdjacentTo.ZoneZone:
                    resultsFs.Heating.fValue = resultsFs.Heating.fH_T_iz = resultsFs.fH_T_tot;
                    resultsCeAndFs.Heating.fH_T_iz += resultsFs.fH_T_tot; //Addition wegen doppeltem HT_tot_Erg: on CE and on FS Level
                    break;
                case AdjacentTo.ZoneOutside:
                    resultsFs.Heating.fValue = resultsFs.Heating.fH_T_D = resultsFs.fH_T_tot;
                    resultsCeAndFs.Heating.fH_T_D += resultsFs.fH_T_tot; //Addition wegen doppeltem HT_tot_Erg: on CE and on FS Level
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    resultsFs.Heating.fValue = resultsFs.Heating.fH_T_iu = resultsFs.fH_T_tot;
                    resultsCeAndFs.Heating.fH_T_iu += resultsFs.fH_T_tot; //Addition wegen doppeltem HT_tot_Erg: on CE and on FS Level
                    break;
                case AdjacentTo.ZoneGround:
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            // Recalculated after each window's addition.
            resultsCeAndFs.Heating.AddUp();

            // Same booking for cooling, driven by the cooling adjacency copied from the element.
            switch (resultsFs.enAdjacentToCaseCooling)
            {
                case AdjacentTo.Internal:
                    break;
                case AdjacentTo.ZoneZone:
                    resultsFs.Cooling.fValue = resultsFs.Cooling.fH_T_iz = resultsFs.fH_T_tot;
                    resultsCeAndFs.Cooling.fH_T_iz += resultsFs.fH_T_tot;
                    break;
                case AdjacentTo.ZoneOutside:
                    resultsFs.Cooling.fValue = resultsFs.Cooling.fH_T_D = resultsFs.fH_T_tot;
                    resultsCeAndFs.Cooling.fH_T_D += resultsFs.fH_T_tot;
                    break;
                case AdjacentTo.ZoneUnconditionedZone:
                    resultsFs.Cooling.fValue = resultsFs.Cooling.fH_T_iu = resultsFs.fH_T_tot;
                    resultsCeAndFs.Cooling.fH_T_iu += resultsFs.fH_T_tot;
                    break;
                case AdjacentTo.ZoneGround:
                    break;
                case AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }
            // Recalculated after each window's addition, as for heating.
            resultsCeAndFs.Cooling.AddUp();
            // Combined totals accumulate window by window, so with two windows both are included
            // after the second call.
            resultsCeAndFs.fH_T_tot += resultsFs.fH_T_tot;
            resultsCeAndFs.fH_T_net += resultsFs.fH_T_net;
            resultsCeAndFs.fH_T_wb += resultsFs.fH_T_wb;

            // Marks this window as processed.
            fsPara.bConsistencyCheckDone = true;
        }


        /// <summary>
        /// Window path: own window data with reference-list fallbacks. Reference values are stored
        /// before the window null check, so they are set even when no window is assigned.
        /// </summary>
        private void _UMethodFs(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;
            // A missing window raises error 0008. The method then returns after storing the
            // reference values, and fU stays untouched.
            if (pFS.Window == null && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataBaseCheckError,
                            "P0_DataModel_Error_0008", true);
            }
            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
                !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
                pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);

            pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;
            pFsPara.fg_Ref = gRef;



            if (pFS.Window == null)
                return;

            // A U below 0.01 is replaced by the list reference U, with warning 0025.
            if (pFS.Window.fU < 0.01f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                 "P2_Calculator_Warning_0025", "U"); //U-Value
                pFsPara.fU = uRef; //Default Value from list
            }
            else
            {
                pFsPara.fU = pFS.Window.fU;
            }

            //Solar
            if (pFsPara.bHasSolarGains)
            {
                // Solar data is filled only for windows with solar gains. F_F falls back to 0.7.
                if (pFS.Window.fF_F > 0.0001f)
                {
                    pFsPara.fF_F = pFS.Window.fF_F;
                }
                else
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                  "P2_Calculator_Warning_0025", "f_F"); //FF = Area factor that considers the carrier material
                    pFsPara.fF_F = 0.7f; //worse case
                }

                // g_perpendicular falls back to the reference g.
                if (pFS.Window.fg_perpendicular < 0.01f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                "P2_Calculator_Warning_0025", "g_senkrecht");
                    pFsPara.fg = gRef; //Default Value from list
                }
                else
                {
                    pFsPara.fg = pFS.Window.fg_perpendicular;
                }

                // tau below 0.01 falls back to the reference tau.
                if (pFS.Window.ftau_D65_SNA < 0.01f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                   "P2_Calculator_Warning_0025", "tau_D65_SNA");
                    pFsPara.ftau_D_65_SNA = tauRef; //Default Value from list
                }
                else
                {
                    pFsPara.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
                }

                //Firstly verify cooling
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pFsPara.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                 "P2_Calculator_Warning_0025", "g_tot");
                        pFsPara.fg_tot = gRef; //Default Value from list
                    }
                }
                else
                { 
                    pFsPara.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                     "P2_Calculator_Warning_0025", "g_tot");
                        pFsPara.fg_tot = gRef; //Default Value from list
                    }
                }

                // F_V order: the window's own value above 0.0001, then the zone user profile's
                // value above 0.0001, else 0.9.
                if (pFS.fF_V > 0.0001f)
                {
                    pFsPara.fF_V = pFS.fF_V;
                }
                else
                {
                    if (pZone.BoundaryCondition.UserProfile != null)
                    {
                        if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                            pFsPara.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                        else
                            pFsPara.fF_V = 0.9f;
                    }
                    else
                    {
                        pFsPara.fF_V = 0.9f;
                    }
                }

                // Effective tau multiplies three window factors; for example 0.7 × 0.7 × 0.9 ×
                // 0.85 ≈ 0.375.
                pFsPara.ftau_eff_D65_SNA = pFsPara.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;

                //if the building is a reference building
                if (pFsPara.bPassThroughForReferenceBuilding)
                {
                    pFsPara.fU_Ref = pFsPara.fU; //weitergeben
                    pFsPara.fg_Ref = pFsPara.fg; //reference non orientation corrected total energy transmittance
                }
            }
        }


        #region V_DesignMethod
        /// <summary>
        /// Design path: U, g and tau come from values entered on the fenestration system. Missing
        /// ones raise errors 0064, 0066 and 0067 but are still used.
        /// </summary>
        private void _V_DesignMethodFs(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, 
            P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;
            if (pFS.fU_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataBaseCheckError,
                            "P0_DataModel_Error_0064", true);
            }

            if (pFS.fg_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataBaseCheckError,
                        "P0_DataModel_Error_0066", true);
            }

            if (pFS.ftau_d_65_SNA_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataBaseCheckError,
                            "P0_DataModel_Error_0067", true);
            }

            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
                 !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
                pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);

            pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;
            pFsPara.fg_Ref = gRef;

            pFsPara.fU = pFS.fU_design;
            pFsPara.fg = pFS.fg_design;
            pFsPara.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design;
            // Fixed reduction 0.7 × 0.9 × 0.85 = 0.5355; for example tau 0.6 gives about 0.321.
            pFsPara.ftau_eff_D65_SNA = pFsPara.ftau_D_65_SNA * 0.7f * 0.9f * 0.85f;

            if (pFsPara.bHasSolarGains)
            {
                // F_F is fixed at 0.7 here, regardless of the window.
                pFsPara.fF_F = 0.7f;

                //Firstly verify cooling
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    pFsPara.fg_tot = pFS.fg_tot;  
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                 "P2_Calculator_Warning_0025", "g_tot");
                        pFsPara.fg_tot = gRef; //Default Value from list
                    }
                }
                else
                {
                    // Uncooled zones also get the F_V chain: own value, then user profile, then
                    // 0.9.
                    pFsPara.fg_tot = pFS.fg_tot;  
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                                 "P2_Calculator_Warning_0025", "g_tot");
                        pFsPara.fg_tot = gRef; //Default Value from list
                    }

                    if (pFS.fF_V > 0.0001f)
                    {
                        pFsPara.fF_V = pFS.fF_V;
                    }
                    else
                    {
                        if (pZone.BoundaryCondition.UserProfile != null)
                        {
                            if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                                pFsPara.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                            else
                                pFsPara.fF_V = 0.9f;
                        }
                        else
                        {
                            pFsPara.fF_V = 0.9f;
                        }
                    }
                }
            }

            // Outside the solar block, so the pass-through applies to every window in this path.
            if (pFsPara.bPassThroughForReferenceBuilding)
            {
                pFsPara.fU_Ref = pFsPara.fU;
                pFsPara.fg_Ref = pFsPara.fg;
            }
        }

        /// <summary>
        /// Werte kommen aus den Referenzwerten des Fenstersystemtyps, g_tot getrennt nach Sommer und Winter, falls unterschiedliche Verschattungen vorliegen
        /// </summary>
        private void _V_DesignMethodFsForGSystem(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS,
            P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            // Pure reference path for glass roofs, light bands and non-residential systems: U, g
            // and tau all come from the list.
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;
     

            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
            !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
           pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
            pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);
            pFsPara.fU = pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.fg = gRef;
            pFsPara.fg_Ref = gRef;
            pFsPara.ftau_D_65_SNA = tauRef;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;

            // Same fixed reduction as the design path; for example tauRef 0.6 gives about 0.321.
            pFsPara.ftau_eff_D65_SNA = tauRef * 0.7f * 0.9f * 0.85f;

            if (pFsPara.bHasSolarGains)
            {
                // F_F comes from the window only if one is assigned and it is positive, otherwise
                // 0.7 with warning 0025.
                if (pFS.Window != null && pFS.Window.fF_F > 0.0001f)
                {
                    pFsPara.fF_F = pFS.Window.fF_F;
                }
                else
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                     "P2_Calculator_Warning_0025", "f_F");
                    pFsPara.fF_F = 0.7f; //worse case     // The factor that considers the proportion of translucent materials due to the frame
                }

                // With separate shading, the summer g_tot fills fg_tot and both summer slots, and
                // the winter value fills both winter slots. Fallback here is 0, not the reference
                // g.
                if (pFS.bDifferentShadingSystemsForWinterAndSummer)
                {
                    pFsPara.fg_tot = pFS.fg_tot_Summer;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference_Summer > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference_Summer;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                         "P2_Calculator_Warning_0025", "g_tot_summer");
                        pFsPara.fg_tot = 0f; //flase value 
                    }
                    pFsPara.g_eff_summer_cooling.fg_tot = pFsPara.g_eff_summer_heating.fg_tot = pFsPara.fg_tot;

                    float ftoteff = pFS.fg_tot_Winter;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference_Winter > 0.0001f)
                        ftoteff = pFS.fg_tot_Reference_Winter;
                    if (ftoteff < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                         "P2_Calculator_Warning_0025", "g_tot");
                        ftoteff = 0f; //flase value 
                    }
                    pFsPara.g_eff_winter_cooling.fg_tot = pFsPara.g_eff_winter_heating.fg_tot = ftoteff;
                }
                else
                {
                    // A single g_tot is written into all four summer and winter slots and into
                    // fg_tot.
                    pFsPara.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pFsPara.fg_tot = pFS.fg_tot_Reference;
                    if (pFsPara.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                         "P2_Calculator_Warning_0025", "g_tot");
                        pFsPara.fg_tot = 0f;//flase value 
                    }
                    pFsPara.g_eff_summer_cooling.fg_tot = pFsPara.g_eff_summer_heating.fg_tot = pFsPara.g_eff_winter_cooling.fg_tot
                    = pFsPara.g_eff_winter_heating.fg_tot = pFsPara.fg_tot;
                }

                // Same F_V chain as the other window paths.
                if (pFS.fF_V > 0.0001f)
                {
                    pFsPara.fF_V = pFS.fF_V;
                }
                else
                {
                    if (pZone.BoundaryCondition.UserProfile != null)
                    {
                        if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                            pFsPara.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                        else
                            pFsPara.fF_V = 0.9f;
                    }
                    else
                    {
                        pFsPara.fF_V = 0.9f;
                    }
                }
            }

            // Since fU already equals fU_Ref here, the pass-through only re-copies the same list
            // values.
            if (pFsPara.bPassThroughForReferenceBuilding)
            {
                pFsPara.fU_Ref = pFsPara.fU;
                pFsPara.fg_Ref = pFsPara.fg;
            }
        }
        #endregion


        /// <summary>
        /// Takes tau from the window, with a fallback to the reference tau. fU and fg are not
        /// assigned in this method, so the pass-through copies whatever values they already hold.
        /// </summary>
        private void _UMethodFsForGSystem(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, 
            P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;

            // A missing window is reported against the element, not the fenestration system.
            if (pFS.Window == null && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                            "P2_Calculator_Warning_0025", true);
            }
 
            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
           !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
          pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
           pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);

            pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;
            pFsPara.fg_Ref = gRef;

            if (pFS.Window.ftau_D65_SNA <0.01f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, (short)CheckCategory.DataConsitencyWarning,
                             "P2_Calculator_Warning_0025", "tau_D65_SNA");
                pFsPara.ftau_D_65_SNA = tauRef; //Default Value from list
            }
            else
            {
                pFsPara.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;
            }

            // Effective tau uses the window's three factors, as in _UMethodFs.
            pFsPara.ftau_eff_D65_SNA = pFsPara.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;

            //if the building is reference building
            if (pFsPara.bPassThroughForReferenceBuilding)
            {
                pFsPara.fU_Ref = pFsPara.fU;
                pFsPara.fg_Ref = pFsPara.fg;
            }
        }


        /// <summary>
        /// Design values for U, g and tau with the fixed tau reduction. Only the design tau is
        /// checked for being missing.
        /// </summary>
        private void _UMethodFsForSystem(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS, 
            P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;

            if (pFS.ftau_d_65_SNA_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, (short)CheckCategory.DataBaseCheckError,
                            "P0_DataModel_Error_0067", true);
            }


            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
                !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
               pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);

            pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;
            pFsPara.fg_Ref = gRef;

            pFsPara.fU = pFS.fU_design;
            pFsPara.fg = pFS.fg_design;
            pFsPara.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design; 
            // For example a design tau of 0.5 gives 0.5 × 0.5355 ≈ 0.268.
            pFsPara.ftau_eff_D65_SNA = pFsPara.ftau_D_65_SNA * 0.7f * 0.9f * 0.85f;  
            //if the building is reference building
            if (pFsPara.bPassThroughForReferenceBuilding)
            {
                pFsPara.fU_Ref = pFsPara.fU;
                pFsPara.fg_Ref = pFsPara.fg;
            }
        }


        /// <summary>
        /// Writes reference U, g and tau and the fixed-factor effective tau, without any solar or
        /// F_V handling.
        /// </summary>
        private void _RefValueMethodFsForSystem(DIN18599Building pBuilding, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS,
            P2ResultsParameterFenestrationSystem pFsPara, float pF_v_UP)
        {
            float uRef = 0f, uMax = 0f, gRef = 0f, tauRef = 0f;

            pFsPara.bPassThroughForReferenceBuilding = theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone,
                !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding,
                pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating, out uRef, out gRef, out tauRef, out uMax);

            pFsPara.fU = pFsPara.fU_Ref = uRef;
            pFsPara.fU_Max = uMax;
            pFsPara.fg = gRef;
            pFsPara.fg_Ref = gRef;
            pFsPara.ftau_D_65_SNA = tauRef;
            pFsPara.ftau_D_65_SNA_Ref = tauRef;
            pFsPara.ftau_eff_D65_SNA = tauRef * 0.7f * 0.9f * 0.85f;

            if (pFsPara.bPassThroughForReferenceBuilding)
            {
                pFsPara.fU_Ref = pFsPara.fU;
                pFsPara.fg_Ref = pFsPara.fg;
            }
        }

#endregion
    }
}
