/*
 * Adds per-energy-carrier energy figures into caller-owned result lists and running totals, and
 * maps building data to German display texts, code prefixes and envelope collections. The Add...
 * methods look up or create one entry per strEnergySourceID and add the same scaled amount to that
 * entry and to a total object. The ...Conversion variants do the same for an actual and a
 * reference list at once. The Update... methods fill one named result row from a summary. The
 * class keeps no state of its own: every sum lives in the objects passed in, so callers create the
 * lists and totals first, and calling a method twice for the same input counts it twice.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CyvaNo;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P2HeatingCooling;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;
using static DIN18599DataModel.DIN18599Enumerations.EnEVEnums;

namespace PelviTix
{
    /// <summary>
    /// Only static methods and no fields. Any caller may pass the same lists and totals to several
    /// of these methods in turn to build one combined result.
    /// </summary>
    internal static class Lorrevio
    {
        /// <summary>
        /// Adds one carrier's P1EnergySummary, scaled by fbFactor, to its entry in Results and to
        /// TotalResults, then returns that entry. The entry is found by strEnergySourceID, or
        /// created and appended if none matches. Every category is added, never assigned, so
        /// repeated calls for the same carrier keep growing the same entry.
        /// </summary>
        internal static EnergyResultsWithShares AddSummaryOfOneEnergyCarrierToResults(List<EnergyResultsWithShares> Results, EnergyResultsWithShares TotalResults, P1EnergySummary EnergySummary, float fbFactor)
        {
            float fValue = 0;
            EnergyResultsWithShares newEnergyResult = null;

            // The loop has no break, so if Results ever holds two entries with the same
            // ReferenceID, the last one is the entry that is used.
            foreach (EnergyResultsWithShares Er in Results)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            // No match means this carrier is seen for the first time. The new entry takes its
            // identity and factors from the summary only once; later calls for the same ID keep
            // these first values.
            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                // The display name is mapped from the source ID, and falls back to
                // strEnergySourceName when the ID is not one of the known IDs.
                newEnergyResult.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                // Appending to the caller's list is what lets the next call with the same ID find
                // and reuse this entry.
                Results.Add(newEnergyResult);
            }

            // Each value is scaled before it is added. For example, a GetTotalHeating of 1000 with
            // fbFactor 1.8 adds 1800 to both the entry and TotalResults.
            fValue = EnergySummary.GetTotalHeating() * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            TotalResults.HeatingTotal += fValue;

            // The AC share of heating is the h_ac value minus its auxiliary part. For example,
            // h_ac 300 and Aux h_ac 20 with fbFactor 1 add 280.
            fValue = (EnergySummary.Heating.h_ac.fValue - EnergySummary.Aux.Heating.h_ac.fValue) * fbFactor;
            newEnergyResult.HeatingOnlyAC += fValue;
            TotalResults.HeatingOnlyAC += fValue;

            // Same pattern as heating: the cooling total, then the c_ac part with its auxiliary
            // share removed.
            fValue = EnergySummary.GetTotalJustCooling() * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            TotalResults.CoolingTotal += fValue;

            fValue = (EnergySummary.Cooling.c_ac.fValue - EnergySummary.Aux.Cooling.c_ac.fValue) * fbFactor;
            newEnergyResult.CoolingOnlyAC += fValue;
            TotalResults.CoolingOnlyAC += fValue;

            fValue = EnergySummary.GetTotalLighting() * fbFactor;
            newEnergyResult.Lighting += fValue;
            TotalResults.Lighting += fValue;

            fValue = EnergySummary.GetTotalDHW() * fbFactor;
            newEnergyResult.DHW += fValue;
            TotalResults.DHW += fValue;

            // Humidification takes the summary's own total for humidification. This variant sets
            // no Ventilation.
            fValue = EnergySummary.GetTotalJustHumidification() * fbFactor;
            newEnergyResult.Humidification += fValue;
            TotalResults.Humidification += fValue;

            // Total uses the summary's fValue directly, not the sum of the categories above, so
            // Total does not have to equal that sum.
            fValue = EnergySummary.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            TotalResults.Total += fValue;

            // The returned object is the same instance that sits in Results, so any later change
            // to it shows up in the list.
            return newEnergyResult;
        }
        /// <summary>
        /// Overload for P1EnergySummary that adds one carrier to an actual and a reference list at
        /// the same time. Delivered energy goes in unscaled. The primary energy or CO2 value is
        /// scaled by the factor for each side, so both sides share the same delivered amount but
        /// may differ in weighted value.
        /// </summary>
        internal static void AddSummaryOfOneEnergyCarrierFinalToFinalConversion(List<EnergyResultsConversion> ResultsActual, EnergyResultsConversion TotalResultsActual, List<EnergyResultsConversion> ResultsReference, EnergyResultsConversion TotalResultsReference, P1EnergySummary EnergySummary, float fbFactorActual, float fbFactorReference)
        {
            // Array of energy carrier results
            EnergyResultsConversion newEnergyResultActual = null;
            // Looks up the actual-side entry by source ID. With no break, the last match wins.
            foreach (EnergyResultsConversion Er in ResultsActual)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultActual = Er;
                }
            }

            if (newEnergyResultActual == null)
            {
                newEnergyResultActual = new EnergyResultsConversion();

                newEnergyResultActual.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultActual.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultActual.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultActual.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultActual.CO2Factor = EnergySummary.fCO2;

                ResultsActual.Add(newEnergyResultActual);

            }
            // The reference list is searched on its own, so a carrier can exist in one list
            // without the other before this call. After the call it exists in both.
            EnergyResultsConversion newEnergyResultReference = null;

            foreach (EnergyResultsConversion Er in ResultsReference)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultReference = Er;
                }
            }

            if (newEnergyResultReference == null)
            {
                newEnergyResultReference = new EnergyResultsConversion();

                newEnergyResultReference.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultReference.Name = EnergySummary.strEnergySourceName;
                newEnergyResultReference.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultReference.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultReference.CO2Factor = EnergySummary.fCO2;

                ResultsReference.Add(newEnergyResultReference);

            }

            // The same unscaled fValue is added to all four objects, so the actual and reference
            // delivered totals stay equal as long as both are only fed through these methods.
            newEnergyResultActual.DeliveredEnergy += EnergySummary.fValue;
            TotalResultsActual.DeliveredEnergy += EnergySummary.fValue;
            newEnergyResultReference.DeliveredEnergy += EnergySummary.fValue;
            TotalResultsReference.DeliveredEnergy += EnergySummary.fValue;


            // For example, fValue 1000 with fbFactorActual 1.8 and fbFactorReference 1.1 adds 1800
            // on the actual side and 1100 on the reference side, to each entry and to each total.
            newEnergyResultActual.PrimaryEnergyOrCO2 += EnergySummary.fValue * fbFactorActual;
            TotalResultsActual.PrimaryEnergyOrCO2 += EnergySummary.fValue * fbFactorActual;
            newEnergyResultReference.PrimaryEnergyOrCO2 += EnergySummary.fValue * fbFactorReference;
            TotalResultsReference.PrimaryEnergyOrCO2 += EnergySummary.fValue * fbFactorReference;
        }


#region new results
        /// <summary>
        /// Like AddSummaryOfOneEnergyCarrier, but reads the Q_f_in block of a P1FinalEnergyValues.
        /// It also fills Ventilation, and it has no Humidification.
        /// </summary>
        internal static EnergyResultsWithShares AddSummaryOfOneEnergyCarrierInFinal(List<EnergyResultsWithShares> Results, EnergyResultsWithShares TotalResults, P1FinalEnergyValues EnergySummary, float fbFactor)
        {
            float fValue = 0;
            EnergyResultsWithShares newEnergyResult = null;

            foreach (EnergyResultsWithShares Er in Results)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResult.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Results.Add(newEnergyResult);
            }

            // Heating total is Q_f_in.Heating times fbFactor, added to both the entry and
            // TotalResults.
            fValue = EnergySummary.Q_f_in.Heating.fValue * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            TotalResults.HeatingTotal += fValue;

            // The AC share here is heating minus both Q_h_ac_f_in and the W_f_in heating part. For
            // example, 500 − 100 − 50 = 350, times fbFactor 2, adds 700.
            fValue = (EnergySummary.Q_f_in.Heating.fValue - EnergySummary.Q_f_in.Q_h_ac_f_in.fValue - EnergySummary.Q_f_in.W_f_in.Heating.fValue) * fbFactor;
            newEnergyResult.HeatingOnlyAC += fValue;
            TotalResults.HeatingOnlyAC += fValue;

            fValue = EnergySummary.Q_f_in.Cooling.fValue * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            TotalResults.CoolingTotal += fValue;

            // Cooling uses the same pattern as heating, with Q_c_ac_f_in and the W_f_in cooling
            // part taken away.
            fValue = (EnergySummary.Q_f_in.Cooling.fValue - EnergySummary.Q_f_in.Q_c_ac_f_in.fValue - EnergySummary.Q_f_in.W_f_in.Cooling.fValue) * fbFactor;
            newEnergyResult.CoolingOnlyAC += fValue;
            TotalResults.CoolingOnlyAC += fValue;

            fValue = EnergySummary.Q_f_in.Lighting.fValue * fbFactor;
            newEnergyResult.Lighting += fValue;
            TotalResults.Lighting += fValue;

            // Ventilation is taken from Q_f_in.Ventilation as a whole.
            fValue = EnergySummary.Q_f_in.Ventilation.fValue * fbFactor;
            newEnergyResult.Ventilation += fValue;
            TotalResults.Ventilation += fValue;

            fValue = EnergySummary.Q_f_in.DHW.fValue * fbFactor;
            newEnergyResult.DHW += fValue;
            TotalResults.DHW += fValue;

            // Total is Q_f_in.fValue scaled, and is not recomputed from the categories above.
            fValue = EnergySummary.Q_f_in.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            TotalResults.Total += fValue;

            return newEnergyResult;
        }
        /// <summary>
        /// Same structure as AddSummaryOfOneEnergyCarrierInFinal, but reads the Q_f block and its W
        /// part instead of Q_f_in and W_f_in. Callers choose between the two by which stage of
        /// final energy they want to total.
        /// </summary>
        internal static EnergyResultsWithShares AddSummaryOfOneEnergyCarrierInFinalAfterDistribution(List<EnergyResultsWithShares> Results, EnergyResultsWithShares TotalResults, P1FinalEnergyValues EnergySummary, float fbFactor)
        {
            float fValue = 0;
            EnergyResultsWithShares newEnergyResult = null;

            foreach (EnergyResultsWithShares Er in Results)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResult.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Results.Add(newEnergyResult);
            }

            fValue = EnergySummary.Q_f.Heating.fValue * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            TotalResults.HeatingTotal += fValue;

            // For example, Q_f heating 800, Q_h_ac 200 and W heating 100 with fbFactor 1 add 500
            // to HeatingOnlyAC.
            fValue = (EnergySummary.Q_f.Heating.fValue - EnergySummary.Q_f.Q_h_ac.fValue - EnergySummary.Q_f.W.Heating.fValue) * fbFactor;
            newEnergyResult.HeatingOnlyAC += fValue;
            TotalResults.HeatingOnlyAC += fValue;

            fValue = EnergySummary.Q_f.Cooling.fValue * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            TotalResults.CoolingTotal += fValue;

            fValue = (EnergySummary.Q_f.Cooling.fValue - EnergySummary.Q_f.Q_c_ac.fValue - EnergySummary.Q_f.W.Cooling.fValue) * fbFactor;
            newEnergyResult.CoolingOnlyAC += fValue;
            TotalResults.CoolingOnlyAC += fValue;

            fValue = EnergySummary.Q_f.Lighting.fValue * fbFactor;
            newEnergyResult.Lighting += fValue;
            TotalResults.Lighting += fValue;

            // Ventilation here is read from the W part of Q_f (Q_f.W.Ventilation), not from
            // Q_f.Ventilation.
            fValue = EnergySummary.Q_f.W.Ventilation.fValue * fbFactor;
            newEnergyResult.Ventilation += fValue;
            TotalResults.Ventilation += fValue;

            fValue = EnergySummary.Q_f.DHW.fValue * fbFactor;
            newEnergyResult.DHW += fValue;
            TotalResults.DHW += fValue;

            // Total comes from Q_f.fValue scaled by fbFactor.
            fValue = EnergySummary.Q_f.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            TotalResults.Total += fValue;

            return newEnergyResult;
        }
        /// <summary>
        /// Actual/reference conversion for P1FinalEnergyValues based on Q_f_in. Both sides get the
        /// unscaled Q_f_in total as delivered energy and their own factor-weighted value.
        /// </summary>
        internal static void AddSummaryOfOneEnergyCarrierInFinalToFinalConversion(List<EnergyResultsConversion> ResultsActual, EnergyResultsConversion TotalResultsActual, List<EnergyResultsConversion> ResultsReference, EnergyResultsConversion TotalResultsReference, P1FinalEnergyValues EnergySummary, float fbFactorActual, float fbFactorReference)
        {
            // Array of energy carrier results
            EnergyResultsConversion newEnergyResultActual = null;
            // Finds or creates the actual entry. The last entry with the same ID wins.
            foreach (EnergyResultsConversion Er in ResultsActual)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultActual = Er;
                }
            }

            if (newEnergyResultActual == null)
            {
                newEnergyResultActual = new EnergyResultsConversion();

                newEnergyResultActual.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultActual.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultActual.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultActual.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultActual.CO2Factor = EnergySummary.fCO2;

                ResultsActual.Add(newEnergyResultActual);

            }
            // The reference entry is handled the same way, in its own list.
            EnergyResultsConversion newEnergyResultReference = null;

            foreach (EnergyResultsConversion Er in ResultsReference)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultReference = Er;
                }
            }

            if (newEnergyResultReference == null)
            {
                newEnergyResultReference = new EnergyResultsConversion();

                newEnergyResultReference.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultReference.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultReference.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultReference.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultReference.CO2Factor = EnergySummary.fCO2;

                ResultsReference.Add(newEnergyResultReference);

            }

            // The same Q_f_in.fValue goes to all four delivered-energy sums.
            newEnergyResultActual.DeliveredEnergy += EnergySummary.Q_f_in.fValue;
            TotalResultsActual.DeliveredEnergy += EnergySummary.Q_f_in.fValue;
            newEnergyResultReference.DeliveredEnergy += EnergySummary.Q_f_in.fValue;
            TotalResultsReference.DeliveredEnergy += EnergySummary.Q_f_in.fValue;


            // Weighted values differ only by factor. For example, Q_f_in 200 with factors 2.0 and
            // 1.5 adds 400 and 300.
            newEnergyResultActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f_in.fValue * fbFactorActual;
            TotalResultsActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f_in.fValue * fbFactorActual;
            newEnergyResultReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f_in.fValue * fbFactorReference;
            TotalResultsReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f_in.fValue * fbFactorReference;
        }
        /// <summary>
        /// Overload of the P1EnergySummary version for P1FinalEnergyValues, based on the Q_f block.
        /// C# picks this one when the summary argument is a P1FinalEnergyValues.
        /// </summary>
        internal static void AddSummaryOfOneEnergyCarrierFinalToFinalConversion(List<EnergyResultsConversion> ResultsActual, EnergyResultsConversion TotalResultsActual, List<EnergyResultsConversion> ResultsReference, EnergyResultsConversion TotalResultsReference, P1FinalEnergyValues EnergySummary, float fbFactorActual, float fbFactorReference)
        {
            // Array of energy carrier results
            EnergyResultsConversion newEnergyResultActual = null;
            foreach (EnergyResultsConversion Er in ResultsActual)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultActual = Er;
                }
            }

            if (newEnergyResultActual == null)
            {
                newEnergyResultActual = new EnergyResultsConversion();

                newEnergyResultActual.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultActual.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultActual.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultActual.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultActual.CO2Factor = EnergySummary.fCO2;

                ResultsActual.Add(newEnergyResultActual);

            }
            EnergyResultsConversion newEnergyResultReference = null;

            foreach (EnergyResultsConversion Er in ResultsReference)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultReference = Er;
                }
            }

            if (newEnergyResultReference == null)
            {
                newEnergyResultReference = new EnergyResultsConversion();

                newEnergyResultReference.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultReference.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultReference.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultReference.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultReference.CO2Factor = EnergySummary.fCO2;

                ResultsReference.Add(newEnergyResultReference);

            }
            // Each call copies this carrier's PrimaryEnergyFactor onto the actual total and its
            // CO2Factor onto the reference total, overwriting what was there. After several calls,
            // the totals hold the factors of the last carrier passed.
            TotalResultsActual.PrimaryEnergyFactor = newEnergyResultActual.PrimaryEnergyFactor;
            TotalResultsReference.CO2Factor = newEnergyResultReference.CO2Factor;

            // Delivered energy is Q_f.fValue without scaling, added on both sides.
            newEnergyResultActual.DeliveredEnergy += EnergySummary.Q_f.fValue;
            TotalResultsActual.DeliveredEnergy += EnergySummary.Q_f.fValue;
            newEnergyResultReference.DeliveredEnergy += EnergySummary.Q_f.fValue;
            TotalResultsReference.DeliveredEnergy += EnergySummary.Q_f.fValue;


            // Weighted sums use Q_f.fValue times each side's factor.
            newEnergyResultActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f.fValue * fbFactorActual;
            TotalResultsActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f.fValue * fbFactorActual;
            newEnergyResultReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f.fValue * fbFactorReference;
            TotalResultsReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f.fValue * fbFactorReference;
        }
        /// <summary>
        /// Adds produced final energy (Q_f_prod) for one carrier. Only Total is changed, on the
        /// entry and on TotalResults. The other categories of a newly created entry stay unset.
        /// </summary>
        internal static EnergyResultsWithShares AddSummaryOfOneEnergyCarrierInFinalProductionToFinal(List<EnergyResultsWithShares> Results, EnergyResultsWithShares TotalResults, P1FinalEnergyValues EnergySummary, float fbFactor)
        {
            EnergyResultsWithShares newEnergyResult = null;

            foreach (EnergyResultsWithShares Er in Results)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResult.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Results.Add(newEnergyResult);
            }

            // For example, Q_f_prod 120 with fbFactor 0.5 adds 60 to both Total values.
            newEnergyResult.Total += EnergySummary.Q_f_prod.fValue * fbFactor;
            TotalResults.Total += EnergySummary.Q_f_prod.fValue * fbFactor;

            return newEnergyResult;
        }
        /// <summary>
        /// Actual/reference conversion for produced energy, based on Q_f_prod, using the same
        /// find-or-create steps as the other conversion methods.
        /// </summary>
        internal static void AddSummaryOfOneEnergyCarrierInFinalProductionToFinalToFinalConversion(List<EnergyResultsConversion> ResultsActual, EnergyResultsConversion TotalResultsActual, List<EnergyResultsConversion> ResultsReference, EnergyResultsConversion TotalResultsReference, P1FinalEnergyValues EnergySummary, float fbFactorActual, float fbFactorReference)
        {
            // Array of energy carrier results
            EnergyResultsConversion newEnergyResultActual = null;
            foreach (EnergyResultsConversion Er in ResultsActual)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultActual = Er;
                }
            }

            if (newEnergyResultActual == null)
            {
                newEnergyResultActual = new EnergyResultsConversion();

                newEnergyResultActual.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultActual.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultActual.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultActual.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultActual.CO2Factor = EnergySummary.fCO2;

                ResultsActual.Add(newEnergyResultActual);

            }
            EnergyResultsConversion newEnergyResultReference = null;

            foreach (EnergyResultsConversion Er in ResultsReference)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResultReference = Er;
                }
            }

            if (newEnergyResultReference == null)
            {
                newEnergyResultReference = new EnergyResultsConversion();

                newEnergyResultReference.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResultReference.Name = GetNameOfEnergyCarrier(EnergySummary.strEnergySourceID, EnergySummary.strEnergySourceName);
                newEnergyResultReference.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResultReference.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResultReference.CO2Factor = EnergySummary.fCO2;

                ResultsReference.Add(newEnergyResultReference);

            }

            // Q_f_prod is added unscaled as delivered energy to all four objects.
            newEnergyResultActual.DeliveredEnergy += EnergySummary.Q_f_prod.fValue;
            TotalResultsActual.DeliveredEnergy += EnergySummary.Q_f_prod.fValue;
            newEnergyResultReference.DeliveredEnergy += EnergySummary.Q_f_prod.fValue;
            TotalResultsReference.DeliveredEnergy += EnergySummary.Q_f_prod.fValue;


            // The weighted values use Q_f_prod times fbFactorActual or fbFactorReference.
            newEnergyResultActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f_prod.fValue * fbFactorActual;
            TotalResultsActual.PrimaryEnergyOrCO2 += EnergySummary.Q_f_prod.fValue * fbFactorActual;
            newEnergyResultReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f_prod.fValue * fbFactorReference;
            TotalResultsReference.PrimaryEnergyOrCO2 += EnergySummary.Q_f_prod.fValue * fbFactorReference;
        }
        #endregion



        /// <summary>
        /// Names Result and sets each category from a P1EnergySummary, but only when the new value
        /// is positive. A zero or negative value leaves the field's earlier content as it was. The
        /// reset to 0 followed by += amounts to a plain assignment.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValues(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergySummary EnergySummary)
        {
            Result.Name = strName;
            float fValue = 0;

            // For example, Heating 450 replaces whatever HeatingTotal held with 450. Heating 0
            // leaves HeatingTotal unchanged.
            fValue = EnergySummary.Heating.fValue;
            if (fValue > 0)
            {
                Result.HeatingTotal = 0;
                Result.HeatingTotal += fValue;
            }

            // Cooling is the sum of the c, c_ac, c_rc and h_r parts. The st part is not included
            // here; it goes to Humidification below.
            fValue = EnergySummary.Cooling.c.fValue + EnergySummary.Cooling.c_ac.fValue + EnergySummary.Cooling.c_rc.fValue + EnergySummary.Cooling.h_r.fValue;
            if (fValue > 0)
            {
                Result.CoolingTotal = 0;
                Result.CoolingTotal += fValue;
            }

            fValue = EnergySummary.Lighting.fValue;
            if (fValue > 0)
            {
                Result.Lighting = 0;
                Result.Lighting += fValue;
            }
            fValue = EnergySummary.DHW.fValue;
            if (fValue > 0)
            {
                Result.DHW = 0;
                Result.DHW += fValue;
            }

            // Humidification is read from the cooling st part.
            fValue = EnergySummary.Cooling.st.fValue;
            if (fValue > 0)
            {
                Result.Humidification = 0;
                Result.Humidification += fValue;
            }

            fValue = EnergySummary.Ventilation.fValue;
            if (fValue > 0)
            {
                Result.Ventilation = 0;
                Result.Ventilation += fValue;
            }

            // Total leaves out the auxiliary energy. For example, fValue 1000 and Aux 80 set Total
            // to 920 when that result is positive.
            fValue = EnergySummary.fValue - EnergySummary.Aux.fValue;
            if (fValue > 0)
            {
                Result.Total = 0;
                Result.Total += fValue;
            }
        }
        /// <summary>
        /// Adds only the auxiliary parts of a P1EnergySummary to Result. Unlike
        /// UpdateEnergyResultWithNameAndValues, it adds without any positivity check, so it also
        /// accumulates zero or negative values.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForAuxEnergyConversion(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergySummary EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.Aux.Heating.fValue;
            // Cooling aux uses the same four parts as the non-aux cooling sum: c, c_ac, c_rc and
            // h_r.
            Result.CoolingTotal += EnergySummary.Aux.Cooling.c.fValue + EnergySummary.Aux.Cooling.c_ac.fValue + EnergySummary.Aux.Cooling.c_rc.fValue + EnergySummary.Aux.Cooling.h_r.fValue;
            Result.Lighting += EnergySummary.Aux.Lighting.fValue;
            Result.DHW += EnergySummary.Aux.DHW.fValue;
            Result.Humidification += EnergySummary.Aux.Cooling.st.fValue;
            Result.Ventilation += EnergySummary.Aux.Ventilation.fValue;

            // Total takes the whole Aux.fValue.
            Result.Total += EnergySummary.Aux.fValue;


        }
        /// <summary>
        /// Adds main plus auxiliary parts for each category. This is the sum of what the two
        /// methods above produce, but here always added rather than conditionally replaced.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForTotalEnergyConversion(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergySummary EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.Heating.fValue + EnergySummary.Aux.Heating.fValue;
            // All eight cooling parts are summed: four main and four auxiliary.
            Result.CoolingTotal += EnergySummary.Cooling.c.fValue + EnergySummary.Cooling.c_ac.fValue + EnergySummary.Cooling.c_rc.fValue + EnergySummary.Cooling.h_r.fValue +
                EnergySummary.Aux.Cooling.c.fValue + EnergySummary.Aux.Cooling.c_ac.fValue + EnergySummary.Aux.Cooling.c_rc.fValue + EnergySummary.Aux.Cooling.h_r.fValue;;
            Result.Lighting += EnergySummary.Lighting.fValue + EnergySummary.Aux.Lighting.fValue;
            Result.DHW += EnergySummary.DHW.fValue + EnergySummary.Aux.DHW.fValue;
            Result.Humidification += EnergySummary.Cooling.st.fValue + EnergySummary.Aux.Cooling.st.fValue;
            Result.Ventilation += EnergySummary.Ventilation.fValue + EnergySummary.Aux.Ventilation.fValue;

            // Total adds fValue as a whole. UpdateEnergyResultWithNameAndValues treats that fValue
            // as already including Aux, which is why Aux.fValue is not added again here.
            Result.Total += EnergySummary.fValue;


        }
        /// <summary>
        /// Sets the on-site share from a P1EnergyIn as each category minus its W_f_in part.
        /// Positive results replace the field; zero or negative results leave it unchanged.
        /// </summary>
        internal static void UpdateEnergyConversionWithNameAndValuesForOnsite(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyIn EnergySummary)
        {
            float fValue = 0;
            Result.Name = strName;

            // For example, Heating 600 and W_f_in heating 150 set HeatingTotal to 450. If W_f_in
            // heating were 600, HeatingTotal would keep its old value.
            fValue = EnergySummary.Heating.fValue - EnergySummary.W_f_in.Heating.fValue;
            if (fValue > 0)
            {
                Result.HeatingTotal = 0;
                Result.HeatingTotal += fValue;
            }

            fValue = EnergySummary.Cooling.fValue - EnergySummary.W_f_in.Cooling.fValue;
            if (fValue > 0)
            {
                Result.CoolingTotal = 0;
                Result.CoolingTotal += fValue;
            }

            fValue = EnergySummary.Lighting.fValue - EnergySummary.W_f_in.Lighting.fValue;
            if (fValue > 0)
            {
                Result.Lighting = 0;
                Result.Lighting += fValue;
            }
            fValue = EnergySummary.DHW.fValue - EnergySummary.W_f_in.DHW.fValue;
            if (fValue > 0)
            {
                Result.DHW = 0;
                Result.DHW += fValue;
            }

            fValue = EnergySummary.Ventilation.fValue - EnergySummary.W_f_in.Ventilation.fValue;
            if (fValue > 0)
            {
                Result.Ventilation = 0;
                Result.Ventilation += fValue;
            }

            // Total is fValue minus W_f_in.fValue under the same positivity rule.
            fValue = EnergySummary.fValue - EnergySummary.W_f_in.fValue;
            if (fValue > 0)
            {
                Result.Total = 0;
                Result.Total += fValue;
            }
        }
        /// <summary>
        /// Adds only the W_f_in parts of a P1EnergyIn, unconditionally. Together with the on-site
        /// method above, it splits each positive category into the W_f_in part and the rest.
        /// </summary>
        internal static void UpdateEnergyConversionWithNameAndValuesForInSitu(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyIn EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.W_f_in.Heating.fValue;
            Result.CoolingTotal += EnergySummary.W_f_in.Cooling.fValue;
            Result.Lighting += EnergySummary.W_f_in.Lighting.fValue;
            Result.DHW += EnergySummary.W_f_in.DHW.fValue;
            Result.Ventilation += EnergySummary.W_f_in.Ventilation.fValue;
            Result.Total += EnergySummary.W_f_in.fValue;
        }

        /// <summary>
        /// Adds the full P1EnergyIn values, which cover both the W_f_in part and the rest, to
        /// Result.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForInOutsite(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyIn EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.Heating.fValue;
            Result.CoolingTotal += EnergySummary.Cooling.fValue;
            Result.Lighting += EnergySummary.Lighting.fValue;
            Result.DHW += EnergySummary.DHW.fValue;
            Result.Ventilation += EnergySummary.Ventilation.fValue;
            Result.Total += EnergySummary.fValue;

        }

        /// <summary>
        /// P1EnergyTotalValues counterpart of the on-site method, subtracting the W part. It does
        /// not add monthly rows, unlike the two overloads that follow.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForOnsite(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyTotalValues EnergySummary)
        {
            float fValue = 0;
            Result.Name = strName;

            fValue = EnergySummary.Heating.fValue - EnergySummary.W.Heating.fValue;
            if (fValue > 0)
            {
                Result.HeatingTotal = 0;
                Result.HeatingTotal += fValue;
            }

            fValue = EnergySummary.Cooling.fValue - EnergySummary.W.Cooling.fValue;
            if (fValue > 0)
            {
                Result.CoolingTotal = 0;
                Result.CoolingTotal += fValue;
            }

            fValue = EnergySummary.Lighting.fValue - EnergySummary.W.Lighting.fValue;
            if (fValue > 0)
            {
                Result.Lighting = 0;
                Result.Lighting += fValue;
            }
            fValue = EnergySummary.DHW.fValue - EnergySummary.W.DHW.fValue;
            if (fValue > 0)
            {
                Result.DHW = 0;
                Result.DHW += fValue;
            }

            fValue = EnergySummary.Ventilation.fValue - EnergySummary.W.Ventilation.fValue;
            if (fValue > 0)
            {
                Result.Ventilation = 0;
                Result.Ventilation += fValue;
            }

            // For example, fValue 900 and W 300 set Total to 600.
            fValue = EnergySummary.fValue - EnergySummary.W.fValue;
            if (fValue > 0)
            {
                Result.Total = 0;
                Result.Total += fValue;
            }
        }

        /// <summary>
        /// Adds the W parts of a P1EnergyTotalValues, then appends twelve monthly rows.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForInSitu(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyTotalValues EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.W.Heating.fValue;
            Result.CoolingTotal += EnergySummary.W.Cooling.fValue;
            Result.Lighting += EnergySummary.W.Lighting.fValue;
            Result.DHW += EnergySummary.W.DHW.fValue;
            Result.Ventilation += EnergySummary.W.Ventilation.fValue;
            Result.Total += EnergySummary.W.fValue;

            // The monthly rows come from the Heating, Cooling, DHW, Ventilation, Lighting and
            // overall monthly values of EnergySummary, not from its W part.
            FillInMonthlyValues(Result, EnergySummary);

        }

        /// <summary>
        /// Adds the full P1EnergyTotalValues categories and appends twelve monthly rows.
        /// </summary>
        internal static void UpdateEnergyResultWithNameAndValuesForInOutsite(string strName, EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyTotalValues EnergySummary)
        {
            Result.Name = strName;

            Result.HeatingTotal += EnergySummary.Heating.fValue;
            Result.CoolingTotal += EnergySummary.Cooling.fValue;
            Result.Lighting += EnergySummary.Lighting.fValue;
            Result.DHW += EnergySummary.DHW.fValue;
            Result.Ventilation += EnergySummary.Ventilation.fValue;
            Result.Total += EnergySummary.fValue;

            // Each call appends another twelve rows, so calling this twice on the same Result
            // leaves 24 rows in MonthlyValues.
            FillInMonthlyValues(Result, EnergySummary);
        }

        /// <summary>
        /// Appends one child row per calendar month to Result.MonthlyValues, January to December,
        /// copying the fJan…fDec fields of each category and of the total. Existing rows are kept,
        /// and Humidification is not set on the rows. Result.MonthlyValues must already exist
        /// before this is called.
        /// </summary>
        private static void FillInMonthlyValues(EnergyResultsWithSharesAndListOfEnergyCarriers Result, P1EnergyTotalValues EnergySummary)
        {
            // The rows go in calendar order, so the index in MonthlyValues is month minus one as
            // long as the list was empty before.
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Jan",
                HeatingTotal = EnergySummary.Heating.fJan,
                CoolingTotal = EnergySummary.Cooling.fJan,
                DHW = EnergySummary.DHW.fJan,
                Ventilation = EnergySummary.Ventilation.fJan,
                Lighting = EnergySummary.Lighting.fJan,
                Total = EnergySummary.fJan,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Feb",
                HeatingTotal = EnergySummary.Heating.fFeb,
                CoolingTotal = EnergySummary.Cooling.fFeb,
                DHW = EnergySummary.DHW.fFeb,
                Ventilation = EnergySummary.Ventilation.fFeb,
                Lighting = EnergySummary.Lighting.fFeb,
                Total = EnergySummary.fFeb,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Mar",
                HeatingTotal = EnergySummary.Heating.fMar,
                CoolingTotal = EnergySummary.Cooling.fMar,
                DHW = EnergySummary.DHW.fMar,
                Ventilation = EnergySummary.Ventilation.fMar,
                Lighting = EnergySummary.Lighting.fMar,
                Total = EnergySummary.fMar,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Apr",
                HeatingTotal = EnergySummary.Heating.fApr,
                CoolingTotal = EnergySummary.Cooling.fApr,
                DHW = EnergySummary.DHW.fApr,
                Ventilation = EnergySummary.Ventilation.fApr,
                Lighting = EnergySummary.Lighting.fApr,
                Total = EnergySummary.fApr,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "May",
                HeatingTotal = EnergySummary.Heating.fMay,
                CoolingTotal = EnergySummary.Cooling.fMay,
                DHW = EnergySummary.DHW.fMay,
                Ventilation = EnergySummary.Ventilation.fMay,
                Lighting = EnergySummary.Lighting.fMay,
                Total = EnergySummary.fMay,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Jun",
                HeatingTotal = EnergySummary.Heating.fJun,
                CoolingTotal = EnergySummary.Cooling.fJun,
                DHW = EnergySummary.DHW.fJun,
                Ventilation = EnergySummary.Ventilation.fJun,
                Lighting = EnergySummary.Lighting.fJun,
                Total = EnergySummary.fJun,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Jul",
                HeatingTotal = EnergySummary.Heating.fJul,
                CoolingTotal = EnergySummary.Cooling.fJul,
                DHW = EnergySummary.DHW.fJul,
                Ventilation = EnergySummary.Ventilation.fJul,
                Lighting = EnergySummary.Lighting.fJul,
                Total = EnergySummary.fJul,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Aug",
                HeatingTotal = EnergySummary.Heating.fAug,
                CoolingTotal = EnergySummary.Cooling.fAug,
                DHW = EnergySummary.DHW.fAug,
                Ventilation = EnergySummary.Ventilation.fAug,
                Lighting = EnergySummary.Lighting.fAug,
                Total = EnergySummary.fAug,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Sep",
                HeatingTotal = EnergySummary.Heating.fSep,
                CoolingTotal = EnergySummary.Cooling.fSep,
                DHW = EnergySummary.DHW.fSep,
                Ventilation = EnergySummary.Ventilation.fSep,
                Lighting = EnergySummary.Lighting.fSep,
                Total = EnergySummary.fSep,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Oct",
                HeatingTotal = EnergySummary.Heating.fOct,
                CoolingTotal = EnergySummary.Cooling.fOct,
                DHW = EnergySummary.DHW.fOct,
                Ventilation = EnergySummary.Ventilation.fOct,
                Lighting = EnergySummary.Lighting.fOct,
                Total = EnergySummary.fOct,
            });
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Nov",
                HeatingTotal = EnergySummary.Heating.fNov,
                CoolingTotal = EnergySummary.Cooling.fNov,
                DHW = EnergySummary.DHW.fNov,
                Ventilation = EnergySummary.Ventilation.fNov,
                Lighting = EnergySummary.Lighting.fNov,
                Total = EnergySummary.fNov,
            });
            // December is appended last, which gives twelve rows per call.
            Result.MonthlyValues.Add(new EnergyResultsWithSharesAndListOfEnergyCarriers()
            {
                Name = "Dec",
                HeatingTotal = EnergySummary.Heating.fDec,
                CoolingTotal = EnergySummary.Cooling.fDec,
                DHW = EnergySummary.DHW.fDec,
                Ventilation = EnergySummary.Ventilation.fDec,
                Lighting = EnergySummary.Lighting.fDec,
                Total = EnergySummary.fDec,
            });
        }

        /// <summary>
        /// Same arithmetic as AddSummaryOfOneEnergyCarrier. Here Done plays two roles: its
        /// ByEnergyCarrier list holds the per-carrier entries, and its own fields act as the
        /// running total.
        /// </summary>
        internal static EnergyResultsWithShares AddEnergyResultsToFinalByEnergyCarrierFromSummary(EnergyResultsWithSharesAndListOfEnergyCarriers Done, P1EnergySummary EnergySummary, float fbFactor)
        {
            float fValue = 0;
            EnergyResultsWithShares newEnergyResult = null;

            // Looks up the entry in Done.ByEnergyCarrier by source ID, with the last match
            // winning.
            foreach (EnergyResultsWithShares Er in Done.ByEnergyCarrier)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                // The name is copied as strEnergySourceName, without the GetNameOfEnergyCarrier
                // mapping.
                newEnergyResult.Name = EnergySummary.strEnergySourceName;
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Done.ByEnergyCarrier.Add(newEnergyResult);
            }

            // Each scaled value is added to the carrier entry and to Done itself. For example,
            // heating 200 with fbFactor 3 adds 600 to both.
            fValue = EnergySummary.GetTotalHeating() * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            Done.HeatingTotal += fValue;

            fValue = (EnergySummary.Heating.h_ac.fValue - EnergySummary.Aux.Heating.h_ac.fValue) * fbFactor;
            newEnergyResult.HeatingOnlyAC += fValue;
            Done.HeatingOnlyAC += fValue;

            fValue = EnergySummary.GetTotalJustCooling() * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            Done.CoolingTotal += fValue;

            fValue = (EnergySummary.Cooling.c_ac.fValue - EnergySummary.Aux.Cooling.c_ac.fValue) * fbFactor;
            newEnergyResult.CoolingOnlyAC += fValue;
            Done.CoolingOnlyAC += fValue;

            fValue = EnergySummary.GetTotalLighting() * fbFactor;
            newEnergyResult.Lighting += fValue;
            Done.Lighting += fValue;

            fValue = EnergySummary.GetTotalDHW() * fbFactor;
            newEnergyResult.DHW += fValue;
            Done.DHW += fValue;

            fValue = EnergySummary.GetTotalJustHumidification() * fbFactor;
            newEnergyResult.Humidification += fValue;
            Done.Humidification += fValue;

            // Total is the summary's fValue times fbFactor, not the sum of the categories.
            fValue = EnergySummary.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            Done.Total += fValue;


            return newEnergyResult;
        }

        /// <summary>
        /// Adds one P1EnergyIn to Done by carrier. The carrier's identity and factors come from
        /// EnergySummary, while the amounts come from EnergyIn. Returns the entry it updated, or
        /// null when EnergyIn is effectively empty.
        /// </summary>
        internal static EnergyResultsWithShares AddEnergyResultsToFinalByEnergyCarrierFromEnergyIn(EnergyResultsWithSharesAndListOfEnergyCarriers Done, P1FinalEnergyValues EnergySummary, P1EnergyIn EnergyIn, float fbFactor)
        {
            // An EnergyIn total below 0.01 (including zero and negative values) returns null
            // before any lookup, so no empty carrier entry is created. Callers must allow for
            // null.
            if (EnergyIn.fValue < 0.01f)
            {
                return null;
            }

            EnergyResultsWithShares newEnergyResult = null;
            float fValue = 0;

            // Finds or creates the entry keyed by EnergySummary's source ID.
            foreach (EnergyResultsWithShares Er in Done.ByEnergyCarrier)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                // The name is taken as given from EnergySummary.
                newEnergyResult.Name = EnergySummary.strEnergySourceName;
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Done.ByEnergyCarrier.Add(newEnergyResult);
            }

            fValue = EnergyIn.Heating.fValue * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            Done.HeatingTotal += fValue;

            fValue = EnergyIn.Cooling.fValue * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            Done.CoolingTotal += fValue;

            fValue = EnergyIn.Lighting.fValue * fbFactor;
            newEnergyResult.Lighting += fValue;
            Done.Lighting += fValue;

            fValue = EnergyIn.DHW.fValue * fbFactor;
            newEnergyResult.DHW += fValue;
            Done.DHW += fValue;

            // Humidification is fed from the Steam part. No HeatingOnlyAC, CoolingOnlyAC or
            // Ventilation is added here.
            fValue = EnergyIn.Steam.fValue * fbFactor;
            newEnergyResult.Humidification += fValue;
            Done.Humidification += fValue;

            // Total is EnergyIn.fValue scaled, added to the entry and to Done.
            fValue = EnergyIn.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            Done.Total += fValue;

            return newEnergyResult;
        }
        /// <summary>
        /// Mirror of the EnergyIn method for P1EnergyProduced, with the same 0.01 cut-off, the same
        /// carrier lookup and the same categories.
        /// </summary>
        internal static EnergyResultsWithShares AddEnergyResultsToFinalByEnergyCarrierFromEnergyProduced(EnergyResultsWithSharesAndListOfEnergyCarriers Done, P1FinalEnergyValues EnergySummary,  P1EnergyProduced EnergyProduced, float fbFactor)
        {
            // A produced total under 0.01 returns null and leaves Done untouched.
            if (EnergyProduced.fValue < 0.01f)
            {
                return null;
            }
            EnergyResultsWithShares newEnergyResult = null;
            float fValue = 0;

            foreach (EnergyResultsWithShares Er in Done.ByEnergyCarrier)
            {
                if (Er.ReferenceID == EnergySummary.strEnergySourceID)
                {
                    newEnergyResult = Er;
                }
            }

            if (newEnergyResult == null)
            {
                newEnergyResult = new EnergyResultsWithShares();

                newEnergyResult.ReferenceID = EnergySummary.strEnergySourceID;
                newEnergyResult.Name = EnergySummary.strEnergySourceName;
                newEnergyResult.PrimaryEnergyFactor = EnergySummary.fConversionFactor;
                newEnergyResult.HsHi = EnergySummary.ff_HS_HI;
                newEnergyResult.CO2Factor = EnergySummary.fCO2;

                Done.ByEnergyCarrier.Add(newEnergyResult);
            }

            fValue = EnergyProduced.Heating.fValue * fbFactor;
            newEnergyResult.HeatingTotal += fValue;
            Done.HeatingTotal += fValue;

            fValue = EnergyProduced.Cooling.fValue * fbFactor;
            newEnergyResult.CoolingTotal += fValue;
            Done.CoolingTotal += fValue;

            fValue = EnergyProduced.Lighting.fValue * fbFactor;
            newEnergyResult.Lighting += fValue;
            Done.Lighting += fValue;

            fValue = EnergyProduced.DHW.fValue * fbFactor;
            newEnergyResult.DHW += fValue;
            Done.DHW += fValue;

            // Steam again feeds Humidification.
            fValue = EnergyProduced.Steam.fValue * fbFactor;
            newEnergyResult.Humidification += fValue;
            Done.Humidification += fValue;

            // For example, produced 50 with fbFactor 2 adds 100 to the entry's Total and to
            // Done.Total.
            fValue = EnergyProduced.fValue * fbFactor;
            newEnergyResult.Total += fValue;
            Done.Total += fValue;

            return newEnergyResult;
        }



        /// <summary>
        /// Maps a carrier ID to a fixed German display name, and returns originalName for any ID
        /// not listed. The comparisons are exact and case-sensitive. enumValue must not be null,
        /// because Contains is called on it.
        /// </summary>
        internal static string GetNameOfEnergyCarrier(string enumValue, string originalName)
        {
            // Every "_Lux" part is removed before matching, so "id_NaturalGas_Lux" is matched as
            // "id_NaturalGas" and returns "Erdgas".
            if (enumValue.Contains("_Lux"))
            {
                enumValue = enumValue.Replace("_Lux", "");
            }

            if (enumValue == "id_Biomass_BioGas")
            {
                return "Biogas";
            }

            if (enumValue == "id_Biomass_BioOil")
            {
                return "Bioöl";
            }

            if (enumValue == "id_BrownCoal")
            {
                return "Braunkohle";
            }

            if (enumValue == "id_CoGen_Fossil")
            {
                return "Nah/Fernwäre aus KWK, fossiler Brennstoff";
            }

            if (enumValue == "id_CoGen_Renewable")
            {
                return "Nah/Fernwäre aus KWK, erneuerbarer Brennstoff";
            }

            if (enumValue == "id_Electrical")
            {
                return "Strom-Mix";
            }

            if (enumValue == "id_Environmental")
            {
                return "Umweltenergie Wärme";
            }

            if (enumValue == "id_FuelOil")
            {
                return "Heizöl";
            }

            if (enumValue == "id_HeatPlant_Fossil")
            {
                return "Nah/Fernwäre aus Heizwerk, fossiler Brennstoff";
            }

            if (enumValue == "id_LiquidGas")
            {
                return "Flüssiggas";
            }

            if (enumValue == "id_MineralCoal")
            {
                return "Steinkohle";
            }

            if (enumValue == "id_NaturalGas")
            {
                return "Erdgas";
            }

            if (enumValue == "id_Wood")
            {
                return "Holz";
            }

            if (enumValue == "id_HeatPlant_General")
            {
                return "Nah/Fernwäre aus Heizwerk, allgemeiner Fall";
            }

            if (enumValue == "id_DistrictCooling")
            {
                return "Fernkälte, allgemeiner Fall";
            }

            if (enumValue == "id_Prod_PVorWind")
            {
                return "Erzeugter Strom - PV, Wind, KWK";
            }

            if (enumValue == "id_Prod_Environmental_Heat")
            {
                return "Umweltenergie Erdwärme, Solarthermie, Umgebungswärme";
            }

            if (enumValue == "id_Prod_Environmental_Cooling")
            {
                return "Umweltenergie Kälte";
            }

            // The production and feed-in waste-heat IDs both map to the same text, so the two
            // cannot be told apart by name alone.
            if (enumValue == "id_Prod_WasteHeat")
            {
                return "Abwärme aus Prozessen";
            }

            if (enumValue == "id_FeedIn_PVorWind")
            {
                return "Eingespeist: PV oder Wind";
            }

            if (enumValue == "id_FeedIn_MicroCHP")
            {
                return "Eingespeist: KWK";
            }

            if (enumValue == "id_FeedIn_Heat")
            {
                return "Wärme für andere Verbraucher";
            }

            if (enumValue == "id_FeedIn_Cooling")
            {
                return "Kälte für andere Verbraucher";
            }

            if (enumValue == "id_FeedIn_WasteHeat")
            {
                return "Abwärme aus Prozessen";
            }

            if (enumValue == "id_RenewableElectricalProduced")
            {
                return "Erzeugter Strom innerhalb Bilanzgrenzen";
            }

            // Unknown IDs keep the caller's name. The modified enumValue is not returned.
            return originalName;
        }

        /// <summary>
        /// German full name for a compass orientation or Horizontal. Any other value gives an empty
        /// string.
        /// </summary>
        internal static string GetOrientationText(Orientations Orientation)
        {
            switch (Orientation)
            {
                case Orientations.Horizontal:
                    return "Horizontal";
                case Orientations.South:
                    return "Süd";
                case Orientations.SouthEast:
                    return "Süd-Ost";
                case Orientations.SouthWest:
                    return "Süd-West";
                case Orientations.East:
                    return "Ost";
                case Orientations.West:
                    return "West";
                case Orientations.NorthWest:
                    return "Nord-West";
                case Orientations.NorthEast:
                    return "Nord-Ost";
                case Orientations.North:
                    return "Nord";
                default:
                    return "";
            }
        }
        /// <summary>
        /// Short German orientation code, for example "O" for East and "SO" for SouthEast. Any
        /// other value gives an empty string.
        /// </summary>
        internal static string GetOrientationAbbreviation(Orientations Orientation)
        {
            switch (Orientation)
            {
                case Orientations.Horizontal:
                    return "Hor";
                case Orientations.South:
                    return "S";
                case Orientations.SouthEast:
                    return "SO";
                case Orientations.SouthWest:
                    return "SW";
                case Orientations.East:
                    return "O";
                case Orientations.West:
                    return "W";
                case Orientations.NorthWest:
                    return "NW";
                case Orientations.NorthEast:
                    return "NO";
                case Orientations.North:
                    return "N";
                default:
                    return "";
            }
        }
        /// <summary>
        /// Incline enum as its number text, for example Incline_45 gives "45". Any other value
        /// gives an empty string.
        /// </summary>
        internal static string GetInclineText(Inclines Incline)
        {
            switch (Incline)
            {
                case Inclines.Incline_0:
                    return "0";
                case Inclines.Incline_30:
                    return "30";
                case Inclines.Incline_45:
                    return "45";
                case Inclines.Incline_60:
                    return "60";
                case Inclines.Incline_90:
                    return "90";
                default:
                    return "";
            }
        }
        /// <summary>
        /// Picks a code prefix for an envelope element. The tests run in this order: light domes,
        /// then fenestration types, then inclined construction elements and doors, then the kind of
        /// construction element. The first test that matches decides the prefix.
        /// </summary>
        internal static enumCodePrefix GetPrefixByIfcType(Object Element, P0ConstructionElement ConstrElement = null)
        {
            // Checked first, so a P0RoofLightDome gets FL before any other test is reached.
            if (Element is P0RoofLightDome)
            {
                return enumCodePrefix.FL;
            }

            if (Element is P0FenestrationSystem)
            {
                // The enum cases are cast to short to match the stored type value. Curtain walls,
                // glass roofs, light bands, light domes and skylights give PF; windows and glazed
                // doors, and any other value, give FA.
                switch (((P0FenestrationSystem)Element)?.enumEnEV09FenestrationSystemType)
                {
                    case (short)EnEV09FenestrationSystemType.CurtainWall:
                    case (short)EnEV09FenestrationSystemType.CurtainWall_WithSolarGlazing:
                        return enumCodePrefix.PF;
                    case (short)EnEV09FenestrationSystemType.GlassRoof:
                        return enumCodePrefix.PF;
                    case (short)EnEV09FenestrationSystemType.LightBand:
                        return enumCodePrefix.PF;
                    case (short)EnEV09FenestrationSystemType.LightDome:
                        return enumCodePrefix.PF;
                    case (short)EnEV09FenestrationSystemType.Window_GlazedDoor:
                    case (short)EnEV09FenestrationSystemType.Window_GlazedDoor_WithSolarGlazing:
                        return enumCodePrefix.FA;
                    case (short)EnEV09FenestrationSystemType.Skylight:
                    case (short)EnEV09FenestrationSystemType.Skylight_WithSolarGlazing:
                        return enumCodePrefix.PF;
                    default:
                        return enumCodePrefix.FA;
                }
            }

            // Reached only for elements that are not fenestration. Element must be a
            // P0ConstructionElement or null here, because the direct cast throws
            // InvalidCastException for any other type. The door branch is taken when an optional
            // ConstrElement has fIncline below 60, or when Element is one of the three door or
            // gate types.
            if ((ConstrElement != null && ConstrElement.fIncline < 60) || ((P0ConstructionElement)Element)?.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.ExternalDoor || 
                                                           ((P0ConstructionElement)Element)?.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW || 
                                                           ((P0ConstructionElement)Element)?.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)            {
                // Door and gate types give TA. Anything that got here only through the incline
                // test gives FD; for example, a plain wall with a ConstrElement at fIncline 45
                // gets FD.
                switch (((P0ConstructionElement)Element)?.enEnEV09ConstructionElementType)
                {
                    case EnEV09ConstructionElementType.ExternalDoor:
                        return enumCodePrefix.TA;
                    case EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW:
                        return enumCodePrefix.TA;
                    case EnEV09ConstructionElementType.Gate_NotConsideredInMeanU:
                        return enumCodePrefix.TA;
                    default:
                        return enumCodePrefix.FD;
                }
            }
            else switch ((TypeOfConstructionElement?)((P0ConstructionElement)Element)?.enumTypeOfConstructionElement)
            {
                case TypeOfConstructionElement.ExternalWalls:
                default:
                    // With a null Element the ?. chain yields null, so the inner default applies
                    // and the result is WA.
                    switch (((P0ConstructionElement)Element)?.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                            // Walls and ceilings next to unheated spaces give WU, glazed buffers
                            // give FU, basement ceilings give TU, low-heated or unheated roof
                            // spaces give BU, ground contact gives BE (WE for heated basement
                            // walls), and everything else gives WA.
                            return enumCodePrefix.WU;
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                            return enumCodePrefix.FU;
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            return enumCodePrefix.TU;
                        case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            return enumCodePrefix.BU;
                        case ConstructionElementType.HeatedBasementFloor_2_Ground:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        case ConstructionElementType.SimplifiedToGround:
                            return enumCodePrefix.BE;
                        case ConstructionElementType.HeatedBasementWall_2_Ground:
                            return enumCodePrefix.WE;
                        default:
                            return enumCodePrefix.WA;
                    }
                // For upper building completions, types bordering unheated or low-heated spaces
                // give DU; all others give DA.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    switch (((P0ConstructionElement)Element)?.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Ceiling_2_UnheatedAttic:
                        case ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            return enumCodePrefix.DU;
                    }
                    return enumCodePrefix.DA;
                // For lower building completions, basement ceilings give BU, outside-air floors
                // give BA, and ground types as well as any type not listed give BE.
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    switch (((P0ConstructionElement)Element)?.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            return enumCodePrefix.BU;
                        case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        case ConstructionElementType.SimplifiedToGround:
                            return enumCodePrefix.BE;
                        case ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        case ConstructionElementType.Elevated_Floor:
                            return enumCodePrefix.BA;
                    }

                    return enumCodePrefix.BE;
            }
        }

        /// <summary>
        /// Returns the envelope collection on NewBuilding that an element belongs in, and creates
        /// that collection on first use. Repeated calls for similar elements get the same
        /// collection instance, so callers can add to it directly.
        /// </summary>
        internal static ElementCollection GetEnvelopeElementFromTypeOfConstructionElement(Building NewBuilding, DIN18599Building OldBuilding, bool blIsSimplifiedsGeometryGiven,  P0ConstructionElement CElement)
        {
            // When simplified geometry is in use and OldBuilding's simplified source already has
            // construction elements, this returns null and creates nothing. Callers must handle
            // that null.
            if (blIsSimplifiedsGeometryGiven && OldBuilding.SimplifiedGeometryAssigningFromBuilding != null && OldBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
            {
                return null;
            }

            // External doors, KfW external doors and gates all go to the shared doors collection,
            // ahead of any type-based choice. Each branch creates the collection with an empty
            // list if it is missing.
            if (CElement.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.ExternalDoor)
            {
                if (NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes == null)
                {
                    NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes;
            }

            if (CElement.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
            {
                if (NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes == null)
                {
                    NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes;
            }

            if (CElement.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)
            {
                if (NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes == null)
                {
                    NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes;
            }

            // This is a direct, non-nullable cast. Values outside the listed cases use the
            // ExternalWalls branch.
            switch ((TypeOfConstructionElement)CElement.enumTypeOfConstructionElement)
            {
                case TypeOfConstructionElement.ExternalWalls:
                default:
                    // The placement here follows the same groups as GetPrefixByIfcType, but
                    // gathers WU, FU, TU and BU cases into one unheated-areas collection.
                    switch (CElement.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                        case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            if (NewBuilding.EnvelopeElements.BU_FU_TU_WU_ToUnheatedAreas == null)
                            {
                                NewBuilding.EnvelopeElements.BU_FU_TU_WU_ToUnheatedAreas = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.BU_FU_TU_WU_ToUnheatedAreas;

                        // Ground-contact floors and heated basement walls share the ground
                        // collection.
                        case ConstructionElementType.HeatedBasementFloor_2_Ground:
                        case ConstructionElementType.HeatedBasementWall_2_Ground:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        case ConstructionElementType.SimplifiedToGround:
                            if (NewBuilding.EnvelopeElements.BE_WE_ToGround == null)
                            {
                                NewBuilding.EnvelopeElements.BE_WE_ToGround = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.BE_WE_ToGround;

                        // Outside walls, system-boundary roofs, attic ceilings, elevated floors
                        // and any unknown type go to the facade collection.
                        case ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        case ConstructionElementType.Roof_SystemBoundary:
                        case ConstructionElementType.Ceiling_2_UnheatedAttic:
                        case ConstructionElementType.Elevated_Floor:
                        default:
                            if (NewBuilding.EnvelopeElements.WA_FacadeToOutsideAir == null)
                            {
                                NewBuilding.EnvelopeElements.WA_FacadeToOutsideAir = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.WA_FacadeToOutsideAir;
                    }

                // Upper completions next to unheated or low-heated spaces get their own
                // collection; the rest fall through to the roof-to-outside-air collection.
                case TypeOfConstructionElement.UpperBuildingCompletion:
                    switch (CElement.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Ceiling_2_UnheatedAttic:
                        case ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                            if (NewBuilding.EnvelopeElements.DU_FU_TU_WU_UpperCompletionToUnheatedAreas == null)
                            {
                                NewBuilding.EnvelopeElements.DU_FU_TU_WU_UpperCompletionToUnheatedAreas = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.DU_FU_TU_WU_UpperCompletionToUnheatedAreas;
                    }

                    // Reached when the inner switch matched no case.
                    if (NewBuilding.EnvelopeElements.DA_UpperCompletionToOutsideAir == null)
                    {
                        NewBuilding.EnvelopeElements.DA_UpperCompletionToOutsideAir = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                    }

                    return NewBuilding.EnvelopeElements.DA_UpperCompletionToOutsideAir;

                // Lower completions to outside air and basement ceilings get their own
                // collections. Every other type, listed or not, goes to the ground collection.
                case TypeOfConstructionElement.LowerBuildingCompletion:
                    switch (CElement.Fx.enConstructionElementType)
                    {
                        case ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                        case ConstructionElementType.Elevated_Floor:
                            if (NewBuilding.EnvelopeElements.BA_LowerCompletionToOutsideAir == null)
                            {
                                NewBuilding.EnvelopeElements.BA_LowerCompletionToOutsideAir = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.BA_LowerCompletionToOutsideAir;

                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                        case ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                            if (NewBuilding.EnvelopeElements.BU_FU_TU_WU_LowerCompletionToUnheatedAreas == null)
                            {
                                NewBuilding.EnvelopeElements.BU_FU_TU_WU_LowerCompletionToUnheatedAreas = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.BU_FU_TU_WU_LowerCompletionToUnheatedAreas;

                        case ConstructionElementType.Roof_SystemBoundary:
                        case ConstructionElementType.Wall_Ceiling_2_Abseite:
                        case ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                        case ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                        case ConstructionElementType.HeatedBasementFloor_2_Ground:
                        case ConstructionElementType.HeatedBasementWall_2_Ground:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:
                        case ConstructionElementType.Baseplate_Low_Heated_Spaces:
                        case ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                        case ConstructionElementType.SimplifiedToGround:
                        default:
                            if (NewBuilding.EnvelopeElements.BE_WE_ToGround == null)
                            {
                                NewBuilding.EnvelopeElements.BE_WE_ToGround = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                            }

                            return NewBuilding.EnvelopeElements.BE_WE_ToGround;
                    }
            }
        }
        /// <summary>
        /// Chooses the envelope collection for a window-like element and creates it on NewBuilding
        /// when it is missing. The tests run in order: simplified geometry, light dome, type value
        /// 1, then the incline of the host construction element.
        /// </summary>
        internal static ElementCollection GetFenestrationElementFromFenestrationType(Building NewBuilding, DIN18599Building OldBuilding, bool blIsSimplifiedsGeometryGiven, P0ConstructionElement CElement, P0FenestrationSystem FElement)
        {
            // Same early null return as for construction elements when simplified geometry already
            // has elements.
            if (blIsSimplifiedsGeometryGiven && OldBuilding.SimplifiedGeometryAssigningFromBuilding != null && OldBuilding.SimplifiedGeometryAssigningFromBuilding.ConstructionElements.Count > 0)
            {
                return null;
            }

            // Light domes get their own collection before the type value is checked.
            if (FElement is P0RoofLightDome)
            {
                if (NewBuilding.EnvelopeElements.FL_LightDomes == null)
                {
                    NewBuilding.EnvelopeElements.FL_LightDomes = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.FL_LightDomes;
            }

            // A stored type value of 1 sends the element to the mullion-transom facade collection.
            if (FElement.enumEnEV09FenestrationSystemType == 1)
            {
                if (NewBuilding.EnvelopeElements.PF_MullionTransomFacade == null)
                {
                    NewBuilding.EnvelopeElements.PF_MullionTransomFacade = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.PF_MullionTransomFacade;
            }

            // CElement must be non-null here. An incline below 60 counts as a roof window, unless
            // the host element is a gate.
            if (CElement.fIncline < 60)
            {
                // A gate host sends the element to the doors collection instead of the roof
                // windows.
                if (CElement.enEnEV09ConstructionElementType == EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)
                {
                    if (NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes == null)
                    {
                        NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                    }

                    return NewBuilding.EnvelopeElements.RK_TA_PF_DoorsAndShutterBoxes;
                }

                if (NewBuilding.EnvelopeElements.FD_RoofWindows == null)
                {
                    NewBuilding.EnvelopeElements.FD_RoofWindows = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
                }

                return NewBuilding.EnvelopeElements.FD_RoofWindows;
            }

            // Everything else, including an incline of exactly 60, goes to the vertical windows
            // collection.
            if (NewBuilding.EnvelopeElements.FA_VerticalWindows == null)
            {
                NewBuilding.EnvelopeElements.FA_VerticalWindows = new ElementCollection() { ListOfElements = new List<EnvelopeElement>() };
            }

            return NewBuilding.EnvelopeElements.FA_VerticalWindows;
        }
        /// <summary>
        /// Searches every zone's construction elements for a matching strObjectID and returns its
        /// ResultsParameter. It stops at the first match, and returns null when no element matches.
        /// </summary>
        internal static P2ResultsParameterConstructionElement GetP2HeatingCoolingFromConstructionElementsWithStringReference(DIN18599Building SOLRETEC18599Building, string id)
        {
            foreach (P0Zone Zone in SOLRETEC18599Building.Zones.Values)
            {
                foreach (P0ConstructionElement Construction in Zone.ConstructionElements.Values)
                {
                    // The ID comparison is ordinal string equality, so it is case-sensitive.
                    if (Construction.strObjectID == id)
                    {
                        return Construction.ResultsParameter;
                    }
                }
            }
            // Null here means no construction element in any zone has this ID.
            return null;
        }
        /// <summary>
        /// Same search one level deeper, through each construction element's fenestration systems.
        /// It returns the first matching ResultsParameter, or null.
        /// </summary>
        internal static P2ResultsParameterFenestrationSystem GetP2HeatingCoolingFromFenestrationSystemsWithStringReference(DIN18599Building SOLRETEC18599Building, string id)
        {
            foreach (P0Zone Zone in SOLRETEC18599Building.Zones.Values)
            {
                foreach (P0ConstructionElement Construction in Zone.ConstructionElements.Values)
                {
                    // FenestrationSystems must not be null for any construction element, because
                    // it is enumerated directly.
                    foreach (P0FenestrationSystem FensSystem in Construction.FenestrationSystems)
                    {
                        if (FensSystem.strObjectID == id)
                        {
                            return FensSystem.ResultsParameter;
                        }
                    }
                }
            }
            // Null means no fenestration system carries this ID.
            return null;
        }
    }
}
