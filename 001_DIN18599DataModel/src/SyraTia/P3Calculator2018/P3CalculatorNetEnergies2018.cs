/*
 * Computes the monthly heating, cooling and steam-humidification energy of an air-handling unit
 * for the 2018 rules. Two default configurations, a lower and an upper, are linearly interpolated
 * with pInterpol. When both are the same configuration, only the lower one is used. First,
 * averaged supply temperatures turn the 14 °C/22 °C reference run times into run times stored on
 * pResParam. Then each month's effective supply temperature h selects characteristic energy
 * values, scaled to the month's days of use. These are multiplied by the mechanical air flow. The
 * monthly energies and their totals are passed to CorrectionMonthlyOperatingTimes at the end.
 */
using BeldeRen;

using DIN18599P3Calculator;

using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;

namespace SyraTia.P3Calculator2018
{
    internal class P3CalculatorNetEnergies2018 : P3CalculatorNetEnergies
    {
        internal P3CalculatorNetEnergies2018 (AdditionalInterfaces pAdditionalInterfaces) : base (pAdditionalInterfaces) { }

        protected internal override void CalculateEnergyDemandIndexValues (
            P7ACSystemUnit pUnit, P3ResultsACUnit pResParam, bool LowerBoundEqualsUpperBound,
            P3ACDefaultConfiguration pACDefConfLower, P3ACDefaultConfiguration pACDefConfUpper, P3ACResultDetailsUnit [] pResMonthsAll,
            float pf_h_H, float pf_h_C, float pt_V_mech, float ptv_mech_divided_12, P0MonthlyValue DaysOfUse, 
            float pInterpol, bool pIsOperatingTimes, bool pIsHeated, 
            bool pIsCooled, bool pIsHumidifiedBySteam, bool pIsHumidifiedByEvaporation, bool pWithHeatRecovery)
        {
            float                         sq_H_upper       = 0f;
            float                         sq_H_lower       = 0f;
            float                         sq_H             = 0f;
            float                         sq_C_upper       = 0f;
            float                         sq_C_lower       = 0f;
            float                         sq_C             = 0f;
            float                         sq_St            = 0f;
            float                         sq_St_upper      = 0f;
            float                         sq_St_lower      = 0f;
            P3ACSpecificEnergyCharacteristics monthlyCharLower, monthlyCharUpper;

            P3ACResultDetailsUnit             pZoneMonth;

            var                         theta_V_mech    = pResParam.theta_V_mech;

            float   h,  f,  g;
            float m1,  m2;
            float m3 = 0f, m4 = 0f;
            float m1_ = 0f, m2_ = 0f;

            float Qh_sum_0, Qc_sum_0, QSt_sum_0;
            float Qh_sum_1, Qc_sum_1, QSt_sum_1;
            float QSt_sum = 0f;
            float                         theta_V_mech_KS  = 0f;
            float                         theta_V_mech_VS  = 0f;
            int                           m;

            // Averages theta_V_mech over indices 0–3 and 9–11 (seven values) into the KS average,
            // and over indices 4–8 (five values) into the VS average.
            for (m = 0; m < 4; m++)
                theta_V_mech_KS += theta_V_mech [m];

            for (m = 9; m < 12; m++)
                theta_V_mech_KS += theta_V_mech [m];

            theta_V_mech_KS /= 7f;

            for (m = 4; m < 9; m++)
                theta_V_mech_VS += theta_V_mech [m];

            theta_V_mech_VS /= 5f;

            // Maps each average onto a fraction between the 14 °C and 22 °C reference points. For
            // example, an 18 °C average gives (18 - 14) * 0.125 = 0.5. Averages outside 14–22 °C
            // give fractions outside 0–1, so the run-time formulas below extrapolate.
            theta_V_mech_KS = (theta_V_mech_KS - 14f) * 0.125f;
            theta_V_mech_VS = (theta_V_mech_VS - 14f) * 0.125f;

            // Both factors are stored before the monthly loop because that loop reads them back
            // from pResParam.ff_h_H and pResParam.ff_h_C.
            pResParam.ff_h_H = pf_h_H;
            pResParam.ff_h_C = pf_h_C;

            // Run times are set only when operating times apply. Steam and evaporative
            // humidification have only a 14 °C value, so those run times do not depend on the
            // temperature fraction.
            if (pIsOperatingTimes)
            {
                if (LowerBoundEqualsUpperBound)
                {
                    if (pIsHeated)
                        pResParam.ft_H_r = pACDefConfLower.t_H_r_14C_12h + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * theta_V_mech_KS;
                    if (pIsCooled)
                        pResParam.ft_C_r = pACDefConfLower.t_C_r_14C_12h + (pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * theta_V_mech_VS;
                    if (pIsHumidifiedBySteam)
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h;
                    if (pWithHeatRecovery)
                        pResParam.ft_WRG_r = pACDefConfLower.t_Wrg_r_14C_12h + (pACDefConfLower.t_Wrg_r_22C_12h - pACDefConfLower.t_Wrg_r_14C_12h) * theta_V_mech_KS;
                    if (pIsHumidifiedByEvaporation)
                        pResParam.ft_VB_r = pACDefConfLower.t_VB_r_14C_12h;
                } // if (LowerBoundEqualsUpperBound) ...
                else
                {
                    if (pIsHeated)
                    {
                        m1               = pACDefConfLower.t_H_r_14C_12h + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * theta_V_mech_KS;
                        m2               = pACDefConfUpper.t_H_r_14C_12h + (pACDefConfUpper.t_H_r_22C_12h - pACDefConfUpper.t_H_r_14C_12h) * theta_V_mech_KS;
                        // Each configuration is first interpolated over temperature, then the two
                        // results over pInterpol. For example, m1 = 1000, m2 = 2000 and pInterpol
                        // = 0.25 give 1250.
                        pResParam.ft_H_r  = m1 + (m2 - m1) * pInterpol;
                    }
                    if (pIsCooled)
                    {
                        m1               = pACDefConfLower.t_C_r_14C_12h + (pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * theta_V_mech_VS;
                        m2               = pACDefConfUpper.t_C_r_14C_12h + (pACDefConfUpper.t_C_r_22C_12h - pACDefConfUpper.t_C_r_14C_12h) * theta_V_mech_VS;
                        pResParam.ft_C_r  = m1 + (m2 - m1) * pInterpol;
                    }
                    if (pIsHumidifiedBySteam)
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h + (pACDefConfUpper.t_St_r_14C_12h - pACDefConfLower.t_St_r_14C_12h) * pInterpol;
                    if (pWithHeatRecovery)
                    {
                        m1               = pACDefConfLower.t_Wrg_r_14C_12h + (pACDefConfLower.t_Wrg_r_22C_12h - pACDefConfLower.t_Wrg_r_14C_12h) * theta_V_mech_KS;
                        m2               = pACDefConfUpper.t_Wrg_r_14C_12h + (pACDefConfUpper.t_Wrg_r_22C_12h - pACDefConfUpper.t_Wrg_r_14C_12h) * theta_V_mech_KS;
                        pResParam.ft_WRG_r = m1 + (m2 - m1) * pInterpol;
                    }
                    if (pIsHumidifiedByEvaporation)
                        pResParam.ft_VB_r = pACDefConfLower.t_VB_r_14C_12h + (pACDefConfUpper.t_VB_r_14C_12h - pACDefConfLower.t_VB_r_14C_12h) * pInterpol;
                } // if (LowerBoundEqualsUpperBound) {...} else ...
            } // if (pIsOperatingTimes) ...

            for (short mth = 0; mth < 12; mth++)
            {
                // Months with practically no days of use are skipped entirely, so their entries in
                // pResMonthsAll and pResParam keep whatever values they already hold.
                if (DaysOfUse [mth] < 0.0001f)
                    continue;

                pZoneMonth = pResMonthsAll [mth];

                // Months without mechanical air flow have their energies and run times zeroed.
                // They add nothing to the totals m3, m4 and QSt_sum.
                if (pZoneMonth.fVdot_mech_m <= 0.0001f)
                {
                    pZoneMonth.fQ_V_h_b  = 0f;
                    pZoneMonth.fQ_V_c_b  = 0f;
                    pZoneMonth.fQ_V_St_b = 0f;
                    pZoneMonth.ft_H      = 0f;
                    pZoneMonth.ft_C      = 0f;
                    pZoneMonth.ft_St     = 0f;
                    pZoneMonth.ft_WRG    = 0f;
                    pZoneMonth.ft_VB     = 0f;
                    continue;
                }

                h = pZoneMonth.fQ_v_E_ZUL_m;
                // The effective supply temperature is the month's theta_V_mech lowered by
                // fQ_v_E_ZUL_m divided by run time, days of use, 1.224 and the air flow, then
                // raised by 1.4. It is clamped to 14–22 °C, the range of the characteristic
                // values.
                h = theta_V_mech [mth] - h /
                    (pt_V_mech * DaysOfUse [mth] * 1.224f * pZoneMonth.fVdot_mech_m) + 1.4f;
                if (h < 14f)
                    h = 14f;
                if (h > 22f)
                    h = 22f;

                // g is the share of the month that is used, for example 20 days of use in a 31-day
                // month gives about 0.65. GetDaysPerMonth is indexed by the same zero-based month
                // number.
                g     = DaysOfUse [mth] / Utilities.GetDaysPerMonth () [mth];
                f     = pt_V_mech * DaysOfUse [mth];

                if (LowerBoundEqualsUpperBound)
                {
                    monthlyCharLower = pACDefConfLower.MonthlyCharacteristics [mth];

                    pZoneMonth.ff_IEC = 1f;
                    // The indirect evaporative cooling factor starts at 1 and changes only for
                    // units flagged with bHasIndirectEvaporativeCooling. It then depends on how
                    // far h is from 18 °C, with separate slopes below and above 18 °C.
                    if (pUnit.P3ResultsForUnit.bHasIndirectEvaporativeCooling)
                    {
                        if (h < 18f)
                            pZoneMonth.ff_IEC = (pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_u * (h - 18f));
                        else
                            pZoneMonth.ff_IEC = (pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_o * (h - 18f));
                    }

                    // Heating adds the slope term and cooling subtracts it, scaled by ff_IEC. For
                    // example, sq_H_18C_12h = 5, sg_H_u = 0.5 and h = 16 give 5 + 0.5 * (-2) = 4.
                    if (h < 18f)
                    {
                        if (pIsHeated)
                            sq_H = monthlyCharLower.sq_H_18C_12h + monthlyCharLower.sg_H_u * (h - 18f);
                        if (pIsCooled)
                            sq_C = pZoneMonth.ff_IEC * (monthlyCharLower.sq_C_18C_12h - monthlyCharLower.sg_C_u * (h - 18f));
                    } // if (h < 18f) ...
                    else
                    {
                        if (pIsHeated)
                            sq_H = monthlyCharLower.sq_H_18C_12h + monthlyCharLower.sg_H_o * (h - 18f);
                        if (pIsCooled)
                            sq_C = pZoneMonth.ff_IEC * (monthlyCharLower.sq_C_18C_12h - monthlyCharLower.sg_C_o * (h - 18f));
                    } // if (h < 18f) {...} else ...

                    if (pIsHumidifiedBySteam)
                    {
                        sq_St             = monthlyCharLower.sq_St_18C_12h;
                        // The steam value has no temperature slope and, unlike heating and
                        // cooling, no ff_h factor.
                        pZoneMonth.fq_St_m = sq_St * ptv_mech_divided_12 * g;
                    }
                    if (pIsHeated)
                        pZoneMonth.fq_H_m = sq_H * ptv_mech_divided_12 * pResParam.ff_h_H * g;
                    if (pIsCooled)
                        pZoneMonth.fq_C_m = sq_C * ptv_mech_divided_12 * pResParam.ff_h_C * g;
                } // if (LowerBoundEqualsUpperBound) ...
                else
                {
                    monthlyCharLower  = pACDefConfLower.MonthlyCharacteristics [mth];

                    pZoneMonth.ff_IEC = 1f;
                    // QSt_sum_0 and QSt_sum_1 hold the evaporative cooling factor of the lower and
                    // upper configuration. Each stays 1 without indirect evaporative cooling, so
                    // the cooling values below are then unscaled. ff_IEC itself stores only their
                    // interpolation.
                    QSt_sum_0         = 1f;
                    QSt_sum_1         = 1f;
                    if (pUnit.P3ResultsForUnit.bHasIndirectEvaporativeCooling)
                    {
                        if (h < 18f)
                        {
                            QSt_sum_0 = (pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_u * (h - 18f));
                            QSt_sum_1 = (pACDefConfUpper.ff_IEC_18 - pACDefConfUpper.fg_IEC_u * (h - 18f));
                        }
                        else
                        {
                            QSt_sum_0 = (pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_o * (h - 18f));
                            QSt_sum_1 = (pACDefConfUpper.ff_IEC_18 - pACDefConfUpper.fg_IEC_o * (h - 18f));
                        }
                        pZoneMonth.ff_IEC = QSt_sum_0 +
                            (QSt_sum_1 - QSt_sum_0) * pInterpol;
                    }

                    Qh_sum_0   = 0f;
                    Qc_sum_0   = 0f;
                    Qh_sum_1   = 0f;
                    Qc_sum_1   = 0f;

                    if (h < 18f)
                    {
                        if (pIsHeated)
                            sq_H_lower = monthlyCharLower.sq_H_18C_12h + monthlyCharLower.sg_H_u * (h - 18f);
                        if (pIsCooled)
                            sq_C_lower = QSt_sum_0 * (monthlyCharLower.sq_C_18C_12h - monthlyCharLower.sg_C_u * (h - 18f));
                    } // if (h < 18f) ...
                    else
                    {
                        if (pIsHeated)
                            sq_H_lower = monthlyCharLower.sq_H_18C_12h + monthlyCharLower.sg_H_o * (h - 18f);
                        if (pIsCooled)
                            sq_C_lower = QSt_sum_0 * (monthlyCharLower.sq_C_18C_12h - monthlyCharLower.sg_C_o * (h - 18f));
                    } // if (h < 18f) {...} else ...

                    if (pIsHumidifiedBySteam)
                    {
                        sq_St_lower = monthlyCharLower.sq_St_18C_12h;
                        m1_         = sq_St_lower * ptv_mech_divided_12 * g;
                    }
                    // Each configuration is turned into a monthly energy value first; the lower
                    // and upper energies are interpolated afterwards.
                    if (pIsHeated)
                        Qh_sum_0 = sq_H_lower * ptv_mech_divided_12 * pResParam.ff_h_H * g;
                    if (pIsCooled)
                        Qc_sum_0 = sq_C_lower * ptv_mech_divided_12 * pResParam.ff_h_C * g;

                    monthlyCharUpper = pACDefConfUpper.MonthlyCharacteristics [mth];

                    if (h < 18f)
                    {
                        if (pIsHeated)
                            sq_H_upper = monthlyCharUpper.sq_H_18C_12h + monthlyCharUpper.sg_H_u * (h - 18f);
                        if (pIsCooled)
                            sq_C_upper = QSt_sum_1 * (monthlyCharUpper.sq_C_18C_12h - monthlyCharUpper.sg_C_u * (h - 18f));
                    } // if (h < 18f) ...
                    else
                    {
                        if (pIsHeated)
                            sq_H_upper = monthlyCharUpper.sq_H_18C_12h + monthlyCharUpper.sg_H_o * (h - 18f);
                        if (pIsCooled)
                            sq_C_upper = QSt_sum_1 * (monthlyCharUpper.sq_C_18C_12h - monthlyCharUpper.sg_C_o * (h - 18f));
                    } // if (h < 18f) {...} else ...

                    if (pIsHumidifiedBySteam)
                    {
                        sq_St_upper = monthlyCharUpper.sq_St_18C_12h;
                        m2_         = sq_St_upper * ptv_mech_divided_12 * g;
                    }
                    if (pIsHeated)
                        Qh_sum_1 = sq_H_upper * ptv_mech_divided_12 * pResParam.ff_h_H * g;
                    if (pIsCooled)
                        Qc_sum_1 = sq_C_upper * ptv_mech_divided_12 * pResParam.ff_h_C * g;

                    // Only enabled services are written. m1_ and m2_ live outside the month loop,
                    // but they are refreshed every month whenever steam humidification is on.
                    if (pIsHeated)
                        pZoneMonth.fq_H_m = Qh_sum_0 + (Qh_sum_1 - Qh_sum_0) * pInterpol;
                    if (pIsCooled)
                        pZoneMonth.fq_C_m = Qc_sum_0 + (Qc_sum_1 - Qc_sum_0) * pInterpol;
                    if (pIsHumidifiedBySteam)
                        pZoneMonth.fq_St_m = m1_ + (m2_ - m1_) * pInterpol;
                } // if (LowerBoundEqualsUpperBound) {...} else ...

                // With operating times, the per-unit results are overwritten with flow times value
                // scaled by 0.001, and disabled services are zeroed.
                if (pIsOperatingTimes)
                {
                    if (pIsHeated)
                    {
                        pZoneMonth.fQ_V_h_b = pZoneMonth.fq_H_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_h_b [mth] = pZoneMonth.fQ_V_h_b;
                        m3 += pZoneMonth.fQ_V_h_b;
                    }
                    else
                        pZoneMonth.fQ_V_h_b = 0f;

                    if (pIsCooled)
                    {
                        pZoneMonth.fQ_V_c_b = pZoneMonth.fq_C_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_c_b [mth] = pZoneMonth.fQ_V_c_b;
                        m4 += pZoneMonth.fQ_V_c_b;
                    }
                    else
                        pZoneMonth.fQ_V_c_b = 0f;

                    if (pIsHumidifiedBySteam)
                    {
                        pZoneMonth.fQ_V_St_b    = pZoneMonth.fq_St_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_St_b [mth] = pZoneMonth.fQ_V_St_b;
                        QSt_sum                 += pZoneMonth.fQ_V_St_b;
                    }
                    else
                        pZoneMonth.fQ_V_St_b = 0f;
                }
                else
                {
                    // Without operating times, the monthly values are added to pResParam's arrays
                    // instead of replacing them. Disabled services leave the month's entries
                    // unchanged.
                    if (pIsHeated)
                    {
                        pZoneMonth.fQ_V_h_b = pZoneMonth.fq_H_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_h_b [mth] += pZoneMonth.fQ_V_h_b;
                        m3 += pZoneMonth.fQ_V_h_b;
                    }
                    if (pIsCooled)
                    {
                        pZoneMonth.fQ_V_c_b = pZoneMonth.fq_C_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_c_b [mth] += pZoneMonth.fQ_V_c_b;
                        m4 += pZoneMonth.fQ_V_c_b;
                    }
                    if (pIsHumidifiedBySteam)
                    {
                        pZoneMonth.fQ_V_St_b    = pZoneMonth.fq_St_m * pZoneMonth.fVdot_mech_m * 0.001f;
                        pResParam.fQ_V_St_b [mth] += pZoneMonth.fQ_V_St_b;
                        QSt_sum                 += pZoneMonth.fQ_V_St_b;
                    }
                } // if (pIsOperatingTimes) {...} else ...
            } // for (short mth = 0; mth < 12; mth++) ...

            // The yearly totals m3 (heating), m4 (cooling) and QSt_sum (steam) are passed on, so
            // this call must come after the month loop has finished.
            CorrectionMonthlyOperatingTimes (pUnit, pResParam, LowerBoundEqualsUpperBound, 
                                             pACDefConfLower, pACDefConfUpper, pResMonthsAll,
                                             pIsOperatingTimes, m3, m4, QSt_sum);
        } // CalculateEnergyDemandIndexValues () ...
    }
}
