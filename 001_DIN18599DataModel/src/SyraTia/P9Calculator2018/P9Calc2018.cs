/*
 * Computes the monthly and annual results of a building's renewable and combined heat and power
 * generators: photovoltaic yield from irradiation, wind yield from Weibull-distributed wind
 * speeds, and CHP heat split, electricity, final energy and credited primary-energy and CO2
 * factors. CalculateRenewableUnit walks the building's renewable generators and its heating and
 * DHW units, runs the PV and wind routines, and sums their monthly outputs together with the
 * monthly CHP electricity into the unit's ResultsEnergy. CalculateCombinedHeatPowerGeneration
 * reads outgoing heat from the heating or DHW operating data and splits it between CHP and peak
 * generator. It branches to Calculate_Stack for fuel cells and then spreads the annual results
 * over the months. When the building already holds ResultsGEG20, CHP electricity is neither
 * accounted as production nor summed into the renewable unit.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P9Renewable;
using DIN18599DataModel.DIN18599Utilities;
using BeldeRen;
using System;
using System.Linq;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P9Renewable = DIN18599DataModel.P9Renewable;
using P10BoundaryConditions = DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using P1Navigator = DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace SyraTia.P9Calculator2018
{
    /// <summary>
    /// Overrides the renewable and CHP hooks of the base calculator; results are written directly
    /// into the generator and building model objects it receives, and the only shared state is
    /// theAdditionalInterfaces, which supplies parameter tables and the optional event sink for
    /// errors and warnings.
    /// </summary>
    public class P9Calc2018 : DIN18599P9Calculator.P9Calculator
    {
        /// <summary>
        /// Initializes the new generic calculator for 18599
        /// </summary>
        /// <param name="pAdditionalInterfaces">interface to base information about 18599 object</param>
        protected internal P9Calc2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces) { }

        /// <summary>
        /// Rebuilds the renewable unit's monthly production from scratch on each call. CHP
        /// electricity is read from each CHP's Q_f_prod_CHP, which
        /// CalculateCombinedHeatPowerGeneration fills, so that method must already have run for the
        /// summed CHP values to be current.
        /// </summary>
        protected internal override void CalculateRenewableUnit(P0GeneralModel.DIN18599Building pBuilding)
        {
            // Clearing first keeps repeated calls from adding onto the previous run's monthly
            // sums.
            pBuilding.UnitRenewable.ResultsEnergy.Reset();
            foreach (P9Renewable.P9RenewableGenerator gen in pBuilding.UnitRenewable.Generators)
            {
                if (gen is P9Renewable.P9RenewableGeneratorPV)
                {
                    // PV falls back to the reference climate of the building parameters; the
                    // building's own local climate replaces it only when CanUseLocalClimateForPV
                    // allows it and a local climate is set.
                    P10ClimaticZone Climate = pBuilding.ResultsParameterBuilding.ClimaticZone;
                    if (CanUseLocalClimateForPV(pBuilding) && pBuilding.ClimaticZone != null)
                    {
                        Climate = pBuilding.ClimaticZone;
                    }
                    CalculatePV(gen as P9Renewable.P9RenewableGeneratorPV, Climate);
                    for (int iMonth = 0; iMonth < 12; iMonth++)
                    { pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV[iMonth] += gen.ResultsEnergy.fValues[iMonth]; }
                }
                else if (gen is P9Renewable.P9RenewableGeneratorWind)
                {
                    // Wind always uses the reference climate, never the local one.
                    CalculateWind(gen as P9Renewable.P9RenewableGeneratorWind, pBuilding.ResultsParameterBuilding.ClimaticZone);
                    for (int iMonth = 0; iMonth < 12; iMonth++)
                    { pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_WEA[iMonth] += gen.ResultsEnergy.fValues[iMonth]; }
                }
            }
            // CHP generators can sit in heating units and in DHW units, so both collections are
            // scanned; each CHP adds its monthly electricity only when it is set to be accounted
            // in P1 and no GEG20 result exists.
            foreach (P5HeatGenerationUnit unit in pBuilding.UnitHeating.Values)
            {
                foreach (P58HeatGeneratorComponent gen in unit.Generators)
                {
                    if (gen is P9CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration CHP = gen as P9CombinedHeatPowerGeneration;
                        if (CHP.bAccountElectricalEnergyCHPInP1 && pBuilding.ResultsGEG20 == null)
                        {
                            for (int iMonth = 0; iMonth < 12; iMonth++)
                            { pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[iMonth] += CHP.Q_f_prod_CHP[iMonth]; }
                        }
                    }
                }
            }
            foreach (P8DHWGenerationUnit unit in pBuilding.UnitDHW.Values)
            {
                foreach (P58HeatGeneratorComponent gen in unit.Generators)
                {
                    if (gen is P9CombinedHeatPowerGeneration)
                    {
                        P9CombinedHeatPowerGeneration CHP = gen as P9CombinedHeatPowerGeneration;
                        if (CHP.bAccountElectricalEnergyCHPInP1 && pBuilding.ResultsGEG20 == null)
                        {
                            for (int iMonth = 0; iMonth < 12; iMonth++)
                            { pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_CHP[iMonth] += CHP.Q_f_prod_CHP[iMonth]; }
                        }
                    }
                }
            }
            // Builds the unit's totals after all monthly contributions have been added.
            pBuilding.UnitRenewable.AddUp();
        }

        /// <summary>
        /// Derives beta (CHP share of heat), C (electricity per unit of CHP heat), CHP efficiency,
        /// final energy and, when CHP electricity is not accounted separately, a credited
        /// primary-energy factor and CO2 factor. The heat base is the annual outgoing heat of the
        /// heating or DHW operating data, plus a linked DHW unit for combined heating generators,
        /// divided by the network efficiency feta_HN. Fuel cells take their beta, efficiencies and
        /// factors from Calculate_Stack; all types end in the shared monthly distribution.
        /// </summary>
        protected internal override void CalculateCombinedHeatPowerGeneration(P9CombinedHeatPowerGeneration pGenerator, P58OperatingData pOP, P0GeneralModel.DIN18599Building pBuilding, P58Enums.HeatingDHW pType, P58GenerationUnit pUnit)
        {
            P5OperatingData HeatData;
            P8OperatingData DHWData;
            P0MonthlyValue HeatingValueMonthly = new P0MonthlyValue();
            P0MonthlyValue DHWValueMonthly = new P0MonthlyValue();
            float fHeatingValueAnnual = 0.0f;                   // in kWh/(m²a)
            float fOutgValueAnnual = 0.0f;
            float[] fFactorMonth = new float[12];
            // A local copy is used so that a present GEG20 result can switch the accounting off
            // for this run without changing the generator's stored input.
            bool bAccountElectricalEnergyCHPInP1 = pGenerator.bAccountElectricalEnergyCHPInP1;
            if (pBuilding.ResultsGEG20 != null)
            {
                bAccountElectricalEnergyCHPInP1 = false;
            }
            // If strEnergySource is not found, the building's heating energy source is used;
            // ff_HsHi is stored before branching because the table path below divides the
            // efficiency by it.
            P1Navigator.P1EnergySource EnergySource = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
            pGenerator.ff_HsHi = EnergySource.ff_HS_HI;

            if (pType == P58Enums.HeatingDHW.Heating)
            {
                HeatData = (P5OperatingData)pOP;
                // Operating data is summed over the months before its monthly outgoing heat is
                // read, and it is flagged as CHP-supplied.
                HeatData.AddUpMonth();
                HeatData.Configuration.bCHP = true;
                for (short iMonth = 0; iMonth < 12; iMonth++)
                {
                    HeatingValueMonthly[iMonth] = HeatData.Monthly[iMonth].fQ_x_outg;
                }
                fOutgValueAnnual = HeatData.ft_h_rL;
                // A linked DHW unit makes the generator serve both heating and hot water, so its
                // monthly DHW heat joins the heat base and the generator is marked as combined.
                if (pGenerator.LinkedDHWUnit != null)
                {
                    pGenerator.bCombinedHeatingDHW = true;
                    DHWData = pGenerator.LinkedDHWUnit.OperatingData;
                    DHWData.AddUpMonth();
                    DHWData.bCHP = true;
                    for (short iMonth = 0; iMonth < 12; iMonth++)
                    {
                        DHWValueMonthly[iMonth] = DHWData.Monthly[iMonth].fQ_w_outg;
                    }
                    fOutgValueAnnual += (DHWData.ft_nutz_d - DHWData.fd_h_rB) * DHWData.ft_nutz_d;
                }
                // For heating, fHeatingValueAnnual holds the operating data's fd_h_rB value; the
                // DHW branch below takes the same field from the DHW data. Calculate_Stack later
                // uses it as a count of days.
                fHeatingValueAnnual = HeatData.fd_h_rB;
            }
            else if (pType == P58Enums.HeatingDHW.DHW)
            {
                DHWData = (P8OperatingData)pOP;
                DHWData.AddUpMonth();
                DHWData.bCHP = true;
                for (short iMonth = 0; iMonth < 12; iMonth++)
                {
                    DHWValueMonthly[iMonth] = DHWData.Monthly[iMonth].fQ_w_outg;
                }
                fOutgValueAnnual += (DHWData.ft_nutz_d - DHWData.fd_h_rB) * DHWData.ft_nutz_d;
                fHeatingValueAnnual = DHWData.fd_h_rB;
            }
            HeatingValueMonthly.AddUp();
            DHWValueMonthly.AddUp();
            // Total heat to cover from heating and DHW together, before network losses are added.
            float fHeatValueSum = HeatingValueMonthly.fValue + DHWValueMonthly.fValue;
            // Monthly factors are the share of each month in the yearly heat, e.g. 2000 + 200 in a
            // month of a 20000 total gives 0.11; with zero total they stay 0.
            if (fHeatValueSum > 0.0f)
            {
                for (short iMonth = 0; iMonth < 12; iMonth++)
                {
                    fFactorMonth[iMonth] = (HeatingValueMonthly[iMonth] + DHWValueMonthly[iMonth]) / fHeatValueSum;
                }
            }
            // A design value below 0.0001 counts as not given. The network efficiency is then heat
            // / (heat + fQ_Netz_a), so dividing by it adds the network loss back: heat 10000 and
            // loss 500 give 0.952, and fHeatValueSum becomes 10500.
            if (pGenerator.feta_HN_design < 0.0001f)
            { pGenerator.feta_HN = fHeatValueSum / (fHeatValueSum + pGenerator.fQ_Netz_a); }
            else
            { pGenerator.feta_HN = pGenerator.feta_HN_design; }
            fHeatValueSum /= pGenerator.feta_HN;

            if (pGenerator.enumCHPType == (short)P58Enums.HgCHPType.FuelCell)
            {
                Calculate_Stack(pGenerator, pBuilding, DHWValueMonthly, fHeatValueSum, fHeatingValueAnnual, bAccountElectricalEnergyCHPInP1);
            }
            else
            {
                // OtherCHP takes beta and C from input or standard values; with
                // bCalculateLoadingLevelCHP set, beta is instead derived from CHP efficiency,
                // firing input and operating time, and capped at 1.
                if (pGenerator.enumCHPType == (short)P58Enums.HgCHPType.OtherCHP)
                {
                    pGenerator.fbeta = Standard_beta_CombinedHeatPowerGeneration(pGenerator.bbeta_Standard, pGenerator.fbeta);
                    pGenerator.fC = Standard_C_CombinedHeatPowerGeneration_2018(pGenerator.bC_Standard, pGenerator.fC, pGenerator.fP_el_CHP);

                    if (pGenerator.bCalculateLoadingLevelCHP)
                    {
                        if ((1.0f - pGenerator.fC) * fHeatValueSum > 0.0f)
                        {
                            pGenerator.fbeta = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fOutgValueAnnual / ((1.0f + pGenerator.fC) * fHeatValueSum);
                            if (pGenerator.fbeta > 1.0000f) { pGenerator.fbeta = 1.0f; }
                        }
                    }
                }
                else
                {
                    // Non-OtherCHP types report an error for storage volume below 0.3 or thermal
                    // power above 20, but the calculation continues.
                    if (pGenerator.fV_PS < 0.3f && theAdditionalInterfaces.theEvents != null)
                    { theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0035", "VPS"); }
                    if (pGenerator.fP_th_CHP > 20.0f && theAdditionalInterfaces.theEvents != null)
                    { theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0035", "Pth,CHP"); }

                    // Micro CHPs get further range checks on annual heat, annual DHW heat, storage
                    // volume and thermal power, each only reported through the event sink.
                    if (pGenerator.enumCHPType == (short)P58Enums.HgCHPType.MicroCHP)
                    {
                        if (fHeatValueSum > 50000.0f || fHeatValueSum < 4000.0f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0034", "Qoutg,a");
                            }
                        }
                        if (DHWValueMonthly.fValue > 0.0f)
                        {
                            if (DHWValueMonthly.fValue > 10000.0f || DHWValueMonthly.fValue < 1000.0f)
                            {
                                if (theAdditionalInterfaces.theEvents != null)
                                {
                                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0034", "Qw,outg,a");
                                }
                            }
                        }
                        if (pGenerator.fV_PS > 3.0f || pGenerator.fV_PS < 0.3f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0034", "VPS");
                            }
                        }
                        if (pGenerator.fP_th_CHP > 20.0f || pGenerator.fP_th_CHP < 2.0f)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0034", "Pth,CHP");
                            }
                        }
                        // Beta comes from a closed correlation in heat demand, DHW demand, storage
                        // volume and thermal power, with demands scaled by 10000. S divides by the
                        // DHW sum, so this path relies on a nonzero DHW demand and storage volume.
                        float R = 0.14f * fHeatValueSum / 10000.0f - 0.45f * fHeatValueSum / 10000.0f * fHeatValueSum / 10000.0f / pGenerator.fP_th_CHP;
                        float S = -0.15f / (pGenerator.fV_PS * fHeatValueSum / 10000.0f * DHWValueMonthly.fValue / 10000.0f);
                        float Mue = (float)System.Math.Pow((DHWValueMonthly.fValue / 10000.0f / 1.25f), 7.39f / pGenerator.fP_th_CHP);
                        float T = 0.22f * pGenerator.fP_th_CHP * (float)System.Math.Pow((DHWValueMonthly.fValue / 1.25f / 10000.0f), 0.02f * fHeatValueSum / 10000.0f);
                        pGenerator.fbeta = 1.0f - (1.0f - (float)System.Math.Exp(R) + (1.0f - (float)System.Math.Exp(S)) * Mue) / (float)System.Math.Exp(T);
                    }
                    else
                    {
                        // Other CHP types read beta, C and the efficiency from the parameter table
                        // at indices 0, 1 and 2; the efficiency is divided by ff_HsHi.
                        pGenerator.fbeta = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 0);
                        pGenerator.fC = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 1);
                        pGenerator.feta_CHP = theAdditionalInterfaces.theP58MethodParameters.Get_MicroCHP_2018(pGenerator.enumCHPType, 2) / pGenerator.ff_HsHi;
                    }
                }

                // Beta above 1 only raises a warning; it is not clamped on this path.
                if (pGenerator.fbeta > 1.0000f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 30, "P58_Calculator_Warning_0007", "BHKW: der Nutzungsgrad ist zu hoch angegeben, d.h. es ergibt sich ein Belastungsgrad KWK-Anlage > 1.");
                    }
                }
                // calculate energetic outputs and the energy source related input
                pGenerator.fQ_h_outg_HP_a = (1.0f - pGenerator.fbeta) * fHeatValueSum;
                // Example: heat base 10500 and beta 0.6 give 6300 from the CHP and 4200 from the
                // peak generator; with C 0.43 the electricity is 2709.
                pGenerator.fQ_h_outg_CHP_a = pGenerator.fbeta * fHeatValueSum;
                pGenerator.fE_CHP_a = pGenerator.fC * pGenerator.fQ_h_outg_CHP_a;

                // When firing capacity is given instead of an efficiency and beta is not derived,
                // the efficiency is back-calculated from CHP heat plus electricity per firing
                // capacity and operating time; a result above 1 is reported as an error.
                if (pGenerator.bCapacityInsteadOfUtilisationLevel && pGenerator.fQ_h_f_CHP_a > 0.0f && fOutgValueAnnual > 0.0f && !pGenerator.bCalculateLoadingLevelCHP)
                {
                    pGenerator.feta_CHP = (pGenerator.fE_CHP_a + pGenerator.fQ_h_outg_CHP_a) / fOutgValueAnnual / pGenerator.fQ_h_f_CHP_a;
                    if (pGenerator.feta_CHP > 1.0f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0021", "BHKW: die Feuerungsleistung ist zu niedrig angegeben, d.h. es ergibt sich ein Nutzungsgrad KWK-Anlage > 1.");
                        }
                    }
                }

                // This ratio is only used for the warning further down and stays 0 outside
                // capacity mode.
                float fFeuerungsleistung = 0.0f;
                if ((1.0f - pGenerator.fC) * fHeatValueSum > 0.0f
                    && pGenerator.bCapacityInsteadOfUtilisationLevel == true)
                {
                    fFeuerungsleistung = pGenerator.feta_CHP * pGenerator.fQ_h_f_CHP_a * fOutgValueAnnual / ((1.0f + pGenerator.fC) * fHeatValueSum);
                }

                // The next three checks depend on which inputs the chosen mode needs: an
                // efficiency when it is entered or beta is derived, and a firing capacity when
                // capacity mode or derived beta is used.
                if (pGenerator.bCapacityInsteadOfUtilisationLevel == false || pGenerator.bCalculateLoadingLevelCHP == true)
                {
                    if (pGenerator.feta_CHP > 1.0f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0004", "BHKW: die Feuerungsleistung ist zu niedrig angegeben bzw. passt nicht zum angegebenen Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta).");
                        }
                    }
                }

                if (pGenerator.bCapacityInsteadOfUtilisationLevel == false || pGenerator.bCalculateLoadingLevelCHP == true)
                {
                    if (pGenerator.feta_CHP <= 0.0f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0005", "BHKW: der Nutzungsgrad (eta_CHP) ist nicht angegeben.");
                        }
                    }
                }

                if (pGenerator.bCapacityInsteadOfUtilisationLevel == true || pGenerator.bCalculateLoadingLevelCHP == true)
                {
                    if (pGenerator.fQ_h_f_CHP_a <= 0.0f)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 31, "P58_Calculator_Error_0006", "BHKW: die Feuerungsleistung (Q_h_f_CHP) ist nicht angegeben.");
                        }
                    }
                }

                if (fFeuerungsleistung > 1.0f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, 30, "P58_Calculator_Warning_0005", "BHKW: der Anteil, der mit der KWK-Anlage zu deckenden Wärme (beta) ist größer 100%.");
                    }
                }

                // Efficiency converted with the energy source's ff_HsHi; the credit formula below
                // divides by this value.
                float fQ_in_th_CHP_a = pGenerator.feta_CHP * pGenerator.ff_HsHi;

                float f_p_WE = 0.0f;
                float f_p_FW = 0.0f;
                float CO2_WE = 0.0f;
                float CO2_FW = 0.0f;

                //fWE and fFW
                P1Navigator.P1EnergySource EnergySourceWE = pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP;
                if (EnergySourceWE != null)
                {
                    f_p_WE = EnergySourceWE.ff_p_notRenewable;
                }
                if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == P1Enums.TypeOfPrimaryEnergyFactor.Total)
                {
                    if (EnergySourceWE != null)
                    {
                        f_p_WE = EnergySourceWE.ff_p_total;
                    }
                }
                if (EnergySourceWE != null)
                {
                    CO2_WE = EnergySourceWE.fCO2;
                }


                // Same lookup and fallback as at the start of the method, now used for the fuel's
                // primary-energy and CO2 factors.
                EnergySource = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);

                f_p_FW = EnergySource.ff_p_notRenewable;
                if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == P1Enums.TypeOfPrimaryEnergyFactor.Total)
                {
                    f_p_FW = EnergySource.ff_p_total;
                }
                CO2_FW = EnergySource.fCO2;

                // With separate accounting, final energy is fuel for CHP heat and electricity:
                // e.g. C 0.43, beta 0.6, efficiency 0.85 and heat 10500 give 1.43 × 0.6 / 0.85 ×
                // 10500 ≈ 10599. Otherwise final energy equals CHP heat output and the fed-in
                // electricity is credited inside ff_p and fCO2, both floored at 0.
                if (bAccountElectricalEnergyCHPInP1)
                {
                    pGenerator.fQ_f_Bonus_a = 0.0f;
                    if (pGenerator.feta_CHP > 0.0f)
                    { pGenerator.fQ_h_f_a = ((0.0f + (1.0f + pGenerator.fC) * pGenerator.fbeta / pGenerator.feta_CHP) * fHeatValueSum); }
                }
                else
                {
                    pGenerator.fQ_f_Bonus_a = 0.0f;
                    if (pGenerator.feta_CHP > 0.0f)
                    {
                        pGenerator.fQ_h_f_a = pGenerator.fQ_h_outg_CHP_a;
                        pGenerator.ff_p = (f_p_FW * (1.0f + pGenerator.fC) / fQ_in_th_CHP_a) - (f_p_WE * pGenerator.fC);
                        pGenerator.fCO2 = (CO2_FW * (1.0f + pGenerator.fC) / fQ_in_th_CHP_a) - (CO2_WE * pGenerator.fC);
                        if (pGenerator.ff_p < 0.0f) { pGenerator.ff_p = 0.0f; }
                        if (pGenerator.fCO2 < 0.0f) { pGenerator.fCO2 = 0.0f; }
                    }
                }
            }


            // distribute monthly values
            if (fHeatValueSum > 0.0f)
            {
                // Annual results are spread by each month's share of heating or DHW heat; with a
                // zero heat base the monthly arrays are left as they were.
                for (short iMonth = 0; iMonth < 12; iMonth++)
                {
                    pGenerator.fQ_f_Bonus[iMonth] = 0.0f;

                    pGenerator.fQ_h_f[iMonth] = pGenerator.fQ_h_f_a * HeatingValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;
                    pGenerator.fQ_w_f[iMonth] = pGenerator.fQ_h_f_a * DHWValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;

                    if (bAccountElectricalEnergyCHPInP1)
                    {
                        //Monatswert der elektrischen Energie der KWK-Anlage liegt nicht vor, daher Umlegung des Jahreswertes mit Monatsfaktor
                        pGenerator.Q_f_prod_CHP[iMonth] = pGenerator.fE_CHP_a * fFactorMonth[iMonth];
                    }
                    else
                    { pGenerator.Q_f_prod_CHP[iMonth] = 0.0f; }

                    pGenerator.fQ_h_outg_CHP[iMonth] = pGenerator.fQ_h_outg_CHP_a * HeatingValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;
                    pGenerator.fQ_w_outg_CHP[iMonth] = pGenerator.fQ_h_outg_CHP_a * DHWValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;
                    pGenerator.fQ_h_outg_HP[iMonth] = pGenerator.fQ_h_outg_HP_a * HeatingValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;
                    pGenerator.fQ_w_outg_HP[iMonth] = pGenerator.fQ_h_outg_HP_a * DHWValueMonthly[iMonth] / fHeatValueSum / pGenerator.feta_HN;

                    // The generator's stored output combines the month's full heating heat with
                    // the DHW part delivered by the CHP.
                    pGenerator.fQ_outg_h_g[iMonth] = HeatingValueMonthly[iMonth]; // heat energy total (stock)
                    pGenerator.fQ_outg_w_g[iMonth] = pGenerator.fQ_w_outg_CHP[iMonth];
                    pGenerator.fQ_outg_g[iMonth] = pGenerator.fQ_outg_h_g[iMonth] + pGenerator.fQ_outg_w_g[iMonth];
                }
            }
            // Totals of all monthly arrays are built after distribution.
            pGenerator.AddUp();
        }

        /// <summary>
        /// Fuel-cell path: derives efficiencies and powers from beginning-of-life inputs, computes
        /// beta from a correlation capped by running time and by 1, scales it by a
        /// temperature-dependent limit, reduces it for standstill, and then sets CHP heat, fuel,
        /// electricity and, without separate accounting, credited ff_p and fCO2. DHWValueMonthly
        /// must already be summed, because only its annual fValue is read.
        /// </summary>
        private void Calculate_Stack(P9CombinedHeatPowerGeneration pGenerator, P0GeneralModel.DIN18599Building pBuilding, P0MonthlyValue DHWValueMonthly, float fHeatValueSum, float fHeatingValueAnnual, bool bAccountElectricalEnergyCHPInP1)
        {
            // All equivalence factors are 1, so the beginning-of-life values pass through
            // unchanged.
            float f_eq_el_th_CHP = 1.0f;
            float f_eq_th_CHP = 1.0f;
            float f_eq_P_el_Nenn = 1.0f;
            float fP_el_norm;

            // use BoL values for DHW Calculation
            pGenerator.feta_el_CHP = f_eq_el_th_CHP * pGenerator.feta_el_CHP_BOL;
            // Thermal efficiency is total efficiency minus electrical efficiency, e.g. 0.9 and
            // 0.35 give 0.55.
            pGenerator.feta_th_CHP = (f_eq_th_CHP * pGenerator.feta_CHP_BOL) - pGenerator.feta_el_CHP;

            // DHW thermal efficiency follows from the electrical efficiency scaled by 1 + DHW
            // thermal power / electrical power, less the electrical efficiency.
            pGenerator.feta_w_th_CHP = (f_eq_th_CHP * ((pGenerator.feta_el_CHP_BOL * (1.0f + pGenerator.fP_w_th_CHP_BOL / pGenerator.fP_el_CHP_BOL)))) - pGenerator.feta_el_CHP;

            pGenerator.fP_el_CHP = f_eq_P_el_Nenn * pGenerator.fP_el_CHP_BOL;
            // Thermal power follows from the efficiency ratio: 0.55 / 0.35 × 1 kW electrical gives
            // about 1.571 kW.
            pGenerator.fP_th_CHP = (pGenerator.feta_th_CHP / pGenerator.feta_el_CHP) * pGenerator.fP_el_CHP;
            pGenerator.fP_th_CHP_w = (pGenerator.feta_w_th_CHP / pGenerator.feta_el_CHP) * pGenerator.fP_el_CHP;

            if (pGenerator.bFuelCellModulates == true)
            {
                if (pGenerator.bFuelCellModulatesWithUnknownEtas == true)
                {
                    // Without known part-load efficiencies, the lower electrical power comes from
                    // a quadratic in the normalised lower DHW power, clamped at 0: a ratio of 0.5
                    // gives 0.525 of nominal electrical power.
                    fP_el_norm = pGenerator.fP_w_th_CHP_Pint_lower_BOL / pGenerator.fP_w_th_CHP_BOL;
                    pGenerator.fP_el_CHP_Pint_lower = System.Math.Max(-0.905f * fP_el_norm * fP_el_norm + 2.307f * fP_el_norm - 0.402f, 0) * pGenerator.fP_el_CHP;
                    pGenerator.fP_w_th_CHP_Pint_lower = (pGenerator.feta_w_th_CHP / pGenerator.feta_el_CHP) * pGenerator.fP_el_CHP_Pint_lower;
                }
                else
                {
                    // With known part-load efficiencies, the lower DHW power is derived from them,
                    // while the lower electrical power is taken from the design value.
                    pGenerator.feta_w_CHP_Pint_lower = f_eq_th_CHP * pGenerator.feta_w_th_CHP_Pint_lower_BOL;
                    pGenerator.feta_el_CHP_Pint_lower = f_eq_el_th_CHP * pGenerator.feta_el_CHP_Pint_lower_BOL;

                    pGenerator.fP_w_th_CHP_Pint_lower = (pGenerator.feta_w_CHP_Pint_lower / pGenerator.feta_el_CHP_Pint_lower) * f_eq_P_el_Nenn * pGenerator.fP_el_CHP_Pint_lower_BOL;
                    pGenerator.fP_el_CHP_Pint_lower = pGenerator.fP_el_CHP_Pint_lower_design;
                }
            }

            // 5.7.2  Umrechung der Nennwärmeleistung in eine mittlere BHKW-Leistung pro Stunde zum Zweck der Berechnungu des Zeitfaktors für die Startverluste und rechnerischer Wirkungsgrad bei Abweichung von der Standardbetriebszeit
            // Formel 395
            float ff_tP_WE = pGenerator.fd_CHP / 24.0f;

            // Formel 395 (Ablauf 4)
            float ff_k;
            // The factor drops to 0.9 only when storage per kW of thermal power is at most 150 and
            // mean DHW power reaches 30 % of thermal power.
            if (pGenerator.fV_PS / pGenerator.fP_th_CHP <= 150.0f && DHWValueMonthly.fValue / 8760.0f >= 0.3f * pGenerator.fP_th_CHP)
            {
                ff_k = 0.9f;
            }
            else
            {
                ff_k = 1.0f;
            }

            // Mean hourly thermal power, e.g. 18 daily operating hours give 0.75 × ff_k ×
            // fP_th_CHP.
            pGenerator.fP_star_th_CHP = ff_tP_WE * ff_k * pGenerator.fP_th_CHP;

            float AP = 0;
            float BP = 0;
            float CP = 0;
            float DP = 0;
            float EP = 0;
            float FP = 0;

            // One of two coefficient sets is chosen by whether DHW thermal power is at most 70 %
            // of the thermal power.
            if (pGenerator.fP_th_CHP_w <= 0.7f * pGenerator.fP_th_CHP)
            {
                AP = 3493.0f;
                BP = 0.5474f;
                CP = -2.2064f;
                DP = 291.6988f;
                EP = 0.52633f;
                FP = -0.1505f;
            }
            else
            {
                AP = 906.0732f;
                BP = 0.4139f;
                CP = -1.8707f;
                DP = 84.5226f;
                EP = 0.3263f;
                FP = -0.3f;
            }

            // Beta is the smallest of the correlation value, the heat the unit can deliver within
            // its running hours, and 1. Example for the middle term: 1 kW thermal, 24 h a day
            // (capped at 8700 h a year) and 20000 heat give 0.435.
            pGenerator.fbeta = Math.Min(
                                    Math.Min(
                                        (
                                         (
                                            (Utilities.Pow(AP * pGenerator.fP_th_CHP, BP))
                                            + (Utilities.Pow(pGenerator.ftheta_RA, CP) * Utilities.Pow(DP * DHWValueMonthly.fValue / fHeatValueSum, 2.0f))
                                         )
                                         / Utilities.Pow(fHeatValueSum, EP)
                                        )
                                        + FP
                                       ,
                                        pGenerator.fP_th_CHP * Math.Min(pGenerator.fd_CHP * 365.0f, 8700.0f) / fHeatValueSum),
                                    1.0f);

            float fGrenz;
            // The limit factor is looked up by the difference between ftheta_RA and the limit
            // temperature and multiplies beta.
            float fGrenzRel = theAdditionalInterfaces.theP9MethodParameters.GetFuelCell_fGrenz(pGenerator.ftheta_RA - pGenerator.fTheta_Grenz);  //f_Grenz
            fGrenz = fGrenzRel;
            pGenerator.fbeta = pGenerator.fbeta * fGrenz;

            // A positive design minimum power wins; otherwise modulating cells use their lower DHW
            // power and others the mean hourly thermal power.
            if (pGenerator.bFuelCellModulates == true)
            {
                pGenerator.fP_min = (pGenerator.fP_min_design > 0.0001f ? pGenerator.fP_min_design : pGenerator.fP_w_th_CHP_Pint_lower);
            }
            else
            {
                pGenerator.fP_min = (pGenerator.fP_min_design > 0.0001f ? pGenerator.fP_min_design : pGenerator.fP_star_th_CHP);
            }

            // Mean DHW power over 8760 hours, e.g. 2628 / 8760 = 0.3.
            float fPN = DHWValueMonthly.fValue / 8760.0f;
            float ft_stop;
            // Only when the minimum power exceeds the mean DHW load is beta reduced, by the share
            // of heat that falls into standstill days computed from fHeatingValueAnnual, storage
            // volume and the two powers.
            if (fPN > 0.0f && pGenerator.fP_min > fPN)
            {
                ft_stop = 365.0f - fHeatingValueAnnual - pGenerator.fV_PS / 100.0f * 0.49f * (1.0f / (pGenerator.fP_min - fPN) + 1.0f / fPN);
                pGenerator.fbeta = pGenerator.fbeta - ((ft_stop * 24.0f * (fPN) / fHeatValueSum));
            }

            // The standstill reduction can push beta below 0, hence the floor.
            pGenerator.fbeta = Math.Max(pGenerator.fbeta, 0.0f);

            float fC1;

            if (pGenerator.bFuelCellModulates == true)
            {
                // Modulation ratio of required to available DHW power; at a ratio of 1 the
                // operating electrical power equals nominal electrical power.
                pGenerator.fChi_mod_op = pGenerator.fP_w_outg / pGenerator.fP_th_CHP_w;

                pGenerator.fP_el_CHP_Pint_op = pGenerator.fP_el_CHP - ((pGenerator.fP_el_CHP - (pGenerator.fP_el_CHP_Pint_lower / (1 - (pGenerator.fP_w_th_CHP_Pint_lower / pGenerator.fP_th_CHP_w))))
                                                * (1.0f - pGenerator.fChi_mod_op));

                // Electricity for the year: nominal power over fHeatingValueAnnual × 24 hours and
                // operating-point power over the rest of 8700 hours; non-modulating cells run at
                // nominal power for all 8700 hours.
                fC1 = pGenerator.fP_el_CHP * (fHeatingValueAnnual * 24.0f) + (8700.0f - fHeatingValueAnnual * 24.0f) * pGenerator.fP_el_CHP_Pint_op;
            }
            else
            {
                fC1 = pGenerator.fP_el_CHP * 8700.0f;
            }

            pGenerator.fQ_h_f_CHP_a = fC1 / pGenerator.feta_el_CHP;

            if (pGenerator.bFuelCellModulates == true)
            {
                float f_alpha = -0.0002f;
                float f_gamma = -2.4556f;
                float f_delta = -0.0174f;
                float f_epsilon = 15.2744f;
                float f_eta = -0.3051f;

                // Modulating cells get a mean thermal power from a quadratic in the CHP heat (heat
                // base × beta); the efficiency then follows one of two forms, chosen by the same
                // 70 % test as the beta coefficients.
                pGenerator.fP_th_CHP_m = (Utilities.Pow(f_alpha * fHeatValueSum * pGenerator.fbeta + f_gamma, 2.0f) / (f_delta * pGenerator.fP_th_CHP + f_epsilon) + f_eta);

                if (pGenerator.fP_th_CHP_w <= 0.7f * pGenerator.fP_th_CHP)
                {
                    pGenerator.feta_th_CHP_m = pGenerator.fP_th_CHP_m * pGenerator.feta_th_CHP / 0.94f / pGenerator.fP_th_CHP - 0.0005f;
                }
                else
                {
                    pGenerator.feta_th_CHP_m = pGenerator.feta_th_CHP * (0.92f * (fHeatValueSum - DHWValueMonthly.fValue) / fHeatValueSum + 0.0009f * (30.0f - pGenerator.ftheta_RA)) + pGenerator.feta_w_th_CHP * (DHWValueMonthly.fValue / fHeatValueSum);
                }
            }
            else
            {
                pGenerator.feta_th_CHP_m = pGenerator.feta_th_CHP;
                pGenerator.fP_th_CHP_m = pGenerator.fP_th_CHP;
            }

            // Daily auxiliary electricity value converted to a year.
            pGenerator.fW_f_CHP_a = 365f * pGenerator.fW_f_CHP;

            // fC1 is reused as net electricity: the smaller of electricity tied to the CHP heat
            // and electricity the unit can give within its running hours, minus the yearly
            // auxiliary electricity.
            fC1 = (float)Math.Min(pGenerator.feta_el_CHP / pGenerator.feta_th_CHP_m * fHeatValueSum, Math.Min(pGenerator.fd_CHP * 365.0f, 8700.0f) * pGenerator.fP_el_CHP) - pGenerator.fW_f_CHP_a;

            pGenerator.fQ_h_outg_CHP_a = pGenerator.fbeta * fHeatValueSum;
            pGenerator.fQ_h_f_CHP_a = pGenerator.fQ_h_outg_CHP_a / pGenerator.feta_th_CHP_m;

            // Final energy of the fuel cell is its CHP heat divided by the mean thermal
            // efficiency; the caller distributes it over the months.
            pGenerator.fQ_h_f_a = pGenerator.fQ_h_outg_CHP_a / pGenerator.feta_th_CHP_m;


            // get the energysource of the CHP
            P1Navigator.P1EnergySource ChpEnergySource = pBuilding.GetEnergySourceOrDefault(pGenerator.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);

            // get the energysource of the energy feed-in
            P1Navigator.P1EnergySource ChpFeedInEnergySource;
            // A generator-specific feed-in source wins; otherwise the building's feed-in source is
            // used, and the fixed id is looked up if neither yields a source.
            if (pGenerator.strEnergySourceProd != null && pGenerator.strEnergySourceProd != "")
            { ChpFeedInEnergySource = pBuilding.GetEnergySource(pGenerator.strEnergySourceProd); }
            else
            { ChpFeedInEnergySource = pBuilding.ResultsParameterBuilding.EnergySourceIDForFeedInCHP; }
            if (ChpFeedInEnergySource == null)
            {
                ChpFeedInEnergySource = pBuilding.GetEnergySource("id_FeedIn_MicroCHP");
            }

            // The peak generator covers whatever part of the heat base the fuel cell does not.
            pGenerator.fQ_h_outg_HP_a = fHeatValueSum - pGenerator.fQ_h_outg_CHP_a;

            // With separate accounting the net electricity is stored as CHP production, and ff_p
            // and fCO2 are left untouched.
            if (bAccountElectricalEnergyCHPInP1)
            {
                pGenerator.fE_CHP_a = fC1;
            }
            else
            {
                float f_p_WE = ChpEnergySource.ff_p_notRenewable;   //p-Faktor der Einsatzstoffe
                float f_p_FW = ChpFeedInEnergySource.ff_p_notRenewable;  // p-Faktor des Einspeisestoffs
                if (pBuilding.ResultsParameterBuilding.enTypeOfPrimaryEnergyFactor == P1Enums.TypeOfPrimaryEnergyFactor.Total)
                {
                    f_p_WE = ChpEnergySource.ff_p_total;
                    f_p_FW = ChpFeedInEnergySource.ff_p_total;
                }

                // The primary-energy factor is fuel input times its factor, less the fed-in
                // electricity times the feed-in factor, per unit of heat. fC1 already has fW_f_CHP_a
                // subtracted.
                pGenerator.ff_p = ((f_p_WE * pGenerator.fQ_h_f_CHP_a) - (f_p_FW * fC1)) / fHeatValueSum;
                // The CO2 factor uses the same credit form as ff_p; both are floored at 0 because
                // a large electricity credit can outweigh the fuel.
                float CO2_WE = ChpEnergySource.fCO2;
                float CO2_FW = ChpFeedInEnergySource.fCO2;
                pGenerator.fCO2 = ((CO2_WE * pGenerator.fQ_h_f_CHP_a) - (CO2_FW * fC1)) / fHeatValueSum;

                if (pGenerator.ff_p < 0.0f)
                { pGenerator.ff_p = 0.0f; }

                if (pGenerator.fCO2 < 0.0f)
                { pGenerator.fCO2 = 0.0f; }
            }
        }

        /// <summary>
        /// Returns the input C unless the standard value is requested; the standard is 0.1 ×
        /// ln(P_el) + 0.2, e.g. 10 kW gives about 0.430, and 0.75 when no positive electrical power
        /// is given, since the logarithm needs a positive argument.
        /// </summary>
        public float Standard_C_CombinedHeatPowerGeneration_2018(bool pStandard, float pC, float fP_el)
        {
            if (pStandard)
            {
                if (fP_el > 0.0f)
                {
                    return (0.1f * (float)Math.Log(fP_el) + 0.2f);
                }
                return 0.75f;
            }
            return pC;
        }

        /// <summary>
        /// Without designed monthly yields, PV output is irradiation on the oriented, inclined
        /// plane times mean peak power over life, performance factor and unshaded share; designed
        /// monthly yields replace the calculation, and both paths end in the generator's
        /// ResultsEnergy.
        /// </summary>
        protected internal virtual void CalculatePV(P9Renewable.P9RenewableGeneratorPV pGen, P10BoundaryConditions.P10ClimaticZone pClimate)
        {
            if (pGen.Q_f_prod_PV_design == null)
            {
                if (pGen.fP_pk_design > -0.0001f) // fP_pk_design is > -0.0001f, if this input exists
                {
                    // With a peak power given, a given area is kept; otherwise the area is derived
                    // from the peak power coefficient when it is positive, e.g. 10 / 0.15 gives
                    // about 66.7.
                    pGen.fP_pk = pGen.fP_pk_design;
                    if (pGen.fA_design > 0.0001f)
                    {
                        pGen.fA = pGen.fA_design;
                        pGen.fK_pk = theAdditionalInterfaces.theP9MethodParameters.GetKpK_2016(pGen.enumPVType, pGen.sGeneratorAge);
                    }
                    else
                    {
                        pGen.fK_pk = theAdditionalInterfaces.theP9MethodParameters.GetKpK_2016(pGen.enumPVType, pGen.sGeneratorAge);
                        if (pGen.fK_pk > 0.0f)
                        {
                            pGen.fA = pGen.fP_pk / pGen.fK_pk;
                        }
                    }
                }
                else
                {
                    // Without a peak power, it is computed from the looked-up coefficient and the
                    // design area.
                    pGen.fK_pk = theAdditionalInterfaces.theP9MethodParameters.GetKpK_2016(pGen.enumPVType, pGen.sGeneratorAge);
                    pGen.fA = pGen.fA_design;
                    pGen.fP_pk = pGen.fK_pk * pGen.fA;
                }
                if (pGen.ff_perf_design > -0.0001f) // ff_perf_design is > -0.0001f, if this input exists
                {
                    pGen.ff_perf = pGen.ff_perf_design;
                }
                else // default
                {
                    pGen.ff_perf = theAdditionalInterfaces.theP58MethodParameters.Get_PV_f_perf(pGen.enumTechnology, pGen.enumVentilation);
                }
                if (pGen.fDegradationAfter25Years_design > -0.0001f)
                {
                    pGen.fDegradationAfter25Years = pGen.fDegradationAfter25Years_design;
                }
                else
                {
                    // A degradation input is used only when present; otherwise 0.8 is assumed.
                    pGen.fDegradationAfter25Years = 0.8f;
                }
                P0MonthlyValue E_sol_tmp = new P0MonthlyValue();
                //Convert Climatezone to monthly radiation depending of orientation and inclination
                float[] Radiation = pClimate.GetRadiation(pGen.enumOrientation, pGen.fIncline);
                E_sol_tmp.ImportFloatArray(Radiation);

                for (int iMonth = 0; iMonth < 12; iMonth++)
                {
                    float ff_day_month = Utilities.GetDaysPerMonth()[iMonth];
                    // Each month's irradiation value is multiplied by the hours in the month and
                    // divided by 1000, e.g. 100 × 31 × 24 / 1000 = 74.4.
                    pGen.E_sol.fValues[iMonth] = E_sol_tmp.fValues[iMonth] * ff_day_month * 24.0f / 1000.0f;
                }
                pGen.E_sol.AddUpAverage();

                // Mean power over life is the average of new and degraded power: 10 and 0.8 give
                // 10 × 1.8 / 2 = 9.
                float fkW_growth = (pGen.fP_pk * (1.0f + pGen.fDegradationAfter25Years)) / 2;
                // using monthy values
                for (int iMonth = 0; iMonth < 12; iMonth++)
                {
                    // Example: 74.4 × 9 × 0.75 × (1 − 0.1) ≈ 452 for a month with 10 % shading.
                    pGen.Q_f_prod_PV[iMonth] = pGen.E_sol.fValues[iMonth] * fkW_growth * pGen.ff_perf * (1.0f - pGen.Shading[iMonth]);
                }
            }
            else
            {
                // Designed monthly yields are taken as they are; peak power is set only from the
                // design value.
                pGen.Q_f_prod_PV.ImportFloatArray(pGen.Q_f_prod_PV_design.fValues);
                pGen.fP_pk = pGen.fP_pk_design;
            }
            pGen.Q_f_prod_PV.AddUp();
            pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_PV.fValues);
            pGen.ResultsEnergy.AddUp();
        }

        /// <summary>
        /// Without designed monthly yields, wind output is built per month from the mean wind speed
        /// scaled to hub height, a Weibull distribution over 1 m/s bins from 4 to 16 m/s, and a
        /// fixed share of the wind power through the rotor; each bin is kept in WindSpeedBins.
        /// </summary>
        protected internal virtual void CalculateWind(P9Renewable.P9RenewableGeneratorWind pGen, P10BoundaryConditions.P10ClimaticZone pClimate)
        {
            if (pGen.Q_f_prod_WEA_design == null)
            {
                // Default reference Height for DWD stations (standard station) -> wind speed measurement height
                float fReferenceHeight = 10.0f;
                // Copying Wind speeds
                if (pGen.WindSpeed_design != null)
                {
                    // Designed wind speeds come with their own measurement height, which replaces
                    // the 10 m default in the height scaling.
                    pGen.WindSpeed.ImportFloatArray(pGen.WindSpeed_design.fValues);
                    fReferenceHeight = pGen.fReferenceHeight;
                }
                else
                {
                    pGen.WindSpeed.ImportFloatArray(pClimate.WindSpeed.fValues);
                }
                // Calculate annual mean
                pGen.WindSpeed.AddUpAverage();

                float fWindGradient = 0.14f;
                P0MonthlyValue monthlyValue = new P0MonthlyValue();
                // Calculate monthly wind speed with given height difference
                // -> secured user defined wind speed if given
                monthlyValue = pGen.WindSpeed * (float)Math.Pow((pGen.fHubHeight / fReferenceHeight), fWindGradient);

                // Weibull Distribution
                P9WindSpeedBin[] TestBin = new P9WindSpeedBin[13];

                // Free fWeibullParameterK (default value is 2, stated in 18599-9)
                float fWeibullParameterK = 2;
                // Test Bins from 4m/s to 16m/s a 1m/s
                // and check generator power in each test bin
                // estimate resulting annual wind turbine generator energy
                float fFak2 = 1.128f;

                // Results and bins are cleared so that repeated calls do not accumulate onto
                // earlier values.
                pGen.Q_f_prod_WEA.Reset();
                pGen.WindSpeedBins.Clear();
                pGen.fP_WEA = 0.0f;

                int iMinWind = 0 + 4;
                int iMaxWind = 16;

                // Thirteen bins, one for each whole speed from 4 to 16 m/s; speeds outside this
                // range add nothing to the yield.
                for (int i = iMinWind; i <= iMaxWind; i++)
                {
                    P9WindSpeedBin tempBin = new P9WindSpeedBin(i);
                    float fwind = i;
                    // Calculate Weibull distribution for each month
                    // rotor power
                    // available wind power and generator power differences
                    for (int iMonth = 0; iMonth < 12; iMonth++)
                    {
                        // wind speed distribution
                        float fWindScale = fFak2 * monthlyValue.fValues[iMonth];
                        // Weibull density for this speed and month; with 1 m/s bins it serves as
                        // the fraction of time in the bin.
                        tempBin.f.fValues[iMonth] = (fWeibullParameterK / fWindScale) * (float)Math.Pow(fwind / fWindScale, fWeibullParameterK - 1.0f) * (float)Math.Exp(-1.0f * (float)Math.Pow((fwind / fWindScale), fWeibullParameterK));

                        float fAirDensity = 1.2041f;
                        // Wind power through the rotor area: 10 m² at 10 m/s gives 0.5 × 1.2041 ×
                        // 10 × 1000 ≈ 6020 W, of which 20 % (about 1204 W) is used.
                        float fWindpower = 0.5f * fAirDensity * pGen.fA_Rotor * (float)Math.Pow(fwind, 3.0f);
                        tempBin.P_Wind.fValues[iMonth] = fWindpower;
                        float fWindpowerFrac = 0.2f; // Rotor efficiency (as stated in 18599-9)
                        // Resulting Power per Bin: P_wind*eta_rotor*eta_Gen
                        tempBin.P_WEA.fValues[iMonth] = fWindpowerFrac * tempBin.P_Wind.fValues[iMonth];
                        // Add time per wind speed to each bin
                        tempBin.t.fValues[iMonth] = 24.0f * Utilities.GetDaysPerMonth()[iMonth] * tempBin.f.fValues[iMonth];
                        // Add power per wind speed per bin
                        pGen.Q_f_prod_WEA.fValues[iMonth] += tempBin.t.fValues[iMonth] * tempBin.P_WEA.fValues[iMonth] / 1000.0f; // 1000 W = 1 kW || t is in h
                        pGen.fP_WEA += tempBin.P_WEA.fValues[iMonth] / 1000.0f;
                    }
                    pGen.WindSpeedBins.Add(tempBin);
                }
            }
            else
            {
                // Designed monthly yields replace the whole bin calculation, and no bins are
                // recorded.
                pGen.Q_f_prod_WEA.ImportFloatArray(pGen.Q_f_prod_WEA_design.fValues);
            }

            pGen.Q_f_prod_WEA.AddUp();
            // ResultsEnergy mirrors the monthly yield, which CalculateRenewableUnit adds into the
            // unit's wind total.
            pGen.ResultsEnergy.ImportFloatArray(pGen.Q_f_prod_WEA.fValues);
            pGen.ResultsEnergy.AddUp();
        }
    }
}
