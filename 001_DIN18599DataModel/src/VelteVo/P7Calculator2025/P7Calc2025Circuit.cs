/*
 * Computes monthly cooling-circuit results under the 2025 rules: distribution losses per circuit
 * type, pump auxiliary energy, and standard efficiencies for air emitters. Pump energy comes
 * either from a detailed hydraulic method or a simplified load-based one. Each method reads the
 * operating data pOP, whose monthly values and design loads must already be filled, and writes
 * into the distribution or pump object over twelve month slots indexed 0 to 11. The detailed pump
 * path chains its steps: design load, pressure, volume flow, hydraulic power, pump power, then
 * per-month run time, load ratio and energy, so each step reads fields set by the earlier ones.
 */
using System;

using SyraTia.P7Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599EventHandling;

namespace VelteVo.P7Calculator2025
{
    class P7Calc2025Circuit : P7CalculatorCircuits2018
    {
        public P7Calc2025Circuit(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Writes twelve monthly losses into the cold results, and for air circuits also into the
        /// heat results. Circuit types not listed leave the results untouched. The cast in each
        /// branch relies on the object's concrete type matching its enCircuitType.
        /// </summary>
        protected internal override void CalculateDistribution(P7Distribution pDistribution, P7OperatingData pOP)
        {
            switch (pDistribution.enCircuitType)
            {
                case P0Enums.CircuitType.ColdWaterForAC:
                    {
                        P7ColdWaterForACDistribution lColdWaterForACDist = (P7ColdWaterForACDistribution)pDistribution;
                        
                        // The loss is the non-useful share of the AC cold demand, e.g. efficiency
                        // 0.9 with 800 plus 200 demand in a month gives 100.
                        lColdWaterForACDist.feta_c_ac_d = theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_ac_d(pOP.Configuration.enumCoolingSystem, 
                                                                                                                lColdWaterForACDist.enumPipePlacement, pOP.ftheta_VL);                            
                        for (short lMonth = 0; lMonth < 12; lMonth++)
                        {
                            pDistribution.ResultsEnergyCold.fQ_x[lMonth] = (1 - lColdWaterForACDist.feta_c_ac_d) * (pOP.Monthly[lMonth].fQ_c_ac_b + pOP.Monthly[lMonth].fQ_c_ac_ce);
                        }
                        break;
                    }
                case P0Enums.CircuitType.ColdWater:
                    {
                        P7ColdWaterDistribution lColdWaterDist = (P7ColdWaterDistribution)pDistribution;

                        // A distribution inside the machine counts as loss-free: efficiency 1
                        // makes every monthly loss zero.
                        if (lColdWaterDist.bDistributionInMashine)
                        {
                            lColdWaterDist.feta_c_d = 1f;
                        }
                        else
                        {
                            lColdWaterDist.feta_c_d = theAdditionalInterfaces.theP7MethodParameters.Get_eta_c_d(pOP.Configuration.enumCoolingSystem, pOP.ftheta_VL);
                        }
                        for (short lMonth = 0; lMonth < 12; lMonth++)
                        {
                            pDistribution.ResultsEnergyCold.fQ_x[lMonth] = (1 - lColdWaterDist.feta_c_d) * pOP.Monthly[lMonth].fQ_c_b;
                            // Unlike the AC branch, this branch also records the whole loss in
                            // fQ_I_x.
                            pDistribution.ResultsEnergyCold.fQ_I_x[lMonth] = pDistribution.ResultsEnergyCold.fQ_x[lMonth];
                        }
                        break;
                    }
                case P0Enums.CircuitType.CoolingRV:
                    {
                        DIN18599DataModel.P6ResidentialVentilation.P6CoolingDistribution lDist = (DIN18599DataModel.P6ResidentialVentilation.P6CoolingDistribution)pDistribution;

                        // A negative design efficiency marks it as not given, so the table value
                        // for the system type and flow temperature is used instead.
                        if (lDist.feta_rc_d_design < -0.0001f)
                            lDist.feta_rc_d = theAdditionalInterfaces.theP6MethodParameters.Get_eta_rc_d(pOP.Configuration.enumSystemType, pOP.ftheta_VL);
                        else
                            lDist.feta_rc_d = lDist.feta_rc_d_design;
                        for (short lMonth = 0; lMonth < 12; lMonth++)
                        {
                            // The loss is further scaled by the part and limit factors of the
                            // operating data, and none of it is recorded in fQ_I_x.
                            pDistribution.ResultsEnergyCold.fQ_x[lMonth] = (1 - lDist.feta_rc_d) * pOP.Monthly[lMonth].fQ_c_b * pOP.ff_c_part * pOP.ff_c_limit;
                            pDistribution.ResultsEnergyCold.fQ_I_x[lMonth] = 0f;
                            // Auxiliary energy is fan plus pump power times the limit hours
                            // divided by 1000, e.g. 200 and 50 over 300 hours give 75.
                            pDistribution.ResultsEnergyCold.fQ_x_aux[lMonth] = 0.001f * (lDist.fP_fan + lDist.fP_pu) * pOP.Monthly[lMonth].ft_rc_limit;
                        }
                        // Only this branch calls AddUp within this method.
                        pDistribution.ResultsEnergyCold.AddUp();
                        break;
                    }
                case P0Enums.CircuitType.Air:
                    {
                        P7AirDistribution lAirDist = (P7AirDistribution)pDistribution;

                        // Heat and cold losses both scale fA_K_A by an insulation factor and by
                        // the heating or cooling operating hours, divided by 1000. For example,
                        // factor 0.5, area 40 and 300 hours give 6.
                        lAirDist.ff_vh_d = GetInsulationFactorHeat(lAirDist);
                        lAirDist.ff_vc_d = GetInsulationFactorCold(lAirDist);
                        for (short lMonth = 0; lMonth < 12; lMonth++)
                        {
                            pDistribution.ResultsEnergyHeat.fQ_x[lMonth] = lAirDist.ff_vh_d * lAirDist.fA_K_A * pOP.Monthly[lMonth].ft_h_ac_op / 1000f;
                            pDistribution.ResultsEnergyHeat.fQ_I_x[lMonth] = pDistribution.ResultsEnergyHeat.fQ_x[lMonth];
                            pDistribution.ResultsEnergyCold.fQ_x[lMonth] = lAirDist.ff_vc_d * lAirDist.fA_K_A * pOP.Monthly[lMonth].ft_c_ac_op / 1000f;
                        }
                        break;
                    }
                default:
                    {
                        break;
                    }
            }
        }

        /// <summary>
        /// Fills the pump's design data and its twelve monthly auxiliary energies fQ_Z_d_aux. The
        /// detailed mode uses the hydraulic method; every other calculation mode uses the
        /// simplified one.
        /// </summary>
        protected internal override void CalculatePump(P7CircuitPumpComponent pPump, P7OperatingData pOP, DIN18599Building pBuilding)
        {
            if (pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.DetailedCalculation)
            {
                P7CircuitPump lCirc = pPump.Pump;

                // get days per month...
                int[] lDaysPerMonth = Utilities.GetDaysPerMonth();

                // This extra differential pressure is added to the pressure sum below: 55 for cold
                // water, 35 for AC cold water, 15 for the generation primary circuit, and 0 for
                // recooling and all other types.
                pPump.fr_AdditionalDifferencialPressure = 0;

                switch (pPump.enCircuitType)
                {
                    case P0Enums.CircuitType.ColdWater:
                        pPump.fr_AdditionalDifferencialPressure = 55;
                        break;
                    case P0Enums.CircuitType.ColdWaterForAC:
                        pPump.fr_AdditionalDifferencialPressure = 35;
                        break;
                    case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                        pPump.fr_AdditionalDifferencialPressure = 15;
                        break;
                    case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                        pPump.fr_AdditionalDifferencialPressure = 0;
                        break;
                    default:
                        break;
                }
                // Design load fQdot_Z is the maximum cold load for most water circuits and the
                // recooling load for recooling circuits. For CoolingRV and the heating types it
                // keeps whatever value it already had.
                switch (pPump.enCircuitType)
                {
                    case P0Enums.CircuitType.ColdWater:
                    case P0Enums.CircuitType.ColdWaterForAC:
                        pPump.fQdot_Z = pOP.fQdot_c_x_max;
                        // For a cold-water circuit with direct evaporation the method returns
                        // here, leaving pressures, powers and monthly values as they were.
                        if (pPump.enCircuitType == P0Enums.CircuitType.ColdWater && pOP.Configuration.enumCoolingSystem == (short)P7Enums.CoolingSystem.DirectEvaporation)
                        {
                            return;
                        }
                        break;
                    case P0Enums.CircuitType.CoolingRV:
                        break;
                    case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                        {
                            pPump.fQdot_Z = pOP.fQdot_c_x_max;
                        }
                        break;
                    case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                        pPump.fQdot_Z = pOP.fQdot_R_outg;
                        break;
                    case P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
                        pPump.fQdot_Z = pOP.fQdot_c_x_max;
                        break;
                    case P0Enums.CircuitType.HeatAirRV:
                        break;
                    case P0Enums.CircuitType.HeatWaterForRV:
                        break;
                    default:
                        break;
                }

                // This spread drives the flow rate: return minus flow temperature, e.g. 12 minus 6
                // gives 6.
                pPump.fdeltatheta_Z_cl = pOP.ftheta_RL - pOP.ftheta_VL;

                // Hilfsenergiebedarf für Verteilung (chapter 7.3.1.2.2.1)
                #region chapter 7.3.1.2.2.1
                lCirc.fR = Standard_R(lCirc.bR_Standard, lCirc.fR);
                // Each Standard_ call returns either a default or the entered value, depending on
                // its flag. fdeltap_RV is computed after fdeltap_WUeV because it takes that value
                // as input.
                lCirc.fz = Standard_z(lCirc.bz_Standard, lCirc.fz);
                lCirc.fdeltap_WUeE = Standard_deltap_WUeE(lCirc.bdeltap_WUeE_Standard, lCirc.fdeltap_WUeE, lCirc.enumWUeE);
                lCirc.fdeltap_KT = Standard_deltap_KT(lCirc.bdeltap_KT_Standard, lCirc.fdeltap_KT, lCirc.enumKT);
                lCirc.fdeltap_WUe = Standard_deltap_WUe(lCirc.bdeltap_WUe_Standard, lCirc.fdeltap_WUe, lCirc.enumWUe);
                lCirc.fdeltap_UeG = Standard_deltap_UeG(lCirc.bdeltap_UeG_Standard, lCirc.fdeltap_UeG, lCirc.enumUeG);
                lCirc.fdeltap_RSV = Standard_deltap_RSV(lCirc.bdeltap_RSV_Standard, lCirc.fdeltap_RSV, lCirc.enumRSV);
                // new 2025 
                lCirc.fdeltap_WUeV = Standard_deltap_WUeV(lCirc.bdeltap_WUeV_Standard, lCirc.fdeltap_WUeV, lCirc.enumWUeV);
                lCirc.fdeltap_RV = Standard_deltap_RV(lCirc.bdeltap_RV_Standard, lCirc.fdeltap_RV, lCirc.enumRV, lCirc.fdeltap_WUeV);

                pPump.fL_max = Standard_L_max(pPump.bL_max_Standard, pPump.fL_max, pPump.Geometry, pPump.fL, pPump.enCircuitType);

                // Pressure head is specific loss times maximum length times one plus the fittings
                // share, plus all component drops and the extra pressure. For example, R 0.2,
                // length 100 and z 0.3 give 26 before the fixed terms.
                pPump.fdeltap_Z = lCirc.fR * pPump.fL_max * (1f + lCirc.fz) + lCirc.fdeltap_WUeE + lCirc.fdeltap_RV +
                    lCirc.fdeltap_WUeV + lCirc.fdeltap_KT + lCirc.fdeltap_WUe + lCirc.fdeltap_UeG + lCirc.fdeltap_RSV + pPump.fr_AdditionalDifferencialPressure;

                // Volume flow is only updated when spread, heat capacity and density give a
                // positive product. Otherwise the previous fVdot_Z stays and feeds the hydraulic
                // power.
                if ((pPump.fdeltatheta_Z_cl * lCirc.fc_cl * lCirc.frho_cl) > 0)
                    pPump.fVdot_Z = 3600 * pPump.fQdot_Z / (pPump.fdeltatheta_Z_cl * lCirc.fc_cl * lCirc.frho_cl);
                // Hydraulic power is 1000 times pressure times flow, divided by 3600.
                pPump.fP_d_hydr = 1000 * pPump.fdeltap_Z * pPump.fVdot_Z / 3600f;


                // Without hydraulic balancing, the monthly hydraulic energy below is raised by a
                // quarter through this factor.
                if (pPump.bHydraulicBalance)
                    pPump.ff_Abgl = 1;
                else
                    pPump.ff_Abgl = 1.25f;

                pPump.fC_P1 = theAdditionalInterfaces.theP7MethodParameters.Get_C_P1(pPump.bPumpControled);
                pPump.fC_P2 = theAdditionalInterfaces.theP7MethodParameters.Get_C_P2(pPump.bPumpControled);

                // The adaptation factor is 1 when pump power is entered rather than defaulted,
                // 1.05 for controlled pumps with electronic adaptation, and 1.2 otherwise. fb is
                // 1.2 for existing buildings and 1 otherwise.
                if (lCirc.bP_Pump_Standard == false)
                    pPump.ff_Adap = 1f;
                else if (pPump.bPumpControled && pPump.bElectronicAdaption)
                    pPump.ff_Adap = 1.05f;
                else
                    pPump.ff_Adap = 1.2f;

                if (pPump.bExistingBuilding)
                {
                    pPump.fb = 1.2f;
                }
                else
                {
                    pPump.fb = 1;
                }

                // dedicated modification due to Term_01-23 in DIN V 18599-7/A1 March 2024
                if (lCirc.fP_d_spez_design >= 0)
                    pPump.fP_Pump = pPump.fQdot_Z * lCirc.fP_d_spez_design;
                else
                    pPump.fP_Pump = Standard_P_Pump(lCirc.bP_Pump_Standard, lCirc.fP_Pump, pPump.fP_d_hydr, pPump.ff_Adap, pPump.fb, lCirc.fny_cl);

                // fP_Pump comes from the specific design value times the design load when that
                // value is not negative, else from Standard_P_Pump. The factor f_e is pump power
                // over hydraulic power, and it is left unchanged when hydraulic power is zero or
                // less.
                if (pPump.fP_d_hydr > 0)
                    pPump.ff_e = pPump.fP_Pump / pPump.fP_d_hydr;

                short lMonth = 0;
                // Each month sets run hours, load ratio, hydraulic energy, expenditure factor and
                // auxiliary energy, in that order, since each step uses the previous one.
                while (lMonth < 12)
                {
                    // set operation time
                    switch (pPump.enumOperationModePumps)
                    {
                        // Mode 0 takes run hours from the operating time that matches the circuit.
                        // Types not listed keep the month's previous ft_d.
                        case 0: // charge dependent (as DIN18599P7Calculator)
                            switch (pPump.enCircuitType)
                            {
                                case P0Enums.CircuitType.ColdWater:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_c_op;
                                    break;
                                case P0Enums.CircuitType.ColdWaterForAC:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_c_ac_op;
                                    break;
                                case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                                case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_C_op;
                                    break;
                                case P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_RLT_Betrieb;
                                    break;

                            }
                            break;
                        case 1: // charge dependent, only during utilisation
                            // Mode 1 starts from the AC operating time, which stays for types not
                            // listed. Cold water and the generation circuits then replace it with
                            // their own times.
                            pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_RLT_Betrieb;
                            switch (pPump.enCircuitType)
                            {
                                case P0Enums.CircuitType.ColdWater:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_c_op;
                                    break;
                                case P0Enums.CircuitType.ColdWaterForAC:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_RLT_Betrieb;
                                    break;
                                case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                                case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_C_op;
                                    break;
                                case P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
                                    pPump.ft_d[lMonth] = pOP.Monthly[lMonth].ft_RLT_Betrieb;
                                    break;
                            }
                            break;
                        case 2: // constant operation while the circuit runs
                            // Mode 2 counts every hour of the month, e.g. 31 days give 744. The
                            // value drops to 0 in months where the circuit's own operating time is
                            // 0.001 or less, and other types keep the full hours.
                            pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                            switch (pPump.enCircuitType)
                            {
                                case P0Enums.CircuitType.ColdWater:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    if (pOP.Monthly[lMonth].ft_c_op <= 0.001f)
                                        pPump.ft_d[lMonth] = 0;
                                    break;
                                case P0Enums.CircuitType.ColdWaterForAC:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    if (pOP.Monthly[lMonth].ft_RLT_Betrieb <= 0.001f)
                                        pPump.ft_d[lMonth] = 0;
                                    break;
                                case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    if (pOP.Monthly[lMonth].ft_C_op <= 0.001f)
                                        pPump.ft_d[lMonth] = 0;
                                    break;
                                case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    if (pOP.Monthly[lMonth].ft_C_op <= 0.001f)
                                        pPump.ft_d[lMonth] = 0;
                                    break;
                                case P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    if (pOP.Monthly[lMonth].ft_RLT_Betrieb <= 0.001f)
                                        pPump.ft_d[lMonth] = 0;
                                    break;
                                default:
                                    pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                                    break;
                            }
                            break;
                        case 3: // continuous operation
                            pPump.ft_d[lMonth] = lDaysPerMonth[lMonth] * 24;
                            break;
                        // An unknown mode means no run time, and so no hydraulic or auxiliary
                        // energy that month.
                        default:
                            pPump.ft_d[lMonth] = 0;
                            break;
                    }

                    // The load ratio is delivered cold over design load times run hours, e.g. 2000
                    // over 50 times 200 gives 0.2. When that product is zero, the month keeps its
                    // previous ratio.
                    if (pPump.fQdot_Z * pPump.ft_d[lMonth] > 0)
                        pPump.fbeta_d[lMonth] = pOP.Monthly[lMonth].fQ_x_outg / (pPump.fQdot_Z * (float)pPump.ft_d[lMonth]);      //ok

                    //in the case of ACSystemHeatRecoveryWaterMoistener the utilisation rate is set to 1!
                    if (pPump.enCircuitType == P0Enums.CircuitType.ACSystemHeatRecoveryWaterMoistener)
                    {
                        pPump.fbeta_d[lMonth] = 1;
                    }

                    // With a positive flow, an overflow valve lifts the ratio toward 1 by the flow
                    // share, e.g. 0.2 with share 0.5 gives 0.6. Otherwise hydraulic decoupling
                    // forces the ratio to 1.
                    if (pPump.bOverflowValve && pPump.fVdot_Z > 0)
                        pPump.fbeta_d[lMonth] = pPump.fbeta_d[lMonth] + (1 - pPump.fbeta_d[lMonth]) * pPump.fRatioVdot_Z;
                    else if (pPump.bHydraulicDecoupling)
                        pPump.fbeta_d[lMonth] = 1;

                    // For example, power 500, 200 hours, ratio 0.6 and balancing factor 1 give 60.
                    pPump.fW_d_hydr[lMonth] = pPump.fP_d_hydr / 1000 * pPump.ft_d[lMonth] * pPump.fbeta_d[lMonth] * pPump.ff_Abgl;

                    // f_e times (C_P1 plus C_P2 divided by the ratio) grows as the ratio falls. A
                    // zero ratio keeps the month's previous value.
                    if (pPump.fbeta_d[lMonth] > 0)
                        pPump.fe_d[lMonth] = pPump.ff_e * (pPump.fC_P1 + pPump.fC_P2 * (float)Math.Pow(pPump.fbeta_d[lMonth], -1));

                    pPump.fQ_Z_d_aux[lMonth] = pPump.fW_d_hydr[lMonth] * pPump.fe_d[lMonth];


                    lMonth += 1;
                }
                #endregion
            }
            else
            {
                //perform calculation according to chapter 7.3.1.2.2.2
                short lType = -1;
                // In the simplified method, each supported circuit gets its design load and a type
                // code for the f_z table. Any other type leaves the code at -1.
                switch (pPump.enCircuitType)
                {
                    case P0Enums.CircuitType.ColdWater:
                        pPump.fQdot_Z = pOP.fQdot_c_x_max;
                        if (pPump.enCircuitType == P0Enums.CircuitType.ColdWater && pOP.Configuration.enumCoolingSystem == (short)P7Enums.CoolingSystem.DirectEvaporation)
                        {
                            return;
                        }
                        else
                        {
                            lType = 3;
                        }
                        break;
                    case P0Enums.CircuitType.ColdWaterForAC:
                        {
                            pPump.fQdot_Z = pOP.fQdot_c_x_max;
                            lType = 2;
                        }
                        break;
                    case P0Enums.CircuitType.ColdGenerationPrimaryCircuit:
                        {
                            pPump.fQdot_Z = pOP.fQdot_c_x_max;
                            lType = 0;
                        }
                        break;
                    case P0Enums.CircuitType.ColdGenerationRecoolingCircuit:
                        {
                            pPump.fQdot_Z = pOP.fQdot_R_outg;
                            lType = 4;
                        }
                        break;             
                }
                // An unsupported type raises an error event when events are attached, but the
                // calculation still goes on with type code -1.
                if (lType == -1 && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pPump.strObjectID, pPump.strName, (short)35, "P7_Calculator_Error_0001", "Vereinfachtes Verfahren ist für diesen Verteiltyp nicht definiert (" + pPump.enCircuitType.ToString() + "). Bitte normale Berechnung verwenden.", true);
                }

                //select parameters ff_Nutz and ff_z
                if(pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.SimplifiedCalculationCase1)
                {
                    // Case 1 fixes the usage factor at 5100 and case 2 at 2200; other modes take
                    // it from the operating data.
                    pPump.ff_Nutz = 5100;
                }
                else if (pPump.enumCalculationModePump == (short)P7Enums.CalculationModePump.SimplifiedCalculationCase2)
                {
                    pPump.ff_Nutz = 2200;
                }
                else
                {
                    pPump.ff_Nutz = pOP.ff_Nutz;
                }
                pPump.ff_z = theAdditionalInterfaces.theP7MethodParameters.Get_fZ_SimplifiedCalculationDistribution(pPump.enumCalculationModePump, lType);

                // This is the annual reference auxiliary energy, e.g. 5100 times 0.001 times 50
                // gives 255.
                float lAuxEnergyRef = pPump.ff_Nutz * pPump.ff_z * pPump.fQdot_Z;

                //distribute to months (Jan-Dec(12) = index 0-11)
                for (short lMonth = 0; lMonth < 12; lMonth++)
                {
                    // The reference is split by each month's share of the combined cold demand,
                    // e.g. 300 of 1200 gives a quarter. With no annual demand, every month gets 0.
                    if (pOP.fQ_c_b + pOP.fQ_c_ac_b > 0)
                    {
                        float fHelp= (pOP.Monthly[lMonth].fQ_c_b + pOP.Monthly[lMonth].fQ_c_ac_b) / (pOP.fQ_c_b + pOP.fQ_c_ac_b);
                        pPump.fQ_Z_d_aux[lMonth] = fHelp * lAuxEnergyRef;            
                    }
                    else
                        pPump.fQ_Z_d_aux[lMonth] = 0f;
                }

            }
        }

        /// <summary>
        /// With the standard flag set, the heating emitter efficiency is 0.95; otherwise the
        /// entered value is returned unchanged.
        /// </summary>
        protected internal override float Standard_eta_vh_ce(bool pStandard, float peta_vh_ce)
        {
            if (pStandard == true)
                return 0.95f;
            else
                return peta_vh_ce;
        }

        /// <summary>
        /// The same rule applies to the cooling emitter efficiency: 0.95 with the flag, else the
        /// entered value.
        /// </summary>
        protected internal override float Standard_eta_vc_ce(bool pStandard, float peta_vc_ce)
        {
            if (pStandard == true)
            {
                return 0.95f;
            }
            else
            {
                return peta_vc_ce;
            }
        }
    }
}
