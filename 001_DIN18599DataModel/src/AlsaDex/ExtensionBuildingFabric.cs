/*
 * Sorts a building fabric's raw opaque and transparent elements into groups by code prefix, then
 * derives group and total areas, U-values and each total's share of the hull. While sorting, each
 * group's Area and UValue are running sums that start from whatever the group already holds.
 * CalculateUValue then turns a group's summed U-value into a per-element mean, and
 * CalculateTotalUValue combines several groups into an area-weighted total. The order of steps
 * matters: groups are averaged before the totals read them, and the hull area is summed before the
 * shares divide by it.
 */
#pragma warning disable

using System.Linq;

namespace AlsaDex
{
    public static class ExtensionBuildingFabric
    {
        /// <summary>
        /// Fills the groups and totals of pTargetObject in place, and pNetArea is the divisor for
        /// every AreaPerNetArea. A null target returns with nothing changed.
        /// </summary>
        public static void PopulateBuildingFabricTotals(this BuildingFabricTotals pTargetObject, float pNetArea)
        {
            if (pTargetObject == null) return;

            // Each opaque element lands in at most one group, and a prefix with no case is skipped
            // entirely. BE and WE share the ground group, and PF, RK and TA share the doors and
            // shutter boxes group.
            foreach (var item in pTargetObject.RawElements.OpaqueElements)
            {
                switch (item.Prefix)
                {
                    case enumCodePrefix.WA:
                        pTargetObject.FacadeToOutsideAir.Area += item.Area;
                        pTargetObject.FacadeToOutsideAir.UValue += item.UValue;
                        pTargetObject.FacadeToOutsideAir.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.DA:
                        pTargetObject.UpperCompletionToOutsideAir.Area += item.Area;
                        pTargetObject.UpperCompletionToOutsideAir.UValue += item.UValue;
                        pTargetObject.UpperCompletionToOutsideAir.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.BA:
                        pTargetObject.LowerCompletionToOutsideAir.Area += item.Area;
                        pTargetObject.LowerCompletionToOutsideAir.UValue += item.UValue;
                        pTargetObject.LowerCompletionToOutsideAir.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.BE:
                    case enumCodePrefix.WE:
                        pTargetObject.ElementsInContactWithGround.Area += item.Area;
                        pTargetObject.ElementsInContactWithGround.UValue += item.UValue;
                        pTargetObject.ElementsInContactWithGround.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.DU:
                        pTargetObject.UpperCompletionToUnheatedAreas.Area += item.Area;
                        pTargetObject.UpperCompletionToUnheatedAreas.UValue += item.UValue;
                        pTargetObject.UpperCompletionToUnheatedAreas.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.FU:
                    case enumCodePrefix.TU:
                    case enumCodePrefix.WU:
                        // FU, TU and WU elements are split by AreaToGround. Above 0.01 they count
                        // as lower completion to unheated areas, otherwise as upper completion.
                        // Example: AreaToGround 0.5 goes to the lower group, and 0.005 goes to the
                        // upper group.
                        if (item.AreaToGround > 0.01f)
                        {
                            pTargetObject.LowerCompletionToUnheatedAreas.Area += item.Area;
                            pTargetObject.LowerCompletionToUnheatedAreas.UValue += item.UValue;
                            pTargetObject.LowerCompletionToUnheatedAreas.ListOfElements.Add(item);
                        }
                        else
                        {
                            pTargetObject.UpperCompletionToUnheatedAreas.Area += item.Area;
                            pTargetObject.UpperCompletionToUnheatedAreas.UValue += item.UValue;
                            pTargetObject.UpperCompletionToUnheatedAreas.ListOfElements.Add(item);
                        }
                        break;
                    case enumCodePrefix.BU:
                        pTargetObject.LowerCompletionToUnheatedAreas.Area += item.Area;
                        pTargetObject.LowerCompletionToUnheatedAreas.UValue += item.UValue;
                        pTargetObject.LowerCompletionToUnheatedAreas.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.PF:
                    case enumCodePrefix.RK:
                    case enumCodePrefix.TA:
                        pTargetObject.DoorsAndShutterBoxes.Area += item.Area;
                        pTargetObject.DoorsAndShutterBoxes.UValue += item.UValue;
                        pTargetObject.DoorsAndShutterBoxes.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.BZ:
                    case enumCodePrefix.DZ:
                    case enumCodePrefix.FZ:
                    case enumCodePrefix.TZ:
                    case enumCodePrefix.WZ:
                        pTargetObject.ElementsToHeatedAreasOutside.Area += item.Area;
                        pTargetObject.ElementsToHeatedAreasOutside.UValue += item.UValue;
                        pTargetObject.ElementsToHeatedAreasOutside.ListOfElements.Add(item);
                        break;
                }
            }

            // Turns each group's summed U-value into an unweighted mean per element. This must run
            // before the totals below, because they weight the groups' UValue by area.
            CalculateUValue(pTargetObject.FacadeToOutsideAir);
            CalculateUValue(pTargetObject.UpperCompletionToOutsideAir);
            CalculateUValue(pTargetObject.UpperCompletionToUnheatedAreas);
            CalculateUValue(pTargetObject.LowerCompletionToOutsideAir);
            CalculateUValue(pTargetObject.LowerCompletionToUnheatedAreas);
            CalculateUValue(pTargetObject.ElementsInContactWithGround);
            CalculateUValue(pTargetObject.ElementsToUnheatedAreas);
            CalculateUValue(pTargetObject.ElementsToHeatedAreasOutside);
            CalculateUValue(pTargetObject.DoorsAndShutterBoxes);

            // A total's U-value is the area-weighted mean of its group averages.
            CalculateTotalUValue(pTargetObject.TotalFacadeToOutsideAir, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.FacadeToOutsideAir,  pTargetObject.DoorsAndShutterBoxes
            });

            CalculateTotalUValue(pTargetObject.TotalUpperCompletionToOutsideAir, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.UpperCompletionToOutsideAir,  pTargetObject.UpperCompletionToUnheatedAreas
            });

            CalculateTotalUValue(pTargetObject.TotalLowerCompletion, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.LowerCompletionToOutsideAir,  pTargetObject.LowerCompletionToUnheatedAreas
            });

            CalculateTotalUValue(pTargetObject.TotalToUnheatedAreas, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.ElementsToUnheatedAreas,
            });

            CalculateTotalUValue(pTargetObject.TotalToHeatedAreasOutside, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.ElementsToHeatedAreasOutside
            });

            // Transparent elements are grouped in the same way. FU and FZ are matched but added to
            // no group, and any prefix without a case is ignored as well.
            foreach (var item in pTargetObject.RawElements.TransparentElements)
            {
                switch (item.Prefix)
                {
                    case enumCodePrefix.FA:
                        pTargetObject.VerticalWindows.Area += item.Area;
                        pTargetObject.VerticalWindows.UValue += item.UValue;
                        pTargetObject.VerticalWindows.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.FD:
                        pTargetObject.RoofWindows.Area += item.Area;
                        pTargetObject.RoofWindows.UValue += item.UValue;
                        pTargetObject.RoofWindows.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.FL:
                        pTargetObject.LightDomes.Area += item.Area;
                        pTargetObject.LightDomes.UValue += item.UValue;
                        pTargetObject.LightDomes.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.TA:
                        pTargetObject.GlazedDoors.Area += item.Area;
                        pTargetObject.GlazedDoors.UValue += item.UValue;
                        pTargetObject.GlazedDoors.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.GF:
                        pTargetObject.DoubleSkinFacades.Area += item.Area;
                        pTargetObject.DoubleSkinFacades.UValue += item.UValue;
                        pTargetObject.DoubleSkinFacades.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.PF:
                        pTargetObject.MullionTransomFacade.Area += item.Area;
                        pTargetObject.MullionTransomFacade.UValue += item.UValue;
                        pTargetObject.MullionTransomFacade.ListOfElements.Add(item);
                        break;
                    case enumCodePrefix.FU:
                    case enumCodePrefix.FZ:
                        break;
                }
            }

            CalculateUValue(pTargetObject.VerticalWindows);
            CalculateUValue(pTargetObject.RoofWindows);
            CalculateUValue(pTargetObject.LightDomes);
            CalculateUValue(pTargetObject.GlazedDoors);
            CalculateUValue(pTargetObject.DoubleSkinFacades);
            CalculateUValue(pTargetObject.MullionTransomFacade);

            // Combines all six window and glazed groups into one area-weighted transparent total.
            // This total then feeds the hull area below.
            CalculateTotalUValue(pTargetObject.TotalTransparentAreas, new System.Collections.Generic.List<ElementCollectionBase>() {
                pTargetObject.VerticalWindows,
                pTargetObject.RoofWindows,
                pTargetObject.LightDomes,
                pTargetObject.GlazedDoors,
                pTargetObject.DoubleSkinFacades,
                pTargetObject.MullionTransomFacade
            });

            // TotalFacadeToOutsideAir holds the walls together with doors and shutter boxes.
            pTargetObject.TotalHullArea.Area = (pTargetObject.TotalFacadeToOutsideAir != null ? pTargetObject.TotalFacadeToOutsideAir.Area : 0f) +
                                                (pTargetObject.TotalUpperCompletionToOutsideAir != null ? pTargetObject.TotalUpperCompletionToOutsideAir.Area : 0f) +
                                                (pTargetObject.TotalLowerCompletion != null ? pTargetObject.TotalLowerCompletion.Area : 0f) +
                                                (pTargetObject.TotalToUnheatedAreas != null ? pTargetObject.TotalToUnheatedAreas.Area : 0f) +
                                                (pTargetObject.TotalToHeatedAreasOutside != null ? pTargetObject.TotalToHeatedAreasOutside.Area : 0f) +
                                                (pTargetObject.TotalTransparentAreas != null ? pTargetObject.TotalTransparentAreas.Area : 0f);

            // Runs only after TotalHullArea is summed, since every share divides by it. The hull
            // itself gets a share of 1 when its area is nonzero. Example: a hull of 500 m² and a
            // facade total of 200 m² give a share of 0.4, and with pNetArea 250 an AreaPerNetArea
            // of 0.8.
            System.Array.ForEach(new ElementCollectionBase[] { 
                pTargetObject.TotalHullArea,
                pTargetObject.TotalFacadeToOutsideAir,
                pTargetObject.TotalUpperCompletionToOutsideAir,
                pTargetObject.TotalLowerCompletion,
                pTargetObject.TotalToUnheatedAreas,
                pTargetObject.TotalToHeatedAreasOutside,
                pTargetObject.TotalTransparentAreas
            }, fmt => {
                fmt.ShareOfTotalArea = fmt.Area / pTargetObject.TotalHullArea.Area;
                fmt.AreaPerNetArea = fmt.Area / pNetArea;
            });
        }

        /// <summary>
        /// pObject must be OpaqueElements or TransparentElements, because any other type goes
        /// through the TransparentElements cast and throws InvalidCastException. Example: three
        /// walls whose U-values sum to 1.2 give 1.2 / 3 = 0.4. With no elements the UValue is left
        /// as it was.
        /// </summary>
        private static void CalculateUValue(ElementCollectionBase pObject)
        {
            var lCount = pObject is OpaqueElements ? ((OpaqueElements)pObject).ListOfElements.Count() : ((TransparentElements)pObject).ListOfElements.Count();

            if (lCount > 0)
            {
                pObject.UValue = pObject.UValue / lCount;
            }
        }

        /// <summary>
        /// Overwrites the total's Area with the sum of the group areas. Example: a facade of 100 m²
        /// at U 0.4 and doors of 10 m² at U 1.8 give 110 m² and (40 + 18) / 110 ≈ 0.527. A total
        /// area of zero yields a U-value of 0 instead of a division.
        /// </summary>
        private static void CalculateTotalUValue(ElementCollectionBase pObject, System.Collections.Generic.List<ElementCollectionBase> pElementCollectionBases)
        {
            pObject.Area = pElementCollectionBases.Sum(fmo => fmo.Area);
            // Weights each group's U-value by its area, so empty groups add nothing.
            pObject.UValue = pObject.Area > 0 ? pElementCollectionBases.Sum(fmo => fmo.UValue * fmo.Area) / pObject.Area : 0f;
        }
    }
}
