/*
 * Replaces several steps of the 2018 building consistency check with 2025 rules, each writing into
 * the zone's ResultsParameterZone. Partial heating is enabled by a boundary condition flag, and
 * its area factor fa_tb comes from a design value or an arctangent formula, capped at 0.5. Air
 * change, additional electric power and hot water demand are each chosen by priority: a positive
 * design value first, then user profile or standard values. Hot water demand is built differently
 * by zone type. Residential zones use an area formula or a profile value. Non-residential zones
 * add up their own demand entries and those that other zones route to them, with standard values
 * from theP10MethodParameters, and spread the daily total over the months.
 */
using System;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;

namespace VelteVo.P1Calculator2025
{
    /// <summary>
    /// Calculator class.
    /// It checks for balancing the building.
    /// </summary>
    public class P1CheckConsistency2025 : SyraTia.P1Calculator2018.P1CheckConsistency2018
    {
        // ----------------------------------------
        #region Constructors and Destructor


        public P1CheckConsistency2025(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces) { }


        #endregion


        // ----------------------------------------
        #region Checking all consistencies if at least checking is NOT possible


        /// <summary>
        /// Determines the Heat coverage aspect for a zone.
        /// </summary>
        /// <param name="pBuilding">The p building.</param>
        /// <param name="pZone">The p zone.</param>
        protected internal override void DeterminePartialHeating(DIN18599Building pBuilding, P0Zone pZone)
        {
            // afactor stays 0 unless a design value or the simplified formula supplies one.
            // btotreat becomes true only when the zone's boundary condition asks for partial
            // heating.
            float afactor = 0;
            bool btotreat = false;

            bool bForNonResidential = pZone.ResultsParameterZone.bIsNonResidentialZone;

            if (pZone.BoundaryCondition.bApplyPartialHeatingForSingleZoneBuildings)
            {
                //--- wenn es mehr als 1 heizbare Zone gibt, dann kann pauschale Wärmeverteilung nicht verwendet werden
                int zm = 0;
                // Counts heated zones of the same kind (residential or non-residential) as this
                // zone, this zone included. A count above one only raises a warning; the user's
                // choice is still applied.
                foreach (P0Zone z in pBuilding.Zones.Values)
                {
                    if (bForNonResidential)
                    {
                        if (z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsHeated)
                            ++zm;
                    }
                    else
                    {
                        if (!z.ResultsParameterZone.bIsNonResidentialZone && z.ResultsParameterZone.IsHeated)
                            ++zm;
                    }
                }

                btotreat = true;  // wir behandeln das Ergebnis gemäß Vorgabe des Users, 
                //--- wir belasssen es immer beim Warning falls es sie gibt
                if (zm > 1 && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (Int16)SOLRETEC18599Navigator.e_ModuleState.p2_HeatingCooling,
                        "P2_Calculator_Warning_0029");

            }

            // Written before the early return, so a zone that does not use partial heating has the
            // flag cleared.
            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = btotreat;

            if (!btotreat)
                return;


            // A design fa_tb above 0.0001 wins. Otherwise the formula is used only when the
            // simplified approach is enabled; if it is not, fa_tb is stored as 0.
            if (pZone.BoundaryCondition.fa_tb_design > 0.0001f)
            {
                afactor = pZone.BoundaryCondition.fa_tb_design;
            }
            else if (pZone.BoundaryCondition.bUseSimplifiedApproachForPartialHeatedAreaForResidentialBuildings)
            {
                // Examples: fA_NGF_WE_m = 100 gives atan(0) = 0, so 0.25; 150 gives atan(1) ≈
                // 0.785, so about 0.41; 0 gives about 0.03. The result reaches 0.5 near 250.5 and
                // tends to about 0.56 for large areas, so the cap below can apply.
                afactor = 0.25f + 0.2f * (float)Math.Atan((pZone.ResultsParameterZone.fA_NGF_WE_m - 100) / 50);
            }

            // A value above 0.5 from either source is capped at 0.5, with a warning that names
            // fa_tb.
            if (afactor > 0.5f)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pZone.strObjectID, pZone.strName, (Int16)SOLRETEC18599Navigator.e_ModuleState.p2_HeatingCooling,
                                                     "P2_Calculator_Warning_0016", "P0Zone.BoundaryCondition.fa_tb");

                afactor = 0.5f;
            }



            pZone.ResultsParameterZone.bPartialHeatingForSingleZoneBuildingsIsUsed = true;
            pZone.ResultsParameterZone.fa_tb = afactor;

        }
        #endregion


        #region DIN V 18599-10 Utilization profile and boundary conditions


        /// <summary>
        /// Gets the n_nutz for residential buildings.
        /// </summary>
        /// <param name="pBuilding">The P building.</param>
        /// <param name="pZone">The P zone.</param>
        /// <param name="pBC">The p bc.</param>
        /// <param name="pUP">The p up.</param>
        /// <returns></returns>
        protected internal override float Get_n_nutzResidential(DIN18599Building pBuilding, P0Zone pZone, DIN18599DataModel.P10BoundaryConditions.P10BoundaryCondition pBC, DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile pUP)
        {

            // Priority order: a positive design value, then the profile default for unventilated
            // zones, then 0.4 for per-room demand control, then the profile's demand-dependent
            // value for other demand control, and otherwise the profile default.
            if (pZone.ZoneVentilation.fn_nutzResidential_design > 0.0001f)
                return pZone.ZoneVentilation.fn_nutzResidential_design;



            //--- wenn es keine RLT gibt, dann ist der Standardwert
            if (!pZone.ResultsParameterZone.IsVentilated)
                return pUP.fn_nutz;


            //--- bedarfsgeregelt gesteuert
            if (pBC.bIsResidentialVentilationSystemIsDemandDepending)
            {
                //--- raumweise bedarfsgeregelt
                if (pBC.bIsResidentialVentilationSystemDemandDependingPerRoom)
                {
                    // Per-room demand control uses this fixed value in place of any profile value.
                    return 0.4f;
                }
                return pUP.fn_nutz_demand_depending;
            }

            return pUP.fn_nutz;
        }
        #endregion


        #region P.007 and P.009 Power Limits


        /// <summary>
        /// This function updates the q11/q12, etc values in P2ResultsParameterZone for each month i, if the Maximum Power limitation in DIN18599-2 Chapter 7 is used.
        /// 
        /// Note: This function should be called once the q11/q12/etc values are determined in DetLeastResultsParameterForZone() function via function UseBasicEquationByEvaluatingANL(), 
        /// because for instance, for nonresidential buildings, the maximum possible heating power is considered to be not limited
        /// </summary>
        /// <param name="pZone">P ZoneP0Zone</param>
        public override void UpdatePartialHeatingIfDependingOnMaxPower(P0Zone pZone)
        {
            // Neither path changes the zone. The method has no effect for residential or
            // non-residential zones.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                return;

            //--- keine explizite Berücksichtigung der Maximalleistung, es werden aber die vorgegebenen Werte eingehalten
        }


        /// <summary>
        /// Gets the specific additional power.
        /// </summary>
        /// <param name="pBuilding">The p building.</param>
        /// <param name="pZone">The p zone.</param>
        protected internal override void GetSpecificAdditionalPower(DIN18599Building pBuilding, P0Zone pZone)
        {
            //------ Korrekturwert zur installierten elektrischen Leistung für Heizung/Kühlung
            if (pZone.BoundaryCondition.fq_el_b_design > 0.01f)
            {
                // Priority: a design value above 0.01, then a user profile value above 0.01, else
                // 0. Values at or below 0.01 count as unset.
                pZone.ResultsParameterZone.fq_el_b = pZone.BoundaryCondition.fq_el_b_design;
            }
            else if (pZone.BoundaryCondition.UserProfile != null && pZone.BoundaryCondition.UserProfile.fq_el_b > 0.01f)
            {
                pZone.ResultsParameterZone.fq_el_b = pZone.BoundaryCondition.UserProfile.fq_el_b;
            }
            else
            {
                pZone.ResultsParameterZone.fq_el_b = 0.0f;
            }    
        }
        #endregion


        #region Tap Water

        /// <summary>
        /// Determines the net energy for dhw.
        /// </summary>
        /// <param name="pBuild">The p build.</param>
        /// <param name="pZone">The p zone.</param>
        protected internal override void DetermineNetEnergyForDHW(DIN18599Building pBuild, P0Zone pZone)
        {
            //--- Specifies for each zone, if DHW is specified or not (not to be confused with, if DHW needs to be tapped or not)

            if (pBuild.IsReferenceBuilding)
                return;

            // These early returns leave sn_sp, fQ_w_b_d and HasDHWDemand as they were for
            // reference buildings, zones without a profile, and zones that are neither heated nor
            // cooled.
            if (pZone.BoundaryCondition.UserProfile == null)
                return; //--- then there is no user profile defined for this zone

            if (pZone.ResultsParameterZone.IsNeitherHeatedNorCooled)
                return;

            float fPartialHeatedAreaCorrectionFactor = 1.0f;
            float fValue = 0.0f;

            // Monthly shares below are added to mdhw's current entries rather than replacing them.
            // sn_sp is reset here and later raised to the largest sn_sp among the standard values
            // used.
            P0MonthlyValue mdhw = pZone.ResultsParameterZone.fQ_w_b;
            pZone.ResultsParameterZone.sn_sp = 0;

            if (!pZone.BoundaryCondition.UserProfile.bIsNonResidential)
            {
                switch (pZone.BoundaryCondition.enCorrectionDHWDemandForResidentialBuildings)
                {
                    case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                        fPartialHeatedAreaCorrectionFactor = 0.98f;
                        break;
                    case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                        fPartialHeatedAreaCorrectionFactor = 1.05f;  // EnEV 2025
                        break;
                    default:
                        fPartialHeatedAreaCorrectionFactor = 1.0f;
                        break;
                }

                // By default the demand comes from 16.5 − 0.05·fA_NGF_WE_m, not below 8.5, divided
                // by 365 and multiplied by fA_NGF. Example: fA_NGF_WE_m = 100 gives 11.5, which
                // with fA_NGF = 365 is a daily value of 11.5. fA_NGF_WE_m = 200 gives 6.5, which
                // is raised to 8.5.
                if (!pZone.BoundaryCondition.bIgnoreDHWDemandValueFromUserProfileForResidentialBuildings)
                {
                    //--- Equation V.23 from DIN V 18599-10 (E.8-April. 2018-page 29
                    fValue = 16.5f - pZone.ResultsParameterZone.fA_NGF_WE_m * 0.05f;
                    if (fValue < 8.5f)
                        fValue = 8.5f;

                    fValue = fValue / 365.0f * pZone.ResultsParameterZone.fA_NGF;

                    if (fValue < 0.0001f)
                        fValue = 0;

                }
                else
                {
                    // If the profile value is selected instead, fq_w_b receives the same area
                    // scaling and division by 365.
                    fValue = pZone.BoundaryCondition.UserProfile.fq_w_b * pZone.ResultsParameterZone.fA_NGF / 365.0f; 

                    if (fValue < 0.0001f)
                        fValue = 0;

                }

                // After the correction factor, fQ_w_b_d is overwritten with the daily value, and
                // each month i receives that value times d_nutz[i].
                fValue = fValue * fPartialHeatedAreaCorrectionFactor;

                //--- Equation V.22 from DIN V 18599-10 (E.8-April 2018-page 29
                pZone.ResultsParameterZone.fQ_w_b_d = fValue;

                //--- verteilen gemäß Nutzungsprofile
                for (short i = 0; i < 12; ++i)
                    mdhw[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];

                // HasDHWDemand is true only when mdhw.fValue is positive after AddUp.
                mdhw.AddUp();

                pZone.ResultsParameterZone.HasDHWDemand = (mdhw.fValue > 0);


                return;
            }



            //--- ab hier ist es Nichtwohngebäude --------------------------------------------------



            pZone.ResultsParameterZone.fQ_w_b_d = 0.0f;

            // A null own list returns before HasDHWDemand is set, even when other zones route
            // demand to this zone. With both lists empty, the method also returns early and leaves
            // fQ_w_b_d at 0.
            if (pZone.BoundaryCondition.alDHWDemand == null)
                return;

            if (pZone.BoundaryCondition.alDHWDemand.Count == 0 && pZone.BoundaryCondition.alDHWDemandsFromOtherZones.Count == 0)
                return;

            foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemand dhw in pZone.BoundaryCondition.alDHWDemand)
            {
                switch (dhw.enCorrectionDHWDemand)
                {
                    case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                        fPartialHeatedAreaCorrectionFactor = 0.98f;
                        break;
                    case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                        fPartialHeatedAreaCorrectionFactor = 1.05f;  // EnEV 2025
                        break;
                    default:
                        fPartialHeatedAreaCorrectionFactor = 1.0f;
                        break;
                }

                // Only entries covered in this zone are counted: those with an empty target zone
                // ID or one equal to this zone's ID.
                if (dhw.strZoneIDWhereDemandIsCovered == "" || dhw.strZoneIDWhereDemandIsCovered.Equals(pZone.strObjectID))
                {
                    //--- DHW Demand wird vollkommen in diese Zone gedeckt

                    if (dhw.fExternalDHWDemand > 0.00001f)
                    {
                        // A positive external demand is used directly, scaled only by the
                        // correction factor. No standard value is looked up and sn_sp is not
                        // affected.
                        fValue = dhw.fExternalDHWDemand * fPartialHeatedAreaCorrectionFactor;
                        pZone.ResultsParameterZone.fQ_w_b_d += fValue;
                        //--- verteilen gemäß Nutzungsprofile
                        for (short i = 0; i < 12; ++i)
                            mdhw[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];
                    }
                    else
                    {
                        // The standard value is looked up first under strApproxDHWDemandID_2025.
                        // If that returns null, it is looked up under strApproxDHWDemandID.
                        DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter AD = null;
                        if (dhw.strApproxDHWDemandID_2025 != null || dhw.strApproxDHWDemandID_2025 != "")
                        {
                            AD = theAdditionalInterfaces.theP10MethodParameters.GetStandardApproximateDHWDemand(dhw.strApproxDHWDemandID_2025);
                            if (AD == null)
                            {
                                if (dhw.strApproxDHWDemandID != null || dhw.strApproxDHWDemandID != "")
                                {
                                    AD = theAdditionalInterfaces.theP10MethodParameters.GetStandardApproximateDHWDemand(dhw.strApproxDHWDemandID);
                                }
                            }
                        }
                        // With no standard value found, the entry is skipped after a warning and
                        // adds nothing.
                        if (AD == null)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, dhw.strObjectID, dhw.strName, (Int16)SOLRETEC18599Navigator.e_ModuleState.MethodParameters,
                                                                "MethodParameters_Error_0005", dhw.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");


                            continue;  //--- avoid that the program crashed
                        }


                        //--- Vorrang also sn_sp vom Richwerten
                        if (pZone.ResultsParameterZone.sn_sp < AD.sn_sp)
                            pZone.ResultsParameterZone.sn_sp = AD.sn_sp;

                        // Area-based demand is fValueBasedOnArea × area × 0.001, using
                        // fReferenceArea when it is positive and the zone's fA_B otherwise.
                        // Example: 10 × 500 × 0.001 = 5.
                        if (dhw.enBasedOn == P10Enums.DHWDemandBasedOn.Area || dhw.enBasedOn == P10Enums.DHWDemandBasedOn.Use_Area)
                        {
                            //--- factor of 0.001 because value is in liters
                            if (dhw.fReferenceArea > 0.0001f)
                                fValue = AD.fValueBasedOnArea * dhw.fReferenceArea * 0.001f;
                            else
                                fValue = AD.fValueBasedOnArea * pZone.ResultsParameterZone.fA_B * 0.001f;
                        }
                        else
                        {
                            // Use-based demand is fValueBasedOnUse × fMultiplier. Without a
                            // positive multiplier an error is raised and fValue stays 0, so the
                            // entry adds nothing.
                            fValue = 0;
                            if (dhw.fMultiplier > 0.0001f)
                                fValue = AD.fValueBasedOnUse * dhw.fMultiplier;
                            else if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                (Int16)SOLRETEC18599error_navigator_codes.E_input,
                                                                "P1_Calculator_Error_0004", dhw.strObjectID, true);
                        }

                        //--- Equation V.26 from DIN V 18599-10 (E.8-April 2018-page 29
                        fValue *= fPartialHeatedAreaCorrectionFactor;

                        //--- vom Parameter zum btl
                        pZone.ResultsParameterZone.fQ_w_b_d += fValue;

                        //--- verteilen gemäß Nutzungsprofile
                        for (short i = 0; i < 12; ++i)
                            mdhw[i] += fValue * pZone.ResultsParameterZone.d_nutz[i];
                    }
                }
            }
            //---- dezentralisierte Trinkwarmwasserverbraucher erhalten Warmwasser und geben es weiter an die angeschlossenen Verbraucher:
            foreach (DIN18599DataModel.P10BoundaryConditions.P10DHWDemandDefinedInAnotherZone DHWZN in pZone.BoundaryCondition.alDHWDemandsFromOtherZones)
            {
                // Demands defined in other zones are added to this zone. An unknown defining zone
                // ID is skipped without any event, while a missing demand entry raises an error.
                if (pBuild.Zones.ContainsKey(DHWZN.strZoneIDWhereDemandIsDefined))
                {
                    DIN18599DataModel.P0GeneralModel.P0Zone DHWZ = pBuild.GetZone(DHWZN.strZoneIDWhereDemandIsDefined);
                    DIN18599DataModel.P10BoundaryConditions.P10DHWDemand dhw = DHWZ.BoundaryCondition.GetDHWDemand(DHWZN.strDHWDemandID);
                    if (dhw == null)
                    {
                        if (theAdditionalInterfaces.theEvents != null)
                            theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                            (Int16)SOLRETEC18599error_navigator_codes.E_input,
                                                            "P1_Calculator_Error_0005", DHWZN.strDHWDemandID, true);
                        continue;  //--- avoid that the program crashed
                    }
                    switch (dhw.enCorrectionDHWDemand)
                    {
                        case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.AutomaticRegulationOfTappingTemperature:
                            fPartialHeatedAreaCorrectionFactor = 0.98f;
                            break;
                        case P10Enums.CorrectionDHWDemandForAutomaticRegulationOfTappingTemperatureOrHydraulicallyControlledWaterHeaters.HydraulicallyControlledWaterHeaters:
                            fPartialHeatedAreaCorrectionFactor = 1.05f;  // EnEV 2025
                            break;
                        default:
                            fPartialHeatedAreaCorrectionFactor = 1.0f;
                            break;
                    }

                    // The same rules as for the zone's own entries apply here, except that monthly
                    // shares use the defining zone's d_nutz, and area-based values fall back to
                    // that zone's fA_B.
                    if (dhw.fExternalDHWDemand > 0.0001f)
                    {
                        fValue = dhw.fExternalDHWDemand * fPartialHeatedAreaCorrectionFactor;
                        pZone.ResultsParameterZone.fQ_w_b_d += fValue;
                        //--- verteilen gemäß Nutzungsprofile
                        for (short i = 0; i < 12; ++i)
                            mdhw[i] += fValue * DHWZ.ResultsParameterZone.d_nutz[i];
                    }
                    else
                    {
                        DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10ApproximateDHWDemandParameter AD = null;
                        if (dhw.strApproxDHWDemandID_2025 != null || dhw.strApproxDHWDemandID_2025 != "")
                        {
                            AD = theAdditionalInterfaces.theP10MethodParameters.GetStandardApproximateDHWDemand(dhw.strApproxDHWDemandID_2025);
                            if (AD == null)
                            {
                                if (dhw.strApproxDHWDemandID != null || dhw.strApproxDHWDemandID != "")
                                {
                                    AD = theAdditionalInterfaces.theP10MethodParameters.GetStandardApproximateDHWDemand(dhw.strApproxDHWDemandID);
                                }
                            }
                        }
                        if (AD == null)
                        {
                            if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, dhw.strObjectID, dhw.strName, (Int16)SOLRETEC18599Navigator.e_ModuleState.MethodParameters,
                                                                "MethodParameters_Error_0005", dhw.strObjectID + " ist nicht im DIN18599Building vorhanden und ist auch kein Standard-Richtwert des Trinkwarmwasserbedarfs");

                            continue;  //--- avoid that the program crashed
                        }

                        //--- Vorrang also sn_sp vom Richwerten
                        if (pZone.ResultsParameterZone.sn_sp < AD.sn_sp)
                            pZone.ResultsParameterZone.sn_sp = AD.sn_sp;

                        if (dhw.enBasedOn == P10Enums.DHWDemandBasedOn.Area || dhw.enBasedOn == P10Enums.DHWDemandBasedOn.Use_Area)
                        {
                            //--- factor of 0.001 because value is in liters
                            if (dhw.fReferenceArea > 0.0001f)
                                fValue = AD.fValueBasedOnArea * dhw.fReferenceArea * 0.001f;
                            else
                                fValue = AD.fValueBasedOnArea * DHWZ.ResultsParameterZone.fA_B * 0.001f;
                        }
                        else
                        {
                            fValue = 0;
                            if (dhw.fMultiplier > 0.0001f)
                                fValue = AD.fValueBasedOnUse * dhw.fMultiplier;
                            else if (theAdditionalInterfaces.theEvents != null)
                                theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                                                                (Int16)SOLRETEC18599error_navigator_codes.E_input,
                                                                "P1_Calculator_Error_0004", dhw.strObjectID, true);
                        }

                        //--- Equation V.26 from DIN V 18599-10 (E.8-April 2018-page 29
                        fValue *= fPartialHeatedAreaCorrectionFactor;

                        //--- vom Parameter zum btl
                        pZone.ResultsParameterZone.fQ_w_b_d += fValue;

                        //--- verteilen gemäß Nutzungsprofile
                        for (short i = 0; i < 12; ++i)
                            mdhw[i] += fValue * DHWZ.ResultsParameterZone.d_nutz[i];
                    }
                }
            }


            // The total is summed once after both loops, so HasDHWDemand reflects both the zone's
            // own demands and those received from other zones.
            mdhw.AddUp();
            pZone.ResultsParameterZone.HasDHWDemand = (mdhw.fValue > 0);
        }
        #endregion
    }
}
