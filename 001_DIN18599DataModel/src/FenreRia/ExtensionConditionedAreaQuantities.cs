#pragma warning disable

using System.Runtime.InteropServices;

namespace FenreRia
{
    /// <summary>
    /// Combines two conditioned-area quantity sets, or turns one into per-area shares.
    /// </summary>
    public static class ExtensionConditionedAreaQuantities
    {
        [ComVisible(true)]
        public static void Summarize(this ConditionedAreaQuantities pTargetObject, ConditionedAreaQuantities pObject1, ConditionedAreaQuantities pObject2)
        {
            // A null input is treated as all zeros, so one null gives a copy of the other.
            if (pTargetObject == null) return;

            // Sums of 0.01 or less are set to 0 so rounding residue reads as zero.
            const float lTolerated = 0.01f;

            // Summen ermitteln
            pTargetObject.Heating = (pObject1 != null ? pObject1.Heating : 0) + (pObject2 != null ? pObject2.Heating : 0);
            // The cutoff also turns any negative sum into 0.
            pTargetObject.Heating = pTargetObject.Heating > lTolerated ? pTargetObject.Heating : 0;
            pTargetObject.Cooling = (pObject1 != null ? pObject1.Cooling : 0) + (pObject2 != null ? pObject2.Cooling : 0);
            pTargetObject.Cooling = pTargetObject.Cooling > lTolerated ? pTargetObject.Cooling : 0;
            pTargetObject.DHW = (pObject1 != null ? pObject1.DHW : 0) + (pObject2 != null ? pObject2.DHW : 0);
            pTargetObject.DHW = pTargetObject.DHW > lTolerated ? pTargetObject.DHW : 0;
            pTargetObject.Lighting = (pObject1 != null ? pObject1.Lighting : 0) + (pObject2 != null ? pObject2.Lighting : 0);
            pTargetObject.Lighting = pTargetObject.Lighting > lTolerated ? pTargetObject.Lighting : 0;
            pTargetObject.MechanicalVentilation = (pObject1 != null ? pObject1.MechanicalVentilation : 0) + (pObject2 != null ? pObject2.MechanicalVentilation : 0);
            pTargetObject.MechanicalVentilation = pTargetObject.MechanicalVentilation > lTolerated ? pTargetObject.MechanicalVentilation : 0;
            pTargetObject.Area = (pObject1 != null ? pObject1.Area : 0) + (pObject2 != null ? pObject2.Area : 0);
            pTargetObject.Area = pTargetObject.Area > lTolerated ? pTargetObject.Area : 0;

            // Sonstiges
            // ist die Zone konditioniert?
            if (pObject1 != null && pObject1.IsThermalConditioned) pTargetObject.IsThermalConditioned = true;
            // The flag is only ever set to true here, never cleared, so a true value already on
            // the target persists.
            if (pObject2 != null && pObject2.IsThermalConditioned) pTargetObject.IsThermalConditioned = true;
        }

        /// <summary>
        /// Erstellung der Anteile.
        /// </summary>
        public static void GetShares(this ConditionedAreaQuantities pTargetObject, ConditionedAreaQuantities pAbsolute)
        {
            // pAbsolute is not null-checked and throws if null.
            if (pTargetObject == null) return;

            float lScaling = 0f;
            // For areas of 0.01 or less the factor stays 0 and every share becomes 0 instead of
            // dividing by a near-zero area.
            if (pAbsolute.Area > 0.01f) lScaling = (float)(1f / pAbsolute.Area);

            pTargetObject.Heating = pAbsolute.Heating * lScaling;
            pTargetObject.Cooling = pAbsolute.Cooling * lScaling;
            pTargetObject.DHW = pAbsolute.DHW * lScaling;
            pTargetObject.IsThermalConditioned = pAbsolute.IsThermalConditioned;
            pTargetObject.Lighting = pAbsolute.Lighting * lScaling;
            pTargetObject.MechanicalVentilation = pAbsolute.MechanicalVentilation * lScaling;
            // Gives 1 for any usable area, e.g. 250 × (1/250).
            pTargetObject.Area = pAbsolute.Area * lScaling;
        }
    }
}
