/*
 * Computes monthly generator results (loss fQ_x, recoverable loss fQ_I_x, auxiliary energy
 * fQ_x_aux and the outgoing-heat arrays) for manually loaded biomass boilers, decentral fuel
 * units, decentral hall heating, electric heating, solar heating and DHW, and electric DHW
 * heaters. Each Calculate method casts the component's Generator to its concrete type, reads the
 * twelve monthly entries of the operating data and writes month by month into the component's
 * arrays. The biomass and solar paths first call a Parameter method that replaces flagged inputs
 * with Standard_* defaults, so those values must be settled before the monthly formulas read them.
 * The solar paths either take an external simulated series capped by monthly demand or derive an
 * annual yield from collector data and spread it over the months with tabulated factors.
 */
using System;
using System.Linq;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using BeldeRen;
namespace DIN18599P58Calculator
{
    #region class P58_Calculator_Generation

    internal partial class P58CalculatorGeneration
    {
        #region methods
        #region heating generation

        #region heating generation above the zone level - 7.4.3.4 and 7.4.3.5
        
        #region biomass manually loaded

        /// <summary>
        /// Fills defaults first, then, for each month that passes the guard, builds the chain f_ce,
        /// f_Qdot, x_Z, f_Q_GZ and feeds them into the loss; f_Qdot must precede x_Z, and x_Z must
        /// precede f_Q_GZ and the auxiliary term. Months failing the guard keep whatever the result
        /// arrays already hold.
        /// </summary>
        private void Calculate_BiomassManually_heating(P5HeatGeneratorBiomassManuallyComponent pBoiler, P5OperatingData pOP, DIN18599Building pBuilding) 
        {
            int[] days_per_months = new int[12];
            // Month lengths, read only by the auxiliary-energy term, where x_Z·Q_N_GZ is scaled by
            // the calendar days of month m.
            days_per_months = Utilities.GetDaysPerMonth();

            P5HeatGeneratorBiomassManuallyLoaded pGenerator = (P5HeatGeneratorBiomassManuallyLoaded)(pBoiler.Generator);
            // Receives the Standard_Ratio_A result; it is recomputed with the same inputs in every
            // month that passes the guard.
            float fConvertStandbyToContinuousOperation = 0;

            // Must run before the loop, because the loop reads eta_GZ, eta_Betrieb, z_HK_m,
            // theta_h_s_max, Q_N_min, Q_N_GZ and V_HK, which this call may overwrite with
            // defaults.
            Parameter_BiomassManually(pBoiler, pOP.fQdot_x_max);

            for (short m = 0; m < 12; m++)
            {
                // A zero in any factor (eta_GZ, running days d_h_rB, the gap between theta_h_s_max
                // and theta_HK, z_HK_m or Q_N_min) skips the month, which keeps the later
                // divisions by d_h_rB·z_HK_m, by the temperature gap and by Q_N_min from seeing
                // zero.
                if (((((pGenerator.feta_GZ * pOP.Monthly[m].fd_h_rB) * (pGenerator.ftheta_h_s_max - pOP.Monthly[m].ftheta_HK)) * pGenerator.fz_HK_m) * pBoiler.fQdot_N_min) > 0)
                {
                    // 7.4.3.4.4.5
                    #region equation 90
                    fConvertStandbyToContinuousOperation = Standard_Ratio_A(pBoiler.bGeometry_Standard, pBoiler.fA_Auf / (pBoiler.Geometry.fL * pBoiler.Geometry.fB * pBoiler.Geometry.sn_G));
                    // Example: Q_x_b = 1000, Q_x_outg + Q_w_outg = 2000, Q_N_max = 20, z_HK_m =
                    // 0.5, Qdot_x_max = 10 and a ratio of 0.4 give 0.25 · 0.5 · (20 · 0.5 / 10 −
                    // 0.4) = 0.075.
                    pBoiler.ff_ce[m] = 0.25f * pOP.Monthly[m].fQ_x_b / (pOP.Monthly[m].fQ_x_outg + pOP.Monthly[m].fQ_w_outg) * (pBoiler.fQdot_N_max * (1f - pGenerator.fz_HK_m) / pOP.fQdot_x_max - fConvertStandbyToContinuousOperation);
                    // A negative f_ce would lower the loss in the loss equation below, so it is
                    // floored at zero.
                    if (pBoiler.ff_ce[m] < 0)
                    {
                        pBoiler.ff_ce[m] = 0;
                    }
                    #endregion
                    // 7.4.3.4.4.3
                    #region equation 88
                    pBoiler.ff_Qdot[m] = (pOP.Monthly[m].fQdot_d_in + (pOP.Monthly[m].fQ_w_outg / (24 * pOP.Monthly[m].fd_h_rB * pGenerator.fz_HK_m)))  / pBoiler.fQdot_N_min;
                    // f_Qdot is the mean load per running hour (heating plus DHW spread over
                    // 24·d_h_rB·z_HK_m) over Q_N_min; a value above 1 means demand exceeds that
                    // output. The warning fires only for the first month, so at most once per
                    // call, and only when an event sink is attached; the text asks for a larger
                    // fQdot_N_min.
                    if (m == 0 && pBoiler.ff_Qdot[m] > 1f && theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pBoiler.strObjectID, pBoiler.strName, (short)TriggerWarningIDs.P58_Calculator_Warning_0004, "P58_Calculator_Warning_0004", "Handbeschickter Biomasseerzeuger: f_Qdot[0] > 1. Die angegebene Leistung ist nicht ausreichend. fQdot_N_min muss angepasst (erhöht) werden.");
                    }
                    #endregion
                    // 7.4.3.4.4.2
                    #region equation 87
                    pBoiler.fx_Z[m] = (((25165.201f * pGenerator.fz_HK_m) * pBoiler.fQdot_N_min) * (1f - pBoiler.ff_Qdot[m]) * pBoiler.ff_Qdot[m]) / ((pBoiler.fV_S_HK + pBoiler.fV_HK) * (pGenerator.ftheta_h_s_max - pOP.Monthly[m].ftheta_HK));
                    // Keeps x_Z at least 1, so f_Q_GZ and the auxiliary term never use less than
                    // one times Q_N_GZ.
                    if (pBoiler.fx_Z[m] < 1f)
                    {
                        pBoiler.fx_Z[m] = 1f;
                    }
                    // Divides x_Z·Q_N_GZ by the daily outgoing heat; example: x_Z = 2, Q_N_GZ =
                    // 30, 600 outgoing over 20 running days (30 per day) gives 60 / 30 = 2, which
                    // the cap then reduces to 1.
                    pBoiler.ff_Q_GZ[m] = (pBoiler.fx_Z[m] * pBoiler.fQ_N_GZ) / ((pOP.Monthly[m].fQ_x_outg + pOP.Monthly[m].fQ_w_outg) / pOP.Monthly[m].fd_h_rB);
                    // Capping at 1 keeps the (1 − f_Q_GZ) weight in the loss equation
                    // non-negative.
                    if (pBoiler.ff_Q_GZ[m] > 1f)
                    {
                        pBoiler.ff_Q_GZ[m] = 1f;
                    }
                    #endregion
                    // 7.4.3.4.4.1
                    #region equation 86
                    pBoiler.ResultsEnergy.fQ_x[m] = ((((pBoiler.ff_Q_GZ[m] * pBoiler.ff_HsHi) / pGenerator.feta_GZ) + (((1f - pBoiler.ff_Q_GZ[m]) + pBoiler.ff_ce[m]) * pBoiler.ff_HsHi / pGenerator.feta_Betrieb)) - 1f) * pOP.Monthly[m].fQ_x_outg;
                    #endregion
                    // The loss above blends the f_Q_GZ share at eta_GZ with the remaining share
                    // plus f_ce at eta_Betrieb, both scaled by f_HsHi, minus 1, times heating
                    // outgoing heat. Both outgoing fields take heating outgoing heat only,
                    // although DHW outgoing heat entered the ratios above.
                    pBoiler.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
                    pBoiler.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;

                    #region equation 85

                    // The whole loss is counted as recoverable.
                    pBoiler.ResultsEnergy.fQ_I_x[m] = pBoiler.ResultsEnergy.fQ_x[m];
                    #endregion

                    #region 7.4.3.4.5.1. // Hilfsenergie ausschließlich bei automatisch beschickten Biomasseerzeugern(nicht bei handbeschickten)
                    // With NoControl the auxiliary value for the month is not written and keeps
                    // its previous content.
                    if (pGenerator.enumBiomassControl != (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HgBiomassControl.NoControl)
                    {
                        // The first part charges Q_aux_GZ per running day for x_Z cycles; the
                        // second charges f_el_Betrieb on the outgoing heat not covered by
                        // x_Z·Q_N_GZ over the month's calendar days, so large x_Z can push the sum
                        // below zero.
                        pBoiler.ResultsEnergy.fQ_x_aux[m] = (pBoiler.fx_Z[m] * pBoiler.fQ_aux_GZ * pOP.Monthly[m].fd_h_rB + (((pOP.Monthly[m].fQ_x_outg + pOP.Monthly[m].fQ_w_outg) - (pBoiler.fx_Z[m] * pBoiler.fQ_N_GZ * days_per_months[m]))) * pBoiler.ff_el_Betrieb);
                        if (pBoiler.ResultsEnergy.fQ_x_aux[m] < 0)
                        {
                            pBoiler.ResultsEnergy.fQ_x_aux[m] = 0;
                        }
                    }
                    #endregion
                }
            }
        }

        /// <summary>
        /// Each Standard_* call receives the flag, the stored value and any inputs it depends on,
        /// and its result is written back over the stored value. eta_Betrieb is set before eta_GZ
        /// and Q_N_max before Q_N_min, Q_N_GZ, Q_aux_GZ and f_el_Betrieb, because those calls read
        /// the freshly set values.
        /// </summary>
        private void Parameter_BiomassManually(P5HeatGeneratorBiomassManuallyComponent pBoiler, float pQdot_h_max)
        {
            P5HeatGeneratorBiomassManuallyLoaded pGenerator = (P5HeatGeneratorBiomassManuallyLoaded)(pBoiler.Generator);

            // 7.4.10 / 7.4.3.4.4.4 

            // Table 68 - Typical values for manually operated biomass generators according to NCH = 2:
            pGenerator.feta_Betrieb = Standard_eta_Betrieb(pGenerator.beta_Betrieb_Standard, pGenerator.feta_Betrieb);

            // Table 68 - Typical values for manually operated biomass generators according to NCH = 2:
            pGenerator.feta_GZ = Standard_eta_GZ(pGenerator.beta_GZ_Standard, pGenerator.feta_GZ, pGenerator.feta_Betrieb);

            // Table 68 - Typical values for manually operated biomass generators according to NCH = 2:
            pGenerator.fz_HK_m = Standard_z_HK_m(pGenerator.bz_HK_m_Standard, pGenerator.fz_HK_m);

            // Table 68 - Typical values for manually operated biomass generators according to NCH = 2:
            pGenerator.ftheta_h_s_max = Standard_theta_h_s_max(pGenerator.btheta_h_s_max_Standard, pGenerator.ftheta_h_s_max);

            // V_28
            pBoiler.fQdot_N_max = Standard_Qdot_N_max(pBoiler.bQdot_N_max_Standard, pBoiler.fQdot_N_max, pQdot_h_max);

            // Takes the Q_N_max just fixed above, so this line cannot move before it.
            pBoiler.fQdot_N_min = Standard_Qdot_N_min(pBoiler.bQdot_N_min_Standard, pBoiler.fQdot_N_min, pBoiler.fQdot_N_max);

            // V_22
            pBoiler.fQ_N_GZ = Standard_Q_N_GZ(pBoiler.bQ_N_GZ_Standard, pBoiler.fQ_N_GZ, pBoiler.fQdot_N_max);

            // V_24
            pBoiler.fQ_aux_GZ = Standard_Q_aux_GZ(pBoiler.bQ_aux_GZ_Standard, pBoiler.fQ_aux_GZ, pBoiler.fQdot_N_max, pGenerator.enumBiomassControl);

            // V_63
            pBoiler.ff_el_Betrieb = Standard_f_el_Betrieb(pBoiler.bf_el_Betrieb_Standard, pBoiler.ff_el_Betrieb, pBoiler.fQdot_N_max, pGenerator.enumBiomassControl);

            // V_29
            pBoiler.fV_HK = Standard_V_HK(pBoiler.bV_HK_Standard, pBoiler.fV_HK, pBoiler.Geometry);
        }

        #endregion
        #region DecentralFuel

        /// <summary>
        /// This overload for P8OperatingData has no statements in this class; being virtual, an
        /// overriding class can supply its behaviour.
        /// </summary>
        protected internal virtual void Calculate_FuelDecentral_heating(P58HeatGeneratorComponent pGenerator, P8OperatingData pOP)
        {
        }

        /// <summary>
        /// Loss is based on heating demand Q_x_b: either from a design efficiency or from a fixed
        /// fraction chosen by fuel type and generator age. Recoverable loss and auxiliary energy
        /// end as zero in every month.
        /// </summary>
        protected virtual void Calculate_FuelDecentral_heating(P58HeatGeneratorComponent pGenerator, P5OperatingData pOP)
        {
            P5HeatGeneratorFuelDecentral pFuel = (P5HeatGeneratorFuelDecentral)(pGenerator.Generator);

            for (short m = 0; m < 12; m++)
            {
            #region 7.4.3.6.7.1
            // A positive design efficiency takes precedence over the type table; zero or negative
            // falls through to the switch.
            if (pFuel.feta_gen_design > 0)
            {
                float eta_sys = 1 / pFuel.feta_gen_design;
                // Example: feta_gen_design = 0.8 gives 1 / 0.8 − 1 = 0.25, so a demand of 1000
                // produces a loss of 250.
                float f_K_Q = eta_sys - 1;
                pGenerator.ResultsEnergy.fQ_x[m] = f_K_Q * pOP.Monthly[m].fQ_x_b;
                pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
            }
            else
            {
                switch (pFuel.enumFuelDecentralType)
                {
                    case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerOilCondensing:
                    case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerGasCondensing:
                        {
                            // sGeneratorAge above 1985 selects the lower fraction; for a demand of
                            // 1000 this yields 340 instead of 400.
                            if (pFuel.sGeneratorAge > 1985)
                            {
                                pGenerator.ResultsEnergy.fQ_x[m] = 0.34f * pOP.Monthly[m].fQ_x_b;
                            }
                            else
                            {
                                pGenerator.ResultsEnergy.fQ_x[m] = 0.4f * pOP.Monthly[m].fQ_x_b;
                            }
                            break;
                        }
                    case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerBaseLoadOption:
                        {

                            // Same age split as for condensing boilers, with 0.4 above 1985 and
                            // 0.47 otherwise.
                            if (pFuel.sGeneratorAge > 1985)
                            {
                                pGenerator.ResultsEnergy.fQ_x[m] = 0.4f * pOP.Monthly[m].fQ_x_b;
                            }
                            else
                            {
                                pGenerator.ResultsEnergy.fQ_x[m] = 0.47f * pOP.Monthly[m].fQ_x_b;
                            }
                            break;
                        }
                    case P5HeatGeneratorFuelDecentral.FuelType.HeatingBoilerAntifreezeOperation:
                        {
                            pGenerator.ResultsEnergy.fQ_x[m] = 0.55f * pOP.Monthly[m].fQ_x_b;
                            break;
                        }
                    case P5HeatGeneratorFuelDecentral.FuelType.InstantWaterHeater:
                        {
                            pGenerator.ResultsEnergy.fQ_x[m] = 0.6f * pOP.Monthly[m].fQ_x_b;
                            break;
                        }
                    default:
                        {
                            // Because the switch sits inside the monthly loop, an unlisted type
                            // raises error 0021 once for each of the twelve months, and fQ_x[m]
                            // keeps its previous value.
                            theAdditionalInterfaces.theEvents.TriggerError(pGenerator.strObjectID, pGenerator.strName, (short)TriggerErrorIDs.P58_DataModel_Error_0021, "P58_DataModel_Error_0021", false);
                            break;
                        }
                }
            }
            #endregion
            #region 7.4.3.6.7.2
            // Runs after both branches, so every month ends with zero recoverable loss and
            // auxiliary energy, and both outgoing fields mirror heating outgoing heat.
            pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
            pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
            pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
            pGenerator.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;
            #endregion
            }
        }

        #endregion
        #region HallHeating

        /// <summary>
        /// The hall type picks the formula; the two gas types scale outgoing heat by a tabulated
        /// factor, the heat-recovery type computes an exhaust-air loss. Types not matched by the
        /// switch leave all arrays unchanged and raise no event.
        /// </summary>
        protected internal virtual void Calculate_HallDecentral_heating(P58HeatGeneratorComponent pGenerator, P5OperatingData pOP)
        {
            P5HeatGeneratorHallHeatingDecentral pFuel = null;
            P5HeatGeneratorHallHeatingDecentral pHall = (P5HeatGeneratorHallHeatingDecentral)(pGenerator.Generator);

            // Only three type values are handled; any other value skips the whole method body.
            switch (pHall.enumHallDecentralType)
            {
                case P5HeatGeneratorHallHeatingDecentral.HallHeatingDecType.GasCombiBoiler:
                case P5HeatGeneratorHallHeatingDecentral.HallHeatingDecType.DirectGasHeating:
                    // 7.4.3.8.5.1
                    pFuel = (P5HeatGeneratorHallHeatingDecentral)(pGenerator.Generator);
                    // pFuel was cast from the same Generator as pHall, so the factor looked up by
                    // nominal output is stored on the generator that the loop reads.
                    pHall.ff = theAdditionalInterfaces.theP58MethodParameters.Get_f_HallHeating(pFuel.enumNominalHeatOutput);
                    for (short m = 0; m < 12; m++)
                    {
                        // Example: ff = 0.05 and outgoing heat 2000 give a loss of 100.
                        pGenerator.ResultsEnergy.fQ_x[m] = pHall.ff * pOP.Monthly[m].fQ_x_outg;
                        pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                        pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
                        pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
                        pGenerator.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;
                    }
                    break;
                case P5HeatGeneratorHallHeatingDecentral.HallHeatingDecType.DirectErdgasHeizungWaermerueckgewinnung:
                    // 7.4.3.8.5.2
                    pHall.fV_Abluft_spez = 10 * pOP.fQdot_x_max;
                    pHall.fc_p_Abluft = 0.361f;
                    pHall.ftheta_Abluft = 18f;
                    for (short m = 0; m < 12; m++)
                    {
                        // Example: Qdot_x_max = 50 gives V = 500; with theta_e = 0 and t_h_rL =
                        // 100, 500 · 0.361 · 18 · 100 / 1000 = 324.9. A month with theta_e above
                        // 18 yields a negative value, kept as is.
                        pGenerator.ResultsEnergy.fQ_x[m] = pHall.fV_Abluft_spez * pHall.fc_p_Abluft * (pHall.ftheta_Abluft - pOP.Monthly[m].ftheta_e) * (pOP.Monthly[m].ft_h_rL) / 1000f;
                        pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                        // Auxiliary energy scales with heating demand Q_x_b, not with outgoing
                        // heat.
                        pGenerator.ResultsEnergy.fQ_x_aux[m] = 0.0006f * pOP.Monthly[m].fQ_x_b;
                        pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
                        pGenerator.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;
                    }
                    break;
            }
        }

        #endregion
        #region electric

        /// <summary>
        /// Unlike the fuel path, the loss here is based on outgoing heat Q_x_outg. A positive
        /// design efficiency overrides the type table; the outgoing fields are set for every month
        /// whatever the type.
        /// </summary>
        private void Calculate_Electric_heating(P58HeatGeneratorComponent pGenerator, P5OperatingData pOP)
        {
            P5HeatGeneratorElectric pElectric = (P5HeatGeneratorElectric)(pGenerator.Generator);
            for (short m = 0; m < 12; m++)
            {
                #region 7.4.3.10.5.1

                    if (pElectric.feta_gen_design > 0)
                    {
                        float eta_sys = 1 / pElectric.feta_gen_design;
                        float f_K_Q = eta_sys - 1;
                        // Example: feta_gen_design = 0.9 gives 1 / 0.9 − 1 ≈ 0.111, so outgoing
                        // heat 900 yields a loss of about 100.
                        pGenerator.ResultsEnergy.fQ_x[m] = f_K_Q * pOP.Monthly[m].fQ_x_outg;
                        pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                        pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
                    }
                    else
                    {
                        switch (pElectric.enumElectricType)
                        {
                            // For storage heaters only the loss is written; recoverable loss and
                            // auxiliary energy keep their previous values, as they also do for
                            // types not listed here.
                            case P5HeatGeneratorElectric.ElectricType.ElectricStorageHeaters:
                                {
                                    pGenerator.ResultsEnergy.fQ_x[m] = 0;
                                    break;
                                }
                            case P5HeatGeneratorElectric.ElectricType.DirectElectricHeating:
                                {
                                    // Example: outgoing heat 1000 yields 110 for direct heating
                                    // and 90 for resistance heating.
                                    pGenerator.ResultsEnergy.fQ_x[m] = 0.11f * pOP.Monthly[m].fQ_x_outg;
                                    pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                                    pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
                                    break;
                                }
                            case P5HeatGeneratorElectric.ElectricType.ElectricResistanceHeating:
                                {
                                    pGenerator.ResultsEnergy.fQ_x[m] = 0.09f * pOP.Monthly[m].fQ_x_outg;
                                    pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                                    pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
                                    break;
                                }
                        }
                    }
                #endregion
                #region 7.4.3.10.5.2
                pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
                pGenerator.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;
                #endregion
            }

        }

        #endregion
        #region Solar

        /// <summary>
        /// The solar contribution is split into heating and DHW parts; only the heating part
        /// becomes the loss value fQ_x, and auxiliary energy follows from it or from pump data in
        /// the closing loop, which runs for both branches.
        /// </summary>
        protected internal virtual void Calculate_Solar_heating(P58HeatGeneratorSolarComponent pSolar, P5OperatingData pOP, DIN18599Building pBuilding)
        {
            P58HeatGeneratorSolar pSolarGenerator = (P58HeatGeneratorSolar)(pSolar.Generator);

            if (pSolar.ExternalDataFromSimulation_Heating != null)
            {
                // AddUp is called before fValue is read in the test that follows.
                pSolar.ExternalDataFromSimulation_Heating.AddUp();
            }

            // Simulated yields are used only when their annual total is positive, and each month
            // is capped at that month's outgoing heat. The DHW series is checked against null
            // here, as it is in Calculate_Solar_DHW.
            if (pSolar.ExternalDataFromSimulation_Heating != null && pSolar.ExternalDataFromSimulation_Heating.fValue > 0)
            {
                for (short m = 0; m < 12; m++)
                {
                    // Example: a simulated 500 against outgoing heat of 300 gives 300, so the
                    // yield never exceeds the month's demand.
                    pSolar.fQ_h_sol[m] = Math.Min(pSolar.ExternalDataFromSimulation_Heating[m], pOP.Monthly[m].fQ_x_outg);
                    if (pSolar.ExternalDataFromSimulation_DHW != null)
                    {
                        pSolar.fQ_w_sol[m] = Math.Min(pSolar.ExternalDataFromSimulation_DHW[m], pOP.Monthly[m].fQ_w_outg);
                    }
                }
            }
            else
            {
                int[] days_per_months = new int[12];
                days_per_months = Utilities.GetDaysPerMonth();


                // Supplies collector coefficients, slope, orientation and area A_c, which the
                // reference volume and Q_sys need, using the operating data's non-residential
                // flag.
                Parameter_Solar(pSolar, pOP.bIsNonResidential);

                // 7.4.7
                #region equation 108
                pSolar.fV_sol_ref = pSolar.fA_c * 70;
                #endregion

                // Storage type selects how fUA_s_total is formed; other types, or a zero total
                // volume, leave it at its previous value.
                short pSystemType = pSolar.enumStorageType;

                switch (pSystemType)
                {
                    #region Single
                    case P58HeatGeneratorSolarComponent.StorageType.Single:
                        {
                            #region 7.4.9.2
                            #region equation 123
                            if (pSolar.LinkedStorageHeating.fV_s > 0)
                            {
                                pSolar.fUA_s_total = pSolar.LinkedStorageHeating.fUA_sb_s / (pSolar.LinkedStorageHeating.fV_s);
                            }
                            #endregion
                            #endregion
                            break;
                        }
                    #endregion
                    #region twin
                    case P58HeatGeneratorSolarComponent.StorageType.Twin:
                        {
                            #region equation 126
                            if (pSolar.LinkedStorageHeating.fV_s + pSolar.LinkedStorageDHW.fV_s > 0)
                            {
                                // Example: UA values 2 and 3 with volumes 300 and 200 give 5 / 500
                                // = 0.01.
                                pSolar.fUA_s_total = (pSolar.LinkedStorageHeating.fUA_sb_s + pSolar.LinkedStorageDHW.fUA_sb_s) / (pSolar.LinkedStorageHeating.fV_s + pSolar.LinkedStorageDHW.fV_s);
                            }
                            #endregion
                            break;
                        }
                    #endregion
                }
                #region 7.4.9.3
                // Annual DHW outgoing heat from the linked DHW unit; it feeds the DHW share and
                // the large-system storage-loss ratio.
                pSolar.fQ_w_outg_a = pSolar.LinkedDHWUnit.OperatingData.fQ_w_outg;
              
                #endregion
                // 7.4.6

                #region equation 104
                for (short m = 0; m < 12; m++)
                {
                    pSolar.fQ_outg_g[m] = (float)Math.Max(0, pOP.Monthly[m].fQ_x_outg + pSolar.LinkedDHWUnit.OperatingData.Monthly[m].fQ_w_outg);
                }
                #endregion
                #region equation 101
                if (pSolar.fQ_w_outg_a + pOP.fQ_x_outg > 0)
                {
                    // f_K_w is the DHW share of total outgoing heat; example: DHW 3000 and heating
                    // 9000 give 0.25. If the annual total is not positive, f_K_w and fslr keep
                    // earlier values.
                    pSolar.f_K_w.fValue = pSolar.fQ_w_outg_a / (pSolar.fQ_w_outg_a + pOP.fQ_x_outg);

                    for (short m = 0; m < 12; m++)
                    {
                        if (pSolar.LinkedDHWUnit.OperatingData.Monthly[m].fQ_w_outg + pOP.Monthly[m].fQ_x_outg > 0)
                        {
                            // Monthly shares use the same split; a month with no outgoing heat of
                            // either kind gets 0, sending its whole yield to heating.
                            pSolar.f_K_w.fValues[m] = pSolar.LinkedDHWUnit.OperatingData.Monthly[m].fQ_w_outg / (pSolar.LinkedDHWUnit.OperatingData.Monthly[m].fQ_w_outg + pOP.Monthly[m].fQ_x_outg);
                        }
                        else
                        {
                            pSolar.f_K_w.fValues[m] = 0;
                        }
                    }
                    #region equation 105
                    // Collector area per unit of annual outgoing heat; example: A_c = 10 and a
                    // total of 12000 give about 0.00083.
                    pSolar.fslr = pSolar.fA_c / (pSolar.fQ_w_outg_a + pOP.fQ_x_outg);
                    #endregion
                }
                #endregion
                #region equation 106 und 107
                // An external Q_sys overrides both formulas; with no external value and a size
                // other than Large or Small, Q_sys keeps its previous value.
                if (pSolar.bQ_sys_ExternalData == true)
                {
                    pSolar.fQ_sys = pSolar.fQ_sys_External;
                }
                else
                {
                    if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Large)
                    {
                        pSolar.fQ_sys = (((((((199 * pSolarGenerator.feta_0) - (16.3f * pSolarGenerator.fk_1)) - (500 * pSolarGenerator.fk_2)) + (133 * pSolarGenerator.fIAM_50)) - (0.59f * pSolarGenerator.fc)) - 23.5f)) * pSolar.fA_c;
                    }
                    else if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Small)
                    {
                        pSolar.fQ_sys = (((((355 * pSolarGenerator.feta_0) - (26.8f * pSolarGenerator.fk_1)) - (992f * pSolarGenerator.fk_2)) + (221 * pSolarGenerator.fIAM_50)) - (0.655f * pSolarGenerator.fc))* pSolar.fA_c;
                    }
                }
                #endregion

                #region equation 109 und 110
                if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Large)
                {
                    // For large systems f_slr comes from a parameter table keyed by fslr and the
                    // annual DHW share.
                    pSolar.ff_slr = theAdditionalInterfaces.theP58MethodParameters.Get_f_slr(pSolar.fslr, pSolar.f_K_w.fValue);                    
                    #region equation 108
                    // The storage's specific UA, divided by 1000, is compared with a reference
                    // term built from annual DHW outgoing heat and V_sol_ref (70 · A_c).
                    pSolar.fR_s_loss = (pSolar.fUA_s_total / 1000) / (((0.0447f * (float)Math.Sqrt((double)pSolar.fQ_w_outg_a)) + (0.14f * (float)Math.Sqrt((double)pSolar.fV_sol_ref))) / ((0.10187f * pSolar.fQ_w_outg_a) + pSolar.fV_sol_ref));
                    #endregion
                    #region equation 111
                    // Example: R_s_loss = 1 gives 1.0; every unit rise in R lowers the factor by
                    // 0.07.
                    pSolar.ff_s_loss = 1.07f - 0.07f * pSolar.fR_s_loss;
                    #endregion
                }
                else if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Small)
                {
                    #region equation 120
                    // Example: fslr = 0.001 gives ln = −6.908, so f_slr = −2.9 + 4.145 ≈ 1.245.
                    pSolar.ff_slr = -2.9f - 0.6f * (float)Math.Log(pSolar.fslr);
                    #endregion
                    #region equation 122
                    pSolar.ff_s_loss = 1f;
                    #endregion
                }
                #endregion
                #region equation 112 bis 115
                pSolar.ff_NA = theAdditionalInterfaces.theP58MethodParameters.Get_f_NA_P5(pSolar.fSlope, pSolar.fOrientation);                
                // Example: flow 55 and return 45 give theta_h = 50.
                pSolar.ftheta_h = (pOP.Configuration.ftheta_VA + pOP.Configuration.ftheta_RA) / 2;
                pSolar.ff_h_T = theAdditionalInterfaces.theP58MethodParameters.Get_f_h_T(pSolar.ftheta_h, pSolar.fslr);
                // The annual yield is the product of Q_sys and the orientation, coverage,
                // storage-loss and temperature factors; any factor of zero removes the whole
                // yield.
                pSolar.fQ_K_sol_a = pSolar.fQ_sys * pSolar.ff_NA * pSolar.ff_slr * pSolar.ff_s_loss * pSolar.ff_h_T;

                #endregion
                #region equation 116
                // A negative product is floored at zero before distribution.
                pSolar.fQ_K_sol_a = (float)Math.Max(0, pSolar.fQ_K_sol_a);
                pSolar.ff_M.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_f_M_P5());

                for (short m = 0; m < 12; m++)
                {
                    // Example: annual yield 4000, f_M[m] = 0.1 and f_K_w[m] = 0.25 give 400 for
                    // the month, split into 100 DHW and 300 heating.
                    pSolar.fQ_K_sol[m] = pSolar.ff_M[m] * pSolar.fQ_K_sol_a;
                    pSolar.fQ_w_sol[m] = pSolar.fQ_K_sol[m] * pSolar.f_K_w.fValues[m];
                    pSolar.fQ_h_sol[m] = pSolar.fQ_K_sol[m] * (1 - pSolar.f_K_w.fValues[m]);
                }
                #endregion
            }

            // When the simulation branch is taken and no DHW series exists, fQ_w_sol keeps its
            // previous values; the heating part always comes from fQ_h_sol.
            for (short m = 0; m < 12; m++)
            {
                #region 7.4.3.16.7.1
                #region eqaution 127
                pSolar.ResultsEnergy.fQ_x[m] = pSolar.fQ_h_sol[m];
                #endregion
                #region eqaution 128
                pSolar.fQ_outg_g[m] = pOP.Monthly[m].fQ_x_outg;
                pSolar.fQ_outg_h_g[m] = pOP.Monthly[m].fQ_x_outg;
                pSolar.fQ_outg_w_g[m] = pOP.Monthly[m].fQ_w_outg;
                #endregion
                #endregion
                #region 7.4.3.16.8
                if (pSolarGenerator.bQ_w_g_aux_Standard == true)
                {
                    #region equation 129
                    // With the standard flag, auxiliary energy is 5 % of the heating yield; e.g.
                    // 300 gives 15.
                    pSolar.ResultsEnergy.fQ_x_aux[m] = 0.05f * pSolar.fQ_h_sol[m];
                    #endregion
                }
                else
                {
                    #region equation 130
                    // Otherwise pump power times monthly pump hours times 0.001; example: 50 and
                    // 200 give 10.
                    pSolar.ResultsEnergy.fQ_x_aux[m] = 0.001f * pSolar.fP_P_sol * pSolar.ft_P_sol[m];
                    #endregion
                }
                #endregion
            }
        }
        /// <summary>
        /// Same two-branch pattern as the heating path, but all values refer to DHW outgoing heat,
        /// and the annual yield is raised by the linked DHW storage's losses.
        /// </summary>
        protected internal virtual void Calculate_Solar_DHW(P58HeatGeneratorSolarComponent pSolar, P8OperatingData pOP, DIN18599Building pBuilding, bool bCombinedHeatingDHW = false)
        {
            P58HeatGeneratorSolar pSolarGenerator = (P58HeatGeneratorSolar)(pSolar.Generator);

            if (pSolar.ExternalDataFromSimulation_DHW != null)
            {
                pSolar.ExternalDataFromSimulation_DHW.AddUp();
            }

            if (pSolar.ExternalDataFromSimulation_DHW != null && pSolar.ExternalDataFromSimulation_DHW.fValue > 0)
            {
                for (short m = 0; m < 12; m++)
                {
                    // Each month's simulated DHW yield is capped at that month's DHW outgoing
                    // heat.
                    pSolar.fQ_w_sol[m] = Math.Min(pSolar.ExternalDataFromSimulation_DHW[m], pOP.Monthly[m].fQ_w_outg);
                }
            }
            else
            {
                int[] days_per_months = new int[12];
                days_per_months = Utilities.GetDaysPerMonth();

                P58StorageComponent pStorage = pSolar.LinkedStorageDHW;
                // Passes true for the non-residential flag, so the A_c default is chosen as for a
                // non-residential building.
                Parameter_Solar(pSolar, true);
                
                #region equation 154 and equation 155
                // An external Q_sys overrides both formulas; a size other than Large or Small
                // leaves Q_sys unchanged.
                if (pSolar.bQ_sys_ExternalData == true)
                {
                    pSolar.fQ_sys = pSolar.fQ_sys_External;
                }
                else
                {
                    if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Large)
                    {
                        pSolar.fQ_sys = (((((((271f * pSolarGenerator.feta_0) - (18.8f * pSolarGenerator.fk_1)) - (653f * pSolarGenerator.fk_2)) + (172f * pSolarGenerator.fIAM_50)) - (0.792f * pSolarGenerator.fc)) - 20.7f)) * pSolar.fA_c;
                    }
                    else if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Small)
                    {
                        pSolar.fQ_sys = (((((355 * pSolarGenerator.feta_0) - (26.8f * pSolarGenerator.fk_1)) - (992f * pSolarGenerator.fk_2)) + (221 * pSolarGenerator.fIAM_50)) - (0.655f * pSolarGenerator.fc))* pSolar.fA_c;// V_47
                    }
                }
                #endregion
                #region equation 160 to equation 162
                if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Large )
                {
                    if (pOP.fQ_w_outg > 0)
                    {
                        #region equation 167 - pSolar.fslr
                        // Example: A_c = 5 and Q_w_outg = 2500 give ln(0.002) = −6.215, so f_slr ≈
                        // 0.999. With no positive DHW outgoing heat f_slr keeps its previous
                        // value.
                        pSolar.ff_slr = -2.73f - 0.6f * (float)Math.Log(pSolar.fA_c / pOP.fQ_w_outg);                        
                        #endregion
                    }

                    #region equation 168
                    if (pStorage.fV_s_aux > 0)
                    {
                        // Example: V_s_aux = 300 and Q_w_outg = 2500 give 1.12 − 2.36 · 0.12 ≈
                        // 0.837.
                        pSolar.ff_s_V_aux = 1.12f - 2.36f * pStorage.fV_s_aux / (pOP.fQ_w_outg);
                    }
                    else
                    {
                        pSolar.ff_s_V_aux = 1.12f;
                    }
                    #endregion

                    #region equation 169
                    // The product test requires demand and auxiliary volume to be nonzero and of
                    // the same sign before dividing by V_s_aux.
                    if (pOP.fQ_w_outg * pStorage.fV_s_aux > 0)
                    {
                        // Example: Q_w_outg = 2500 (root 50), q_B_s = 1.5 and V_s_aux = 300 give
                        // 1.22 − 0.464 · 50 · 1.5 / 300 = 1.104.
                        pSolar.ff_s_loss = 1.22f - 0.464f * (float)Math.Sqrt(pOP.fQ_w_outg) * pStorage.fq_B_s / pStorage.fV_s_aux;
                    }
                    else
                    {
                        pSolar.ff_s_loss = 1.22f;
                    }
                    #endregion
                }
                else if (pSolar.enumSolarSize == P58HeatGeneratorSolarComponent.SolarSize.Small)
                {
                    #region equation 165
                    if (pOP.fQ_w_outg > 0)
                    {
                        pSolar.ff_slr = -2.9f - 0.6f * (float)Math.Log(pSolar.fA_c / pOP.fQ_w_outg);
                    }
                    #endregion
                    #region equation 171
                    pSolar.ff_s_V_aux = 1f;
                    #endregion
                    #region equation 170
                    pSolar.ff_s_loss = 1f;
                    #endregion
                }
                #endregion
                #region equation 158

                // The volume is computed only when the product of usage hours, temperature lift
                // and storage efficiency is positive; otherwise fV_Re_f keeps its previous value.
                if ((pOP.ft_nutz_d * (pStorage.ftheta_w_m - (float)pStorage.ftheta_k) * (float)pStorage.feta_s > 0))
                {
                    pSolar.fV_Re_f = pOP.fQ_w_b_d * 0.95f * 860f / (pOP.ft_nutz_d * (pStorage.ftheta_w_m - (float)pStorage.ftheta_k) * (float)pStorage.feta_s); //   V_1, V_31 
                }
                #endregion
                #region equation 175
                pSolar.ff_NA = theAdditionalInterfaces.theP58MethodParameters.Get_f_NA_P8(pSolar.fSlope, pSolar.fOrientation);                
                #endregion
                #region equation 172

                // Sums the linked storage's monthly losses as they stand when this method runs, so
                // the storage results need to be computed before this call to be included.
                pSolar.fQ_w_s_a = 0;
                for (short m = 0; m < 12; m++)
                {
                    pSolar.fQ_w_s_a += pStorage.ResultsEnergy.fQ_x[m]; 
                }
                pSolar.fQ_w_sol_a = pSolar.fQ_sys * pSolar.ff_NA * pSolar.ff_slr * pSolar.ff_s_V_aux * pSolar.ff_s_loss + pSolar.fQ_w_s_a; 
                // A negative annual yield is floored at zero before the monthly split.
                pSolar.fQ_w_sol_a = (float)Math.Max(0, pSolar.fQ_w_sol_a);
                #endregion
                #region equation 178
                pSolar.ff_M.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_f_M_P8());

                for (short m = 0; m < 12; m++)
                {
                    // Example: annual yield 2000 with f_M[m] = 0.12 gives 240 for that month.
                    pSolar.fQ_w_sol[m] = pSolar.ff_M[m] * pSolar.fQ_w_sol_a;
                }
                #endregion
            }

            for (short m = 0; m < 12; m++)
            {
                #region 7.4.3.16.7.2 
                #region equation 156
                // The DHW yield is recorded as this component's fQ_x; the heating outgoing field
                // is not written in this loop.
                pSolar.ResultsEnergy.fQ_x[m] = pSolar.fQ_w_sol[m];

                #endregion
                #region equation 157 
                pSolar.fQ_outg_g[m] = pOP.Monthly[m].fQ_w_outg;
                pSolar.fQ_outg_w_g[m] = pOP.Monthly[m].fQ_w_outg;
                #endregion
                #endregion
                #region 7.4.3.16.8 
                if (pSolarGenerator.bQ_w_g_aux_Standard == true)
                {
                    #region equation 128
                    // Standard flag: 5 % of the DHW yield; otherwise pump power times pump hours
                    // times 0.001, as in the heating path.
                    pSolar.ResultsEnergy.fQ_x_aux[m] = 0.05f * pSolar.fQ_w_sol[m];
                    #endregion
                }
                else
                {
                    #region equation 129
                    pSolar.ResultsEnergy.fQ_x_aux[m] = 0.001f * pSolar.fP_P_sol * pSolar.ft_P_sol[m];

                    #endregion
                }
                #endregion
            }
        }

        /// <summary>
        /// Each Standard_* call gets its flag, the stored value and, where needed, collector type
        /// and age, and its result replaces the stored value; A_c also depends on geometry and the
        /// non-residential flag.
        /// </summary>
        protected internal void Parameter_Solar(P58HeatGeneratorSolarComponent pSolar, bool pIsNonResidential)
        {
            P58HeatGeneratorSolar pSolarGenerator = (P58HeatGeneratorSolar)(pSolar.Generator);

            // Table 126, 127
            pSolarGenerator.feta_0 = Standard_eta_0(pSolarGenerator.beta_0_Standard, pSolarGenerator.feta_0, pSolarGenerator.enumCollectorType, pSolarGenerator.sGeneratorAge);

            // Table 126, 127
            pSolarGenerator.fk_1 = Standard_k_1(pSolarGenerator.bk_1_Standard, pSolarGenerator.fk_1, pSolarGenerator.enumCollectorType, pSolarGenerator.sGeneratorAge);

            // Table 126, 127
            pSolarGenerator.fk_2 = Standard_k_2(pSolarGenerator.bk_2_Standard, pSolarGenerator.fk_2, pSolarGenerator.enumCollectorType, pSolarGenerator.sGeneratorAge);

            // Table 126, 127
            pSolarGenerator.fIAM_50 = Standard_IAM_50(pSolarGenerator.bIAM_50_Standard, pSolarGenerator.fIAM_50, pSolarGenerator.enumCollectorType);

            // Table 126, 127
            pSolarGenerator.fc = Standard_c(pSolarGenerator.bc_Standard, pSolarGenerator.fc, pSolarGenerator.enumCollectorType);

            pSolar.fSlope = Standard_Slope(pSolar.bSlope_Standard, pSolar.fSlope);

            pSolar.fOrientation = Standard_Orientation(pSolar.bOrientation_Standard, pSolar.fOrientation);

            pSolar.fA_c = Standard_A_c(pSolar.bA_c_Standard, pSolar.fA_c, pSolarGenerator.enumCollectorType, pSolar.Geometry, pIsNonResidential);

            // An area of 0.001 or less raises error 0009 when an event sink is attached; the
            // method returns normally either way, so the caller goes on with that area.
            if (pSolar.fA_c <= 0.001 && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pSolar.strObjectID, pSolar.strName, (short)TriggerErrorIDs.P58_Calculator_Error_0009, "P58_Calculator_Error_0009", "Solaranlage: Kollektorfläche A_c nicht angegeben, notwendig für Berechnung.", true);
            }
        }

        #endregion
        #region electric boiler
        /// <summary>
        /// Age decides the loss: sGeneratorAge above 1980 gives none, otherwise 1 % of DHW outgoing
        /// heat, e.g. 2000 gives 20.
        /// </summary>
        protected internal virtual void Calculate_Electric_DHW(P58HeatGeneratorComponent pGenerator, P8OperatingData pOP)
        {
            // 7.5.1.3
            for (short m = 0; m < 12; m++)
            {
                if (pGenerator.Generator.sGeneratorAge > 1980)
                {
                    // 7.5.1.3.4.1
                    pGenerator.ResultsEnergy.fQ_x[m] = 0;
                }
                else
                {
                    // 7.5.1.3.4.1
                    pGenerator.ResultsEnergy.fQ_x[m] = 0.01f * pOP.Monthly[m].fQ_w_outg;
                }
                // 7.5.1.3.4.2
                pGenerator.ResultsEnergy.fQ_I_x[m] = 0;
                // Recoverable loss and auxiliary energy are zero in every month, and both DHW
                // outgoing fields take the DHW outgoing heat.
                pGenerator.ResultsEnergy.fQ_x_aux[m] = 0;
                pGenerator.fQ_outg_g[m] = pOP.Monthly[m].fQ_w_outg;
                pGenerator.fQ_outg_w_g[m] = pOP.Monthly[m].fQ_w_outg;
            }
        }
        #endregion
        #endregion
        #endregion
        #endregion
    }
    #endregion
}
