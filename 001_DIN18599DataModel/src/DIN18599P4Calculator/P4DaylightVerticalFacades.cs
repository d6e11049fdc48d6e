/*
 * Computes, for one vertical window or a Simple2D substitute for one, the daylight supply factor
 * D_RB, its class and the relative daylight-use factor C_TL_Vers. Results are written onto the
 * passed objects rather than returned. The D_RB step must run before the transmission step,
 * because the transmission step reads fD_RB back from the daylight area. D_RB comes either from
 * project daylighting data or from window geometry times an obstruction factor fI_V. C_TL_Vers
 * then weights a value for sun protection in its normal position against a tabulated value chosen
 * by shading type. The Simple2D region runs the same path for substitute objects and selects by
 * facade model.
 */
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using System;

namespace DIN18599P4Calculator
{
    /// <summary>
    /// Berechnung der Lichttransmission von vertikalen Tageslichtflächen
    /// </summary>
    class P4DaylightVerticalFacades
    {
        #region Members
        /// <summary>
        /// Shared services used throughout: theEvents receives warnings and errors and is checked
        /// for null before each use, while theP4MethodParameters supplies fa_1, fa_2, fa_3 and the
        /// two time weightings and is used without a check.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;
        #endregion

        #region Initialization
        //Konstruktor
        internal P4DaylightVerticalFacades(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }
        #endregion

        #region Main
        /// <summary>
        /// Berechnung des Lichttransmissionsgrad von vertikalen Tageslichtflächen
        /// </summary>
        protected internal void Calculate_C_TL_Vers_Vertical(DIN18599Building pBuild, P4LightingDomain pLD, P0FenestrationSystem p_FS, float p_fh_Ne, short p_sOrientation, float p_fE_m, bool pForEnEV, bool pForEnEV07)
        {
            // Calculate for all P4FacadeModels
            Calculate_C_TL_Vers_FacadeModelAnalytical(pBuild, pLD, p_FS, p_fh_Ne, p_sOrientation, p_fE_m, pForEnEV, pForEnEV07);
        }

        #region Callculate Lichttransmissionsgrad je nach FacadeModel
        /// <summary>
        /// Lichttransmissionsgrad von vertikalen Tageslichtflächen nach vereenfachtem Verfahren (Model 0)
        /// </summary>
        private float Calculate_C_TL_Vers_FacadeModelTabular(P0FenestrationSystem p_FS, float p_fh_Ne, short p_sOrientation, float p_fE_m)
        {
            // not defined yet -> triggerWarning
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerWarning(0, "NotImplementedYet", "Calculate_C_TL_Vers_FacadeModelTabular");

            // Returns 0 after the optional warning; nothing is written to the fenestration system.
            return (float)0;
        }

        /// <summary>
        /// Lichttransmissionsgrad von vertikalen Tageslichtflächen nach analytischem Verfahren (Model 1)
        /// </summary>
        private void Calculate_C_TL_Vers_FacadeModelAnalytical(DIN18599Building pBuild, P4LightingDomain pLD, P0FenestrationSystem p_FS, float p_fh_Ne, short p_sOrientation, float p_fE_m, bool pForEnEV, bool pForEnEV07)
        {
            // initalize
            p_FS.DaylightArea.fC_TL_Vers = (float)0;

            // Calculate D_RB
            Calculate_D_RB_Vertical(pBuild, pLD, p_FS, p_fh_Ne, pForEnEV, pForEnEV07);

            // Schritt 2 Berechnung gemäß Gl. (2)
            // DIN18599-4:2018-09 (5.4.2.2)
            float fD_RB = p_FS.DaylightArea.fD_RB;      //Tageslichtversorgung
            // The effective D65 transmission is read from the system's results parameters, so
            // ResultsParameter must be set before this call; fD_RB was written by the D_RB step
            // just above.
            float ftau_eff_D65 = p_FS.ResultsParameter.ftau_eff_D65_SNA;   // Transmission des Sonnenschutzsystems in Beleuchtungsstellung
            // fD_RB is stored as a fraction but the two sigmoid terms 2/(1+e^(−k·x))−1 below
            // expect percent, so 0.05 becomes 5 here; only the local copy is scaled. Each term is
            // 0 at x = 0 and rises towards 1. Example with tau 0.6 and fa_3 returning 1: x = 3, so
            // the k = 1.5 term is about 0.978 and the k = 0.5 term about 0.635, and fa_1 and fa_2
            // weight them.
            fD_RB *= 100;                               // in [%]

            //SNA Sonnenschutzsystem in Norm-Position (zu erwartende Funktionsweise)
            p_FS.DaylightArea.fC_TL_Vers_SNA =
                theAdditionalInterfaces.theP4MethodParameters.fa_1(p_fE_m) * (float)(2 / (1 + Math.Exp(-1.50 * (double)fD_RB * (double)ftau_eff_D65 * (double)theAdditionalInterfaces.theP4MethodParameters.fa_3(pLD.strObjectID, p_FS.strObjectID, p_FS.strName, p_sOrientation))) - 1) +
                           theAdditionalInterfaces.theP4MethodParameters.fa_2(p_fE_m) * (float)(2 / (1 + Math.Exp(-0.50 * (double)fD_RB * (double)ftau_eff_D65 * (double)theAdditionalInterfaces.theP4MethodParameters.fa_3(pLD.strObjectID, p_FS.strObjectID, p_FS.strName, p_sOrientation))) - 1);

            // für EnEV-Berechnungen gilt:
            // Das im Referenzgebäude verwendete Sonnenschutzsystem ist bundesweit 
            // autonom zu wählen:
            // * Falls Sonnenschutzvorrichtungen im Referenzgebäude vorhanden, so ist in allen Nutzungseinheiten Behanglichkeitsklasse 1 einzuhalten.
            // * Falls keine Sonnenschutzvorrichtungen im Referenzgebäude vorhanden sind, gilt stattdessen die Behaglichkeitsklasse 3.
            if (pForEnEV && pBuild.IsReferenceBuilding)
            {   
                // Ist nur vorhanden, falls automatisch einstellbarer Sonnenschutz im Raummodell eingegeben wurde.
                if (p_FS.ShadingSystem == null)
                {
                    // Kein Sonnenschutz vorhanden
                    p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                }
                else if (p_FS.ShadingSystem.iType == 0) // außenliegend unbeweglich
                {
                    // For the reference building, shading types 0, 1 and 2 all get 0.15, and any
                    // other type or no shading gets 0.7, so the design's shading type only chooses
                    // between these two values.
                    p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                }
                    else if (p_FS.ShadingSystem.iType == 1) // außenliegend beweglich
                    {
                        p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                    }
                        else if (p_FS.ShadingSystem.iType == 2) // innenliegend/ zwischen den Scheiben
                        {
                            p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                        }
                            else    // Im Gebäude verwendeter Sonnenschutz == ohne -> Sommerlicher Wärmeschutz immer durch SNA-Nutzer fixiert! 
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                            }
            }
            else    // DIN 18599 Berechnung und der EnEV Nachweis für das reale Gebäude
            {
                // In the real-building path a missing shading system is treated like type 3 and
                // gets 0.7.
                if (p_FS.ShadingSystem == null) // Ja! Kein Sonnenschutz vorhanden!!!
                {
                    p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                }
                else // Sonnenschutzvorrichtung vorhanden!
                {
                    // Values by type: fixed external 0.15, movable external 0.4, internal or
                    // between the panes 0.6, and 0.7 for type 3 or any unknown code.
                    switch (p_FS.ShadingSystem.iType)
                    {
                        case 0: // außenliegend unbeweglich
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                                break;
                            }
                        case 1: // außenliegend beweglich
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.4;
                                break;
                            }
                        case 2: // innenliegend/ zwischen den Scheiben
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.6;
                                break;
                            }
                        case 3: // Ohne Sonnenschutz
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                                break;
                            }
                        default:
                            {
                                p_FS.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                                break;
                            }
                    }
                    // The chosen value is also stored on the shading system so it carries the
                    // factor used; in this method that copy is made only here, not for the
                    // reference building.
                    p_FS.ShadingSystem.fC_TL_Vers_Sa = p_FS.DaylightArea.fC_TL_Vers_SA;
                }
            }

            // Final factor: the normal-position weight times C_TL_Vers_SNA plus the other weight
            // times C_TL_Vers_SA, both weights looked up per lighting domain, window and
            // orientation. Example: weights 0.7 and 0.3 with 0.9 and 0.4 give 0.63 + 0.12 = 0.75.
            p_FS.DaylightArea.fC_TL_Vers = theAdditionalInterfaces.theP4MethodParameters.ft_rel_TL_SNA(pLD.strObjectID, p_FS.strObjectID, p_FS.strName, p_sOrientation) * p_FS.DaylightArea.fC_TL_Vers_SNA +
                                           theAdditionalInterfaces.theP4MethodParameters.ft_rel_TL_SA(pLD.strObjectID, p_FS.strObjectID, p_FS.strName, p_sOrientation) * p_FS.DaylightArea.fC_TL_Vers_SA;
        }

        /// <summary>
        /// Lichttransmissionsgrad von vertikalen Tageslichtflächen nach genaueren Verfahren (Model 2)
        /// </summary>
        private float Calculate_C_TL_Vers_FacadeModelDetailed(P0FenestrationSystem p_FS, float p_fh_Ne, short p_sOrientation, float p_fE_m)
        {
            // not defined yet -> triggerWarning
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerWarning(0, "NotImplementedYet", "Calculate_C_TL_Vers_FacadeModelDetailed");

            // Returns 0 after the optional warning; nothing is written to the fenestration system.
            return (float)0;
        }
        #endregion

        #region Tageslichtversorgungsfaktor D_RB für vertikale Tageslichtöffnungsflächen
        /// <param name="pBuild">Gebäudeinformation (notwendig für EnEV-Berechnungen)</param>
        /// <param name="pForEnEV">Berechnung soll EnEV-Nachweis bilden (true) oder für SIA-Tagesliechtberechnungen durchgeführt werden (false)</param>
        /// <param name="pForEnEV07">Berechnung soll dem EnEV 2007 Verfahren bei Angaben von fi_V=0 enstprechen (default=false)</param>
        private void Calculate_D_RB_Vertical(DIN18599Building pBuild, P4LightingDomain pLD, P0FenestrationSystem p_FS, float p_fh_Ne, bool pForEnEV, bool pForEnEV07)
        {
            // Reset first so no branch below can leave a D_RB from an earlier run in place.
            p_FS.DaylightArea.fD_RB = (float)0;   //initalize
            
            // Schritt 1 Berechnung nach DIN 18599-4:2018-09 (5.4.2.3)
            var bEnEVRefBuildingCalculation = pForEnEV && pBuild.IsReferenceBuilding; //false bei ..._SIA018004 immer nutzen !!!
            // wenn Projektdaten vorhanden sind -> Berechnung aus den Daten
            if ((!bEnEVRefBuildingCalculation) && (pLD.Daylighting != null) && (pLD.Daylighting.enumDaylightMode == 1))
            {
                // if D_RB is negativ -> set it to 0
                if (pLD.Daylighting.fD_RB < -0.01 && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pLD.strObjectID, pLD.strName, 29, "P4_Calculator_Error_0006", true);

                // Project values below 0.0001 are stored as 0. Values below −0.01 have also raised
                // error P4_Calculator_Error_0006 just above, while small negatives down to −0.01
                // are zeroed without an error.
                if (pLD.Daylighting.fD_RB < 0.0001)
                    p_FS.DaylightArea.fD_RB = 0;
                else
                    p_FS.DaylightArea.fD_RB = pLD.Daylighting.fD_RB;
            }
            // ohne Projektdaten wird D_RB in der entsprechenden Klasse berechnet
            else
            {
                // fI_Tr is computed only for a positive daylight area fA_TL, which also guards its
                // division; otherwise it is 0.
                if (p_FS.DaylightArea.fA_TL > 0.0001)
                {
                    // calculation of A'_w (independent of orientation)
                    float fPartY = 0;
                    // fPartY is the part of the window below the working plane, which is taken
                    // off the window height fh in fI_Tr.
                    if (p_FS.Origin.Y < p_fh_Ne)
                        fPartY = p_fh_Ne - p_FS.Origin.Y;
                    if (fPartY < 0)
                        fPartY = 0;

                    // Only the window part above the working plane counts. Example: fh 1.5, fw 2,
                    // origin Y 0.5 and working plane 0.8 give fPartY 0.3, so (1.5 − 0.3) × 2 /
                    // fA_TL, which is 0.3 for fA_TL 8.
                    p_FS.DaylightArea.fI_Tr = (p_FS.fh - fPartY) * p_FS.fw / p_FS.DaylightArea.fA_TL; //(5.4.4)
                }
                else
                {
                    p_FS.DaylightArea.fI_Tr = (float)0;
                }

                // The divisor is the height of the window top above the working plane: 1.5 + 0.5 −
                // 0.8 = 1.2, so fa_TL 4.8 gives fI_Rt 4. When the top is at or below the plane,
                // fI_Rt is set to 0 instead.
                if (p_FS.fh + p_FS.Origin.Y - p_fh_Ne > 0.0001)
                    p_FS.DaylightArea.fI_Rt = p_FS.DaylightArea.fa_TL / (p_FS.fh + p_FS.Origin.Y - p_fh_Ne);        //(5.4.5)
                else
                    p_FS.DaylightArea.fI_Rt = (float)0;

                // at first, use the values of the projectresults
                var theP2Results = p_FS.ResultsParameter;
                // theP2Results refers to this same results object; each branch below that has a
                // non-null results object overwrites fI_V on it again.
                if (p_FS.ResultsParameter != null)
                    p_FS.ResultsParameter.fI_V = p_FS.fI_V_design;

                // if existing - use the obstruction informations
                // else - take fI_V = 0,9 (simplified procedure)
                if (p_FS.Obstruction != null)
                {
                    // Low-obstruction factor cos(1.5·γ): 20° gives cos 30° ≈ 0.866. At 60° the
                    // argument reaches 90°, and the check below holds the factor at 0 from there
                    // on, so larger angles cannot give negative values.
                    p_FS.Obstruction.fI_V_lV = (float)Math.Cos((double)1.50 * (double)p_FS.Obstruction.fgamma_V_lV * Math.PI / 180);
                    if (p_FS.Obstruction.fgamma_V_lV >= 60)
                        p_FS.Obstruction.fI_V_lV = (float)0;

                    // Overhang factor cos(1.33·γ): its argument reaches about 90° at 67.5°, from
                    // which the factor is fixed at 0.
                    p_FS.Obstruction.fI_V_hA = (float)Math.Cos((double)1.33 * (double)p_FS.Obstruction.fgamma_V_hA * Math.PI / 180);
                    if (p_FS.Obstruction.fgamma_V_hA >= 67.5)
                        p_FS.Obstruction.fI_V_hA = (float)0;

                    // Left and right side obstructions each reduce the factor linearly and are
                    // multiplied: 30° and 15° give (1 − 0.1) × (1 − 0.05) = 0.855.
                    p_FS.Obstruction.fI_V_vA = (float)1.00 - p_FS.Obstruction.fgamma_V_vA_left / 300;
                    p_FS.Obstruction.fI_V_vA *= (float)1.00 - p_FS.Obstruction.fgamma_V_vA_right / 300;

                    // fwi returns −1 when the product of its first two arguments is near zero,
                    // which falls into the first case below and gives factor 1. For wi 0.5 the
                    // factor is 1 − 0.425 = 0.575; at 1.18 it is about 0.003, and above 1.18 it is
                    // 0.
                    p_FS.Obstruction.fwi = new P4Functions().fwi(p_FS.Obstruction.fa_IN_AT, p_FS.Obstruction.fb_IN_AT, p_FS.Obstruction.fh_IN_AT);

                    // 5.4e
                    if (p_FS.Obstruction.fwi < 0.0001)
                        p_FS.Obstruction.fI_V_In_At = 1;
                    else if (p_FS.Obstruction.fwi <= 1.18)
                        p_FS.Obstruction.fI_V_In_At = (float)1.00 - (float)0.85 * p_FS.Obstruction.fwi;
                    else
                        p_FS.Obstruction.fI_V_In_At = (float)0;

                    // 5.4h using Glasdatenbank P0WindowDoubleSkinFacade
                    if (p_FS.Obstruction.WindowDoubleSkinFacade != null)
                    {
                        // tau_D65
                        var fTauD65 = p_FS.Obstruction.WindowDoubleSkinFacade.ftau_D65_SNA;

                        //Korrekturfaktor 1 ist 0,78 für Referenzgebäude der EnEV 2007
                        if (pForEnEV07 && pBuild.IsReferenceBuilding)
                        {
                            // set to default value
                            fTauD65 = (float)0.78;
                            // Standard reference transmission for double-skin facades by the
                            // glazing code of its window (the values of the EnEV 2007 reference
                            // glazings); light band and light dome codes only raise a warning and
                            // keep the 0.78 set above.
                            switch (p_FS.Obstruction.WindowDoubleSkinFacade.enumEnEVGlazingType)
                            {
                                // Glazing codes not listed in this switch keep the 0.78 without a
                                // warning.
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.TwoPaneGlazing:
                                  fTauD65 = (float)0.78;
                                  break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.TripplePaneGlazing:
                                     fTauD65 = (float)0.72;
                                     break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.SunProtectionGlazing:
                                     fTauD65 = (float)0.62;
                                     break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.LightBand:
                                     if (theAdditionalInterfaces.theEvents != null)
                                         theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_FS.strObjectID, p_FS.strName, 43, "EnEV_Warning_0004");
                                     break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.LightDome:
                                     if (theAdditionalInterfaces.theEvents != null)
                                         theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_FS.strObjectID, p_FS.strName, 43, "EnEV_Warning_0004");
                                     break;
                            }
                        } 
                        // calc fi_GDF
                        p_FS.Obstruction.fI_V_GDF = fTauD65
                            * p_FS.Obstruction.WindowDoubleSkinFacade.fk_1
                            * p_FS.Obstruction.WindowDoubleSkinFacade.fk_2
                            * p_FS.Obstruction.WindowDoubleSkinFacade.fk_3;
                    }
                    else
                    {
                        // Without double-skin facade data this factor is 1, so it drops out of the
                        // product.
                        p_FS.Obstruction.fI_V_GDF = (float)1;
                    }    
                 
                    // calc fi_V
                    p_FS.Obstruction.fI_V = p_FS.Obstruction.fI_V_lV
                        * p_FS.Obstruction.fI_V_hA
                        * p_FS.Obstruction.fI_V_vA
                        * p_FS.Obstruction.fI_V_In_At
                        * p_FS.Obstruction.fI_V_GDF;

                    // The linear formula gives percent. Example: fI_Tr 0.3, fI_Rt 4 and fI_V 0.855
                    // give (4.13 + 6 − 5.44) × 0.855 ≈ 4.01, which is 0.0401 after scaling. A
                    // large fI_Rt can make the bracket negative, and the clamp at the end of the
                    // method turns that into 0.
                    p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * p_FS.Obstruction.fI_V;
                    p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%

                    // use fI_V in projectresults
                    if (theP2Results != null)
                    {
                        // The obstruction product replaces the design value in the results, so
                        // later steps see the derived factor.
                        theP2Results.fI_V = p_FS.Obstruction.fI_V;
                    }
                }
                else //p_FS.Obstruction == null
                // Use standardised value fI_V = 0,9 by DIN 18599 10.2017
                if (pForEnEV)
                {
                    // Without obstruction data, an EnEV calculation ignores any design value and
                    // uses 0.9. The results receive 0.9 only if they exist, and D_RB is the same
                    // either way.
                    if (theP2Results != null)
                    {
                        theP2Results.fI_V = (float)0.9;

                        // use fI_V in projectresults
                        p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * theP2Results.fI_V;
                        p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                    }
                    else
                    {
                        p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * (float)0.9; // values between 0 ... 1 not bewteen 0 ... 100%
                        p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                    }
                }
                else
                {
                    // Outside EnEV, a positive design fI_V is used; a value of 0.0001 or less
                    // falls back to 1, meaning no reduction.
                    if (p_FS.fI_V_design > 0.0001)
                    {
                        if (theP2Results != null)
                        {
                            theP2Results.fI_V = p_FS.fI_V_design;

                            p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * theP2Results.fI_V;
                            p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                        else
                        {
                            p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * p_FS.fI_V_design;
                            p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                    }
                    else
                    {
                        if (theP2Results != null)
                        {
                            theP2Results.fI_V = (float)1;
                            p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * theP2Results.fI_V;
                            p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                        else
                        {
                            p_FS.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_FS.DaylightArea.fI_Tr - (float)1.36 * p_FS.DaylightArea.fI_Rt) * (float)1;
                            p_FS.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                    }
                }
            }

            // Negative or tiny values from either the project-data path or the computed path end
            // up as 0 here.
            if (p_FS.DaylightArea.fD_RB < 0.0001)
                p_FS.DaylightArea.fD_RB = 0;

            // The class is set after clamping, so a clamped D_RB yields class 0.
            p_FS.DaylightArea.iDaylightPenetrationClassification = GetClassificationDaylightSupply_Vertical(p_FS.DaylightArea.fD_RB);
        }
        #endregion
        #endregion

        #region Simple2D
        /// <summary>
        /// Unlike the entry above, this one selects by enumP4FacadeModel. Tabular and detailed only
        /// raise a warning, and a code matching none of the three leaves all daylight values
        /// untouched.
        /// </summary>
        protected internal void Calculate_C_TL_Vers_Vertical_Simple2D(DIN18599Building pBuild, P4LightingDomain pLD, P4FenestrationSystemSubstituteForSimple2D p_Subst, float p_fh_Ne, short p_sOrientation, float p_fE_m, bool pForEnEV, bool pForEnEV07)
        {
            if (p_Subst.enumP4FacadeModel == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.FacadeModel.Tabular)
            {
                Calculate_C_TL_Vers_FacadeModelTabular_Simple2D(p_Subst, p_fh_Ne, p_sOrientation, p_fE_m);
            }
            else if (p_Subst.enumP4FacadeModel == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.FacadeModel.Analytical)
            {
                Calculate_C_TL_Vers_FacadeModelAnalytical_Simple2D(pBuild, pLD, p_Subst, p_fh_Ne, p_sOrientation, p_fE_m, pForEnEV, pForEnEV07);
            }
            else if (p_Subst.enumP4FacadeModel == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.FacadeModel.Detailed)
            {
                Calculate_C_TL_Vers_FacadeModelDetailed_Simple2D(p_Subst, p_fh_Ne, p_sOrientation, p_fE_m);
            }
        }

        private float Calculate_C_TL_Vers_FacadeModelTabular_Simple2D(P4FenestrationSystemSubstituteForSimple2D p_Subst, float p_fh_Ne, short p_sOrientation, float p_fE_m)
        {
            // not defined yet -> triggerWarning
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerWarning(0, "NotImplementedYet", "Calculate_C_TL_Vers_FacadeModelTabular");

            return (float)0;
        }

        private void Calculate_C_TL_Vers_FacadeModelAnalytical_Simple2D(DIN18599Building pBuild, P4LightingDomain pLD, P4FenestrationSystemSubstituteForSimple2D p_Subst, float p_fh_Ne, short p_sOrientation, float p_fE_m, bool pForEnEV, bool pForEnEV07)
        {
            p_Subst.DaylightArea.fC_TL_Vers = (float)0;   //initalize
            // Schritt 2 Berechnung gemäß Gl. (2)
            Calculate_D_RB_Vertical_Simple2D(pBuild, pLD, p_Subst, p_fh_Ne, pForEnEV, pForEnEV07);

            // DIN18599-4:2018-09 (5.4.2.2)
            float fD_RB = p_Subst.DaylightArea.fD_RB;     //Tageslichtversorgung
            // Here the effective transmission is read from the substitute itself rather than from
            // a results object.
            float ftau_eff_D65 = p_Subst.ftau_eff_D65_SNA;   // Transmission des Sonnenschutzsystems in Beleuchtungsstellung
            fD_RB *= 100;                               // in [%]

            //SNA Sonnenschutzsystem in Norm-Position (zu erwartende Funktionsweise)
            p_Subst.DaylightArea.fC_TL_Vers_SNA =
                theAdditionalInterfaces.theP4MethodParameters.fa_1(p_fE_m) * (float)(2 / (1 + Math.Exp(-1.50 * (double)fD_RB * (double)ftau_eff_D65 * (double)theAdditionalInterfaces.theP4MethodParameters.fa_3(pLD.strObjectID, p_Subst.strObjectID, p_Subst.strName, p_sOrientation))) - (float)1.0) +
                            theAdditionalInterfaces.theP4MethodParameters.fa_2(p_fE_m) * (float)(2 / (1 + Math.Exp(-0.50 * (double)fD_RB * (double)ftau_eff_D65 * (double)theAdditionalInterfaces.theP4MethodParameters.fa_3(pLD.strObjectID, p_Subst.strObjectID, p_Subst.strName, p_sOrientation))) - (float)1.0);

            // Same reference-building table as the main path: 0.15 for shading types 0 to 2, and
            // 0.7 for other types or no shading.
            if (pForEnEV && pBuild.IsReferenceBuilding)
            {   
                if (p_Subst.ShadingSystem == null) // Kein Sonnenschutz vorhanden
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                }
                else if (p_Subst.ShadingSystem.iType == 0) // außenliegend unbeweglich
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                }
                else if (p_Subst.ShadingSystem.iType == 1) // außenliegend beweglich
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                }
                else if (p_Subst.ShadingSystem.iType == 2) // innenliegend/ zwischen den Scheiben
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                }
                else    // Im Gebäude verwendeter Sonnenschutz = ohne
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                    // Sommerlicher Wärmeschutz immer durch SNA-Nutzer fixiert! 
                }
            }
            else    // DIN 18599 Berechnung und der EnEV Nachweis für das reale Gebäude
            {
                if (p_Subst.ShadingSystem == null) // Ja! Kein Sonnenschutz vorhanden!!!
                {
                    p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                }
                else // Sonnenschutzvorrichtung vorhanden!
                {
                    switch (p_Subst.ShadingSystem.iType)
                    {
                        case 0: // außenliegend unbeweglich
                            {
                                p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.15;
                                break;
                            }
                        case 1: // außenliegend beweglich
                            {
                                p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.4;
                                break;
                            }
                        case 2: // innenliegend/ zwischen den Scheiben
                            {
                                p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.6;
                                break;
                            }
                        case 3: // ohne Sonnenschutz
                            {
                                p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                                break;
                            }
                        default:
                            {
                                p_Subst.DaylightArea.fC_TL_Vers_SA = (float)0.7;
                                break;
                            }
                    }
                }
            }

            // Unlike the main path, the value is copied to the shading system for the reference
            // building too, whenever a shading system exists.
            if (p_Subst.ShadingSystem != null)
                p_Subst.ShadingSystem.fC_TL_Vers_Sa = p_Subst.DaylightArea.fC_TL_Vers_SA;

            // Same weighting of the normal-position and tabulated values as the main path.
            p_Subst.DaylightArea.fC_TL_Vers = theAdditionalInterfaces.theP4MethodParameters.ft_rel_TL_SNA(pLD.strObjectID, p_Subst.strObjectID, p_Subst.strName, p_sOrientation) * p_Subst.DaylightArea.fC_TL_Vers_SNA +
                                               theAdditionalInterfaces.theP4MethodParameters.ft_rel_TL_SA(pLD.strObjectID, p_Subst.strObjectID, p_Subst.strName, p_sOrientation) * p_Subst.DaylightArea.fC_TL_Vers_SA;
        }

        private float Calculate_C_TL_Vers_FacadeModelDetailed_Simple2D(P4FenestrationSystemSubstituteForSimple2D p_Subst, float p_fh_Ne, short p_sOrientation, float p_fE_m)
        {
            // not defined yet -> triggerWarning
            if (theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerWarning(0, "NotImplementedYet", "Calculate_C_TL_Vers_FacadeModelDetailed_Simple2D");

            return (float)0;
        }

        private void Calculate_D_RB_Vertical_Simple2D(DIN18599Building pBuild, P4LightingDomain pLD, P4FenestrationSystemSubstituteForSimple2D p_Subst, float p_fh_Ne, bool pForEnEV, bool pForEnEV07)
        {
            p_Subst.DaylightArea.fD_RB = (float)0;    //initalize
            // A daylight area below 0.0001 stops the method here with D_RB 0 and without setting a
            // class, so iDaylightPenetrationClassification keeps its earlier value. Because this
            // check comes before the project-data check, project D_RB is also ignored in that
            // case.
            if (p_Subst.DaylightArea.fA_TL < 0.0001) // invalid data
            {
                p_Subst.DaylightArea.fD_RB = (float)0;
                return;
            }

            // Schritt 1 Berechnung nach DIN 18599-4:2018-09 (5.4.2.3)
            var bEnEVRefBuildingCalculation = pForEnEV && pBuild.IsReferenceBuilding; //false bei ..._SIA018004 immer nutzen !!!
            // wenn Projektdaten vorhanden sind -> Berechnung aus den Daten
            if ((!bEnEVRefBuildingCalculation) && (pLD.Daylighting != null) && (pLD.Daylighting.enumDaylightMode == 1))
            {
                // if D_RB is negativ -> set it to 0
                if (pLD.Daylighting.fD_RB < -0.01 && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pLD.strObjectID, pLD.strName, 29, "P4_Calculator_Error_0005", true);

                if (pLD.Daylighting.fD_RB < 0.0001)
                    p_Subst.DaylightArea.fD_RB = 0;
                else
                    p_Subst.DaylightArea.fD_RB = pLD.Daylighting.fD_RB;
            }
            // ohne Projektdaten wird D_RB in der entsprechenden Klasse berechnet
            else
            {
                // A zero-height substitute returns D_RB 0 with no class being set.
                if (p_Subst.fh < 0.0001) // no data -> return 0
                {
                    p_Subst.DaylightArea.fD_RB = (float)0;
                    return;
                }

                // The full substitute height is used; no part below the working plane is taken off
                // as in the main path.
                p_Subst.DaylightArea.fI_Tr = p_Subst.fh * p_Subst.fw / p_Subst.DaylightArea.fA_TL; //(5.4.4)
                // The height of the window top above the working plane divides fa_TL, as in the
                // main path.
                p_Subst.DaylightArea.fI_Rt = p_Subst.DaylightArea.fa_TL / (p_Subst.fh + p_Subst.Origin.Y - p_fh_Ne);        //(5.4.5)

                // if existing - use the obstruction informations
                // else - take fi_V_standard = 0,9 (simplified procedure)
                if (p_Subst.Obstruction != null)
                {
                    // Same factors and cut-offs as the main path: 60° for the low obstruction,
                    // 67.5° for the overhang, a linear side reduction over 300, and the fwi-based
                    // factor.
                    p_Subst.Obstruction.fI_V_lV = (float)Math.Cos((double)1.50 * p_Subst.Obstruction.fgamma_V_lV * (double)Math.PI / 180);
                    if (p_Subst.Obstruction.fgamma_V_lV >= 60)
                        p_Subst.Obstruction.fI_V_lV = (float)0;

                    p_Subst.Obstruction.fI_V_hA = (float)Math.Cos((double)1.33 * p_Subst.Obstruction.fgamma_V_hA * (double)Math.PI / 180);
                    if (p_Subst.Obstruction.fgamma_V_hA >= 67.5)
                        p_Subst.Obstruction.fI_V_hA = (float)0;

                    p_Subst.Obstruction.fI_V_vA = (float)1.00 - p_Subst.Obstruction.fgamma_V_vA_left / 300;
                    p_Subst.Obstruction.fI_V_vA *= (float)1.00 - p_Subst.Obstruction.fgamma_V_vA_right / 300;

                    p_Subst.Obstruction.fwi = new P4Functions().fwi(p_Subst.Obstruction.fa_IN_AT, p_Subst.Obstruction.fb_IN_AT, p_Subst.Obstruction.fh_IN_AT);
                    if (p_Subst.Obstruction.fwi < 0.0001)
                        p_Subst.Obstruction.fI_V_In_At = 1;
                    else if (p_Subst.Obstruction.fwi <= 1.18)
                        p_Subst.Obstruction.fI_V_In_At = (float)1.00 - (float)0.85 * p_Subst.Obstruction.fwi;
                    else
                        p_Subst.Obstruction.fI_V_In_At = (float)0;

                    if (p_Subst.Obstruction.WindowDoubleSkinFacade != null)
                    {
                        // fTau_Eff takes the role of fTauD65 in the main path, and glazing codes
                        // not listed keep 0.78.
                        var fTau_Eff = p_Subst.Obstruction.WindowDoubleSkinFacade.ftau_D65_SNA;

                        // Korrekturfaktor 1 ist 0,78 für Referenzgebäude der EnEV 2007
                        if (pForEnEV07 && pBuild.IsReferenceBuilding)
                        {
                            // set to default value
                            fTau_Eff = (float)0.78;
                            switch (p_Subst.Obstruction.WindowDoubleSkinFacade.enumEnEVGlazingType)
                            {
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.TwoPaneGlazing:
                                    fTau_Eff = (float)0.78;
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.TripplePaneGlazing:
                                    fTau_Eff = (float)0.72;
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.SunProtectionGlazing:
                                    fTau_Eff = (float)0.62;
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.LightBand:
                                    if (theAdditionalInterfaces.theEvents != null)
                                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_Subst.strObjectID, p_Subst.strName, 43, "EnEV_Warning_0004");
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.EnEVEnums.EnEVGlazingType.LightDome:
                                    if (theAdditionalInterfaces.theEvents != null)
                                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, p_Subst.strObjectID, p_Subst.strName, 43, "EnEV_Warning_0004");
                                    break;
                            }
                        } 

                        p_Subst.Obstruction.fI_V_GDF = fTau_Eff
                            * p_Subst.Obstruction.WindowDoubleSkinFacade.fk_1
                            * p_Subst.Obstruction.WindowDoubleSkinFacade.fk_2
                            * p_Subst.Obstruction.WindowDoubleSkinFacade.fk_3;
                    }
                    else
                    {                        
                        p_Subst.Obstruction.fI_V_GDF = (float)1; // Glas ohne zusätzliche Nebenfaktoren
                    }

                    p_Subst.Obstruction.fI_V = p_Subst.Obstruction.fI_V_lV
                        * p_Subst.Obstruction.fI_V_hA
                        * p_Subst.Obstruction.fI_V_vA
                        * p_Subst.Obstruction.fI_V_In_At
                        * p_Subst.Obstruction.fI_V_GDF;

                    p_Subst.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_Subst.DaylightArea.fI_Tr - (float)1.36 * p_Subst.DaylightArea.fI_Rt) * p_Subst.Obstruction.fI_V;
                    p_Subst.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                }
                else // ohne Abschattung der Glasfläche
                {
                    // Without obstruction data, EnEV uses 0.9 and non-EnEV uses the design fI_V or
                    // 1. Unlike the main path, no fI_V is written to a results object.
                    if (pForEnEV)
                    {
                        // Mindestanforderung für Glas immer 0,9 ohne besondere Abschattung!
                        p_Subst.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_Subst.DaylightArea.fI_Tr - (float)1.36 * p_Subst.DaylightArea.fI_Rt) * (float)0.9;
                        p_Subst.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                    }
                    else
                    {
                        if (p_Subst.fI_V_design > 0.0001)
                        {
                            p_Subst.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_Subst.DaylightArea.fI_Tr - (float)1.36 * p_Subst.DaylightArea.fI_Rt) * p_Subst.fI_V_design;
                            p_Subst.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                        else
                        {
                            p_Subst.DaylightArea.fD_RB = ((float)4.13 + (float)20 * p_Subst.DaylightArea.fI_Tr - (float)1.36 * p_Subst.DaylightArea.fI_Rt) * (float)1.0;
                            p_Subst.DaylightArea.fD_RB *= (float)0.01; // values between 0 ... 1 not bewteen 0 ... 100%
                        }
                    }
                }
            }

            // Same clamp as the main path, so a negative linear result becomes 0.
            if (p_Subst.DaylightArea.fD_RB < 0.0001)
                p_Subst.DaylightArea.fD_RB = 0;

            // The class is set only when the method reaches this point, not on either early return
            // above.
            p_Subst.DaylightArea.iDaylightPenetrationClassification = GetClassificationDaylightSupply_Vertical(p_Subst.DaylightArea.fD_RB);
        }
        #endregion

        /// <summary>
        /// Berechnung der Klassifizierung für vertikale Tageslichtsversorgungsfaktor
        /// </summary>
        private short GetClassificationDaylightSupply_Vertical(float pD_RB)
        {
            // DIN 18599-4:2018-09 (5.2.5) Tabelle 2

            if (pD_RB < (float)0.02)
                return (short)0;
            // Thresholds on the fraction: below 0.02 gives class 0, below 0.04 class 1, below 0.06
            // class 2, and anything else class 3. For example, 0.0401 gives class 2 and exactly
            // 0.06 gives class 3.
            if (pD_RB < (float)0.04)
                return (short)1;
            if (pD_RB < (float)0.06)
                return (short)2;

            return (short)3;
        }
    }
}
