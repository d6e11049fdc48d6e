/*
 * Prepares the envelope element lists of a LisOfElementsAndTotals: one method orders each list and
 * numbers its entries under a code prefix, the other adds up areas and derives shares and mean
 * U-values. AddUpAndGetShares first sums the areas of eighteen collections into Total, then asks
 * the fifteen non-slab collections for their share of that Total, and finally builds six summary
 * collections from the sub-collections' Area and UValue. Each summary's UValue is first loaded
 * with a sum of U times area and only becomes a mean once GetSharesAndMeanUValue divides it by the
 * summed area, so those two steps must stay paired and in that order.
 */
namespace CyvaNo
{
    public static class ExtensionLisOfElementsAndTotals
    {
        /// <summary>
        /// Passes each of the fifteen non-slab collections its prefix; the three slab collections
        /// are not ordered or numbered here.
        /// </summary>
        public static void OrderAndSetIndices(this LisOfElementsAndTotals pTargetObject)
        {
            // A null target returns at once with nothing ordered.
            if (pTargetObject == null) { return; }
            pTargetObject.WA_FacadeToOutsideAir.OrderAndSetIndices(enumCodePrefix.WA);
            pTargetObject.DA_UpperCompletionToOutsideAir.OrderAndSetIndices(enumCodePrefix.DA);
            pTargetObject.BA_LowerCompletionToOutsideAir.OrderAndSetIndices(enumCodePrefix.BA);

            pTargetObject.BE_WE_ToGround.OrderAndSetIndices(enumCodePrefix.BE);
            pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.OrderAndSetIndices(enumCodePrefix.DU);
            // Both BU collections, the lower completion and the other elements toward unheated
            // areas, are numbered under the same BU prefix.
            pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.OrderAndSetIndices(enumCodePrefix.BU);
            pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.OrderAndSetIndices(enumCodePrefix.BU);

            // Doors and shutter boxes get the TA prefix, the same one the glazed doors use below.
            pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.OrderAndSetIndices(enumCodePrefix.TA);
            pTargetObject.FA_VerticalWindows.OrderAndSetIndices(enumCodePrefix.FA);
            pTargetObject.FD_RoofWindows.OrderAndSetIndices(enumCodePrefix.FD);
            pTargetObject.FL_LightDomes.OrderAndSetIndices(enumCodePrefix.FL);
            pTargetObject.TA_GlazedDoors.OrderAndSetIndices(enumCodePrefix.TA);
            pTargetObject.GF_DoubleSkinFacades.OrderAndSetIndices(enumCodePrefix.GF);
            pTargetObject.PF_MullionTransomFacade.OrderAndSetIndices(enumCodePrefix.PF);
            pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.OrderAndSetIndices(enumCodePrefix.DZ);
        }

        /// <summary>
        /// Add up the are totals and get the shares of each element collection
        /// </summary>
        public static float AddUpAndGetShares(this LisOfElementsAndTotals pTargetObject, float pNetArea)
        {
            // Total starts at zero, so a null target yields 0 and no shares or summary collections
            // are touched.
            float Total = 0;
            if (pTargetObject == null) { return Total; }
            // Each AddUpAndReturnTotalArea call adds its collection's area to the running Total.
            Total += pTargetObject.WA_FacadeToOutsideAir.AddUpAndReturnTotalArea();
            Total += pTargetObject.DA_UpperCompletionToOutsideAir.AddUpAndReturnTotalArea();
            Total += pTargetObject.BA_LowerCompletionToOutsideAir.AddUpAndReturnTotalArea();

            Total += pTargetObject.BE_WE_ToGround.AddUpAndReturnTotalArea();
            Total += pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.AddUpAndReturnTotalArea();
            Total += pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.AddUpAndReturnTotalArea();
            Total += pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.AddUpAndReturnTotalArea();

            Total += pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.AddUpAndReturnTotalArea();
            Total += pTargetObject.FA_VerticalWindows.AddUpAndReturnTotalArea();
            Total += pTargetObject.FD_RoofWindows.AddUpAndReturnTotalArea();
            Total += pTargetObject.FL_LightDomes.AddUpAndReturnTotalArea();
            Total += pTargetObject.TA_GlazedDoors.AddUpAndReturnTotalArea();
            Total += pTargetObject.GF_DoubleSkinFacades.AddUpAndReturnTotalArea();
            Total += pTargetObject.PF_MullionTransomFacade.AddUpAndReturnTotalArea();
            Total += pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.AddUpAndReturnTotalArea();

            // Slab areas add to Total, so every share below is taken against an area that includes
            // the slabs.
            Total += pTargetObject.SlabToGround.AddUpAndReturnTotalArea();
            Total += pTargetObject.SlabToUnheatedBasement.AddUpAndReturnTotalArea();
            Total += pTargetObject.SlabToHeatedBasement.AddUpAndReturnTotalArea();

            // Add up the shares 
            pTargetObject.WA_FacadeToOutsideAir.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.DA_UpperCompletionToOutsideAir.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.BA_LowerCompletionToOutsideAir.GetShareOfTotalArea(Total, pNetArea);

            pTargetObject.BE_WE_ToGround.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.GetShareOfTotalArea(Total, pNetArea);

            pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.FA_VerticalWindows.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.FD_RoofWindows.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.FL_LightDomes.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.TA_GlazedDoors.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.GF_DoubleSkinFacades.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.PF_MullionTransomFacade.GetShareOfTotalArea(Total, pNetArea);
            pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.GetShareOfTotalArea(Total, pNetArea);

            // The slab collections get 0 instead of Total as their reference area, while pNetArea
            // is passed through unchanged.
            pTargetObject.SlabToGround.GetShareOfTotalArea(0, pNetArea);
            pTargetObject.SlabToUnheatedBasement.GetShareOfTotalArea(0, pNetArea);
            pTargetObject.SlabToHeatedBasement.GetShareOfTotalArea(0, pNetArea);

            // Additional summary


            // To outside air facades
            if (pTargetObject.TotalFacadeToOutsideAir == null) { pTargetObject.TotalFacadeToOutsideAir = new BaseElementCollection(); }
            // The facade total is the wall area plus doors and shutter boxes; a null
            // sub-collection counts as 0.
            pTargetObject.TotalFacadeToOutsideAir.Area =
                (pTargetObject.WA_FacadeToOutsideAir != null ? pTargetObject.WA_FacadeToOutsideAir.Area : 0) +
                (pTargetObject.RK_TA_PF_DoorsAndShutterBoxes != null ? pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.Area : 0);

            // Holds the sum of U times area, not yet a mean: e.g. wall 100 m² at 0.3 plus doors 10
            // m² at 1.5 gives 30 + 15 = 45 here.
            pTargetObject.TotalFacadeToOutsideAir.UValue =
                (pTargetObject.WA_FacadeToOutsideAir != null ? pTargetObject.WA_FacadeToOutsideAir.UValue * pTargetObject.WA_FacadeToOutsideAir.Area : 0) +
                (pTargetObject.RK_TA_PF_DoorsAndShutterBoxes != null ? pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.UValue * pTargetObject.RK_TA_PF_DoorsAndShutterBoxes.Area : 0);


            // Turns the 45 into an area-weighted mean, 45 / 110 ≈ 0.41, and sets both shares;
            // running it twice on the same collection would divide by the area again.
            GetSharesAndMeanUValue(pTargetObject.TotalFacadeToOutsideAir, Total, pNetArea);

            // Upper roof
            if (pTargetObject.TotalUpperCompletionToOutsideAir == null) { pTargetObject.TotalUpperCompletionToOutsideAir = new BaseElementCollection(); }
            // This total, though named for outside air, also takes in the upper completion toward
            // unheated areas.
            pTargetObject.TotalUpperCompletionToOutsideAir.Area =
              (pTargetObject.DA_UpperCompletionToOutsideAir != null ? pTargetObject.DA_UpperCompletionToOutsideAir.Area : 0) +
              (pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas != null ? pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.Area : 0);

            pTargetObject.TotalUpperCompletionToOutsideAir.UValue =
              (pTargetObject.DA_UpperCompletionToOutsideAir != null ? pTargetObject.DA_UpperCompletionToOutsideAir.UValue * pTargetObject.DA_UpperCompletionToOutsideAir.Area : 0) +
              (pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas != null ? pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.UValue * pTargetObject.DU_FU_TU_WU_UpperCompletionToUnheatedAreas.Area : 0);


            GetSharesAndMeanUValue(pTargetObject.TotalUpperCompletionToOutsideAir, Total, pNetArea);

            // Above ground slabs
            if (pTargetObject.TotalLowerCompletion == null) { pTargetObject.TotalLowerCompletion = new BaseElementCollection(); }
            // Sums the lower completions to ground, to outside air and toward unheated areas, with
            // the same U-times-area pattern for UValue.
            pTargetObject.TotalLowerCompletion.Area =
            (pTargetObject.BE_WE_ToGround != null ? pTargetObject.BE_WE_ToGround.Area : 0) +
            (pTargetObject.BA_LowerCompletionToOutsideAir != null ? pTargetObject.BA_LowerCompletionToOutsideAir.Area : 0) +
            (pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas != null ? pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.Area : 0);

            pTargetObject.TotalLowerCompletion.UValue =
              (pTargetObject.BE_WE_ToGround != null ? pTargetObject.BE_WE_ToGround.UValue * pTargetObject.BE_WE_ToGround.Area : 0) +
              (pTargetObject.BA_LowerCompletionToOutsideAir != null ? pTargetObject.BA_LowerCompletionToOutsideAir.UValue * pTargetObject.BA_LowerCompletionToOutsideAir.Area : 0) +
              (pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas != null ? pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.UValue * pTargetObject.BU_FU_TU_WU_LowerCompletionToUnheatedAreas.Area : 0);

            GetSharesAndMeanUValue(pTargetObject.TotalLowerCompletion, Total, pNetArea);
            // To unheated areas
            if (pTargetObject.TotalToUnheatedAreas == null) { pTargetObject.TotalToUnheatedAreas = new BaseElementCollection(); }
            // Only the single BU collection for unheated areas feeds this total, so its mean U
            // equals that collection's own UValue whenever its area exceeds 0.1.
            pTargetObject.TotalToUnheatedAreas.Area = (pTargetObject.BU_FU_TU_WU_ToUnheatedAreas != null ? pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.Area : 0);
            pTargetObject.TotalToUnheatedAreas.UValue = (pTargetObject.BU_FU_TU_WU_ToUnheatedAreas != null ? pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.UValue * pTargetObject.BU_FU_TU_WU_ToUnheatedAreas.Area : 0);

            GetSharesAndMeanUValue(pTargetObject.TotalToUnheatedAreas, Total, pNetArea);

            // To heated areas outside
            if (pTargetObject.TotalToHeatedAreasOutside == null) { pTargetObject.TotalToHeatedAreasOutside = new BaseElementCollection(); }
            // Same single-source pattern for elements bordering heated areas outside.
            pTargetObject.TotalToHeatedAreasOutside.Area = (pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside != null ? pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.Area : 0);
            pTargetObject.TotalToHeatedAreasOutside.UValue = (pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside != null ? pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.UValue * pTargetObject.DZ_BZ_FZ_TZ_WZ_ToHeatedAreasOutside.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalToHeatedAreasOutside, Total, pNetArea);

            // Transparant areas
            if (pTargetObject.TotalTransparentAreas == null) { pTargetObject.TotalTransparentAreas = new BaseElementCollection(); }
            // Covers vertical windows, roof windows, light domes, double-skin facades and glazed
            // doors; mullion-transom facades and doors or shutter boxes are not part of this sum.
            pTargetObject.TotalTransparentAreas.Area =
              ((pTargetObject.FA_VerticalWindows != null ? pTargetObject.FA_VerticalWindows.Area : 0) +
              (pTargetObject.FD_RoofWindows != null ? pTargetObject.FD_RoofWindows.Area : 0) +
              (pTargetObject.FL_LightDomes != null ? pTargetObject.FL_LightDomes.Area : 0) +
              (pTargetObject.GF_DoubleSkinFacades != null ? pTargetObject.GF_DoubleSkinFacades.Area : 0) +
              (pTargetObject.TA_GlazedDoors != null ? pTargetObject.TA_GlazedDoors.Area : 0));

            pTargetObject.TotalTransparentAreas.UValue =
              ((pTargetObject.FA_VerticalWindows != null ? pTargetObject.FA_VerticalWindows.UValue * pTargetObject.FA_VerticalWindows.Area : 0) +
              (pTargetObject.FD_RoofWindows != null ? pTargetObject.FD_RoofWindows.UValue * pTargetObject.FD_RoofWindows.Area : 0) +
              (pTargetObject.FL_LightDomes != null ? pTargetObject.FL_LightDomes.UValue * pTargetObject.FL_LightDomes.Area : 0) +
              (pTargetObject.GF_DoubleSkinFacades != null ? pTargetObject.GF_DoubleSkinFacades.UValue * pTargetObject.GF_DoubleSkinFacades.Area : 0) +
              (pTargetObject.TA_GlazedDoors != null ? pTargetObject.TA_GlazedDoors.UValue * pTargetObject.TA_GlazedDoors.Area : 0));

            GetSharesAndMeanUValue(pTargetObject.TotalTransparentAreas, Total, pNetArea);

            // The returned Total includes the slab areas, although none of the six summary
            // collections does.
            return Total;
        }


        /// <summary>
        /// Expects a non-null collection whose UValue holds a sum of U times area; it overwrites
        /// UValue with the mean and fills ShareOfTotalArea and AreaPerNetArea.
        /// </summary>
        public static void GetSharesAndMeanUValue(BaseElementCollection pCollection, float pTotal, float pNetArea)
        {
            // 0.1 is the floor for every divisor in this method; at or below it the result is set
            // to 0 instead of dividing by a near-zero value.
            if (pCollection.Area > 0.1f)
            {
                pCollection.UValue = pCollection.UValue / pCollection.Area;
            }
            else
            {
                pCollection.UValue = 0;
            }
            // Share of the grand total, e.g. 110 m² of 500 m² gives 0.22.
            if (pTotal > 0.1f)
            {
                pCollection.ShareOfTotalArea = pCollection.Area / pTotal;
            }
            else
            {
                pCollection.ShareOfTotalArea = 0;
            }
            // Area relative to the net area passed in, e.g. 110 m² over 200 m² gives 0.55.
            if (pNetArea > 0.1f)
            {
                pCollection.AreaPerNetArea = pCollection.Area / pNetArea;
            }
            else
            {
                pCollection.AreaPerNetArea = 0;
            }

        }
    }
}
