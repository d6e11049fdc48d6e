/*
 * Sorts the raw building-fabric elements of a BuildingFabricTotals into its category lists,
 * choosing the list from each element's code prefix. Opaque and transparent elements are handled
 * in two separate passes over RawElements, and the same prefix can lead to different lists in each
 * pass, as with PF and TA. Elements whose prefix has no case are skipped. The target lists are not
 * cleared first, so items are added to whatever they already hold.
 */
namespace FenreRia
{
    /// <summary>
    /// Static class so the method can be called as an extension on any BuildingFabricTotals
    /// instance.
    /// </summary>
    public static class ExtensionBuildingFabric
    {

        #region public methods for class BuildingFabricTotals

        /// <summary>
        /// Method for assigning uniquely all elements of the default polulated list .
        /// </summary>
        public static void PopulateBuildingFabricTotals(this BuildingFabricTotals pTargetObject)
        {
            // A null target is ignored without error. A non-null target is assumed to have
            // RawElements, both raw collections and every category list already created; otherwise
            // the first access throws NullReferenceException.
            if (pTargetObject == null)
            {
                return;
            }
            //-------------------------------------------------------------------------
            // Assign OpaqueElements

            foreach (OpaqueElement item in pTargetObject.RawElements.OpaqueElements)
            {
                // The switch has no default, so an opaque element with any prefix not listed here,
                // including FA or FD, ends up in no list.
                switch (item.Prefix)
                {
                    // 	FacadeToOutsideAir                                                        WA
                    case enumCodePrefix.WA:
                        pTargetObject.FacadeToOutsideAir.ListOfElements.Add(item);
                    break;
                    // 	UpperCompletionToOutsideAir                                               DA
                    case enumCodePrefix.DA:
                        pTargetObject.UpperCompletionToOutsideAir.ListOfElements.Add(item);
                    break;
                    // 	LowerCompletionToOutsideAir                                               BA
                    case enumCodePrefix.BA:
                        pTargetObject.LowerCompletionToOutsideAir.ListOfElements.Add(item);
                    break;
                    // 	ElementsInContactWithGround                                               BE,WE
                    case enumCodePrefix.BE:
                    case enumCodePrefix.WE:
                        pTargetObject.ElementsInContactWithGround.ListOfElements.Add(item);
                    break;
                    // 	UpperCompletionToUnheatedAreas                                            DU
                    case enumCodePrefix.DU:
                        pTargetObject.UpperCompletionToUnheatedAreas.ListOfElements.Add(item);
                    break;
                    // 	LowerCompletionToUnheatedAreas                                            BU
                    // 		Note: The condition: UpperCompletionToUnheatedAreas</BU></TFU,FU, WU>
                    //			FU / TU: Probably floors /
                    //			WU: Probably walls  
                    case enumCodePrefix.FU:
                    case enumCodePrefix.TU:
                    case enumCodePrefix.WU:
                        // Ground contact decides the list for FU, TU and WU: AreaToGround 0.5 goes
                        // to LowerCompletionToUnheatedAreas, while 0.01 or 0 goes to
                        // UpperCompletionToUnheatedAreas because the test is strictly greater than
                        // 0.01.
                        if (item.AreaToGround > 0.01f)
                        {
                            pTargetObject.LowerCompletionToUnheatedAreas.ListOfElements.Add(item);
                        }
                        else
                        {
                            pTargetObject.UpperCompletionToUnheatedAreas.ListOfElements.Add(item);
                        }
                        break;
                     // BU always goes to the lower list, with no area check.
                     case enumCodePrefix.BU:
                        pTargetObject.LowerCompletionToUnheatedAreas.ListOfElements.Add(item);
                        break;
                    // 	DoorsAndShutterBoxes                                                      PF,RK,TA
                     case enumCodePrefix.PF:
                     case enumCodePrefix.RK:
                     case enumCodePrefix.TA:
                        // An opaque PF or TA element counts as a door or shutter box here, while a
                        // transparent one with the same prefix is sorted into MullionTransomFacade
                        // or GlazedDoors in the second pass.
                        pTargetObject.DoorsAndShutterBoxes.ListOfElements.Add(item);
                        break;
                    // 	ElementsToHeatedAreasOutside                                              BZ,DZ,FZ,TZ,WZ
                     case enumCodePrefix.BZ:
                     case enumCodePrefix.DZ:
                     case enumCodePrefix.FZ:
                     case enumCodePrefix.TZ:
                     case enumCodePrefix.WZ:
                        pTargetObject.ElementsToHeatedAreasOutside.ListOfElements.Add(item);
                        break;
                }
            }
            //-------------------------------------------------------------------------
            // Assign TransparentElements
            foreach (TransparentElement item in pTargetObject.RawElements.TransparentElements)
            {
                // Each transparent element lands in at most one list; prefixes without a case,
                // such as WA, are skipped just like FU and FZ.
                switch (item.Prefix)
                {

                    // VerticalWindows	FA,FO,...
                    case enumCodePrefix.FA:
                        pTargetObject.VerticalWindows.ListOfElements.Add(item);
                        break;
                    // RoofWindows 	FD,...
                    case enumCodePrefix.FD:
                        pTargetObject.RoofWindows.ListOfElements.Add(item);
                        break;
                    // LightDomes	FL,...
                    case enumCodePrefix.FL:
                        pTargetObject.LightDomes.ListOfElements.Add(item);
                        break;
                    // GlazedDoors	TA,...
                    case enumCodePrefix.TA:
                        pTargetObject.GlazedDoors.ListOfElements.Add(item);
                        break;
                    // DoubleSkinFacades 	GF,...
                    case enumCodePrefix.GF:
                        pTargetObject.DoubleSkinFacades.ListOfElements.Add(item);
                        break;
                    // MullionTransomFacade  	PF,...
                    case enumCodePrefix.PF:
                        pTargetObject.MullionTransomFacade.ListOfElements.Add(item);
                        break;
                    // 	FU	Assembly unheated -> no assign.
                    case enumCodePrefix.FU:
                        // The explicit FU and FZ cases do nothing and behave the same as an
                        // unlisted prefix, keeping such elements out of every transparent list.
                        break;
                    // 	FZ	Assembly heated -> no assign.
                    case enumCodePrefix.FZ:
                        break;
                }
            }
        }
        #endregion public methods for class BuildingFabricTotals
    }
}
