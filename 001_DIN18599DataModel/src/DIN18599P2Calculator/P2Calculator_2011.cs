/*
 * Computes the DIN 18599 part 2 heating and cooling pieces for the 2011 method: P2Calc2011 sets
 * its sub-calculators, two of which are defined here. MaximumHeatingPowerCalculator computes the
 * transmission and ventilation terms for the design temperature difference and adds them into the
 * zone's maximum heating power. RadiationCalculator turns shading, total transmittance and the
 * type of solar protection into four effective g values per fenestration system: winter and summer
 * use, for heating and for cooling. The unheated-zone method computes those values first and then
 * adds monthly solar flows into the zone's unheated-temperature results. The results use +=, so
 * calling the method again adds the flows a second time.
 */
using System;
using System.Linq;

using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P4Lighting.Results;
using DIN18599DataModel.DIN18599MethodParameters;

namespace DIN18599P2Calculator
{
    /// <summary>
    /// Calculator for DIN 18599-02
    /// </summary>
    public class P2Calc2011 : P2Calculator
    {
        /// <summary>
        /// default constructor
        /// </summary>
        /// <param name="pAdditionalInterfaces">additional interfaces required from defining class</param>
        /// <param name="pCalculatorsInterfaces">methods called from other p-modules, here p2</param>
        public P2Calc2011(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // mandatory as a-kernel can not know neither calculator because of loop nor data for instanziating our calculators class required P-calculators
            CheckConsistency = new ConsistencyChecker(pAdditionalInterfaces, theCalculator13370Ground);
            // Each sub-step gets its own object; the maximum-power and radiation objects are the
            // internal classes below, and the other two are built from the same interfaces passed
            // to the base constructor.
            CalculatorMaximumPower = new MaximumHeatingPowerCalculator();
            CalculatorRadiation = new RadiationCalculator(pAdditionalInterfaces);
            CalculatorVentilation = new HeatedAndOrCooledZoneVentilation(pAdditionalInterfaces, pCalculatorsInterfaces);
            CalculatorTemperatures = new HeatedAndOrCooledZoneTemperatures();
        }
    }

    #region calculation of maximum heating power
    /// <summary>
    /// Overrides the maximum heating power step with the formula that does not reduce H_V for
    /// intermittent use.
    /// </summary>
    internal class MaximumHeatingPowerCalculator : P2CalculatorMaximumPower
    {
        /// <summary>
        /// Takes the temperature difference from the zone's minimum heating temperature and the
        /// climate's design outdoor temperature. Both helper calls must run before the sum, because
        /// the sum reads the fields they fill. Example: 20 °C inside and -12 °C design gives
        /// fdeltaT = 32 K.
        /// </summary>
        protected internal override void CalculateMaximumHeatingPower(DIN18599Building pBuilding, P0Zone pZone, bool pIsForEnEV, bool pForEnEV07, bool pForEnEV09)
        {
            P2NetEnergyMaximumHeatingPower fP2NetEnergyMaximumHeatingPower = pZone.P2Results.Qdot_h_max;
            float ftheta_e = pBuilding.ResultsParameterBuilding.ClimaticZone.Dimensioning_Heating.ftheta_e;
            float ftheta_i = pZone.ResultsParameterZone.ftheta_i_h_min;
            float fdeltaT = ftheta_i - ftheta_e;

            CalculateSinksAndSourcesTransmissionForMaxHeatingPower(pBuilding, pZone, ftheta_e, ftheta_i, fdeltaT, fP2NetEnergyMaximumHeatingPower, pIsForEnEV, pForEnEV07, pForEnEV09);
            // IsVentilated is passed as the mechanical-ventilation switch, so an unventilated zone
            // gets fQdot_V_mech_min = 0 from the helper.
            CalculateHeatTransferVentilationForMaxHeatingPower(pBuilding, pZone, ftheta_e, ftheta_i, fdeltaT, fP2NetEnergyMaximumHeatingPower, pZone.ResultsParameterZone.IsVentilated);

            // NEW formula; no reduction of H_V due to intermittend use
            if (pZone.ResultsParameterZone.IsVentilated)
            {
                // The chained assignment stores the same sum in both fQdot_h_max and
                // fQdot_h_max_res.
                fP2NetEnergyMaximumHeatingPower.fQdot_h_max = fP2NetEnergyMaximumHeatingPower.fQdot_h_max_res =
                    fP2NetEnergyMaximumHeatingPower.fQdot_T_max + fP2NetEnergyMaximumHeatingPower.fQdot_V_max + fP2NetEnergyMaximumHeatingPower.fQdot_V_mech_min;
            }
            else
            {
                // Without ventilation, the full infiltration and window ventilation load
                // is counted, and the mechanical minimum term is left out entirely.
                fP2NetEnergyMaximumHeatingPower.fQdot_h_max = fP2NetEnergyMaximumHeatingPower.fQdot_h_max_res =
                    fP2NetEnergyMaximumHeatingPower.fQdot_T_max + fP2NetEnergyMaximumHeatingPower.fQdot_V_max;
            }
        }

        /// <summary>
        /// calculates heat transfer of ventilation for maximum heating power
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="ptheta_e"></param>
        /// <param name="ptheta_i_h_min"></param>
        /// <param name="pdeltaT"></param>
        /// <param name="pQdot_max"></param>
        /// <param name="bWithMechanicalVentilation"></param>
        protected internal override void CalculateHeatTransferVentilationForMaxHeatingPower(DIN18599Building pBuild, P0Zone pZone, float ptheta_e, float ptheta_i_h_min, float pdeltaT, P2NetEnergyMaximumHeatingPower pQdot_max, bool bWithMechanicalVentilation)
        {
            // Infiltration and window H_V are read from month index 1 and multiplied by the
            // temperature difference; 0.001 turns watts into kilowatts. Example: 80 + 20 W/K at 32
            // K gives 3.2 kW.
            pQdot_max.fQdot_V_max =
              (pZone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_inf.fValue +
               pZone.P2Results.Q_h_b_a[1].Q_b_nutz.H_V.H_V_win.fH_v_win_withoutSeasonalCorrection) * pdeltaT * 0.001f; // in kilowatts

            // ventilation over zone boundaries summer and winter (based on unheated zone temperature or temperature of other heated zones)
            P2ZoneInterrelationElement[] zoneInterrelationElements = pBuild.ZoneInterrelation.GetAllZoneInterrelationElementsForVentilation(pZone.strObjectID);
            // A null array means there are no ventilation links to other zones, and nothing is
            // added.
            if (zoneInterrelationElements != null)
            {
                P0Zone fZone = null;
                float ftemperature = 0.0f;
                foreach (P2ZoneInterrelationElement element in zoneInterrelationElements)
                {
                    // Only links flagged for heating add a term; the others are skipped.
                    if (element.bConsiderForHeating)
                    {
                        // The neighbour is looked up from the other end of the link; a link whose
                        // neighbour is not found adds nothing.
                        fZone = pBuild.GetZone(element.GetOtherZoneID(pZone.strObjectID));
                        if (fZone != null)
                        {
                            // Reset for each element so a skipped branch cannot reuse the previous
                            // neighbour's difference.
                            ftemperature = 0.0f;
                            if (fZone.ResultsParameterZone.IsHeated)
                            {
                                // For a heated neighbour the difference of the two minimum heating
                                // temperatures is used. If the neighbour is warmer, this is
                                // negative and lowers fQdot_V_max.
                                ftemperature = ptheta_i_h_min - fZone.ResultsParameterZone.ftheta_i_h_min;
                            }
                            else
                            {
                                // For an unheated neighbour its own temperature at maximum heating
                                // power is used instead.
                                ftemperature = ptheta_i_h_min - fZone.P2Results.Theta_u_h.theta_u_h_MaxHeatingPower.fValue;
                            }
                            // The inter-zone H_V comes from this zone's month index 11, not the
                            // index 1 used for infiltration above.
                            pQdot_max.fQdot_V_max += pZone.P2Results.Q_h_b_a[11].Q_b_nutz.H_V.H_V_z.fValue * ftemperature * 0.001f;
                        }
                    }
                }
            }

            if (bWithMechanicalVentilation)
            {
                float f_V_mech;
                // Non-residential zones take the mechanical flow from the part 3 air-conditioning
                // results, residential zones from the part 2 mechanical results; both read index
                // 11.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone)
                {
                    f_V_mech = pZone.P3Results.ResultsAC_nutz[11].fVdot_mech_m;
                }
                else
                {
                    f_V_mech = pZone.P2Results.H_V_mech_nutz[11].fVdot_mech_b;
                }
                // The flow times 0.34 times (room minus supply temperature), in kilowatts.
                // Example: flow 500, room 20, supply 10 gives 500 * 0.34 * 10 * 0.001 = 1.7.
                pQdot_max.fQdot_V_mech_min =
                    f_V_mech * 0.34f * (ptheta_i_h_min - pQdot_max.ftheta_V_mech_MaxHeatingPower) * 0.001f; // in kilowatts; fswitch = 1.0f hard coded
                // Supply air warmer than the room would give a negative load; it is clamped to
                // zero so it cannot lower the maximum.
                if (pQdot_max.fQdot_V_mech_min < 0.0f)
                {
                    pQdot_max.fQdot_V_mech_min = 0.0f;
                }
            }
            else
            {
                // Set explicitly so a value from an earlier run does not stay in the result.
                pQdot_max.fQdot_V_mech_min = 0.0f;
            }
        }
    }
    #endregion


    #region RadiationCalculator
    /// <summary>
    /// Radiation calculator whose effective transmittance is used by the unheated-zone solar gain
    /// method below.
    /// </summary>
    internal class RadiationCalculator : P2CalculatorRadiation
    {
        internal RadiationCalculator(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// determines the effective total energy transmittance of a fenestration system for summer and winter use in the heating and cooling case
        /// </summary>
        /// <param name="pBuild"></param>
        /// <param name="pZone"></param>
        /// <param name="pFS"></param>
        /// <param name="pResFS"></param>
        protected internal override void DetermineEffectiveTransmission(DIN18599Building pBuild, P0Zone pZone, P0FenestrationSystem pFS, P2ResultsParameterFenestrationSystem pResFS)
        {
            // All four g_eff results of the fenestration system are filled in one pass; res_S2 is
            // the winter-use cooling result, not a second summer one.
            P2EffectiveTotalEnergyTransmittance res_S = pResFS.g_eff_summer_heating; // Heizfall Sommernutzung
            P2EffectiveTotalEnergyTransmittance res_W = pResFS.g_eff_winter_heating; // Heizfall Winternutzung
            P2EffectiveTotalEnergyTransmittance res_C = pResFS.g_eff_summer_cooling; // Kuehlfall Sommernutzung
            P2EffectiveTotalEnergyTransmittance res_S2 = pResFS.g_eff_winter_cooling; // Kuehlfall Winternutzung

            #region Shading factor
            // First sets F_s, the shading factor; for an unknown mode the four F_s values keep
            // what they held before.
            switch (pFS.enumCalculationShadingByBuildings)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.NoSolarProtection: // default
                    res_S.F_s.fValue = 1.0f; // mechanical and no shading
                    res_W.F_s.fValue = 1.0f;
                    res_C.F_s.fValue = 1.0f;
                    res_S2.F_s.fValue = 1.0f;
                    break;

                // A fixed 0.9 for all four cases, matching the 0.9 ceiling quoted from DIN 4108.
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.Simplified:
                    // DIN4108 4.3.5.2: reduction factor for total transmission is always equal to or less than 0.9 (DIN 18599 p2 6.2.10.4)
                    res_S.F_s.fValue = 0.9f; // mechanical and no shading
                    res_W.F_s.fValue = 0.9f;
                    res_C.F_s.fValue = 0.9f;
                    res_S2.F_s.fValue = 0.9f;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.CalculationModeShadingByBuildings.DetailedCaluclation:
                    // Detailed mode with no obstruction falls back to the same 0.9.
                    if (pFS.Obstruction == null)
                    {
                        res_S.F_s.fValue = 0.9f; // 4.3.5.2
                        res_W.F_s.fValue = 0.9f;
                        res_C.F_s.fValue = 0.9f;
                        res_S2.F_s.fValue = 0.9f;
                    }
                    else
                    {
                        // Each table lookup returns a transmission value and a reflex value.
                        // Transmission goes to the summer results (res_S, res_C), reflex to the
                        // winter results (res_W, res_S2).
                        float ff_V_hW_trans, ff_V_hW_reflex;

                        // horizontal
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_h(pFS.Obstruction.fgamma_V_lV,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out ff_V_hW_trans, out ff_V_hW_reflex);
                        res_S.F_s.fF_h = ff_V_hW_trans;
                        res_W.F_s.fF_h = ff_V_hW_reflex;
                        res_C.F_s.fF_h = ff_V_hW_trans;
                        res_S2.F_s.fF_h = ff_V_hW_reflex;

                        // ground
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_0(pFS.Obstruction.fgamma_V_hA,
                            pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out ff_V_hW_trans, out ff_V_hW_reflex);
                        res_S.F_s.fF_O = ff_V_hW_trans;
                        res_W.F_s.fF_O = ff_V_hW_reflex;
                        res_C.F_s.fF_O = ff_V_hW_trans;
                        res_S2.F_s.fF_O = ff_V_hW_reflex;

                        // The larger of the left and right vertical angles is used for the
                        // free-horizon lookup.
                        float fgamma_V_vW = pFS.Obstruction.fgamma_V_vA_left;
                        if (fgamma_V_vW < pFS.Obstruction.fgamma_V_vA_right)
                        {
                            fgamma_V_vW = pFS.Obstruction.fgamma_V_vA_right;
                        }

                        // free horizonz
                        theAdditionalInterfaces.theP2MethodParameters.Get_fF_f(fgamma_V_vW, pFS.ContainedIn.enumIncline,
                            pFS.ContainedIn.enumOrientation, out ff_V_hW_trans, out ff_V_hW_reflex);
                        res_S.F_s.fF_f = ff_V_hW_trans;
                        res_W.F_s.fF_f = ff_V_hW_reflex;
                        res_C.F_s.fF_f = ff_V_hW_trans;
                        res_S2.F_s.fF_f = ff_V_hW_reflex;

                        // Large components average the three partial factors, others take the
                        // smallest. Example: 0.9, 0.8 and 0.7 give 0.8 averaged but 0.7 as the
                        // minimum.
                        if (pFS.ContainedIn.bIsLargeComponent == true)
                        {
                            res_S.F_s.fValue = (res_S.F_s.fF_f + res_S.F_s.fF_h + res_S.F_s.fF_O) / 3.0f;
                            res_W.F_s.fValue = (res_W.F_s.fF_f + res_W.F_s.fF_h + res_W.F_s.fF_O) / 3.0f;
                            res_C.F_s.fValue = (res_C.F_s.fF_f + res_C.F_s.fF_h + res_C.F_s.fF_O) / 3.0f;
                            res_S2.F_s.fValue = (res_S2.F_s.fF_f + res_S2.F_s.fF_h + res_S2.F_s.fF_O) / 3.0f;
                        }
                        else
                        {
                            res_S.F_s.fValue = DIN18599DataModel.DIN18599Utilities.Utilities.GetMin3Vals(res_S.F_s.fF_f, res_S.F_s.fF_h, res_S.F_s.fF_O);
                            res_W.F_s.fValue = DIN18599DataModel.DIN18599Utilities.Utilities.GetMin3Vals(res_W.F_s.fF_f, res_W.F_s.fF_h, res_W.F_s.fF_O);
                            res_C.F_s.fValue = DIN18599DataModel.DIN18599Utilities.Utilities.GetMin3Vals(res_C.F_s.fF_f, res_C.F_s.fF_h, res_C.F_s.fF_O);
                            res_S2.F_s.fValue = DIN18599DataModel.DIN18599Utilities.Utilities.GetMin3Vals(res_S2.F_s.fF_f, res_S2.F_s.fF_h, res_S2.F_s.fF_O);
                        }
                    }
                    break;

                default: // undefined
                    break;
            }
            #endregion

            #region effective transmission with shading etc.
            // The four selectors start as the general protection type and may be replaced for
            // non-residential zones or reset for residential ones.
            short SDW1_S = pFS.enumTypeSolarProtection,
                  SDW1_W = pFS.enumTypeSolarProtection,
                  SDW2_S = pFS.enumTypeSolarProtection,
                  SDW2_W = pFS.enumTypeSolarProtection;

            //DIN4108 4.3.5.1 total transmission
            float fg_tot = pFS.fg_tot;
            // A reference building uses its reference total transmittance only when one is given,
            // meaning it is above 0.001.
            if (pBuild.IsReferenceBuilding && pFS.fg_tot_Reference > 0.001f) // helps for ventillation room (fits EnEV2007 a lot better)
            {
                fg_tot = pFS.fg_tot_Reference;
            }

            // This shared value holds unless separate summer and winter protection applies below.
            res_S.fg_tot = fg_tot;
            res_W.fg_tot = fg_tot;            
            res_C.fg_tot = fg_tot;
            res_S2.fg_tot = fg_tot;


            #region extension for smaller winter protection of non residenital buildings (NRB). Not to be used for residential buildings
            // extension for smaller winter protection for NRB
            if (pFS.bDifferentShadingSystemsForWinterAndSummer == true)
            {
                // Separate summer and winter systems apply only to non-residential zones; for a
                // residential zone, warning 0031 is raised and the general type and fg_tot stay in
                // place.
                if (pZone.ResultsParameterZone.bIsNonResidentialZone == true)
                {
                    // The winter type goes to SDW1_S and SDW2_S, which drive res_W and res_S2
                    // below; the summer type goes to SDW1_W and SDW2_W, which drive res_S and
                    // res_C.
                    SDW1_S = pFS.enumTypeSolarProtection_Winter;
                    SDW1_W = pFS.enumTypeSolarProtection_Summer;
                    SDW2_S = pFS.enumTypeSolarProtection_Winter;
                    SDW2_W = pFS.enumTypeSolarProtection_Summer;

                    // Reference buildings prefer the reference summer and winter values and fall
                    // back to the actual ones whenever a reference value is below 0.01.
                    if (pBuild.IsReferenceBuilding == true)
                    {
                        res_S.fg_tot = pFS.fg_tot_Reference_Summer;
                        if (res_S.fg_tot < 0.01f)
                        {
                            res_S.fg_tot = pFS.fg_tot_Summer;
                        }

                        res_W.fg_tot = pFS.fg_tot_Reference_Winter;
                        if (res_W.fg_tot < 0.01f)
                        {
                            res_W.fg_tot = pFS.fg_tot_Winter;
                        }
                        
                        res_C.fg_tot = pFS.fg_tot_Reference_Summer;
                        if (res_C.fg_tot < 0.01f)
                        {
                            res_C.fg_tot = pFS.fg_tot_Summer;
                        }

                        res_S2.fg_tot = pFS.fg_tot_Reference_Winter;
                        if (res_S2.fg_tot < 0.01f)
                        {
                            res_S2.fg_tot = pFS.fg_tot_Winter;
                        }
                    }
                    else
                    {
                        res_S.fg_tot = pFS.fg_tot_Summer;
                        res_W.fg_tot = pFS.fg_tot_Winter;
                        res_C.fg_tot = pFS.fg_tot_Summer;
                        res_S2.fg_tot = pFS.fg_tot_Winter;
                    }
                }
                else // warning: residential zone
                {
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                            (short)Enums.EnumErrorCode.GeometryParametersCheck, "P2_Calculator_Warning_0031");
                    }
                }
            }
            #endregion

            #region check for consistency occupancy and switches for solar shading
            // A residential zone with variable protection in SDW1_S has SDW1_S and SDW1_W reset to
            // no protection and raises warning 0030; SDW2_S and SDW2_W keep their values.
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == false // if residential
                && SDW1_S == (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.VariableSolarProtectionDevice) // residential zone with temporarily operated solar protection: reset and warn
            {
                SDW1_S = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection;
                SDW1_W = (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection;

                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, pZone.strObjectID, pZone.strName,
                        (short)Enums.EnumErrorCode.GeometryParametersCheck, "P2_Calculator_Warning_0030");
                }
            }
            #endregion

            #region version-SDW1_S = winter use in the heating case
            // Without protection the glazing g is used, and with fixed protection fg_tot. A
            // selector value not listed leaves res_W.fValue unchanged.
            switch (SDW1_S)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection:
                    res_W.fValue = res_W.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.FixedSolarProtectionDevice:
                    res_W.fValue = res_W.F_s.fValue * pFS.fF_w * pResFS.fF_V * res_W.fg_tot;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.VariableSolarProtectionDevice:
                    // Abminderung mit durchschnittlichem Abminderungsfaktor wegen vorgesetztem beweglichem Sonnenschutz
                    float fa_S, fa_W;
                    theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa_S, out fa_W);
                    res_W.fa = fa_W;
                    // Variable protection blends fg_tot and g weighted by fa, capped by F_s times
                    // g. Example: fa 0.5, fg_tot 0.2, g 0.6, F_s 0.9 gives min(0.4, 0.54) = 0.4,
                    // then times fF_w and fF_V.
                    res_W.fValue = pFS.fF_w * pResFS.fF_V * 
                        Math.Min(res_W.fa * res_W.fg_tot + (1.0f - res_W.fa) * pResFS.fg, res_W.F_s.fValue * pResFS.fg);
                    break;
            }
            #endregion

            #region version-SDW1_W = summer use in the heating case
            // Same three cases for res_S, but variable protection uses the summer fraction fa_S.
            switch (SDW1_W)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection:
                    res_S.fValue = res_S.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.FixedSolarProtectionDevice:
                    res_S.fValue = res_S.F_s.fValue * pFS.fF_w * pResFS.fF_V * res_S.fg_tot;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.VariableSolarProtectionDevice:
                    // Abminderung mit durchschnittlichem Abminderungsfaktor wegen vorgesetztem beweglichem Sonnenschutz
                    float fa_S, fa_W;
                    theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa_S, out fa_W);
                    res_S.fa = fa_S; 
                    res_S.fValue = pFS.fF_w * pResFS.fF_V *
                        Math.Min(res_S.fa * res_S.fg_tot + (1.0f - res_S.fa) * pResFS.fg, res_S.F_s.fValue * pResFS.fg);
                    break;
            }
            #endregion

            #region version-SDW2_S = winter use in the cooling case
            // The cooling case in winter use takes fa_W, like res_W.
            switch (SDW2_S)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection:
                    res_S2.fValue = res_S2.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.FixedSolarProtectionDevice:
                    res_S2.fValue = res_S2.F_s.fValue * pFS.fF_w * pResFS.fF_V * res_S2.fg_tot;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.VariableSolarProtectionDevice:
                    // Abminderung mit durchschnittlichem Abminderungsfaktor wegen vorgesetztem beweglichem Sonnenschutz
                    float fa_S, fa_W;
                    theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa_S, out fa_W);
                    res_S2.fa = fa_W; // Faktor zur „Abminderung des g-Wertes wegen fehlendem Sonnenschutz“ Glasertabelle 
                    res_S2.fValue = pFS.fF_w * pResFS.fF_V *
                        Math.Min(res_S2.fa * res_S2.fg_tot + (1.0f - res_S2.fa) * pResFS.fg, res_S2.F_s.fValue * pResFS.fg);
                    break;
            }
            #endregion

            #region version-SDW2_W = summer use in the cooling case
            // The cooling case in summer use takes fa_S, like res_S.
            switch (SDW2_W)
            {
                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.NoSolarProtection:
                    res_C.fValue = res_C.F_s.fValue * pFS.fF_w * pResFS.fF_V * pResFS.fg;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.FixedSolarProtectionDevice:
                    res_C.fValue = res_C.F_s.fValue * pFS.fF_w * pResFS.fF_V * res_C.fg_tot;
                    break;

                case (short)DIN18599DataModel.DIN18599Enumerations.P2Enums.SolarProtection.VariableSolarProtectionDevice:
                    // Abminderung mit durchschnittlichem Abminderungsfaktor wegen vorgesetztem beweglichem Sonnenschutz
                    float fa_S, fa_W;
                    theAdditionalInterfaces.theP2MethodParameters.Get_fa(pFS, pFS.ContainedIn.enumIncline, pFS.ContainedIn.enumOrientation, out fa_S, out fa_W);
                    res_C.fa = fa_S;
                    res_C.fValue = pFS.fF_w * pResFS.fF_V *
                        Math.Min(res_C.fa * res_C.fg_tot + (1.0f - res_C.fa) * pResFS.fg, res_C.F_s.fValue * pResFS.fg);
                    break;
            }
            #endregion

            #endregion
        }


        /// <summary>
        /// solar energy flow from window into unheated zones; data at zone
        /// transitiv transmission value of zones U is to be taken from DIN 4108-4 A.3.2
        /// store results on zone level
        /// </summary>
        /// <param name="pBuild">the building (is used to distinguish EnEV and Norm case)</param>
        /// <param name="pZone">the zone</param>
        /// <param name="pCE">the construction element</param>
        /// <param name="pFS">the enclosure</param>
        /// <param name="pI_s">TABULATED solar energy flows (new DIN 4108-4 A.3.2, 2007 edition) in watts/year</param>
        /// <param name="pF_v"></param>
        /// <param name="pI_s_MaxCooling_Jul"></param>
        /// <param name="pI_s_MaxCooling_Sept"></param>
        /// <param name="pForEnEV"></param>
        protected internal override void DetermineSolarHeatGainsViaFenestrationSystemsToOutside_UnheatedZone(DIN18599Building pBuild, P0Zone pZone, P0ConstructionElement pCE, P0FenestrationSystem pFS,
          float[] pI_s, float pF_v, float pI_s_MaxCooling_Jul, float pI_s_MaxCooling_Sept, bool pForEnEV)
        {
            // Effective transmission is computed first because every product below reads the g_eff
            // results it fills.
            P2ResultsParameterFenestrationSystem res = pFS.ResultsParameter;
            DetermineEffectiveTransmission(pBuild, pZone, pFS, res);

            #region values effective during the year
            // fG_F is 0.7 unless the window's fF_F exceeds 0.0001, so an unset or zero value falls
            // back to 0.7.
            float fG_F = 0.7f; // see DIN 4108-4: 4.3.5
            if (pFS.Window.fF_F > 0.0001f)
            {
                fG_F = pFS.Window.fF_F;
            }
            // Each monthly product is area times fG_F times 0.001 times g_eff times 24. Example: 2
            // m², 0.7 and g_eff 0.5 give 0.0014 * 0.5 * 24 = 0.0168 per unit of pI_s.
            float fAW = pFS.fA * fG_F * 0.001f, // kW/m²
                fgAs = fAW * res.g_eff_summer_heating.fValue * 24.0f, // kWh/(m²K)
                fgAW = fAW * res.g_eff_winter_heating.fValue * 24.0f,
                fgCs = fAW * res.g_eff_summer_cooling.fValue * 24.0f,
                fgCW = fAW * res.g_eff_winter_cooling.fValue * 24.0f;
            // The cooling results may be missing; then only the heating sums are updated.
            if (pZone.P2Results.Theta_u_c != null)
            {
                // The maximum cooling power sums use fg_tot of the summer cooling result and pF_v
                // rather than the effective g value, and have no factor of 24.
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_July.Phi_U.fSum_Phi_S_u += fAW * pF_v * (res.g_eff_summer_cooling.fg_tot) * pI_s_MaxCooling_Jul;
                pZone.P2Results.Theta_u_c.theta_u_c_Max_CoolingPower_September.Phi_U.fSum_Phi_S_u += fAW * pF_v * (res.g_eff_summer_cooling.fg_tot) * pI_s_MaxCooling_Sept;
            }
            #endregion

            #region calculate solar energy flows to the unheated zone u
            float fsunT, fCd;
            for (short m = 0; m < 12; m++)
            {
                // Months 0 to 2 and 9 to 11 use the winter-use factors, months 3 to 8 the
                // summer-use factors.
                if ((m <= 2) || (m >= 9))
                {
                    fsunT = fgAW * pI_s[m];
                    fCd = fgCW * pI_s[m];
                }
                else
                {
                    fsunT = fgAs * pI_s[m];
                    fCd = fgCs * pI_s[m];
                }
                // The heating sum is always added to, and the cooling sum only when present; both
                // accumulate across the fenestration systems passed in.
                pZone.P2Results.Theta_u_h.theta_u_h[m].Phi_U.fSum_Phi_S_u += fsunT;
                if (pZone.P2Results.Theta_u_c != null)
                {
                    pZone.P2Results.Theta_u_c.theta_u_c[m].Phi_U.fSum_Phi_S_u += fCd;
                }
            }
            #endregion
        }
    }
    #endregion

}
