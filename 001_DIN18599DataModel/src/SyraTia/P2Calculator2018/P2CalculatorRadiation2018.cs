/*
 * Derives the effective total solar energy transmittance of a fenestration system for four cases:
 * summer and winter, each for heating and for cooling. It then uses these values to add monthly
 * and peak-cooling solar gains through the window to an unheated zone's balances. The
 * transmittance step first sets a shading factor from obstructions, then picks a total
 * transmittance and a solar-protection type per season, and finally combines frame, shading and
 * glass factors according to that type. The gains method runs the transmittance step itself and
 * accumulates into the zone's heating sums and, when present, its cooling sums. Calls for several
 * windows therefore add up.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using BeldeRen;
using System;

namespace SyraTia.P2Calculator2018
{
    internal class P2CalculatorRadiation2018 : DIN18599P2Calculator.P2CalculatorRadiation
    {
        internal P2CalculatorRadiation2018(AdditionalInterfaces pAdditionalInterfaces) 
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Calculate effective transmission
        /// </summary>
        /// <param name="pBuild">building</param>
        /// <param name="pZone">Zone</param>
        /// <param name="pFS">fenestration system</param>
        /// <param name="pResFS">Fenestration system results</param>
        protected internal override void DetermineEffectiveTransmission(DIN18599Building pBuild, P0Zone pZone, 
            P0FenestrationSystem pFS,P2ResultsParameterFenestrationSystem pResFS)
        {
            // geffh and geffc hold the summer values and gefrh and gefrc the winter values, for
            // heating and cooling respectively. Each method-parameter lookup below returns the
            // summer value first and the winter value second.
            P2EffectiveTotalEnergyTransmittance geffh = pResFS.g_eff_summer_heating;
            P2EffectiveTotalEnergyTransmittance gefrh = pResFS.g_eff_winter_heating;
            P2EffectiveTotalEnergyTransmittance geffc = pResFS.g_eff_summer_cooling;
            P2EffectiveTotalEnergyTransmittance gefrc = pResFS.g_eff_winter_cooling;
            short geffc_SPC_winter,geffc_SPC_summer,geffh_SPC_winter,geffh_SPC_summer;
            float fg_tot;
            #region shading due to insidence angles
            // Shading mode 0 means no shading (factor 1) and mode 1 a flat 0.9. Mode 2 derives the
            // factor from obstruction angles, falling back to 0.9 when no obstruction is given.
            // Any other mode leaves the four F_s values as they were.
            switch (pFS.enumCalculationShadingByBuildings)
            {
                case 0:
                    geffh.F_s.fValue = 1f;
                    gefrh.F_s.fValue = 1f;
                    geffc.F_s.fValue = 1f;
                    gefrc.F_s.fValue = 1f;
                    break;
                case 1:
                    geffh.F_s.fValue = 0.9f;
                    gefrh.F_s.fValue = 0.9f;
                    geffc.F_s.fValue = 0.9f;
                    gefrc.F_s.fValue = 0.9f;
                    break;
                case 2:
                    if (pFS.Obstruction == null)
                    {
                        geffh.F_s.fValue = 0.9f;
                        gefrh.F_s.fValue = 0.9f;
                        geffc.F_s.fValue = 0.9f;
                        gefrc.F_s.fValue = 0.9f;
                    }
                    else
                    {
                        float h,r ;
                        
                        // The horizon angle, the overhang angle and the larger side-fin angle each
                        // yield a partial factor for the window's incline and orientation.
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_h(pFS.Obstruction.fgamma_V_lV,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out h, out r);
                        geffh.F_s.fF_h = h;
                        gefrh.F_s.fF_h = r;
                        geffc.F_s.fF_h = h;
                        gefrc.F_s.fF_h = r;
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_0(pFS.Obstruction.fgamma_V_hA,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out h, out r);
                        geffh.F_s.fF_O = h;
                        gefrh.F_s.fF_O = r;
                        geffc.F_s.fF_O = h;
                        gefrc.F_s.fF_O = r;
                        // Only the larger of the two fin angles is used; for example, left 20 and
                        // right 35 give 35.
                        float fHelp = pFS.Obstruction.fgamma_V_vA_left;
                        if (fHelp < pFS.Obstruction.fgamma_V_vA_right)
                        {
                            fHelp = pFS.Obstruction.fgamma_V_vA_right;
                        }
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_f(fHelp,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out h, out r);
                        geffh.F_s.fF_f = h;
                        gefrh.F_s.fF_f = r;
                        geffc.F_s.fF_f = h;
                        gefrc.F_s.fF_f = r;
                        // Large components use the mean of the three partial factors and others
                        // use the smallest. For 0.9, 0.8 and 0.95 that is 0.883 versus 0.8.
                        if (pFS.ContainedIn.bIsLargeComponent)
                        {
                            geffh.F_s.fValue = (geffh.F_s.fF_f + geffh.F_s.fF_h + geffh.F_s.fF_O) / 3f;
                            gefrh.F_s.fValue = (gefrh.F_s.fF_f + gefrh.F_s.fF_h + gefrh.F_s.fF_O) / 3f;
                            geffc.F_s.fValue = (geffc.F_s.fF_f + geffc.F_s.fF_h + geffc.F_s.fF_O) / 3f;
                            gefrc.F_s.fValue = (gefrc.F_s.fF_f + gefrc.F_s.fF_h + gefrc.F_s.fF_O) / 3f;
                        }
                        else
                        {
                            geffh.F_s.fValue = Utilities.GetMin3Vals(geffh.F_s.fF_f, geffh.F_s.fF_h, geffh.F_s.fF_O);
                            gefrh.F_s.fValue = Utilities.GetMin3Vals(gefrh.F_s.fF_f, gefrh.F_s.fF_h, gefrh.F_s.fF_O);
                            geffc.F_s.fValue = Utilities.GetMin3Vals(geffc.F_s.fF_f, geffc.F_s.fF_h, geffc.F_s.fF_O);
                            gefrc.F_s.fValue = Utilities.GetMin3Vals(gefrc.F_s.fF_f, gefrc.F_s.fF_h, gefrc.F_s.fF_O);
                        }
                    }
                    break;
                default:
                    break;
            }
            #endregion

            // All four protection types start from the single configured type. fg_tot takes the
            // reference value for a reference building with solar protection, but only when that
            // value is above 0.001.
            geffc_SPC_winter = geffc_SPC_summer = geffh_SPC_winter = geffh_SPC_summer = pFS.enumTypeSolarProtection;
            fg_tot = pFS.fg_tot;
            if (pBuild.IsReferenceBuilding && pFS.enumTypeSolarProtection != 0 && pFS.fg_tot_Reference > 0.001f)
            {
                fg_tot = pFS.fg_tot_Reference;
            }
            geffh.fg_tot = fg_tot;
            gefrh.fg_tot = fg_tot;
            geffc.fg_tot = fg_tot;
            gefrc.fg_tot = fg_tot;

            // Separate winter and summer shading is applied only in non-residential zones, where
            // each reference building value below 0.01 falls back to the actual summer or winter
            // value. Residential zones get warning 0031 and keep the single type and fg_tot.
            if (pFS.bDifferentShadingSystemsForWinterAndSummer)
            {
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    geffc_SPC_winter = geffh_SPC_winter = pFS.enumTypeSolarProtection_Winter;
                    geffc_SPC_summer = geffh_SPC_summer = pFS.enumTypeSolarProtection_Summer;
                    if (pBuild.IsReferenceBuilding)
                    {
                        geffh.fg_tot = pFS.fg_tot_Reference_Summer;
                        if (geffh.fg_tot < 0.01f)
                        {
                            geffh.fg_tot = pFS.fg_tot_Summer;
                        }
                        gefrh.fg_tot = pFS.fg_tot_Reference_Winter;
                        if (gefrh.fg_tot < 0.01f)
                        {
                            gefrh.fg_tot = pFS.fg_tot_Winter;
                        }
                        geffc.fg_tot = pFS.fg_tot_Reference_Summer;
                        if (geffc.fg_tot < 0.01f)
                        {
                            geffc.fg_tot = pFS.fg_tot_Summer;
                        }
                        gefrc.fg_tot = pFS.fg_tot_Reference_Winter;
                        if (gefrc.fg_tot < 0.01f)
                        {
                            gefrc.fg_tot = pFS.fg_tot_Winter;
                        }
                    }
                    else
                    {
                        geffh.fg_tot = pFS.fg_tot_Summer;
                        gefrh.fg_tot = pFS.fg_tot_Winter;
                        geffc.fg_tot = pFS.fg_tot_Summer;
                        gefrc.fg_tot = pFS.fg_tot_Winter;
                    }
                }
                else
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                            24, "P2_Calculator_Warning_0031");
                    }
                }
            }
            //correct false values
            if (!pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                // In residential zones, protection type 2 for the heating cases is reset to 0 with
                // warning 0030. The cooling cases keep their type.
                if (geffh_SPC_winter == 2)
                {
                    geffh_SPC_winter = 0;
                    geffh_SPC_summer = 0;
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                            24, "P2_Calculator_Warning_0030");
                    }
                }
            }
            // Type 0 uses glass g and type 1 uses fg_tot, each multiplied by F_s, F_w and F_V.
            // Type 2 mixes fa × fg_tot + (1 − fa) × g and caps the result at F_s × g; for example,
            // fa 0.5, fg_tot 0.2, g 0.6 and F_s 0.9 give min(0.4, 0.54) = 0.4 before F_w and F_V.
            // Any other type leaves fValue unchanged.
            switch (geffh_SPC_winter)
            {
                case 0:
                    gefrh.fValue = gefrh.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;
                case 1:
                    gefrh.fValue = gefrh.F_s.fValue * pFS.fF_w * pResFS.fF_V * gefrh.fg_tot;
                    break;
                case 2:
                    {
                        float fa, fb;                     
                        theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa,out fb);
                        // Winter cases take the second value returned by Get_fa, and summer cases
                        // take the first.
                        gefrh.fa = fb;
                        gefrh.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(((gefrh.fa * gefrh.fg_tot) + ((1f - gefrh.fa) * pResFS.fg)),
                                            gefrh.F_s.fValue * pResFS.fg);
                    }
                    break;   
                default:
                    break;
            }
            switch (geffh_SPC_summer)
            {
                case 0:
                    geffh.fValue = geffh.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;
                case 1:
                    geffh.fValue = geffh.F_s.fValue * pFS.fF_w * pResFS.fF_V * geffh.fg_tot;
                    break;
                case 2:
                    {
                        float fa, fb;
                        theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa, out fb);
                        geffh.fa = fa;
                        geffh.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(((geffh.fa * geffh.fg_tot) + ((1f - geffh.fa) * pResFS.fg)),
                                            geffh.F_s.fValue * pResFS.fg);
                    }
                    break;
                default:
                    break;
            }
            // The cooling cases repeat the same formulas with their own shading factor, fg_tot and
            // protection type.
            switch (geffc_SPC_winter)
            {
                case 0:
                    gefrc.fValue = gefrc.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;
                case 1:
                    gefrc.fValue = gefrc.F_s.fValue * pFS.fF_w * pResFS.fF_V * gefrc.fg_tot;
                    break;
                case 2:
                    {
                        float fa, fb;
                        theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa, out fb);
                        gefrc.fa = fb;
                        gefrc.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(((gefrc.fa * gefrc.fg_tot) + ((1f - gefrc.fa) * pResFS.fg)),
                                            gefrc.F_s.fValue * pResFS.fg);
                    }
                    break;
                default:
                    break;
            }
            switch (geffc_SPC_summer)
            {
                case 0:
                    geffc.fValue = geffc.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;
                case 1:
                    geffc.fValue = geffc.F_s.fValue * pFS.fF_w * pResFS.fF_V * geffc.fg_tot;
                    break;
                case 2:
                    {
                        float fa, fb;
                        theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa, out fb);
                        geffc.fa = fa;
                        geffc.fValue = pFS.fF_w * pResFS.fF_V * Math.Min(((geffc.fa * geffc.fg_tot) + ((1f - geffc.fa) * pResFS.fg)),
                                            geffc.F_s.fValue * pResFS.fg);
                    }
                    break;   
                default:
                    break;
            }
            
        }

        /// <summary>
        /// Calculate solar gains via fenestration (support for residential case only)
        /// </summary>
        /// <param name="pBuild">building</param>
        /// <param name="pZone">zone</param>
        /// <param name="pCE">construction element</param>
        /// <param name="pFS">fenestration system</param>
        /// <param name="pI_s">I_s values for each month</param>
        /// <param name="pF_v">F_V</param>
        /// <param name="pI_s_MaxCooling_Jul">I_s_MaxCooling_Jul</param>
        /// <param name="pI_s_MaxCooling_Sept">I_s_MaxCooling_Sept</param>
        /// <param name="pForEnEV">EnEV</param>
        protected internal override void DetermineSolarHeatGainsViaFenestrationSystemsToOutside_UnheatedZone(DIN18599Building pBuild, 
            P0Zone pZone,  P0ConstructionElement pCE,  P0FenestrationSystem pFS, float[] pI_s, float pF_v, 
            float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool pForEnEV)
        {
            P2ResultsParameterFenestrationSystem res = pFS.ResultsParameter;
            // Effective transmittances are recomputed for this window first, because the gains
            // below read all four g_eff results.
            DetermineEffectiveTransmission(pBuild, pZone, pFS, res);
            float fA, gtrh, gtfh, gtrc, gtfc;
            // The frame factor defaults to 0.7 unless the window supplies one above 0.0001. Window
            // area times this factor, scaled by 0.001, gives fA.
            float fFF = 0.7f;
            if (pFS.Window.fF_F > 0.0001f)
            {
                fFF = pFS.Window.fF_F;
            }
            fA = pFS.fA * fFF * 0.001f;
            // Peak cooling gains for July and September use fg_tot of the summer cooling case, not
            // its effective value. They are added only when cooling temperature results exist.
            if (pZone.P2Results.Theta_u_c != null)
            {
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fSum_Phi_S_u 
                    += (fA * pF_v * res.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Jul);
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fSum_Phi_S_u 
                    += (fA * pF_v * res.g_eff_summer_cooling.fg_tot * pI_s_MaxCooling_Sept);
            }
            #region annual aggregation
            //annual month values
            gtrh = fA * res.g_eff_summer_heating.fValue * 24f;
            // Each factor is fA times an effective transmittance times 24, so a single
            // multiplication by a month's I_s gives that month's gain.
            gtrc = fA * res.g_eff_summer_cooling.fValue * 24f;
            gtfh = fA * res.g_eff_winter_heating.fValue * 24f;
            gtfc = fA * res.g_eff_winter_cooling.fValue * 24f;
            float IMonthh;
            float IMonthc;
            for (short i = 0; i < 12; i++)
            {
                // Indices 0–2 and 9–11 use the winter transmittances and indices 3–8 the summer
                // ones; for example, index 5 uses gtrh and gtrc.
                if (i < 3 || i > 8)
                {
                    IMonthh = gtfh * pI_s[i];
                    IMonthc = gtfc * pI_s[i];
                }
                else
                {
                    IMonthh = gtrh * pI_s[i];
                    IMonthc = gtrc * pI_s[i];
                }
                // Gains are added rather than assigned, so the zone sums collect every window's
                // share and must start from a reset state. The heating sums must exist, while the
                // cooling sums are optional.
                pZone.P2Results.Theta_u_h.theta_u_h[i].Phi_U.fSum_Phi_S_u += IMonthh;
                if (pZone.P2Results.Theta_u_c != null)
                {
                    pZone.P2Results.Theta_u_c.theta_u_c[i].Phi_U.fSum_Phi_S_u += IMonthc;
                }
            }
            #endregion
        }

        
    }
}
