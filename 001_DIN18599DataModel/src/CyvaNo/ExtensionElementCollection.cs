/*
 * Provides extension methods that maintain an ElementCollection of envelope elements. The first
 * sorts the collection and numbers it. The second totals the areas and forms an area-weighted
 * U-value. The third expresses the total area as shares of two reference areas.
 * GetShareOfTotalArea reads the Area that AddUpAndReturnTotalArea writes, so that method must run
 * first.
 */
using System;
using System.Xml.Serialization;
using System.Linq;

namespace CyvaNo {
    public static class ExtensionElementCollection
    {
        [System.Runtime.InteropServices.ComVisible(true)]
        public static void OrderAndSetIndices(this ElementCollection pTargetObject, enumCodePrefix pPrefix)
        {
            if (pTargetObject != null)
            {
                pTargetObject.Prefix = pPrefix;
                // Sorting by Name before numbering makes each element's index depend only on its
                // name order, not on insertion order.
                pTargetObject.ListOfElements = pTargetObject.ListOfElements.OrderBy(eyr => eyr.Name).ToList();

                // Numbering starts at 1 on every call, so the indices are rewritten from scratch.
                int lIndex = 1;

                foreach (EnvelopeElement lCurrentElement in pTargetObject.ListOfElements)
                {
                    lCurrentElement.Prefix = pPrefix;
                    lCurrentElement.Index = lIndex++;
                }
            }
        }

        public static float AddUpAndReturnTotalArea(this ElementCollection pTargetObject)
        {
            float lResult = 0.0f;

            if (pTargetObject != null)
            {
                pTargetObject.Area = 0.0f;
                pTargetObject.UValue = 0.0f;               

                foreach (EnvelopeElement lCurrentElement in pTargetObject.ListOfElements)
                {
                    pTargetObject.Area += lCurrentElement.Area;
                    // The U-value is first summed as area times U and then divided by the total
                    // area; for example, 10 m² at 0.2 plus 30 m² at 0.4 gives 40 m² and (2 + 12) /
                    // 40 = 0.35.
                    pTargetObject.UValue += (lCurrentElement.Area * lCurrentElement.UValue);
                }

                // An empty list or zero total area yields a U-value of 0 instead of a division by
                // zero.
                if (pTargetObject.Area > 0)
                    pTargetObject.UValue /= (pTargetObject.Area);
                else
                    pTargetObject.UValue = 0;

                lResult = (float)pTargetObject.Area;
            }

            return lResult;
        }

        public static void GetShareOfTotalArea(this ElementCollection pTargetObject, float pTotalArea, float pNetArea)
        {
            if (pTargetObject != null)
            {
                // Reference areas of 0.1 or less give a share of 0 rather than a huge or undefined
                // ratio.
                if (pTotalArea > 0.1f)
                    pTargetObject.ShareOfTotalArea = (float)pTargetObject.Area / pTotalArea;
                else
                    pTargetObject.ShareOfTotalArea = 0.0f;

                if (pNetArea > 0.1f)
                    pTargetObject.AreaPerNetArea = (float)pTargetObject.Area / pNetArea;
                else
                    pTargetObject.AreaPerNetArea = 0.0f;
            }
        }
    }
}
