/*
 * Computes monthly generator results for a DIN 18599 style building model: the auxiliary energy of
 * a residential ventilation unit, the losses, usable heat and auxiliary energy of boilers in
 * heating and DHW operation, and the losses of district heating stations. Each boiler method first
 * calls Parameter_BoilerHeatingDHW. That call fills the component's efficiencies, standby loss,
 * auxiliary powers, part-load ratio and boiler-kind flags from the generator definition, and the
 * twelve-month loops then read them. Intermediate arrays stay on the component objects, so a later
 * step depends on the earlier steps having written them. The combined boiler path runs the DHW
 * calculation, moves its results onto the linked DHW generator and the unit totals, and then
 * resets the boiler's results. The gas flow heater and sorption gas heat pump entry points compute
 * nothing; they only raise an error when an event sink is present.
 */
#region Using Directives

using System;

using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599P58Calculator;
using DIN18599DataModel.DIN18599Enumerations;
using static DIN18599DataModel.DIN18599Enumerations.P58Enums;


#endregion

namespace DIN18599P58Calculator
{
    internal partial class P58CalculatorGeneration
    {
        /// <summary>
        /// Entry point for a gas flow DHW heater; no result arrays are written on any path.
        /// </summary>
        protected internal virtual void Calculate_GasFlowHeater(P8DHWGeneratorGasFlowHeaterComponent pGenerator, P8OperatingData pOP, P8DHWGenerationUnit pUnit, DIN18599Building pBuilding)
        {
            // With an event sink the error is reported against the building and generator IDs and
            // the method returns; without a sink the method simply ends, so callers get no values
            // either way.
            if (this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pGenerator.strObjectID, pGenerator.strName, (short)EventManager.MessageTypes.ActionMayContainError, "P58_Calculator_Error_0040", "DHWGenerationType: P8DHWGeneratorGasFlowHeater", true);
                return;
            }
        }

        /// <summary>
        /// Entry point for a sorption gas heat pump in DHW mode; no results are calculated here.
        /// </summary>
        protected internal virtual void Calculate_SorptionGasHeatPump_DHW(P58HeatGeneratorSorptionHeatPumpComponent pGenerator, P8OperatingData lopP8, DIN18599Building pBuilding, P5OperatingData lopP5)
        {
            if (this.theAdditionalInterfaces.theEvents != null)
            {
                // Reports an unfulfilled precondition for this generator ID; the method returns
                // with or without a sink.
                this.theAdditionalInterfaces.theEvents.TriggerError((short)EventManager.MessageTypes.PreconditionIsNotFulfilled, "P58_DataModel_Error_0015", pGenerator.strObjectID, true);
                return;
            }
        }

        #region 'RV-system'

        /// <summary>
        /// Fills three monthly auxiliary-energy arrays on the RV unit: fans, control, and
        /// electrical frost-protection preheating. Each array is computed only when its switch is
        /// set, and is zeroed otherwise so that earlier values cannot leak into totals.
        /// </summary>
        protected internal virtual void CalculateRVSystem(P6RVSystemUnit pUnit, DIN18599Building pBuilding)
        {
            // Starts false, and becomes true only if at least one heat-air circuit tied to this
            // unit has an empty Distributions collection.
            bool bHasLinkedDistribution = false;

            // Looks up the heat-air circuits related to this RV unit by its object ID; with no
            // related circuits the flag stays false.
            P6HeatAirCircuit[] vlEAHZuordnung = pBuilding.UnitCircuitInterrelation.GetAllRelatedCircuitsHeatAirRV(pUnit.strObjectID);

            foreach (var vlElement in vlEAHZuordnung)
            {
                bHasLinkedDistribution = bHasLinkedDistribution || vlElement.Distributions.Count == 0;
            }

            // Monthly flows and run times are read from the unit's P5 operating data for all three
            // parts below.
            P5OperatingData vlOP = pUnit.OperatingData;


            if (pUnit.bCalculateAuxiliaryEnergyFans)
            {
                //Es wird nur der EWUET Zuschlaf zu den mech RV-AUnden hinzugefügt.
                // (every P6Enums.RVSystem kind is a mechanical system, so the former "!= RVsystem.none" test always held)
                if (pUnit.enumDefrostingOperation == (short)DIN18599Globals.DefrostingOperation.energetic)
                {
                    // Adds 20 % to the fan demand at the formula below: a factor of (1 + 0.2)
                    // makes a 100 kWh fan demand 120 kWh.
                    pUnit.ff_EWUET = 0.2f;
                }
                else
                {
                    pUnit.ff_EWUET = 0;
                }


                // Replaces f_z by its standard value when bf_z_Standard is set; otherwise the
                // entered value is passed through.
                pUnit.ff_z = this.Standard_f_z(pUnit.bf_z_Standard, pUnit.ff_z);

                // Electrical fan power comes either from the entered value or from a standard
                // derived from system type, the circuit flag above, heat-pump sink air, heat
                // exchanger, fan type and system age.
                pUnit.fp_el_Vent = this.Standard_p_el_Vent(pUnit.bp_el_Vent_Standard, pUnit.fp_el_Vent, vlOP.enRVSystem, bHasLinkedDistribution, vlOP.RVConfiguration.bHeatPumpSinkAir, pUnit.bRVHeatExchanger, pUnit.enumFanType, vlOP.RVConfiguration.sSystemAge);

                for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
                {
                    float fmax = 0f;

                    // Whichever of the mechanical supply and exhaust flows is larger sets the fan
                    // demand, so an unbalanced system is charged for its larger flow.
                    fmax = System.Math.Max(vlOP.Monthly[i].fVdot_mech_mth, vlOP.Monthly[i].fVdot_mech_ABL_mth);

                    // Worked example: f_EWUET 0.2, p_el 0.4, flow 150, monthly run time 30, daily
                    // run time 24, f_z 1 gives 1.2·0.4·150·30·24·1/1000 = 51.84.
                    pUnit.fQ_Vent_aux[i] = ((1f + pUnit.ff_EWUET) * pUnit.fp_el_Vent * fmax * vlOP.Monthly[i].ft_rv_mech_mth * vlOP.ft_rv_mech_day * pUnit.ff_z) / 1000f;

                }
            }
            else
            {
                // Fan energy is zeroed for all twelve months when fans are not calculated.
                pUnit.fQ_Vent_aux.SetConstantValues(0f);
            }

            if (pUnit.bCalculateAuxiliaryEnergyControl)
            {

                for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
                {
                    // Control power times monthly and daily run time, scaled by 1/1000 like the
                    // fan term.
                    pUnit.fQ_Reg_aux[i] = (pUnit.fP_el_Reg * vlOP.Monthly[i].ft_rv_mech_mth * vlOP.ft_rv_mech_day) / 1000f;
                }

            }
            else
            {
                pUnit.fQ_Reg_aux.SetConstantValues(0f);
            }

            if (pUnit.bElectricalPreheating)
            {
                float[] vlF_Gt_Vorw = new float[DIN18599Globals.Constants.cnTwelve];

                // The monthly factor F_Gt_Vorw comes from the P6 method parameters for the unit's
                // frost-prevention activation temperature and replaces the freshly allocated
                // array.
                vlF_Gt_Vorw = this.theAdditionalInterfaces.theP6MethodParameters.Get_F_Gt_Vorw(pUnit.ftheta_ActivationFrostPrevention);

                for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
                {
                    // The factor is kept on the unit per month so that it can be reported next to
                    // the energy value.
                    pUnit.fF_Gt_Vorw[i] = vlF_Gt_Vorw[i];

                    // Preheating energy = supply flow · 0.34 · F_Gt_Vorw / 1000; for example 150 ·
                    // 0.34 · 2000 / 1000 = 102.
                    pUnit.fQ_Vorw_aux[i] = (vlOP.Monthly[i].fVdot_mech_mth * 0.34f * pUnit.fF_Gt_Vorw[i]) / 1000f;
                }
            }
            else
            {
                pUnit.fQ_Vorw_aux.SetConstantValues(0f);

            }
        }
        #endregion

        /// <summary>
        /// Computes monthly heating-mode losses (Q_x), the part of the standby loss passed to
        /// Q_I_x, auxiliary energy (Q_x_aux) and heat to the room for one boiler. It relies on
        /// fbeta_h and fQ_outg_h_g being filled on the boiler beforehand.
        /// </summary>
        protected internal virtual void Calculate_Boiler_heating(P58HeatGeneratorBoilerComponent pBoiler, P5OperatingData pOP, P58GenerationUnit pUnit)
        {

            int[] vlDaysPerMonth = new int[12];
            // Month lengths are used in the auxiliary-energy formula to convert DHW run time and
            // to count the hours of each month.
            vlDaysPerMonth = Utilities.GetDaysPerMonth();

            #region Report: '2.2.2.3 Aufdatierung der Parameter |43|'
            // Must run first, because every formula in the monthly loop reads the efficiencies,
            // losses, auxiliary powers, beta_k_pl and boiler flags that this call sets.
            Parameter_BoilerHeatingDHW(pBoiler);

            pBoiler.ff_g_PM = this.theAdditionalInterfaces.theP58MethodParameters.Get_f_g_PM(pBoiler.enumPumpmanagement);

            // When f_d_PM is above 0.99 the pump-management factor is forced to 1, which makes the
            // correction at the Q_x step leave Q_x unchanged.
            if (pOP.Configuration.ff_d_PM > 0.99)
            {
                pBoiler.ff_g_PM = 1f;
            }

            bool vlHasBelastungsgrad_groeser_1_flag = false;
            // Stops at the first month with a load ratio above 1; a single warning is raised for
            // the whole boiler, and the calculation still runs.
            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                if (pBoiler.fbeta_h[i] > 1f)
                {
                    vlHasBelastungsgrad_groeser_1_flag = true;
                    break;
                }
            }

            if (vlHasBelastungsgrad_groeser_1_flag)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {

                    // The object ID compared with a fixed literal only selects which warning code
                    // (0002 or 0001) is reported; the text is the same.
                    if (pBoiler.strObjectID != "EnEV_HeatUnit_Generator")
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBoiler.strObjectID, pBoiler.strName, (short)30, "P58_Calculator_Warning_0002", "Standardkessel: Belastungsgrad > 1. " + "'Die Heizkesselleistung ist so festzulegen, dass sich immer Belastungsgrade beta_h kleiner gleich 1 ergeben.'");
                    }
                    else
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerWarning(pBoiler.strObjectID, pBoiler.strName, (short)30, "P58_Calculator_Warning_0001", "Standardkessel: Belastungsgrad > 1. " + "'Die Heizkesselleistung ist so festzulegen, dass sich immer Belastungsgrade beta_h kleiner gleich 1 ergeben.'");
                    }
                }
            }
            #endregion


            #region Report: '2.2.2.4.11 Erzeugung: Standardkessel'
            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                // The guard does not depend on the month: if efficiency, nominal power or
                // beta_k_pl is zero, the whole loss block is skipped for every month and those
                // arrays keep whatever they held. The room-heat lines at the end still run.
                if ((pBoiler.feta_k_Pn * pBoiler.fQdot_N * pBoiler.fbeta_k_pl) > 0f)
                {
                    #region Report: 'Gleichung 125 und 126'
                    // Full-load efficiency shifts linearly with the gap between test temperature
                    // and heating-circuit temperature; for example 0.92 + 0.002·(70 − 55) = 0.95.
                    pBoiler.feta_k_100_Betrieb[i] = pBoiler.feta_k_Pn + (pBoiler.fFaktor_G * (pBoiler.ftheta_g_test_100 - pOP.Monthly[i].ftheta_HK));

                    // Condensing boilers correct part-load efficiency against the return
                    // temperature ftheta_RL, all others against the circuit temperature ftheta_HK;
                    // both condensing flags come from Parameter_BoilerHeatingDHW.
                    if (pBoiler.bCondensingBoilerLiquid || pBoiler.bCondensingBoilerGas)
                    {
                        pBoiler.feta_k_pl_Betrieb[i] = pBoiler.feta_k_Pint + (pBoiler.fFaktor_H * (pBoiler.ftheta_g_test_pl - pOP.Monthly[i].ftheta_RL));
                    }
                    else
                    {
                        pBoiler.feta_k_pl_Betrieb[i] = pBoiler.feta_k_Pint + (pBoiler.fFaktor_H * (pBoiler.ftheta_g_test_pl - pOP.Monthly[i].ftheta_HK));
                    }
                    #endregion

                    #region Report: 'Gleichung 127'
                    // Loss power at part load = (f_HsHi − eta)/eta · beta_k_pl · Qdot_N; with
                    // f_HsHi 1.11, eta 0.98, beta_k_pl 0.3 and Qdot_N 20 this gives about 0.796.
                    pBoiler.fQdot_V_g_pl[i] = (((pBoiler.ff_HsHi - pBoiler.feta_k_pl_Betrieb[i]) / pBoiler.feta_k_pl_Betrieb[i]) * pBoiler.fbeta_k_pl) * pBoiler.fQdot_N;

                    pBoiler.fQdot_V_g_100[i] = ((pBoiler.ff_HsHi - pBoiler.feta_k_100_Betrieb[i]) / pBoiler.feta_k_100_Betrieb[i]) * pBoiler.fQdot_N;
                    #endregion

                    #region Report: '2.2.2.4.11.4 Wärmeverlust in den Heizungsbetrieb hineinragend'
                    // Standby loss scales linearly with the difference between circuit and room
                    // temperature and equals q_B70 at 50 K; q_B70 0.01, 60 °C against 20 °C gives
                    // 0.008.
                    pBoiler.fq_B_theta_h[i] = pBoiler.fq_B70 * ((pOP.Monthly[i].ftheta_HK - pBoiler.AmbientTemperature.ftheta_i[i]) / 50f);

                    pBoiler.fQdot_B_h[i] = (pBoiler.fq_B_theta_h[i] * pBoiler.fQdot_N / pBoiler.feta_k_Pn) * pBoiler.ff_HsHi;
                    #endregion

                    #region Report: '2.2.2.4.11.5 Wärmeverluste von Wärmeerzeugern (Heizbetrieb)'
                    // Piecewise linear loss: from Qdot_B_h at zero load up to Qdot_V_g_pl at
                    // beta_k_pl, then up to Qdot_V_g_100 at full load. Hours are heating run time
                    // minus DHW full-load time. beta_k_pl 0.3 and beta_h 0.15 sits halfway along
                    // the first segment.
                    if (pBoiler.fbeta_h[i] > 0f && pBoiler.fbeta_h[i] <= pBoiler.fbeta_k_pl)
                    {

                        pBoiler.fQ_h_g_v[i] = (((pBoiler.fbeta_h[i] / pBoiler.fbeta_k_pl) * (pBoiler.fQdot_V_g_pl[i] - pBoiler.fQdot_B_h[i])) + pBoiler.fQdot_B_h[i]) * (pOP.Monthly[i].ft_h_rL_d - pOP.Monthly[i].ft_w_100);

                    }
                    else if (pBoiler.fbeta_h[i] <= 1f && pBoiler.fbeta_h[i] > pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fQ_h_g_v[i] = ((((pBoiler.fbeta_h[i] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl)) * (pBoiler.fQdot_V_g_100[i] - pBoiler.fQdot_V_g_pl[i])) + pBoiler.fQdot_V_g_pl[i]) * (pOP.Monthly[i].ft_h_rL_d - pOP.Monthly[i].ft_w_100);
                    }
                    else if (pBoiler.fbeta_h[i] < 0f || pBoiler.fbeta_h[i] > 1f)
                    {
                        pBoiler.fQ_h_g_v[i] = ((((pBoiler.fbeta_h[i] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl)) * (pBoiler.fQdot_V_g_100[i] - pBoiler.fQdot_V_g_pl[i])) + pBoiler.fQdot_V_g_pl[i]) * (pOP.Monthly[i].ft_h_rL_d - pOP.Monthly[i].ft_w_100);
                    }
                    else
                    {
                        // Only a load ratio of exactly 0 ends here and gives zero loss.
                        pBoiler.fQ_h_g_v[i] = 0f;
                    }
                    #endregion

                    #region Report: '2.2.2.4.11.6 Wärmeerzeugeraufwand (Verluste für Heizbetrieb)'

                    // In a multi-generator plant with water-flow separation, a boiler that is not
                    // first in sequence has its loss weighted by its load ratio; otherwise the
                    // loss is taken over all operating days d_h_rB.
                    if (pOP.Configuration.bMultiGeneratorPlant && pUnit.enumMultiGeneratorPrinciple == MultiGeneratorPlant_MainGenenerationUnit.MainHeatingDHWGenenerator && pBoiler.sMultiGeneratorSequence > 0 && pBoiler.bWaterFlowSeparation)
                    {
                        pBoiler.ResultsEnergy.fQ_x[i] = (pBoiler.fQ_h_g_v[i] * pOP.Monthly[i].fd_h_rB) * pBoiler.fbeta_h[i];
                    }
                    else
                    {
                        pBoiler.ResultsEnergy.fQ_x[i] = (pBoiler.fQ_h_g_v[i] * pOP.Monthly[i].fd_h_rB);
                    }

                    // Pump-management correction: Q_x·f + Q_outg_h_g·(f − 1). With f = 1 Q_x is
                    // unchanged; with f below 1 both terms reduce it.
                    pBoiler.ResultsEnergy.fQ_x[i] = pBoiler.ResultsEnergy.fQ_x[i] * pBoiler.ff_g_PM + (pBoiler.fQ_outg_h_g[i] * (pBoiler.ff_g_PM - 1f));

                    // The correction can push Q_x below zero when Q_outg_h_g is large, so it is
                    // clamped at 0.
                    if (pBoiler.ResultsEnergy.fQ_x[i] < 0f)
                    {
                        pBoiler.ResultsEnergy.fQ_x[i] = 0f;
                    }

                    // The share of the standby loss used for Q_I_x is 0.5 for atmospheric gas
                    // boilers and 0.75 for all others.
                    if (pBoiler.bAtmosphericGasBoiler)
                    {
                        pBoiler.fq_s_theta_h[i] = 0.5f * pBoiler.fq_B_theta_h[i];
                    }
                    else
                    {
                        pBoiler.fq_s_theta_h[i] = 0.75f * pBoiler.fq_B_theta_h[i];
                    }

                    // Below 0.0001 daily heating hours the month contributes no Q_I_x.
                    if (pOP.Monthly[i].ft_h_rL_d > 0.0001f)
                    {
                        if (pOP.Configuration.bMultiGeneratorPlant && pUnit.enumMultiGeneratorPrinciple == MultiGeneratorPlant_MainGenenerationUnit.MainHeatingDHWGenenerator && pBoiler.sMultiGeneratorSequence > 0 && pBoiler.bWaterFlowSeparation)
                        {
                            // Same loss-power-times-hours form as Q_x, with the same load-ratio
                            // weighting for later generators in a separated multi-generator plant.
                            pBoiler.ResultsEnergy.fQ_I_x[i] = pBoiler.fq_s_theta_h[i] * (pBoiler.fQdot_N / pBoiler.feta_k_Pn) * (pOP.Monthly[i].ft_h_rL_d - pBoiler.ft_w_100[i]) * pOP.Monthly[i].fd_h_rB * pBoiler.fbeta_h[i];
                        }
                        else
                        {
                            pBoiler.ResultsEnergy.fQ_I_x[i] = pBoiler.fq_s_theta_h[i] * (pBoiler.fQdot_N / pBoiler.feta_k_Pn) * (pOP.Monthly[i].ft_h_rL_d - pBoiler.ft_w_100[i]) * pOP.Monthly[i].fd_h_rB;
                        }
                    }
                    else
                    {
                        pBoiler.ResultsEnergy.fQ_I_x[i] = 0f;
                    }

                    #endregion

                    #region Report: '2.2.2.4.11.7 Hilfsenergiebedarf für Heizbetrieb'

                    // Only automatic biomass boilers without buffer storage get the corrected
                    // part-load auxiliary power.
                    if (pBoiler.bBiomassBoilerAutomatic && pBoiler.bBiomassBoilerAutomaticNoBufferStorage)
                    {
                        if (pBoiler.fbeta_h[i] > 0.0001f)
                        {
                            // Ratio of part-load point to actual load; beta_k_pl 0.3 at beta_h 0.2
                            // gives 1.5, and at beta_h 0.05 gives 6.
                            pBoiler.ff_beta_Bio[i] = pBoiler.fbeta_k_pl / pBoiler.fbeta_h[i];
                        }
                        else
                        {
                            // Near-zero load sets the ratio to 0 instead of dividing by it, so the
                            // corrected power becomes 0.
                            pBoiler.ff_beta_Bio[i] = 0f;
                        }

                        // The ratio is capped at 3, so the auxiliary power can reach at most three
                        // times P_aux_Pint.
                        pBoiler.fP_aux_pl_Bio_korr[i] = pBoiler.fP_aux_Pint * (float)System.Math.Min(pBoiler.ff_beta_Bio[i], 3);
                    }
                    else
                    {
                        // All other boilers use the plain part-load auxiliary power.
                        pBoiler.fP_aux_pl_Bio_korr[i] = pBoiler.fP_aux_Pint;
                    }

                    if (pBoiler.fbeta_h[i] > 0f && pBoiler.fbeta_h[i] <= pBoiler.fbeta_k_pl)
                    {
                        // Auxiliary power is interpolated like the losses: from standby power P0
                        // up to the part-load value, then up to full-load power Pn.
                        pBoiler.fP_h_g_aux[i] = ((pBoiler.fbeta_h[i] / pBoiler.fbeta_k_pl) * (pBoiler.fP_aux_pl_Bio_korr[i] - pBoiler.fP_aux_P0)) + pBoiler.fP_aux_P0;
                    }
                    else if (pBoiler.fbeta_h[i] < 1f && pBoiler.fbeta_h[i] > pBoiler.fbeta_k_pl)
                    {
                        pBoiler.fP_h_g_aux[i] = (((pBoiler.fbeta_h[i] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl)) * (pBoiler.fP_aux_Pn - pBoiler.fP_aux_pl_Bio_korr[i])) + pBoiler.fP_aux_pl_Bio_korr[i];
                    }
                    else if (pBoiler.fbeta_h[i] < 0f || pBoiler.fbeta_h[i] > 1f)
                    {
                        pBoiler.fP_h_g_aux[i] = (((pBoiler.fbeta_h[i] - pBoiler.fbeta_k_pl) / (1f - pBoiler.fbeta_k_pl)) * (pBoiler.fP_aux_Pn - pBoiler.fP_aux_pl_Bio_korr[i])) + pBoiler.fP_aux_pl_Bio_korr[i];
                    }
                    else
                    {
                        pBoiler.fP_h_g_aux[i] = 0f;
                    }

                    // The stored corrected power is cleared for non-biomass boilers after it was
                    // used above, so only biomass boilers keep a value in this array.
                    if (!pBoiler.bBiomassBoilerAutomatic)
                    {
                        pBoiler.fP_aux_pl_Bio_korr[i] = 0;
                    }

                    // Auxiliary energy = interpolated power over heating hours, minus DHW time
                    // spread over the year by d_nutz_a, plus standby power over the remaining
                    // hours of the month (24 · days − t_h_rL).
                    pBoiler.ResultsEnergy.fQ_x_aux[i] = ((pBoiler.fP_h_g_aux[i] * (pOP.Monthly[i].ft_h_rL - (pBoiler.ft_w_100[i] * (float)vlDaysPerMonth[i] * pOP.fd_nutz_a) / 365f)) + (pBoiler.fP_aux_P0 * ((24f * (float)vlDaysPerMonth[i]) - pOP.Monthly[i].ft_h_rL)));
                    #endregion
                }
                #region Report: '2.2.2.4.11.8 Wärmeabgabe an den Aufstellraum'
                // Heat released to the room is the heating part plus the DHW part of the operating
                // data, and is set for every month, including months skipped by the guard.
                pBoiler.fQ_outg_g[i] = pBoiler.fQ_outg_h_g[i] + pOP.Monthly[i].fQ_w_outg;

                pBoiler.fQ_outg_h_g[i] = pBoiler.fQ_outg_h_g[i];

                // The DHW room heat is stored on its own so that it can be reported separately.
                pBoiler.fQ_outg_w_g[i] = pOP.Monthly[i].fQ_w_outg;
                #endregion
            }
            #endregion
        }

        #region 'DHW Generation'

        //Combined DHW and Heating Boiler
        private void Calculate_Boiler_CombinedHeatingDHW(P58HeatGeneratorBoilerComponent pBoiler, P8OperatingData pOP, P8DHWGenerationUnit pDHWUnit)
        {

            //Paremeterübernahme
            P8DHWGeneratorLinkedToHeating vlGeneratorDHW = (P8DHWGeneratorLinkedToHeating)pDHWUnit.GetGenerator(pBoiler.strLinkedGeneratorDHWID);
            // The DHW generator found by the boiler's linked ID takes over the boiler's energy
            // source before results are moved to it.
            vlGeneratorDHW.strEnergySource = pBoiler.strEnergySource;

            // Runs the plain DHW boiler calculation, which fills the boiler's Q_x, Q_x_aux, Q_I_x
            // and room-heat arrays used below.
            this.Calculate_Boiler_DHW(pBoiler, pOP);

            //Ergebnisse/Input übernehmen



            vlGeneratorDHW.AmbientTemperature = pBoiler.AmbientTemperature;

            // Copies each monthly result from the boiler to the linked DHW generator, then adds it
            // to the DHW unit's monthly totals.
            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                vlGeneratorDHW.ResultsEnergy.fQ_x[i] = pBoiler.ResultsEnergy.fQ_x[i];
                vlGeneratorDHW.ResultsEnergy.fQ_x_aux[i] = pBoiler.ResultsEnergy.fQ_x_aux[i];
                vlGeneratorDHW.ResultsEnergy.fQ_I_x[i] = pBoiler.ResultsEnergy.fQ_I_x[i];

                // The boiler's room heat moves to the DHW generator and is cleared on the boiler
                // just after, so it is not counted twice.
                vlGeneratorDHW.fQ_outg_g[i] = pBoiler.fQ_outg_g[i];

                vlGeneratorDHW.fQ_outg_w_g[i] = pOP.Monthly[i].fQ_w_outg;
                pBoiler.fQ_outg_g[i] = 0f;
                //3.3.1.1
                pDHWUnit.ResultsEnergy.Monthly[i].fQ_w.g += pBoiler.ResultsEnergy.fQ_x[i];

                pDHWUnit.ResultsEnergy.Monthly[i].fQ_w_aux.g_aux += pBoiler.ResultsEnergy.fQ_x_aux[i];

                pDHWUnit.ResultsEnergy.Monthly[i].fQ_w.f_in += pBoiler.ResultsEnergy.fQ_x[i];
                // The final energy input also receives the unit's own DHW room heat on top of the
                // generator loss.
                pDHWUnit.ResultsEnergy.Monthly[i].fQ_w.f_in += pDHWUnit.OperatingData.Monthly[i].fQ_w_outg;

            }
            // Reset comes after the copy loop; calling it earlier would copy cleared values to the
            // DHW generator.
            pBoiler.ResultsEnergy.Reset();

            // Builds the unit's sums from the monthly values just changed.
            pDHWUnit.ResultsEnergy.AddUpMonth();
        }
        /// <summary>
        /// Computes monthly DHW losses, the part passed to Q_I_x, auxiliary energy and room heat
        /// for a boiler, writing results onto the boiler component.
        /// </summary>
        protected internal virtual void Calculate_Boiler_DHW(P58HeatGeneratorBoilerComponent pBoiler, P8OperatingData pOP)
        {
            #region Report: '2.2.3.3 Aufdatierung der Parameter |43|'

            //Nennleistung
            Parameter_BoilerHeatingDHW(pBoiler);

            // Combined boilers and a zero or negative fz use a mean generator temperature of 40.
            if (pBoiler.bCombinedBoiler || pOP.fz <= 0)
            {
                pBoiler.ftheta_g_m = 40f;
            }
            else
            {
                // Time-weighted mean of 50 for fz hours and 40 for the rest of the day; fz 6 gives
                // (300 + 720)/24 = 42.5.
                pBoiler.ftheta_g_m = (50f * pOP.fz + 40f * (24f - pOP.fz)) / 24f;
            }

            #endregion

            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                // Any zero among efficiency, use days, nominal power or DHW heat skips the month,
                // so its arrays keep their previous values.
                if (pBoiler.feta_k_Pn * pOP.Monthly[i].fd_nutz * pBoiler.fQdot_N * pOP.Monthly[i].fQ_w_outg > 0f)
                {

                    #region Report: '2.2.3.4.11.3 Wärmeerzeuger in Betrieb (Mittlere monatlichel Laufzeit) [min/d]'

                    // Full-load run time per use day; 300 of heat from a 20 boiler over 30 use
                    // days gives 0.5.
                    pBoiler.ft_w_100[i] = pOP.Monthly[i].fQ_w_outg / (pBoiler.fQdot_N * pOP.Monthly[i].fd_nutz);

                    #endregion

                    #region Report: '2.2.3.4.11.5 Wärmeverluste von Wärmeerzeugern in den Erwärmungszeiträumen (Trinkwassererwärmung) |20|'

                    // Standby loss scaled to the generator-to-room temperature gap and clamped at
                    // 0 when the room is warmer.
                    pBoiler.fq_B_theta_w[i] = pBoiler.fq_B70 * (float)System.Math.Max(0f, pBoiler.ftheta_g_m - pBoiler.AmbientTemperature.ftheta_i[i]) / 50f;

                    // Standby loss applies to the daily use hours not spent at full load (t_nutz_d
                    // − t_w_100).
                    pBoiler.fQ_B_w[i] = (((pBoiler.fq_B_theta_w[i] * pBoiler.fQdot_N / pBoiler.feta_k_Pn) * (pOP.ft_nutz_d - pBoiler.ft_w_100[i]))) * pBoiler.ff_HsHi;

                    #endregion

                    #region Report: '2.2.3.4.11.6 Wärmeerzeugeraufwand für Trinkwassererwärmung |20|'
                    // Loss over a full day at nominal load; it is later scaled down by t_w_100/24.
                    pBoiler.fQ_w_g_100[i] = ((pBoiler.ff_HsHi - pBoiler.feta_k_Pn) / pBoiler.feta_k_Pn) * pBoiler.fQdot_N * 24f;

                    // Full-load losses over the run time of each use day plus standby losses on
                    // use days outside heating operation; d_nutz 30 and d_h_rB 20 give 10 standby
                    // days, and more heating days than use days give none.
                    pBoiler.ResultsEnergy.fQ_x[i] = ((pBoiler.fQ_w_g_100[i] * pBoiler.ft_w_100[i]) / 24f) * pOP.Monthly[i].fd_nutz + pBoiler.fQ_B_w[i] * (float)System.Math.Max(0f, (pOP.Monthly[i].fd_nutz - pOP.Monthly[i].fd_h_rB));

                    #endregion
                    #region Report: '2.2.3.4.11.8 Wärmeabgabe an den Aufstellraum [kWh/Monat]'
                    // Both room-heat arrays take the DHW heat value.
                    pBoiler.fQ_outg_g[i] = pOP.Monthly[i].fQ_w_outg;
                    pBoiler.fQ_outg_w_g[i] = pOP.Monthly[i].fQ_w_outg;
                    #endregion

                    #region Report: '1.2.1.6 Wärmeabgabe bestimmen Hilfsenergiebedarf [kWh/Monat]'
                    // Same 0.5/0.75 split as the heating calculation, applied to the DHW standby
                    // loss.
                    if (pBoiler.bAtmosphericGasBoiler)
                    {
                        pBoiler.fq_s_theta_w[i] = 0.5f * pBoiler.fq_B_theta_w[i];
                    }
                    else
                    {
                        pBoiler.fq_s_theta_w[i] = 0.75f * pBoiler.fq_B_theta_w[i];
                    }

                    // Q_I_x counts standby hours only on non-heating use days, but full-load hours
                    // on every use day.
                    pBoiler.ResultsEnergy.fQ_I_x[i] = pBoiler.fq_s_theta_w[i] * (pBoiler.fQdot_N / pBoiler.feta_k_Pn) * ((pOP.ft_nutz_d - pBoiler.ft_w_100[i]) * (float)System.Math.Max(0, (pOP.Monthly[i].fd_nutz - pOP.Monthly[i].fd_h_rB)) + (pBoiler.ft_w_100[i] * pOP.Monthly[i].fd_nutz));

                    #endregion

                    #region Report: '2.2.3.4.11.7 Hilfsenergiebedarf für die Trinkwassererwärmung|20|'
                    // Full-load auxiliary power over run time on all use days, plus standby power
                    // for the rest of the day only on non-heating use days.
                    pBoiler.ResultsEnergy.fQ_x_aux[i] = pBoiler.fP_aux_Pn * pBoiler.ft_w_100[i] * pOP.Monthly[i].fd_nutz + pBoiler.fP_aux_P0 * (24f - pBoiler.ft_w_100[i]) * (float)System.Math.Max(0, (pOP.Monthly[i].fd_nutz - pOP.Monthly[i].fd_h_rB));
                    #endregion

                }

            }
        }

        #endregion

        #region 'Parameter'

        /// <summary>
        /// Derives the calculation parameters of a boiler component from its generator definition;
        /// both the heating and DHW methods call it before their monthly loops.
        /// </summary>
        protected internal virtual void Parameter_BoilerHeatingDHW(P58HeatGeneratorBoilerComponent pBoiler)
        {
            // The component's Generator must be a P58HeatGeneratorBoiler, or the cast throws.
            P58HeatGeneratorBoiler vlBoiler = (P58HeatGeneratorBoiler)pBoiler.Generator;

            #region Report: '2.2.2.4.11.1 Berechnungstyp|34|'
            // The switch only sets flags to true (or toggles the two condensing flags); standard
            // boilers and unlisted types leave all flags as they were before the call.
            switch (vlBoiler.enumBoilerType)
            {
                case (short)HgBoilerType.StandardBoiler:
                    {
                        break;
                    }
                // GasAtmospheric / GasFanAssisted are no boiler types of the model (HgBoilerType); the
                // model keeps them as subtypes (HgStandardLowTemperatureBoilerType GasBoiler /
                // BellowBoiler in enumBoilerTypeAdditional), so these two labels cannot occur here:
                //case Generator_Production_Boiler_Type.GasAtmospheric:
                //    {
                //        // Fan-assisted gas boilers are flagged atmospheric as well, which gives
                //        // them the 0.5 room-heat share.
                //        pBoiler.bAtmosphericGasBoiler = true;
                //        break;
                //    }
                //case Generator_Production_Boiler_Type.GasFanAssisted:
                //    {
                //        pBoiler.bAtmosphericGasBoiler = true;
                //        break;
                //    }
                case (short)HgBoilerType.CondensingBoiler:
                    {
                        // Gas and improved gas condensing boilers set the gas flag; oil variants
                        // set the liquid flag; any other subtype leaves both unchanged.
                        if (vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.Gas || vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.GasImproved)

                        {
                            pBoiler.bCondensingBoilerGas = true;
                            pBoiler.bCondensingBoilerLiquid = false;
                        }
                        else if (vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.Oil || vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.OilImproved)
                        {
                            pBoiler.bCondensingBoilerGas = false;
                            pBoiler.bCondensingBoilerLiquid = true;

                        }
                        break;
                    }
                case (short)HgBoilerType.LowTemperatureCirculatoryCombinationBoiler:
                    {
                        pBoiler.bCombinedBoiler = true;
                        break;
                    }
                // A condensing combination boiler is both combined and condensing, so it gets both
                // flag sets.
                case (short)HgBoilerType.CondensingCirculatoryCombinationBoiler:
                    {
                        pBoiler.bCombinedBoiler = true;
                        if (vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.Gas || vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.GasImproved)
                        {
                            pBoiler.bCondensingBoilerGas = true;
                            pBoiler.bCondensingBoilerLiquid = false;
                        }
                        else if (vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.Oil || vlBoiler.enumBoilerTypeAdditional == (short)HgCondensingBoilerType.OilImproved)

                        {
                            pBoiler.bCondensingBoilerGas = false;
                            pBoiler.bCondensingBoilerLiquid = true;
                        }
                        break;
                    }
                case (short)HgBoilerType.BiomassBoiler:
                    {
                        pBoiler.bBiomassBoilerAutomatic = true;
                        break;
                    }
            }
            #endregion

            #region Report: '2.2.2.4.11.1 Eigenschaften|35|'
            // Nominal efficiency comes from the entered value or from standard tables; when
            // bq_A_alternative is set, it is derived from the entered flue-gas loss q_A.
            pBoiler.feta_k_Pn = this.Standard_eta_k_100(pBoiler.beta_k_Pn_Standard, vlBoiler.feta_k_100, vlBoiler.enumBoilerType, vlBoiler.enumBoilerTypeAdditional, vlBoiler.sGeneratorAge, pBoiler.fQdot_N, vlBoiler.bq_A_alternative, vlBoiler.fq_A);

            // A q_A large enough to give zero or negative efficiency raises an error, but the
            // remaining parameters are still computed.
            if (vlBoiler.bq_A_alternative && pBoiler.feta_k_Pn <= 0f)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError(pBoiler.strObjectID, pBoiler.strName, (short)31, "P58_Calculator_Error_0018", "Standardkessel: Eingabe Abgasverlust zu hoch, d.h. führt zu Kesselwirkungsgrad <= 0.", true);
                }
            }

            pBoiler.feta_k_Pint = this.Standard_eta_k_pl(pBoiler.beta_k_Pint_Standard, vlBoiler.feta_k_pl, vlBoiler.enumBoilerType, vlBoiler.enumBoilerTypeAdditional, vlBoiler.sGeneratorAge, pBoiler.fQdot_N);

            pBoiler.fq_B70 = this.Standard_q_B_70(pBoiler.bq_B70_Standard, vlBoiler.fq_B70, vlBoiler.enumBoilerType, vlBoiler.enumBoilerTypeAdditional, vlBoiler.sGeneratorAge, pBoiler.fQdot_N);

            pBoiler.fP_aux_Pn = this.Standard_P_aux_100(pBoiler.bP_aux_Pn_Standard, vlBoiler.fP_aux_100, vlBoiler.enumBoilerType, vlBoiler.enumBoilerTypeAdditional, vlBoiler.sGeneratorAge, pBoiler.fQdot_N, vlBoiler.enumCondensingBurnerType, vlBoiler.enumBiomassBurnerType, pBoiler.bBiomassBoilerAutomaticNoBufferStorage);

            pBoiler.fP_aux_Pint = this.Standard_P_aux_pl(pBoiler.bP_aux_pint_Standard, vlBoiler.fP_aux_pl, vlBoiler.enumBoilerType, vlBoiler.enumBoilerTypeAdditional, vlBoiler.sGeneratorAge, pBoiler.fQdot_N, vlBoiler.enumCondensingBurnerType, vlBoiler.enumBiomassBurnerType, pBoiler.bBiomassBoilerAutomaticNoBufferStorage);

            // Standby auxiliary power also depends on whether boiler control is electric.
            pBoiler.fP_aux_P0 = this.Standard_P_aux_SB(pBoiler.bP_aux_P0_Standard, vlBoiler.fP_aux_SB, vlBoiler.bElectricBoilerControl, vlBoiler.sGeneratorAge, pBoiler.fQdot_N, vlBoiler.enumBoilerType, vlBoiler.enumBiomassBurnerType);
            #endregion

            #region Report: '2.2.2.4.11.1 Auslegung|35|'
            // Part-load ratio depends on the biomass flag, so the switch above must run first.
            pBoiler.fbeta_k_pl = this.Standard_beta_k_pl(pBoiler.bbeta_k_pl_Standard, vlBoiler.fbeta_k_pl, pBoiler.bBiomassBoilerAutomatic);


            pBoiler.ftheta_g_test_100 = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_g_test_100(vlBoiler.enumBoilerType);

            pBoiler.ftheta_g_test_pl = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_g_test_pl(vlBoiler.enumBoilerType);

            // Factors G and H are chosen by boiler type and the condensing flags, which also
            // requires the switch above to have run.
            pBoiler.fFaktor_G = this.theAdditionalInterfaces.theP58MethodParameters.Get_Factor_G(vlBoiler.enumBoilerType, pBoiler.bCondensingBoilerLiquid, pBoiler.bCondensingBoilerGas);

            pBoiler.fFaktor_H = this.theAdditionalInterfaces.theP58MethodParameters.Get_Factor_H(vlBoiler.enumBoilerType, pBoiler.bCondensingBoilerLiquid, pBoiler.bCondensingBoilerGas);

            #endregion

        }

        #endregion

        #region 'Sonstiges'

        #region 'Fernwärmestation'
        /// <summary>
        /// Computes monthly losses of a district heating station for heating or DHW; pOP must be
        /// P5OperatingData for Heating and P8OperatingData for DHW, matching the casts below.
        /// </summary>
        protected internal virtual void Calculate_District_heating_DHW(P58HeatGeneratorDistrictComponent pDistrict, P58OperatingData pOP, HeatingDHW pType)
        {
            int[] vlDaysPerMonth = new int[12];
            vlDaysPerMonth = Utilities.GetDaysPerMonth();

            #region Report: '1.4.2 Fernwärmestation (heizungstechnisch heizungswasserseitig thermisch)'

            P5OperatingData vlP5;
            P8OperatingData vlP8;

            // Station power is taken from the nominal power before the parameter call, which uses
            // it for H_DS.
            pDistrict.fphi_DS = pDistrict.fQdot_N;

            switch (pType)
            {
                case HeatingDHW.Heating:
                    vlP5 = (P5OperatingData)pOP;

                    // Heating uses the constant circuit design temperature ftheta_HK_A as the
                    // secondary temperature for all months; DHW uses the storage mean temperature.
                    pDistrict.Theta_sek_DS.SetConstantValues(vlP5.ftheta_HK_A);
                    break;
                case HeatingDHW.DHW:
                    pDistrict.Theta_sek_DS.SetConstantValues(this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage());
                    break;
            }

            // Must follow the secondary temperature setting, because Theta_DS is computed from it.
            this.Parameter_DistrictHeatingDHW(pDistrict, pDistrict.Theta_sek_DS);

            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                switch (pType)
                {
                    case HeatingDHW.Heating:
                        vlP5 = (P5OperatingData)pOP;
                        // Heat loss H_DS · (Theta_DS − room temperature), weighted by the month's
                        // share of the annual heat; a month carrying 1 000 of 10 000 gets 10 %.
                        pDistrict.ResultsEnergy.fQ_x[i] = pDistrict.fH_DS * (pDistrict.Theta_DS[i] - pDistrict.AmbientTemperature.ftheta_i[i]) * vlP5.Monthly[i].fQ_x_outg / vlP5.fQ_x_outg;
                        pDistrict.fQ_outg_g[i] = vlP5.Monthly[i].fQ_x_outg;

                        pDistrict.fQ_outg_h_g[i] = vlP5.Monthly[i].fQ_x_outg;
                        break;
                    case HeatingDHW.DHW:
                        vlP8 = (P8OperatingData)pOP;
                        // DHW spreads the same loss by month length instead, with days/365 as the
                        // factor (31/365 for a 31-day month).
                        pDistrict.ResultsEnergy.fQ_x[i] = ((pDistrict.fH_DS * (pDistrict.Theta_DS[i] - pDistrict.AmbientTemperature.ftheta_i[i]) * (float)vlDaysPerMonth[i]) / 365f);
                        pDistrict.fQ_outg_g[i] = vlP8.Monthly[i].fQ_w_outg;

                        pDistrict.fQ_outg_w_g[i] = vlP8.Monthly[i].fQ_w_outg;
                        break;
                }

                // District stations contribute no Q_I_x.
                pDistrict.ResultsEnergy.fQ_I_x[i] = 0f;

                if (pDistrict.bControlInsideStation)
                {
                    // A fixed 10 per month of auxiliary energy applies when control sits inside
                    // the station; otherwise none.
                    pDistrict.ResultsEnergy.fQ_x_aux[i] = 10f;
                }
                else
                {
                    pDistrict.ResultsEnergy.fQ_x_aux[i] = 0f;
                }
            }
            #endregion 
        }
        /// <summary>
        /// Fills the station's primary temperature, balance index and coefficient from the station
        /// type, then the transfer coefficient H_DS and the monthly station temperature Theta_DS.
        /// </summary>
        protected internal void Parameter_DistrictHeatingDHW(P58HeatGeneratorDistrictComponent pDistrict, P0MonthlyValue ptheta_sekDS)
        {
            P58HeatGeneratorDistrict vlDistrict = (P58HeatGeneratorDistrict)pDistrict.Generator;

            #region Report: '1.4.2.2.1 Normaußentemperatur Hausanschluss'
            vlDistrict.ftheta_prim_DS = this.theAdditionalInterfaces.theP58MethodParameters.Get_theta_prim_DS(vlDistrict.enumStationType);
            #endregion

            #region Report: '1.4.2.2.2 Ausgleichindex'
            vlDistrict.fD_DS = this.theAdditionalInterfaces.theP58MethodParameters.Get_D_DS(vlDistrict.enumStationType);
            #endregion

            #region Report: '1.4.2.2.3 Beiwert'
            vlDistrict.fB_DS = this.theAdditionalInterfaces.theP58MethodParameters.Get_B_DS(vlDistrict.enumStationType, vlDistrict.enumInsulationLevel);
            #endregion

            #region Report: '1.2 Wärmedurchgangskoeffizient'
            // H_DS grows with the cube root of station power: phi_DS 27 gives 3 · B_DS.
            pDistrict.fH_DS = vlDistrict.fB_DS * (float)System.Math.Pow(pDistrict.fphi_DS, 1f / 3f);
            #endregion

            #region Report: '1.4.2.2.4 Messwert'
            for (short i = 0; i < DIN18599Globals.Constants.cnTwelve; i++)
            {
                // Station temperature mixes primary and secondary by D_DS; D 0.4, primary 110 and
                // secondary 70 give 44 + 42 = 86.
                pDistrict.Theta_DS[i] = (vlDistrict.fD_DS * vlDistrict.ftheta_prim_DS) + ((1f - vlDistrict.fD_DS) * ptheta_sekDS[i]);
            }
            #endregion
        }
        #endregion

        #endregion

    }
}
