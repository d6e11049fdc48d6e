
namespace FenreRia.Extensions
{
    /// <summary>
    /// Accumulates, scales and clears the heating and cooling figures of a
    /// ThermalDemandCharacteristics so zone values can be combined into one building value.
    /// </summary>
    public static class ExtensionThermalDemandCharacteristics
    {

        /// <summary>
        /// Adds one zone's figures onto the target. Every field is added unscaled except
        /// LoadPerArea, which is multiplied by fFactor first, so a caller can pass an area share to
        /// build a weighted per-area load. Example: zones with 50 and 30 W/m² and shares 0.6 and
        /// 0.4 give 30 + 12 = 42 W/m². A null target is ignored; pSourceObject must not be null.
        /// </summary>
        public static void SumUpThermalDemandValues(this ThermalDemandCharacteristics pTargetObject, ThermalDemandCharacteristics pSourceObject, float fFactor)
        {

            // Only the target is checked; a null source throws at the first property access below.
            if (pTargetObject == null) return;

            // A source section that is null adds nothing, and the target section stays as it was,
            // including null if it was never created.
            if (pSourceObject.HeatingPeriod != null)
            {
                // The target section is created on first use so the additions below start from the
                // defaults of a new object.
                if (pTargetObject.HeatingPeriod == null)
                    pTargetObject.HeatingPeriod = new KeyBalanceSheetData();

                // LenghtOfPeriod, temperature and air change are summed here and only become
                // averages after CalculateAverageDemandValues scales them.
                pTargetObject.HeatingPeriod.LenghtOfPeriod += pSourceObject.HeatingPeriod.LenghtOfPeriod;
                pTargetObject.HeatingPeriod.MeanInternalTemperature += pSourceObject.HeatingPeriod.MeanInternalTemperature;
                pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.HeatingPeriod.MeanTotalAirChangeInPeriod;
            }
            if (pSourceObject.CoolingPeriod != null)
            {
                if (pTargetObject.CoolingPeriod == null)
                    pTargetObject.CoolingPeriod = new KeyBalanceSheetData();

                pTargetObject.CoolingPeriod.LenghtOfPeriod += pSourceObject.CoolingPeriod.LenghtOfPeriod;
                pTargetObject.CoolingPeriod.MeanInternalTemperature += pSourceObject.CoolingPeriod.MeanInternalTemperature;
                pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod += pSourceObject.CoolingPeriod.MeanTotalAirChangeInPeriod;
            }
            if (pSourceObject.HeatingDemandPerYear != null)
            {
                if (pTargetObject.HeatingDemandPerYear == null)
                    pTargetObject.HeatingDemandPerYear = new ThermalDemandQuantities();

                pTargetObject.HeatingDemandPerYear.Amount += pSourceObject.HeatingDemandPerYear.Amount;
                pTargetObject.HeatingDemandPerYear.TransmissionSinks += pSourceObject.HeatingDemandPerYear.TransmissionSinks;
                pTargetObject.HeatingDemandPerYear.VentilationSinks += pSourceObject.HeatingDemandPerYear.VentilationSinks;
                pTargetObject.HeatingDemandPerYear.OtherSinks += pSourceObject.HeatingDemandPerYear.OtherSinks;
                pTargetObject.HeatingDemandPerYear.SolarSources += pSourceObject.HeatingDemandPerYear.SolarSources;
                pTargetObject.HeatingDemandPerYear.InternalSources += pSourceObject.HeatingDemandPerYear.InternalSources;
                pTargetObject.HeatingDemandPerYear.OtherSources += pSourceObject.HeatingDemandPerYear.OtherSources;
                pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor += pSourceObject.HeatingDemandPerYear.ExternalUtilizationFactor;

                pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod += pSourceObject.HeatingDemandPerYear.AmountPerUsagePeriod;
                pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod += pSourceObject.HeatingDemandPerYear.AmountPerNonUsagePeriod;

                // A missing target load is created, but the source load is read without a check,
                // so a source heating demand without a ThermalLoad throws here.
                if (pTargetObject.HeatingDemandPerYear.ThermalLoad == null)
                    pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();

                pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad;
                // Only the per-area load is weighted by fFactor; the absolute load is a plain sum.
                pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
            }

            // Same rules as the heating block: null source section skipped, target section and
            // load created on demand, only LoadPerArea weighted by fFactor.
            if (pSourceObject.CoolingDemandPerYear != null)
            {
                if (pTargetObject.CoolingDemandPerYear == null)
                    pTargetObject.CoolingDemandPerYear = new ThermalDemandQuantities();

                pTargetObject.CoolingDemandPerYear.Amount += pSourceObject.CoolingDemandPerYear.Amount;
                pTargetObject.CoolingDemandPerYear.TransmissionSinks += pSourceObject.CoolingDemandPerYear.TransmissionSinks;
                pTargetObject.CoolingDemandPerYear.VentilationSinks += pSourceObject.CoolingDemandPerYear.VentilationSinks;
                pTargetObject.CoolingDemandPerYear.OtherSinks += pSourceObject.CoolingDemandPerYear.OtherSinks;
                pTargetObject.CoolingDemandPerYear.SolarSources += pSourceObject.CoolingDemandPerYear.SolarSources;
                pTargetObject.CoolingDemandPerYear.InternalSources += pSourceObject.CoolingDemandPerYear.InternalSources;
                pTargetObject.CoolingDemandPerYear.OtherSources += pSourceObject.CoolingDemandPerYear.OtherSources;
                pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor += pSourceObject.CoolingDemandPerYear.ExternalUtilizationFactor;

                pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod += pSourceObject.CoolingDemandPerYear.AmountPerUsagePeriod;
                pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod += pSourceObject.CoolingDemandPerYear.AmountPerNonUsagePeriod;
                if (pTargetObject.CoolingDemandPerYear.ThermalLoad == null)
                    pTargetObject.CoolingDemandPerYear.ThermalLoad = new ThermalLoad();

                pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad += pSourceObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad;
                pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea += pSourceObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea * fFactor;
            }
        }

        /// <summary>
        /// Turns the sums from SumUpThermalDemandValues into averages by multiplying, for example
        /// with 1 / zone count. pFactor scales every field except LoadPerArea, which takes pFactor2
        /// because it was already weighted during summing. Every section and both loads must be
        /// non-null; calling ResetThermalDemandValues before summing ensures that.
        /// </summary>
        public static void CalculateAverageDemandValues(this ThermalDemandCharacteristics pTargetObject, float pFactor, float pFactor2)
        {
            if (pTargetObject == null) return;

            // The int cast truncates: a summed length of 365 with factor 0.5 gives 182, not 182.5.
            pTargetObject.HeatingPeriod.LenghtOfPeriod = (int)(pTargetObject.HeatingPeriod.LenghtOfPeriod * pFactor);
            pTargetObject.HeatingPeriod.MeanInternalTemperature = pTargetObject.HeatingPeriod.MeanInternalTemperature * pFactor;
            pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod = pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod * pFactor;

            pTargetObject.CoolingPeriod.LenghtOfPeriod = (int)(pTargetObject.CoolingPeriod.LenghtOfPeriod * pFactor);
            pTargetObject.CoolingPeriod.MeanInternalTemperature = pTargetObject.CoolingPeriod.MeanInternalTemperature * pFactor;
            pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod = pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod * pFactor;


            pTargetObject.HeatingDemandPerYear.Amount = pTargetObject.HeatingDemandPerYear.Amount * pFactor;
            pTargetObject.HeatingDemandPerYear.TransmissionSinks = pTargetObject.HeatingDemandPerYear.TransmissionSinks * pFactor;
            pTargetObject.HeatingDemandPerYear.VentilationSinks = pTargetObject.HeatingDemandPerYear.VentilationSinks * pFactor;
            pTargetObject.HeatingDemandPerYear.OtherSinks = pTargetObject.HeatingDemandPerYear.OtherSinks * pFactor;
            pTargetObject.HeatingDemandPerYear.SolarSources = pTargetObject.HeatingDemandPerYear.SolarSources * pFactor;
            pTargetObject.HeatingDemandPerYear.InternalSources = pTargetObject.HeatingDemandPerYear.InternalSources * pFactor;
            pTargetObject.HeatingDemandPerYear.OtherSources = pTargetObject.HeatingDemandPerYear.OtherSources * pFactor;
            pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor = pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor * pFactor;

            pTargetObject.CoolingDemandPerYear.Amount = pTargetObject.CoolingDemandPerYear.Amount * pFactor;
            pTargetObject.CoolingDemandPerYear.TransmissionSinks = pTargetObject.CoolingDemandPerYear.TransmissionSinks * pFactor;
            pTargetObject.CoolingDemandPerYear.VentilationSinks = pTargetObject.CoolingDemandPerYear.VentilationSinks * pFactor;
            pTargetObject.CoolingDemandPerYear.OtherSinks = pTargetObject.CoolingDemandPerYear.OtherSinks * pFactor;
            pTargetObject.CoolingDemandPerYear.SolarSources = pTargetObject.CoolingDemandPerYear.SolarSources * pFactor;
            pTargetObject.CoolingDemandPerYear.InternalSources = pTargetObject.CoolingDemandPerYear.InternalSources * pFactor;
            pTargetObject.CoolingDemandPerYear.OtherSources = pTargetObject.CoolingDemandPerYear.OtherSources * pFactor;
            pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor = pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor * pFactor;

            pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod = pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod * pFactor;
            pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod = pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod * pFactor;

            pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod = pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod * pFactor;
            pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod = pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod * pFactor;


            pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad * pFactor;
            // pFactor2 rather than pFactor, since the per-area loads were weighted when summed and
            // must not be averaged a second time.
            pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea = pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea * pFactor2;

            pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad * pFactor;
            pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea = pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea * pFactor2;
        }

        /// <summary>
        /// Sets every figure to pResetVal and creates any missing section or load. Running it
        /// before summing lets CalculateAverageDemandValues later read all sections without null
        /// checks.
        /// </summary>
        public static void ResetThermalDemandValues(this ThermalDemandCharacteristics pTargetObject, float pResetVal = 0.0f)
        {
            if (pTargetObject == null) return;

            #region heating period
            if (pTargetObject.HeatingPeriod == null)
                pTargetObject.HeatingPeriod = new KeyBalanceSheetData();

            // The period length is an int, so a fractional pResetVal is truncated.
            pTargetObject.HeatingPeriod.LenghtOfPeriod = (int)pResetVal;
            pTargetObject.HeatingPeriod.MeanInternalTemperature = pResetVal;
            pTargetObject.HeatingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
            #endregion

            #region cooling period
            if (pTargetObject.CoolingPeriod == null)
                pTargetObject.CoolingPeriod = new KeyBalanceSheetData();

            pTargetObject.CoolingPeriod.LenghtOfPeriod = (int)pResetVal;
            pTargetObject.CoolingPeriod.MeanInternalTemperature = pResetVal;
            pTargetObject.CoolingPeriod.MeanTotalAirChangeInPeriod = pResetVal;
            #endregion

            #region heating demand
            if (pTargetObject.HeatingDemandPerYear == null)
                pTargetObject.HeatingDemandPerYear = new ThermalDemandQuantities();

            pTargetObject.HeatingDemandPerYear.Amount = pResetVal;
            pTargetObject.HeatingDemandPerYear.TransmissionSinks = pResetVal;
            pTargetObject.HeatingDemandPerYear.VentilationSinks = pResetVal;
            pTargetObject.HeatingDemandPerYear.OtherSinks = pResetVal;
            pTargetObject.HeatingDemandPerYear.SolarSources = pResetVal;
            pTargetObject.HeatingDemandPerYear.InternalSources = pResetVal;
            pTargetObject.HeatingDemandPerYear.OtherSources = pResetVal;
            pTargetObject.HeatingDemandPerYear.ExternalUtilizationFactor = pResetVal;
            #endregion

            #region cooling demand
            if (pTargetObject.CoolingDemandPerYear == null)
                pTargetObject.CoolingDemandPerYear = new ThermalDemandQuantities();

            pTargetObject.CoolingDemandPerYear.Amount = pResetVal;
            pTargetObject.CoolingDemandPerYear.TransmissionSinks = pResetVal;
            pTargetObject.CoolingDemandPerYear.VentilationSinks = pResetVal;
            pTargetObject.CoolingDemandPerYear.OtherSinks = pResetVal;
            pTargetObject.CoolingDemandPerYear.SolarSources = pResetVal;
            pTargetObject.CoolingDemandPerYear.InternalSources = pResetVal;
            pTargetObject.CoolingDemandPerYear.OtherSources = pResetVal;
            pTargetObject.CoolingDemandPerYear.ExternalUtilizationFactor = pResetVal;
            #endregion

            // The usage and non-usage amounts sit outside the regions; the two demand objects
            // already exist at this point because the regions above created them.
            pTargetObject.HeatingDemandPerYear.AmountPerUsagePeriod = pResetVal;
            pTargetObject.HeatingDemandPerYear.AmountPerNonUsagePeriod = pResetVal;

            pTargetObject.CoolingDemandPerYear.AmountPerUsagePeriod = pResetVal;
            pTargetObject.CoolingDemandPerYear.AmountPerNonUsagePeriod = pResetVal;

            #region heating load
            if (pTargetObject.HeatingDemandPerYear.ThermalLoad == null)
                pTargetObject.HeatingDemandPerYear.ThermalLoad = new ThermalLoad();

            pTargetObject.HeatingDemandPerYear.ThermalLoad.AbsoluteLoad = pResetVal;
            pTargetObject.HeatingDemandPerYear.ThermalLoad.LoadPerArea = pResetVal;
            #endregion

            #region cooling load
            if (pTargetObject.CoolingDemandPerYear.ThermalLoad == null)
                pTargetObject.CoolingDemandPerYear.ThermalLoad = new ThermalLoad();

            pTargetObject.CoolingDemandPerYear.ThermalLoad.AbsoluteLoad = pResetVal;
            pTargetObject.CoolingDemandPerYear.ThermalLoad.LoadPerArea = pResetVal;
            #endregion
        }
    }
}
