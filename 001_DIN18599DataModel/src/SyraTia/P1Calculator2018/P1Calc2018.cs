/*
 * Specialises the base P1 calculator for a DIN 18599 building balance. It sets on-site CHP, wind
 * and PV electricity against the building's electrical demand and works out PV self-use with an
 * optional battery. It books DHW generator energy onto per-zone energy-source summaries and
 * derives final energy, primary energy, CO2, automation-class and expenditure-factor results.
 * AddUpRenewableEnergies fills the monthly alpha_f_in shares that
 * CalculateFinalEnergyInAndPrimaryEnergy reads, so it has to run first. All results are written
 * into the building and zone objects passed in, which are the only state these steps share.
 */
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using HeatingDHW=DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P1Navigator;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P4Lighting;
using BeldeRen;
using DIN18599DataModel.DIN18599Utilities;
using System;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P9Renewable;


namespace SyraTia.P1Calculator2018
{
    /// <summary>
    /// Overrides of the base P1 calculation steps. Apart from the consistency checker set in the
    /// constructor, the class keeps no state of its own: each method reads from and writes into the
    /// DIN18599Building and P0Zone objects it is given.
    /// </summary>
    public class P1Calc2018 : DIN18599P1Calculator.P1Calculator
    {
        /// <summary>
        /// Construct for <see cref="P1Calc2018"/>
        /// </summary>
        /// <param name="pAdditionalInterfaces">the interface <see cref="BeldeRen.AdditionalInterfaces"/></param>
        /// <param name="pCalculatorsInterfaces">the interface <see cref="BeldeRen.CalculatorsInterfaces"/></param>
        protected internal P1Calc2018(AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
           : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // Replaces the consistency checker with P1CheckConsistency2018, built from the same
            // two interface bundles that were handed to the base constructor.
            this.CheckConsistency = new P1CheckConsistency2018(pAdditionalInterfaces, pCalculatorsInterfaces);
        }

        #region OverwriteCalculations

        /// <summary>
        /// Splits the monthly electrical demand between on-site CHP, wind and PV, in that priority
        /// order. The used part and the fed-in surplus are recorded both on the building total and
        /// on the configured produced and feed-in energy sources. Finally each delivered electrical
        /// source gets alpha_f_in per month: the fraction of its demand still taken from outside
        /// once renewables are credited.
        /// </summary>
        protected internal override void AddUpRenewableEnergies(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // A reference building that can not have PV adds up nothing from the renewable energy system.
            if (pBuilding.IsReferenceBuilding && !CanHavePVInReferenceBuilding())
            {
                return;
            }
            else
            {
                // Refreshes the renewable unit's sums before the annual production is tested on
                // the next line.
                pBuilding.UnitRenewable.ResultsEnergy.AddUp();

                // With less than 0.1 of annual production there is nothing to distribute, so no
                // used, feed-in or alpha_f_in values are written for this building.
                if(pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod.fValue < 0.1f)
                return;

                // Q_el_in_bui collects, month by month, the final energy of every energy source
                // whose category is Electrical; this is the demand that renewable production may
                // cover.
                P0MonthlyValue Q_el_in_bui = new P0MonthlyValue();
                P1EnergySource theEnergySourceElectric;

                foreach (P1FinalEnergyValues item in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    theEnergySourceElectric = pBuilding.GetEnergySource(item.strEnergySourceID);

                    // Summaries whose ID has no matching energy source are skipped instead of
                    // failing the whole calculation.
                    if(theEnergySourceElectric == null) continue;

                    if (theEnergySourceElectric.enumCategory == (short)CategoryEnergySource.Electrical)
                    {
                        for (short iM = 0; iM < 12; iM++)
                        {
                            Q_el_in_bui[iM] += item.Q_f[iM];
                        }
                    }
                }

                Q_el_in_bui.AddUp();

                bool bCalculateSelfUse = GetCalculateSelfUseDIN18599(pBuilding);

                // With self-use, the battery capacity is first defaulted from this demand.
                // CalculateSelfUse then fills Q_f_use_PV, the PV part usable in the building, and
                // the PV allocation below uses that value in place of raw production.
                if (bCalculateSelfUse)
                {
                    this.CalculateBatteryDefaults(pBuilding, Q_el_in_bui);

                    this.CalculateSelfUse(pBuilding, Q_el_in_bui);
                }
                else
                {
                    // Without the self-use calculation, only a positive design capacity is copied
                    // into fC_eff; no capacity is derived from demand on this path.
                    if ((pBuilding.UnitRenewable.Battery != null) && (pBuilding.UnitRenewable.Battery.fC_eff_design > 0))
                    {
                        pBuilding.UnitRenewable.Battery.fC_eff =
                            pBuilding.UnitRenewable.Battery.fC_eff_design;
                    }
                }

                // Q_f_rest starts as a copy of the electrical demand and shrinks as each
                // technology covers part of it; the steps below keep it at zero or above.
                P0MonthlyValue Q_f_rest = new P0MonthlyValue(Q_el_in_bui);
                P0MonthlyValue Q_f_used = new P0MonthlyValue();

                // The building total production is added to, not overwritten, by the renewable
                // unit's monthly values.
                P1EnergyProduced theTotalEnergyFromRenewable = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod;
                P1EnergyProduced theEnergyProdBACS;

                // The unit's productions are only copied when a produced-electricity source is
                // configured. Each month the unit's PV, wind and CHP values are assigned to that
                // source, and the same values are added to the building total by the chained
                // assignment.
                if (pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedElectricalEnergy != null)
                {
                    theEnergyProdBACS = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedElectricalEnergy).Q_f_prod;

                    for (short iM = 0; iM < 12; iM++)
                    {
                        theTotalEnergyFromRenewable.Q_f_prod_PV[iM] += theEnergyProdBACS.Q_f_prod_PV[iM] = pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV[iM];
                        theTotalEnergyFromRenewable.Q_f_prod_WEA[iM] += theEnergyProdBACS.Q_f_prod_WEA[iM] = pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_WEA[iM];
                        theTotalEnergyFromRenewable.Q_f_prod_CHP[iM] += theEnergyProdBACS.Q_f_prod_CHP[iM] = pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[iM];
                    }

                    theEnergyProdBACS.AddUp();
                }

                theTotalEnergyFromRenewable.AddUp();

                P1EnergyProduced theUsedRenewableEnergyFromRenewable = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_prod_used;

                P1EnergyOut theFeedInRenewableEnergyFromRenewable = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_out;

                // Used renewable energy is booked on the produced-electricity source. Feed-in goes
                // to separate sources for PV or wind and for CHP, each looked up by the IDs held
                // in ResultsParameterBuilding.
                P1EnergyProduced theUsedRenewableBACS = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedElectricalEnergy).Q_f_prod_used;

                P1EnergyOut theFeedInPVOrWind = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInPVOrWind).Q_f_out;

                P1EnergyOut theFeedInCHP = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP).Q_f_out;


                //First CHP calculation
                float fVale = 0.0f;

                // CHP covers demand first. For one month, a rest of 300 against CHP 500 gives used
                // 300, feed-in 200 and rest 0. A rest of 300 against CHP 200 gives used 200 and
                // leaves 100 for wind and PV.
                if (theTotalEnergyFromRenewable.Q_f_prod_CHP.fValue > 0.1f)
                {
                    for (int iMonth = 0; iMonth < 12; iMonth++)
                    {
                        if (Q_f_rest[iMonth] < theTotalEnergyFromRenewable.Q_f_prod_CHP[iMonth])
                        {
                            theUsedRenewableEnergyFromRenewable.Q_f_prod_CHP[iMonth] =
                            theUsedRenewableBACS.Q_f_prod_CHP[iMonth] = Q_f_rest[iMonth];

                            fVale = theTotalEnergyFromRenewable.Q_f_prod_CHP[iMonth] - Q_f_rest[iMonth];

                            // Surpluses of 0.01 or less are not written as feed-in, so tiny
                            // remainders from float arithmetic do not show up as exported energy.
                            if (fVale > 0.01f)
                            {
                                theFeedInRenewableEnergyFromRenewable.Q_f_out_CHP[iMonth] =
                                 theFeedInCHP.Q_f_out_CHP[iMonth] = fVale;
                            }

                            Q_f_rest[iMonth] = 0.0f;
                        }
                        else
                        {
                            theUsedRenewableEnergyFromRenewable.Q_f_prod_CHP[iMonth] =
                                theUsedRenewableBACS.Q_f_prod_CHP[iMonth] = theTotalEnergyFromRenewable.Q_f_prod_CHP[iMonth];

                            Q_f_rest[iMonth] = Q_f_rest[iMonth] - theTotalEnergyFromRenewable.Q_f_prod_CHP[iMonth];

                            // Keeps the remaining demand at zero or above after the subtraction.
                            if (Q_f_rest[iMonth] < 0.0f)
                            {
                                Q_f_rest[iMonth] = 0.0f;
                            }
                        }

                    }
                }

                // Wind is allocated second with the same rule, against whatever demand CHP left
                // over.
                if (theTotalEnergyFromRenewable.Q_f_prod_WEA.fValue > 0.1f)
                {
                    for (int iMonth = 0; iMonth < 12; iMonth++)
                    {
                        if (Q_f_rest[iMonth] < theTotalEnergyFromRenewable.Q_f_prod_WEA[iMonth])
                        {
                            theUsedRenewableEnergyFromRenewable.Q_f_prod_WEA[iMonth] =
                            theUsedRenewableBACS.Q_f_prod_WEA[iMonth] = Q_f_rest[iMonth];

                            fVale = theTotalEnergyFromRenewable.Q_f_prod_WEA[iMonth] - Q_f_rest[iMonth];

                            if (fVale > 0.01f)
                            {
                                theFeedInRenewableEnergyFromRenewable.Q_f_out_WEA[iMonth] =
                                 theFeedInPVOrWind.Q_f_out_WEA[iMonth] = fVale;
                            }

                            Q_f_rest[iMonth] = 0.0f;
                        }
                        else
                        {
                            theUsedRenewableEnergyFromRenewable.Q_f_prod_WEA[iMonth] =
                                theUsedRenewableBACS.Q_f_prod_WEA[iMonth] = theTotalEnergyFromRenewable.Q_f_prod_WEA[iMonth];

                            Q_f_rest[iMonth] = Q_f_rest[iMonth] - theTotalEnergyFromRenewable.Q_f_prod_WEA[iMonth];

                            if (Q_f_rest[iMonth] < 0.0f)
                            {
                                Q_f_rest[iMonth] = 0.0f;
                            }
                        }

                    }

                }

                // PV is allocated last, against the demand left after CHP and wind.
                if (theTotalEnergyFromRenewable.Q_f_prod_PV.fValue > 0.1f)
                {
                    // With self-use, only Q_f_use_PV can cover demand, and both the part beyond
                    // the remaining demand and the part that cannot be self-used are fed in.
                    // Example: production 500, use 350, rest 200. This gives used 200 and feed-in
                    // 150 inside the branch, then another 150 (500 − 350) is added after it, for a
                    // feed-in of 300.
                    if (bCalculateSelfUse)
                    {
                        for (int iMonth = 0; iMonth < 12; iMonth++)
                        {
                            if (Q_f_rest[iMonth] < pBuilding.UnitRenewable.ResultsEnergy.Q_f_use_PV[iMonth])
                            {
                                theUsedRenewableEnergyFromRenewable.Q_f_prod_PV[iMonth] =
                                theUsedRenewableBACS.Q_f_prod_PV[iMonth] = Q_f_rest[iMonth];

                                fVale = pBuilding.UnitRenewable.ResultsEnergy.Q_f_use_PV[iMonth] - Q_f_rest[iMonth];

                                if (fVale > 0.01f)
                                {
                                    theFeedInRenewableEnergyFromRenewable.Q_f_out_PV[iMonth] =
                                     theFeedInPVOrWind.Q_f_out_PV[iMonth] = fVale;
                                }

                                Q_f_rest[iMonth] = 0.0f;
                            }
                            else
                            {

                                theUsedRenewableEnergyFromRenewable.Q_f_prod_PV[iMonth] = theUsedRenewableBACS.Q_f_prod_PV[iMonth] = pBuilding.UnitRenewable.ResultsEnergy.Q_f_use_PV[iMonth];

                                Q_f_rest[iMonth] = Q_f_rest[iMonth] - pBuilding.UnitRenewable.ResultsEnergy.Q_f_use_PV[iMonth];

                                if (Q_f_rest[iMonth] < 0.0f)
                                {
                                    Q_f_rest[iMonth] = 0.0f;
                                }
                            }
                            // Add the amount of PV energy that can not be used instantaneous to the
                            // feed-in of the building and of the feed-in carrier (both hold the same so far).
                            theFeedInRenewableEnergyFromRenewable.Q_f_out_PV[iMonth] = theFeedInPVOrWind.Q_f_out_PV[iMonth] += pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV[iMonth] - pBuilding.UnitRenewable.ResultsEnergy.Q_f_use_PV[iMonth];
                        }
                    }
                    else
                    {
                        // Without self-use, the full monthly PV production is matched against the
                        // remaining demand, with the same rule as for CHP and wind.
                        for (int iMonth = 0; iMonth < 12; iMonth++)
                        {
                            if (Q_f_rest[iMonth] < theTotalEnergyFromRenewable.Q_f_prod_PV[iMonth])
                            {
                                theUsedRenewableEnergyFromRenewable.Q_f_prod_PV[iMonth] =
                                theUsedRenewableBACS.Q_f_prod_PV[iMonth] = Q_f_rest[iMonth];

                                fVale = theTotalEnergyFromRenewable.Q_f_prod_PV[iMonth] - Q_f_rest[iMonth];

                                if (fVale > 0.01f)
                                {
                                    theFeedInRenewableEnergyFromRenewable.Q_f_out_PV[iMonth] =
                                     theFeedInPVOrWind.Q_f_out_PV[iMonth] = fVale;
                                }

                                Q_f_rest[iMonth] = 0.0f;
                            }
                            else
                            {
                                theUsedRenewableEnergyFromRenewable.Q_f_prod_PV[iMonth] =
                                    theUsedRenewableBACS.Q_f_prod_PV[iMonth] = theTotalEnergyFromRenewable.Q_f_prod_PV[iMonth];

                                Q_f_rest[iMonth] = Q_f_rest[iMonth] - theTotalEnergyFromRenewable.Q_f_prod_PV[iMonth];

                                if (Q_f_rest[iMonth] < 0.0f)
                                {
                                    Q_f_rest[iMonth] = 0.0f;
                                }
                            }

                        }
                    }
                }



                theUsedRenewableEnergyFromRenewable.AddUp();

                theFeedInRenewableEnergyFromRenewable.AddUp();
                theUsedRenewableEnergyFromRenewable.AddUp();
                theFeedInRenewableEnergyFromRenewable.AddUp();
                // The per-source used and feed-in objects were filled month by month above, so
                // they are summed as well before anything reads their annual values.
                theUsedRenewableBACS.AddUp();
                theFeedInPVOrWind.AddUp();
                theFeedInCHP.AddUp();

                // Each month faF_Batt_i gets the renewable energy used on the produced-electricity
                // source divided by the electrical demand, or 0 when the demand is at most 0.01.
                float[] faF_Batt_i = new float[12];

                for (int iM = 0; iM < 12; iM++)
                {
                    if (Q_el_in_bui[iM] > 0.01f)
                    {
                        faF_Batt_i[iM] = theUsedRenewableBACS[iM] / Q_el_in_bui[iM];
                    }
                    else
                    {
                        faF_Batt_i[iM] = 0;
                    }
                }

                float fRatioMonth = 0.0f;
                float fRationame = 0.0f;
                // alpha_f_in is only set for sources that are electrical, delivered
                // (TypeOfEnergySource.In) and have an annual Q_f of at least 0.1. Other sources
                // keep whatever alpha_f_in they already held.
                foreach (P1FinalEnergyValues item in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    theEnergySourceElectric = pBuilding.GetEnergySource(item.strEnergySourceID);

                    if (theEnergySourceElectric == null) continue;

                    if (theEnergySourceElectric.enumCategory == (short)CategoryEnergySource.Electrical &&
                        theEnergySourceElectric.enTypeOfEnergySource == TypeOfEnergySource.In &&
                        item.Q_f.fValue >= 0.1f)
                    {
                        for (short iM = 0; iM < 12; iM++)
                        {
                            if (Q_el_in_bui[iM] > 0.01f)
                            {
                                // fRatioMonth is this source's share of the month's electrical
                                // demand. It is snapped to 1 above 0.9991 and to 0 below 0.00001,
                                // so a building with a single electrical source gets an exact
                                // share of 1.
                                fRatioMonth = item.Q_f[iM] / Q_el_in_bui[iM];

                                if (fRatioMonth > 0.9991f)
                                {
                                    fRatioMonth = 1.0f;
                                }
                                if (fRatioMonth < 0.00001f)
                                {
                                    fRatioMonth = 0.0f;
                                }

                            }
                            else
                            {
                                faF_Batt_i[iM] = 1.0f;
                            }
                            if (item.Q_f[iM] > 0)
                            {
                                // alpha_f_in is the part of this source's demand not covered by
                                // used renewables, which are credited in proportion to its share.
                                // Example: Q_f 400 out of a demand of 1000 gives a share of 0.4;
                                // with 500 used renewable energy, (400 − 0.4 × 500) / 400 = 0.5.
                                fRationame = (item.Q_f[iM] - fRatioMonth * theUsedRenewableEnergyFromRenewable[iM]) / item.Q_f[iM];
                            }

                            item.alpha_f_in[iM] = fRationame;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Purely residential buildings follow the unit's bCalculateSelfUse flag. Other buildings
        /// need that flag and UseBatteryAlsoForNonResidentialBuildings both set; in every other
        /// case the result is false.
        /// </summary>
        internal override bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            if(pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding)
            {
                return pBuilding.UnitRenewable.bCalculateSelfUse;
            }
            else
            {
                if(pBuilding.UnitRenewable.bCalculateSelfUse)
                {
                    return pBuilding.BuildingParameters.UseBatteryAlsoForNonResidentialBuildings;
                }
                
            }
            return false;
        }

        /// <summary>
        /// Additional electricity demand is considered unless the building parameters set
        /// IgnoreAdditionalPowerDemandInPure18599.
        /// </summary>
        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            return !pBuilding.BuildingParameters.IgnoreAdditionalPowerDemandInPure18599;
        }

        /// <summary>
        /// Adds a per-area daily electricity demand to the zone's monthly Q_el. Zones with fq_el_b
        /// below 0.01, and buildings that ignore the extra demand, are left untouched.
        /// </summary>
        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.fq_el_b < 0.01f)
            {
                return;
            }

            bool bConsiderDemand = this.ConsiderAdditionalElectricityDemand(pBuilding);
            if (!bConsiderDemand)
            {
                return;
            }
            float fSum = 0.0f;
            float fMonthValue = 0.0f;

            for(short iMonth=0;iMonth<12;iMonth++)
            {
                // The monthly amount is the days of that month from Utilities × fq_el_b × fA_NGF /
                // 1000. For example, 31 days, 10 and 200 give 31 × 10 × 200 / 1000 = 62.
                fMonthValue = (float)Utilities.GetDaysPerMonth(iMonth) * pZone.ResultsParameterZone.fq_el_b * pZone.ResultsParameterZone.fA_NGF/1000.0f;

                fSum += fMonthValue;

                pZone.ResultsParameterZone.Q_el[iMonth] += fMonthValue;
            }

            // The annual value is set to the sum of the amounts added in this call.
            pZone.ResultsParameterZone.Q_el.fValue = fSum;

        }

        /// <summary>
        /// Only the ventilation auxiliary energy fQ_V_E_m of the P3 results is booked for the
        /// month; a null result adds nothing.
        /// </summary>
        protected internal override void AssignResultsP3ToFinalEnergy(P1EnergySummary pFinalZoneByESrc, P3ResultsZone P3Results, int pMonth)
        {
            if(P3Results!=null)
            pFinalZoneByESrc.Aux.Ventilation[pMonth] += P3Results.fQ_V_E_m[pMonth];
        }

        /// <summary>
        /// Adds the month's lighting net energy Q_l_b to the zone's net energy and the lighting
        /// final energy Q_l_f to its energy-source summary.
        /// </summary>
        protected internal override void AssignResultsP4ToNetAndFinalEnergy(DIN18599DataModel.P1Navigator.P1NetEnergy pNetEnergy, DIN18599DataModel.P1Navigator.P1EnergySummary pFinalZoneByESrc, P4Results theP4Results, int pMonth)
        {
            pNetEnergy.Q_l_b[pMonth] += theP4Results.Q_l_b.fValues[pMonth];
            pFinalZoneByESrc.Lighting[pMonth] += theP4Results.Q_l_f.fValues[pMonth];
        }

        /// <summary>
        /// Builds delivered final energy Q_f_in per delivered source and for the building, then
        /// converts Q_f_in, Q_f and Q_f_out with each source's conversion factor for the building
        /// and for each zone. It reads alpha_f_in, so AddUpRenewableEnergies must already have set
        /// that value for the electrical sources.
        /// </summary>
        protected internal override void CalculateFinalEnergyInAndPrimaryEnergy(DIN18599Building pBuilding)
        {
            P1EnergyIn theFinalEnergyBuilding = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in;

            P1EnergySource theEnergySource;

            foreach (P1FinalEnergyValues item in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                if (item.enTypeOfEnergySource == TypeOfEnergySource.In)
                {
                    // Q_f_in starts as this source's Q_f. For delivered electrical sources it is
                    // then scaled month by month by alpha_f_in, so only the part not covered by
                    // on-site renewables stays delivered. Example: 400 × 0.5 = 200.
                    item.Q_f_in.TransferEnergiesFrom_Q_f(item.Q_f);

                    theEnergySource = pBuilding.GetEnergySource(item.strEnergySourceID);

                    if (theEnergySource != null)
                    {
                        if (theEnergySource.enumCategory == (short)CategoryEnergySource.Electrical &&
                            theEnergySource.enTypeOfEnergySource == TypeOfEnergySource.In)
                        {
                            item.Q_f_in.MultiplyWithMonthlyFactor(item.alpha_f_in.fValues);
                        }
                    }

                    // Only sources of type In add to the building's delivered total.
                    theFinalEnergyBuilding.AddEnergy(item.Q_f_in);
                }
            }

            theFinalEnergyBuilding.AddUp();

            P1PrimaryEnergyBuilding thePrimaryEnergy = pBuilding.PrimaryEnergyNonRenewable;

            float fPEFactor = 1.0f;

            foreach (P1FinalEnergyValues item in pBuilding.FinalEnergyHs.FinalEnergyByEnergySource.Values)
            {
                // The conversion factor is divided by ff_HS_HI when that ratio exceeds 0.001 and
                // is otherwise used unchanged. Example: factor 1.1 and ratio 1.1 give 1.0.
                fPEFactor = item.fConversionFactor;

                if (item.ff_HS_HI > 0.001f)
                {
                    fPEFactor/= item.ff_HS_HI;
                }

                // All three flows (delivered, total and exported) go into the building's
                // PrimaryEnergyNonRenewable with the same factor, and this loop also covers
                // sources that are not of type In.
                thePrimaryEnergy.Q_p_in.ImportAndAddP0MonthlyValueWithFactor(item.Q_f_in, fPEFactor);
                thePrimaryEnergy.Q_p.ImportAndAddP0MonthlyValueWithFactor(item.Q_f, fPEFactor);
                thePrimaryEnergy.Q_p_out.ImportAndAddP0MonthlyValueWithFactor(item.Q_f_out, fPEFactor);

            }
            thePrimaryEnergy.Q_p_in.AddUp();
            thePrimaryEnergy.Q_p.AddUp();
            thePrimaryEnergy.Q_p_out.AddUp();

            // Each zone is converted from its own energy-source summaries with the same factor
            // rule and then summed.
            foreach (P0Zone item in pBuilding.Zones.Values)
            {
                foreach (P1EnergySummary itemEnergyByEnergySource in item.FinalEnergyHs.FinalEnergyByEnergySource.Values)
                {
                    fPEFactor = itemEnergyByEnergySource.fConversionFactor;

                    if (itemEnergyByEnergySource.ff_HS_HI > 0.001f)
                    {
                        fPEFactor /= itemEnergyByEnergySource.ff_HS_HI;

                    }

                    item.PrimaryEnergyNonRenewable.ImportAndAddP0MonthlyValueWithFactor(itemEnergyByEnergySource, fPEFactor);

                }

                item.PrimaryEnergyNonRenewable.AddUp();
            }
            
        }

        #endregion OverwriteCalculations


        #region Calculate Self Use
        /// <summary> Calculates the PV self use according to 18599. 
        ///  Results are stored in pBuilding.UnitRenewable.ResultsEnergy.  
        /// </summary>
        /// <param name="pBuilding">The building instance.</param>
        /// <param name="pCollectedDemandElPower">Input: Electrical final energy collected from the standard electrical energy sources of the building.</param>
        public void CalculateSelfUse(DIN18599Building pBuilding, P0MonthlyValue pCollectedDemandElPower)
        {
            // Every intermediate and final self-use value is written into this results object;
            // AddUpRenewableEnergies later reads the outcome through Q_f_use_PV.
            P9ResultsEnergyRenewable theMonthlyResults = pBuilding.UnitRenewable.ResultsEnergy;

            // Three appliance groups get their own weighting in the self-use formula. DLE covers
            // electric DHW generators without electric-heated storage, ESP covers electric
            // generators tied to storage, and HP covers electrically driven heat pumps.
            theMonthlyResults.Q_el_DLE = GetESourceforDrinkingWaterElectricHeater(pBuilding);

            //Q_m,el,ESP,i
            theMonthlyResults.Q_el_ESP = GetESourceForElectricalAreaSystem(pBuilding);

            //Q_m,el,HP,i
            theMonthlyResults.Q_el_Hp = GetESourceForHeatpumps(pBuilding);               
  

            theMonthlyResults.Q_el_DLE.AddUp();
            theMonthlyResults.Q_el_ESP.AddUp();
            theMonthlyResults.Q_el_Hp.AddUp();

            // Q_el_b_i is cleared and refilled from the building's total electrical final energy,
            // while Q_el_ges_i takes the demand passed in by the caller.
            theMonthlyResults.Q_el_b_i.Reset();

            for(short idx=0;idx<12;idx++)
            {
                pBuilding.UnitRenewable.ResultsEnergy.Q_el_b_i[idx] = pBuilding.FinalEnergy.TotalFinalEnergy.Q_f.Q_el[idx];

                theMonthlyResults.Q_el_ges_i[idx] = pCollectedDemandElPower[idx];
            }

            theMonthlyResults.AddUp();

            // Called again without the demand argument, so unless a design capacity exists the
            // capacity defaults from Q_el_ges_i, which has just been set to the same demand.
            this.CalculateBatteryDefaults(pBuilding);

            float P_pk;

            // eq. 5.188
            P_pk = 0.0f;

            // The installed peak power P_pk is the sum of fP_pk over every PV generator of the
            // unit.
            foreach (P9RenewableGeneratorPV item in pBuilding.UnitRenewable.GetPVGenerators())
            {
                P_pk += item.fP_pk;
            }

            // gamma_Q is peak power per annual demand × 1000. For example, 5 and 5000 give 1.
            theMonthlyResults.fgamma_Q = P_pk / theMonthlyResults.Q_el_ges_i.fValue * 1000.0f;

            // eq. 5.197
            theMonthlyResults.ff_HP = 24.0f / this.theAdditionalInterfaces.theP9MethodParameters.Get_td_HP(pBuilding.UnitRenewable.enumHeatPumpUse);

            // eq. 5.198
            theMonthlyResults.ff_ESP = 24.0f / this.theAdditionalInterfaces.theP9MethodParameters.Get_td_ESP(pBuilding.UnitRenewable.enumESPuse);

            //eq. 5.193 t-b_dis_i=18

            float Cb_eff_kWh_per_kWp = 0;

            // Cb_eff_kWh_per_kWp is the effective capacity divided by the discharge time for the
            // battery type; without a battery it stays 0.
            if(pBuilding.UnitRenewable.bHasBattery)
            {
                Cb_eff_kWh_per_kWp = pBuilding.UnitRenewable.Battery.fC_eff / this.theAdditionalInterfaces.theP9MethodParameters.Get_tDis(pBuilding.UnitRenewable.Battery.enumBatteryType);
            }
            
            // eq. 5.192 a
            theMonthlyResults.ff_DLE = 0.8f * (18.0f - Cb_eff_kWh_per_kWp) / 18;

            if(theMonthlyResults.ff_DLE<0)
            {
                theMonthlyResults.ff_DLE = 0.0f;
            }
            
            theMonthlyResults.AddUp();

            // These twelve fixed values overwrite the climatic zone's ft_d_PV on every call. Month
            // iM then uses ft_d_PV / 24 as a fraction, for example 12.9 / 24 ≈ 0.54 for the sixth
            // month.
            float[] faDailyPVHours = new float[] { 2.8f, 5.6f, 8.3f, 10.7f, 12.4f, 12.9f, 12.8f, 11.5f, 9.4f, 6.8f, 3.7f, 2.2f };

            pBuilding.ResultsParameterBuilding.ClimaticZone.ft_d_PV.ImportFloatArray(faDailyPVHours);

            // Self-usable PV without a battery, Q_f_use_PV_oB, is the smaller of PV production and
            // ft_d_PV / 24 times an adjusted demand. That adjusted demand is the total demand,
            // minus ff_DLE × DLE demand, plus (ff_HP − 1) × heat pump demand and (ff_ESP − 1) ×
            // storage demand. Example with no HP or ESP: production 300, fraction 0.5, demand 400,
            // DLE 50 with ff_DLE 0.8 gives min(300, 0.5 × 360) = 180.
            for (short iM = 0; iM < 12; iM++)
            {

                // eq. 5.189
                float value = System.Math.Min(theMonthlyResults.Q_f_prod_PV[iM],
                   pBuilding.ResultsParameterBuilding.ClimaticZone.ft_d_PV[iM] / 24.0f * (        theMonthlyResults.Q_el_ges_i[iM]                    // Q_el_ges_i
                                                                                                    - theMonthlyResults.ff_DLE         * theMonthlyResults.Q_el_DLE[iM] // ff_DLE
                                                                                                    + (theMonthlyResults.ff_HP - 1.0f) * theMonthlyResults.Q_el_Hp[iM]      // ff_HP, Q_el_Hp
                                                                                                    + (theMonthlyResults.ff_ESP - 1.0f) * theMonthlyResults.Q_el_ESP[iM])); // ff_ESP, Q_el_ESP

                theMonthlyResults.Q_f_use_PV_oB[iM] = value;

            }

            theMonthlyResults.Q_f_use_PV_oB.AddUp();

            // CalculateBattery reads the annual Q_f_use_PV_oB, so it must run after the sum above.
            // It sets ff_Batt, which is 1 when there is no battery.
            this.CalculateBattery(pBuilding);

            for (int iM = 0; iM < 12; iM++)
            {
                // Self-use with the battery is Q_f_use_PV_oB × ff_Batt, capped at the month's PV
                // production. For example, 180 × 1.5 = 270 stays, while 180 × 2 = 360 is cut to a
                // production of 300.
                theMonthlyResults.Q_f_use_PV[iM] = theMonthlyResults.Q_f_use_PV_oB[iM] * theMonthlyResults.ff_Batt;

                if (theMonthlyResults.Q_f_use_PV[iM] > theMonthlyResults.Q_f_prod_PV[iM])
                {
                    theMonthlyResults.Q_f_use_PV[iM] = theMonthlyResults.Q_f_prod_PV[iM];
                }

            }

            theMonthlyResults.Q_f_use_PV.AddUp();

        }

        /// <summary>
        /// Sets the default battery efficiency and the effective battery capacity
        /// </summary>
        /// <param name="pBuilding">The building instance.</param>
        /// <param name="pElInBuilding">Electrical energy demand of the building, if known.</param>
        protected internal virtual void CalculateBatteryDefaults(DIN18599Building pBuilding, P0MonthlyValue pElInBuilding = null)
        {
            // Nothing is set when the unit has no battery.
            if (pBuilding.UnitRenewable.bHasBattery)
            {
                P9RenewableGenerationUnit theRenUnit = pBuilding.UnitRenewable;
                P9ResultsEnergyRenewable theMonthlyResults = theRenUnit.ResultsEnergy;
                P9Battery theBattery = theRenUnit.Battery;

                // The efficiency feta comes from the method parameters, which are given whether
                // the design efficiency is negative, the design value itself and the battery type.
                theBattery.feta = this.theAdditionalInterfaces.theP9MethodParameters.GetStandardEtaBatt(theBattery.feta_design < 0.0f, theBattery.feta_design, theBattery.enumBatteryType);

                // A positive design capacity wins and ends the method. Otherwise the capacity is
                // 0.001 × annual electrical demand, taken from pElInBuilding when given and from
                // Q_el_ges_i when not; for example, 4000 gives 4.
                if (theBattery.fC_eff_design > 0.0f)
                {
                    theBattery.fC_eff = theBattery.fC_eff_design;
                    return;
                }

                if (pElInBuilding == null)
                {
                    theBattery.fC_eff = 0.001f * theMonthlyResults.Q_el_ges_i.fValue;
                    return;
                }

                theBattery.fC_eff = 0.001f * pElInBuilding.fValue;
            }
        }

        /// <summary>
        /// Calculates battery loss Q_batloss and the battery factor ff_Batt 
        /// </summary> 
        /// <param name="pBuilding"></param>
        protected internal virtual void CalculateBattery(DIN18599Building pBuilding)
    {
        P9RenewableGenerationUnit theRenUnit = pBuilding.UnitRenewable;
        P9ResultsEnergyRenewable theMonthlyResults = theRenUnit.ResultsEnergy;

        if (theRenUnit.bHasBattery)
        {
            P9Battery theBattery = theRenUnit.Battery;

            // fc_Q is capacity per annual demand × 1000. For example, capacity 4 and demand 4000
            // give 1.
            theMonthlyResults.fc_Q = theBattery.fC_eff / theMonthlyResults.Q_el_ges_i.fValue * 1000.0f;

            // eq. 5.195
            float ln_gamma_Q = (float)System.Math.Log(theMonthlyResults.fgamma_Q);

            //ff_Batt upper bound calculation
            float ffuporBound = 0.9f * (theMonthlyResults.Q_el_ges_i.fValue - theMonthlyResults.ff_DLE * theMonthlyResults.Q_el_DLE.fValue);

            // The upper bound is 0.9 × (annual demand − ff_DLE × DLE demand) divided by
            // Q_f_use_PV_oB. The next line also limits it by production / Q_f_use_PV_oB, so the
            // boosted self-use can exceed neither 90 % of that demand nor the production.
            ffuporBound = ffuporBound / theMonthlyResults.Q_f_use_PV_oB.fValue;

            ffuporBound = System.Math.Min(ffuporBound,theMonthlyResults.Q_f_prod_PV.fValue/ theMonthlyResults.Q_f_use_PV_oB.fValue);

            // ff_Batt is the eq. 5.196 value, raised to at least 1 and then capped by the bound.
            // Example: gamma_Q 1 gives ln 0, so the value is 1.85 × fc_Q^0.25; with fc_Q 1 that is
            // 1.85 unless the bound is lower.
            theMonthlyResults.ff_Batt = System.Math.Min(
                ffuporBound,
                System.Math.Max(
                    1.0f, // Battery factor can not be smaller than 1
                    (0.2f * ln_gamma_Q + 1.85f) * (float)System.Math.Pow(theMonthlyResults.fc_Q, (0.1f * ln_gamma_Q + 0.25f)) // eq. 5.196
                    )
                );

            // The monthly battery loss is Q_f_use_PV_oB × (1 − feta) × (ff_Batt − 1), so it is
            // zero when ff_Batt is 1. For example, 180, feta 0.9 and ff_Batt 1.5 give 9.
            theMonthlyResults.Q_batloss = theMonthlyResults.Q_f_use_PV_oB * (1 - theBattery.feta) * (theMonthlyResults.ff_Batt - 1);
        }
        else
        {
            // Without a battery the losses are cleared and ff_Batt is 1, which leaves self-use at
            // Q_f_use_PV_oB.
            theMonthlyResults.Q_batloss.Reset();

            theMonthlyResults.ff_Batt = 1.0f;
        }
    }

        #endregion Calculate Self Use

        #region Calculate electric energy used from PV

        /// <summary>
        /// Sums the monthly final energy of electrically driven heat pumps. Heating units add
        /// heating plus DHW final energy (fQ_h_f + fQ_w_f), while DHW units add only fQ_w_f. Heat
        /// pumps with other drive types are skipped.
        /// </summary>
        protected P0MonthlyValue GetESourceForHeatpumps(DIN18599Building pBuilding)
        {
            //Q_m,el,HP,i
            P0MonthlyValue value = new P0MonthlyValue();

            foreach (HeatingDHW.P5HeatGenerationUnit item in pBuilding.UnitHeating.Values)
            {
                foreach (HeatingDHW.P58HeatGeneratorComponent generator in item.Generators)
                {
                    if (generator is HeatingDHW.P58HeatGeneratorHeatPumpComponent)
                    {
                        HeatingDHW.P58HeatGeneratorHeatPump theGen = generator.Generator as HeatingDHW.P58HeatGeneratorHeatPump;

                        if (theGen.enumHeatPumpDrive == (short)HpHeatPumpDrive.ElectricDriven)
                        {
                            value += ((generator as HeatingDHW.P58HeatGeneratorHeatPumpComponent).fQ_h_f +
                                (generator as HeatingDHW.P58HeatGeneratorHeatPumpComponent).fQ_w_f);
                        }
                    }

                }
            }

            foreach (HeatingDHW.P8DHWGenerationUnit item in pBuilding.UnitDHW.Values)
            {
                foreach (HeatingDHW.P58HeatGeneratorComponent generator in item.Generators)
                {
                    if (generator is HeatingDHW.P58HeatGeneratorHeatPumpComponent)
                    {
                        HeatingDHW.P58HeatGeneratorHeatPump theGen = generator.Generator as HeatingDHW.P58HeatGeneratorHeatPump;

                        if (theGen.enumHeatPumpDrive == (short)HpHeatPumpDrive.ElectricDriven)
                        {
                            value += (generator as HeatingDHW.P58HeatGeneratorHeatPumpComponent).fQ_w_f;
                        }
                    }
                }
            }
                

            return value;
        }

        /// <summary>
        /// Sums the energy of electric generators that work with storage. Heating units that have
        /// any storage add fQ_outg_h_g of their electric generators; DHW units whose first storage
        /// is electric-heated add generator output plus losses fQ_x.
        /// </summary>
        protected P0MonthlyValue GetESourceForElectricalAreaSystem(DIN18599Building pBuilding)
        {
            //Q_m,el,ESP,i
            P0MonthlyValue value = new P0MonthlyValue();

            foreach (HeatingDHW.P5HeatGenerationUnit itemP5 in pBuilding.UnitHeating.Values)
            {
                if (itemP5.Storage.Count != 0)
                {
                    foreach (HeatingDHW.P58HeatGeneratorComponent generator in itemP5.Generators)
                    {
                        if (generator.Generator is HeatingDHW.P5HeatGeneratorElectric)
                        {
                            value += generator.fQ_outg_h_g;
                        }
                    }
                }
            }

            foreach (HeatingDHW.P8DHWGenerationUnit item in pBuilding.UnitDHW.Values)
            {
                if (item.Storage.Count != 0 && (item.Storage[0] as HeatingDHW.P58StorageComponent).Storage.enumDHWStorageType == (short)HsDHWStorageType.ElectricHeated)
                {
                    foreach (HeatingDHW.P58HeatGeneratorComponent generator in item.Generators)
                    {
                        if (generator.Generator is HeatingDHW.P8DHWGeneratorElectric)
                        {
                            value += generator.fQ_outg_g +
                             generator.ResultsEnergy.fQ_x;
                        }
                    }
                }
            }


            return value;
        }


        /// <summary>
        /// The DHW counterpart of GetESourceForElectricalAreaSystem. It takes electric DHW
        /// generators in units with no storage, or whose first storage is not electric-heated, and
        /// adds their output plus losses. Because the two conditions are complementary, each
        /// electric DHW generator lands in exactly one of the two sums.
        /// </summary>
        protected P0MonthlyValue GetESourceforDrinkingWaterElectricHeater(DIN18599Building pBuilding)
        {
            //Q_m,el,DLE,i
            P0MonthlyValue value = new P0MonthlyValue();

            foreach (HeatingDHW.P8DHWGenerationUnit item in pBuilding.UnitDHW.Values)
            {
                if (item.Storage.Count == 0 || (item.Storage[0] as HeatingDHW.P58StorageComponent).Storage.enumDHWStorageType != (short)HsDHWStorageType.ElectricHeated)
                {
                    foreach (HeatingDHW.P58HeatGeneratorComponent generator in item.Generators)
                    {
                        if (generator.Generator is HeatingDHW.P8DHWGeneratorElectric)
                        {
                            value += generator.fQ_outg_g +
                             generator.ResultsEnergy.fQ_x;
                        }
                    }
                }
            }

          
            return value;
        }
        #endregion Calculate electric energy used from PV

        #region FinalEnergyValuesMethods

        /// <summary>
        /// Books one DHW unit's energy onto the zone's per-source summaries, scaled by the zone's
        /// monthly share pRatioZone. Each generator's final energy goes to its energy source,
        /// defaulting to the heating source. Environmental, solar or recovered heat goes to its
        /// produced-energy source, defaulting to the produced thermal source. A linked heating unit
        /// is then scanned for generators that also serve DHW.
        /// </summary>
        protected internal override void FinalEnergyZoneByEnergySourceDHW(P0Zone pZone, float[] pRatioZone, HeatingDHW.P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            float[] Qf_el = new float[12];
            float[] Qx_g = new float[12];

            float[] Qe_el = new float[12];

            float[] Qg_outg_w = new float[12];

            P1EnergySummary theEnergySourceFinal;
            P1EnergySummary theEnergySourceWaste;

            foreach (HeatingDHW.P58HeatGeneratorComponent itemGen in pUnit.Generators)
            {
                // For CHP generators this lookup can create or update a CoGen energy source on the
                // building, so the call also changes the building.
                string strEnergySourceID = GetEnergySourceForGenerator(itemGen, pBuilding);

                theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                pBuilding.GetEnergySourceOrDefault(strEnergySourceID, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating));

                 theEnergySourceWaste = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(itemGen.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));


                for (short iM = 0; iM < 12; iM++)
                {
                    // Qf_el holds the energy obtained from fuel (or electrical energy in some cases)
                    // Qe_el holds the energy obtained from the environment, solar irradiation or heat recovery
                    // Qx_g and Qg_outg_w hold the losses and the output of the current generator without own final energy
                    Qx_g[iM] = 0.0f;
                    Qg_outg_w[iM] = 0.0f;
                    // Final and environmental energy depend on the generation type. Electric DHW
                    // heaters and boilers count output plus losses; CHP, heat pumps and sorption
                    // heat pumps count their DHW final energy. Ventilation heat pumps count their
                    // heat pump share, with recovered heat booked as environmental energy, and
                    // solar generators count only environmental energy.
                    if (itemGen.enumGenerationType == (short)HgHeatGenerationType.DHWElectric)
                    {
                        Qf_el[iM] = itemGen.fQ_outg_g[iM] + itemGen.ResultsEnergy.fQ_x[iM];
                        Qe_el[iM] = 0.0f;
                    }
                    else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                    {
                        Qf_el[iM] = (itemGen as HeatingDHW.P9CombinedHeatPowerGeneration).fQ_w_f[iM];
                        Qe_el[iM] = 0.0f;
                    }
                    else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                    {
                        Qf_el[iM] = (itemGen as HeatingDHW.P58HeatGeneratorHeatPumpComponent).fQ_w_f[iM];
                        Qe_el[iM] = (itemGen as HeatingDHW.P58HeatGeneratorHeatPumpComponent).fQ_w_in[iM];
                    }
                    else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                    {   
                        Qf_el[iM] = (itemGen as P6HeatGeneratorHeatPumpComponent).fQ_rv_w_f_WP[iM];
                        Qe_el[iM] = (itemGen as P6HeatGeneratorHeatPumpComponent).fQ_rv_w_reg[iM];
                    }else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.Solar)
                    {
                        Qf_el[iM] = 0.0f;
                        Qx_g[iM] = 0.0f;
                        Qg_outg_w[iM] = 0.0f;
                        Qe_el[iM] =(itemGen as HeatingDHW.P58HeatGeneratorSolarComponent).fQ_w_sol[iM];
                    }
                    else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.Boiler)
                    {
                        Qf_el[iM] = itemGen.fQ_outg_g[iM] + itemGen.ResultsEnergy.fQ_x[iM];
                        Qe_el[iM] = 0.0f;
                    }
                    else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.SorptionGasHeatPump)
                    {
                        Qf_el[iM] = (itemGen as HeatingDHW.P58HeatGeneratorSorptionHeatPumpComponent).Qw_f[iM];
                        Qe_el[iM] = 0.0f;
                    }
                    else if (itemGen.enGenerationType == HgHeatGenerationType.DHWLinkedToHeating)
                    { 

                        // Generators linked to heating book DHW output plus losses as final
                        // energy. Qx_g and Qg_outg_w are filled too, but the fallback below only
                        // adds them when Qf_el is at most 0.001.
                        Qf_el[iM] = itemGen.fQ_outg_w_g[iM] + itemGen.ResultsEnergy.fQ_x[iM];

                        Qx_g[iM] = itemGen.ResultsEnergy.fQ_x[iM];
                        Qe_el[iM] = 0.0f;

                        Qg_outg_w[iM] += itemGen.fQ_outg_w_g[iM];

                    }
                    else if (itemGen.enGenerationType == HgHeatGenerationType.DHWStation)
                    {
                        // DHW stations have no final energy of their own unless their backup
                        // heating is electric; in that case the backup output Q_w_outg_bu counts.
                        Qe_el[iM] = 0.0f;

                        Qg_outg_w[iM] += itemGen.fQ_outg_w_g[iM];


                        Qf_el[iM] = 0.0f;

                        if ((itemGen.Generator as HeatingDHW.P8DHWGeneratorStation).bBackupHeatingElectric)
                        {
                            Qf_el[iM] += (itemGen as HeatingDHW.P8DHWGeneratorStationComponent).Q_w_outg_bu[iM];
                        }
                    }
                    else
                    {
                        // Other types book no final energy here; their losses and output are
                        // collected for the fallback below.
                        Qf_el[iM] = 0.0f;

                        Qx_g[iM] += itemGen.ResultsEnergy.fQ_x[iM];
                        Qg_outg_w[iM] += itemGen.fQ_outg_w_g[iM];

                        Qe_el[iM] = 0;
                    }

                    // Example: Qf_el 100 with a zone share of 0.25 adds 25 to the final source's
                    // DHW value for that month.
                    theEnergySourceFinal.DHW[iM] += Qf_el[iM]* pRatioZone[iM];

                    // Generators without own final energy book their losses and output onto the
                    // final energy source.
                    if (Qf_el[iM] <= 0.001 && Qx_g[iM] > 0)
                    {
                        theEnergySourceFinal.DHW[iM] += (Qx_g[iM] + Qg_outg_w[iM]) * pRatioZone[iM];
                    }

                    // Environmental energy is only booked when a produced-energy summary was
                    // found.
                    if (theEnergySourceWaste != null)
                    {
                        theEnergySourceWaste.DHW[iM] += Qe_el[iM] * pRatioZone[iM];
                    }
                }
            }

            // A DHW unit linked to a heating unit also books the DHW parts of that unit's
            // generators, and an unknown unit ID books nothing.
            if (pUnit.OperatingData.strLinkingHeatUnitID != "")
            {
                HeatingDHW.P5HeatGenerationUnit theHeatGenerationUnit = pBuilding.GetUnitHeating(pUnit.OperatingData.strLinkingHeatUnitID);

                if (theHeatGenerationUnit != null)
                {

                    foreach (HeatingDHW.P58HeatGeneratorComponent itemGen in theHeatGenerationUnit.Generators)
                    {
                        if (itemGen != null)
                        {
                            theEnergySourceWaste = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                        pBuilding.GetEnergySourceOrDefault(itemGen.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));

                            // Combined CHP books only its DHW final energy fQ_w_f, on the source
                            // that GetEnergySourceForGenerator returns.
                            if (itemGen.enumGenerationType == (short)HgHeatGenerationType.CombinedHeatPowerGeneration)
                            {
                                HeatingDHW.P9CombinedHeatPowerGeneration theGenerator = (HeatingDHW.P9CombinedHeatPowerGeneration)itemGen;

                                if (theGenerator.bCombinedHeatingDHW)
                                {
                                    string strEnergySourceID = GetEnergySourceForGenerator(itemGen, pBuilding);

                                    theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySource(strEnergySourceID));

                                    for (short iM = 0; iM < 12; iM++)
                                    {
                                        Qf_el[iM] = theGenerator.fQ_w_f[iM];

                                        theEnergySourceFinal.DHW[iM] += Qf_el[iM] * pRatioZone[iM];

                                    }
                                }
                            }
                            else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.HeatPump)
                            {
                                HeatingDHW.P58HeatGeneratorHeatPumpComponent theGenerator = (HeatingDHW.P58HeatGeneratorHeatPumpComponent)itemGen;

                                // Combined heat pumps book DHW final energy and their
                                // environmental input fQ_w_in; the ventilation heat pump branch
                                // below adds electric reheating fQ_rv_w_outg_NH when
                                // bReheatingElectric is set.
                                if (theGenerator.bCombinedHeatPump)
                                {
                                    theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                                pBuilding.GetEnergySource(itemGen.strEnergySource));

                                    for (short iM = 0; iM < 12; iM++)
                                    {
                                        Qf_el[iM] = theGenerator.fQ_w_f[iM];

                                        theEnergySourceFinal.DHW[iM] += Qf_el[iM] * pRatioZone[iM];

                                        Qe_el[iM] = theGenerator.fQ_w_in[iM];

                                        if (theEnergySourceWaste != null)
                                        {
                                            theEnergySourceWaste.DHW[iM] += Qe_el[iM] * pRatioZone[iM];
                                        }
                                    }
                                }
                            }
                            else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.HeatPumpRV)
                            {
                                P6HeatGeneratorHeatPumpComponent theGenerator = (P6HeatGeneratorHeatPumpComponent)itemGen;

                                if (theGenerator.bCombinedHeatPump)
                                {
                                    theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                                pBuilding.GetEnergySource(itemGen.strEnergySource));

                                    for (short iM = 0; iM < 12; iM++)
                                    {
                                        Qf_el[iM] = theGenerator.fQ_rv_w_f_WP[iM];
                                        if (theGenerator.bReheatingElectric)
                                        {
                                            Qf_el[iM]+= theGenerator.fQ_rv_w_outg_NH[iM];
                                        }

                                        theEnergySourceFinal.DHW[iM] += Qf_el[iM] * pRatioZone[iM];

                                        Qe_el[iM] = theGenerator.fQ_rv_w_reg[iM];

                                        if (theEnergySourceWaste != null)
                                        {
                                            theEnergySourceWaste.DHW[iM] += Qe_el[iM]  * pRatioZone[iM];
                                        }
                                    }
                                }
                            }
                            else if (itemGen.enumGenerationType == (short)HgHeatGenerationType.SorptionGasHeatPump)
                            {
                                HeatingDHW.P58HeatGeneratorSorptionHeatPumpComponent theGenerator = (HeatingDHW.P58HeatGeneratorSorptionHeatPumpComponent)itemGen;
                                
                                if (theGenerator.LinkedDHWUnit != null)
                                {
                                    theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                                    pBuilding.GetEnergySource(itemGen.strEnergySource));

                                    string theEnergySourceProdID = itemGen.strEnergySourceProd;

                                    // A sorption heat pump without a produced-energy source gets
                                    // the building default written back onto the generator. If no
                                    // source exists even then, an error event is raised before the
                                    // lookup below.
                                    if ((theEnergySourceProdID == null) && (pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy != null))
                                    {
                                        theEnergySourceProdID = pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy.strObjectID;
                                        itemGen.strEnergySourceProd = theEnergySourceProdID;
                                    }


                                    if(theEnergySourceProdID==null)
                                    {
                                        this.theAdditionalInterfaces.theEvents.TriggerError(42, "P1_Calculator_Error_0011", "P58HeatGeneratorSorptionHeatPumpComponent", true);
                                    }
                                    theEnergySourceWaste = 
                                        pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                        pBuilding.GetEnergySource(itemGen.strEnergySourceProd));

                                    for (short iM = 0; iM < 12; iM++)
                                    {
                                        Qf_el[iM] = theGenerator.Qw_f[iM];

                                        // The environmental part is the DHW output minus final
                                        // energy. For example, 150 − 100 gives 50.
                                        Qe_el[iM] = theGenerator.fQ_outg_w_g[iM] - theGenerator.Qw_f[iM];

                                        theEnergySourceFinal.DHW[iM] += Qf_el[iM] * pRatioZone[iM];
                                        theEnergySourceWaste.DHW[iM] += Qe_el[iM] * pRatioZone[iM];
                                    }
                                }
                            }
                            else if (itemGen.enGenerationType == HgHeatGenerationType.Solar)
                            {
                                // Linked solar generators book their DHW solar yield fQ_w_sol as
                                // environmental energy.
                                HeatingDHW.P58HeatGeneratorSolarComponent theGenerator = (HeatingDHW.P58HeatGeneratorSolarComponent)itemGen;

                                theEnergySourceWaste = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                    pBuilding.GetEnergySourceOrDefault(itemGen.strEnergySourceProd, pBuilding.ResultsParameterBuilding.EnergySourceIDForProducedThermalHeatingEnergy));

                                for (short iM = 0; iM < 12; iM++)
                                {
                                    Qe_el[iM] = theGenerator.fQ_w_sol[iM];

                                    theEnergySourceWaste.DHW[iM] += Qe_el[iM] * pRatioZone[iM];

                                }
                            }   
                            else if (itemGen.enGenerationType == HgHeatGenerationType.DecentralFuelSystem)
                            {
                                theEnergySourceFinal = pZone.FinalEnergyHs.GetFinalEnergyByEnergySource(
                                                                   pBuilding.GetEnergySource(itemGen.strEnergySource));
                                for (short iM= 0; iM<12; iM++)
                                {
                                    // Decentral fuel systems book DHW output plus the
                                    // ResultsEnergyDHW losses as final energy.
                                    Qf_el[iM] = itemGen.fQ_outg_w_g[iM] + itemGen.ResultsEnergyDHW.fQ_x[iM];

                                    theEnergySourceFinal.DHW[iM] += Qf_el[iM] * pRatioZone[iM];

                                    Qe_el[iM] = 0.0f;
                                }
                            }
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Returns the ID of the energy source that a generator's final energy is booked on. CHP
        /// and DHW station components get special handling, and every other generator uses its own
        /// strEnergySource.
        /// </summary>
        protected internal override string GetEnergySourceForGenerator(HeatingDHW.P58HeatGeneratorComponent gen, DIN18599Building pBuilding)
        {
            if (gen is HeatingDHW.P9CombinedHeatPowerGeneration)
            {
                HeatingDHW.P9CombinedHeatPowerGeneration theGen = gen as HeatingDHW.P9CombinedHeatPowerGeneration;

                if (theGen.bAccountElectricalEnergyCHPInP1)
                {
                    return gen.strEnergySource;
                }
                else
                {
                    // Otherwise each CHP gets its own fuel-category delivered source, with the ID
                    // "CoGen_" plus its object ID and both primary energy factors set to the
                    // generator's ff_p. It is created on first use and updated afterwards, so
                    // repeated calls keep one such source per generator.
                    P1EnergySource theEnSource = pBuilding.GetEnergySource("CoGen_" + gen.strObjectID);

                    if (theEnSource == null)
                    {
                        theEnSource = pBuilding.NewEnergySource("CoGen_" + gen.strObjectID,

                            "Primärenergiefaktor " + gen.strName, 
                            CategoryEnergySource.Fuel,
                            TypeOfEnergySource.In, theGen.ff_p, theGen.ff_p, 1.0f);
                    }
                    else
                    {
                        theEnSource.ff_p_notRenewable = theGen.ff_p; 
                        theEnSource.ff_p_total= theGen.ff_p;
                    }

                    // The CO2 factor is copied from the generator on every call, whether the
                    // source was just created or already existed.
                    theEnSource.fCO2= theGen.fCO2;

                    return theEnSource.strObjectID;
                }
            }
            else if (gen is HeatingDHW.P8DHWGeneratorStationComponent)
            {
                // DHW stations with an empty or null source fall back to the building's electrical
                // energy source.
                if (gen.strEnergySource == (string)"" || gen.strEnergySource == null)
                {

                    return pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy.strObjectID;
                }
                else
                {
                    return gen.strEnergySource;
                }
            }
            else
            {
                return gen.strEnergySource;
            }
        }
        #endregion FinalEnergyValuesMethods

        #region CalculateBalance

        /// <summary>
        /// Accumulates delivered energy at the system boundary from the FinalEnergyHi summaries
        /// into the final, primary and CO2 balances, each with a per-source breakdown, then calls
        /// BalanceInAndOut on all three.
        /// </summary>
        protected internal override void CalculateBalancesAtSystemBoundaries(DIN18599Building pBuilding)
        {
            P1EnergyBalanceSystemBoundary theFinalEnergy = pBuilding.FinalEnergyBalanceAtSystemBoundary;

            P1EnergyBalanceSystemBoundary thePrimaryEnergy = pBuilding.PrimaryEnergyBalanceAtSystemBoundary;

            P1EnergyBalanceSystemBoundary theCo2Equivalent = pBuilding.Co2BalanceAtSystemBoundary;

            P1EnergySource theEnergySource = null;

            float fPEFactor = 0;
            float fCO2Factor = 0;

            foreach (P1FinalEnergyValues item in pBuilding.FinalEnergyHi.FinalEnergyByEnergySource.Values)
            {
                // Sources with an annual Q_f_in below 1 are left out of all three balances.
                if (item.Q_f_in.fValue >= 1.0f)
                {
                    theFinalEnergy.Q_in += item.Q_f_in;

                    theFinalEnergy.Q_in_ByEnergySource.Add(new P1EnergyInLCA(item));

                    theEnergySource = pBuilding.GetEnergySource(item.strEnergySourceID);

                    if (theEnergySource != null)
                    {
                        if (item.Q_f_in.fValue > 1.0f)
                        {
                            // The primary factor is the non-renewable one unless the building
                            // selects the total primary energy factor.
                            fPEFactor = theEnergySource.ff_p_notRenewable;

                            if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == TypeOfPrimaryEnergyFactor.Total)
                            {
                               fPEFactor = theEnergySource.ff_p_total;
                            }

                            thePrimaryEnergy.Q_in += item.Q_f_in * fPEFactor;
                            thePrimaryEnergy.Q_in_ByEnergySource.Add(new P1EnergyInLCA(item*fPEFactor));
                        }

                        if (item.Q_f_in.fValue > 1.0f)
                        {
                            // fCO2 is scaled by 0.001, so 200 becomes 0.2 per unit of Q_f_in.
                            fCO2Factor = item.fCO2 * 0.001f;

                            theCo2Equivalent.Q_in += item.Q_f_in * fCO2Factor;
                            theCo2Equivalent.Q_in_ByEnergySource.Add(new P1EnergyInLCA(item*fCO2Factor));
                        }
                    }

                }
            }

            pBuilding.FinalEnergyBalanceAtSystemBoundary.BalanceInAndOut();
            pBuilding.PrimaryEnergyBalanceAtSystemBoundary.BalanceInAndOut();
            pBuilding.Co2BalanceAtSystemBoundary.BalanceInAndOut();

        }

        #endregion CalculateBalance

        /// <summary>
        /// Copies each zone's heating and cooling automation class into its results. The building
        /// gets the smallest value among heated zones (and among cooled zones), starting from 4.
        /// For example, heated zones with 2 and 3 give 2, and a building with no heated zone keeps
        /// 4.
        /// </summary>
        protected internal override void DetermineAutomationClass( DIN18599Building pBuilding)
        {
            short theAutomationClassHeating = 4;
            short theAutomationClassCooling = 4;

            foreach(P0Zone theZone in pBuilding.Zones.Values)
            {
                if(theZone.ResultsParameterZone.IsHeated)
                {
                    theZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassHeating = theZone.AutomationClassForZone.enumAutomationClassHeating;
                    if (theAutomationClassHeating > theZone.AutomationClassForZone.enumAutomationClassHeating)
                    {
                        theAutomationClassHeating = theZone.AutomationClassForZone.enumAutomationClassHeating;
                    }
                }

                if (theZone.ResultsParameterZone.IsCooled)
                {
                    theZone.ResultsParameterZone.AutomationClassForZone.enumAutomationClassCooling = theZone.AutomationClassForZone.enumAutomationClassCooling;
                    if (theAutomationClassCooling > theZone.AutomationClassForZone.enumAutomationClassCooling)
                    {
                        theAutomationClassCooling = theZone.AutomationClassForZone.enumAutomationClassCooling;
                    }
                }
            }

            pBuilding.ResultsParameterBuilding.AutomationClassForBuilding.enumAutomationClassHeating = theAutomationClassHeating;
            pBuilding.ResultsParameterBuilding.AutomationClassForBuilding.enumAutomationClassCooling = theAutomationClassCooling;
        }

        protected internal override void CalculateExpenditureFactor(DIN18599Building pBuilding)
        {
            // e for each Zone
            foreach (P0Zone itemZone in pBuilding.Zones.Values)
            {
                // For each zone, output is its net energy for both factors, and input is its total
                // final or primary energy; GetExpenditureFactor derives each factor from these two
                // fields.
                itemZone.ResultsParameterZone.e_f.fOutput
                    = itemZone.ResultsParameterZone.e_p.fOutput
                    = itemZone.NetEnergy.fValue;

                itemZone.ResultsParameterZone.e_f.fInput = itemZone.FinalEnergy.TotalFinalEnergy.fValue;

                itemZone.ResultsParameterZone.e_p.fInput = itemZone.PrimaryEnergy.fValue;

                itemZone.ResultsParameterZone.e_f.GetExpenditureFactor();

                itemZone.ResultsParameterZone.e_p.GetExpenditureFactor();

            }

            // e for the building
            pBuilding.ResultsParameterBuilding.e_f.fOutput
                = pBuilding.ResultsParameterBuilding.e_p.fOutput
                = pBuilding.NetEnergy.fValue;

            // For the building, the inputs are the delivered final energy Q_f_in and the delivered
            // primary energy Q_p_in, whereas the zones use total final and total primary energy.
            pBuilding.ResultsParameterBuilding.e_f.fInput = pBuilding.FinalEnergy.TotalFinalEnergy.Q_f_in.fValue;

            pBuilding.ResultsParameterBuilding.e_p.fInput = pBuilding.PrimaryEnergy.Q_p_in.fValue;

            pBuilding.ResultsParameterBuilding.e_f.GetExpenditureFactor();

            pBuilding.ResultsParameterBuilding.e_p.GetExpenditureFactor();
        }


    }
}
