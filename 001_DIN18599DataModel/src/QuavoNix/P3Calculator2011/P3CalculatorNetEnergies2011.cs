/*
 * Computes the monthly heating, cooling and steam-humidification energy indexes and demands of one
 * air-conditioning unit from tabulated default configurations. Table values given at 14 °C and 22
 * °C, or at 18 °C with slopes, are scaled linearly. The scaling uses a seasonal or monthly supply
 * temperature first. When the lower and upper configurations differ, the two results are then
 * blended by pInterpol. Per-month results go into the entries of pResMonthsAll and the monthly
 * arrays of pResParam, and annual sums are built along the way. Those sums are handed to
 * CorrectionMonthlyOperatingTimes, so the whole monthly loop must finish before that call.
 */
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;

namespace QuavoNix.P3Calculator2011
{
    /// <summary>
    /// Calculation of monthly energy demand indexes of air conditioning units.
    /// </summary>
    internal class P3CalculatorNetEnergies2011 : DIN18599P3Calculator.P3CalculatorNetEnergies
    {
        /// <summary>
        /// Only forwards the shared interfaces to the base calculator; this class adds no state of
        /// its own.
        /// </summary>
        internal P3CalculatorNetEnergies2011(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces) { }


        #region protected methods

        /// <summary>
        /// calculation of monthly energy demand indexes
        /// </summary>
        /// <param name="pUnit">app. unit</param>
        /// <param name="pResParam">parameters for results</param>
        /// <param name="LowerBoundEqualsUpperBound">switch</param>
        /// <param name="pACDefConfLower">lower boundary parameters</param>
        /// <param name="pACDefConfUpper">upper boundary parameters</param>
        /// <param name="pResMonthsAll">all months of reuslts</param>
        /// <param name="pf_h_H">annual efficiency factor for heating</param>
        /// <param name="pf_h_C">annual efficiency factor for cooling</param>
        /// <param name="pt_V_mech">annual operating time of mechanical ventilation</param>
        /// <param name="ptv_mech_divided_12">monthly mean daily operating time of mechanical ventilation divided by 12</param>
        /// <param name="DaysOfUse">annual days of use by month</param>
        /// <param name="pInterpol">interpolation value</param>
        /// <param name="pIsOperatingTimes">switch</param>
        /// <param name="pIsHeated">switch</param>
        /// <param name="pIsCooled">switch</param>
        /// <param name="pIsHumidifiedBySteam">switch</param>
        /// <param name="pIsHumidifiedByEvaporation">switch</param>
        /// <param name="pWithHeatRecovery">switch</param>
        protected internal override void CalculateEnergyDemandIndexValues(P7ACSystemUnit pUnit, 
            P3ResultsACUnit pResParam,
            bool LowerBoundEqualsUpperBound,
            P3ACDefaultConfiguration pACDefConfLower,
            P3ACDefaultConfiguration pACDefConfUpper,
            P3ACResultDetailsUnit[] pResMonthsAll,
            float pf_h_H,
            float pf_h_C, 
            float pt_V_mech,
            float ptv_mech_divided_12,
            P0MonthlyValue DaysOfUse,
            float pInterpol,
            bool pIsOperatingTimes, 
            bool pIsHeated,
            bool pIsCooled,
            bool pIsHumidifiedBySteam,
            bool pIsHumidifiedByEvaporation,
            bool pWithHeatRecovery)
        {
            // Each seasonal value starts as a sum of theta_V_mech, becomes a mean, and is then
            // turned into a position between the 14 °C and 22 °C table columns.
            float s_mean_October2March = 0.0f;
            float s_mean_April2September = 0.0f;

            // Scratch values for the bound interpolation. Several of them (q1, f2, h2) are later
            // reassigned with other meanings, so what they hold depends on the block that last
            // wrote them.
            float q1 = 0.0f; float q2 = 0.0f;
            float f1 = 0.0f; float f2 = 0.0f;
            float h1 = 0.0f; float h2 = 0.0f; float h3 = 0.0f; float h4 = 0.0f;
            float q1a = 0.0f; float q2a = 0.0f; float q3a = 0.0f; float q4a = 0.0f;
            float f1a = 0.0f; float f2a = 0.0f; float f3a = 0.0f;
            float h1a = 0.0f;
            float f5a = 0.0f; float f5b = 0.0f;


            // Specific indexes at the month's supply temperature, used in the equal-bounds branch.
            // Each is reassigned under the same service flag that later reads it.
            float q_h_18 = 0.0f;
            float q_c_18 = 0.0f;
            float q_St_18 = 0.0f;
            // Annual totals of the monthly demands, passed to CorrectionMonthlyOperatingTimes
            // after the loop. Months skipped for no days of use or no air flow add nothing.
            float sum_Q_V_h_b = 0.0f;
            float sum_Q_V_c_b = 0.0f;
            float sum_Q_V_St_b = 0.0f;

            // seasonal outside temperatures
            for (int i = 0; i < 4; i++)
            {
                // Indices 0–3 here and 9–11 in the next loop are summed, seven months in all,
                // which matches the divisor 7.
                s_mean_October2March += pResParam.theta_V_mech[i];
            }
            for (int i = 9; i < 12; i++)
            {
                s_mean_October2March += pResParam.theta_V_mech[i];
            }
            s_mean_October2March /= 7.0f;

            // Indices 4–8, five months, which matches the divisor 5.
            for (int i = 4; i < 9; i++)
            {
                s_mean_April2September += pResParam.theta_V_mech[i];
            }
            s_mean_April2September /= 5.0f;

            // Maps each mean onto the 14–22 °C span: 14 °C gives 0, 22 °C gives 1, and a mean of
            // 17 °C gives (17 − 14) / 8 = 0.375. The value is not clamped, so means outside 14–22
            // °C extrapolate beyond the table values.
            s_mean_October2March = (s_mean_October2March - 14.0f) / 8.0f;
            s_mean_April2September = (s_mean_April2September - 14.0f) / 8.0f;


            // Stored first because the monthly loop reads the efficiency factors back from
            // pResParam, not from the parameters.
            pResParam.ff_h_H = pf_h_H;
            pResParam.ff_h_C = pf_h_C;

            // user-defined operating times:
            #region "calculation of annual and monthly operating times"
            if (pIsOperatingTimes)
            {
                // With a single configuration, each operating time is the lower configuration's 14
                // °C value moved toward its 22 °C value by a seasonal factor. Heating and heat
                // recovery use s_mean_October2March; cooling uses s_mean_April2September.
                if (LowerBoundEqualsUpperBound)
                {
                    if (pIsHeated)
                    {
                        pResParam.ft_H_r = pACDefConfLower.t_H_r_14C_12h + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * s_mean_October2March;
                    }
                    if (pIsCooled)
                    {
                        pResParam.ft_C_r = pACDefConfLower.t_C_r_14C_12h + (pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * s_mean_April2September;
                    }
                    // Steam and evaporative humidification hours take the 14 °C value alone, with
                    // no temperature scaling.
                    if (pIsHumidifiedBySteam)
                    {
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h;
                    }
                    if (pWithHeatRecovery)
                    {
                        pResParam.ft_WRG_r = pACDefConfLower.t_Wrg_r_14C_12h + (pACDefConfLower.t_Wrg_r_22C_12h - pACDefConfLower.t_Wrg_r_14C_12h) * s_mean_October2March;
                    }
                    if (pIsHumidifiedByEvaporation)
                    {
                        pResParam.ft_VB_r = pACDefConfLower.t_VB_r_14C_12h;
                    }
                }
                else
                {
                    if (pIsHeated)
                    {
                        // Example: lower-configuration values 1000 (14 °C) and 1400 (22 °C) with a
                        // factor of 0.5 give q1 = 1000 + 400 × 0.5 = 1200. q2 comes from the upper
                        // configuration the same way.
                        q1 = pACDefConfLower.t_H_r_14C_12h
                            + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * s_mean_October2March;
                        q2 = pACDefConfUpper.t_H_r_14C_12h
                            + (pACDefConfUpper.t_H_r_22C_12h - pACDefConfUpper.t_H_r_14C_12h) * s_mean_October2March;
                        // pInterpol 0 keeps the lower result and 1 gives the upper one; with q1 =
                        // 1200, q2 = 1600 and pInterpol 0.25 the hours are 1300.
                        pResParam.ft_H_r = q1 + (q2 - q1) * pInterpol;
                    }
                    if (pIsCooled)
                    {
                        h1 = pACDefConfLower.t_C_r_14C_12h
                            + (pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * s_mean_April2September;
                        h2 = pACDefConfUpper.t_C_r_14C_12h
                            + (pACDefConfUpper.t_C_r_22C_12h - pACDefConfUpper.t_C_r_14C_12h) * s_mean_April2September;
                        pResParam.ft_C_r = h1 + (h2 - h1) * pInterpol;
                    }
                    if (pIsHumidifiedBySteam)
                    {
                        // Humidification hours are interpolated only between the two
                        // configurations' 14 °C values.
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h 
                            + (pACDefConfUpper.t_St_r_14C_12h - pACDefConfLower.t_St_r_14C_12h) * pInterpol;
                    }
                    if (pWithHeatRecovery)
                    {
                        f1 = pACDefConfLower.t_Wrg_r_14C_12h
                            + (pACDefConfLower.t_Wrg_r_22C_12h - pACDefConfLower.t_Wrg_r_14C_12h) * s_mean_October2March;
                        f2 = pACDefConfUpper.t_Wrg_r_14C_12h
                            + (pACDefConfUpper.t_Wrg_r_22C_12h - pACDefConfUpper.t_Wrg_r_14C_12h) * s_mean_October2March;
                        pResParam.ft_WRG_r = f1 + (f2 - f1) * pInterpol;
                    }
                    // Evaporative humidification hours are set independently of heat recovery,
                    // as in the equal-bounds branch.
                    if (pIsHumidifiedByEvaporation)
                    {
                        pResParam.ft_VB_r = pACDefConfLower.t_VB_r_14C_12h 
                            + (pACDefConfUpper.t_VB_r_14C_12h - pACDefConfLower.t_VB_r_14C_12h) * pInterpol;
                    }
                }
            }
            #endregion

            // *************************************************************************
            // monthly loop
            // *************************************************************************
            for (short i = 0; i < 12; i++)
            {
                // Months with practically no days of use are skipped entirely; their result entry
                // and pResParam monthly values stay as they were.
                if (DaysOfUse[i] >= 0.0001f)
                {
                    P3ACResultDetailsUnit theMonthlyResult = pResMonthsAll[i];

                    // *****************************************
                    if (theMonthlyResult.fVdot_mech_m > 0.0001f)
                    {
                        float my_Qvc = 0.0f;
                        my_Qvc = theMonthlyResult.fQ_v_E_ZUL_m;
                        // h4 is the month's supply temperature estimate. It is theta_V_mech minus
                        // fQ_v_E_ZUL_m divided by operating hours (pt_V_mech × days), the factor
                        // 1.224 and the air flow, plus 1.4. The clamp that follows keeps it within
                        // 14–22 °C, so every later (h4 − 18) term lies between −4 and +4.
                        h4 = pResParam.theta_V_mech[i] - my_Qvc / (pt_V_mech * DaysOfUse[i]
                            * 1.224f * theMonthlyResult.fVdot_mech_m) + 1.4f;

                        if (h4 < 14.0f)
                            h4 = 14.0f;
                        if (h4 > 22.0f)
                            h4 = 22.0f;

                        // Share of the calendar month that is used; e.g. 20 days of use in a
                        // 30-day month give 0.667. Every monthly index below is scaled by it.
                        h3 = DaysOfUse[i] / Utilities.GetDaysPerMonth()[i];
                        h2 = pt_V_mech * DaysOfUse[i];
                        
                        // calculation of specific monthly demand indexes
                            if (LowerBoundEqualsUpperBound)
                            {
                                // Only the lower configuration is read, because both bounds are
                                // the same here.
                                P3ACSpecificEnergyCharacteristics theMonthChar = pACDefConfLower.MonthlyCharacteristics[i];
                                // Defaults to 1, so the cooling index is left unscaled for units
                                // without indirect evaporative cooling.
                                theMonthlyResult.ff_IEC = 1.0f;

                                // only if it has an indirect evaporative cooling system, the factor ff_IEC has to be calculated
                                if (pUnit.P3ResultsForUnit.bHasIndirectEvaporativeCooling == true)
                                {
                                    // Below 18 °C the lower slope fg_IEC_u applies, otherwise the
                                    // upper slope fg_IEC_o; at exactly 18 °C the factor equals
                                    // ff_IEC_18.
                                    if (h4 < 18.0f)
                                    {
                                        theMonthlyResult.ff_IEC = pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_u * (h4 - 18.0f);
                                    }
                                    else
                                    {
                                        theMonthlyResult.ff_IEC = pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_o * (h4 - 18.0f);
                                    }
                                }

                                // Heating and cooling indexes are linear in the distance from 18
                                // °C, with separate slopes below and above. Example: sq_H_18C_12h
                                // = 100, sg_H_u = 5 and h4 = 16 give 100 + 5 × (−2) = 90. For
                                // cooling the slope term is subtracted instead of added, and the
                                // result is then multiplied by ff_IEC.
                                if (h4 < 18.0f)
                                {
                                    if (pIsHeated)
                                    {
                                        q_h_18 = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_u * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q_c_18 = theMonthlyResult.ff_IEC * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_u * (h4 - 18.0f));
                                    }
                                }
                                else
                                {
                                    if (pIsHeated)
                                    {
                                        q_h_18 = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_o * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q_c_18 = theMonthlyResult.ff_IEC * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_o * (h4 - 18.0f));
                                    }
                                }
                                // Steam humidification is evaluated at every supply temperature.
                                if (pIsHumidifiedBySteam)
                                {
                                    q_St_18 = theMonthChar.sq_St_18C_12h;
                                    // Each monthly index is the specific value times
                                    // ptv_mech_divided_12 and the used share h3. Heating and
                                    // cooling are also multiplied by their efficiency factor;
                                    // steam is not. Example: 90 × 1.1667 × 1.0 × 0.667 ≈ 70.
                                    theMonthlyResult.fq_St_m = q_St_18 * ptv_mech_divided_12 * h3;
                                }
                                if (pIsHeated)
                                {
                                    theMonthlyResult.fq_H_m = q_h_18 * ptv_mech_divided_12 * pResParam.ff_h_H * h3;
                                }

                                if (pIsCooled)
                                {
                                    theMonthlyResult.fq_C_m = q_c_18 * ptv_mech_divided_12 * pResParam.ff_h_C * h3;
                                }
                            }
                            else // interpolation required
                            {
                                // Every index is computed in full at the lower and at the upper
                                // configuration; only the final monthly values are blended by
                                // pInterpol.
                                P3ACSpecificEnergyCharacteristics theMonthChar = pACDefConfLower.MonthlyCharacteristics[i];
                                theMonthlyResult.ff_IEC = 1.0f;

                                // determine correct monthly characteristics for the lower-bounded value:
                                f5a = 1.0f;
                                f5b = 1.0f;

                                // only if it has an indirect evaporative cooling system, the factor ff_IEC has to be calculated
                                if (pUnit.P3ResultsForUnit.bHasIndirectEvaporativeCooling == true)
                                {
                                    if (h4 < 18.0f)
                                    {
                                        f5a = pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_u * (h4 - 18.0f);
                                        f5b = pACDefConfUpper.ff_IEC_18 - pACDefConfUpper.fg_IEC_u * (h4 - 18.0f);
                                    }
                                    else
                                    {
                                        f5a = pACDefConfLower.ff_IEC_18 - pACDefConfLower.fg_IEC_o * (h4 - 18.0f);
                                        f5b = pACDefConfUpper.ff_IEC_18 - pACDefConfUpper.fg_IEC_o * (h4 - 18.0f);
                                    }
                                    // The stored ff_IEC is the blended factor, while each bound's
                                    // cooling index below uses its own unblended factor.
                                    theMonthlyResult.ff_IEC = f5a + (f5b - f5a) * pInterpol;
                                }

                                if (h4 < 18.0f)
                                {
                                    if (pIsHeated)
                                    {
                                        q1a = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_u * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q3a = f5a * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_u * (h4 - 18.0f));
                                    }
                                }
                                else
                                {
                                    if (pIsHeated)
                                    {
                                        q1a = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_o * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q3a = f5a * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_o * (h4 - 18.0f));
                                    }
                                }
                                // As in the equal-bounds branch, steam humidification here is
                                // evaluated at every supply temperature.
                                if (pIsHumidifiedBySteam)
                                {
                                    q_St_18 = theMonthChar.sq_St_18C_12h;
                                    // Lower-bound monthly results: f1a for steam, h1a for heating
                                    // and q1 for cooling. Here q1 overwrites the value it held
                                    // from the operating-time block.
                                    f1a = q_St_18 * ptv_mech_divided_12 * h3;
                                }
                                if (pIsHeated)
                                {
                                    h1a = q1a * ptv_mech_divided_12 * pResParam.ff_h_H * h3;
                                }
                                if (pIsCooled)
                                {
                                    q1 = q3a * ptv_mech_divided_12 * pResParam.ff_h_C * h3;
                                }

                                // determine correct monthly characteristics for the upper-bounded value:
                                theMonthChar = pACDefConfUpper.MonthlyCharacteristics[i];

                                if (h4 < 18.0f)
                                {
                                    if (pIsHeated)
                                    {
                                        q2a = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_u * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q4a = f5b * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_u * (h4 - 18.0f));
                                    }
                                }
                                else
                                {
                                    if (pIsHeated)
                                    {
                                        q2a = theMonthChar.sq_H_18C_12h + theMonthChar.sg_H_o * (h4 - 18.0f);
                                    }
                                    if (pIsCooled)
                                    {
                                        q4a = f5b * (theMonthChar.sq_C_18C_12h - theMonthChar.sg_C_o * (h4 - 18.0f));
                                    }
                                }
                                if (pIsHumidifiedBySteam)
                                {
                                    q_St_18 = theMonthChar.sq_St_18C_12h;
                                    f2a = q_St_18 * ptv_mech_divided_12 * h3;
                                }
                                if (pIsHeated)
                                {
                                    f3a = q2a * ptv_mech_divided_12 * pResParam.ff_h_H * h3;
                                }
                                if (pIsCooled)
                                {
                                    f2 = q4a * ptv_mech_divided_12 * pResParam.ff_h_C * h3;
                                }

                                // interpolation required
                                if (pIsHeated)
                                {
                                    // Final blend per service; e.g. a lower 70 and an upper 90
                                    // with pInterpol 0.5 give 80.
                                    theMonthlyResult.fq_H_m = h1a + (f3a - h1a) * pInterpol;
                                }
                                if (pIsCooled)
                                {
                                    theMonthlyResult.fq_C_m = q1 + (f2 - q1) * pInterpol;
                                }
                                if (pIsHumidifiedBySteam)
                                {
                                    theMonthlyResult.fq_St_m = f1a + (f2a - f1a) * pInterpol;
                                }
                            }
                        // calculate monthly energy demands
                        if (pIsOperatingTimes)
                        {
                            // With user-defined operating times, the monthly demands replace the
                            // pResParam monthly values and unselected services are set to 0. In
                            // the else branch, demands are added onto whatever pResParam already
                            // holds for the month, and unselected services keep their earlier
                            // values in the result entry.
                            if (pIsHeated)
                            {
                                // Demand = monthly index × air flow × 0.001; e.g. 70 × 500 × 0.001
                                // = 35.
                                theMonthlyResult.fQ_V_h_b = theMonthlyResult.fq_H_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh
                                pResParam.fQ_V_h_b[i] = theMonthlyResult.fQ_V_h_b;
                                sum_Q_V_h_b += theMonthlyResult.fQ_V_h_b;
                            }
                            else
                            {
                                theMonthlyResult.fQ_V_h_b = 0.0f;
                            }

                            if (pIsCooled)
                            {
                                theMonthlyResult.fQ_V_c_b = theMonthlyResult.fq_C_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh 
                                pResParam.fQ_V_c_b[i] = theMonthlyResult.fQ_V_c_b;
                                sum_Q_V_c_b += theMonthlyResult.fQ_V_c_b;
                            }
                            else
                            {
                                theMonthlyResult.fQ_V_c_b = 0.0f;
                            }
                            
                            if (pIsHumidifiedBySteam)
                            {
                                theMonthlyResult.fQ_V_St_b = theMonthlyResult.fq_St_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh 
                                pResParam.fQ_V_St_b[i] = theMonthlyResult.fQ_V_St_b;
                                sum_Q_V_St_b += theMonthlyResult.fQ_V_St_b;
                            }
                            else
                            {
                                theMonthlyResult.fQ_V_St_b = 0.0f;
                            }

                        }
                        else
                        {
                            if (pIsHeated)
                            {
                                theMonthlyResult.fQ_V_h_b = theMonthlyResult.fq_H_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh
                                // Because this adds with +=, the month's result depends on the
                                // value pResParam held before this method ran.
                                pResParam.fQ_V_h_b[i] += theMonthlyResult.fQ_V_h_b;
                                sum_Q_V_h_b += theMonthlyResult.fQ_V_h_b;
                            }

                            if (pIsCooled)
                            {
                                theMonthlyResult.fQ_V_c_b = theMonthlyResult.fq_C_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh
                                pResParam.fQ_V_c_b[i] += theMonthlyResult.fQ_V_c_b;
                                sum_Q_V_c_b += theMonthlyResult.fQ_V_c_b;
                            }

                            if (pIsHumidifiedBySteam)
                            {
                                theMonthlyResult.fQ_V_St_b = theMonthlyResult.fq_St_m * theMonthlyResult.fVdot_mech_m * 0.001f; // Wh ... kWh
                                pResParam.fQ_V_St_b[i] += theMonthlyResult.fQ_V_St_b;
                                sum_Q_V_St_b += theMonthlyResult.fQ_V_St_b;
                            }
                        }
                    }
                    else //month for mechanical ventilation is not available
                    {
                        // Without mechanical air flow, the month's demands and operating times are
                        // zeroed in the result entry, but pResParam's monthly arrays are left
                        // untouched.
                        theMonthlyResult.fQ_V_h_b = 0.0f;
                        theMonthlyResult.fQ_V_c_b = 0.0f;
                        theMonthlyResult.fQ_V_St_b = 0.0f;
                        theMonthlyResult.ft_H = 0.0f;
                        theMonthlyResult.ft_C = 0.0f;
                        theMonthlyResult.ft_St = 0.0f;
                        theMonthlyResult.ft_WRG = 0.0f;
                        theMonthlyResult.ft_VB = 0.0f;
                    }
                }
            }
            // *************************************************************************
            // end of monthly loop
            // *************************************************************************

            // correction term for operating times?
            CorrectionMonthlyOperatingTimes(pUnit, pResParam, LowerBoundEqualsUpperBound,
                pACDefConfLower, pACDefConfUpper, pResMonthsAll, pIsOperatingTimes, sum_Q_V_h_b, sum_Q_V_c_b, sum_Q_V_St_b);
        }
        #endregion
    }

}
