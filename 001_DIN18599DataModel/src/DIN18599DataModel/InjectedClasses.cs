using System.Collections.Generic;
using AlsaDex;

namespace DIN18599DataModel.InjectedClasses
{
    /// <summary>
    /// Helpers for the LCA data mapping (DalveDex) that work on the raw building fabric elements.
    /// </summary>
    public static class idgOverlaps
    {
        /// <summary>
        /// Adds to pTarget (the building fabric of a zone) every opaque and transparent element of
        /// pSource (the raw elements of the building) that pTarget does not hold yet. An element
        /// counts as held when one with the same code (prefix and index) is there.
        /// </summary>
        public static void RawBuildingFabrics_Aggregate(RawElements pTarget, RawElements pSource)
        {
            if (pTarget == null || pSource == null)
                return;

            foreach (OpaqueElement element in pSource.OpaqueElements)
            {
                if (!ContainsCode(pTarget.OpaqueElements, element))
                    pTarget.OpaqueElements.Add(element);
            }
            foreach (TransparentElement element in pSource.TransparentElements)
            {
                if (!ContainsCode(pTarget.TransparentElements, element))
                    pTarget.TransparentElements.Add(element);
            }
        }

        private static bool ContainsCode<T>(List<T> pElements, ElementBase pElement) where T : ElementBase
        {
            foreach (T each in pElements)
            {
                if (each.Prefix == pElement.Prefix && each.Index == pElement.Index)
                    return true;
            }
            return false;
        }
    }
}
