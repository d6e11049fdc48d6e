/*
 * Computes the design peak loads and the monthly net energy demand and operating hours of one
 * air-handling unit, and writes every result into the unit's P3ResultsForUnit object.
 * P3CalculatorMaxPower turns the design supply temperatures and the humidification requirement
 * into supply-air enthalpies. It then turns those into peak heating, steam humidification and
 * cooling powers, less what heat recovery takes from the extract air. P3CalculatorNetEnergies
 * looks up one or two default configurations and interpolates their tabulated values on supply
 * temperature and daily run time. It runs one pass over the d_nutz days and, if any exist, a
 * second pass over the d_we days. The first pass overwrites the monthly sums and sets the
 * reference run-time rates that the second pass reuses and adds to, so the passes must run in that
 * order. Both classes read design and default data through the AdditionalInterfaces object given
 * at construction.
 */
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599MethodParameters.P3AirConditioning;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P7Cooling;
using System;
using AirConditioning = DIN18599DataModel.DIN18599Enumerations.P2Enums.AirConditioning;
using HeatRecovery = DIN18599DataModel.DIN18599Enumerations.P3Enums.HeatRecovery;


namespace DIN18599P3Calculator
{
    /// <summary>
    /// Basic class for the calculation of the P3 (Air conditioning) properties of a DIN 18599 building
    /// </summary>
    internal class P3CalculatorMaxPower
    {
        /// <summary>
        /// Source of method parameters; only its theP3MethodParameters member is read, for the
        /// winter and summer design air states.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        protected internal P3CalculatorMaxPower(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Fills fh_ZUL_Wi, fh_ZUL_So, fQdot_h_ac_max, fQdot_St_ac_max and fQdot_c_ac_max from the
        /// design supply temperatures, the supply flow fVdot_ac_ZUL already stored in the results,
        /// and the design outdoor and extract air states. pBuilding is not read. Each power below
        /// 0.0001 is set to 0, so a negative balance is reported as no load.
        /// </summary>
        protected internal void Calculate_MaximumPowerAC(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
        {
            P3ResultsACUnit pResMaxPow = pUnit.P3ResultsForUnit;


            // Exponential in the summer design supply temperature, compared against fixed
            // thresholds below to choose between a fixed moisture content and f2. Example: at 18
            // °C the exponent is 23.621 − 4065/254.2506 ≈ 7.633, so f1 ≈ 2065.
            float f1 = (float)System.Math.Exp(23.621f - 4065.0f / (pUnit.ftheta_ZUL_So_Design + 236.2506f));
            // Moisture content derived from f1, used when f1 does not exceed the case threshold;
            // with f1 ≈ 2065 it is 0.5911/(100000/2065 − 0.95) ≈ 0.5911/47.48 ≈ 0.0125.
            float f2 = 0.5911f / ((100000.0f / f1) - 0.95f);


            float f = 0.0f;
            float fDelta_h_h = 0.0f;
            float fDelta_h_c = 0.0f;
            float fDelta_h_St = 0.0f;
            // Fixed air density; multiplying the supply volume flow by it gives a mass flow, so
            // the three flow copies below hold the same value.
            float rhoAir = 1.2f;
            // Constant factor of 1, so it leaves every product it enters unchanged.
            float efficiencyHeatRecovery = 1.0f;
            // Share of the extract-to-outdoor difference returned by heat recovery; it scales
            // every Delta value below.
            float frac = pUnit.fHeatRecoveryRate;

            // The power formulas divide by 3600, turning this hourly mass flow times an enthalpy
            // difference into a per-second rate.
            float Vdot_ac_ZUL__M3_H_heating = pResMaxPow.fVdot_ac_ZUL * rhoAir;
            float Vdot_ac_ZUL__M3_H_cooling = pResMaxPow.fVdot_ac_ZUL * rhoAir;
            float Vdot_ac_ZUL__M3_H_humidification = pResMaxPow.fVdot_ac_ZUL * rhoAir;

            // Humidification requirement as an index; it selects the enthalpy case below and also
            // indexes the extract-air design arrays, so it must stay within their length.
            short enumIndexHumidificationRequirement = (short)pResMaxPow.enHumidificationRequirement;
            if (!(pResMaxPow.bWithHumidification))
            {
                enumIndexHumidificationRequirement = 0;
            }

            // A temperature-controlled system with heating function is treated as having no
            // humidification requirement, whatever the humidification flag says.
            if (pResMaxPow.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction)
            {
                enumIndexHumidificationRequirement = 0;
            }


            // calculation of the Enthalpy 
            switch (enumIndexHumidificationRequirement)
            {
                // An index outside 0 to 2 matches no case and leaves both stored enthalpies as
                // they were.
                case 0:
                    // Case 0 uses the moist-air enthalpy h = 1.01·θ + x·(2501 + 1.86·θ) with
                    // winter moisture x = 0.001; for summer, x is 0.012 once f1 passes 1892, and
                    // f2 otherwise.
                    pResMaxPow.fh_ZUL_Wi = 1.01f * pUnit.ftheta_ZUL_Wi_Design + 0.001f * (2501f + 1.86f * pUnit.ftheta_ZUL_Wi_Design);
                    if (f1 > 1892)
                    {
                        // Example at 18 °C (f1 ≈ 2065 > 1892): 1.01·18 + 0.012·(2501 + 33.48) =
                        // 18.18 + 30.41 ≈ 48.6.
                        pResMaxPow.fh_ZUL_So = 1.01f * pUnit.ftheta_ZUL_So_Design + 0.012f * (2501f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    else
                    {
                        pResMaxPow.fh_ZUL_So = 1.01f * pUnit.ftheta_ZUL_So_Design + f2 * (2501f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    break;
                // Case 1 uses winter moisture 0.006 and summer moisture 0.011 above the f1
                // threshold 1737; the summer enthalpy is then limited against 44.1.
                case 1:
                    pResMaxPow.fh_ZUL_Wi = 1.01f * pUnit.ftheta_ZUL_Wi_Design + 0.006f * (2501f + 1.86f * pUnit.ftheta_ZUL_Wi_Design);
                    if (f1 > 1737)
                    {
                        f = 1.01f * pUnit.ftheta_ZUL_So_Design + 0.011f * (2501f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    else
                    {
                        f = 1.01f * pUnit.ftheta_ZUL_So_Design + f2 * (2501f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    // Example: the 18 °C summer value 1.01·18 + 0.011·2534.48 ≈ 46.1 is passed to
                    // GetMin2Vals together with 44.1.
                    pResMaxPow.fh_ZUL_So = Utilities.GetMin2Vals(f, 44.1f);
                    break;
                // Case 2 uses 0.008 for both winter and summer moisture, with f1 threshold 1269;
                // the summer enthalpy is limited against 31.6.
                case 2:
                    pResMaxPow.fh_ZUL_Wi = 1.01f * pUnit.ftheta_ZUL_Wi_Design + 0.008f * (2501f + 1.86f * pUnit.ftheta_ZUL_Wi_Design);
                    if (f1 > 1269)
                    {
                        f = 1.01f * pUnit.ftheta_ZUL_So_Design + 0.008f * (2501f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    else
                    {
                        f = 1.01f * pUnit.ftheta_ZUL_So_Design + f2 * (2501.0f + 1.86f * pUnit.ftheta_ZUL_So_Design);
                    }
                    pResMaxPow.fh_ZUL_So = Utilities.GetMin2Vals(f, 31.6f);
                    break;
            }

            // The three Delta values are what heat recovery removes from the heating, cooling and
            // steam balances. They stay 0 when recovery is off or the recovery type matches none
            // of the cases.
            if (pResMaxPow.bWithHeatRecovery)
            {
                switch (pUnit.enTypeHeatRecovery)
                {
                    case HeatRecovery.NoHeatExchange:
                        fDelta_h_h = 0.0f;
                        fDelta_h_c = 0.0f;
                        fDelta_h_St = 0.0f;
                        break;
                    // Recovery without transfer counts only temperature differences between
                    // extract and outdoor design air, scaled by frac, and recovers no moisture.
                    // Example: frac 0.6, extract 21 °C and outdoor −12 °C give 0.6·33 = 19.8.
                    case HeatRecovery.Recovery_NoTransfer:
                        fDelta_h_h = frac * efficiencyHeatRecovery * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACWinter[(int)enumIndexHumidificationRequirement].ftheta - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.ftheta);
                        fDelta_h_c = frac * efficiencyHeatRecovery * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACSummer.ftheta - theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACSummer[(int)enumIndexHumidificationRequirement].ftheta);
                        fDelta_h_St = 0.0f;
                        break;
                    case HeatRecovery.Recovery_WithTransfer:
                        // With steam humidification the moisture gain is booked separately through
                        // fDelta_h_St, so heating recovery uses only the temperature difference.
                        if (pResMaxPow.bWithHumidificationBySteam)
                        {
                            fDelta_h_h = frac * efficiencyHeatRecovery * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACWinter[(int)enumIndexHumidificationRequirement].ftheta - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.ftheta);
                        }
                        else
                        {
                            // Without steam, heating recovery uses the full enthalpy difference,
                            // which covers both heat and moisture.
                            fDelta_h_h = frac * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACWinter[(int)enumIndexHumidificationRequirement].fh - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.fh);
                        }

                        fDelta_h_c = frac * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACSummer.fh - theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACSummer[(int)enumIndexHumidificationRequirement].fh);
                        // Recovered moisture (extract minus outdoor fx), times 2501 (the latent
                        // term of the enthalpy formula) and frac; it lowers the steam load.
                        fDelta_h_St = (2501.0f) * frac * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesExtractAirACWinter[(int)enumIndexHumidificationRequirement].fx - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.fx);
                        break;
                }
            }
            else
            {
                // No heat recovery: nothing is subtracted from any balance.
                fDelta_h_h = 0.0f;
                fDelta_h_c = 0.0f;
                fDelta_h_St = 0.0f;
            }

            // Calculation

            if (pResMaxPow.bWithHumidificationBySteam)
            {
                // Steam case: the heater covers only the temperature rise from winter outdoor air
                // to the winter supply temperature, less recovery; the moisture part is covered by
                // the steam load below.
                pResMaxPow.fQdot_h_ac_max = Vdot_ac_ZUL__M3_H_heating * (efficiencyHeatRecovery * (pUnit.ftheta_ZUL_Wi_Design - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.ftheta) - fDelta_h_h) / 3600.0f;

                // Clipping makes a negative balance, e.g. when recovery exceeds the rise, a zero
                // power.
                if (pResMaxPow.fQdot_h_ac_max < 0.0001f)
                {
                    pResMaxPow.fQdot_h_ac_max = 0.0f;
                }

                // Steam load is the enthalpy rise from outdoor air to the winter supply enthalpy,
                // less the moisture part returned by heat recovery.
                pResMaxPow.fQdot_St_ac_max = Vdot_ac_ZUL__M3_H_humidification * (pResMaxPow.fh_ZUL_Wi - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.fh - fDelta_h_St) / 3600.0f;
                if (pResMaxPow.fQdot_St_ac_max < 0.0001f)
                {
                    pResMaxPow.fQdot_St_ac_max = 0.0f;
                }
            }
            else
            {
                // Without steam, the heater carries the whole enthalpy rise to fh_ZUL_Wi, and no
                // steam power is reported.
                pResMaxPow.fQdot_h_ac_max = Vdot_ac_ZUL__M3_H_heating * (pResMaxPow.fh_ZUL_Wi - theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACWinter.fh - fDelta_h_h) / 3600.0f;
                pResMaxPow.fQdot_St_ac_max = 0.0f;
                if (pResMaxPow.fQdot_h_ac_max < 0.0001f)
                {
                    pResMaxPow.fQdot_h_ac_max = 0.0f;
                }
            }

            if (pResMaxPow.bWithCooling)
            {
                // Cooling power is the enthalpy drop from summer outdoor air to the summer supply
                // enthalpy, less recovery. Example: flow 1000·1.2 = 1200, outdoor 60, supply 48.6
                // and no recovery give 1200·11.4/3600 ≈ 3.8.
                pResMaxPow.fQdot_c_ac_max = Vdot_ac_ZUL__M3_H_cooling * (theAdditionalInterfaces.theP3MethodParameters.DesignValuesOutdoorAirACSummer.fh - pResMaxPow.fh_ZUL_So - fDelta_h_c) / 3600.0f;
                if (pResMaxPow.fQdot_c_ac_max < 0.0001f)
                {
                    pResMaxPow.fQdot_c_ac_max = 0.0f;
                }
            }
            else
            {
                // No cooling: power reported as 0, whatever summer enthalpy was computed above.
                pResMaxPow.fQdot_c_ac_max = 0.0f;
            }
        }
    }


    /// <summary>
    /// Basic class for the calculation of the P3 (Air conditioning) properties of a DIN 18599 building
    /// </summary>
    internal class P3CalculatorNetEnergies
    {
        #region General

        /// <summary>
        /// Source of method parameters, read here for the default configurations.
        /// </summary>
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        internal P3CalculatorNetEnergies(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        #endregion


        /// <summary>
        /// Computes monthly and annual net heating, cooling and steam demand and operating hours
        /// for the unit. It derives the run-time polynomials from daily operating hours, resolves
        /// the lower and optional upper default configuration and fixes which services are active.
        /// It then runs CalculateEnergyDemandIndexValues for the d_nutz days and, when d_we has
        /// days, again for those. pBuilding supplies only its object ID for the lookup.
        /// </summary>
        protected internal virtual void Calculate_NetEnergyDemandAC(DIN18599Building pBuilding, P7ACSystemUnit pUnit)
        {
            P3ResultsACUnit pResUnit = pUnit.P3ResultsForUnit;
            // pResUnit is the unit's own result object, so the constant-volume branch below reads
            // the same three values again and leaves them unchanged.
            float t_v_op = pResUnit.ft_v_op_d;

            P0MonthlyValue vecDaysNetEnergy = pResUnit.d_nutz;
            P0MonthlyValue vecDaysEnergy = pResUnit.d_we;

            if (pUnit.bHasConstantVolumeFlow)
            {
                t_v_op = pUnit.P3ResultsForUnit.ft_v_op_d;
                vecDaysNetEnergy = pUnit.P3ResultsForUnit.d_nutz;
                vecDaysEnergy = pUnit.P3ResultsForUnit.d_we;
            }

            // Run times of 8 h or less are taken as 8 h, so the polynomials are never evaluated
            // below t − 12 = −4.
            if (t_v_op <= 8)
            {
                t_v_op = 8.0f;
            }

            // Offset from a 12 h reference day; both polynomials below equal exactly 1 at 12 h.
            float num_temp1 = t_v_op - 12;
            float num_temp1_2 = num_temp1 * num_temp1;
            float num_temp1_3 = num_temp1_2 * num_temp1;
            // Scales the 12 h table values to the actual run time, e.g. 10 h gives 0.833.
            float num_temp2 = t_v_op / 12.0f;


            float k_q_u_h;

            P3ACDefaultConfiguration theP3ACDefaultConfigurationLower = null;
            P3ACDefaultConfiguration theP3ACDefaultConfigurationUpper = null;


            // Same humidification index rule as in the peak-power calculation: no humidification,
            // or temperature control with heating, counts as index 0.
            short p_H_requirement = (short)pResUnit.enHumidificationRequirement;
            if (!(pResUnit.bWithHumidification))
            {
                p_H_requirement = 0;
            }

            if (pResUnit.enAirConditioning == AirConditioning.ACTemperaturControlledWithHeatingFunction)
            {
                p_H_requirement = 0;
            }


            // The lower-bound default configuration is always looked up; the upper one only when
            // interpolation is requested.
            theP3ACDefaultConfigurationLower = theAdditionalInterfaces.theP3MethodParameters.GetDefaultConfigurationByID(pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, pResUnit.strSystemIDLowerBound, false);

            if (pResUnit.bInterpolate)
            {
                theP3ACDefaultConfigurationUpper = theAdditionalInterfaces.theP3MethodParameters.GetDefaultConfigurationByID(pBuilding.strObjectID, pUnit.strObjectID, pUnit.strName, pResUnit.strSystemIDUpperBound, true);
                // A missing upper configuration switches interpolation off on the stored results,
                // so !bInterpolate, passed on as LowerBoundEqualsUpperBound, makes both passes use
                // the lower configuration alone.
                if (theP3ACDefaultConfigurationUpper == null)
                {
                    pResUnit.bInterpolate = false;
                }
            }


            // Cubic in t − 12, passed on as the heating factor pf_h_H. Example at the 8 h minimum:
            // 1 − 0.02533 − 0.00430 − 0.00044 ≈ 0.970.
            float num_interpol = 1.0f + 0.006333f * num_temp1 - 0.0002689f * num_temp1_2 + 0.00000694f * num_temp1_3;
            // Requirement index 2 has its own cooling-factor polynomial; every other index uses
            // the second one, which at 8 h gives 1 + 0.06208 − 0.01292 + 0.00083 ≈ 1.050.
            if (p_H_requirement == 2)
            {
                //=PolynomischAbsolut(x;1,0;-0.005583;0,0002153;-0,00006597)
                k_q_u_h = 1.0f - 0.005583f * num_temp1 + 0.0002153f * num_temp1_2 - 0.00006597f * num_temp1_3;
            }
            else
            {
                k_q_u_h = 1.0f - 0.01552f * num_temp1 - 0.0008073f * num_temp1_2 - 0.00001302f * num_temp1_3;
            }


            bool pIsHeated = pResUnit.bWithHeating;
            bool pIsCooled = pResUnit.bWithCooling;
            bool pIsHumidifiedBySteam = false; ;
            bool pIsHumidifiedByEvaporation = false; ;
            // Humidification kinds count only when humidification is on. The constant-volume
            // branch reads the same flags without that check, so for such units steam and
            // evaporation apply even when bWithHumidification is false.
            if(pResUnit.bWithHumidification)
            {
                pIsHumidifiedBySteam = pUnit.P3ResultsForUnit.bWithHumidificationBySteam;
                pIsHumidifiedByEvaporation = pUnit.P3ResultsForUnit.bWithHumidificationByEvaporation;
            }
            bool pWithHeatRecovery = pResUnit.bWithHeatRecovery;

            if (pUnit.bHasConstantVolumeFlow)
            {
                pIsHeated = pUnit.P3ResultsForUnit.bWithHeating;
                pIsCooled = pUnit.P3ResultsForUnit.bWithCooling;
                pIsHumidifiedBySteam = pUnit.P3ResultsForUnit.bWithHumidificationBySteam;
                pIsHumidifiedByEvaporation = pUnit.P3ResultsForUnit.bWithHumidificationByEvaporation;
                pWithHeatRecovery = pUnit.P3ResultsForUnit.bWithHeatRecovery;
            }

            // use OperationTime
            CalculateEnergyDemandIndexValues(pUnit, pUnit.P3ResultsForUnit, !pResUnit.bInterpolate,
                theP3ACDefaultConfigurationLower, theP3ACDefaultConfigurationUpper,
                pUnit.P3ResultsForUnit.ResultsAC_nutz,
                num_interpol, k_q_u_h, t_v_op, num_temp2, vecDaysNetEnergy, pResUnit.fFacInterpolation,
                true, pIsHeated, pIsCooled, pIsHumidifiedBySteam, pIsHumidifiedByEvaporation, pWithHeatRecovery);

            // The d_nutz pass above overwrites the monthly sums and sets the reference rates; the
            // d_we pass below only adds to the sums and reuses the rates, so this order must stay.
            // AddUp is called before fValue is read as the day total.
            vecDaysEnergy.AddUp();

            // With no d_we days the second pass is skipped and the first pass's values stand.
            if( vecDaysEnergy.fValue > 0.0f)
            {
                CalculateEnergyDemandIndexValues(pUnit, pUnit.P3ResultsForUnit, !pResUnit.bInterpolate,
                    theP3ACDefaultConfigurationLower, theP3ACDefaultConfigurationUpper,
                    pUnit.P3ResultsForUnit.ResultsAC_we,
                    num_interpol, k_q_u_h, t_v_op, num_temp2, vecDaysEnergy, pResUnit.fFacInterpolation,
                    false, pIsHeated, pIsCooled, pIsHumidifiedBySteam, pIsHumidifiedByEvaporation, pWithHeatRecovery);
            }

            // Refresh the totals of the monthly vectors only after both passes have written to
            // them.
            pUnit.P3ResultsForUnit.fQ_V_h_b.AddUp();
            pUnit.P3ResultsForUnit.fQ_V_c_b.AddUp();
            pUnit.P3ResultsForUnit.fQ_V_St_b.AddUp();
            pUnit.P3ResultsForUnit.fQ_V_E_m.AddUp();

            pUnit.P3ResultsForUnit.ft_H.AddUp();
            pUnit.P3ResultsForUnit.ft_C.AddUp();
            pUnit.P3ResultsForUnit.ft_St.AddUp();
            pUnit.P3ResultsForUnit.ft_WRG.AddUp();
            pUnit.P3ResultsForUnit.ft_VB.AddUp();
        }

        /// <summary>
        /// Evaluates one pass. In the operating pass it first sets the reference rates ft_*_r from
        /// the configuration. For each month with days and flow it derives a mean supply
        /// temperature, reads the tabulated specific demand, scales it and multiplies by the flow.
        /// Monthly sums are assigned in the operating pass and added in the other, and the pass
        /// totals go to CorrectionMonthlyOperatingTimes to turn rates into hours.
        /// </summary>
        protected internal virtual void CalculateEnergyDemandIndexValues(P7ACSystemUnit pUnit, P3ResultsACUnit pResParam, bool LowerBoundEqualsUpperBound,
            P3ACDefaultConfiguration pACDefConfLower, P3ACDefaultConfiguration pACDefConfUpper,
            P3ACResultDetailsUnit[] pResMonthsAll,
            float pf_h_H, float pf_h_C, float pt_V_mech, float ptv_mech_divided_12,  P0MonthlyValue DaysOfUse, float pInterpol,
            bool pIsOperatingTimes, bool pIsHeated, bool pIsCooled, bool pIsHumidifiedBySteam, bool pIsHumidifiedByEvaporation,
            bool pWithHeatRecovery)
        {
            P3ACSpecificEnergyCharacteristics ACChar;
            P3ACResultDetailsUnit ResDetailsMonth;
            float theta_ND_tat;
            float Convert_Monthly_q_H_1_2 = 0, Convert_Monthly_q_C_1_2 = 0, Convert_Monthly_q_St_1_2 = 0, Convert_Monthly_q_H_2_2 = 0, Convert_Monthly_q_C_2_2 = 0, Convert_Monthly_q_St_2_2 = 0;
            float Convert_theta_h_V_mech_Gem_1 = 0, Convert_theta_V_mech_Gem_1 = 0;
            float ft_H_Results_1 = 0, ft_C_Results_1 = 0;
            float ft_H_Results_2 = 0, ft_C_Results_2 = 0;
            float Convert_Daily_ratio, Convert_V_mech;
            float Convert_Monthly_q_H_1 = 0, Convert_Monthly_q_C_1 = 0, Convert_Monthly_q_St_1 = 0;
            float Convert_Monthly_q_H_2 = 0, Convert_Monthly_q_C_2 = 0, Convert_Monthly_q_St_2 = 0;
            float Q_V_h_b_ = 0, Q_V_c_b_ = 0, Q_V_St_b_ = 0;

            // Mean of theta_V_mech over months 0–3 and 9–11 (seven months), used for the heating
            // rate.
            for (int i = 0; i < 4; i++)
            {
                Convert_theta_V_mech_Gem_1 += pResParam.theta_V_mech[i];
            }
            for (int i = 9; i < 12; i++)
            {
                Convert_theta_V_mech_Gem_1 += pResParam.theta_V_mech[i];
            }
            Convert_theta_V_mech_Gem_1 /= 7;

            // Mean over months 4–8 (five months), used for the cooling rate.
            for (int i = 4; i < 9; i++)
            {
                Convert_theta_h_V_mech_Gem_1 += pResParam.theta_V_mech[i];
            }
            Convert_theta_h_V_mech_Gem_1 /= 5;

            // Maps a mean between 14 and 22 onto 0..1 for linear interpolation between the 14 °C
            // and 22 °C table columns, e.g. 18 gives 0.5; values outside that range extrapolate,
            // since nothing clamps them.
            Convert_theta_V_mech_Gem_1 = (Convert_theta_V_mech_Gem_1 - 14) / 8;
            Convert_theta_h_V_mech_Gem_1 = (Convert_theta_h_V_mech_Gem_1 - 14) / 8;


            // Stored so the monthly scaling reads the factors from the results.
            pResParam.ff_h_H = pf_h_H;
            pResParam.ff_h_C = pf_h_C;


            // Rates are written only in the operating pass, and only for active services; the
            // second pass reuses whatever this pass left in pResParam.
            if (pIsOperatingTimes)
            {
                if (LowerBoundEqualsUpperBound)
                {
                    if (pIsHeated)
                    {
                        // Example: t_H_r 0.4 at 14 °C and 0.2 at 22 °C with mapped mean 0.5 give
                        // 0.3.
                        pResParam.ft_H_r = pACDefConfLower.t_H_r_14C_12h + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * Convert_theta_V_mech_Gem_1;
                    }
                    if (pIsCooled)
                    {
                        pResParam.ft_C_r = pACDefConfLower.t_C_r_14C_12h + (pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * Convert_theta_h_V_mech_Gem_1;
                    }
                    if (pIsHumidifiedBySteam)
                    {
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h;
                    }
                    if (pWithHeatRecovery)
                    {
                        pResParam.ft_WRG_r = pACDefConfLower.t_Wrg_r_14C_12h;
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
                        ft_H_Results_1 = pACDefConfLower.t_H_r_14C_12h + (pACDefConfLower.t_H_r_22C_12h - pACDefConfLower.t_H_r_14C_12h) * Convert_theta_V_mech_Gem_1;
                        ft_H_Results_2 = pACDefConfUpper.t_H_r_14C_12h + (pACDefConfUpper.t_H_r_22C_12h - pACDefConfUpper.t_H_r_14C_12h) * Convert_theta_V_mech_Gem_1;

                        // Blend of lower and upper results: pInterpol 0 gives the lower, 1 the
                        // upper, 0.25 a quarter of the way.
                        pResParam.ft_H_r = ft_H_Results_1 + (ft_H_Results_2 - ft_H_Results_1) * pInterpol;
                    }
                    if (pIsCooled)
                    {
                        ft_C_Results_1 = pACDefConfLower.t_C_r_14C_12h + ((pACDefConfLower.t_C_r_22C_12h - pACDefConfLower.t_C_r_14C_12h) * Convert_theta_h_V_mech_Gem_1);
                        ft_C_Results_2 = pACDefConfUpper.t_C_r_14C_12h + ((pACDefConfUpper.t_C_r_22C_12h - pACDefConfUpper.t_C_r_14C_12h) * Convert_theta_h_V_mech_Gem_1);

                        pResParam.ft_C_r = ft_C_Results_1 + (ft_C_Results_2 - ft_C_Results_1) * pInterpol;
                    }
                    if (pIsHumidifiedBySteam)
                    {
                        // Steam, heat-recovery and evaporation rates use only the 14 °C column, so
                        // they interpolate between configurations alone.
                        pResParam.ft_St_r = pACDefConfLower.t_St_r_14C_12h + ((pACDefConfUpper.t_St_r_14C_12h - pACDefConfLower.t_St_r_14C_12h) * pInterpol);
                    }
                    if (pWithHeatRecovery)
                    {
                        pResParam.ft_WRG_r = pACDefConfLower.t_Wrg_r_14C_12h + ((pACDefConfUpper.t_Wrg_r_14C_12h - pACDefConfLower.t_Wrg_r_14C_12h) * pInterpol);
                    }
                    if (pIsHumidifiedByEvaporation)
                    {
                        pResParam.ft_VB_r = pACDefConfLower.t_VB_r_14C_12h + ((pACDefConfUpper.t_VB_r_14C_12h - pACDefConfLower.t_VB_r_14C_12h) * pInterpol);
                    }

                }

            }

            for (short iMonth = 0; iMonth < 12; iMonth++)
            {
                // Months with fewer than 0.0001 days are skipped entirely, so their detail values
                // keep whatever they held before.
                if (DaysOfUse[iMonth] >= 0.0001f)
                {
                    ResDetailsMonth = pResMonthsAll[iMonth];

                    // Months without mechanical flow get all demand and time details zeroed in the
                    // else branch.
                    if (ResDetailsMonth.fVdot_mech_m > 0.0001f)
                    {
                        // Mean supply temperature: the month's theta_V_mech, lowered by
                        // fQ_v_E_ZUL_m spread over hours·days·1.224·flow, plus 1.4, then clamped
                        // to 14..22. Example: 20 − 500/(10·20·1.224·1000) + 1.4 ≈ 21.4.
                        theta_ND_tat = pResParam.theta_V_mech[iMonth] - ResDetailsMonth.fQ_v_E_ZUL_m / (pt_V_mech * DaysOfUse[iMonth] * 1.224f * ResDetailsMonth.fVdot_mech_m) + 1.4f; //theta_nd_tat

                        if (theta_ND_tat < 14f)
                        {
                            theta_ND_tat = 14f;
                        }
                        if (theta_ND_tat > 22f)
                        {
                            theta_ND_tat = 22f;
                        }

                        // Share of the calendar month in use, e.g. 20 of 31 days gives 0.645.
                        Convert_Daily_ratio = DaysOfUse[iMonth] / Utilities.GetDaysPerMonth()[iMonth];
                        Convert_V_mech = pt_V_mech * DaysOfUse[iMonth];

                        if (LowerBoundEqualsUpperBound)
                        {
                            ACChar = pACDefConfLower.MonthlyCharacteristics[iMonth];
                            // Tables hold values at 18 °C with separate slopes below (sg_*_u) and
                            // from 18 up (sg_*_o); heating adds slope·(θ − 18), cooling subtracts
                            // it. Example: sq_H 10, sg_H_u 2, θ 16 give 6.
                            if (theta_ND_tat < 18)
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_1 = ACChar.sq_H_18C_12h + (ACChar.sg_H_u * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_1 = ACChar.sq_C_18C_12h - (ACChar.sg_C_u * (theta_ND_tat - 18.0f));
                                }
                            }
                            else
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_1 = ACChar.sq_H_18C_12h + (ACChar.sg_H_o * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_1 = ACChar.sq_C_18C_12h - (ACChar.sg_C_o * (theta_ND_tat - 18.0f));
                                }
                            }
                            if (pIsHumidifiedBySteam)
                            {
                                Convert_Monthly_q_St_1 = ACChar.sq_St_18C_12h;
                                ResDetailsMonth.fq_St_m = Convert_Monthly_q_St_1 * ptv_mech_divided_12 * Convert_Daily_ratio;
                            }
                            if (pIsHeated)
                            {
                                // Specific monthly demand = table value · hours/12 · factor · day
                                // share; steam takes no factor.
                                ResDetailsMonth.fq_H_m = Convert_Monthly_q_H_1 * ptv_mech_divided_12 * pResParam.ff_h_H * Convert_Daily_ratio;
                            }
                            if (pIsCooled)
                            {
                                ResDetailsMonth.fq_C_m = Convert_Monthly_q_C_1 * ptv_mech_divided_12 * pResParam.ff_h_C * Convert_Daily_ratio;
                            }
                        }
                        else
                        {
                            // Interpolating case: the same evaluation runs on both configurations,
                            // and the scaled results are blended with pInterpol.
                            ACChar = pACDefConfLower.MonthlyCharacteristics[iMonth];
                            if (theta_ND_tat < 18)
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_1 = ACChar.sq_H_18C_12h + (ACChar.sg_H_u * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_1 = ACChar.sq_C_18C_12h - (ACChar.sg_C_u * (theta_ND_tat - 18.0f));
                                }
                            }
                            else
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_1 = ACChar.sq_H_18C_12h + (ACChar.sg_H_o * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_1 = ACChar.sq_C_18C_12h - (ACChar.sg_C_o * (theta_ND_tat - 18.0f));
                                }
                            }
                            if (pIsHumidifiedBySteam)
                            {
                                Convert_Monthly_q_St_1 = ACChar.sq_St_18C_12h;
                                Convert_Monthly_q_St_1_2 = Convert_Monthly_q_St_1 * ptv_mech_divided_12 * Convert_Daily_ratio;
                            }
                            if (pIsHeated)
                            {
                                Convert_Monthly_q_H_1_2 = Convert_Monthly_q_H_1 * ptv_mech_divided_12 * pResParam.ff_h_H * Convert_Daily_ratio;
                            }
                            if (pIsCooled)
                            {
                                Convert_Monthly_q_C_1_2 = Convert_Monthly_q_C_1 * ptv_mech_divided_12 * pResParam.ff_h_C * Convert_Daily_ratio;
                            }

                            ACChar = pACDefConfUpper.MonthlyCharacteristics[iMonth];
                            if (theta_ND_tat < 18)
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_2 = ACChar.sq_H_18C_12h + (ACChar.sg_H_u * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_2 = ACChar.sq_C_18C_12h - (ACChar.sg_C_u * (theta_ND_tat - 18.0f));
                                }
                            }
                            else
                            {
                                if (pIsHeated)
                                {
                                    Convert_Monthly_q_H_2 = ACChar.sq_H_18C_12h + (ACChar.sg_H_o * (theta_ND_tat - 18.0f));
                                }
                                if (pIsCooled)
                                {
                                    Convert_Monthly_q_C_2 = ACChar.sq_C_18C_12h - (ACChar.sg_C_o * (theta_ND_tat - 18.0f));
                                }

                            }
                            if (pIsHumidifiedBySteam)
                            {
                                Convert_Monthly_q_St_2 = ACChar.sq_St_18C_12h;
                                Convert_Monthly_q_St_2_2 = Convert_Monthly_q_St_2 * ptv_mech_divided_12 * Convert_Daily_ratio;
                            }
                            if (pIsHeated)
                            {
                                Convert_Monthly_q_H_2_2 = Convert_Monthly_q_H_2 * ptv_mech_divided_12 * pResParam.ff_h_H * Convert_Daily_ratio;
                            }
                            if (pIsCooled)
                            {
                                Convert_Monthly_q_C_2_2 = Convert_Monthly_q_C_2 * ptv_mech_divided_12 * pResParam.ff_h_C * Convert_Daily_ratio;
                            }
                            if (pIsHeated)
                            {
                                ResDetailsMonth.fq_H_m = Convert_Monthly_q_H_1_2 + (Convert_Monthly_q_H_2_2 - Convert_Monthly_q_H_1_2) * pInterpol;
                            }
                            if (pIsCooled)
                            {
                                ResDetailsMonth.fq_C_m = Convert_Monthly_q_C_1_2 + (Convert_Monthly_q_C_2_2 - Convert_Monthly_q_C_1_2) * pInterpol;
                            }
                            if (pIsHumidifiedBySteam)
                            {
                                ResDetailsMonth.fq_St_m = Convert_Monthly_q_St_1_2 + (Convert_Monthly_q_St_2_2 - Convert_Monthly_q_St_1_2) * pInterpol;
                            }

                        }

                        // Demand = specific value · flow · 0.001. The operating pass assigns the
                        // month in pResParam and zeroes inactive services' details; the other pass
                        // adds and leaves inactive services untouched.
                        if (pIsOperatingTimes)
                        {
                            if (pIsHeated)
                            {
                                ResDetailsMonth.fQ_V_h_b = ResDetailsMonth.fq_H_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_h_b[iMonth] = ResDetailsMonth.fQ_V_h_b;
                                // Pass total, used by the correction step to split operating time
                                // across months.
                                Q_V_h_b_ += ResDetailsMonth.fQ_V_h_b;
                            }
                            else
                            {
                                ResDetailsMonth.fQ_V_h_b = 0f;
                            }
                            if (pIsCooled)
                            {
                                ResDetailsMonth.fQ_V_c_b = ResDetailsMonth.fq_C_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_c_b[iMonth] = ResDetailsMonth.fQ_V_c_b;
                                Q_V_c_b_ += ResDetailsMonth.fQ_V_c_b;
                            }
                            else
                            {
                                ResDetailsMonth.fQ_V_c_b = 0f;
                            }
                            if (pIsHumidifiedBySteam)
                            {
                                ResDetailsMonth.fQ_V_St_b = ResDetailsMonth.fq_St_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_St_b[iMonth] = ResDetailsMonth.fQ_V_St_b;
                                Q_V_St_b_ += ResDetailsMonth.fQ_V_St_b;
                            }
                            else
                            {
                                ResDetailsMonth.fQ_V_St_b = 0f;
                            }
                        }
                        else
                        {
                            if (pIsHeated)
                            {
                                ResDetailsMonth.fQ_V_h_b = ResDetailsMonth.fq_H_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_h_b[iMonth] += ResDetailsMonth.fQ_V_h_b;

                                Q_V_h_b_ += ResDetailsMonth.fQ_V_h_b;
                            }
                            if (pIsCooled)
                            {
                                ResDetailsMonth.fQ_V_c_b = ResDetailsMonth.fq_C_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_c_b[iMonth] += ResDetailsMonth.fQ_V_c_b;

                                Q_V_c_b_ += ResDetailsMonth.fQ_V_c_b;
                            }
                            if (pIsHumidifiedBySteam)
                            {
                                ResDetailsMonth.fQ_V_St_b = ResDetailsMonth.fq_St_m * ResDetailsMonth.fVdot_mech_m * 0.001f;
                                pResParam.fQ_V_St_b[iMonth] += ResDetailsMonth.fQ_V_St_b;

                                Q_V_St_b_ += ResDetailsMonth.fQ_V_St_b;
                            }

                        }
                    }
                    else
                    {
                        ResDetailsMonth.fQ_V_h_b = 0.0f;
                        ResDetailsMonth.fQ_V_c_b = 0.0f;
                        ResDetailsMonth.fQ_V_St_b = 0.0f;
                        ResDetailsMonth.ft_H = 0.0f;
                        ResDetailsMonth.ft_C = 0.0f;
                        ResDetailsMonth.ft_St = 0.0f;
                        ResDetailsMonth.ft_WRG = 0.0f;
                        ResDetailsMonth.ft_VB = 0.0f;
                    }

                }

            }

            // Hours are distributed only once all twelve months are done, because each month's
            // share needs the pass total.
            CorrectionMonthlyOperatingTimes(pUnit, pResParam, LowerBoundEqualsUpperBound,
                pACDefConfLower, pACDefConfUpper, pResMonthsAll, 
                pIsOperatingTimes,
                Q_V_h_b_, Q_V_c_b_, Q_V_St_b_);


        }

        /// <summary>
        /// Turns the reference rates into monthly operating hours: each month's share of the pass
        /// demand times rate, daily hours and total days of the pass. Heat recovery follows the
        /// heating shares and evaporation the cooling shares.
        /// </summary>
        protected internal void CorrectionMonthlyOperatingTimes(P7ACSystemUnit pUnit, P3ResultsACUnit pResParam, bool LowerBoundEqualsUpperBound,
            P3ACDefaultConfiguration pACDefConfLower, P3ACDefaultConfiguration pACDefConfUpper, 
            P3ACResultDetailsUnit[] pResMonthsAll,
            bool pIsOperatingTimes,
            float fQ_V_h_b, float fQ_V_c_b, float fQ_V_St_b)
        {
            float[] MonthlyDailyRatioForCooling = new float[12];
            float Convert_DailyRatioSumCooling_Bigger_1 = 0f;
            float[] MonthlyDailyRatioForHeating = new float[12];
            float Convert_DailyRatioSumHeating_Bigger_1 = 0f;
            float[] MonthlyDailyRatioForSteamHumidification = new float[12];
            float Convert_DailyRatioSumSteamHumidification_Bigger_1 = 0f;


            float ftv_mechSum_daily;
            P0MonthlyValue DaysChanged;
            float sum;

            for (int iMonth = 0; iMonth < 12; iMonth++)
            {
                // A share stays 0 when the pass total is 0.01 or less, so that service gets no
                // hours in any month.
                if (fQ_V_h_b > 0.01f)
                {
                    MonthlyDailyRatioForHeating[iMonth] = pResMonthsAll[iMonth].fQ_V_h_b / fQ_V_h_b;
                    if (MonthlyDailyRatioForHeating[iMonth] > 1)
                    {
                        MonthlyDailyRatioForHeating[iMonth] = 1f;
                        Convert_DailyRatioSumHeating_Bigger_1 += MonthlyDailyRatioForHeating[iMonth] - 1;
                    }
                }

                if (fQ_V_c_b > 0.01f)
                {
                    MonthlyDailyRatioForCooling[iMonth] = pResMonthsAll[iMonth].fQ_V_c_b / fQ_V_c_b;
                    if (MonthlyDailyRatioForCooling[iMonth] > 1)
                    {
                        MonthlyDailyRatioForCooling[iMonth] = 1f;
                        Convert_DailyRatioSumCooling_Bigger_1 += MonthlyDailyRatioForCooling[iMonth] - 1;
                    }
                }

                if (fQ_V_St_b > 0.01f)
                {
                    MonthlyDailyRatioForSteamHumidification[iMonth] = pResMonthsAll[iMonth].fQ_V_St_b / fQ_V_St_b;
                    if (MonthlyDailyRatioForSteamHumidification[iMonth] > 1)
                    {
                        MonthlyDailyRatioForSteamHumidification[iMonth] = 1f;
                        Convert_DailyRatioSumSteamHumidification_Bigger_1 += MonthlyDailyRatioForSteamHumidification[iMonth] - 1;

                    }
                }
            }

            // Redistribution runs only when the summed excess exceeds 0.01.
            if (Convert_DailyRatioSumHeating_Bigger_1 > 0.01f)
            {
                GetCorrectionOfMonthlyValue(MonthlyDailyRatioForHeating, Convert_DailyRatioSumHeating_Bigger_1);
            }
            if (Convert_DailyRatioSumCooling_Bigger_1 > 0.01f)
            {
                GetCorrectionOfMonthlyValue(MonthlyDailyRatioForCooling, Convert_DailyRatioSumCooling_Bigger_1);
            }
            if (Convert_DailyRatioSumSteamHumidification_Bigger_1 > 0.01f)
            {
                GetCorrectionOfMonthlyValue(MonthlyDailyRatioForSteamHumidification, Convert_DailyRatioSumSteamHumidification_Bigger_1);
            }

            // Daily hours are ft_v_op_d as stored, without the 8 h minimum applied earlier; days
            // are d_nutz for the operating pass and d_we otherwise. The constant-volume branch
            // selects the same values.
            ftv_mechSum_daily = pUnit.P3ResultsForUnit.ft_v_op_d;
            DaysChanged = pUnit.P3ResultsForUnit.d_nutz;
            if (!pIsOperatingTimes)
            {
                DaysChanged = pUnit.P3ResultsForUnit.d_we;
            }

            if (pUnit.bHasConstantVolumeFlow)
            {
                ftv_mechSum_daily = pUnit.P3ResultsForUnit.ft_v_op_d;
                DaysChanged = pUnit.P3ResultsForUnit.d_nutz;
                if (!pIsOperatingTimes)
                {
                    DaysChanged =  pUnit.P3ResultsForUnit.d_we;
                }
            }

            DaysChanged.AddUp();
            sum = DaysChanged.fValue;

            for (int iMonth = 0; iMonth < 12; iMonth++)
            {
                // Example: ft_H_r 0.5, share 0.2, 10 h per day and 250 days give 0.5·0.2·10·250 =
                // 250 h.
                pResMonthsAll[iMonth].ft_H = pResParam.ft_H_r * MonthlyDailyRatioForHeating[iMonth] * ftv_mechSum_daily * sum;
                pResMonthsAll[iMonth].ft_C = pResParam.ft_C_r * MonthlyDailyRatioForCooling[iMonth] * ftv_mechSum_daily * sum;
                pResMonthsAll[iMonth].ft_VB = pResParam.ft_VB_r * MonthlyDailyRatioForCooling[iMonth] * ftv_mechSum_daily * sum;
                pResMonthsAll[iMonth].ft_St = pResParam.ft_St_r * MonthlyDailyRatioForSteamHumidification[iMonth] * ftv_mechSum_daily * sum;
                pResMonthsAll[iMonth].ft_WRG = pResParam.ft_WRG_r * MonthlyDailyRatioForHeating[iMonth] * ftv_mechSum_daily * sum;


                // Hours are assigned in the operating pass and added in the other, in step with
                // the demand sums.
                if (pIsOperatingTimes)
                {
                    pResParam.ft_H[iMonth] = pResMonthsAll[iMonth].ft_H;
                    pResParam.ft_C[iMonth] = pResMonthsAll[iMonth].ft_C;
                    pResParam.ft_VB[iMonth] = pResMonthsAll[iMonth].ft_VB;
                    pResParam.ft_St[iMonth] = pResMonthsAll[iMonth].ft_St;
                    pResParam.ft_WRG[iMonth] = pResMonthsAll[iMonth].ft_WRG;
                }
                else
                {
                    pResParam.ft_H[iMonth] += pResMonthsAll[iMonth].ft_H;
                    pResParam.ft_C[iMonth] += pResMonthsAll[iMonth].ft_C;
                    pResParam.ft_VB[iMonth] += pResMonthsAll[iMonth].ft_VB;
                    pResParam.ft_St[iMonth] += pResMonthsAll[iMonth].ft_St;
                    pResParam.ft_WRG[iMonth] += pResMonthsAll[iMonth].ft_WRG;

                }
            }
        }


        /// <summary>
        /// Clips every share above 1 to 1 and counts the clipped ones. If any were clipped, each
        /// share below 1 gains counter/(12 − counter), e.g. two clipped months add 0.2 to each of
        /// the other ten. The array is changed in place and also returned; the caller does not use
        /// the return value.
        /// </summary>
        internal float[] GetCorrectionOfMonthlyValue(float[] pDistribution, float pDistribution_Bigger1)
        {
            int i;
            float a;
            int counter;
            bool fDefinedCorrectionRequired;

            fDefinedCorrectionRequired = true;
            fDefinedCorrectionRequired = false;
            a = 0;
            counter = 0;

            pDistribution_Bigger1 = 0.0f;

            for (i = 0; i < 12; i++)
            {
                if (pDistribution[i] > 1.000000000)
                {
                    a = a + pDistribution[i] - 1;
                    pDistribution[i] = 1;

                    ++counter;

                    fDefinedCorrectionRequired = true;
                }
            }

            if (fDefinedCorrectionRequired)
            {
                for (i = 0; i < 12; i++)
                {
                    if (pDistribution[i] < 1)
                    {
                        // When all twelve shares were clipped, none is below 1, so this division
                        // is never reached with 12 − counter at zero.
                        pDistribution[i] = pDistribution[i] + counter / (12f - counter);
                    }
                }
            }

            return pDistribution;
        }

    }
}
