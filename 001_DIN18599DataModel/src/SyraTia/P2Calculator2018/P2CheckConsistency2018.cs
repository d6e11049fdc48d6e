/*
 * Classifies a construction element of a zone for the heating case and for the cooling case as
 * bordering outside air, ground, an unconditioned zone, another zone, or nothing (internal). It
 * then picks where the element's U-value comes from and turns area times U into transmission
 * coefficients, split by boundary type. The per-element method fills the element's own per-zone
 * results and copies them into its combined element-and-window results. It then checks each
 * fenestration system, which copies the element's adjacency, Fx and solar flags and adds its own
 * area and coefficient onto those combined results, so the element must be processed first and
 * each window exactly once per pass. Separate helpers read U, g, tau and shading values from a
 * construction, a direct entry or EnEV reference values, compute the zone's thermal-bridge
 * coefficient, and return reference and maximum U-values by element type.
 */
namespace SyraTia.P2Calculator2018
{
    /// <summary>
    /// Derives from the base consistency check and uses its theAdditionalInterfaces for events, Fx
    /// lookup and EnEV window reference values. Every event call in this class is guarded by a null
    /// check on theEvents. A run without an event sink therefore skips the messages but still
    /// applies the same fallbacks and defaults.
    /// </summary>
    internal class P2CheckConsistency2018 : DIN18599P2Calculator.P2CheckConsistency
    {
        /// <summary>
        /// Passes both dependencies straight to the base constructor. The class declares no fields
        /// of its own, so all results land in the model objects handed to its methods.
        /// </summary>
        internal P2CheckConsistency2018(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion pCalculator13370)
            : base(pAdditionalInterfaces, pCalculator13370)
        { }

        /// <summary>
        /// Classifies one construction element of a zone for the heating and the cooling case,
        /// picks its U-value source, derives its transmission coefficients, and then processes each
        /// of its fenestration systems. CheckFenestrationSystem copies this element's adjacency and
        /// Fx flags, so the classification must be finished before the loop at the end.
        /// </summary>
        protected internal override void CheckConstructionElementAndItsFenestrationSystemsAndGetA_U_etc_18599(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, float pF_v_UP, bool WithOverrulingForKfW)
        {
            // The undefined-EnEV-type error is raised only for a real building and a conditioned
            // zone. Reference buildings and unconditioned zones pass silently.
            if (pBuilding.IsReferenceBuilding == false && pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false &&
                pCE.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065");

            // Element-wide result parameters hold the area, the U-values, the solar flag and fFx.
            // Windows later add their area to its fA_tot.
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement resp = pCE.ResultsParameter;
            // Transmission results of the element alone, looked up by this zone's id. The combined
            // element-and-window results are a separate object, filled from this one near the end.
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar respZone = pCE.GetResultsForCe(pZone.strObjectID);
            // Areas below 0.0001 m² are set to zero, so leftover float noise yields no
            // transmission.
            if (pCE.fA < 0.0001f)
                pCE.fA = 0;

            // Becomes true when the plain heating classification gives a boundary with heat loss:
            // outside, ground, an unresolved neighbour or a heated-unheated pair. The both-heated
            // and the internal cases leave it false, and then the heating Fx override below cannot
            // run.
            bool isHeatingCase = false;
            // Set true only by plain ground adjacency in either switch, and cleared by the ground
            // and basement types of the heating Fx override. When it is true, the ground property
            // is checked for L_s before the U-value step.
            bool isCalculateWithFXCase = false;
            // Decided below from the building's count of cooled zones. True means the cooling
            // classification is skipped.
            bool isCooledCase = false;
            // Net and total area start equal. Every fenestration system later adds its area to
            // fA_tot, so fA_tot is the wall plus its openings.
            resp.fA_net = resp.fA_tot = pCE.fA;

            // The stored short is cast to the adjacency enum. A value not listed here, such as
            // UnconditionedZoneUnconditionedZone, assigns nothing, so enAdjacentToCaseHeating
            // keeps whatever respZone already held.
            switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo)pCE.enumAdjacentTo)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                    // Resolves the zone on the other side of the element, as seen from this zone.
                    DIN18599DataModel.P0GeneralModel.P0Zone adjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);

                    // An adjacent zone that cannot be resolved is treated like outside air, with
                    // solar gains, after a warning.
                    if (adjacentZone == null)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");

                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                        resp.bHasSolarGains = true;
                        // isHeatingCase is set so that the heating Fx override can still apply to
                        // this fallback.
                        isHeatingCase = true;
                    }
                    else
                    {
                        // Heating rule. Both zones unheated gives internal. Both heated gives
                        // zone-to-zone only when ZoneInterrelation asks for heat transfer,
                        // otherwise internal. One heated and one unheated gives a boundary to an
                        // unconditioned zone.
                        if (pZone.ResultsParameterZone.IsHeated == false && adjacentZone.ResultsParameterZone.IsHeated == false)
                            respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                        else if (pZone.ResultsParameterZone.IsHeated == true && adjacentZone.ResultsParameterZone.IsHeated == true)
                        {
                            // With both zones heated, the building's zone interrelation decides
                            // per zone pair whether heat flows. Example: two heated zones marked
                            // for heat transfer give ZoneZone and later fill fH_T_iz. Without the
                            // mark the element is internal for heating, and isHeatingCase stays
                            // false.
                            if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferHeating(pZone.strObjectID, adjacentZone.strObjectID) == true)
                                respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone;
                            else
                                respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                        }
                        else
                        {
                            // Example: a heated zone next to an unheated, uncooled neighbour whose
                            // unconditioned type is not internal gives ZoneUnconditionedZone with
                            // solar gains. Later the element's H_T goes to fH_T_iu.
                            respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;

                            // Solar gains are set here only when the neighbour is neither heated
                            // nor cooled. Then they depend on whether its unconditioned type is
                            // internal. In every other mixed case bHasSolarGains keeps its earlier
                            // value.
                            if (adjacentZone.ResultsParameterZone.IsNeitherHeatedNorCooled == true)
                                resp.bHasSolarGains = (adjacentZone.enumTypeUnconditionedZone != (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.TypeUnconditionedZone.Internal);

                            isHeatingCase = true;
                        }
                    }
                    break;

                // Outside air turns solar gains on and enables the heating Fx override.
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                    respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                    resp.bHasSolarGains = true;
                    isHeatingCase = true;

                    break;

                // Ground gives no solar gains. Both ground flags are set, so L_s is checked and
                // used for H_T_s unless the Fx override clears them.
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                    respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                    resp.bHasSolarGains = false;
                    isHeatingCase = true;
                    isCalculateWithFXCase = true;
                    // Only ground elements reached through the plain adjacency use DIN 13370
                    // values. The Fx block may reset this.
                    respZone.bUseValueOfDIN13370 = true;

                    break;

                // Internal sets no flags, so neither the Fx override nor the L_s check runs.
                // Whether the element leaves early also depends on the cooling result.
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal:
                    respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;

                    break;
            }

            pCE.DetermineElementCategoryForBB3();

            // The Fx override applies only to a heated zone whose element is flagged for Fx in
            // heating. It replaces the adjacency chosen by the switch above. Ground types in this
            // block switch the DIN 13370 path back off, so their H_T_s comes from A·U instead of
            // L_s.
            if (isHeatingCase && pZone.ResultsParameterZone.IsHeated && pCE.Fx.bCalculateCaseHeatingWithFx)
            {
                // Set before the type switch, so it stays true even for an Fx type that the switch
                // does not list. Such a type keeps the plain adjacency chosen above.
                respZone.bCalculateWithFXCaseHeating = true;
                switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType)pCE.Fx.enumConstructionElementType)
                {
                    // An element flagged for Fx but without an Fx type gets a warning and is
                    // handled like an outside wall with solar gains.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.NotDefined:
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0017");
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                        resp.bHasSolarGains = true;
                        break;

                    // Roofs at the system boundary and outside walls count as outside air with
                    // solar gains.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                        resp.bHasSolarGains = true;
                        break;

                    // Walls and ceilings to unheated attics, roof spaces and other unheated spaces
                    // become an unconditioned-zone boundary without solar gains.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        resp.bHasSolarGains = false;
                        break;

                    // Glazed buffers are unconditioned zones as well, but they keep solar gains.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        resp.bHasSolarGains = true;
                        break;

                    // Heated basement walls and floors stay ground-adjacent, but both ground flags
                    // are cleared. H_T_s is then plain A·U instead of L_s, unless the cooling
                    // classification sets the flags again.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                        resp.bHasSolarGains = false;
                        isCalculateWithFXCase = false;
                        respZone.bUseValueOfDIN13370 = false;
                        break;

                    // Ceilings and interior walls to an unheated basement become an
                    // unconditioned-zone boundary. The ground flags set by plain ground adjacency
                    // are cleared here too.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        isCalculateWithFXCase = false;
                        respZone.bUseValueOfDIN13370 = false;
                        resp.bHasSolarGains = false;
                        break;

                    // This perimeter depth gets the same assignments as the floor-to-ground group
                    // that follows.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                        resp.bHasSolarGains = false;
                        isCalculateWithFXCase = false;
                        respZone.bUseValueOfDIN13370 = false;
                        break;

                    // All of these floor and baseplate types give ground adjacency with A·U
                    // instead of L_s, unless the cooling classification turns the DIN 13370 path
                    // back on.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.SimplifiedToGround:
                        respZone.enAdjacentToCaseHeating = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                        resp.bHasSolarGains = false;
                        isCalculateWithFXCase = false;
                        respZone.bUseValueOfDIN13370 = false;
                        break;
                }
            }

            // This 1.0 survives only for elements that leave early below, through the internal
            // return or a missing ground property. Otherwise GetFx replaces fFx once the U-value
            // is known.
            if (pCE.Fx.enumConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.NotDefined)
                resp.fFx = 1.0f;

            // isCooledCase set to true means the cooling classification below is skipped. With no
            // cooled zone in the building it is always true. A cooled zone always gets classified.
            // An uncooled zone is classified only when Theta_u_c exists, the zone is considered
            // for the uncooled-zone calculation, and summer heat protection is not fulfilled.
            if (pBuilding.ResultsParameterBuilding.NumberOfZonesCooled > 0)
            {
                if (pZone.ResultsParameterZone.IsCooled)
                    isCooledCase = false;
                else
                {
                    // Example: a building with one cooled zone, and this uncooled zone that has
                    // Theta_u_c, is considered, and fails summer heat protection, gets
                    // isCooledCase false. Its elements are then classified for cooling.
                    bool deltaThetaCompare = false;
                    if (pZone.P2Results.Theta_u_c != null && pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones)
                        deltaThetaCompare = true;

                    if (deltaThetaCompare)
                    {
                        if (pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                            isCooledCase = true;
                        else
                            isCooledCase = false;
                    }
                    else
                        isCooledCase = true;
                }
            }
            else
                isCooledCase = true;

            bool handledFx = false;

            // The cooling Fx override applies only when cooling is classified for a cooled zone.
            // handledFx keeps the generic switch below from overwriting the adjacency set here.
            if (!isCooledCase && pZone.ResultsParameterZone.IsCooled && pCE.Fx.bCalculateCaseCoolingWithFx)
            {
                // Switches on the typed Fx property. Types it does not list, NotDefined included,
                // leave handledFx false, and the generic cooling classification then runs instead.
                switch (pCE.Fx.enConstructionElementType)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Roof_SystemBoundary:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                        // For cooling, outside walls, roofs, glazed buffers and walls to unheated
                        // spaces all count as bordering an unconditioned zone. The heating
                        // override, by contrast, treats outside walls and roofs as outside air.
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        respZone.bCalculateWithFXCaseCooling = true;
                        handledFx = true;
                        break;

                    // Ground types set ground adjacency for cooling but leave both ground flags as
                    // the heating steps left them. A heated basement type that cleared them
                    // therefore keeps H_T_s as A·U.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.SimplifiedToGround:
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                        respZone.bCalculateWithFXCaseCooling = true;
                        handledFx = true;
                        break;

                    // Ceilings and interior walls to an unheated basement border an unconditioned
                    // zone for cooling as well.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                        respZone.bCalculateWithFXCaseCooling = true;
                        handledFx = true;
                        break;
                }
            }

            // Mirrors the plain heating classification but sets no solar flag and no
            // isHeatingCase. When this block is skipped, enAdjacentToCaseCooling keeps whatever
            // respZone already held, and the internal test and the cooling H_T switch below read
            // that value.
            if (!isCooledCase && !handledFx)
            {
                switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo)pCE.enumAdjacentTo)
                {
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                        DIN18599DataModel.P0GeneralModel.P0Zone adjacentZone = pCE.GetAdjacentZone(pZone.strObjectID);

                        if (adjacentZone == null)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0024");

                            // An unresolved neighbour warns again here, so it can warn once per
                            // case. For cooling it counts as outside air.
                            respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                        }
                        else
                        {
                            // Example: an uncooled zone next to an uncooled neighbour is internal
                            // for cooling, even when the heating switch classified the same
                            // element as a heated-unheated boundary.
                            if (pZone.ResultsParameterZone.IsCooled == false && adjacentZone.ResultsParameterZone.IsCooled == false)
                                respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                            else if (pZone.ResultsParameterZone.IsCooled == true && adjacentZone.ResultsParameterZone.IsCooled == true)
                            {
                                // With both zones cooled, the zone interrelation decides per pair
                                // for cooling, independently of the heating decision.
                                if (pBuilding.ZoneInterrelation.GetConsiderHeatTransferCooling(pZone.strObjectID, adjacentZone.strObjectID) == true)
                                    respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone;
                                else
                                    respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                            }
                            else
                            {
                                // Mixed case: one side cooled, the other not. The element counts
                                // as internal when the uncooled side fulfils summer heat
                                // protection, and as bordering an unconditioned zone otherwise.
                                if (!pZone.ResultsParameterZone.IsCooled && pZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                    respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                                else if (!adjacentZone.ResultsParameterZone.IsCooled && adjacentZone.bSummerlyHeatProtectionAccordingDIN4108_2Fullfilled)
                                    respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                                else
                                    respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone;
                            }
                        }
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside;
                        break;

                    // Plain ground adjacency in cooling sets both ground flags again, even when
                    // the heating Fx override cleared them.
                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround;
                        isCalculateWithFXCase = true;
                        respZone.bUseValueOfDIN13370 = true;
                        break;

                    case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal:
                        respZone.enAdjacentToCaseCooling = DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal;
                        break;
                }
            }

            // An element that is internal for both heating and cooling leaves here. It gets no
            // U-value, no H_T and no fenestration processing, but fA_net and fA_tot set above
            // remain.
            if (respZone.enAdjacentToCaseHeating == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal &&
                respZone.enAdjacentToCaseCooling == DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal)
                return;

            // Ground elements on the DIN 13370 path need L_s. A reference building reads its own
            // ground property instead of the actual one.
            if (isCalculateWithFXCase)
            {
                // A real building reads the element's own ground property.
                DIN18599DataModel.P2HeatingCooling.P2HeatTransmissionCoefficientDIN13370 din13370 = pCE.HeatTransferToGroundProperty;

                if (pBuilding.IsReferenceBuilding)
                    din13370 = pCE.HeatTransferToGroundProperty_ReferenceBuilding;

                // Without a ground property the element stops here after an error reported on the
                // zone. It then has no U, no H_T and no window processing, but its classification
                // results remain.
                if (din13370 == null)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 25, "P2_Calculator_Error_0001");
                    return;
                }

                // An L_s near zero only warns, and elements marked as not necessary to consider do
                // not warn. Their H_T_s below then becomes about zero.
                if (din13370.fL_s < 0.0001f && (pCE.DIN13370Ground.bNotNecessaryToBeConsidered == false) && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, 24, "P2_Calculator_Warning_0001", "Bauteil: " + pCE.strName + " (" + pCE.strObjectID + ")");
            }

            // Chooses the source of the U-value. A value not listed sets nothing, so resp.fU keeps
            // its earlier value and H_T below is computed from it.
            switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient)pCE.enumUseWhichHeatTransferCoefficient)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.Construction:
                    // The climatic zone id is null when the building has none, because of the
                    // null-conditional access.
                    GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, resp, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    GetCEValues_Defaults(pBuilding, pZone, pCE, pF_v_UP, resp, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                    // Unlike the check at the start, this error is not limited to real buildings.
                    // A reference building with an undefined type therefore raises it on this
                    // path.
                    if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false &&
                        pCE.enumEnEV09ConstructionElementType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined &&
                        theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065");

                    // Doors, undefined types and, in residential zones, gates take the design
                    // U-value when it is above 0.1 and the construction otherwise. Every other
                    // EnEV type gets the reference U-value instead of its own.
                    bool withGate = false;
                    // Example: an external door in any zone with fU_design 1.3 gets U 1.3 from the
                    // direct entry. An external wall gets the reference value instead, which is
                    // 0.28 in a residential zone.
                    switch (pCE.enEnEV09ConstructionElementType)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalDoor:
                            withGate = true;
                            break;

                        // A gate in a non-residential zone has listed reference values and takes
                        // the reference path. In a residential zone it is handled like a door and
                        // later passes through.
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU:
                            if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
                                withGate = true;
                            break;
                    }

                    // Example: a door with fU_design 0.05 is at or below the 0.1 limit, so it
                    // takes the construction U instead.
                    if (withGate)
                    {
                        // The limit is 0.1 W/(m²K), so a design U of 0 or a near-zero entry falls
                        // back to the construction.
                        if (pCE.fU_design > 0.1)
                            GetCEValues_Defaults(pBuilding, pZone, pCE, pF_v_UP, resp, WithOverrulingForKfW);
                        else
                            GetCEValues_Construction(pBuilding, pZone, pCE, pF_v_UP, resp, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);
                    }
                    else
                        GetCEValues_Reference(pBuilding, pZone, pCE, pF_v_UP, resp, WithOverrulingForKfW, pBuilding.ClimaticZone?.strObjectID);

                    break;
            }

            // Must follow the U-value step, because GetFx receives the U just set along with the
            // Fx type and fB.
            resp.fFx = theAdditionalInterfaces.theP2MethodParameters.GetFx(pBuilding, pCE, pCE.Fx.enumConstructionElementType, pCE.Fx.fB, resp.fU, pZone.strObjectID);
            // H_T equals area times U. For example, 12 m² × 0.28 W/(m²K) gives 3.36 W/K. Window
            // H_T is added onto the CE-and-FS results later.
            respZone.fH_T_net = pCE.fA * resp.fU;
            // This is the element's H_T before any window. The windows add onto the combined
            // results, so these values stay the wall share.
            respZone.fH_T_tot = respZone.fH_T_net;

            // Puts the whole coefficient into one heating component chosen by boundary type.
            // Internal and unlisted adjacencies write no component.
            switch (respZone.enAdjacentToCaseHeating)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                    respZone.Heating.fH_T_iz = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                    respZone.Heating.fH_T_D = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    respZone.Heating.fH_T_iu = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                    // On the DIN 13370 path the ground coefficient L_s replaces A·U entirely, and
                    // net and total H_T follow it.
                    if (respZone.bUseValueOfDIN13370)
                    {
                        // bUseValueOfDIN13370 is set and cleared together with
                        // isCalculateWithFXCase, so the ground property was null-checked above. A
                        // reference building replaces the actual L_s with its own.
                        respZone.Heating.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding)
                            respZone.Heating.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;

                        // Example: an 80 m² floor with U 0.3 would give 24 W/K by A·U. With L_s 15
                        // W/K, net and total H_T both become 15.
                        respZone.fH_T_tot = respZone.fH_T_net = respZone.Heating.fH_T_s;
                    }
                    else
                        respZone.Heating.fH_T_s = respZone.fH_T_tot;

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }

            // AddUp runs after the single component is set, so the heating sum contains only this
            // element's own share. Windows are added on top in CheckFenestrationSystem.
            respZone.Heating.AddUp();

            // The cooling components read fH_T_tot after the heating switch, which may already
            // have replaced it with L_s.
            switch (respZone.enAdjacentToCaseCooling)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                    respZone.Cooling.fH_T_iz = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                    respZone.Cooling.fH_T_D = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    respZone.Cooling.fH_T_iu = respZone.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                    if (respZone.bUseValueOfDIN13370)
                    {
                        // The assignment chain sets total, net and the cooling H_T_s at once. For
                        // a reference building the reference property overrides it, and the final
                        // line restates the same value.
                        respZone.fH_T_tot = respZone.fH_T_net = respZone.Cooling.fH_T_s = pCE.GetHeatTransferToGround().fL_s;
                        if (pBuilding.IsReferenceBuilding)
                            respZone.fH_T_tot = respZone.fH_T_net = respZone.Cooling.fH_T_s = pCE.HeatTransferToGroundProperty_ReferenceBuilding.fL_s;

                        respZone.fH_T_tot = respZone.fH_T_net = respZone.Cooling.fH_T_s;
                    }
                    else
                        respZone.Cooling.fH_T_s = respZone.fH_T_tot;

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }

            // Forms the cooling sum for the element alone, before the windows add to the combined
            // copy.
            respZone.Cooling.AddUp();

            // The element's own results are copied into the CE-and-FS results before the
            // fenestration loop, because each window adds onto that copy.
            TransferResultsFromCEToCeAndFS(respZone, pCE.GetResultsForCeAndFs(pZone.strObjectID));

            // The reference-building flag is passed as bGetOnlyReferenceValues, which suppresses
            // the type error for windows of a reference building.
            foreach (DIN18599DataModel.P0GeneralModel.P0FenestrationSystem fs in pCE.FenestrationSystems)
                this.CheckFenestrationSystem(pBuilding, pZone, pCE, fs, pBuilding.IsReferenceBuilding, pF_v_UP);
        }

        /// <summary>
        /// U-value comes from the assigned construction. Reference and maximum U are looked up by
        /// EnEV type. On pass-through, the actual U also becomes the reference U.
        /// </summary>
        protected internal virtual void GetCEValues_Construction(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, float pF_v_UP, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement pResParamCE, bool pCalculateEnEV13ForKfW = false, string pClimateZone = "")
        {
            // A missing construction raises an error, but the method goes on, so the reference and
            // maximum U are still stored.
            if (pCE.Construction == null && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0001");

            float refValue, maxValue;

            // The third argument is the negation of btheta_i_h_setpointIsBelow19. Example: an
            // external wall in a non-residential zone where that flag is false gets reference 0.28
            // and maximum 0.35.
            pResParamCE.bPassThroughForReferenceBuilding = 
                GetEnEVReferenceValuesForCEandFS(pCE.enEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19, 
                out refValue, out maxValue);

            // A maximum of 0 means no maximum is set, as for every residential entry of the
            // lookup.
            pResParamCE.fU_Ref = refValue;
            pResParamCE.fU_Max = maxValue;

            // Without a construction, fU and the solar values are left as they were.
            if (pCE.Construction == null)
                return;

            pResParamCE.fU = pCE.Construction.fU;
            // Example: an undefined type passes through, so a construction U of 0.4 also becomes
            // the reference U 0.4.
            if (pResParamCE.bPassThroughForReferenceBuilding)
                pResParamCE.fU_Ref = pResParamCE.fU;

            // Solar parameters are derived only for elements that the classification gave solar
            // gains.
            if (pResParamCE.bHasSolarGains)
            {
                // Alpha is set before the transparent-insulation check, so the case where F_w is
                // already inside g_TI can overwrite it with 1.
                pResParamCE.fAlpha = GetAlpha(pCE);
                // With transparent thermal insulation, missing values fall back with a warning to
                // R_e 0.04, F_F 1.0, g_TI 0.35 and F_w 0.9. Values at or below 0.0001 count as
                // missing.
                if (pCE.Construction.bHasTransparentThermalInsulation)
                {
                    // Example: R_e 0 warns and becomes 0.04, while an entered 0.13 is used as it
                    // is.
                    if (pCE.Construction.fR_e > 0.0001f)
                        pResParamCE.fR_e = pCE.Construction.fR_e;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "R_e");

                        pResParamCE.fR_e = 0.04f;
                    }

                    if (pCE.Construction.fF_F > 0.0001f)
                        pResParamCE.fF_F = pCE.Construction.fF_F;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "F_f");

                        pResParamCE.fF_F = 1.0f;
                    }

                    if (pCE.Construction.fg_TI > 0.0001f)
                        pResParamCE.fg_TI = pCE.Construction.fg_TI;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");

                        pResParamCE.fg_TI = 0.35f;
                    }

                    // When F_w is already inside g_TI, F_w and alpha are both forced to 1 so the
                    // reduction is not applied twice.
                    if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                    {
                        pResParamCE.fF_w = 1.0f;
                        pResParamCE.fAlpha = 1.0f;
                    }
                    else
                    {
                        // Example: F_w 0 warns and becomes 0.9, while F_w 0.8 is used as entered.
                        if (pCE.Construction.fF_w > 0.0001f)
                            pResParamCE.fF_w = pCE.Construction.fF_w;
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");

                            pResParamCE.fF_w = 0.9f;
                        }
                    }
                }
                else
                {
                    // Opaque surfaces without transparent insulation use emissivity and external
                    // surface resistance. R_se defaults to 0.04 m²K/W when not entered.
                    pResParamCE.fepsilon = GetEpsilon(pCE);
                    if (pCE.Construction.fR_se > 0.0001f)
                        pResParamCE.fR_se = pCE.Construction.fR_se;
                    else
                        pResParamCE.fR_se = 0.04f;
                }
            }
        }

        /// <summary>
        /// U-value comes from the directly entered design value. A design U below 0.0001 raises an
        /// error but is still used.
        /// </summary>
        protected internal virtual void GetCEValues_Defaults(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, float pF_v_UP, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement pResParamCE, bool pCalculateEnEV13ForKfW, string pClimateZone = "")
        {
            float refValue, maxValue;
            // This is the same lookup as on the construction path, so U_Ref and U_Max do not
            // depend on the chosen U source.
            pResParamCE.bPassThroughForReferenceBuilding =
                GetEnEVReferenceValuesForCEandFS(pCE.enEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19,
                out refValue, out maxValue);

            pResParamCE.fU_Ref = refValue;
            pResParamCE.fU_Max = maxValue;

            // Example: fU_design 0 raises the error and sets fU to 0. The element's H_T then
            // becomes 0.
            if (pCE.fU_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0064");

            pResParamCE.fU = pCE.fU_design;
            if (pResParamCE.bPassThroughForReferenceBuilding)
                pResParamCE.fU_Ref = pResParamCE.fU;

            // Unlike the construction path, there is no transparent-insulation branch here. Alpha,
            // emissivity and R_se are set together for every element with solar gains.
            if (pResParamCE.bHasSolarGains)
            {
                pResParamCE.fAlpha = GetAlpha(pCE);
                pResParamCE.fepsilon = GetEpsilon(pCE);
                // The construction is optional here, so its R_se is read only when one is
                // assigned.
                if (pCE.Construction != null && pCE.Construction.fR_se > 0.0001f)
                    pResParamCE.fR_se = pCE.Construction.fR_se;
                else
                    pResParamCE.fR_se = 0.04f;
            }
        }

        /// <summary>
        /// U-value is the EnEV reference value for the element type. For a pass-through type, which
        /// returns 0, the U-value ends up as 0.
        /// </summary>
        protected internal virtual void GetCEValues_Reference(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, float pF_v_UP, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement pResParamCE, bool pCalculateEnEV13ForKfW, string pClimateZone = "")
        {
            float refValue, maxValue;

            pResParamCE.bPassThroughForReferenceBuilding =
                GetEnEVReferenceValuesForCEandFS(pCE.enEnEV09ConstructionElementType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19,
                out refValue, out maxValue);

            // Example: a roof in a residential zone gets U 0.20 whatever its construction says, so
            // 50 m² gives H_T 10 W/K.
            pResParamCE.fU = pResParamCE.fU_Ref = refValue;
            pResParamCE.fU_Max = maxValue;

            // Here fU and fU_Ref already hold the same value. For a pass-through type both stay at
            // 0.
            if (pResParamCE.bPassThroughForReferenceBuilding)
                pResParamCE.fU_Ref = pResParamCE.fU;

            if (pResParamCE.bHasSolarGains)
            {
                // The transparent-insulation defaults match those of the construction path.
                pResParamCE.fAlpha = GetAlpha(pCE);
                // The construction is optional here. Without one, the opaque branch runs with
                // default emissivity and R_se 0.04.
                if (pCE.Construction != null && pCE.Construction.bHasTransparentThermalInsulation)
                {
                    // Example: an entered R_e of 0 warns and becomes 0.04.
                    if (pCE.Construction.fR_e > 0.0001f)
                        pResParamCE.fR_e = pCE.Construction.fR_e;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "R_e");

                        pResParamCE.fR_e = 0.04f;
                    }

                    if (pCE.Construction.fF_F > 0.0001f)
                        pResParamCE.fF_F = pCE.Construction.fF_F;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "F_f");

                        pResParamCE.fF_F = 1.0f;
                    }

                    if (pCE.Construction.fg_TI > 0.0001f)
                        pResParamCE.fg_TI = pCE.Construction.fg_TI;
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");

                        pResParamCE.fg_TI = 0.35f;
                    }

                    if (pCE.Construction.bF_wAlreadyConsideredInG_TI)
                    {
                        pResParamCE.fF_w = 1.0f;
                        pResParamCE.fAlpha = 1.0f;
                    }
                    else
                    {
                        if (pCE.Construction.fF_w > 0.0001f)
                            pResParamCE.fF_w = pCE.Construction.fF_w;
                        else
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 24, "P2_Calculator_Warning_0025", "g_TI");

                            pResParamCE.fF_w = 0.9f;
                        }
                    }
                }
                else
                {
                    pResParamCE.fepsilon = GetEpsilon(pCE);
                    if (pCE.Construction != null && pCE.Construction.fR_se > 0.0001f)
                        pResParamCE.fR_se = pCE.Construction.fR_se;
                    else
                        pResParamCE.fR_se = 0.04f;
                }
            }
        }

        /// <summary>
        /// Derives the U-value and solar parameters of one fenestration system and adds its
        /// transmission to the hosting element's CE-and-FS results. It relies on the element having
        /// been checked first, because adjacency, Fx and the solar flag are copied from it.
        /// </summary>
        internal void CheckFenestrationSystem(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, DIN18599DataModel.P0GeneralModel.P0FenestrationSystem pFS, bool bGetOnlyReferenceValues, float pF_v_UP)
        {
            // When true, the undefined-type error is skipped at this point. The caller passes true
            // for a reference building.
            if (!bGetOnlyReferenceValues)
            {
                if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false &&
                    pFS.enumEnEV09FenestrationSystemType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                    theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065");
            }

            // Element-wide parameters. This window adds its area to their fA_tot.
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement pRespCE = pCE.ResultsParameter;
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem pRespFS = pFS.ResultsParameter;
            // Window results for this zone. They receive the window's own H_T.
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar pRespTrAndSolarFS = pFS.GetResultsForFs(pZone.strObjectID);
            // Combined element-and-window results for this zone. They already hold the element's
            // copy, and each window adds onto them.
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar pRespTrAndSolarCE = pCE.GetResultsForCeAndFs(pZone.strObjectID);

            // Adjacency and Fx flags are copied from the element's combined results, so a window
            // follows its wall's classification.
            pRespTrAndSolarFS.bCalculateWithFXCaseHeating = pRespTrAndSolarCE.bCalculateWithFXCaseHeating;
            pRespTrAndSolarFS.bCalculateWithFXCaseCooling = pRespTrAndSolarCE.bCalculateWithFXCaseCooling;
            pRespFS.bConsiderThisCEForFurtherIterations = pRespCE.bConsiderThisCEForFurtherIterations;
            pRespTrAndSolarFS.enAdjacentToCaseHeating = pRespTrAndSolarCE.enAdjacentToCaseHeating;
            pRespTrAndSolarFS.enAdjacentToCaseCooling = pRespTrAndSolarCE.enAdjacentToCaseCooling;

            // fFx and the solar flag take the element's final values.
            pRespFS.fFx = pRespCE.fFx;
            pRespFS.bHasSolarGains = pRespCE.bHasSolarGains;
            // Same tiny-area rule as for the element.
            if (pFS.fA < 0.0001f)
                pFS.fA = 0;

            pRespFS.fA_net = pRespFS.fA_tot = pFS.fA;

            // The window area is added to the element's total area. This method must therefore run
            // once per window per pass, or fA_tot grows.
            pRespCE.fA_tot = pRespCE.fA_tot + pFS.fA;

            // This first F_V can be replaced later by the window, direct-entry and reference
            // helpers. Example: an entered F_V of 0.005 falls back to pF_v_UP here.
            if (pRespFS.bHasSolarGains == true)
            {
                // A shading factor at or below 0.01 falls back to the value passed in by the
                // caller.
                if (pFS.fF_V > 0.01f)
                    pRespFS.fF_V = pFS.fF_V;
                else
                    pRespFS.fF_V = pF_v_UP;
            }

            // An unlisted source falls to the default branch and sets no U. The window H_T then
            // uses whatever fU the results held.
            switch ((DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient)pFS.enumUseWhichHeatTransferCoefficient)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.Construction:
                    GetFSValues_Window(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP);
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.DirectEntryInConstructionElement:
                    GetFSValues_DirectEntry(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP);
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.UseWhichHeatTransferCoefficient.UseReferenceOfEnEV09:
                    // Same undefined-type error as at the start, but raised here even for
                    // reference buildings.
                    if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled == false &&
                        pFS.enumEnEV09FenestrationSystemType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotYetDefined &&
                        theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pCE.strObjectID, pCE.strName, 1, "P0_DataModel_Error_0065");

                    DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType fsType = (DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType)pFS.enumEnEV09FenestrationSystemType;

                    // In non-residential zones only the two door-with-glazing types use the
                    // entered window data. All other types use reference values.
                    if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                    {
                        // In non-residential zones, only the type without a reference value reads
                        // the entered window data. Every other type takes reference values.
                        if (pFS.enumEnEV09FenestrationSystemType == (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.ToBeConsideredButNoReferenceValueAvailable)
                            GetFSValues_Window(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP, pBuilding.ResultsParameterBuilding.ClimaticZone?.strObjectID);
                        else
                            GetFSValues_Reference(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP, pBuilding.ResultsParameterBuilding.ClimaticZone?.strObjectID);

                        break;
                    }

                    // In residential zones, windows, curtain walls, light domes and skylights read
                    // entered data, while glass roofs and light bands take reference values.
                    // Unlisted types, NotYetDefined included, set no values.
                    switch (fsType)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.ToBeConsideredButNoReferenceValueAvailable:
                            GetFSValues_Window(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP, pBuilding.ResultsParameterBuilding.ClimaticZone?.strObjectID);
                            break;

                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.GlassRoof:
                        case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightBand:
                            GetFSValues_Reference(pBuilding, pZone, pCE, pFS, pRespFS, pF_v_UP, pBuilding.ResultsParameterBuilding.ClimaticZone?.strObjectID);
                            break;
                    }
                    break;

                default:
                    break;
            }

            // Runs before the H_T step, because ff_neig is one of its factors.
            GetFNeig(pCE, pFS, pRespFS);

            // Window H_T is A·U·f_neig. For example, 2 m² × 1.3 × 1.0 gives 2.6 W/K.
            pRespTrAndSolarFS.fH_T_net = pFS.fA * pRespFS.fU * pRespFS.ff_neig;
            pRespTrAndSolarFS.fH_T_tot = pRespTrAndSolarFS.fH_T_net;

            // Each window sets its own fValue and component, and adds the same amount onto the
            // element's matching combined component. Unlisted adjacencies add nothing.
            switch (pRespTrAndSolarFS.enAdjacentToCaseHeating)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                    pRespTrAndSolarFS.Heating.fValue = pRespTrAndSolarFS.Heating.fH_T_iz = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Heating.fH_T_iz += pRespTrAndSolarFS.fH_T_tot;

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                    pRespTrAndSolarFS.Heating.fValue = pRespTrAndSolarFS.Heating.fH_T_D = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Heating.fH_T_D += pRespTrAndSolarFS.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    pRespTrAndSolarFS.Heating.fValue = pRespTrAndSolarFS.Heating.fH_T_iu = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Heating.fH_T_iu += pRespTrAndSolarFS.fH_T_tot;
                    break;

                // Windows bordering ground contribute no transmission.
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                    // not needed;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }

            // AddUp runs again so the element's heating sum includes this window on top of the
            // wall share.
            pRespTrAndSolarCE.Heating.AddUp();

            switch (pRespTrAndSolarFS.enAdjacentToCaseCooling)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneZone:
                    pRespTrAndSolarFS.Cooling.fValue = pRespTrAndSolarFS.Cooling.fH_T_iz = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Cooling.fH_T_iz += pRespTrAndSolarFS.fH_T_tot;

                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneOutside:
                    pRespTrAndSolarFS.Cooling.fValue = pRespTrAndSolarFS.Cooling.fH_T_D = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Cooling.fH_T_D += pRespTrAndSolarFS.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneUnconditionedZone:
                    pRespTrAndSolarFS.Cooling.fValue = pRespTrAndSolarFS.Cooling.fH_T_iu = pRespTrAndSolarFS.fH_T_tot;
                    pRespTrAndSolarCE.Cooling.fH_T_iu += pRespTrAndSolarFS.fH_T_tot;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.ZoneGround:
                    // not needed;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone:
                    break;
            }

            // Second cooling sum, which now includes this window.
            pRespTrAndSolarCE.Cooling.AddUp();

            // The element's net, total and thermal-bridge H_T accumulate every window, so each
            // window must be processed exactly once.
            pRespTrAndSolarCE.fH_T_tot = pRespTrAndSolarCE.fH_T_tot + pRespTrAndSolarFS.fH_T_tot;
            // Example: a wall share of 3.36 W/K plus a 2.6 W/K window gives a combined total of
            // 5.96 W/K.
            pRespTrAndSolarCE.fH_T_net = pRespTrAndSolarCE.fH_T_net + pRespTrAndSolarFS.fH_T_net;
            pRespTrAndSolarCE.fH_T_wb = pRespTrAndSolarCE.fH_T_wb + pRespTrAndSolarFS.fH_T_wb;

            // Marks this window as processed for this pass.
            pRespFS.bConsistencyCheckDone = true;
        }

        /// <summary>
        /// Sets nothing here. A derived class can override it to set ff_neig, which
        /// CheckFenestrationSystem multiplies into the window H_T.
        /// </summary>
        public virtual void GetFNeig(DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, DIN18599DataModel.P0GeneralModel.P0FenestrationSystem pFS, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem pResFS)
        { }
				
        /// <summary>
        /// Reads window data. Reference values depend on EnEV16, existing building, an extension of
        /// both building and zone, and tall zones with decentral hall heating. Missing entries fall
        /// back to the reference U, g and tau with a warning. F_F falls back to 0.7.
        /// </summary>
        internal virtual void GetFSValues_Window(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, DIN18599DataModel.P0GeneralModel.P0FenestrationSystem pFS, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem pResFS, float pF_v_UP, string pClimateZone = "")
        {
            float refValue, maxValue, refValueG, refValueTau;

            // A missing window raises an error. The reference values are still looked up and
            // stored before the method returns.
            if (pFS.Window == null && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0008");

            // The window lookup takes more conditions than the element lookup: EnEV16 by string
            // comparison, an existing building, an extension flagged on both building and zone,
            // and tall zones with decentral hall heating. Its return value is the pass-through
            // flag.
            pResFS.bPassThroughForReferenceBuilding = 
                theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding, pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating,
                out refValue, out refValueG, out refValueTau, out maxValue);

            pResFS.fU_Ref = refValue;
            pResFS.fU_Max = maxValue;
            pResFS.ftau_D_65_SNA_Ref = refValueTau;
            pResFS.fg_Ref = refValueG;

            if (pFS.Window == null)
                return;

            // Example: an entered U of 0 warns and takes the reference U. An entered 1.1 is used
            // as it is.
            if (pFS.Window.fU < 0.01f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "U");

                pResFS.fU = refValue;
            }
            else
                pResFS.fU = pFS.Window.fU;

            // Without solar gains only U is set. F_F, g, tau, g_tot and F_V stay as they were.
            if (pResFS.bHasSolarGains == true)
            {
                if (pFS.Window.fF_F > 0.0001f)
                    pResFS.fF_F = pFS.Window.fF_F;
                else
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "f_F");

                    // F_F falls back to 0.7 here, unlike the 1.0 used for an element's transparent
                    // insulation.
                    pResFS.fF_F = 0.7f;
                }
                if (pFS.Window.fg_perpendicular < 0.01f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_senkrecht");

                    // Missing g and tau fall back to the reference values returned by the lookup.
                    pResFS.fg = refValueG;
                }
                else
                    pResFS.fg = pFS.Window.fg_perpendicular;
                if (pFS.Window.ftau_D65_SNA < 0.01f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "tau_D65_SNA");

                    pResFS.ftau_D_65_SNA = refValueTau;
                }
                else
                    pResFS.ftau_D_65_SNA = pFS.Window.ftau_D65_SNA;

                // Both branches apply the same g_tot rules. They differ only in the zone condition
                // that selects them.
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // Starts from the entered g_tot, before the seasonal and missing-value rules
                    // apply.
                    pResFS.fg_tot = pFS.fg_tot;
                    // A reference building prefers its own g_tot when one is entered.
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference;

                    // With separate winter and summer shading, the summer assignment runs last, so
                    // fg_tot leaves with the summer-derived value. A missing season value falls
                    // back to the plain g_tot or, if that is also missing, to the reference g.
                    if (pFS.bDifferentShadingSystemsForWinterAndSummer == true)
                    {
                        // When the winter value is missing, the fallback uses the plain g_tot if
                        // the value already chosen is at least 0.01, and the reference g
                        // otherwise.
                        if (pFS.fg_tot_Winter < 0.01f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot_Winter");

                            if (pResFS.fg_tot < 0.01f)
                                pResFS.fg_tot = refValueG;
                            else
                                pResFS.fg_tot = pFS.fg_tot;
                        }
                        else
                            pResFS.fg_tot = pFS.fg_tot_Winter;

                        if (pFS.fg_tot_Summer < 0.01f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot_Summer");

                            if (pResFS.fg_tot < 0.01f)
                                pResFS.fg_tot = refValueG;
                            else
                                pResFS.fg_tot = pFS.fg_tot;
                        }
                        else
                            pResFS.fg_tot = pFS.fg_tot_Summer;
                    }
                    else if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        pResFS.fg_tot = refValueG;
                    }
                }
                else
                {
                    pResFS.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference;

                    if (pFS.bDifferentShadingSystemsForWinterAndSummer == true)
                    {
                        if (pFS.fg_tot_Winter < 0.01f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot_Winter");

                            if (pResFS.fg_tot < 0.01f)
                                pResFS.fg_tot = refValueG;
                            else
                                pResFS.fg_tot = pFS.fg_tot;
                        }
                        else
                            pResFS.fg_tot = pFS.fg_tot_Winter;

                        if (pFS.fg_tot_Summer < 0.01f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot_Summer");

                            if (pResFS.fg_tot < 0.01f)
                                pResFS.fg_tot = refValueG;
                            else
                                pResFS.fg_tot = pFS.fg_tot;
                        }
                        else
                            pResFS.fg_tot = pFS.fg_tot_Summer;
                    }
                    else if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        pResFS.fg_tot = refValueG;
                    }
                }

                // Shading factor priority: the window's own value, then the user profile, then
                // 0.9.
                if (pFS.fF_V > 0.0001f)
                    pResFS.fF_V = pFS.fF_V;
                else if (pZone.BoundaryCondition.UserProfile != null)
                {
                    // When the window's own F_V is at most 0.0001, the profile value or 0.9
                    // replaces the pF_v_UP value set earlier in CheckFenestrationSystem.
                    if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                        pResFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                    else
                        pResFS.fF_V = 0.9f;
                }
                else
                    pResFS.fF_V = 0.9f;

                // Effective daylight transmission is tau times the three window reduction factors.
                // For example, 0.8 × 0.7 × 0.9 × 0.85 gives about 0.43.
                pResFS.ftau_eff_D65_SNA = pResFS.ftau_D_65_SNA * pFS.Window.fk_1 * pFS.Window.fk_2 * pFS.Window.fk_3;

                // Pass-through copies actual U and g into the reference fields, but only inside
                // the solar-gain branch.
                if (pResFS.bPassThroughForReferenceBuilding)
                {
                    pResFS.fU_Ref = pResFS.fU;
                    pResFS.fg_Ref = pResFS.fg;
                }
            }
        }

        /// <summary>
        /// Uses directly entered U, g and tau. Each missing entry raises an error and is still used
        /// as entered.
        /// </summary>
        internal virtual void GetFSValues_DirectEntry(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, DIN18599DataModel.P0GeneralModel.P0FenestrationSystem pFS, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem pResFS, float pF_v_UP)
        {
            float refValue, maxValue, refValueG, refValueTau;

            // Each missing entry raises its own error, but no fallback follows. The entered
            // values, even 0, become U, g and tau.
            if (pFS.fU_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0064");
            if (pFS.fg_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0066");
            if (pFS.ftau_d_65_SNA_design < 0.0001f && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 1, "P0_DataModel_Error_0067");

            pResFS.bPassThroughForReferenceBuilding =
                theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding, pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating,
                out refValue, out refValueG, out refValueTau, out maxValue);

            pResFS.fU_Ref = refValue;
            pResFS.fU_Max = maxValue;
            pResFS.ftau_D_65_SNA_Ref = refValueTau;
            pResFS.fg_Ref = refValueG;
            // Example: fU_design 1.2 on a 2 m² window gives H_T 2.4 W/K when ff_neig is 1.
            pResFS.fU = pFS.fU_design;
            pResFS.fg = pFS.fg_design;
            pResFS.ftau_D_65_SNA = pFS.ftau_d_65_SNA_design;
            // Fixed reduction factors are applied here. 0.7 × 0.9 × 0.85 = 0.5355, so tau 0.8
            // gives about 0.43.
            pResFS.ftau_eff_D65_SNA = pResFS.ftau_D_65_SNA * 0.7f * 0.9f * 0.85f;

            if (pResFS.bHasSolarGains == true)
            {
                // F_F is fixed at 0.7 whatever was entered.
                pResFS.fF_F = 0.7f;
                if (pZone.ResultsParameterZone.IsCooled)
                {
                    // A g_tot below 0.01 falls back to the reference g here, unlike the reference
                    // path, where it falls to 0.
                    pResFS.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference;

                    if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        pResFS.fg_tot = refValueG;
                    }
                }
                else
                {
                    pResFS.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference;

                    if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        pResFS.fg_tot = refValueG;
                    }

                    // The shading factor is set only for uncooled zones. Cooled zones keep the
                    // value set in CheckFenestrationSystem.
                    if (pFS.fF_V > 0.0001f)
                        pResFS.fF_V = pFS.fF_V;
                    else if (pZone.BoundaryCondition.UserProfile != null)
                    {
                        if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                            pResFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                        else
                            pResFS.fF_V = 0.9f;
                    }
                    else
                        pResFS.fF_V = 0.9f;
                }
            }

            // Unlike the window path, pass-through is applied outside the solar-gain branch, so it
            // holds for windows without solar gains too.
            if (pResFS.bPassThroughForReferenceBuilding)
            {
                pResFS.fU_Ref = pResFS.fU;
                pResFS.fg_Ref = pResFS.fg;
            }
        }

        /// <summary>
        /// Reference values replace U, g and tau regardless of entered window data. Missing g_tot
        /// values fall to 0, not to the reference g.
        /// </summary>
        internal virtual void GetFSValues_Reference(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE, DIN18599DataModel.P0GeneralModel.P0FenestrationSystem pFS, DIN18599DataModel.P2HeatingCooling.P2ResultsParameterFenestrationSystem pResFS, float pF_v_UP, string pClimateZone = "")
        {
            float refValue, maxValue, refValueG, refValueTau;

            // The return value is the pass-through flag. Entered window data is not read for U, g
            // or tau.
            pResFS.bPassThroughForReferenceBuilding = pResFS.bPassThroughForReferenceBuilding =
                theAdditionalInterfaces.theEnEV09MethodParameters.GetRefValueForFs(pFS.enumEnEV09FenestrationSystemType, pZone.ResultsParameterZone.bIsNonResidentialZone, !pZone.ResultsParameterZone.btheta_i_h_setpointIsBelow19,
                pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo == "EnEV16", pBuilding.InputEnEV.bIsExistingBuilding, pBuilding.InputEnEV.bIsBuildingWithExtensionAccordingEnEVArticle9Chapter5 && pZone.InputForEnEV.bIsExtensionAccordingEnEVArticle9Chapter5,
                pZone.ResultsParameterZone.IsZoneHigherThan4mAndHasDecentralHallHeating,
                out refValue, out refValueG, out refValueTau, out maxValue);

            // U, g and tau equal their reference values, so the two fields of each pair match.
            pResFS.fU = pResFS.fU_Ref = refValue;
            pResFS.fU_Max = maxValue;
            pResFS.fg = pResFS.fg_Ref = refValueG;
            pResFS.ftau_D_65_SNA = pResFS.ftau_D_65_SNA_Ref = refValueTau;
            // Uses the same fixed reduction factors as the direct entry.
            pResFS.ftau_eff_D65_SNA = refValueTau * 0.7f * 0.9f * 0.85f;

            if (pResFS.bHasSolarGains == true)
            {
                // A window is optional here. Without one, F_F falls back to 0.7 with a warning.
                if (pFS.Window != null && pFS.Window.fF_F > 0.0001f)
                    pResFS.fF_F = pFS.Window.fF_F;
                else
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "f_F");

                    pResFS.fF_F = 0.7f;
                }

                // With separate shading, the summer g_tot goes to both summer results and the
                // winter g_tot to both winter results. A reference building prefers its own
                // seasonal values.
                if (pFS.bDifferentShadingSystemsForWinterAndSummer == true)
                {
                    // Example: a reference building with g_tot_Reference_Summer 0.3 uses 0.3, even
                    // when the entered summer g_tot is 0.5.
                    pResFS.fg_tot = pFS.fg_tot_Summer;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference_Summer > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference_Summer;

                    if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot_summer");

                        // A missing summer value warns and becomes 0.
                        pResFS.fg_tot = 0;
                    }

                    // Both summer results share the summer value.
                    pResFS.g_eff_summer_cooling.fg_tot = pResFS.g_eff_summer_heating.fg_tot = pResFS.fg_tot;

                    // The winter value is kept in a local and never written to fg_tot, which keeps
                    // the summer value.
                    float r_g_tot_Winter = pFS.fg_tot_Winter;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference_Winter > 0.0001f)
                        r_g_tot_Winter = pFS.fg_tot_Reference_Winter;

                    if (r_g_tot_Winter < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        r_g_tot_Winter = 0;
                    }

                    // The heating and cooling winter results both get the winter value.
                    pResFS.g_eff_winter_cooling.fg_tot = pResFS.g_eff_winter_heating.fg_tot = r_g_tot_Winter;
                }
                else
                {
                    pResFS.fg_tot = pFS.fg_tot;
                    if (pBuilding.IsReferenceBuilding && pFS.fg_tot_Reference > 0.0001f)
                        pResFS.fg_tot = pFS.fg_tot_Reference;

                    if (pResFS.fg_tot < 0.01f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pFS.strObjectID, pFS.strName, 24, "P2_Calculator_Warning_0025", "g_tot");

                        pResFS.fg_tot = 0;
                    }

                    // Without separate shading, all four seasonal results share one g_tot.
                    pResFS.g_eff_summer_cooling.fg_tot = pResFS.g_eff_summer_heating.fg_tot = 
                    pResFS.g_eff_winter_cooling.fg_tot = pResFS.g_eff_winter_heating.fg_tot = pResFS.fg_tot;
                }

                // Same F_V priority as on the window path.
                if (pFS.fF_V > 0.0001f)
                    pResFS.fF_V = pFS.fF_V;
                else if (pZone.BoundaryCondition.UserProfile != null)
                {
                    if (pZone.BoundaryCondition.UserProfile.fF_v > 0.0001f)
                        pResFS.fF_V = pZone.BoundaryCondition.UserProfile.fF_v;
                    else
                        pResFS.fF_V = 0.9f;
                }
                else
                    pResFS.fF_V = 0.9f;
            }

            // Both reference fields already equal fU and fg, so pass-through changes nothing here.
            if (pResFS.bPassThroughForReferenceBuilding)
            {
                pResFS.fU_Ref = pResFS.fU;
                pResFS.fg_Ref = pResFS.fg;
            }
        }

        /// <summary>
        /// Thermal-bridge coefficient of the zone. A flat ΔU_WB times the relevant area is used, or
        /// a directly calculated H_T_WB. Optional per-element linear bridges are added. The result
        /// is written to heating and cooling only where the zone is conditioned.
        /// </summary>
        public override void GetThermalBrigdesForHeatTransferringArea(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            // The coefficient to store. It starts at 0.
            float fH_T_WB_Calc = 0;
            // False only in the linear-coefficient mode, where H_T_WB is taken as entered.
            bool needToCalc = true;
            // A mode not listed sets nothing, so fDelta_U_WB keeps its previous value and is still
            // multiplied below.
            switch (pZone.enModeThermalBridge)
            {
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.HeatBridgesIncluded:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_010:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0.10f;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_015:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0.15f;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_005:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0.05f;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_003:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0.03f;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Delta_U_wb_Calculated:
                    // The calculated mode uses the zone's own ΔU_WB. For example, 0.04 × 500 m²
                    // gives 20 W/K.
                    pZone.ResultsParameterZone.fDelta_U_WB = pZone.fdelta_U_wb_calculated;
                    break;

                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.LinearThermalHeatCoefficients:
                    // fDelta_U_WB is not touched in this mode.
                    fH_T_WB_Calc = pZone.fHT_wb_calculated;
                    needToCalc = false;
                    break;

                // The default mode uses the same 0.10 as Delta_U_wb_010.
                case DIN18599DataModel.DIN18599Enumerations.P2Enums.ConsiderationOfThermalBridges.Use_Default:
                    pZone.ResultsParameterZone.fDelta_U_WB = 0.10f;
                    break;
            }

            // For example, ΔU_WB 0.10 W/(m²K) × 500 m² gives 50 W/K.
            if (needToCalc)
                fH_T_WB_Calc = pZone.ResultsParameterZone.fDelta_U_WB * pZone.ResultsParameterZone.fA_for_WBCalculation;

            // The per-element bridges are added in every mode, the linear-coefficient mode
            // included.
            if (pZone.bConsiderLinearThermalBridgesPerConstructionElementAdditionalToDelta_U_wb)
            {
                float ftemp = 0;
                // Walks every element of the zone, internal ones included, and adds any linear
                // bridges they carry.
                foreach (DIN18599DataModel.P0GeneralModel.P0ConstructionElement CE in pZone.ConstructionElements.Values)
                {
                    if (CE.LinearThermalBridges != null && CE.LinearThermalBridges.Count > 0)
                    {
                        foreach (DIN18599DataModel.P2HeatingCooling.P2LinearThermalBridge LTB in CE.LinearThermalBridges)
                        {
                            // Each linear bridge contributes length times psi. Non-positive
                            // products are ignored, so negative psi values never lower the total.
                            ftemp = LTB.fL * LTB.fPhi;
                            // Example: 10 m at 0.05 adds 0.5 W/K, while 4 m at -0.03 is skipped.
                            if (ftemp > 0)
                                fH_T_WB_Calc += ftemp;
                        }
                    }
                }
            }

            // A zone that is neither heated nor cooled gets no H_T_WB written.
            if (pZone.ResultsParameterZone.IsHeated)
                pZone.P2Results.H_T_h.fH_T_WB = fH_T_WB_Calc;

            if (pZone.ResultsParameterZone.IsCooled)
                pZone.P2Results.H_T_c.fH_T_WB = fH_T_WB_Calc;
        }

        /// <summary>
        /// Returns the EnEV reference and maximum U-values for an element type. The return value
        /// true means pass-through: the element keeps its own U as reference. That holds for
        /// undefined and unlisted types and for gates in residential zones, with both outputs left
        /// at 0. A maximum of 0 means no maximum is set.
        /// </summary>
        public bool GetEnEVReferenceValuesForCEandFS(DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType pCEType,
            bool pIsNonResidentialZone, bool pZonePheta_I_h_setpointIsBelow19,
            out float p_fRefValue, out float p_fMaximalValue)
        {
            // Both outputs start at 0, so a pass-through return leaves them at 0.
            p_fRefValue = 0;
            p_fMaximalValue = 0;

            switch (pCEType)
            {
                // Example: a residential external wall gives 0.28 with no maximum. A
                // non-residential one gives 0.28 and 0.35 when the flag is true, and 0.35 and 0.50
                // when it is false.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalWall_CeilingToOutsideAir:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 0.28f;
                            p_fMaximalValue = 0.35f;
                        }
                        else
                        {
                            p_fRefValue = 0.35f;
                            p_fMaximalValue = 0.50f;
                        }
                    }
                    else
                    {
                        p_fRefValue = 0.28f;
                        p_fMaximalValue = 0.0f;
                    }
                    return false;

                // Ground walls and floors, and walls to unheated rooms, use 0.35 as the reference
                // in every case. Only the maximum varies.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.WallToGround_GroundPlate_WallsAndCeilingsToUnheatedRooms:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 0.35f;
                            p_fMaximalValue = 0.35f;
                        }
                        else
                        {
                            p_fRefValue = 0.35f;
                            p_fMaximalValue = 0.50f;
                        }
                    }
                    else
                    {
                        p_fRefValue = 0.35f;
                        p_fMaximalValue = 0.0f;
                    }
                    return false;


                // Roofs get 0.20 in residential zones and when the flag is true, and 0.35
                // otherwise.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Roof_UpperCeiling_WallsToAbseite:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 0.20f;
                            p_fMaximalValue = 0.35f;
                        }
                        else
                        {
                            p_fRefValue = 0.35f;
                            p_fMaximalValue = 0.50f;
                        }
                    }
                    else
                    {
                        p_fRefValue = 0.20f;
                        p_fMaximalValue = 0.0f;
                    }
                    return false;

                // Internal doors, and doors counted as external for KfW, have no maximum in any
                // case.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 1.8f;
                            p_fMaximalValue = 0.0f;
                        }
                        else
                        {
                            p_fRefValue = 2.9f;
                            p_fMaximalValue = 0.0f;
                        }
                    }
                    else
                    {
                        p_fRefValue = 1.8f;
                        p_fMaximalValue = 0.0f;
                    }
                    return false;

                // Gates are listed only for non-residential zones. Residential gates pass through
                // with 0 values.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 1.8f;
                            p_fMaximalValue = 0.35f;
                        }
                        else
                        {
                            p_fRefValue = 2.9f;
                            p_fMaximalValue = 0.5f;
                        }
                        return false;
                    }
                    // A residential gate returns pass-through with both outputs at 0.
                    return true;


                // External doors get 1.8 or 2.9, with a maximum only in non-residential zones.
                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalDoor:
                    if (pIsNonResidentialZone)
                    {
                        if (pZonePheta_I_h_setpointIsBelow19)
                        {
                            p_fRefValue = 1.8f;
                            p_fMaximalValue = 0.35f;
                        }
                        else
                        {
                            p_fRefValue = 2.9f;
                            p_fMaximalValue = 0.5f;
                        }
                    }
                    else
                    {
                        p_fRefValue = 1.8f;
                        p_fMaximalValue = 0.0f;
                    }
                    return false;

                case DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotYetDefined:
                default:
                    return true;
            }
        }

        /// <summary>
        /// Emissivity defaults to 0.9 when the element's value is not above 0.0001.
        /// </summary>
        protected internal override float GetEpsilon(DIN18599DataModel.P0GeneralModel.P0ConstructionElement pCE)
        {
            // Example: an entered 0 gives 0.9, while an entered 0.3 stays 0.3.
            if (pCE.fepsilon > 0.0001f)
                return pCE.fepsilon;
            else
                return 0.9f;
        }
    }
}
