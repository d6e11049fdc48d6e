namespace FenreRia
{
    /// <summary>
    /// Totals, shares and mean U-values over the envelope element groups of a BuildingFabricTotals.
    /// </summary>
    public static class ExtensionBuildingFabricTotals
    {
        /// <summary>
        /// Orders the indices of each element group. The three basement and base-plate groups are
        /// not included here.
        /// </summary>
        public static void OrderIndices(this BuildingFabricTotals pTargetObject)
        {
            if (pTargetObject == null)
			{ return; }
            ExtensionElementCollection.OrderIndices(pTargetObject.FacadeToOutsideAir);
            ExtensionElementCollection.OrderIndices(pTargetObject.UpperCompletionToOutsideAir);
            ExtensionElementCollection.OrderIndices(pTargetObject.LowerCompletionToOutsideAir);
            ExtensionElementCollection.OrderIndices(pTargetObject.ElementsInContactWithGround);
            ExtensionElementCollection.OrderIndices(pTargetObject.UpperCompletionToUnheatedAreas);
            ExtensionElementCollection.OrderIndices(pTargetObject.LowerCompletionToUnheatedAreas);
            ExtensionElementCollection.OrderIndices(pTargetObject.ElementsToUnheatedAreas);
            ExtensionElementCollection.OrderIndices(pTargetObject.DoorsAndShutterBoxes);
            ExtensionElementCollection.OrderIndices(pTargetObject.VerticalWindows);
            ExtensionElementCollection.OrderIndices(pTargetObject.RoofWindows);
            ExtensionElementCollection.OrderIndices(pTargetObject.LightDomes);
            ExtensionElementCollection.OrderIndices(pTargetObject.GlazedDoors);
            ExtensionElementCollection.OrderIndices(pTargetObject.DoubleSkinFacades);
            ExtensionElementCollection.OrderIndices(pTargetObject.MullionTransomFacade);
            ExtensionElementCollection.OrderIndices(pTargetObject.ElementsToHeatedAreasOutside);
        }
        /// <summary>
        /// Sums the areas of all groups, writes each group's share of that sum and its area per net
        /// area, and builds the combined Total groups. Returns the summed envelope area, or 0 when
        /// the target is null.
        /// </summary>
        public static float AddUpAndGetShares(this BuildingFabricTotals pTargetObject, float pNetArea)
        {
            float lTotal = 0;
            if (pTargetObject == null)
            { return lTotal; }
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.FacadeToOutsideAir);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.UpperCompletionToOutsideAir);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.LowerCompletionToOutsideAir);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.ElementsInContactWithGround);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.UpperCompletionToUnheatedAreas);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.LowerCompletionToUnheatedAreas);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.ElementsToUnheatedAreas);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.DoorsAndShutterBoxes);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.VerticalWindows);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.RoofWindows);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.LightDomes);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.GlazedDoors);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.DoubleSkinFacades);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.MullionTransomFacade);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.ElementsToHeatedAreasOutside);
            // The base plate and basement ground groups count towards lTotal, yet they also appear
            // in the combined Total groups below. This means lTotal can exceed the sum of those
            // groups.
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.BasePlateWithoutBasement);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.ElementsTouchingGroundOfUnheatedBasement);
            lTotal += ExtensionElementCollection.AddUpAndReturnTotalArea(pTargetObject.ElementsTouchingGroundOfHeatedBasement);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.FacadeToOutsideAir, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.UpperCompletionToOutsideAir, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.LowerCompletionToOutsideAir, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.ElementsInContactWithGround, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.UpperCompletionToUnheatedAreas, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.LowerCompletionToUnheatedAreas, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.ElementsToUnheatedAreas, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.DoorsAndShutterBoxes, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.VerticalWindows, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.RoofWindows, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.LightDomes, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.GlazedDoors, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.DoubleSkinFacades, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.MullionTransomFacade, lTotal, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.ElementsToHeatedAreasOutside, lTotal, pNetArea);
            // A total of 0 is passed for these three groups, so their share of the total area is
            // not computed; only their area per net area is.
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.BasePlateWithoutBasement, 0, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.ElementsTouchingGroundOfUnheatedBasement, 0, pNetArea);
            ExtensionElementCollection.GetShareOfTotalArea(pTargetObject.ElementsTouchingGroundOfHeatedBasement, 0, pNetArea);

            if (pTargetObject.TotalFacadeToOutsideAir == null)
            {   pTargetObject.TotalFacadeToOutsideAir = new ElementCollectionBase();}
            // Each combined group stores the sum of U times A in UValue first.
            // GetSharesAndMeanUValue then divides that by Area. Example: 100 m² at 0.3 plus 2 m²
            // at 1.8 gives 33.6 / 102 ≈ 0.33. Calling GetSharesAndMeanUValue twice would divide
            // twice.
            pTargetObject.TotalFacadeToOutsideAir.Area = (pTargetObject.FacadeToOutsideAir != null ? pTargetObject.FacadeToOutsideAir.Area : 0) + (pTargetObject.DoorsAndShutterBoxes != null ? pTargetObject.DoorsAndShutterBoxes.Area : 0);
            pTargetObject.TotalFacadeToOutsideAir.UValue = (pTargetObject.FacadeToOutsideAir != null?pTargetObject.FacadeToOutsideAir.UValue * pTargetObject.FacadeToOutsideAir.Area:0) 
                                                         + (pTargetObject.DoorsAndShutterBoxes != null?pTargetObject.DoorsAndShutterBoxes.UValue * pTargetObject.DoorsAndShutterBoxes.Area:0);
            GetSharesAndMeanUValue(pTargetObject.TotalFacadeToOutsideAir, lTotal, pNetArea);

            if (pTargetObject.TotalUpperCompletionToOutsideAir == null)
            {   pTargetObject.TotalUpperCompletionToOutsideAir = new ElementCollectionBase();}
            // UpperCompletionToUnheatedAreas is folded into the total named "ToOutsideAir".
            pTargetObject.TotalUpperCompletionToOutsideAir.Area = (pTargetObject.UpperCompletionToOutsideAir != null ? pTargetObject.UpperCompletionToOutsideAir.Area : 0) + (pTargetObject.UpperCompletionToUnheatedAreas != null ? pTargetObject.UpperCompletionToUnheatedAreas.Area : 0);
            pTargetObject.TotalUpperCompletionToOutsideAir.UValue = (pTargetObject.UpperCompletionToOutsideAir != null ? pTargetObject.UpperCompletionToOutsideAir.UValue * pTargetObject.UpperCompletionToOutsideAir.Area : 0)
                                                                  + (pTargetObject.UpperCompletionToUnheatedAreas != null ? pTargetObject.UpperCompletionToUnheatedAreas.UValue * pTargetObject.UpperCompletionToUnheatedAreas.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalUpperCompletionToOutsideAir, lTotal, pNetArea);

            if (pTargetObject.TotalLowerCompletion == null)
            {   pTargetObject.TotalLowerCompletion = new ElementCollectionBase();}
            pTargetObject.TotalLowerCompletion.Area = (pTargetObject.ElementsInContactWithGround != null ? pTargetObject.ElementsInContactWithGround.Area : 0)
                                                    + (pTargetObject.LowerCompletionToOutsideAir != null ? pTargetObject.LowerCompletionToOutsideAir.Area : 0) 
                                                    + (pTargetObject.LowerCompletionToUnheatedAreas != null ? pTargetObject.LowerCompletionToUnheatedAreas.Area : 0);
            pTargetObject.TotalLowerCompletion.UValue = (pTargetObject.ElementsInContactWithGround != null ? pTargetObject.ElementsInContactWithGround.UValue * pTargetObject.ElementsInContactWithGround.Area : 0)
                                                      + (pTargetObject.LowerCompletionToOutsideAir != null ? pTargetObject.LowerCompletionToOutsideAir.UValue * pTargetObject.LowerCompletionToOutsideAir.Area : 0) 
                                                      + (pTargetObject.LowerCompletionToUnheatedAreas != null ? pTargetObject.LowerCompletionToUnheatedAreas.UValue * pTargetObject.LowerCompletionToUnheatedAreas.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalLowerCompletion, lTotal, pNetArea);

            if (pTargetObject.TotalToUnheatedAreas == null)
            {   pTargetObject.TotalToUnheatedAreas = new ElementCollectionBase(); }
            pTargetObject.TotalToUnheatedAreas.Area = (pTargetObject.ElementsToUnheatedAreas != null ? pTargetObject.ElementsToUnheatedAreas.Area : 0);
            pTargetObject.TotalToUnheatedAreas.UValue = (pTargetObject.ElementsToUnheatedAreas != null ? pTargetObject.ElementsToUnheatedAreas.UValue * pTargetObject.ElementsToUnheatedAreas.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalToUnheatedAreas, lTotal, pNetArea);

            if (pTargetObject.TotalToHeatedAreasOutside == null)
            {   pTargetObject.TotalToHeatedAreasOutside = new ElementCollectionBase();}
            pTargetObject.TotalToHeatedAreasOutside.Area = (pTargetObject.ElementsToHeatedAreasOutside != null ? pTargetObject.ElementsToHeatedAreasOutside.Area : 0);
            pTargetObject.TotalToHeatedAreasOutside.UValue = (pTargetObject.ElementsToHeatedAreasOutside != null ? pTargetObject.ElementsToHeatedAreasOutside.UValue * pTargetObject.ElementsToHeatedAreasOutside.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalToHeatedAreasOutside, lTotal, pNetArea);

            if (pTargetObject.TotalTransparentAreas == null)
            { pTargetObject.TotalTransparentAreas = new ElementCollectionBase(); }
            // MullionTransomFacade is not included among the transparent areas.
            pTargetObject.TotalTransparentAreas.Area = (pTargetObject.VerticalWindows != null ? pTargetObject.VerticalWindows.Area : 0)
                                                     + (pTargetObject.RoofWindows != null ? pTargetObject.RoofWindows.Area : 0) 
                                                     + (pTargetObject.LightDomes != null ? pTargetObject.LightDomes.Area : 0) 
                                                     + (pTargetObject.DoubleSkinFacades != null ? pTargetObject.DoubleSkinFacades.Area : 0)
                                                     + (pTargetObject.GlazedDoors != null ? pTargetObject.GlazedDoors.Area : 0);
            pTargetObject.TotalTransparentAreas.UValue = (pTargetObject.VerticalWindows != null ? pTargetObject.VerticalWindows.UValue * pTargetObject.VerticalWindows.Area : 0)
                                                       + (pTargetObject.RoofWindows != null ? pTargetObject.RoofWindows.UValue * pTargetObject.RoofWindows.Area : 0)
                                                       + (pTargetObject.LightDomes != null ? pTargetObject.LightDomes.UValue * pTargetObject.LightDomes.Area : 0)
                                                       + (pTargetObject.DoubleSkinFacades != null ? pTargetObject.DoubleSkinFacades.UValue * pTargetObject.DoubleSkinFacades.Area : 0)
                                                       + (pTargetObject.GlazedDoors != null ? pTargetObject.GlazedDoors.UValue * pTargetObject.GlazedDoors.Area : 0);
            GetSharesAndMeanUValue(pTargetObject.TotalTransparentAreas, lTotal, pNetArea);
            
            return lTotal;
        }
        /// <summary>
        /// Turns the sum of U times A held in UValue into an area-weighted mean, and sets the two
        /// share ratios. Any value at or below 0.1 m² is treated as zero so as to avoid dividing by
        /// a near-zero area. A null collection throws.
        /// </summary>
        public static void GetSharesAndMeanUValue(ElementCollectionBase pCollection, float pTotal, float pNetArea)
        {
            if (pCollection.Area > 0.1f)
            {
                pCollection.UValue /= pCollection.Area;
            }
            else
            {
                pCollection.UValue = 0;
            }
            if (pTotal > 0.1f)
            {
                pCollection.ShareOfTotalArea = pCollection.Area / pTotal;
            }
            else
            {
                pCollection.ShareOfTotalArea = 0;
            }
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
