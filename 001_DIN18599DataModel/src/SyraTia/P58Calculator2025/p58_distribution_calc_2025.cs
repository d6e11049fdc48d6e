/*
 * Supplies the 2025 rules for distribution pumps and fans. CalculatePump dispatches on the
 * distribution's type. For heating it derives a design flow from the maximum load and circuit
 * spread, sums pressure drops into hydraulic power, pump power and an efficiency factor, then adds
 * monthly auxiliary energy. For hot water it does the same for circulation with a fixed control
 * term, and for ventilation it multiplies fan power by fan count and run times. Every branch
 * zeroes fQ_x and fQ_I_x. Heating adds to fQ_x_aux while the other two overwrite it.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using BeldeRen;
using SyraTia.P58Calculator2018;
using System;
using HeatingDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW;
using RVSystem = DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem;

namespace SyraTia.P58Calculator2025
{
    internal class p58_distribution_calc_2025 : DIN18599P58Calculator.P58CalculatorDistribution
    {
        protected internal p58_distribution_calc_2025(AdditionalInterfaces additionalInterfaces)
            : base(additionalInterfaces)
        {
        }

        /// <summary>
        /// Generator pressure drop: zero whenever there is no design flow, even with a user value.
        /// By default it is 10 for a gas condensing or low-temperature boiler with pQdot_max below
        /// 20 and 1 otherwise; without the default the user value is returned.
        /// </summary>
        protected internal override float Standard_deltap_WE(bool pStandard, float pdeltap_WE, bool pGasCondensingOrLowTempBoiler, float pQdot_max, float pVdot_A)
        {
            if (pStandard && pVdot_A > 0)
            {
                if (pGasCondensingOrLowTempBoiler)// newest norm with gas boilers less than 20 kW or more than 20 kW
                {
                    if (pQdot_max < 20)
                    {
                        return 10;
                    }
                    else { return 1; }
                }
                else
                {
                    return 1;
                }
            }
            else
            {
                if (pVdot_A <= 0)
                {
                    return 0;
                }
                else
                {
                    return pdeltap_WE;
                }
            }
        }
        /// <summary>
        /// pOperatingData and pDistribution must match enTypeOfDistribution (P5 data with heating
        /// and ventilation, P8 with hot water). For ventilation pPump must be a
        /// P6CircuitPumpComponent, because each branch casts directly. Other distribution types
        /// change nothing.
        /// </summary>
        protected internal override void CalculatePump(P58CircuitPumpComponent pPump, P58Distribution pDistribution, P58OperatingData pOperatingData)
        {
            P8OperatingData P8OperatingData = null;
            P5OperatingData lP5OperatingData = null;
            P8DHWDistribution lP8DHWDistribution;
            P5HeatDistribution lP5HeatDistribution;
            P6HeatAirDistribution lP6HeatAirDistribution;
            P6CircuitPumpComponent lP6Pump;
            switch (pDistribution.enTypeOfDistribution)
            {
                case HeatingDHW.Heating:
                    lP5OperatingData = (P5OperatingData)pOperatingData;
                    lP5HeatDistribution = (P5HeatDistribution)pDistribution;

                    // Design flow is only updated with a positive spread; otherwise fVdot_A keeps
                    // its earlier value. A load of 11.5 with a spread of 10 gives 11.5 / 11.5 =
                    // 1.0.
                    if (lP5OperatingData.fdeltatheta_HK > 0)
                    {
                        pPump.fVdot_A = lP5OperatingData.fQdot_x_max / (1.15f * lP5OperatingData.fdeltatheta_HK);
                    }

                    // The extra 25 applies only when fn lies strictly between 0 and 1.2; otherwise
                    // fdeltap_FBH is left as stored.
                    if (lP5OperatingData.fn > 0 && lP5OperatingData.fn < 1.2f)
                    {
                        pPump.fdeltap_FBH = 25;
                    }

                    pPump.fdeltap_WE = Standard_deltap_WE(pPump.bdeltap_WE_Standard, pPump.fdeltap_WE, lP5OperatingData.bGasCondensingOrLowTempBoiler, lP5OperatingData.fQdot_N, pPump.fVdot_A);
                    pPump.fdelta_p_WMZ = pPump.bdelta_p_WMZ_Standard ? 10f : pPump.fdelta_p_WMZ;
                    pPump.fdelta_p_Stranga = pPump.bdelta_p_Stranga ? 1f : pPump.fdelta_p_Stranga;
                    switch (lP5HeatDistribution.enumNetworkType)
                    {
                        case (short)P58Enums.HdNetworkType.SinglePipeNetwork:
                            // Single-pipe networks scale with the mass flow ratio (0.5 gives 0.5 *
                            // 8.6 + 0.7 = 5.0) and use length plus width as l_d; two-pipe networks
                            // use 1 and 10. Other network types keep their earlier values.
                            pPump.ff_Sch = pPump.fMassFlowRateRatio * 8.6f + 0.7f;
                            pPump.fl_d = (pPump.Geometry.fL + pPump.Geometry.fB);
                            break;
                        case (short)P58Enums.HdNetworkType.DoublePipeNetwork:
                            pPump.ff_Sch = 1;
                            pPump.fl_d = 10;
                            break;
                    }
                    pPump.fL_max = Standard_L_max(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry, pPump.fl_d);

                    // With L_max 100, default pressures of 1, 10 and 1 and no FBH term, deltap =
                    // 13 + 2 + 0 + 1 + 10 + 1 = 27. A flow of 1.0 then gives P_hydr = 0.2778 * 27
                    // * 1.0, about 7.5.
                    pPump.fdeltap = 0.13f * pPump.fL_max + 2 + pPump.fdeltap_FBH + pPump.fdeltap_WE + pPump.fdelta_p_WMZ + pPump.fdelta_p_Stranga;
                    pPump.fP_hydr = 0.2778f * pPump.fdeltap * pPump.fVdot_A;
                    pPump.ff_Abgl = 1;
                    pPump.fC1 = (float)theAdditionalInterfaces.theP58MethodParameters.Get_C_P1_P5(pPump.enumPumpControl);
                    pPump.fC2 = (float)theAdditionalInterfaces.theP58MethodParameters.Get_C_P2_P5(pPump.enumPumpControl);

                    // Only these two dimensioning types set fb; others keep the stored factor.
                    switch (pPump.Pump.enumDimensioningPump)
                    {
                        case (short)P58Enums.HdDimensioningPump.Optimized:
                            pPump.Pump.fb = 1;
                            break;
                        case (short)P58Enums.HdDimensioningPump.Oversized:
                            pPump.Pump.fb = 2;
                            break;
                    }

                    pPump.fP_Pump = Standard_P_Pump(pPump.Pump.bP_Pump_Standard, pPump.Pump.fP_Pump, pPump.fP_hydr, pPump.Pump.fb);
                    // f_e is set only with positive hydraulic power. With an EEI the reference
                    // curve is used: P_hydr 10 gives 17 + 17 * (1 - e^-3), about 33.2, so f_e is
                    // about 3.3. Without an EEI, f_e is pump power over hydraulic power.
                    if (pPump.fP_hydr > 0)
                    {
                        if (pPump.fEEI > 0)
                        {
                            pPump.fP_ref = 1.7f * pPump.fP_hydr + 17 * (1f - (float)Math.Exp((-0.3f * pPump.fP_hydr)));
                            pPump.ff_e = pPump.fP_ref / pPump.fP_hydr;
                        }
                        else
                        {
                            pPump.ff_e = pPump.fP_Pump / pPump.fP_hydr;
                        }
                    }
                    pPump.ff_P_A = Standard_f_P_A(pPump.bf_P_A_Standard, pPump.ff_P_A, lP5OperatingData.enumOperationModeNonOperatingTimes);

                    //Hilfsgrößen für Transparenzausweis (nicht normativ) ab hier 
                    for (short lu_monat = 0; lu_monat < 12; lu_monat++)
                    {
                        // The month's share of full flow is 1 for single-pipe networks. For
                        // two-pipe networks it is beta_h, raised toward a minimum flow when an
                        // overflow valve is present.
                        float my_Pump_ratio = 0;
                        if (((P5HeatDistribution)pDistribution).enumNetworkType == (short)P58Enums.HdNetworkType.SinglePipeNetwork)
                        {
                            my_Pump_ratio = 1;
                        }
                        else
                        {
                            if (pPump.bOverflowValve)//Take into consideration pumps with variable speed pump
                            {
                                // A negative fRatioVdot_Z selects the computed minimum flow: the
                                // design minimum when it is not negative, else 0.02 * fQdot_N.
                                // With beta 0.4, a minimum of 0.2 and a design flow of 1.0, the
                                // share is 0.4 + 0.6 * 0.2 = 0.52. A zero design flow falls back
                                // to beta.
                                if (pPump.fRatioVdot_Z < 0) //new calculation for the overflow valve
                                {
                                    if (pPump.fVdot_min_design >= 0)
                                    {
                                        pPump.fVdot_min = pPump.fVdot_min_design;
                                    } 
                                    else
                                    {
                                        pPump.fVdot_min = 0.02f * (pOperatingData as P5OperatingData).fQdot_N;
                                    }

                                    if (pPump.fVdot_A > 0)
                                    {
                                        my_Pump_ratio = lP5OperatingData.Monthly[lu_monat].fbeta_h + (1 - lP5OperatingData.Monthly[lu_monat].fbeta_h) * pPump.fVdot_min / pPump.fVdot_A;
                                    }
                                    else
                                    {
                                        my_Pump_ratio = lP5OperatingData.Monthly[lu_monat].fbeta_h;
                                    }
                                }
                                else
                                {
                                    my_Pump_ratio = lP5OperatingData.Monthly[lu_monat].fbeta_h + (1 - lP5OperatingData.Monthly[lu_monat].fbeta_h) * pPump.fRatioVdot_Z;
                                }
                            }
                            else
                            {
                                my_Pump_ratio = lP5OperatingData.Monthly[lu_monat].fbeta_h;
                            }
                        }
                        //mit konstantem Druck
                        pPump.fW_Z_d_hydr[lu_monat] = pPump.fP_hydr / 1000f * my_Pump_ratio * (lP5OperatingData.Monthly[lu_monat].ft_x * lP5OperatingData.Configuration.ff_d_PM) * pPump.ff_Sch;
                        // The factor is first computed from beta_h, and the block below replaces
                        // it whenever the share is positive, so only months with a zero share keep
                        // the beta_h value. Dividing EEI by 0.25 scales the factor, so EEI 0.23
                        // gives 0.92.
                        if (lP5OperatingData.Monthly[lu_monat].fbeta_h > 0)
                        {
                            if (pPump.fEEI > 0)//Standard value for Energy efficiency index introduced
                            {
                                pPump.fe_Z_d_aux[lu_monat] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1 / lP5OperatingData.Monthly[lu_monat].fbeta_h) * pPump.fEEI/0.25f;
                            }
                            else
                            {
                                pPump.fe_Z_d_aux[lu_monat] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1 / lP5OperatingData.Monthly[lu_monat].fbeta_h);
                            }
                        }
                        //mit geregeltem Druck
                        if (my_Pump_ratio > 0)
                        {
                            if (pPump.fEEI > 0)//Standard value for Energy efficiency index introduced
                            {
                                pPump.fe_Z_d_aux[lu_monat] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1 / my_Pump_ratio) * pPump.fEEI/0.25f;
                            }
                            else
                            {
                                pPump.fe_Z_d_aux[lu_monat] = pPump.ff_e * (pPump.fC1 + pPump.fC2 * 1 / my_Pump_ratio);
                            }
                        }

                        // Reduced operation applies only with fewer than 365 use days,
                        // intermittent operation and neither AC nor chiller supply. Hours outside
                        // t_h_rL are then weighted by f_P_A: t_x 10, t_h_rL 8 and f_P_A 0.5 give
                        // (1.03 * 8 + 0.5 * 2) / 10, about 0.92. Months with no run time add
                        // nothing.
                        if (lP5OperatingData.fd_nutz_a < 365 && pPump.bIntermittendOperation && !lP5OperatingData.Configuration.bACUnitSupply && !lP5OperatingData.Configuration.bChillerUnitSupply)
                        {
                            if (lP5OperatingData.Monthly[lu_monat].ft_x > 0)
                            {
                                pPump.ResultsEnergy.fQ_x_aux[lu_monat] += pPump.fW_Z_d_hydr[lu_monat] * pPump.fe_Z_d_aux[lu_monat] * (1.03f * lP5OperatingData.Monthly[lu_monat].ft_h_rL + pPump.ff_P_A * (lP5OperatingData.Monthly[lu_monat].ft_x - lP5OperatingData.Monthly[lu_monat].ft_h_rL)) / (lP5OperatingData.Monthly[lu_monat].ft_x);
                            }
                        }
                        else
                        {
                            pPump.ResultsEnergy.fQ_x_aux[lu_monat] += pPump.fW_Z_d_hydr[lu_monat] * pPump.fe_Z_d_aux[lu_monat];
                        }
                        pPump.ResultsEnergy.fQ_x[lu_monat] = 0;
                        pPump.ResultsEnergy.fQ_I_x[lu_monat] = 0;
                    }
                    break;
                case HeatingDHW.DHW:
                    P8OperatingData = (P8OperatingData)pOperatingData;
                    lP8DHWDistribution = (P8DHWDistribution)pDistribution;

                    // Circulation flow is fQdot_w_d / 1000 over 1.15 times the circulation spread,
                    // set only when the spread is positive: 2300 with a spread of 2 gives 1.0.
                    if (lP8DHWDistribution.fdeltatheta_z > 0)
                    {
                        pPump.fVdot_A = lP8DHWDistribution.fQdot_w_d / 1000 / (1.15f * lP8DHWDistribution.fdeltatheta_z);
                    }

                    pPump.fdeltap_App = Standard_deltap_App(pPump.bdeltap_App_Standard, pPump.fdeltap_App, lP8DHWDistribution.enumDHWSystemType);
                    pPump.fdeltap_RVTH = 12;

                    pPump.fL_max = Standard_L_max_DHW(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry);
                    // Circulation pressure is 0.1 times L_max plus a fixed 12 for RVTH plus the
                    // appliance term.
                    pPump.fdeltap = 0.1f * pPump.fL_max + pPump.fdeltap_RVTH + pPump.fdeltap_App;
                    pPump.fP_hydr = 0.2778f * pPump.fdeltap * pPump.fVdot_A;

                    pPump.fC1 = (float)theAdditionalInterfaces.theP58MethodParameters.Get_C_P1_P8(pPump.enumPumpControl);
                    pPump.fC2 = (float)theAdditionalInterfaces.theP58MethodParameters.Get_C_P2_P8(pPump.enumPumpControl);

                    switch (pPump.Pump.enumDimensioningPump)
                    {
                        case (short)P58Enums.HdDimensioningPump.Optimized:
                            pPump.Pump.fb = 1;
                            break;
                        case (short)P58Enums.HdDimensioningPump.Oversized:
                            pPump.Pump.fb = 2;
                            break;
                    }

                    pPump.fP_Pump = Standard_P_Pump(pPump.Pump.bP_Pump_Standard, pPump.Pump.fP_Pump, pPump.fP_hydr, pPump.Pump.fb);
                    if (pPump.fP_hydr > 0)
                    {
                        // Unlike heating there is no EEI path here, and f_e is only set with
                        // positive hydraulic power.
                        pPump.ff_e = pPump.fP_Pump / pPump.fP_hydr;
                    }
                    //Hilfsgrößen für Transparenzausweis (nicht normativ) ab hier 
                    for (short lu_monat = 0; lu_monat < 12; lu_monat++)
                    {
                        pPump.fW_Z_d_hydr[lu_monat] = pPump.fP_hydr / 1000 * P8OperatingData.Monthly[lu_monat].fd_nutz * lP8DHWDistribution.fz;
                        // No part-load share applies: the factor is f_e * (C1 + C2) in every
                        // month, and the demand scales with use days and fz.
                        pPump.fe_Z_d_aux[lu_monat] = pPump.ff_e * (pPump.fC1 + pPump.fC2);
                        pPump.ResultsEnergy.fQ_x_aux[lu_monat] = pPump.fW_Z_d_hydr[lu_monat] * pPump.fe_Z_d_aux[lu_monat];
                        pPump.ResultsEnergy.fQ_x[lu_monat] = 0;
                        pPump.ResultsEnergy.fQ_I_x[lu_monat] = 0;
                    }
                    break;
                case HeatingDHW.RV:
                    P5OperatingData lP5OperatingDatahaut;
                    lP5OperatingDatahaut = (P5OperatingData)pOperatingData;
                    lP6HeatAirDistribution = (P6HeatAirDistribution)pDistribution;

                    lP6Pump = (P6CircuitPumpComponent)pPump;

                    // Fan power is looked up with the decentral flag fixed to true.
                    lP6Pump.fP_Vent = Standard_p_el_Vent(lP6Pump.bP_Vent_Standard, lP6Pump.fP_Vent, lP5OperatingDatahaut.enRVSystem, true, lP5OperatingDatahaut.RVConfiguration.bHeatPumpSinkAir, lP5OperatingDatahaut.bHeatRecovery, lP6Pump.enumFanType, lP5OperatingDatahaut.RVConfiguration.sSystemAge);
                    for (short lmonat = 0; lmonat < 12; lmonat++)
                    {
                        if (lP6Pump.bCalculateAuxiliaryEnergyFans) //to know if the fan is included in the calculation
                        {
                            float lP_Vent_monat = lP6Pump.fP_Vent;
                            if (lP6Pump.bP_Vent_Standard)
                            {
                                // A standard fan value is scaled each month by fV and the mean
                                // mechanical air change rate; a user value is used as given.
                                lP_Vent_monat = lP6Pump.fP_Vent * lP5OperatingDatahaut.fV * lP5OperatingDatahaut.Monthly[lmonat].fn_mech_mean;
                            }
                            // Fan energy is power times fan count times monthly and daily run
                            // times, divided by 1000; fans left out of the calculation get zero.
                            pPump.ResultsEnergy.fQ_x_aux[lmonat] = lP_Vent_monat * lP6Pump.sNumFans * lP5OperatingDatahaut.Monthly[lmonat].ft_rv_mech_mth * lP5OperatingDatahaut.ft_rv_mech_day / 1000;
                        }
                        else { pPump.ResultsEnergy.fQ_x_aux[lmonat] = 0; }
                        pPump.ResultsEnergy.fQ_x[lmonat] = 0;
                        pPump.ResultsEnergy.fQ_I_x[lmonat] = 0;
                    }
                    break;
            }
        }
        /// <summary>
        /// Standard fan power comes from the 2025 ventilation parameters, looked up by system,
        /// decentral flag, heat pump, heat recovery, fan type and age; otherwise the user value is
        /// returned.
        /// </summary>
        protected internal override float Standard_p_el_Vent(bool pStandard, float pP_el_Vent, RVSystem pSystemType, bool pDecentral, bool pHeatPump, bool pHeatRecovery, short pFanType, short pSystemAge)
        {
            if (pStandard)
            {
                return theAdditionalInterfaces.theP6MethodParameters.Get_p_el_Vent_rv_2025(pSystemType, pDecentral, pHeatPump, pHeatRecovery, pFanType, pSystemAge);
            }
            else
            {
                return pP_el_Vent;
            }
        }
    }
}
