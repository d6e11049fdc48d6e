/*
 * Computes the monthly fan electricity of an air-handling unit and stores it per month in the
 * unit's ResultsAC_nutz and ResultsAC_we entries. The ZUL and ABL sides are kept separate and
 * their sum goes into fQ_V_E_m. P3Calculator calls one of four methods per unit, chosen by
 * constant flow, the full-cooling flag or the presence of part-load cases. Fan power comes from
 * fP_sfp when it exceeds 0.0001, and otherwise from fdelta_p_ac divided by feta. The variable-flow
 * methods split power into a part linear in flow and a cubic part, using a constant-pressure
 * fraction that defaults to 0.4. ResultsAC_we is filled only when
 * bMechanicalVentilationSwitchedOffWhileNonOperatingTimes is false.
 */
using DIN18599DataModel.P3AirConditioning;
using System;

namespace DIN18599P3Calculator
{
    /// <summary>
    /// Berechnung Strom für Luftförderung im RLT-Betrieb (DIN V 18599-3:2021 Abschnitt 6.1.4)
    /// </summary>
    internal class P3CalculatorFinalEnergyAirTransportation
    {
        /// <summary>
        /// Berechnung der Energie der Luftförderung. Anlagen mit KVS (6.1.4.3 Anlagen mit konstantem Volumenstrom)
        /// </summary>
        /// <param name="pBuilding"></param>
        /// <param name="pUnit"></param>
        protected internal virtual void Calculate_FinalEnergy_AirTransport_KVS(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            // Constant-flow case: the power at design flow is the same for every month, so only
            // the day counts d_nutz and d_we change the monthly energy.
            P3ResultsACUnit P3Results = pUnit.P3ResultsForUnit;

            float fP_V_ZUL_c = 0.0f;
            float fP_V_ABL_c = 0.0f;
            if (P3Results.bHasSupplyAir == true)
            {
                // The 0.0001 threshold treats a zero or near-zero fP_sfp_ZUL as absent and falls
                // back to pressure and efficiency; with neither value set, the power stays 0. For
                // example, fVdot_ac_ZUL 3600 and fP_sfp_ZUL 1.8 give 3600 × 1.8 / 3.6 = 1800.
                if (pUnit.fP_sfp_ZUL > 0.0001f)
                {
                    fP_V_ZUL_c = (P3Results.fVdot_ac_ZUL * (pUnit.fP_sfp_ZUL) / 3.6f);
                }
                else if (pUnit.feta_ZUL > 0.0f)
                {
                    // Pressure path example: 3600 × 1000 / 0.5 / 3600 = 2000.
                    fP_V_ZUL_c = (P3Results.fVdot_ac_ZUL * pUnit.fdelta_p_ac_ZUL / (pUnit.feta_ZUL)) / 3600.0f;
                }
            }

            // The ABL side mirrors the ZUL side, guarded by bHasExhaustAir and using the ABL
            // values.
            if (P3Results.bHasExhaustAir == true)
            {
                if (pUnit.fP_sfp_ABL > 0.0001f)
                {
                    fP_V_ABL_c = (P3Results.fVdot_ac_ABL * (pUnit.fP_sfp_ABL) / 3.6f);
                }
                else if (pUnit.feta_ABL > 0.0f)
                {
                    fP_V_ABL_c = (P3Results.fVdot_ac_ABL * pUnit.fdelta_p_ac_ABL / (pUnit.feta_ABL)) / 3600.0f;
                }
            }

            float ft_v_op_d = P3Results.ft_v_op_d;
            DIN18599DataModel.P0GeneralModel.P0MonthlyValue d_nutz = P3Results.d_nutz;
            DIN18599DataModel.P0GeneralModel.P0MonthlyValue d_we = P3Results.d_we;

            for (short MonthIndex = 0; MonthIndex < 12; MonthIndex++) // jeden Monat
            {
                // Every month receives the same power values, since the flow is constant.
                P3Results.ResultsAC_nutz[MonthIndex].fP_V_ZUL_m = fP_V_ZUL_c;
                P3Results.ResultsAC_nutz[MonthIndex].fP_V_ABL_m = fP_V_ABL_c;

                // Monthly energy is power × ft_v_op_d × days × 0.001; e.g. 1800 × 10 × 20 × 0.001
                // = 360.
                float fQ_v_E_ZUL_m = P3Results.ResultsAC_nutz[MonthIndex].fP_V_ZUL_m * ft_v_op_d * d_nutz[MonthIndex] * 0.001f;
                float fQ_v_E_ABL_m = P3Results.ResultsAC_nutz[MonthIndex].fP_V_ABL_m * ft_v_op_d * d_nutz[MonthIndex] * 0.001f;

                P3Results.ResultsAC_nutz[MonthIndex].fQ_v_E_ZUL_m = fQ_v_E_ZUL_m;
                P3Results.ResultsAC_nutz[MonthIndex].fQ_v_E_ABL_m = fQ_v_E_ABL_m;
                P3Results.ResultsAC_nutz[MonthIndex].fQ_V_E_m = fQ_v_E_ZUL_m + fQ_v_E_ABL_m;

                //Anteil Teil B
                if (pUnit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes == false)
                {
                    // When the switched-off flag is true, the ResultsAC_we entries are not written
                    // here and keep whatever values they already held.
                    P3Results.ResultsAC_we[MonthIndex].fP_V_ZUL_m = fP_V_ZUL_c;
                    P3Results.ResultsAC_we[MonthIndex].fP_V_ABL_m = fP_V_ABL_c;

                    // Part we uses the same ft_v_op_d as part nutz; only the day count changes to
                    // d_we.
                    fQ_v_E_ZUL_m = P3Results.ResultsAC_we[MonthIndex].fP_V_ZUL_m * ft_v_op_d * d_we[MonthIndex] * 0.001f;
                    fQ_v_E_ABL_m = P3Results.ResultsAC_we[MonthIndex].fP_V_ABL_m * ft_v_op_d * d_we[MonthIndex] * 0.001f;

                    P3Results.ResultsAC_we[MonthIndex].fQ_v_E_ZUL_m = fQ_v_E_ZUL_m;
                    P3Results.ResultsAC_we[MonthIndex].fQ_v_E_ABL_m = fQ_v_E_ABL_m;
                    P3Results.ResultsAC_we[MonthIndex].fQ_V_E_m = fQ_v_E_ZUL_m + fQ_v_E_ABL_m;
                }
            }
        }

        /// <summary>
        /// Variable-flow case without part-load cases. For each month it adds a flow-dependent fan
        /// power and its energy on top of whatever ResultsAC_nutz and ResultsAC_we already hold. It
        /// also adds that energy to the unit's fQ_V_E_m, so it must run only once per unit per
        /// calculation.
        /// </summary>
        protected internal virtual void Calculate_FinalEnergy_AirTransport_VVS_TimeOrUsageControlled(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            P3ResultsACUnit P3Results = pUnit.P3ResultsForUnit;

            float fP_V_ZUL_c = 0.0f;
            float fP_V_ABL_c = 0.0f;
            if (P3Results.bHasSupplyAir == true)
            {
                if (pUnit.fP_sfp_ZUL > 0.0001f)
                {
                    // Unlike the constant-flow method, fP_V_ZUL_c here is power per unit of flow,
                    // not multiplied by fVdot_ac_ZUL. The monthly flow is multiplied in later. For
                    // example, fP_sfp_ZUL 1.8 gives 0.5.
                    fP_V_ZUL_c = (pUnit.fP_sfp_ZUL / 3.6f);
                }
                else if (pUnit.feta_ZUL > 0.0f)
                {
                    fP_V_ZUL_c = (pUnit.fdelta_p_ac_ZUL / pUnit.feta_ZUL) / 3600.0f;
                }
            }

            if (P3Results.bHasExhaustAir == true)
            {
                if (pUnit.fP_sfp_ABL > 0.0001f)
                {
                    fP_V_ABL_c = (pUnit.fP_sfp_ABL / 3.6f);
                }
                else if (pUnit.feta_ABL > 0.0f)
                {
                    fP_V_ABL_c = (pUnit.fdelta_p_ac_ABL / pUnit.feta_ABL) / 3600.0f;
                }
            }

            DIN18599DataModel.P3AirConditioning.P3ACResultDetailsUnit par;
            // When true, the ResultsAC_we month entries are updated as well.
            bool bMechanicalVentilationTimeControlled = !(pUnit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes);            

            // zusätzlich sind hier noch die unterschiedlichen Druckverluste der Zu - und Abluft berücksichtigt
            float fP_V_ZUL_fanpower_proVdot_constant = 0.4f;
            float fP_V_ABL_fanpower_proVdot_constant = 0.4f;
            float fP_V_ZUL_add = 0.0f;
            float fP_V_ABL_add = 0.0f;
            float fQ_v_E_ZUL_add = 0.0f;
            float fQ_v_E_ABL_add = 0.0f;

            // Anteile der Leistung pro Volumenstrom sind hier im Luftstrompfad berücksichtigt
            if (pBuilding.IsReferenceBuilding == false)
            {
                // For non-reference buildings the share is fdelta_p_const divided by fdelta_p_ac,
                // clamped to 0..1. For example, 300 / 1000 gives 0.3, and 1200 / 1000 is clamped
                // to 1.
                if (pUnit.fdelta_p_ac_ZUL > 0.01f)
                {
                    if (pUnit.fdelta_p_const_ZUL > 0.01f)
                    {
                        fP_V_ZUL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ZUL / pUnit.fdelta_p_ac_ZUL;
                        if (fP_V_ZUL_fanpower_proVdot_constant < 0.0f) { fP_V_ZUL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ZUL_fanpower_proVdot_constant > 1.0f) { fP_V_ZUL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
                // The ABL share is derived the same way and does not depend on the ZUL share.
                if (pUnit.fdelta_p_ac_ABL > 0.01f)
                {
                    if (pUnit.fdelta_p_const_ABL > 0.01f)
                    {
                        fP_V_ABL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ABL / pUnit.fdelta_p_ac_ABL;
                        if (fP_V_ABL_fanpower_proVdot_constant < 0.0f) { fP_V_ABL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ABL_fanpower_proVdot_constant > 1.0f) { fP_V_ABL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
            }

            for (short MonthIndex = 0; MonthIndex < 12; MonthIndex++) // jeden Monat
            {
                // Teil A Gebäudenutzung

                par = P3Results.ResultsAC_nutz[MonthIndex];
                // The add values are reset every month, so a month under the flow threshold
                // carries nothing over from the previous month.
                fP_V_ZUL_add = 0.0f;
                fP_V_ABL_add = 0.0f;
                if (par.fVdot_mech_m > 0.1f)
                {
                    // Power = V·c·k + V³·c·(1−k)/Vac², where Vac is fVdot_ac_ZUL. At V = Vac this
                    // equals Vac·c, the constant-flow power. Example with Vac 3600, c 0.5, k 0.4
                    // and V 1800: 360 + 135 = 495.
                    float fAnteil_constant_part = par.fVdot_mech_m * fP_V_ZUL_c * fP_V_ZUL_fanpower_proVdot_constant;
                    float fAnteil_cubic_part = par.fVdot_mech_m * Math.Abs(par.fVdot_mech_m) * Math.Abs(par.fVdot_mech_m) * fP_V_ZUL_c * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / (P3Results.fVdot_ac_ZUL * P3Results.fVdot_ac_ZUL);
                    fP_V_ZUL_add = fAnteil_constant_part + fAnteil_cubic_part;
                    par.fP_V_ZUL_m += fP_V_ZUL_add;
                }
                // The ABL side uses par.fVdot_ABL together with the ABL share and fVdot_ac_ABL.
                if (par.fVdot_ABL > 0.1f)
                {
                    float fAnteil_constant_part = par.fVdot_ABL * fP_V_ABL_c * fP_V_ABL_fanpower_proVdot_constant;
                    float fAnteil_cubic_part = par.fVdot_ABL * Math.Abs(par.fVdot_ABL) * Math.Abs(par.fVdot_ABL) * fP_V_ABL_c * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / (P3Results.fVdot_ac_ABL * P3Results.fVdot_ac_ABL);
                    fP_V_ABL_add = fAnteil_constant_part + fAnteil_cubic_part;
                    par.fP_V_ABL_m += fP_V_ABL_add;
                }
                // If a flow is at or below 0.1, the add value is 0 for this month and part.
                fQ_v_E_ZUL_add = fP_V_ZUL_add * P3Results.d_nutz[MonthIndex] * P3Results.ft_v_op_d * 0.001f;
                par.fQ_v_E_ZUL_m += fQ_v_E_ZUL_add;
                fQ_v_E_ABL_add = fP_V_ABL_add * P3Results.d_nutz[MonthIndex] * P3Results.ft_v_op_d * 0.001f;
                par.fQ_v_E_ABL_m += fQ_v_E_ABL_add;
                par.fQ_V_E_m += fQ_v_E_ZUL_add + fQ_v_E_ABL_add;

                // The unit-level monthly total receives the same added energy as the month entry.
                P3Results.fQ_V_E_m[MonthIndex] += fQ_v_E_ZUL_add + fQ_v_E_ABL_add;

                // Part we repeats the same steps using ResultsAC_we and d_we.
                if (bMechanicalVentilationTimeControlled)
                {
                    par = P3Results.ResultsAC_we[MonthIndex];
                    fP_V_ZUL_add = 0.0f;
                    fP_V_ABL_add = 0.0f;
                    if (par.fVdot_mech_m > 0.1f)
                    {
                        float fAnteil_constant_part = par.fVdot_mech_m * fP_V_ZUL_c * fP_V_ZUL_fanpower_proVdot_constant;
                        float fAnteil_cubic_part = par.fVdot_mech_m * Math.Abs(par.fVdot_mech_m) * Math.Abs(par.fVdot_mech_m) * fP_V_ZUL_c * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / (P3Results.fVdot_ac_ZUL * P3Results.fVdot_ac_ZUL);
                        fP_V_ZUL_add = fAnteil_constant_part + fAnteil_cubic_part;
                        par.fP_V_ZUL_m += fP_V_ZUL_add;
                    }
                    if (par.fVdot_ABL > 0.1f)
                    {
                        float fAnteil_constant_part = par.fVdot_ABL * fP_V_ABL_c * fP_V_ABL_fanpower_proVdot_constant;
                        float fAnteil_cubic_part = par.fVdot_ABL * Math.Abs(par.fVdot_ABL) * Math.Abs(par.fVdot_ABL) * fP_V_ABL_c * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / (P3Results.fVdot_ac_ABL * P3Results.fVdot_ac_ABL);
                        fP_V_ABL_add = fAnteil_constant_part + fAnteil_cubic_part;
                        par.fP_V_ABL_m += fP_V_ABL_add;
                    }
                    fQ_v_E_ZUL_add = fP_V_ZUL_add * P3Results.d_we[MonthIndex] * P3Results.ft_v_op_d * 0.001f;
                    par.fQ_v_E_ZUL_m += fQ_v_E_ZUL_add;
                    fQ_v_E_ABL_add = fP_V_ABL_add * P3Results.d_we[MonthIndex] * P3Results.ft_v_op_d * 0.001f;
                    par.fQ_v_E_ABL_m += fQ_v_E_ABL_add;
                    par.fQ_V_E_m += fQ_v_E_ZUL_add + fQ_v_E_ABL_add;


                    P3Results.fQ_V_E_m[MonthIndex] += fQ_v_E_ZUL_add + fQ_v_E_ABL_add;
                }
            }

            // Sammeln
            P3Results.fQ_V_E_m.AddUp();
        }

        /// <summary>
        /// Case where the cooling demand is fully met by raising the air flow. It recomputes and
        /// overwrites each month's ZUL, ABL and total fan energy in ResultsAC_nutz, and also in
        /// ResultsAC_we when ventilation is time-controlled.
        /// </summary>
        protected internal void Calculate_FinalEnergy_AirTransport_VVS_ForEntireCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            P3ResultsACUnit P3Results = pUnit.P3ResultsForUnit;

            float fP_V_ZUL_c;
            float fP_V_ABL_c;
            float fqvE;
            DIN18599DataModel.P3AirConditioning.P3ACResultDetailsUnit par;
            float fResult = 0.0f;

            bool bMechanicalVentilationTimeControlled = !(pUnit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes);
            // zusätzlich sind hier noch die unterschiedlichen Druckverluste der Zu - und Abluft berücksichtigt
            float fP_V_ZUL_fanpower_proVdot_constant = 0.4f;
            float fP_V_ABL_fanpower_proVdot_constant = 0.4f;

            // Anteile der Leistung pro Volumenstrom sind hier im Luftstrompfad berücksichtigt
            if (pBuilding.IsReferenceBuilding == false)
            {
                // The share is derived as in the time/usage method; the two threshold checks are
                // nested the other way round, which gives the same result.
                if (pUnit.fdelta_p_const_ZUL > 0.01f)
                {
                    if (pUnit.fdelta_p_ac_ZUL > 0.01f)
                    {
                        fP_V_ZUL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ZUL / pUnit.fdelta_p_ac_ZUL;
                        if (fP_V_ZUL_fanpower_proVdot_constant < 0.0f) { fP_V_ZUL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ZUL_fanpower_proVdot_constant > 1.0f) { fP_V_ZUL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
                if (pUnit.fdelta_p_const_ABL > 0.01f)
                {
                    if (pUnit.fdelta_p_ac_ABL > 0.01f)
                    {
                        fP_V_ABL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ABL / pUnit.fdelta_p_ac_ABL;
                        if (fP_V_ABL_fanpower_proVdot_constant < 0.0f) { fP_V_ABL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ABL_fanpower_proVdot_constant > 1.0f) { fP_V_ABL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
            }

            float fPart_constant;
            float fPart_cubic;
            // The squared design flows are computed once. When one is below 0.01, the cubic part
            // is dropped instead of dividing by it.
            float fVdot2ZUL = P3Results.fVdot_ac_ZUL * P3Results.fVdot_ac_ZUL;
            float fVdot2ABL = P3Results.fVdot_ac_ABL * P3Results.fVdot_ac_ABL;
            // Sommendarstellung zur vollständigen Deckung des Kühlbedarfs
            for (short MonthIndex = 0; MonthIndex < 12; MonthIndex++) // jeden Monat
            {
                // Teil A Gebäudenutzung
                par = P3Results.ResultsAC_nutz[MonthIndex];
                // The effective flow is 0.8 × fVdot_mech_m + 0.2 × fVdot_mech_max_m, squared and
                // then multiplied by fSumVdot_ZUL. For example, 1000 and 2000 give 1200, which
                // squared is 1,440,000.
                fResult = (0.8f * par.fVdot_mech_m + 0.2f * par.fVdot_mech_max_m); fResult *= fResult;
                fP_V_ZUL_c = par.fSumVdot_ZUL * fResult;
                // The ABL term pairs par.fVdot_ABL with the same fVdot_mech_max_m that the ZUL
                // term uses.
                fResult = (0.8f * par.fVdot_ABL + 0.2f * par.fVdot_mech_max_m); fResult *= fResult;
                fP_V_ABL_c = par.fSumVdot_ABL * fResult;

                // SFP path: the linear part is fP_sfp × k × fSumVdot_ZUL / 3.6 × 0.001. The cubic
                // part is fP_sfp × (1−k) / Vac² × the squared effective-flow term / 3.6 × 0.001.
                // Their sum is written straight to fQ_v_E_ZUL_m, with no further day or hour
                // factor.
                if (pUnit.fP_sfp_ZUL > 0.0001f)
                {
                    // SFP - Wert
                    fPart_constant = pUnit.fP_sfp_ZUL * fP_V_ZUL_fanpower_proVdot_constant * par.fSumVdot_ZUL / 3.6f * 0.001f;
                    if (fVdot2ZUL < 0.01f)
                        fPart_cubic = 0.0f;
                    else
                        fPart_cubic = pUnit.fP_sfp_ZUL * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / fVdot2ZUL * fP_V_ZUL_c / 3.6f * 0.001f;
                }
                else
                {
                    // The pressure path uses fdelta_p_ac_ZUL / feta_ZUL in place of fP_sfp and
                    // 3600 in place of 3.6. The cubic part is dropped when feta_ZUL × fVdot2ZUL is
                    // below 0.01.
                    fPart_constant = (pUnit.fdelta_p_ac_ZUL / pUnit.feta_ZUL) * fP_V_ZUL_fanpower_proVdot_constant * par.fSumVdot_ZUL / 3600.0f * 0.001f;
                    if (pUnit.feta_ZUL * fVdot2ZUL < 0.01f)
                        fPart_cubic = 0.0f;
                    else
                        fPart_cubic = pUnit.fdelta_p_ac_ZUL * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / (pUnit.feta_ZUL * fVdot2ZUL) * fP_V_ZUL_c / 3600.0f * 0.001f;
                }
                // The value is assigned rather than added, so any earlier value in the month entry
                // is replaced.
                par.fQ_v_E_ZUL_m = fPart_constant + fPart_cubic;

                // The ABL side has the same structure, using fSumVdot_ABL, the ABL share and
                // fVdot2ABL.
                if (pUnit.fP_sfp_ABL > 0.0001f)
                {
                    // SFP - Wert
                    fPart_constant = fP_V_ABL_fanpower_proVdot_constant * pUnit.fP_sfp_ABL * par.fSumVdot_ABL / 3.6f * 0.001f;
                    if (fVdot2ABL < 0.01f)
                        fPart_cubic = 0.0f;
                    else
                        fPart_cubic = pUnit.fP_sfp_ABL * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / fVdot2ABL * fP_V_ABL_c / 3.6f * 0.001f;
                }
                else
                {
                    fPart_constant = fP_V_ABL_fanpower_proVdot_constant * pUnit.fdelta_p_ac_ABL / pUnit.feta_ABL * par.fSumVdot_ABL / 3600.0f * 0.001f;
                    if (pUnit.feta_ABL * fVdot2ABL < 0.01f)
                        fPart_cubic = 0.0f;
                    else
                        fPart_cubic = (pUnit.fdelta_p_ac_ABL / pUnit.feta_ABL) * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / fVdot2ABL * fP_V_ABL_c / 3600.0f * 0.001f;
                }
                par.fQ_v_E_ABL_m = fPart_constant + fPart_cubic;

                // Endenergiebedarf
                fqvE = par.fQ_v_E_ZUL_m + par.fQ_v_E_ABL_m;
                par.fQ_V_E_m = fqvE;

                // Part we repeats the whole calculation with the ResultsAC_we values of the same
                // month.
                if (bMechanicalVentilationTimeControlled)
                {
                    par = P3Results.ResultsAC_we[MonthIndex];
                    fResult = (0.8f * par.fVdot_mech_m + 0.2f * par.fVdot_mech_max_m); fResult *= fResult;
                    fP_V_ZUL_c = par.fSumVdot_ZUL * fResult;
                    fResult = (0.8f * par.fVdot_ABL + 0.2f * par.fVdot_mech_max_m); fResult *= fResult;
                    fP_V_ABL_c = par.fSumVdot_ABL * fResult;

                    if (pUnit.fP_sfp_ZUL > 0.0001f)
                    {
                        // SFP - Wert
                        fPart_constant = (pUnit.fP_sfp_ZUL) * fP_V_ZUL_fanpower_proVdot_constant * par.fSumVdot_ZUL / 3.6f * 0.001f;
                        if (fVdot2ZUL < 0.01f)
                            fPart_cubic = 0.0f;
                        else
                            fPart_cubic = pUnit.fP_sfp_ZUL * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / fVdot2ZUL * fP_V_ZUL_c / 3.6f * 0.001f;
                    }
                    else
                    {
                        fPart_constant = fP_V_ZUL_fanpower_proVdot_constant * (pUnit.fdelta_p_ac_ZUL) / (pUnit.feta_ZUL) * par.fSumVdot_ZUL / 3600.0f * 0.001f;
                        if (pUnit.feta_ZUL * fVdot2ZUL < 0.01f)
                            fPart_cubic = 0.0f;
                        else
                            fPart_cubic = (pUnit.fdelta_p_ac_ZUL / pUnit.feta_ZUL) * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / fVdot2ZUL * fP_V_ZUL_c / 3600.0f * 0.001f;
                    }
                    par.fQ_v_E_ZUL_m = fPart_constant + fPart_cubic;

                    if (pUnit.fP_sfp_ABL > 0.0001f)
                    {
                        // SFP - Wert
                        fPart_constant = pUnit.fP_sfp_ABL * fP_V_ABL_fanpower_proVdot_constant * par.fSumVdot_ABL / 3.6f * 0.001f;
                        if (fVdot2ABL < 0.01f)
                            fPart_cubic = 0.0f;
                        else
                            fPart_cubic = pUnit.fP_sfp_ABL * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / fVdot2ABL * fP_V_ABL_c / 3.6f * 0.001f;

                    }
                    else
                    {
                        fPart_constant = (pUnit.fdelta_p_ac_ABL / pUnit.feta_ABL) * fP_V_ABL_fanpower_proVdot_constant * par.fSumVdot_ABL / 3600.0f * 0.001f;
                        if (pUnit.feta_ABL * fVdot2ABL < 0.01f)
                            fPart_cubic = 0.0f;
                        else
                            fPart_cubic = (pUnit.fdelta_p_ac_ABL / pUnit.feta_ABL) * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / fVdot2ABL * fP_V_ABL_c / 3600.0f * 0.001f;
                    }
                    par.fQ_v_E_ABL_m = fPart_constant + fPart_cubic;

                    // Endenergiebedarf
                    fqvE = par.fQ_v_E_ZUL_m + par.fQ_v_E_ABL_m;
                    par.fQ_V_E_m = fqvE;
                }
            }
        }

        /// <summary>
        /// Part-load case: for each month, it loops over all PartLoadCases and adds each case's fan
        /// power at that case's flow, multiplied by its hours t_v_mech_j_m, onto the month entries.
        /// Finally it sets the unit's monthly total to the sum of both parts.
        /// </summary>
        protected internal void Calculate_FinalEnergy_AirTransport_PartLoad(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P7Cooling.P7ACSystemUnit pUnit)
        {
            P3ResultsACUnit P3Results = pUnit.P3ResultsForUnit;
            DIN18599DataModel.P3AirConditioning.P3ACResultDetailsUnit par;
            bool bMechanicalVentilationTimeControlled = !(pUnit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes);
            float t_v_mech_j_m;
            // -1 marks that no fP_sfp value above 0.0001 is set, which sends every case to the
            // pressure path.
            float fpkw_ZUL = -1.0f;
            float fpkw_ABL = -1.0f;
            float part_load_vent_ZUL = 0.0f;
            float part_load_vent_ABL = 0.0f;
            float fPower;
            float fPower_constant;
            float fPower_cubic;

            // The squared design flows are the reference for the cubic term of the pressure path.
            float fVdot2ZUL = P3Results.fVdot_ac_ZUL * P3Results.fVdot_ac_ZUL;
            float fVdot2ABL = P3Results.fVdot_ac_ABL * P3Results.fVdot_ac_ABL;

            if (pUnit.fP_sfp_ZUL > 0.0001f) { fpkw_ZUL = pUnit.fP_sfp_ZUL; }
            if (pUnit.fP_sfp_ABL > 0.0001f) { fpkw_ABL = pUnit.fP_sfp_ABL; }

            // zusätzlich sind hier noch die unterschiedlichen Druckverluste der Zu - und Abluft berücksichtigt
            float fP_V_ZUL_fanpower_proVdot_constant = 0.4f;
            float fP_V_ABL_fanpower_proVdot_constant = 0.4f;

            // Anteile der Leistung pro Volumenstrom sind hier im Luftstrompfad berücksichtigt
            if (pBuilding.IsReferenceBuilding == false)
            {
                if (pUnit.fdelta_p_const_ZUL > 0.01f)
                {
                    if (pUnit.fdelta_p_ac_ZUL > 0.01f)
                    {
                        fP_V_ZUL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ZUL / pUnit.fdelta_p_ac_ZUL;
                        if (fP_V_ZUL_fanpower_proVdot_constant < 0.0f) { fP_V_ZUL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ZUL_fanpower_proVdot_constant > 1.0f) { fP_V_ZUL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
                if (pUnit.fdelta_p_const_ABL > 0.01f)
                {
                    if (pUnit.fdelta_p_ac_ABL > 0.01f)
                    {
                        fP_V_ABL_fanpower_proVdot_constant = pUnit.fdelta_p_const_ABL / pUnit.fdelta_p_ac_ABL;
                        if (fP_V_ABL_fanpower_proVdot_constant < 0.0f) { fP_V_ABL_fanpower_proVdot_constant = 0.0f; }
                        if (fP_V_ABL_fanpower_proVdot_constant > 1.0f) { fP_V_ABL_fanpower_proVdot_constant = 1.0f; }
                    }
                }
            }

            for (short MonthIndex = 0; MonthIndex < 12; MonthIndex++) // jeden Monat
            {
                foreach (P3PartLoadVolumeFlow partload in pUnit.P3ResultsForUnit.PartLoadCases)
                {
                    // Reset per case, so a case with no part-nutz flow on one side adds nothing
                    // left over from the previous case.
                    part_load_vent_ZUL = 0.0f;
                    part_load_vent_ABL = 0.0f;

                    // Teil A Gebäudenutzung
                    par = P3Results.ResultsAC_nutz[MonthIndex];
                    t_v_mech_j_m = partload.t_v_mech_j_m_nutz[MonthIndex];
                    // A case with 0.0001 operating hours or fewer adds nothing to part nutz.
                    if (t_v_mech_j_m > 0.0001f)
                    {
                        if (partload.Vdot_ZUL_nutz[MonthIndex] > 0.0001f)
                        {
                            float temp_vdot;
                            temp_vdot = partload.Vdot_ZUL_nutz[MonthIndex];
                            if (fpkw_ZUL > 0.0001f)
                            {
                                // The SFP path is purely linear in flow, with no cubic split. For
                                // example, fP_sfp 1.8 and a flow of 1800 give 1.8 × 1800 / 3600 =
                                // 0.9.
                                part_load_vent_ZUL = fpkw_ZUL * temp_vdot / 3600.0f;
                            }
                            else
                            {
                                // Pressure path: a linear share V·Δp·k/(η·3600) plus a cubic share
                                // V³·Δp·(1−k)/(η·Vac²·3600), with the sum then multiplied by
                                // 0.001.
                                fPower_constant = temp_vdot * pUnit.fdelta_p_ac_ZUL * fP_V_ZUL_fanpower_proVdot_constant / (pUnit.feta_ZUL * 3600.0f);
                                fPower_cubic = temp_vdot * Math.Abs(temp_vdot) * Math.Abs(temp_vdot) * pUnit.fdelta_p_ac_ZUL * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / (pUnit.feta_ZUL * fVdot2ZUL * 3600.0f);
                                fPower = fPower_constant + fPower_cubic;
                                part_load_vent_ZUL = fPower * 0.001f;
                            }
                        }

                        // The ABL flow follows the same steps with its own share and fVdot2ABL.
                        if (partload.Vdot_ABL_nutz[MonthIndex] > 0.0001f)
                        {
                            // aktueller Luftvolumenstrom im Teillastzustand 
                            float temp_vdot;
                            temp_vdot = partload.Vdot_ABL_nutz[MonthIndex];
                            if (fpkw_ABL > 0.0001f)
                            {
                                part_load_vent_ABL = fpkw_ABL * temp_vdot / 3600.0f;
                            }

                            else
                            {
                                fPower_constant = temp_vdot * pUnit.fdelta_p_ac_ABL * fP_V_ABL_fanpower_proVdot_constant / (pUnit.feta_ABL * 3600.0f);
                                fPower_cubic = temp_vdot * Math.Abs(temp_vdot) * Math.Abs(temp_vdot) * pUnit.fdelta_p_ac_ABL * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / (pUnit.feta_ABL * fVdot2ABL * 3600.0f);
                                fPower = fPower_constant + fPower_cubic;

                                part_load_vent_ABL = fPower * 0.001f;

                            }
                        }

                        // Each case adds power × its hours; e.g. 0.9 × 200 = 180 is added to
                        // fQ_v_E_ZUL_m.
                        par.fQ_v_E_ZUL_m += t_v_mech_j_m * part_load_vent_ZUL;
                        par.fQ_v_E_ABL_m += t_v_mech_j_m * part_load_vent_ABL;
                        par.fQ_V_E_m += t_v_mech_j_m * (part_load_vent_ZUL + part_load_vent_ABL);
                    }

                    // Teil B, keine Gebäudenutzung, soll aber auch in Abhängigkeit von Zeit und Gebäudenutzung betrieben werden
                    if (bMechanicalVentilationTimeControlled)
                    {
                        par = P3Results.ResultsAC_we[MonthIndex];
                        // Part we takes its hours and flows from the case's _we arrays.
                        t_v_mech_j_m = partload.t_v_mech_j_m_we[MonthIndex];
                        if (t_v_mech_j_m > 0.0001f)
                        {
                            if (partload.Vdot_ZUL_we[MonthIndex] > 0.0001f)
                            {
                                // aktueller Luftvolumenstrom im Teillastzustand 
                                float temp_vdot;
                                temp_vdot = partload.Vdot_ZUL_we[MonthIndex];

                                if (fpkw_ZUL > 0.0001f)
                                {
                                    // In part we, the SFP path divides by 3.6 and the pressure
                                    // path keeps the raw power. The × 0.001 applied when adding
                                    // brings both to the part nutz scaling of / 3600 and × 0.001.
                                    part_load_vent_ZUL = fpkw_ZUL * temp_vdot / 3.6f;
                                }
                                else
                                {
                                    fPower_constant = temp_vdot * pUnit.fdelta_p_ac_ZUL * fP_V_ZUL_fanpower_proVdot_constant / (pUnit.feta_ZUL * 3600.0f);
                                    fPower_cubic = temp_vdot * Math.Abs(temp_vdot) * Math.Abs(temp_vdot) * pUnit.fdelta_p_ac_ZUL * (1.0f - fP_V_ZUL_fanpower_proVdot_constant) / (pUnit.feta_ZUL * fVdot2ZUL * 3600.0f);
                                    fPower = fPower_constant + fPower_cubic;
                                    part_load_vent_ZUL = fPower;
                                }

                            }

                            if (partload.Vdot_ABL_we[MonthIndex] > 0.0001f)
                            {
                                float temp_vdot;
                                temp_vdot = partload.Vdot_ABL_we[MonthIndex];

                                if (fpkw_ABL > 0.0001f)
                                {
                                    part_load_vent_ABL = fpkw_ABL * temp_vdot / 3.6f;
                                }
                                else
                                {
                                    fPower_constant = temp_vdot * pUnit.fdelta_p_ac_ABL * fP_V_ABL_fanpower_proVdot_constant / (pUnit.feta_ABL * 3600.0f);
                                    fPower_cubic = temp_vdot * Math.Abs(temp_vdot) * Math.Abs(temp_vdot) * pUnit.fdelta_p_ac_ABL * (1.0f - fP_V_ABL_fanpower_proVdot_constant) / (pUnit.feta_ABL * fVdot2ABL * 3600.0f);
                                    fPower = fPower_constant + fPower_cubic;
                                    part_load_vent_ABL = fPower;
                                }
                            }

                            par.fQ_v_E_ZUL_m += t_v_mech_j_m * part_load_vent_ZUL * 0.001f;
                            par.fQ_v_E_ABL_m += t_v_mech_j_m * part_load_vent_ABL * 0.001f;
                            par.fQ_V_E_m += t_v_mech_j_m * (part_load_vent_ZUL + part_load_vent_ABL) * 0.001f;
                        }
                    }
                }
                // Set rather than added: after all cases are in, the unit's monthly total becomes
                // the sum of the two part totals.
                P3Results.fQ_V_E_m[MonthIndex] = P3Results.ResultsAC_nutz[MonthIndex].fQ_V_E_m + P3Results.ResultsAC_we[MonthIndex].fQ_V_E_m;
            }

            // AddUp runs only after all twelve months are set.
            P3Results.fQ_V_E_m.AddUp();
        }
    }
}
