/*
 * Sets the monthly internal temperatures that a heated and/or cooled zone uses for heating and
 * cooling, and the monthly time constants those temperatures depend on. CalculateTemperatureInZone
 * runs twelve months and, for heated zones, picks an operating-time and a non-operating-time
 * temperature from the zone's operation modes, the setpoint, the reduction allowance and the
 * month's outside temperature. Modes 1 and 2 read the eta.ftau values that DetermineTimeConstant
 * stores, so that method has to have run for the zone before them. DetermineTimeConstant divides
 * the zone's effective capacity fC_wirk by the sum of transmission and ventilation coefficients,
 * separately for the heating and cooling tables.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599P2Calculator
{
    internal class HeatedAndOrCooledZoneTemperatures : P2CalculatorTemperatures
    {
        protected internal override void CalculateTemperatureInZone(DIN18599Building pBuild, P0Zone pZone)
        {
            float fa = 0;
            float fb = 0;
            float fc = 0;
            float fZEB = 0;

            // Hours per day outside heating operation, turned into a day fraction; for ft_h_op_d =
            // 14 this gives 10 h and fth_ND_fak = 10 / 24 ≈ 0.417.
            float th_b_nd_op_d = 24 - pZone.BoundaryCondition.UserProfile.ft_h_op_d;
            float fth_ND_fak = th_b_nd_op_d / 24f;

            float ftheta_i_h_setpoint = pZone.ResultsParameterZone.ftheta_i_h_setpoint;
            float fdelta_theta_i_NA = pZone.BoundaryCondition.UserProfile.fdelta_theta_i_NA;
            float ftheta_i_c_setpoint = pZone.BoundaryCondition.UserProfile.ftheta_i_c_setpoint;

            float[] fOutsideTemp = pBuild.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues;
            // The heating and cooling branches are independent, so a zone that is both heated and
            // cooled gets both table sets filled each month.
            for (short i = 0; i < 12; i++)
            {
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    #region fill temperature usage times table with target temperature D
                    short enumOpMode = pZone.ResultsParameterZone.enumOperationModeHeatingOperatingTimes;
                    // Any mode other than 0, 1 or 2 leaves fZEB at the value from the previous
                    // assignment, which is the previous month's non-operating result or zero in
                    // the first month.
                    switch (enumOpMode)
                    {
                        case 0:
                            fZEB = ftheta_i_h_setpoint;
                            break;
                        case 1:
                            // The reduction factor falls as the time constant grows; e.g. ftau =
                            // 50, fth_ND_fak = 0.417, ff_adapt = 1 gives 0.13 · 0.417 · e^-0.2 ≈
                            // 0.0444.
                            fc = 0.13f * fth_ND_fak * (float)(Math.Exp((pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.eta.ftau / -250f))) * pZone.ResultsParameterZone.ff_adapt;
                            // With setpoint 20, fDeltaTheta_EMS 0 and outside 0, fa = 20 − 0.0444
                            // · 20 ≈ 19.11.
                            fa = ftheta_i_h_setpoint + pZone.ResultsParameterZone.fDeltaTheta_EMS - fc * (ftheta_i_h_setpoint - fOutsideTemp[i]);
                            // fb is the lowest temperature allowed by the reduction allowance,
                            // scaled by the non-operating day fraction; with fdelta_theta_i_NA = 4
                            // it is 20 − 4 · 0.417 ≈ 18.33.
                            fb = ftheta_i_h_setpoint - fdelta_theta_i_NA * fth_ND_fak;
                            // Taking the larger value keeps the reduced temperature from dropping
                            // below fb; in the example 19.11 wins.
                            if (fa > fb)
                            {
                                fZEB = fa;
                            }
                            else
                            {
                                fZEB = fb;
                            }
                            break;
                        case 2:
                            // Same as mode 1 but with twice the reduction factor, so the
                            // temperature drop is doubled before the fb floor applies.
                            fc = 0.26f * fth_ND_fak * (float)(Math.Exp((pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.eta.ftau / -250f))) * pZone.ResultsParameterZone.ff_adapt;
                            fa = ftheta_i_h_setpoint + pZone.ResultsParameterZone.fDeltaTheta_EMS - fc * (ftheta_i_h_setpoint - fOutsideTemp[i]);
                            fb = ftheta_i_h_setpoint - fdelta_theta_i_NA * fth_ND_fak;
                            if (fa > fb)
                            {
                                fZEB = fa;
                            }
                            else
                            {
                                fZEB = fb;
                            }
                            break;
                    }
                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed == true)
                    {
                        float partialHeatEffectivness = 0;
                        // Effectiveness rises from 0 towards 0.8 as the maximum heating load per
                        // area grows, then is scaled by fa_tb squared.
                        partialHeatEffectivness = 0.8f * (1 - (float)Math.Exp((pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000.0d / (pZone.ResultsParameterZone.fA_B * 35.0d))))
                                                    * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        // A zero fA_B together with a zero load gives 0/0 inside the exponent, so
                        // the result is NaN and is treated as no partial heating.
                        if (float.IsNaN(partialHeatEffectivness))
                            partialHeatEffectivness = 0;
                        // Pulls the temperature towards the outside temperature by the
                        // effectiveness share; e.g. effectiveness 0.2, fZEB 19, outside 4 gives 19
                        // − 0.2 · 15 = 16.
                        fZEB = fZEB - (partialHeatEffectivness * (fZEB - fOutsideTemp[i]));
                    }

                    pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.ftheta_i = fZEB;
                    #endregion
                    #region fill temperature interval times table with target temperature D
                    enumOpMode = pZone.ResultsParameterZone.enumOperationModeHeatingNonOperatingTimes;
                    switch (enumOpMode)
                    {
                        case 0: fZEB = ftheta_i_h_setpoint;
                            break;
                        case 1:
                            // For non-operating times the factor falls linearly with the time
                            // constant; ftau = 50 gives 0.2 · (1 − 0.4 · 0.2) = 0.184.
                            fc = 0.2f * (1 - 0.4f * pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.eta.ftau / 250f);
                            fa = ftheta_i_h_setpoint - fc * (ftheta_i_h_setpoint - fOutsideTemp[i]);
                            // Unlike operating times, the floor here uses the full reduction
                            // allowance without the day-fraction scaling; setpoint 20 and
                            // allowance 4 give 16, against fa = 20 − 0.184 · 20 ≈ 16.32 at 0 °C
                            // outside.
                            fb = ftheta_i_h_setpoint - fdelta_theta_i_NA;
                            if (fa > fb)
                            {
                                fZEB = fa;
                            }
                            else
                            {
                                fZEB = fb;
                            }
                            break;
                        case 2:
                            fc = 0.3f * (1 - 0.2f * pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.eta.ftau / 250f);
                            fa = ftheta_i_h_setpoint - fc * (ftheta_i_h_setpoint - fOutsideTemp[i]);
                            fb = ftheta_i_h_setpoint - fdelta_theta_i_NA;
                            if (fa > fb)
                            {
                                fZEB = fa;
                            }
                            else
                            {
                                fZEB = fb;
                            }
                            break;
                    }
                    if (pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed == true)
                    {
                        float partialHeatEffectivness = 0;
                        partialHeatEffectivness = 0.8f * (1 - (float)Math.Exp((pZone.P2Results.Qdot_h_max.fQdot_h_max * -1000.0d / (pZone.ResultsParameterZone.fA_B * 35.0d)))) 
                                                    * pZone.ResultsParameterZone.fa_tb * pZone.ResultsParameterZone.fa_tb;
                        if (float.IsNaN(partialHeatEffectivness))
                            partialHeatEffectivness = 0;
                        fZEB = fZEB - (partialHeatEffectivness * (fZEB - fOutsideTemp[i]));
                    }
                    // The non-operating table is written on every heated run, whether or not the
                    // zone has non-operating times.
                    pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.ftheta_i = fZEB;
                    #endregion
                }
                    #region temeperature target cooling
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    // Cooling uses a fixed temperature of 2 K below the cooling setpoint for every
                    // month and both time periods.
                    pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.ftheta_i = ftheta_i_c_setpoint - 2f;
                    pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.ftheta_i = ftheta_i_c_setpoint - 2f;
                }
                    #endregion
            }
        }

        protected internal override void DetermineTimeConstant(DIN18599Building pBuild, P0Zone pZone)
        {
            DIN18599DataModel.P2HeatingCooling.P2ResultsParameterConstructionElement cE = null;
            DIN18599DataModel.P2HeatingCooling.P2ResultsTransmissionAndSolar transsolar = null;
            float fHt = 0;
            float fC_wirk = pZone.P2Results.fC_wirk;
            float fTau = 0;
            if (pZone.ResultsParameterZone.IsHeated == true)
            {
                // The transmission sum fHt is built once from the construction elements and reused
                // for all twelve months; for a zone that is not heated it stays 0.
                foreach (P0ConstructionElement cEl in pZone.ConstructionElements.Values)
                {
                    cE = cEl.ResultsParameter;
                    transsolar = cEl.GetResultsForCeAndFs(pZone.strObjectID);
                    if (cE != null)
                    {
                        // Elements facing internal zones or lying between two unconditioned zones
                        // are left out of the sum.
                        if (transsolar.enAdjacentToCaseHeating != DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.Internal //ohne intern -> Lastfall beheizt
                            && transsolar.enAdjacentToCaseHeating != DIN18599DataModel.DIN18599Enumerations.P2Enums.AdjacentTo.UnconditionedZoneUnconditionedZone
                            )
                        {
                            if (transsolar.bCalculateWithFXCaseHeating == true)
                            {
                                // Elements flagged for a temperature correction factor use fFx
                                // times their total coefficient instead of the split heating
                                // coefficients.
                                fHt += cE.fFx * transsolar.fH_T_tot;
                            }
                            else
                            {
                                // Coefficients towards unheated spaces and towards other zones
                                // count at half weight, direct and ground coefficients in full.
                                fHt += transsolar.Heating.fH_T_D + 0.5f * transsolar.Heating.fH_T_iu + 0.5f * transsolar.Heating.fH_T_iz + transsolar.Heating.fH_T_s;
                            }
                        }
                    }
                }
            }

            for (short i = 0; i < 12; i++)
            {
                DIN18599DataModel.P2HeatingCooling.P2ResultsSinksAndSources empty2;
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    empty2 = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz;
                    empty2.H_V.AddUp();
                    // Operating times use the window coefficient without seasonal correction,
                    // while the non-operating and cooling tables use the corrected fValue.
                    fTau = fHt + empty2.H_V.H_V_inf.fValue + empty2.H_V.H_V_win.fH_v_win_withoutSeasonalCorrection + empty2.H_V.fH_V_mech_theta;
                    if (fTau < 0.0001f)//zone without thermal envelope and inf
                    {
                        empty2.eta.ftau = 0;
                    }
                    else
                    {
                        // E.g. fC_wirk = 50000 and fTau = 500 give ftau = 100.
                        empty2.eta.ftau = fC_wirk / fTau;
                    }
                    // Without non-operating times the non-operating table's ftau is not written
                    // here and keeps whatever it held.
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        empty2 = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we;
                        fTau = fHt + empty2.H_V.H_V_inf.fValue + empty2.H_V.H_V_win.fValue + empty2.H_V.fH_V_mech_theta;
                        if (fTau < 0.0001f)//zone without thermal envelope and inf
                        {
                            empty2.eta.ftau = 0;
                        }
                        else
                        {
                            empty2.eta.ftau = fC_wirk / fTau;
                        }
                    }
                }
                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    // Cooling uses the zone-level H_T_c coefficients, not the per-element sum fHt,
                    // again with half weight for coefficients towards unheated spaces and other
                    // zones.
                    float fHtC = pZone.P2Results.H_T_c.fH_T_D
                        + 0.5f * pZone.P2Results.H_T_c.fH_T_iu
                        + 0.5f * pZone.P2Results.H_T_c.fH_T_iz
                        + pZone.P2Results.H_T_c.fH_T_s;
                    empty2 = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz;
                    empty2.H_V.AddUp();
                    fTau = fHtC + empty2.H_V.H_V_inf.fValue + empty2.H_V.H_V_win.fValue + empty2.H_V.fH_V_mech_theta;

                    if (fTau < 0.0001f)//zone without thermal envelope and inf
                    {
                        empty2.eta.ftau = 0;
                    }
                    else
                    {
                        empty2.eta.ftau = fC_wirk / fTau;
                    }
                    if (pZone.bHasNonOperatingTimes == true)
                    {
                        empty2 = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we;
                        fTau = fHtC + empty2.H_V.H_V_inf.fValue + empty2.H_V.H_V_win.fValue + empty2.H_V.fH_V_mech_theta;
                        if (fTau < 0.0001f)//zone without thermal envelope and inf
                        {
                            empty2.eta.ftau = 0;
                        }
                        else
                        {
                            empty2.eta.ftau = fC_wirk / fTau;
                        }
                    }
                }
            }
        }
    }
}
