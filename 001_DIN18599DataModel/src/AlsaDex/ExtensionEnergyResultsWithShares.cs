/*
 * Accumulates energy results per service (heating, cooling, hot water, humidification,
 * ventilation, lighting) into EnergyResultsWithShares objects. Values are either added from Q_del
 * or other result objects with a factor, or produced by scaling and copying existing results. The
 * IfUseZones variants differ in which services they touch and in whether Total is added to or
 * recomputed from the service fields. AddValueIfUseZones also keeps a list of per-energy-source
 * subtotals keyed by objectID and fills one entry and the caller's object together. Every method
 * changes its first argument in place, and the adding methods sum onto whatever the target already
 * holds.
 */
using System.Collections.Generic;

namespace AlsaDex
{
    public static class ExtensionEnergyResultsWithShares
    {
        /// <summary>
        /// Adds five services and Total from another result, each multiplied by pFactor;
        /// Ventilation and the AC-only fields are left unchanged. Total is added as given rather
        /// than recomputed. Only the target is null-checked; pEnergyToAdd is dereferenced directly.
        /// </summary>
        internal static void AddEnergyMultipliedByAreaIfUseZones(this EnergyResultsWithShares pSourceObject, EnergyResultsWithShares pEnergyToAdd, float pFactor = 1.0f)
        {
            if (pSourceObject == null)
            {   return; }
            
            // Example: a pFactor of 0.5 and a HeatingTotal of 40 in pEnergyToAdd add 20 to this
            // object's HeatingTotal.
            pSourceObject.HeatingTotal   += pEnergyToAdd.HeatingTotal   * pFactor;
            pSourceObject.CoolingTotal   += pEnergyToAdd.CoolingTotal   * pFactor;
            pSourceObject.DHW            += pEnergyToAdd.DHW            * pFactor;
            pSourceObject.Humidification += pEnergyToAdd.Humidification * pFactor;
            pSourceObject.Lighting       += pEnergyToAdd.Lighting       * pFactor;
            pSourceObject.Total          += pEnergyToAdd.Total          * pFactor;
        }

        /// <summary>
        /// Adds the non-auxiliary part of five services from pEnergyData, with Steam going into
        /// Humidification; Ventilation is not added.
        /// </summary>
        internal static void AddValueWithoutAuxIfUseZones(this EnergyResultsWithShares pSourceObject, Q_del pEnergyData, float pFactor = 1.0f)
        {
            if (pSourceObject == null)
            { return; }

            pSourceObject.HeatingTotal   += pEnergyData.EnergyByServiceWithoutAux.Heating * pFactor;
            pSourceObject.CoolingTotal   += pEnergyData.EnergyByServiceWithoutAux.Cooling * pFactor;
            pSourceObject.DHW            += pEnergyData.EnergyByServiceWithoutAux.DHW * pFactor;
            pSourceObject.Humidification += pEnergyData.EnergyByServiceWithoutAux.Steam * pFactor;
            pSourceObject.Lighting       += pEnergyData.EnergyByServiceWithoutAux.Lighting * pFactor;
            // Total is overwritten with the sum of the five accumulated service fields rather than
            // incremented, so any earlier Total is replaced and Ventilation is not included. For
            // example, Heating 10, DHW 5, Lighting 3 and the rest 0 give a Total of 18.
            pSourceObject.Total           = pSourceObject.HeatingTotal + pSourceObject.CoolingTotal + pSourceObject.DHW + pSourceObject.Humidification + pSourceObject.Lighting;
        }

        /// <summary>
        /// Adds only auxiliary energy, covering ventilation but not lighting.
        /// </summary>
        internal static void AddValueOnlyAuxIfUseZones(this EnergyResultsWithShares pSourceObject, Q_del pEnergyData, float pFactor = 1.0f)
        {
            if (pSourceObject == null)
            { return; }

            pSourceObject.HeatingTotal   += pEnergyData.AuxiliaryEnergyForService.Heating * pFactor;
            pSourceObject.CoolingTotal   += pEnergyData.AuxiliaryEnergyForService.Cooling * pFactor;
            pSourceObject.DHW            += pEnergyData.AuxiliaryEnergyForService.DHW * pFactor;
            pSourceObject.Humidification += pEnergyData.AuxiliaryEnergyForService.Steam * pFactor;
            pSourceObject.Ventilation    += pEnergyData.AuxiliaryEnergyForService.Ventilation * pFactor;
            // Total is again recomputed from the target's accumulated fields; here it sums five
            // fields, including Ventilation and leaving out Lighting.
            pSourceObject.Total           = pSourceObject.HeatingTotal + pSourceObject.CoolingTotal + pSourceObject.DHW + pSourceObject.Humidification + pSourceObject.Ventilation;
        }


        /// <summary>
        /// Adds non-auxiliary plus auxiliary energy for all six services, summing each pair before
        /// scaling by pFactor.
        /// </summary>
        internal static void AddValueIncludingAuxIfUseZones(this EnergyResultsWithShares pSourceObject, Q_del pEnergyData, float pFactor = 1.0f)
        {
            if (pSourceObject == null)
            { return; }

            pSourceObject.HeatingTotal   += (pEnergyData.EnergyByServiceWithoutAux.Heating + pEnergyData.AuxiliaryEnergyForService.Heating) * pFactor;
            pSourceObject.CoolingTotal   += (pEnergyData.EnergyByServiceWithoutAux.Cooling + pEnergyData.AuxiliaryEnergyForService.Cooling) * pFactor;
            pSourceObject.DHW            += (pEnergyData.EnergyByServiceWithoutAux.DHW + pEnergyData.AuxiliaryEnergyForService.DHW) * pFactor;
            pSourceObject.Humidification += (pEnergyData.EnergyByServiceWithoutAux.Steam + pEnergyData.AuxiliaryEnergyForService.Steam) * pFactor;
            pSourceObject.Ventilation    += (pEnergyData.EnergyByServiceWithoutAux.Ventilation + pEnergyData.AuxiliaryEnergyForService.Ventilation) * pFactor;
            pSourceObject.Lighting       += (pEnergyData.EnergyByServiceWithoutAux.Lighting + pEnergyData.AuxiliaryEnergyForService.Lighting) * pFactor;
            // Total becomes the sum of all six accumulated service fields.
            pSourceObject.Total           = pSourceObject.HeatingTotal + pSourceObject.CoolingTotal + pSourceObject.DHW + pSourceObject.Humidification + pSourceObject.Ventilation + pSourceObject.Lighting;
        }
        /// <summary>
        /// Adds one energy source's Q_del to both this object and that source's entry in
        /// pRelevantList, and returns that entry. If no entry matches, a new one is appended, so
        /// the caller's list grows. pSourceObject, pRelevantList, pEnergyObject and pEnergyData are
        /// all dereferenced without null checks. pAdd_AuxiliaryEnergy decides whether the auxiliary
        /// part is included for every service and for Total.
        /// </summary>
        internal static EnergyResultsWithShares AddValueIfUseZones(this EnergyResultsWithShares pSourceObject, List<EnergyResultsWithShares> pRelevantList, EnergySource pEnergyObject, Q_del pEnergyData, bool pAdd_AuxiliaryEnergy = false)
        {
            EnergyResultsWithShares lLocalTarget = null;
            // The loop has no break, so if several entries share the objectID, the last one is
            // used.
            foreach (EnergyResultsWithShares lChek in pRelevantList)
            {
                // The lookup compares against pEnergyObject.objectID, which is what a new entry
                // stores as its referenceID, so a later call finds that entry again.
                if (lChek.referenceID == pEnergyObject.objectID)
                {
                    lLocalTarget = lChek;
                }
            }
            if (lLocalTarget == null)
            {
                // A new entry takes its name and three factors from the energy source once; later
                // calls for the same source do not refresh them.
                lLocalTarget = new EnergyResultsWithShares();
                lLocalTarget.referenceID = pEnergyObject.objectID;
                lLocalTarget.Name = pEnergyObject.Name;
                lLocalTarget.PrimaryEnergyFactor = pEnergyObject.ConversionFactor;
                lLocalTarget.HsHi = pEnergyObject.HsHiFactor;
                lLocalTarget.CO2Factor = pEnergyObject.CO2Factor;
                pRelevantList.Add(lLocalTarget);
            }

            // The target's factors are overwritten on every call, so after several sources it
            // carries the last source's factors.
            pSourceObject.PrimaryEnergyFactor = pEnergyObject.ConversionFactor;
            pSourceObject.HsHi = pEnergyObject.HsHiFactor;
            pSourceObject.CO2Factor = pEnergyObject.CO2Factor;

            // Each service is added identically to the list entry and to the target, keeping the
            // two in step.
            lLocalTarget.HeatingTotal += pEnergyData.EnergyByServiceWithoutAux.Heating + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Heating : 0);
            pSourceObject.HeatingTotal += pEnergyData.EnergyByServiceWithoutAux.Heating + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Heating : 0);

            lLocalTarget.CoolingTotal += pEnergyData.EnergyByServiceWithoutAux.Cooling + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Cooling : 0);
            pSourceObject.CoolingTotal += pEnergyData.EnergyByServiceWithoutAux.Cooling + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Cooling : 0);

            lLocalTarget.DHW += pEnergyData.EnergyByServiceWithoutAux.DHW + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.DHW : 0);
            pSourceObject.DHW += pEnergyData.EnergyByServiceWithoutAux.DHW + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.DHW : 0);

            lLocalTarget.Humidification += pEnergyData.EnergyByServiceWithoutAux.Steam + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Steam : 0);
            pSourceObject.Humidification += pEnergyData.EnergyByServiceWithoutAux.Steam + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Steam : 0);
            
            lLocalTarget.Ventilation += pEnergyData.EnergyByServiceWithoutAux.Ventilation + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Ventilation : 0);
            pSourceObject.Ventilation += pEnergyData.EnergyByServiceWithoutAux.Ventilation + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Ventilation : 0);

            lLocalTarget.Lighting += pEnergyData.EnergyByServiceWithoutAux.Lighting + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Lighting : 0);
            pSourceObject.Lighting += pEnergyData.EnergyByServiceWithoutAux.Lighting + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergyForService.Lighting : 0);

            // Total is taken from AnnualValue (plus AuxiliaryEnergy when requested), not from the
            // sum of the service fields above.
            lLocalTarget.Total += pEnergyData.AnnualValue + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergy : 0);
            pSourceObject.Total += pEnergyData.AnnualValue + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergy : 0);

            return lLocalTarget;
        }

        /// <summary>
        /// Copies the source's three factors onto the target and adds only to Total, scaled by
        /// pFactor, then returns the same target object. For example, AnnualValue 100 and
        /// AuxiliaryEnergy 5, with auxiliary energy on and a pFactor of 0.5, add 52.5.
        /// </summary>
        internal static EnergyResultsWithShares Add(this EnergyResultsWithShares pSourceObject, List<EnergyResultsWithShares> pRelevantList, EnergySource pEnergyObject, EnergyQuantityCommon pEnergyData, float pFactor = 1.0f, bool pAdd_AuxiliaryEnergy = false)
        {
            pSourceObject.PrimaryEnergyFactor = pEnergyObject.ConversionFactor;
            pSourceObject.HsHi = pEnergyObject.HsHiFactor;
            pSourceObject.CO2Factor = pEnergyObject.CO2Factor;
            pSourceObject.Total += (pEnergyData.AnnualValue + (pAdd_AuxiliaryEnergy ? pEnergyData.AuxiliaryEnergy : 0)) * pFactor;
            return pSourceObject;
        }
        /// <summary>
        /// Adds all nine energy fields of pEnergyToAdd multiplied by pAreaFactor. It also
        /// overwrites PrimaryEnergyFactor and CO2Factor with pEnergyToAdd's values, but not HsHi.
        /// For example, a Total of 50 with a pAreaFactor of 0.4 adds 20.
        /// </summary>
        public static void AddEnergyMultipliedByArea(this EnergyResultsWithShares pSourceObject, EnergyResultsWithShares pEnergyToAdd, float pAreaFactor)
        {
            if (pSourceObject == null)
            { return; }
            
            pSourceObject.PrimaryEnergyFactor = pEnergyToAdd.PrimaryEnergyFactor;
            pSourceObject.CO2Factor = pEnergyToAdd.CO2Factor;
            
            pSourceObject.Total          += pEnergyToAdd.Total        *pAreaFactor;
            
            pSourceObject.HeatingTotal   += pEnergyToAdd.HeatingTotal        * pAreaFactor;
            pSourceObject.HeatingOnlyAC  += pEnergyToAdd.HeatingOnlyAC       * pAreaFactor;
            
            pSourceObject.CoolingTotal   += pEnergyToAdd.CoolingTotal        * pAreaFactor;
            pSourceObject.CoolingOnlyAC  += pEnergyToAdd.CoolingOnlyAC       * pAreaFactor;

            pSourceObject.DHW            += pEnergyToAdd.DHW            * pAreaFactor;
            pSourceObject.Lighting       += pEnergyToAdd.Lighting       * pAreaFactor;
            pSourceObject.Humidification += pEnergyToAdd.Humidification * pAreaFactor;
            pSourceObject.Ventilation    += pEnergyToAdd.Ventilation    * pAreaFactor;
        }
        /// <summary>
        /// Scales the nine energy fields in place and leaves the factor fields unchanged; a factor
        /// of 0 clears the energy values.
        /// </summary>
        public static void MultiplyWithFactor(this EnergyResultsWithShares pSourceObject, float pFactor)
        {
            if (pSourceObject == null)
            { return; }

            pSourceObject.Total          = pSourceObject.Total          * pFactor;

            pSourceObject.HeatingTotal   = pSourceObject.HeatingTotal   * pFactor;
            pSourceObject.HeatingOnlyAC  = pSourceObject.HeatingOnlyAC  * pFactor;

            pSourceObject.CoolingTotal   = pSourceObject.CoolingTotal   * pFactor;
            pSourceObject.CoolingOnlyAC  = pSourceObject.CoolingOnlyAC  * pFactor;

            pSourceObject.DHW            = pSourceObject.DHW            * pFactor;
            pSourceObject.Lighting       = pSourceObject.Lighting       * pFactor;
            pSourceObject.Humidification = pSourceObject.Humidification * pFactor;
            pSourceObject.Ventilation    = pSourceObject.Ventilation    * pFactor;
            
        }
        /// <summary>
        /// Overwrites rather than adds: the nine energy fields become pAbsoluteValues times
        /// pFactor, and PrimaryEnergyFactor and CO2Factor are copied. For example, a Total of 2000
        /// with a pFactor of 1/400 gives 5.
        /// </summary>
        public static void FillResultsFromAbsoluteValuesAndFactor(this EnergyResultsWithShares pSourceObject, EnergyResultsWithShares pAbsoluteValues, float pFactor)
        {
            if (pSourceObject == null)
            { return; }
            pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;
            pSourceObject.Total          = pAbsoluteValues.Total          * pFactor;

            pSourceObject.HeatingTotal   = pAbsoluteValues.HeatingTotal   * pFactor;
            pSourceObject.HeatingOnlyAC  = pAbsoluteValues.HeatingOnlyAC  * pFactor;

            pSourceObject.CoolingTotal   = pAbsoluteValues.CoolingTotal   * pFactor;
            pSourceObject.CoolingOnlyAC  = pAbsoluteValues.CoolingOnlyAC  * pFactor;

            pSourceObject.DHW            = pAbsoluteValues.DHW            * pFactor;
            pSourceObject.Lighting       = pAbsoluteValues.Lighting       * pFactor;
            pSourceObject.Humidification = pAbsoluteValues.Humidification * pFactor;
            pSourceObject.Ventilation    = pAbsoluteValues.Ventilation    * pFactor;
        }
        /// <summary>
        /// Performs the same assignments as FillResultsFromAbsoluteValuesAndFactor; any area
        /// weighting comes only from the pFactor the caller passes.
        /// </summary>
        public static void FillResultsFromAbsoluteValuesAndFactorAreaWeighted(this EnergyResultsWithShares pSourceObject, EnergyResultsWithShares pAbsoluteValues, float pFactor)
        {
            if (pSourceObject == null)
            { return; }
            pSourceObject.PrimaryEnergyFactor = pAbsoluteValues.PrimaryEnergyFactor;
            pSourceObject.CO2Factor = pAbsoluteValues.CO2Factor;
            pSourceObject.Total          = pAbsoluteValues.Total          * pFactor;

            pSourceObject.HeatingTotal   = pAbsoluteValues.HeatingTotal      * pFactor;
            pSourceObject.HeatingOnlyAC  = pAbsoluteValues.HeatingOnlyAC     * pFactor;

            pSourceObject.CoolingTotal   = pAbsoluteValues.CoolingTotal      * pFactor;
            pSourceObject.CoolingOnlyAC  = pAbsoluteValues.CoolingOnlyAC     * pFactor;

            pSourceObject.DHW            = pAbsoluteValues.DHW               * pFactor;
            pSourceObject.Lighting       = pAbsoluteValues.Lighting          * pFactor;
            pSourceObject.Humidification = pAbsoluteValues.Humidification    * pFactor;
            pSourceObject.Ventilation    = pAbsoluteValues.Ventilation       * pFactor;
        }
    }
}
