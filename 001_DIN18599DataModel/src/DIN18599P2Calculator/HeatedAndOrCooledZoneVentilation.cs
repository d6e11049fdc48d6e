/*
 * Works out the ventilation inputs for a heated and/or cooled zone: the n_50 air tightness value,
 * monthly infiltration rates and coefficients, the mechanical-ventilation influence factor, window
 * ventilation and the air change of unconditioned zones. DetermineN50 sets fn_50, which the
 * infiltration step reads together with the wind and air transfer factors. The infiltration step
 * writes H_V_inf.fn_inf, fn_inf_0 and ff_V_mech into each monthly heating and cooling table, and
 * the window helpers read these back, so infiltration has to be calculated before Determine_n_win.
 * Inside Determine_n_win, fdelta_n_win_mech_0 is stored before Munge_delta_n_win_mech reads it.
 */
using System;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;
using BeldeRen;

namespace DIN18599P2Calculator
{
    internal class HeatedAndOrCooledZoneVentilation : P2CalculatorVentilation
    {
        internal HeatedAndOrCooledZoneVentilation(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
        }

        protected internal override void CalculateSpecificHeatTransferVentilationForInfiltration(DIN18599Building pBuild, P0Zone pZone)
        {
            float fn_inf = 0;
            float fn_inf0 = 0;
            if (pZone.ZoneVentilation.bHasAirTransferDevice == true)
            {
                // E.g. fn_50 = 3 gives (3 + 1.5) / 3 = 1.5; fn_50 = 0.1 gives 16.
                pZone.ResultsParameterZone.ff_ADT = (pZone.ResultsParameterZone.fn_50 + 1.5f) / pZone.ResultsParameterZone.fn_50;
                // The cap also covers fn_50 = 0, where 1.5 / 0 yields positive infinity in float
                // arithmetic and is limited to 16.
                if (pZone.ResultsParameterZone.ff_ADT > 16)
                {
                    pZone.ResultsParameterZone.ff_ADT = 16;
                }
            }
            else
            {
                pZone.ResultsParameterZone.ff_ADT = 1;
            }

            // Base infiltration rate, e.g. fn_50 = 3, fe_wind = 0.07, ff_ADT = 1 gives 0.21; it is
            // kept as fn_inf0 and as the starting point fnMech.
            fn_inf = fn_inf0 = (pZone.ResultsParameterZone.fn_50 * pZone.ResultsParameterZone.fe_wind * pZone.ResultsParameterZone.ff_ADT);
            if (pZone.ZoneVentilation.enumLocatedInBuilding == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.LocatedInBuilding.Inside)//Einzonengebäude nach DIN 4701-10 BBR, Tabelle 2 für Gesamtgebäude -> kein Luftwechsel
            {
                CalculatePseudoScenarioInfiltration(pZone, 0, 0);
                return;
            }
            else
            {
                if (pZone.ResultsParameterZone.IsVentilated == false)
                {
                    // Without ventilation every month and table gets the unreduced base rate.
                    CalculatePseudoScenarioInfiltration(pZone, fn_inf, fn_inf0);
                    return;
                }
                #region munge
                float fnMech = fn_inf;

                // Share of the day the ventilation runs, e.g. 12 h gives 0.5.
                float ftn_ND_Nenn = pZone.BoundaryCondition.UserProfile.ft_v_op_d / 24f;

                DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilation cV;

                for (short i = 0; i < 12; i++)
                {
                    if (pZone.ResultsParameterZone.IsHeated == true)
                    {
                        cV = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.H_V;                       
                        // Supply and exhaust both add the zone's transfer flows from H_V_z to the
                        // mechanical flows before the imbalance is judged.
                        cV.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[i].fn_mech_ZUL
                                                                        + cV.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_nutz[i].fn_mech_ABL
                                                                        + cV.H_V_z.fn_z_ABL);
                        // Only the running share of the day is reduced; ff_V_mech = 0.8 and
                        // ftn_ND_Nenn = 0.5 give 0.21 · (1 − 0.2 · 0.5) = 0.189.
                        cV.H_V_inf.fn_inf = fnMech * (1 + (cV.H_V_inf.ff_V_mech - 1) * ftn_ND_Nenn);
                        cV.H_V_inf.fn_inf_0 = fn_inf0;
                        cV.H_V_inf.fValue = cV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;

                        cV = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.H_V;
                        // When mechanical ventilation is off outside operating times, the
                        // non-operating table gets the base rate with factor 1; otherwise it uses
                        // the non-operating mechanical flows.
                        if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes == true)
                        {
                            cV.H_V_inf.ff_V_mech = 1;
                            cV.H_V_inf.fn_inf = fnMech;
                        }
                        else
                        {
                            cV.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_we[i].fn_mech_ZUL
                                                                            + cV.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_we[i].fn_mech_ABL
                                                                            + cV.H_V_z.fn_z_ABL);
                            cV.H_V_inf.fn_inf = fnMech * (1 + (cV.H_V_inf.ff_V_mech - 1) * ftn_ND_Nenn);
                        }
                        cV.H_V_inf.fn_inf_0 = fn_inf0;
                        cV.H_V_inf.fValue = cV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
                    }

                    // The cooling tables are filled with the same formulas as heating but from the
                    // cooling tables' own zone transfer flows.
                    if (pZone.ResultsParameterZone.IsCooled == true)
                    {
                        cV = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.H_V;

                        cV.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_nutz[i].fn_mech_ZUL
                                                                        + cV.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_nutz[i].fn_mech_ABL
                                                                        + cV.H_V_z.fn_z_ABL);
                        cV.H_V_inf.fn_inf = fnMech * (1 + (cV.H_V_inf.ff_V_mech - 1) * ftn_ND_Nenn);
                        cV.H_V_inf.fn_inf_0 = fn_inf0;
                        cV.H_V_inf.fValue = cV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;

                        cV = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.H_V;
                        if (pZone.ResultsParameterZone.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes == true)
                        {
                            cV.H_V_inf.ff_V_mech = 1;
                            cV.H_V_inf.fn_inf = fnMech;
                        }
                        else
                        {
                            cV.H_V_inf.ff_V_mech = Determine_f_V_mech(pZone, pZone.P2Results.H_V_mech_we[i].fn_mech_ZUL
                                                                            + cV.H_V_z.fn_z_ZUL, pZone.P2Results.H_V_mech_we[i].fn_mech_ABL
                                                                            + cV.H_V_z.fn_z_ABL);
                            cV.H_V_inf.fn_inf = fnMech * (1 + (cV.H_V_inf.ff_V_mech - 1) * ftn_ND_Nenn);
                        }

                        cV.H_V_inf.fn_inf_0 = fn_inf0;
                        cV.H_V_inf.fValue = cV.H_V_inf.fn_inf * pZone.ResultsParameterZone.fV * 0.34f;
                    }
                }
                #endregion
                return;
            }
        }

        protected void CalculatePseudoScenarioInfiltration(P0Zone pZone, float fn_inf, float fn_inf0)
        {
            // One coefficient is computed once and copied unchanged into all twelve months of
            // every heating and cooling table present, with ff_V_mech fixed at 1.
            float fHV_inf = fn_inf * pZone.ResultsParameterZone.fV * 0.34f;

            DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilationInfiltration cVinf;
            for (short i = 0; i < 12; i++)
            {
                if (pZone.ResultsParameterZone.IsHeated == true)
                {
                    cVinf = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_nutz.H_V.H_V_inf;
                    cVinf.ff_V_mech = 1;
                    cVinf.fn_inf = fn_inf;
                    cVinf.fn_inf_0 = fn_inf0;
                    cVinf.fValue = fHV_inf;
                    cVinf = pZone.P2Results.Q_h_b_a.Q_b_mth[i].Q_b_we.H_V.H_V_inf;
                    cVinf.ff_V_mech = 1;
                    cVinf.fn_inf = fn_inf;
                    cVinf.fn_inf_0 = fn_inf0;
                    cVinf.fValue = fHV_inf;
                }

                if (pZone.ResultsParameterZone.IsCooled == true)
                {
                    cVinf = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_nutz.H_V.H_V_inf;
                    cVinf.ff_V_mech = 1;
                    cVinf.fn_inf = fn_inf;
                    cVinf.fn_inf_0 = fn_inf0;
                    cVinf.fValue = fHV_inf;
                    cVinf = pZone.P2Results.Q_c_b_a.Q_b_mth[i].Q_b_we.H_V.H_V_inf;
                    cVinf.ff_V_mech = 1;
                    cVinf.fn_inf = fn_inf;
                    cVinf.fn_inf_0 = fn_inf0;
                    cVinf.fValue = fHV_inf;
                }
            }
        }

        /// <summary>
        /// Sets fn_50 and fq_50, choosing by whether air tightness is measured and whether the
        /// conditioned volume exceeds 1500; in the large case n_50 = q_50 · A / V, e.g. 3 · 2000 /
        /// 5000 = 1.2.
        /// </summary>
        protected internal override void DetermineN50(DIN18599Building pBuilding, P0Zone pZone)
        {
            if (pZone.ZoneVentilation.enumAirTightness == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.AirTightness.Measured)
            {
                if (pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV > 1500)
                {
                    float afA = pBuilding.ResultsParameterBuilding.A.fValue;
                    // A design envelope area above 0.01 replaces the building area.
                    if (pZone.ZoneVentilation.fA_f_design > 0.01f)
                        afA = pZone.ZoneVentilation.fA_f_design;
                    float afq_50 = theAdditionalInterfaces.theP2MethodParameters.Get_fq_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
                    pZone.ResultsParameterZone.fq_50 = afq_50;
                    pZone.ResultsParameterZone.fn_50 = (afq_50 * afA) / pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV;
                    // For measured tightness the design q_50 has priority, then the design n_50
                    // (marked by fq_50 = 0); with neither, an error is raised and the table-based
                    // values computed above remain.
                    if (pZone.ZoneVentilation.fq_50_design > 0.01f)
                    {
                        afq_50 = pZone.ZoneVentilation.fq_50_design;
                        pZone.ResultsParameterZone.fq_50 = afq_50;
                        pZone.ResultsParameterZone.fn_50 = (afq_50 * afA) / pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV;
                    }
                    else if (pZone.ZoneVentilation.fn_50_design > 0.01f)
                    {
                        pZone.ResultsParameterZone.fq_50 = 0;
                        pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
                    }
                    else
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P0ZoneProperties, "P2_Calculator_Error_0009", true);
                    }
                }
                else
                {
                    // For small volumes fq_50 = −1 marks that no q_50 was used, and n_50 must come
                    // from the design value, otherwise an error is raised.
                    pZone.ResultsParameterZone.fq_50 = -1;
                    pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
                    if ((pZone.ResultsParameterZone.fn_50 < 0.01f)
                        && (theAdditionalInterfaces.theEvents != null))
                        theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P0ZoneProperties, "P2_Calculator_Error_0010", true);
                }
            }
            else
            {
                if (pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV > 1500)
                {
                    float afA = pBuilding.ResultsParameterBuilding.A.fValue;
                    if (pZone.ZoneVentilation.fA_f_design > 0.01f)
                    {
                        afA = pZone.ZoneVentilation.fA_f_design;
                    }
                    float afq_50 = theAdditionalInterfaces.theP2MethodParameters.Get_fq_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
                    if (pZone.ZoneVentilation.fq_50_design > 0.01f)
                    {
                        afq_50 = pZone.ZoneVentilation.fq_50_design;
                    }
                    pZone.ResultsParameterZone.fq_50 = afq_50;
                    pZone.ResultsParameterZone.fn_50 = (afq_50 * afA) / pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fV;

                }
                else
                {
                    pZone.ResultsParameterZone.fq_50 = -1;
                    // Without measurement a small zone takes the design n_50 when given, else the
                    // table value for its tightness class and ventilation.
                    if (pZone.ZoneVentilation.fn_50_design > 0.01f)
                    {
                        pZone.ResultsParameterZone.fn_50 = pZone.ZoneVentilation.fn_50_design;
                    }
                    else
                        pZone.ResultsParameterZone.fn_50 = theAdditionalInterfaces.theP2MethodParameters.Get_fn_50(pZone.ZoneVentilation.enumAirTightness, pZone.ResultsParameterZone.IsVentilated);
                }
            }

            // Negative and near-zero results all end as exactly 0.
            if (pZone.ResultsParameterZone.fn_50 < 0.0001f)
                pZone.ResultsParameterZone.fn_50 = 0;
        }

        protected internal override float Determine_f_V_mech(P0Zone pZone, float pn_ZUL, float pn_ABL)
        {//ausgecheckt
            // Equal supply and exhaust give factor 1, as does a wind factor near zero, which also
            // keeps the division by fe_wind away from zero.
            if (Utilities.CompareFloats3(pn_ZUL, pn_ABL))// wenn gleich -> kein Einfluss der mechanischen Lüftung
                return 1;
            float ff_V3 = 1;
            if (pZone.ResultsParameterZone.fe_wind < 0.0001f)
                return 1f;

            // The imbalance is squared, so surplus supply and surplus exhaust reduce the factor
            // alike; e.g. ff_wind 15, fe_wind 0.07, imbalance 0.5, fn_50 · ff_ADT = 3 gives 1 / (1
            // + 214.3 · 0.0278) ≈ 0.144.
            ff_V3 = 1 / (1 + (pZone.ResultsParameterZone.ff_wind / pZone.ResultsParameterZone.fe_wind) * (float)Math.Pow(((pn_ABL - pn_ZUL)
                / (pZone.ResultsParameterZone.fn_50 * pZone.ResultsParameterZone.ff_ADT)), 2));
            // The result lies in (0, 1]; values below 0.0001, including the 0 from an infinite
            // term when fn_50 · ff_ADT is 0, return 0.
            if (ff_V3 < 0.0001f)
            {
                return 0;
            }
            else
            {
                return ff_V3;
            }
        }

        /// <summary>
        /// Writes the window air change and both window coefficients into pH_V.H_V_win for one
        /// month.
        /// </summary>
        protected internal override void Determine_n_win(DIN18599Building pBuilding, P0Zone pZone, int pMonth, DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilation pH_V, bool WithVentilation, float pn_nutz, float pt_nutz, float pt_nutz_24, float pt_V_mech, float pn_50, float pe_wind, float pf_V_mech, float pn_ZUL, float pn_ABL)
        {//ausgecheckt
            float fn_win = 0;
            pH_V.H_V_win.fn_win_min = Determine_n_win_min(pBuilding, pZone);
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
            {
                pH_V.H_V_win.f_win_seasonal = 1;
            }
            else
            {
                // Residential zones scale with outside temperature: 5 °C gives 1.0, −5 °C gives
                // 0.6, 10 °C gives 1.2.
                pH_V.H_V_win.f_win_seasonal = 0.04f * pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures[pMonth] + 0.8f;
            }

            if (WithVentilation == true)
            {
                pH_V.H_V_win.fn_win_min_mth = pH_V.H_V_win.fn_win_min * pH_V.H_V_win.f_win_seasonal;
                pH_V.H_V_win.fdelta_n_win_mech_0 = Munge_delta_n_win_mech_0(pn_nutz, pH_V);
                pH_V.H_V_win.fdelta_n_win_mech = Munge_delta_n_win_mech(pH_V, pn_ZUL, pn_ABL);

                // When mechanical ventilation runs shorter than the use time, the remaining hours
                // get free window ventilation; e.g. 0.1 + 0.5 · 4 / 24 + 0.2 · 8 / 24 = 0.25 for
                // 12 use hours and 8 mechanical hours.
                if (pt_V_mech < pt_nutz)// lüftung nicht über die gesamte Nutzungszeit
                {
                    pH_V.H_V_win.fdelta_n_win = Determine_delta_n_win(pn_nutz, pH_V);

                    pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min_mth + pH_V.H_V_win.fdelta_n_win * (pt_nutz - pt_V_mech) / 24f + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                    // The local fn_win repeats the sum with the uncorrected minimum rate and feeds
                    // fH_v_win_withoutSeasonalCorrection.
                    fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * (pt_nutz - pt_V_mech) / 24f + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                }
                else
                {
                    pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min_mth + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                    fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win_mech * pt_V_mech / 24f;
                }
                pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win;//abweichend von der Norm: die saisonale Korrektur steckt bereits in fn_win_min_mth
            }
            else
            {
                pH_V.H_V_win.fdelta_n_win = Determine_delta_n_win(pn_nutz, pH_V);
                // Without ventilation pt_nutz_24 is used as the factor directly, and the seasonal
                // factor is applied afterwards, and only for residential zones.
                pH_V.H_V_win.fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * pt_nutz_24;
                fn_win = pH_V.H_V_win.fn_win_min + pH_V.H_V_win.fdelta_n_win * pt_nutz_24;
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
                {
                    pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win;
                }
                else
                {
                    pH_V.H_V_win.fn_win_mth = pH_V.H_V_win.fn_win * pH_V.H_V_win.f_win_seasonal;
                }
            }

            pH_V.H_V_win.fValue = pH_V.H_V_win.fn_win_mth * pZone.ResultsParameterZone.fV * 0.34f;
            pH_V.H_V_win.fH_v_win_withoutSeasonalCorrection = fn_win * pZone.ResultsParameterZone.fV * 0.34f;
        }

        /// <summary>
        /// The infiltration rate read here is the one already stored by the infiltration step.
        /// </summary>
        protected internal override float Determine_delta_n_win(float pn_nutz, DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilation pH_V)
        {//ausgecheckt
            float fn_win = 0;
            // Below 1.2 only part of the infiltration is subtracted: 1.0 and fn_inf 0.2 give 1.0 −
            // 0.8 · 0.2 − 0.1 = 0.74; at 2.0 the full rate goes: 2.0 − 0.2 − 0.1 = 1.7.
            if (pn_nutz < 1.2f)
            {
                fn_win = pn_nutz - (pn_nutz - 0.2f) * pH_V.H_V_inf.fn_inf - 0.1f;
            }
            else
            {
                fn_win = pn_nutz - pH_V.H_V_inf.fn_inf - 0.1f;
            }
            // Results below 0.001, negatives included, become 0.
            if (fn_win < 0.001f)
                fn_win = 0;

            return fn_win;
        }

        /// <summary>
        /// Same formula as Determine_delta_n_win, but with the base rate fn_inf_0 reduced by
        /// ff_V_mech instead of the stored fn_inf.
        /// </summary>
        protected float Munge_delta_n_win_mech_0(float pn_nutz, DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilation pH_V)
        {//ausgecheckt
            float fn_win = 0;
            if (pn_nutz < 1.2f)
            {
                fn_win = pn_nutz - (pn_nutz - 0.2f) * pH_V.H_V_inf.fn_inf_0 * pH_V.H_V_inf.ff_V_mech - 0.1f;
            }
            else
            {
                fn_win = pn_nutz - pH_V.H_V_inf.fn_inf_0 * pH_V.H_V_inf.ff_V_mech - 0.1f;
            }
            if (fn_win < 0.001f)
                fn_win = 0;

            return fn_win;
        }

        /// <summary>
        /// The result equals the largest of 0, fdelta_n_win_mech_0 − pn_ZUL and pn_ABL − pn_ZUL −
        /// fn_inf_0, so it is never negative; e.g. 0.3, 0.5, 0.9, 0.2 gives 0.9 − 0.5 − 0.2 = 0.2.
        /// </summary>
        protected float Munge_delta_n_win_mech(DIN18599DataModel.P2HeatingCooling.P2HeatTransferCoefficientVentilation pH_V, float pn_ZUL, float pn_ABL)
        {//ausgecheckt
            float fn_win = 0;

            if (pH_V.H_V_win.fdelta_n_win_mech_0 <= pn_ZUL)
            {
                if (pn_ABL <= (pn_ZUL + pH_V.H_V_inf.fn_inf_0))
                    fn_win = 0;
                else
                    fn_win = pn_ABL - pn_ZUL - pH_V.H_V_inf.fn_inf_0;
            }
            else
            {
                if (pn_ABL <= (pH_V.H_V_win.fdelta_n_win_mech_0 + pH_V.H_V_inf.fn_inf_0))
                    fn_win = pH_V.H_V_win.fdelta_n_win_mech_0 - pn_ZUL;
                else
                    fn_win = pn_ABL - pn_ZUL - pH_V.H_V_inf.fn_inf_0;
            }
            return fn_win;
        }

        protected internal override void CalculateSpecificHeatTransferVentilation_UnheatedAndOrUncooledZone(DIN18599Building pBuild, P0Zone pZone)
        {
            if (pZone.ResultsParameterZone.IsHeated == true && pZone.ResultsParameterZone.IsCooled == true)
                return;//zone is fully conditioned, no unconditioned zone tables to fill
            int i = 0;
            // Monthly air change of the unconditioned zone, built here and then copied into the
            // heating and cooling unconditioned-zone tables.
            DIN18599DataModel.P0GeneralModel.P0MonthlyValue pfn_ue = new DIN18599DataModel.P0GeneralModel.P0MonthlyValue();
            if (pZone.ZoneVentilation.enumLocatedInBuilding != (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.LocatedInBuilding.Inside)
            {
                pZone.ZoneVentilation.n_ue_design.AddUp();
                // A design total above 0.1 means the twelve design values are used as they stand.
                if (pZone.ZoneVentilation.n_ue_design.fValue > 0.1f)
                {//Luftwechselrate aus der Planung verfügbar
                    for (i = 0; i < 12; i++)
                    {
                        pfn_ue[i] = pZone.ZoneVentilation.n_ue_design[i];
                    }
                }
                else
                {
                    if (pZone.enumTypeUnconditionedZone == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.UnconditionedZoneType.Double_Skin_Facade)
                    {//nach norm
                        float fz_GDF = 1500;//Normwert
                        // Gaps of about 0.5 and more use the aerodynamic formula; narrower facades
                        // use a fixed 10 per month.
                        if (pZone.ZoneVentilation.fDistanceLayersOfDoubleSkinFacades > 0.499f)//Norm bezieht sich auf 50cm
                        {
                            if (pZone.ZoneVentilation.fA_GDF < 0)
                            {
                                // A negative facade area only raises an error; the calculation
                                // continues and the clamps below turn the negative products into
                                // 0.
                                if (theAdditionalInterfaces.theEvents != null)
                                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName, DIN18599DataModel.DIN18599Enumerations.P0Enums.ErrorObject.P2ZoneVentilation, "P2_DataModel_Error_0002", true);
                            }
                            if (pZone.ZoneVentilation.fz_GDF_design > 0.0001f)//Norm Zahl kann überschrieben werden
                            {
                                fz_GDF = pZone.ZoneVentilation.fz_GDF_design;
                            }

                            for (i = 0; i < 12; i++)
                            {
                                float fca = pZone.ZoneVentilation.c_v_GDF[i];
                                if (fca < 0.0001f) fca = 0f;
                                fca = fca * pZone.ZoneVentilation.fA_GDF;
                                if (fca < 0.0001f) fca = 0f;
                                pZone.ResultsParameterZone.A_GDF_areo[i] = fca;
                                // E.g. coefficient 0.002 and area 10 give an aerodynamic area of
                                // 0.02 and, with the default 1500, an air change of 30.
                                fca = fz_GDF * fca;
                                pfn_ue[i] = fca;
                            }
                        }
                        else
                        {
                            for (i = 0; i < 12; i++)
                            {
                                pfn_ue[i] = 10;
                            }
                        }
                    }
                    else
                    {
                        for (i = 0; i < 12; i++)
                        {
                            // Other unconditioned zone types use a fixed 0.6 for every month.
                            pfn_ue[i] = 0.6f;
                        }
                    }
                }
            }
            else
            {
                for (i = 0; i < 12; i++)
                {
                    pfn_ue[i] = 0;
                }
            }

            // The heating table is filled only for zones that are not heated and already have that
            // table.
            if (pZone.ResultsParameterZone.IsHeated == false)
            {
                if (pZone.P2Results.Theta_u_h != null)
                {
                    DIN18599DataModel.P2HeatingCooling.P2ResultsUnconditionedZoneCaseHeating rU = pZone.P2Results.Theta_u_h;
                    for (i = 0; i < 12; i++)
                    {
                        rU.n_ue[i] = pfn_ue[i];
                    }
                }
            }

            // The cooling table is filled only for an uncooled zone marked for the uncooled-zone
            // calculation and having that table.
            if (pZone.ResultsParameterZone.IsCooled == true)
                return;
            if (pZone.ResultsParameterZone.IsConsideredForCalculationUncooledZones == false)
                return;
            if (pZone.P2Results.Theta_u_c == null)
                return;

            DIN18599DataModel.P2HeatingCooling.P2ResultsUnconditionedZoneCaseCooling rC = pZone.P2Results.Theta_u_c;
            for (i = 0; i < 12; i++)
            {
                rC.n_ue[i] = pfn_ue[i];
            }
        }

        /// <summary>
        /// Returns 0.35 for demand-controlled residential ventilation and 0.4 otherwise,
        /// independent of the building.
        /// </summary>
        protected internal override float Getn_mech_zul(DIN18599Building pBuild, P0Zone pZone)
        {
            if (pZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending == true)
                return 0.35f;
            else
                return 0.4f;
        }
    }
}
