/*
 * Computes monthly generator results for two heat sources: a directly heated DHW storage and a
 * heat pump that runs on ventilation air. The storage routine fills in default nominal output and
 * efficiency, then turns each month's delivered DHW heat into a generation loss. The heat-pump
 * routine first merges heating and DHW operating data into one set of monthly inputs. It then
 * picks an operating mode from the ventilation system and heat-pump type and sizes maximum outputs
 * per temperature bin. In each month DHW is served before heating, so heating gets only the
 * on-time and capacity that DHW leaves; electric input, regained heat, losses and energy totals
 * follow in later month loops.
 */
using System;
using System.Linq;
using System.Drawing.Imaging;
using System.Runtime.Serialization.Formatters.Soap;


using DIN18599DataModel;


using BeldeRen;
using DIN18599Enumerations = DIN18599DataModel.DIN18599Enumerations;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
using P6ResidentialVentilation = DIN18599DataModel.P6ResidentialVentilation;

namespace DIN18599P58Calculator
{
#region Calculations_Heating_DHW_fresh_water

    internal partial class P58CalculatorGeneration
    {
        #region Methods


        #region Heated_Storages

        /// <summary>
        /// Heated storage for DHW
        /// </summary>
        private void Calculate_HeatedStorage_DHW(P58HeatingDHWSystems.P8DHWGeneratorHeatedStorageComponent pGenerator,
                                                 P58HeatingDHWSystems.P8OperatingData pOP, P0GeneralModel.DIN18599Building pBuilding)
        {
            P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage oGen = (P58HeatingDHWSystems.P8DHWGeneratorHeatedStorage)pGenerator.Generator;
            // The storage is found through the generator's parent DHW unit and its linked storage
            // ID; only its volume fV_s is used below.
            P58HeatingDHWSystems.P58StorageComponent oWTSp = pBuilding.GetUnitDHW(pGenerator.strParentUnitID).GetStorage(pGenerator.strLinkedStorageID);

            // Standard_Qdot_N_HeatedStorage receives the standard flag, the entered value and the
            // storage volume, and its result overwrites fQdot_N on the component.
            pGenerator.fQdot_N = Standard_Qdot_N_HeatedStorage(pGenerator.bQdot_N_Standard, pGenerator.fQdot_N, oWTSp.fV_s);
            // The efficiency is resolved before the month loop because every month divides by it.
            oGen.feta_k_100    = Standard_eta_k_100_HeatedStorage(oGen.beta_k_100_Standard, oGen.feta_k_100);


            // Month indices run 0 to 11.
            for (short mon = 0; mon < 12; mon++)
            {
                // Guards the divisions below: when the efficiency or the month's usage days are
                // zero or negative, fQ_w_g_100 is not recomputed and keeps the value it already
                // held for that month.
                if (oGen.feta_k_100 * pOP.Monthly[mon].fd_nutz > 0)
                {
                    // Per-day loss share. Example: ff_HsHi 1.11, feta_k_100 0.9, fQ_w_outg 300,
                    // fd_nutz 30 gives (1.11 - 0.9) / 0.9 × 300 / 30 ≈ 2.33 per day.
                    pGenerator.fQ_w_g_100[mon] = (pGenerator.ff_HsHi - oGen.feta_k_100) / oGen.feta_k_100 * pOP.Monthly[mon].fQ_w_outg / pOP.Monthly[mon].fd_nutz;
                }
                // Multiplying back by the usage days cancels the division above, so fQ_x equals
                // the loss share times fQ_w_outg; in the example, 2.33 × 30 ≈ 70.
                pGenerator.ResultsEnergy.fQ_x[mon] = pGenerator.fQ_w_g_100[mon] * pOP.Monthly[mon].fd_nutz;
                // The same value is stored again as fQ_I_x, and no auxiliary energy is booked for
                // this generator.
                pGenerator.ResultsEnergy.fQ_I_x[mon] = pGenerator.ResultsEnergy.fQ_x[mon];
                pGenerator.ResultsEnergy.fQ_x_aux[mon] = 0.0f;
                // The generator hands on the whole DHW output, both as its total output and as its
                // DHW output.
                pGenerator.fQ_outg_g[mon] = pOP.Monthly[mon].fQ_w_outg;
                pGenerator.fQ_outg_w_g[mon] = pOP.Monthly[mon].fQ_w_outg;
            }
        }

        #endregion Heated_Storages
        #region Heat_Pumps

        /// <summary>
        /// Fills the heat-pump component's monthly results for heating, DHW or both. pType selects
        /// the context, and a heating call on a combined heat pump also covers DHW. Both
        /// operating-data arguments are cast to their heating or DHW subtypes, so the caller must
        /// pass the matching subtypes.
        /// </summary>
        protected internal virtual void Calculate_HeatPump_RV(P6ResidentialVentilation.P6HeatGeneratorHeatPumpComponent pHeatPump,
                                  P58HeatingDHWSystems.P58OperatingData pOP_Heating, P58HeatingDHWSystems.P58OperatingData pOP_DHW,
                                  DIN18599Enumerations.P58Enums.HeatingDHW pType,
                                  P0GeneralModel.DIN18599Building pBuilding, P58HeatingDHWSystems.P5HeatGenerationUnit pUnit)
        {
            // enumeration for distinction of heating and DHW calculation (depending on context)
            
            P6ResidentialVentilation.P6HeatGeneratorHeatPump oGen = (P6ResidentialVentilation.P6HeatGeneratorHeatPump)pHeatPump.Generator;
            // Both bin-data objects are overwritten by list entries cast from the generator before
            // any field of them is read.
            P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin oBinDataHeating = new P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin();
            P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin oBinDataDHW = new P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin();
            // Each of these is assigned only in the branches that use it.
            P58HeatingDHWSystems.P5OperatingData oOP;
            P58HeatingDHWSystems.P8OperatingData oOP_DHW;

            // This default is replaced in every branch that does not return early.
            DIN18599Enumerations.P6Enums.RVSystem       enSystemHeating  = DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem;
            bool                bHeatRecovery_combined  = false;
            float               fTheta_i_h_soll_full    = 0.0f;
            float               ft_rv_mech_day_max      = 0.0f;
            // These monthly arrays hold the merged inputs. Every later loop reads them instead of
            // the operating data.
            P0GeneralModel.P0MonthlyValue fVdot_mech_mth_comb    = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue feta_WUET_mth_comb     = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue ftheta_e_comb          = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue ft_rv_mech_mth_max     = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue fVdot_mech_ABL_mth_max = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue fQ_w_outg_comb         = new P0GeneralModel.P0MonthlyValue();
            P0GeneralModel.P0MonthlyValue fQ_x_outg_comb         = new P0GeneralModel.P0MonthlyValue();
            bool    bHeating       = false;
            bool    bDHW           = false;

            // short dimension: number of temperature bins
            short nNoOfTempBins;
            #region Check context

            // An invalid pType returns before anything on the component is written.
            if (pType == DIN18599Enumerations.P58Enums.HeatingDHW.Heating)
            {
                bHeating = true;

                // A combined heat pump serves heating and DHW from one machine, so both operating
                // data sets are merged.
                if (pHeatPump.bCombinedHeatPump)
                {
                    bDHW = true;

                    oOP = (P58HeatingDHWSystems.P5OperatingData)pOP_Heating;
                    oOP_DHW = (P58HeatingDHWSystems.P8OperatingData)pOP_DHW;
                    // This sets the flag on the caller's DHW operating data object, so code that
                    // later reads that object sees it.
                    oOP_DHW.bHeatPumpRV = true;    // Method: additional return air heating in dhw with heatpump

                    enSystemHeating = oOP.enRVSystem;
                    bHeatRecovery_combined = oOP.bHeatRecovery;
                    // The merged setpoint is the higher of the two. The daily runtime, monthly
                    // runtime and exhaust flow also take the higher value, and the outdoor
                    // temperature takes the lower value.
                    fTheta_i_h_soll_full = System.Math.Max(oOP.ftheta_i_h_soll, oOP_DHW.ftheta_i_h_soll);   

                    ft_rv_mech_day_max = System.Math.Max(oOP.ft_rv_mech_day, oOP_DHW.ft_rv_mech_day);

                    for (short mon = 0; mon < 12; mon++)
                    {
                        // Supply flow, heat-recovery efficiency and heating demand come only from
                        // the heating data. DHW demand comes only from the DHW data.
                        fVdot_mech_mth_comb[mon] = oOP.Monthly[mon].fVdot_mech_mth;
                        feta_WUET_mth_comb[mon] = oOP.Monthly[mon].feta_WUET_mth;
                        ftheta_e_comb[mon] = System.Math.Min(oOP.Monthly[mon].ftheta_e, oOP_DHW.Monthly[mon].ftheta_e);
                        ft_rv_mech_mth_max[mon] = System.Math.Max(oOP.Monthly[mon].ft_rv_mech_mth, oOP_DHW.Monthly[mon].ft_rv_mech_mth);
                        fVdot_mech_ABL_mth_max[mon] = System.Math.Max(oOP.Monthly[mon].fVdot_mech_ABL_mth, oOP_DHW.Monthly[mon].fVdot_mech_ABL_mth);
                        fQ_w_outg_comb[mon] = oOP_DHW.Monthly[mon].fQ_w_outg;
                        fQ_x_outg_comb[mon] = oOP.Monthly[mon].fQ_x_outg;
                    }
                }
                else
                {
                    // Heating without a combined pump: the DHW demand is zero, so no DHW share is
                    // served later.
                    oOP = (P58HeatingDHWSystems.P5OperatingData)pOP_Heating;
                    enSystemHeating = oOP.enRVSystem;
                    bHeatRecovery_combined = oOP.bHeatRecovery;
                    fTheta_i_h_soll_full = oOP.ftheta_i_h_soll;
                    ft_rv_mech_day_max = oOP.ft_rv_mech_day;
                    for (short mon = 0; mon < 12; mon++)
                    {
                        fVdot_mech_mth_comb[mon] = oOP.Monthly[mon].fVdot_mech_mth;
                        feta_WUET_mth_comb[mon] = oOP.Monthly[mon].feta_WUET_mth;
                        ftheta_e_comb[mon] = oOP.Monthly[mon].ftheta_e;
                        ft_rv_mech_mth_max[mon] = oOP.Monthly[mon].ft_rv_mech_mth;
                        fVdot_mech_ABL_mth_max[mon] = oOP.Monthly[mon].fVdot_mech_ABL_mth;
                        fQ_w_outg_comb[mon] = 0.0f;
                        fQ_x_outg_comb[mon] = oOP.Monthly[mon].fQ_x_outg;
                    }
                }
            }
            else if (pType == DIN18599Enumerations.P58Enums.HeatingDHW.DHW)
            {
                // DHW only: supply flow and recovery efficiency are zero, which makes the
                // heat-recovery term zero, and the heating demand is zero.
                bDHW = true;

                oOP_DHW = (P58HeatingDHWSystems.P8OperatingData)pOP_DHW;
                oOP_DHW.bHeatPumpRV = true;    // Method: additional return air heating in dhw with heatpump
                enSystemHeating = oOP_DHW.enRVSystem;
                bHeatRecovery_combined = oOP_DHW.bHeatRecovery;
                fTheta_i_h_soll_full = oOP_DHW.ftheta_i_h_soll;
                ft_rv_mech_day_max = oOP_DHW.ft_rv_mech_day;
                for (short mon = 0; mon < 12; mon++)
                {
                    fVdot_mech_mth_comb[mon] = 0.0f;
                    feta_WUET_mth_comb[mon] = 0.0f;
                    ftheta_e_comb[mon] = oOP_DHW.Monthly[mon].ftheta_e;
                    ft_rv_mech_mth_max[mon] = oOP_DHW.Monthly[mon].ft_rv_mech_mth;
                    fVdot_mech_ABL_mth_max[mon] = oOP_DHW.Monthly[mon].fVdot_mech_ABL_mth;
                    fQ_w_outg_comb[mon] = oOP_DHW.Monthly[mon].fQ_w_outg;
                    fQ_x_outg_comb[mon] = 0.0f;
                }
            }
            else
            {
                // invalid argument pType
                return;
            }

            #endregion

            #region Values per temperature bin

            // Standard confirmation
            if (oGen.bDataPerBin_Standard)
            {
                if (bHeating)
                {
                    // The standard table result replaces the generator's own heating bin list. It
                    // is requested only when heating is calculated.
                    oGen.DataPerBinHeating = Standard_DataPerBinRVHeating(enSystemHeating, oGen.enumHeatPumpRV, bHeatRecovery_combined, oGen.strObjectID, oGen.strName);
                }
                if (bDHW)
                {
                    // Likewise, the DHW bin list is replaced only when DHW is calculated.
                    oGen.DataPerBinDHW = Standard_DataPerBinRVDHW(enSystemHeating, oGen.enumHeatPumpRV, bHeatRecovery_combined, oGen.strObjectID, oGen.strName);
                }
            }


            nNoOfTempBins = 1;
            // The result array must cover the longer list. Example: three heating bins and one DHW
            // bin give three result entries.
            nNoOfTempBins = (short)System.Math.Max(oGen.DataPerBinHeating.Count, oGen.DataPerBinDHW.Count);
            // The error is raised only when an events interface exists, and the method continues
            // after it.
            if (nNoOfTempBins < 1)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    // no results per bin given, but at least one expected
                    theAdditionalInterfaces.theEvents.TriggerError(oGen.strObjectID, oGen.strName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0010", "Wärmepumpe: keine Datensätze (Temperaturklassen) mit Kennwerten angegeben.", true);
                }
            }

            // The heating loops read each entry of DataPerBinHeating, and the DHW loops read
            // entry 0 of DataPerBinDHW.
            pHeatPump.bin = new P6ResidentialVentilation.P6ResultsHeatPumpPerBin[nNoOfTempBins];
            // Each bin starts from a fresh result object, so the per-bin monthly fields start at
            // their initial values on every call.
            for (short bin = 0; bin < nNoOfTempBins; bin++)
            {
                pHeatPump.bin[bin] = new P6ResidentialVentilation.P6ResultsHeatPumpPerBin();
            }
            #endregion

            // At most one of these mode flags is set by the chain below. If no combination
            // matches, all stay false, no mode branch runs and the per-bin maxima keep their
            // initial values.
            bool bHeatingWater_PumpMech = false;
            bool bHeatingPumpMech_Elec = false;
            bool bWater = false;
            bool bHeatingElec = false;


            // check system:
            // and generation of heat
            if (enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.ExhaustSystem && oGen.enumHeatPumpRV == (short)DIN18599Enumerations.P6Enums.RVHeatPump.AirToWater)
            {
                // Exhaust system with an air-to-water pump.
                bWater = true;
            }
            else if ((enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem ||
                enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem) &&
                oGen.enumHeatPumpRV == (short)DIN18599Enumerations.P6Enums.RVHeatPump.AirToAirToWater)
            {
                // Supply-and-exhaust or air heating with an air-to-air-to-water pump. Because this
                // branch is tested first, it takes the air-heating case that the next condition
                // also lists.
                bHeatingPumpMech_Elec = true;
            }
            else if (enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.SupplyAndExhaustVentilationSystem &&
                oGen.enumHeatPumpRV == (short)DIN18599Enumerations.P6Enums.RVHeatPump.AirToWater
                || enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem &&
                oGen.enumHeatPumpRV == (short)DIN18599Enumerations.P6Enums.RVHeatPump.AirToAirToWater)
            {
                // && binds tighter than ||, so this reads as (supply-and-exhaust and air-to-water)
                // or (air heating and air-to-air-to-water).
                bHeatingWater_PumpMech = true;
            }
            else if (oGen.enumHeatPumpRV == (short)DIN18599Enumerations.P6Enums.RVHeatPump.AirToDHW)
            {
                // An air-to-DHW pump sets this flag whatever the ventilation system is.
                bHeatingElec = true;
            }


            #region Standard and default values

            // reheating losses:
            // if not provided based on standard table
            pHeatPump.ff_ce_WP_mth = Standard_f_ce_WP(pHeatPump.bf_ce_WP_mth_Standard, pHeatPump.ff_ce_WP_mth, pHeatPump.AmbientTemperature.ftheta_i, oGen.enumHeatPumpRV);
            // The reheater factor is needed only for heating. It is read later for air heating
            // systems.
            if (bHeating)
            {
                pHeatPump.ff_ce_NH_mth = Standard_f_ce_NH(pHeatPump.bf_ce_NH_mth_Standard, pHeatPump.ff_ce_NH_mth, pHeatPump.AmbientTemperature.ftheta_i, pHeatPump.bReheatingElectric);
            }

            // f_T depends on the merged setpoint, so in combined operation it uses the higher of
            // the two setpoints.
            pHeatPump.ff_T = theAdditionalInterfaces.theP6MethodParameters.Get_f_T(fTheta_i_h_soll_full, false);

            // f_theta, the volume-flow ratio and f_V enter only the heating formulas.
            if (bHeating)
            {
                pHeatPump.ff_theta = theAdditionalInterfaces.theP6MethodParameters.Get_f_theta(pHeatPump.ftheta_VA);
                pHeatPump.fRatioVolumeFlow = Standard_fRatioVolumeFlow(pHeatPump.bRatioVolumeFlow_Standard, pHeatPump.fRatioVolumeFlow);
                pHeatPump.ff_V = theAdditionalInterfaces.theP6MethodParameters.Get_f_V(pHeatPump.fRatioVolumeFlow);
            }
            #endregion Standard and default values

            // DHW is handled before heating in each month because heating's on-time and capacity
            // are reduced by what DHW has taken.
            for (short mon = 0; mon < 12; mon++)
            {
                // Calculation of heat output provided by heat pump
                if ((bHeating && (bHeatingPumpMech_Elec | bHeatingElec)) & bHeatRecovery_combined)
                {
                    // Heat-recovery output. Example: flow 100, efficiency 0.8, setpoint 20 and
                    // outdoor 0, monthly runtime 31, daily runtime 24 give 100 × 0.8 × 20 × 31 ×
                    // 24 × 0.34 / 1000 ≈ 404.7 kWh. The bitwise | and & on bools give the same
                    // result as || and &&.
                    pHeatPump.fQ_rv_h_outg_WUET[mon] = fVdot_mech_mth_comb[mon] * feta_WUET_mth_comb[mon] * (fTheta_i_h_soll_full - ftheta_e_comb[mon]) * ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max * 0.34f / 1000.0f; // 1/1000 = Wh -> kWh
                }
                else
                {
                    // Outside that case the recovery output is zero, so the later subtractions of
                    // it remove nothing.
                    pHeatPump.fQ_rv_h_outg_WUET[mon] = 0.0f;
                }

                if (bDHW)
                {
                    // DHW always uses only the first DHW bin.
                    for (short bin = 0; bin < 1; bin++)
                    {
                        oBinDataDHW = (P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin)oGen.DataPerBinDHW[bin];
                        // Maximum available heat depends on usage mode
                        #region Calculations depending on usage mode
                        if (bWater)
                        {
                            // DHW may run for the whole mechanical runtime: monthly runtime times
                            // daily runtime.
                            pHeatPump.bin[bin].ft_on_w_max_i[mon] = ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max;
                            // Example: fp_el_x_WP_i 0.35, exhaust flow 120, f_T 1.0, COP 3 and
                            // on-time 744 give 0.35 × 120 × 1.0 × 3 × 744 / 1000 ≈ 93.7 kWh.
                            pHeatPump.bin[bin].fQ_rv_w_outg_max_i[mon] = oBinDataDHW.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ff_T * oBinDataDHW.fCOP_t_x_i *
                                pHeatPump.bin[bin].ft_on_w_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh
                        }
                        else if (bHeatingPumpMech_Elec)
                        {
                            // In this mode no DHW maximum is set for the bin. The zero-or-earlier
                            // values are then summed below.
                            if (theAdditionalInterfaces.theEvents != null) // shouldn't be possible
                            {
                                theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0024",
                                    true);
                            }
                        }
                        else if (bHeatingWater_PumpMech)
                        {
                            pHeatPump.bin[bin].ft_on_w_max_i[mon] = ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max;
                            pHeatPump.bin[bin].fQ_rv_w_outg_max_i[mon] = oBinDataDHW.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ff_T * oBinDataDHW.fCOP_t_x_i * pHeatPump.bin[bin].ft_on_w_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh;
                        }
                        else if (bHeatingElec)
                        {
                            pHeatPump.bin[bin].ft_on_w_max_i[mon] = ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max;
                            pHeatPump.bin[bin].fQ_rv_w_outg_max_i[mon] = oBinDataDHW.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ff_T * oBinDataDHW.fCOP_t_x_i * pHeatPump.bin[bin].ft_on_w_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh
                        }
                        #endregion Calculations depending on usage mode
                        // These totals are added to, not assigned, so the component's monthly
                        // totals must start at zero for the result to be the bin sum.
                        pHeatPump.fQ_rv_w_outg_max[mon] += pHeatPump.bin[bin].fQ_rv_w_outg_max_i[mon];
                        pHeatPump.ft_on_w_max[mon] += pHeatPump.bin[bin].ft_on_w_max_i[mon];
                    }
                    if (bHeatingWater_PumpMech)
                    {
                        // In this mode the month's heat-recovery output is taken off the DHW
                        // capacity before the demand is matched.
                        pHeatPump.fQ_rv_w_outg_max[mon] -= pHeatPump.fQ_rv_h_outg_WUET[mon]; // re-establish condition for water heating pump
                    }

                    // The clamp keeps the subtraction from leaving a negative capacity.
                    pHeatPump.fQ_rv_w_outg_max[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_w_outg_max[mon]);

                    #region Additional heating

                    // When demand exceeds capacity, the pump delivers its maximum at full on-time
                    // and the rest is left as remaining demand. Example: demand 250 and maximum
                    // 200 leave 50 remaining.
                    if (fQ_w_outg_comb[mon] > pHeatPump.fQ_rv_w_outg_max[mon])
                    {
                        pHeatPump.fQ_rv_w_outg[mon] = pHeatPump.fQ_rv_w_outg_max[mon];
                        pHeatPump.fQ_w_outg_remaining[mon] = (float)System.Math.Max(0.0f, fQ_w_outg_comb[mon] - pHeatPump.fQ_rv_w_outg[mon]);
                        pHeatPump.ft_on_w[mon] = pHeatPump.ft_on_w_max[mon];
                    }
                    else if (fQ_w_outg_comb[mon] <= pHeatPump.fQ_rv_w_outg_max[mon])
                    {
                        // Otherwise the whole demand is served and nothing remains.
                        pHeatPump.fQ_rv_w_outg[mon] = fQ_w_outg_comb[mon];
                        pHeatPump.fQ_w_outg_remaining[mon] = 0.0f;
                        // On-time scales with the share of capacity used. Example: 150 of 200 with
                        // a maximum of 744 gives 558. With zero capacity, ft_on_w is not written.
                        if (pHeatPump.fQ_rv_w_outg_max[mon] > 0.0f)
                        {
                            pHeatPump.ft_on_w[mon] = (pHeatPump.fQ_rv_w_outg[mon] / pHeatPump.fQ_rv_w_outg_max[mon]) * pHeatPump.ft_on_w_max[mon];
                        }
                    }
                    #endregion Additional heating
                }

                if (bHeating)
                {
                    // The result array holds at least this many entries because its size is the
                    // larger of the two list counts.
                    for (short bin = 0; bin < oGen.DataPerBinHeating.Count; bin++)
                    {
                        oBinDataHeating = (P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin)oGen.DataPerBinHeating[bin];
                        // determine max heat output per bin:
                        // Maximum available heat depends on usage mode
                        #region Calculations depending on usage mode
                        if (bWater)
                        {
                            // Heating gets the runtime left after DHW. Example: 744 - 558 = 186
                            // per bin.
                            pHeatPump.bin[bin].ft_on_h_max_i[mon] = ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max - pHeatPump.ft_on_w[mon];
                            // Same form as the DHW formula, but with f_theta and the heating
                            // efficiency fepsilon_el_h_WP_i in place of the COP.
                            pHeatPump.bin[bin].fQ_rv_x_outg_max_i[mon] = oBinDataHeating.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ff_T * pHeatPump.ff_theta *
                                oBinDataHeating.fepsilon_el_h_WP_i * pHeatPump.bin[bin].ft_on_h_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh

                        }
                        else if (bHeatingPumpMech_Elec)
                        {
                            // first calculate t_on_h_max. From this t_on_max needed
                            // ON-time of heat pump per month and DataSet
                            pHeatPump.bin[bin].ft_on_h_max_i[mon] = theAdditionalInterfaces.theP6MethodParameters.Get_t_on_h_max_i(bin, mon);

                            // heat output heat pump max
                            pHeatPump.bin[bin].fQ_rv_x_outg_max_i[mon] = oBinDataHeating.fp_el_x_WP_i * fVdot_mech_mth_comb[mon] * pHeatPump.ff_T * pHeatPump.ff_V *
                                oBinDataHeating.fepsilon_el_h_WP_i * pHeatPump.bin[bin].ft_on_h_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh
                        }
                        else if (bHeatingWater_PumpMech)
                        {
                            // Same on-time rule as the exhaust-system case: whatever runtime DHW
                            // has left.
                            pHeatPump.bin[bin].ft_on_h_max_i[mon] = ft_rv_mech_mth_max[mon] * ft_rv_mech_day_max - pHeatPump.ft_on_w[mon];
                            // Capacity uses the exhaust flow and f_theta, as in the exhaust-system
                            // case.
                            pHeatPump.bin[bin].fQ_rv_x_outg_max_i[mon] = oBinDataHeating.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ff_T * pHeatPump.ff_theta *
                                oBinDataHeating.fepsilon_el_h_WP_i * pHeatPump.bin[bin].ft_on_h_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh
                        }
                        else if (bHeatingElec)
                        {
                            // first calculate t_on_h_max. From this t_on_max needed
                            // ON-time of heat pump per month and DataSet
                            pHeatPump.bin[bin].ft_on_h_max_i[mon] = theAdditionalInterfaces.theP6MethodParameters.Get_t_on_h_max_i(bin, mon);

                            // heat output heat pump max
                            pHeatPump.bin[bin].fQ_rv_x_outg_max_i[mon] = oBinDataHeating.fp_el_x_WP_i * fVdot_mech_mth_comb[mon] * pHeatPump.ff_T * pHeatPump.ff_V *
                                oBinDataHeating.fepsilon_el_h_WP_i * pHeatPump.bin[bin].ft_on_h_max_i[mon] / 1000.0f; // 1/1000 = Wh -> kWh;
                        }
                        #endregion Calculations depending on usage mode
                        // As with DHW, the bin values are added onto the component's monthly
                        // totals.
                        pHeatPump.fQ_rv_h_outg_max[mon] += pHeatPump.bin[bin].fQ_rv_x_outg_max_i[mon];
                        pHeatPump.ft_on_h_max[mon] += pHeatPump.bin[bin].ft_on_h_max_i[mon];
                    }
                    // In these modes the DHW heat already served uses the same capacity, so it is
                    // taken off heating's maximum.
                    if (bWater || bHeatingWater_PumpMech || bHeatingElec)
                    {
                        pHeatPump.fQ_rv_h_outg_max[mon] -= pHeatPump.fQ_rv_w_outg[mon];
                    }
                    else if (bHeatingPumpMech_Elec)
                    {
                        // In the mechanical-electric mode the heat-recovery output is taken off
                        // instead.
                        pHeatPump.fQ_rv_h_outg_max[mon] -= pHeatPump.fQ_rv_h_outg_WUET[mon];
                    }
                    // Clamped so that a large DHW or recovery share cannot leave a negative
                    // maximum.
                    pHeatPump.fQ_rv_h_outg_max[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_h_outg_max[mon]);

                    #region Additional heating

                    // Same split as for DHW. Example: heating demand 500 and maximum 320 serve
                    // 320, leave 180 remaining and use the full on-time.
                    if (fQ_x_outg_comb[mon] > pHeatPump.fQ_rv_h_outg_max[mon])
                    {
                        pHeatPump.fQ_rv_h_outg[mon] = pHeatPump.fQ_rv_h_outg_max[mon];
                        pHeatPump.fQ_h_outg_remaining[mon] = (float)System.Math.Max(0.0f, fQ_x_outg_comb[mon] - pHeatPump.fQ_rv_h_outg[mon]);
                        pHeatPump.ft_on_h[mon] = pHeatPump.ft_on_h_max[mon];
                    }
                    else if (fQ_x_outg_comb[mon] <= pHeatPump.fQ_rv_h_outg_max[mon])
                    {
                        // Demand within capacity is served in full.
                        pHeatPump.fQ_rv_h_outg[mon] = fQ_x_outg_comb[mon];
                        pHeatPump.fQ_h_outg_remaining[mon] = 0.0f;
                        if (pHeatPump.fQ_rv_h_outg_max[mon] > 0.0f)
                        {
                            // Proportional on-time. With zero capacity, ft_on_h is left unwritten.
                            pHeatPump.ft_on_h[mon] = (pHeatPump.fQ_rv_h_outg[mon] / pHeatPump.fQ_rv_h_outg_max[mon]) * pHeatPump.ft_on_h_max[mon];
                        }
                    }

                    #endregion Additional heating
                }
            }

            #region Pump energy demand
            // Local sums start at zero on every call, unlike the component totals above.
            float[] fsum_p_el_rv_heat_per_bin = new float[12];
            float[] fsum_p_el_rv_dhw_per_bin = new float[12];
            
            for (short mon = 0; mon < 12; mon++)
            {
                if (bDHW)
                {
                    // As before, only the first DHW bin is used.
                    for (short bin = 0; bin < 1; bin++)
                    {
                        oBinDataDHW = (P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin)oGen.DataPerBinDHW[bin];

                        // Electric input is power times exhaust flow times the DHW on-time
                        // actually used. The mechanical-electric mode adds nothing here.
                        if (bWater || bHeatingWater_PumpMech || bHeatingElec)
                        {
                            // mechanical AB flow
                            fsum_p_el_rv_dhw_per_bin[mon] += oBinDataDHW.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ft_on_w[mon] / 1000.0f; // 1/1000 = Wh -> kWh 
                        }
                    }
                    
                    // Regained heat is the served DHW heat minus its electric input, floored at
                    // zero. Example: 150 - 20 = 130.
                    pHeatPump.fQ_rv_w_reg[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_w_outg[mon] - fsum_p_el_rv_dhw_per_bin[mon]);
                }
                if (bHeating)
                {
                    for (short bin = 0; bin < oGen.DataPerBinHeating.Count; bin++)
                    {
                        // Every heating bin adds its own power term, multiplied by the month's
                        // total heating on-time.
                        oBinDataHeating = (P6ResidentialVentilation.P6HeatGeneratorHeatPumpDataPerBin)oGen.DataPerBinHeating[bin];
                        // Modes that work on exhaust air use the exhaust flow.
                        if (bWater || bHeatingWater_PumpMech || bHeatingElec)
                        {
                            // mechanical AB flow
                            fsum_p_el_rv_heat_per_bin[mon] += oBinDataHeating.fp_el_x_WP_i * fVdot_mech_ABL_mth_max[mon] * pHeatPump.ft_on_h[mon] / 1000.0f; // 1/1000 = Wh -> kWh 
                        }
                        else if (bHeatingPumpMech_Elec)
                        {
                            // mechanical water flow
                            fsum_p_el_rv_heat_per_bin[mon] += oBinDataHeating.fp_el_x_WP_i * fVdot_mech_mth_comb[mon] * pHeatPump.ft_on_h[mon] / 1000.0f; // 1/1000 = Wh -> kWh 
                        }
                    }
                    
                    // Regained heating heat, floored at zero in the same way as for DHW.
                    pHeatPump.fQ_rv_h_reg[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_h_outg[mon] - fsum_p_el_rv_heat_per_bin[mon]);
                }
            }
            #endregion Pump energy demand

            // Relevant for system type: AirHeatingSystem: handling of heating with electric heat battery
            if (bHeating && enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
            {
                // In air heating systems, the heating demand the pump could not cover is assigned
                // to the reheater.
                for (short mon = 0; mon < 12; mon++)
                {
                    // Requires the remaining demand computed in the first month loop.
                    pHeatPump.fQ_rv_h_outg_NH[mon] = pHeatPump.fQ_h_outg_remaining[mon];
                }
            }

            for (short mon = 0; mon < 12; mon++)
            {
                // Heat loss of systems and generators: modified input with losses -> original output
                if (bDHW)
                {
                    // Generation loss is the month's f_ce_WP factor times the served heat.
                    // Example: 0.1 × 150 = 15. It is added onto the energy results, so earlier
                    // contents of those results are kept.
                    pHeatPump.fQ_rv_w_g_WP[mon] = pHeatPump.ff_ce_WP_mth[mon] * pHeatPump.fQ_rv_w_outg[mon];
                    // add to Gen and Pump Q_g output, in DHW-only mode as well
                    pHeatPump.ResultsEnergy.fQ_x[mon] += pHeatPump.fQ_rv_w_g_WP[mon];
                    // The same loss is also added to fQ_I_x.
                    pHeatPump.ResultsEnergy.fQ_I_x[mon] += pHeatPump.fQ_rv_w_g_WP[mon];
                }
                if (bHeating)
                {
                    // Heating loss uses the same factor applied to served heating heat.
                    pHeatPump.fQ_rv_h_g_WP[mon] = pHeatPump.ff_ce_WP_mth[mon] * pHeatPump.fQ_rv_h_outg[mon];
                    // add to Gen and Pump Q_g output
                    pHeatPump.ResultsEnergy.fQ_x[mon] += pHeatPump.fQ_rv_h_g_WP[mon];
                    pHeatPump.ResultsEnergy.fQ_I_x[mon] += pHeatPump.fQ_rv_h_g_WP[mon];
                    if (enSystemHeating == DIN18599Enumerations.P6Enums.RVSystem.AirHeatingSystem)
                    {
                        // The reheater loss is computed here only for air heating systems.
                        pHeatPump.fQ_rv_h_g_NH[mon] = pHeatPump.ff_ce_NH_mth[mon] * pHeatPump.fQ_rv_h_outg_NH[mon];
                    }
                    // The reheater loss field is added for every heating case, including systems
                    // where this method does not compute it.
                    pHeatPump.ResultsEnergy.fQ_x[mon] += pHeatPump.fQ_rv_h_g_NH[mon];
                    pHeatPump.ResultsEnergy.fQ_I_x[mon] += pHeatPump.fQ_rv_h_g_NH[mon];
                }
            }


            // This loop needs the served heat, generation losses and regained heat from the loops
            // above.
            for (short mon = 0; mon < 12; mon++)
            {
                // calulate losses
                if (bDHW)
                {
                    // additional heat losses compared to provided heat on neu/old generation bilanzkreis
                    pHeatPump.fQ_rv_w_f_WP[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_w_outg[mon] + pHeatPump.fQ_rv_w_g_WP[mon] - pHeatPump.fQ_rv_w_reg[mon]);
                }
                // Heating losses follow the same rule as DHW: output plus generation loss minus
                // regained heat, floored at zero.
                if (bHeating)
                {
                    // additional heat losses compared to provided heat on neu/old generation bilanzkreis
                    pHeatPump.fQ_rv_h_f_WP[mon] = (float)System.Math.Max(0.0f, pHeatPump.fQ_rv_h_outg[mon] + pHeatPump.fQ_rv_h_g_WP[mon] - pHeatPump.fQ_rv_h_reg[mon]);
                }

                // plus Extraction heat
                pHeatPump.fQ_outg_g[mon] = (float)System.Math.Max(0.0f, fQ_x_outg_comb[mon] + fQ_w_outg_comb[mon]);
                // The split outputs pass on the merged demands unchanged. A zeroed side, such as
                // heating demand in a DHW-only call, contributes nothing.
                pHeatPump.fQ_outg_h_g[mon] = fQ_x_outg_comb[mon];
                pHeatPump.fQ_outg_w_g[mon] = fQ_w_outg_comb[mon];
            }
        }

        #endregion Heat_Pumps

        #endregion Methods
    }
#endregion Calculations_Heating_DHW_fresh_water
}
