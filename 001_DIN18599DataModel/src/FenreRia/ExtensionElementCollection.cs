#pragma warning disable

using System;
using System.Linq;
using System.Runtime.InteropServices;

namespace FenreRia
{
    /// <summary>
    /// Zugriff auf Extensionmethoden.
    /// </summary>
    public static class ExtensionElementCollection
    {
        #region Indizierung

        /// <summary>
        /// Sortiert Elemente nach Namen und schreibt die Indizes neu.
        /// </summary>
        [ComVisible(true)]
        public static void OrderIndices(this ElementCollectionBase pTargetObject)
        {
            // Indices start at 1 and follow ascending Name order; the sorted list replaces the old
            // list instance.
            if (pTargetObject == null) return;

            var lIndex = 1;

            if (pTargetObject is TransparentElements)
            {
                (pTargetObject as TransparentElements).ListOfElements = (pTargetObject as TransparentElements).ListOfElements.OrderBy(fmu => fmu.Name).ToList();

                foreach (TransparentElement item in (pTargetObject as TransparentElements).ListOfElements)
                {
                    item.Index = lIndex++;
                }
            }

            // Both checks use the same counter, so a type matching both would continue its
            // numbering rather than restart at 1.
            if (pTargetObject is OpaqueElements)
            {
                (pTargetObject as OpaqueElements).ListOfElements = (pTargetObject as OpaqueElements).ListOfElements.OrderBy(fmv => fmv.Name).ToList();

                foreach (OpaqueElement item in (pTargetObject as OpaqueElements).ListOfElements)
                {
                    item.Index = lIndex++;
                }
            }
        }

        /// <summary>
        /// Addiert Fläche und U-Wert auf.
        /// </summary>
        public static float AddUpAndReturnTotalArea(this ElementCollectionBase pTargetObject)
        {
            // Resets and recomputes the totals, giving an area-weighted mean U-value: 10 m² at 1.0
            // plus 30 m² at 0.2 gives 1.6/40... i.e. (10 + 6) / 40 = 0.4.
            if (pTargetObject == null) return 0;

            float lTotalArea = 0f;

            if (pTargetObject is TransparentElements)
            {
                pTargetObject.Area = 0f;
                pTargetObject.UValue = 0f;

                foreach (ElementBase item in (pTargetObject as TransparentElements).ListOfElements)
                {
                    pTargetObject.Area += item.Area;
                    pTargetObject.UValue += (item.Area * item.UValue);
                }
                // With no area the U-value is set to 0 so it never divides by zero.
                if (pTargetObject.Area > 0f)
                {
                    pTargetObject.UValue = pTargetObject.UValue / pTargetObject.Area;
                }
                else
                {
                    pTargetObject.UValue = 0f;
                }

                lTotalArea = (float)pTargetObject.Area;
            }

            if (pTargetObject is OpaqueElements)
            {
                pTargetObject.Area = 0f;
                pTargetObject.UValue = 0f;

                foreach (ElementBase item in (pTargetObject as OpaqueElements).ListOfElements)
                {
                    pTargetObject.Area += item.Area;
                    pTargetObject.UValue += (item.Area * item.UValue);
                }
                if (pTargetObject.Area > 0f)
                {
                    pTargetObject.UValue = pTargetObject.UValue / pTargetObject.Area;
                }
                else
                {
                    pTargetObject.UValue = 0f;
                }

                lTotalArea = (float)pTargetObject.Area;
            }

            // Returns 0 for a null target or a type that is neither transparent nor opaque.
            return lTotalArea;
        }

        /// <summary>
        /// Ermittelt den Flächenanteile.
        /// </summary>
        public static void GetShareOfTotalArea(this ElementCollectionBase pTargetObject, float pTotalArea, float pNetArea)
        {
            if (pTargetObject != null)
            {
                // Denominators of 0.1 or less give a share of 0 instead of dividing by a near-zero
                // value.
                if (pTotalArea > 0.1f)
                {
                    pTargetObject.ShareOfTotalArea = pTargetObject.Area / pTotalArea;
                }
                else
                {
                    pTargetObject.ShareOfTotalArea = 0;
                }
                if (pNetArea > 0.1f)
                {
                    pTargetObject.AreaPerNetArea = pTargetObject.Area / pNetArea;
                }
                else
                {
                    pTargetObject.AreaPerNetArea = 0;
                }
            }
        }
        #endregion
    }
}
