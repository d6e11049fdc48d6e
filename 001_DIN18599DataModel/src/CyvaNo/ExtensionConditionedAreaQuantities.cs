/*
 * Provides two extension methods for ConditionedAreaQuantities. Summarize adds two quantity
 * objects field by field into a target and treats a null source as all zeros. GetShares turns
 * absolute quantities into values per unit of net area. Both methods return silently when the
 * target is null; GetShares reads pAbsolute without a null check.
 */
using System.Xml.Serialization;

namespace CyvaNo {
    public static class ExtensionConditionedAreaQuantities
    {
        [System.Runtime.InteropServices.ComVisible(true)]
        public static void Summarize(this ConditionedAreaQuantities pTargetObject, ConditionedAreaQuantities pObject1, ConditionedAreaQuantities pObject2)
        {
            if (pTargetObject == null)
                return;

            // Any sum at or below 0.01, including a negative one, is stored as zero; for example,
            // a Heating of 0.004 plus 0.005 gives 0.009, which becomes 0.
            float lLowerThreshold = 0.01f;

            pTargetObject.Heating = ((pObject1 != null) ? pObject1.Heating : 0.0f) + ((pObject2 != null) ? pObject2.Heating : 0.0f);
            pTargetObject.Heating = (pTargetObject.Heating > lLowerThreshold) ? pTargetObject.Heating : 0.0f;
            pTargetObject.Cooling = ((pObject1 != null) ? pObject1.Cooling : 0.0f) + ((pObject2 != null) ? pObject2.Cooling : 0.0f);
            pTargetObject.Cooling = (pTargetObject.Cooling > lLowerThreshold) ? pTargetObject.Cooling : 0.0f;
            pTargetObject.DHW = ((pObject1 != null) ? pObject1.DHW : 0.0f) + ((pObject2 != null) ? pObject2.DHW : 0.0f);
            pTargetObject.DHW = (pTargetObject.DHW > lLowerThreshold) ? pTargetObject.DHW : 0.0f;
            pTargetObject.Lighting = ((pObject1 != null) ? pObject1.Lighting : 0.0f) + ((pObject2 != null) ? pObject2.Lighting : 0.0f);
            pTargetObject.Lighting = (pTargetObject.Lighting > lLowerThreshold) ? pTargetObject.Lighting : 0.0f;
            pTargetObject.MechanicalVentilation = ((pObject1 != null) ? pObject1.MechanicalVentilation : 0.0f) + ((pObject2 != null) ? pObject2.MechanicalVentilation : 0.0f);
            pTargetObject.MechanicalVentilation = (pTargetObject.MechanicalVentilation > lLowerThreshold) ? pTargetObject.MechanicalVentilation : 0.0f;
            pTargetObject.NetArea = ((pObject1 != null) ? pObject1.NetArea : 0.0f) + ((pObject2 != null) ? pObject2.NetArea : 0.0f);
            pTargetObject.NetArea = (pTargetObject.NetArea > lLowerThreshold) ? pTargetObject.NetArea : 0.0f;

            // IsThermalConditioned can only be switched on here, never off, so the target keeps an
            // earlier true even when neither source is conditioned.
            if (pObject1 != null && pObject1.IsThermalConditioned)
                pTargetObject.IsThermalConditioned = true;
            if (pObject2 != null && pObject2.IsThermalConditioned)
                pTargetObject.IsThermalConditioned = true;
        }

        public static void GetShares(this ConditionedAreaQuantities pTargetObject, ConditionedAreaQuantities pAbsolute)
        {
            if (pTargetObject == null)
                return;

            float lFactor = 0.0f;

            // When NetArea is 0.01 or less, the factor stays 0 and every quantity becomes zero
            // instead of being divided by a tiny or zero area.
            if (pAbsolute.NetArea > 0.01f)
                lFactor = (float)(1.0f / pAbsolute.NetArea);

            // Example: with NetArea 200 and Heating 150, the factor is 0.005 and Heating becomes
            // 0.75.
            pTargetObject.Heating = pAbsolute.Heating * lFactor;
            pTargetObject.Cooling = pAbsolute.Cooling * lFactor;
            pTargetObject.DHW = pAbsolute.DHW * lFactor;
            pTargetObject.IsThermalConditioned = pAbsolute.IsThermalConditioned;
            pTargetObject.Lighting = pAbsolute.Lighting * lFactor;
            pTargetObject.MechanicalVentilation = pAbsolute.MechanicalVentilation * lFactor;
            // NetArea divided by itself becomes 1 for any area above the threshold, and 0
            // otherwise.
            pTargetObject.NetArea = pAbsolute.NetArea * lFactor;
        }
    }
}
