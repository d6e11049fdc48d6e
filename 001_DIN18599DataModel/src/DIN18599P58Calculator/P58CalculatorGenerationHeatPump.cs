/*
 * Computes the monthly heating balance of a heat pump generator and writes it back to the heat
 * pump component, the operating data and the generator. The calculation splits the year into four
 * source-temperature bins. It first settles temperatures, bin data and heating-degree-hour tables.
 * It then derives for each bin and month the time shares, backup shares, capacities and COPs, then
 * running times and delivered heat. After that it works out a load factor per month, final energy,
 * backup heat and seasonal performance factors. Many steps read arrays filled by earlier steps, so
 * their order matters, and the design set-point temperature in pOP is swapped in for the run and
 * restored at the end.
 */
using System;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using P0GeneralModel = DIN18599DataModel.P0GeneralModel;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599Utilities = DIN18599DataModel.DIN18599Utilities;

namespace DIN18599P58Calculator
{
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
    {
        /// <summary>
        /// Heat pump calculation
        /// </summary>
        /// <param name="pHeatPump">Pointer to the heat pump.</param>
        /// <param name="pOP">Pointer to the operating data.</param>
        /// <param name="pBuilding">The building.</param>
        protected internal override void Calculate_HeatPump_heating(P58HeatingDHWSystems.P58HeatGeneratorHeatPumpComponent pHeatPump, P58HeatingDHWSystems.P5OperatingData pOP, P0GeneralModel.DIN18599Building pBuilding)
        {
            // The cast throws InvalidCastException if the component's Generator is not a
            // P58HeatGeneratorHeatPump.
            P58HeatingDHWSystems.P58HeatGeneratorHeatPump pGenerator = (P58HeatingDHWSystems.P58HeatGeneratorHeatPump)pHeatPump.Generator;

            int[] aDaysPerMonth = DIN18599Utilities.Utilities.GetDaysPerMonth();

            // ----- Innentemperatur
            float fOrgTheta = pOP.ftheta_i_h_soll;
            // A positive design set-point overrides the operating data's heating set-point for the
            // whole calculation; fOrgTheta holds the old value, which is written back at the very
            // end.
            if (pHeatPump.ftheta_i_soll_design > 0)
            {
                pOP.ftheta_i_h_soll = pHeatPump.ftheta_i_soll_design;
            }

            // Fixes the number of temperature bins; every bin loop below runs over indices 0 to 3.
            pHeatPump.sn_bin = 4;

            // Luft / Wasser, Luft / Luft
            bool bHeatPump_Air = (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Air || pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Water);
            // Any control type other than on/off counts as part-load capable, which later picks
            // the min/max capacity and COP rules.
            bool bHeatPump_PartLoad = (pGenerator.enumControlTypeHeatPump != P58HeatingTables.tableControlHeatPump.enumControlsHeatPump.OnOff);
            // A null entry means the manufacturer gave no data for that bin, so the standard
            // derivations for capacity and COP are used instead.
            bool bNoDataPerBin2_givenByManufacturer = (pGenerator.GetDataPerBin(2) == null);
            bool bNoDataPerBin3_givenByManufacturer = (pGenerator.GetDataPerBin(3) == null);
            bool bNoDataPerBin1_givenByManufacturer = (pGenerator.GetDataPerBin(1) == null);
            // The summer-fix load-factor formula is used only for heat pumps that deliver to
            // water.
            bool bUseSummerFix = (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Water ||
                                                       pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Water_Water ||
                                                       pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Brine_Water);
            // Air-to-air units always take the maximum-capacity COP when the part-load COP is
            // formed.
            bool bAlwaysCalculateAirSourceTemperature = (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Air);
            // ----- Intgrated heat storage
            if (pHeatPump.bIntegratedStorageHeating && pHeatPump.bQ_h_s_ExternalData == false && pHeatPump.bQ_h_s_Standard == true)
            {
                P58HeatingDHWSystems.P58StorageComponent pHStorage = pHeatPump.LinkedStorageHeating;
                // A missing linked storage raises an error event, but the calculation goes on; the
                // loop guard then skips the copy.
                if (pHStorage == null && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, 11, "P58_DataModel_Error_0012", true);
                }
                pHStorage = pHeatPump.LinkedStorageHeating;
                for (short sn_month = 0; pHStorage != null && sn_month < 12; sn_month++)
                {
                    // The storage's monthly losses are copied to the heat pump and taken off the
                    // heating output demand, so the heat pump covers less.
                    pHeatPump.fQ_h_s[sn_month] = pHStorage.ResultsEnergy.fQ_x[sn_month];
                    pOP.Monthly[sn_month].fQ_x_outg -= pHeatPump.fQ_h_s[sn_month];
                }
                // The storage results are reset after being moved, which keeps them from being
                // counted a second time in the storage's own results.
                pHStorage?.ResultsEnergy.Reset();
            }
            // Temperaturen der bivalenten BP und LT
            if (pHeatPump.bBivalentOperationHeating)
            {
                // Bivalence point and lower cut-off temperature get their standard values when
                // flagged, and only in bivalent operation.
                pHeatPump.ftheta_bp = Standard_theta_bp(pHeatPump.ftheta_bp, pHeatPump.btheta_bp_standard, pHeatPump.bQdot_N_Standard);
                pHeatPump.ftheta_ltc = Standard_theta_ltc(pHeatPump.ftheta_ltc, pHeatPump.btheta_ltc_standard);
            }
            // Gesamttemperatur bei welcher die Wärmepumpe direkt den Anlagenbedarf übernehmen kann.
            pHeatPump.ftheta_HG = Standard_theta_t(pHeatPump.ftheta_HG, pHeatPump.bCalculate_theta_HG, pHeatPump, pBuilding, pOP);
            // Kennlinie der Heizkreise
            Calculate_HeatPump_HeatingCircuit(pHeatPump, pOP);
            // A heating limit temperature below 8 °C only raises a warning; the calculation still
            // runs with it.
            if (pHeatPump.ftheta_HG < 8 && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, 30, "P58_Calculator_Warning_0013", "");
            }
            // ------------ POINT OF OPERATION HP
            CalculateStandard_Qdot_N_HP(pHeatPump, pOP, null);

            if (pGenerator.enumHeatPumpDrive == P58AdditionalTablesHeating.tableDriveOfHeatPump.enumHeatPumpDriveTypes.WorkingMachineDriven)
            {
                // Only working-machine-driven heat pumps need the drive-motor share, which later
                // scales final energy and fills fQ_rd_mot_g.
                pGenerator.fp_rd_mot = Standard_p_rd_mot(pGenerator.bp_rd_mot_Standard, pGenerator.fp_rd_mot);
            }
            // - Tabelle 20 DIN V 18599-5	Tabelle 21 DIN V 18599-5			Tabelle 22 DIN V 18599-5			Tabelle 23 DIN V 18599-5			Tabelle 24 DIN V 18599-5
            if (pGenerator.bDataPerBin_Standard)
            {
                // Standard bin data is chosen from drive type, heat pump type, air-to-air subtype
                // and generator age, and replaces any earlier per-bin data.
                pGenerator.DataPerBinHeating = Standard_ReadDataPerBin_Generation(
                    pGenerator.enumHeatPumpDrive, pGenerator.enumHeatPumpType, pGenerator.enumAirToAirHeatPumpType, pGenerator.sGeneratorAge,
                    pGenerator.strObjectID, pGenerator.strName, pGenerator.enControlTypeHeatPump);
            }
            // weitere Eigenschaften
            pGenerator.fdeltatheta_M = Standard_WP_deltatheta_M(pGenerator);

            // Heizgrad-Differenztage

            // DIN V 18599-5:2018-09 Abschnitt 6.4.4.3.5.2 (4)
            pHeatPump.fHDH_theta_HG.ImportFloatArray(
                theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH(pHeatPump.ftheta_HG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));

            // Diese Werte werden für den bivalenten Batrieb verwendet.
            pHeatPump.fHDH_t.ImportFloatArray(
                theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH(pHeatPump.ftheta_HG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
            if (pHeatPump.bBivalentOperationHeating)
            {
                // The hours at the bivalence point and at the cut-off temperature are needed only
                // in bivalent mode; fn_hours_theta_ltc feeds the part-parallel backup share.
                pHeatPump.fn_hours_theta_bp.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH(pHeatPump.ftheta_bp));
                pHeatPump.fn_hours_theta_ltc.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH(pHeatPump.ftheta_ltc));
                // Die Berechnungsvorschriften in DIN V 18599-5:2018-09 Abschnitt 6.4.4.3.5.2 (5) enthalten andere Funktionen
                //  fHDHtheta_HG(t) und fHDHtheta_i(t) als beim Referenzsheizsystem. Deshalb können die für den bivalenten Betrieb bestimmten
                //  Heizgrad-Differenztage nicht mit denjenigen übereinstimmen, die für die Bestimmung der Heizverlustzahl verwendet werden.
                pHeatPump.fHDH_theta_ltc.ImportFloatArray(
                    theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH(pHeatPump.ftheta_ltc, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
                pHeatPump.fHDH_theta_bp.ImportFloatArray(
                    theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HDH(pHeatPump.ftheta_bp, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
            }

            // Heating hours below the heating limit per month; they bound the combined running
            // time and form the summer-fix load-factor denominator.
            pHeatPump.fHH_t.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HHTk(pHeatPump.ftheta_HG));

            // Außentemperatur
            // - Umrechnungstemperaturen am Verdampfer der WP Luft-Wasser, Luft-Luft
            if (bHeatPump_Air)
            {
                // For air-source units the monthly operating hours are copied in before the source
                // temperature is computed from them.
                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    pHeatPump.AirSourceTemperature.ft_h[sn_month] = pOP.Monthly[sn_month].ft_x;
                }

                CalcAirSourceTemperature(pHeatPump.AirSourceTemperature, pBuilding, pHeatPump.bAirSourceIsOutsideTemperature);

                if (pHeatPump.bHeatExchangerBeforeHeatPump)
                {
                    // With a heat exchanger in front of the heat pump, the exhaust air cools
                    // toward the outside temperature by the monthly exchanger efficiency.
                    pHeatPump.feta_WUET = Standard_eta_WUET(pHeatPump.beta_WUET_Standard, pHeatPump.feta_WUET, pHeatPump.bGroundAirHeatExchange);
                    // Temperatur der Fortluft am Ausgang des Wärmeerzeugers
                    for (short sn_month = 0; sn_month < 12; sn_month++)
                    {
                        // Example: indoor 20 °C, outside 0 °C, efficiency 0.8 gives 20 - 20 * 0.8
                        // = 4 °C exhaust air, which then becomes the source temperature.
                        pHeatPump.ftheta_Fortluft[sn_month] = pHeatPump.AirSourceTemperature.ftheta_i[sn_month] - (pHeatPump.AirSourceTemperature.ftheta_i[sn_month] - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[sn_month]) * pHeatPump.feta_WUET[sn_month];
                        pHeatPump.AirSourceTemperature.ftheta_i[sn_month] = pHeatPump.ftheta_Fortluft[sn_month];
                    }
                }
            }
            // Umrechnungstemperaturen am Verdampfer der WP
            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                // Each bin gets its fixed operating-point temperature and a source temperature
                // that depends on heat pump type, brine source and any user-given source
                // temperature.
                pHeatPump.bin[sn_bin].ftheta_OperatingPoint_i = theAdditionalInterfaces.theP58MethodParameters.Get_theta_OperatingPoint(sn_bin);
                pHeatPump.bin[sn_bin].ftheta_source_i = Get_theta_Source_i(
                    pGenerator.enumHeatPumpType, pHeatPump.bin[sn_bin], pHeatPump.AirSourceTemperature,
                    pGenerator.enumBrineSourceType, pHeatPump.bThetaSource_Standard, pHeatPump.fThetaSource);
            }

            if (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Air)
            {
                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    // Air-to-air units get a fixed 21 °C flow temperature for every month; the
                    // load factor f_LG below reads this value.
                    pOP.Monthly[sn_month].ftheta_VL = 21.0f;
                }
            }


            // --- Isolated Hot Water Storage needed for Summer Fix
            CalcHeatPumpStorageForSummerFix(pHeatPump, pGenerator, pOP);


            // ------------------ start month based
            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                // Spreizungskorrekturfaktor
                if (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Water ||
                    pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Brine_Water ||
                    pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Water_Water)
                {
                    // The spread correction depends on the month's temperature spread and the
                    // generator's rated spread fdeltatheta_M; other types use a factor of 1.
                    pHeatPump.fdeltatheta_B[sn_month] = GetCorrectionFactor_deltatheta_B(pHeatPump, pGenerator, pOP, sn_month);

                    pHeatPump.ff_deltatheta[sn_month] = theAdditionalInterfaces.theP58MethodParameters.Get_f_deltatheta(pHeatPump.fdeltatheta_B[sn_month], pGenerator.fdeltatheta_M);
                }
                else
                {
                    pHeatPump.ff_deltatheta[sn_month] = 1;
                }
                // Temperaturen der WP (COP, Heizleistung...) werden hier angepasst für die Berechnungstemperaturen
                for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
                {
                    // The COP and the capacity fPhi_g_i are both scaled by the same factor. The
                    // capacity is overwritten in place, so all later steps see the corrected
                    // value.
                    pHeatPump.bin[sn_bin].fCOP_T_i[sn_month] = pHeatPump.bin[sn_bin].fCOP_i[sn_month] * pHeatPump.ff_deltatheta[sn_month];
                    pHeatPump.bin[sn_bin].fPhi_g_i[sn_month] = pHeatPump.bin[sn_bin].fPhi_g_i[sn_month] * pHeatPump.ff_deltatheta[sn_month];
                    // The electrical power per bin follows as corrected capacity divided by
                    // corrected COP.
                    pHeatPump.bin[sn_bin].P_cor_cal[sn_month] = pHeatPump.bin[sn_bin].fPhi_g_i[sn_month] / pHeatPump.bin[sn_bin].fCOP_T_i[sn_month];  // bin.P_cor_cal existiert nicht in DIN 18599.  Nur P_cor und P_cor_std bestehen in der Norm.
                }
            }

            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                if (bHeatPump_Air)
                {
                    // Air-source units spread the year over all four bins by source temperature,
                    // each with its own time shares and bin limits.
                    oBin.ft_i.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_t_i(sn_bin));
                    oBin.ftheta_uG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_lower(sn_bin);
                    oBin.ftheta_oG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_upper(sn_bin);
                }
                else if (sn_bin == 0)
                {
                    // For the other source types bin 0 spans the whole range, from bin 0's lower
                    // limit to bin 3's upper limit, with the time shares of all bins.
                    oBin.ft_i.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_t_i_all());
                    oBin.ftheta_uG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_lower(0);
                    oBin.ftheta_oG = theAdditionalInterfaces.theP58MethodParameters.Get_theta_upper(3);
                }
                else
                {
                    // The unused bins get no hours and limits of 98/99 °C. A bivalence point below
                    // 98 °C therefore gives them a zero backup share in the parallel case.
                    oBin.ft_i.SetConstantValues(0);
                    oBin.ftheta_uG = 98;
                    oBin.ftheta_oG = 99;
                }
            }

            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                // The last-bin flag is passed so the degree-hour function can treat the top bin's
                // upper limit in its own way.
                oBin.HDH_theta_uG.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2018(oBin.ftheta_uG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i, (sn_bin == pHeatPump.sn_bin - 1)));
                oBin.HDH_theta_oG.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HDH_theta_x_2018(oBin.ftheta_oG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i, (sn_bin == pHeatPump.sn_bin - 1)));

                // The bin exponents m and n are set before the DH and H_bin tables that take them
                // as inputs.
                oBin.fm = Get_m(pHeatPump, sn_bin);
                oBin.fn = Get_n(pHeatPump, sn_bin);

                oBin.DH_theta_uG.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_DH(oBin.ftheta_uG, pHeatPump.ftheta_HG, pHeatPump.ftheta_i));
                oBin.H_bin.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_Hbin(oBin.ftheta_uG, oBin.ftheta_oG, pHeatPump.ftheta_HG, oBin.fm, oBin.fn));
                oBin.DH_bin.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_DHbin(oBin.ftheta_uG, oBin.ftheta_oG, pHeatPump.ftheta_HG, oBin.ftheta_OperatingPoint_i, oBin.fm, oBin.fn, pHeatPump.ftheta_i));
                // Bivalenter Betrieb
                if (pHeatPump.bBivalentOperationHeating)
                {
                    // Backup modes other than the three cases below leave fKappa_bu_h as it was.
                    switch (pHeatPump.enumBackupHeatingMode)
                    {
                        case P58AdditionalTablesHeating.tableHeatingMode.enumHeatingModes.parallel_BackupHeatingSystemOn:
                            for (short I = 0; I < 12; I++)
                            {
                                // A month with no degree hours up to the heating limit gets no
                                // backup share, which also keeps the division below away from
                                // zero.
                                if (pHeatPump.fHDH_theta_HG[I] < 0.0001f)
                                {
                                    oBin.fKappa_bu_h[I] = 0;
                                }
                                else if (pHeatPump.ftheta_bp < oBin.ftheta_uG)
                                {
                                    oBin.fKappa_bu_h[I] = 0;
                                }
                                else if (pHeatPump.ftheta_bp <= oBin.ftheta_oG)
                                {
                                    // If the bivalence point lies inside the bin, the backup
                                    // covers the degree hours from the lower limit up to the
                                    // bivalence point. This is the bin's share of all degree hours
                                    // up to the heating limit.
                                    oBin.fKappa_bu_h[I] = (pHeatPump.fHDH_theta_bp[I] - oBin.HDH_theta_uG[I] + (oBin.DH_theta_uG[I] / oBin.fm)) / pHeatPump.fHDH_theta_HG[I];
                                }
                                else
                                {
                                    // If the bivalence point lies above the bin, the backup covers
                                    // the whole bin's degree hours.
                                    oBin.fKappa_bu_h[I] = ((oBin.HDH_theta_oG[I] - oBin.HDH_theta_uG[I] + (oBin.DH_theta_uG[I] / oBin.fm))) / pHeatPump.fHDH_theta_HG[I];
                                }
                            }
                            break;
                        case P58AdditionalTablesHeating.tableHeatingMode.enumHeatingModes.alternarive_BackupHeatingSystemOn:
                        case P58AdditionalTablesHeating.tableHeatingMode.enumHeatingModes.partParallel_BackupHeatingSystemOn:
                            // These monthly hour tables are built anew for each bin and are used
                            // by the alternative and part-parallel formulas only.
                            P0MonthlyValue oHH_theta_bp_1 = new P0MonthlyValue();
                            P0MonthlyValue oHH_uG_1 = new P0MonthlyValue();
                            P0MonthlyValue oH_uG_1 = new P0MonthlyValue();
                            P0MonthlyValue oHH_oG_1 = new P0MonthlyValue();
                            P0MonthlyValue oH_oG_1 = new P0MonthlyValue();

                            oHH_theta_bp_1.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH(pHeatPump.ftheta_bp));
                            oHH_uG_1.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH(oBin.ftheta_uG));
                            oH_uG_1.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_H(oBin.ftheta_uG));
                            oHH_oG_1.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_HH(oBin.ftheta_oG));
                            oH_oG_1.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_HP2018_H(oBin.ftheta_oG));

                            for (short I = 0; I < 12; I++)
                            {
                                if (pHeatPump.ftheta_bp < oBin.ftheta_uG)
                                {
                                    oBin.fKappa_bu_h[I] = 0;
                                }
                                else if (pHeatPump.ftheta_bp <= oBin.ftheta_oG)
                                {
                                    // In alternative mode the heat pump's part between the lower
                                    // limit and the bivalence point, weighted by set-point minus
                                    // bivalence point, is taken off the backup degree hours.
                                    oBin.fKappa_bu_h[I] = (pHeatPump.fHDH_theta_bp[I] - oBin.HDH_theta_uG[I] +
                                        (oBin.DH_theta_uG[I] / oBin.fm) -
                                        (pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp) * (oHH_theta_bp_1[I] - oHH_uG_1[I] + (oH_uG_1[I] / oBin.fm))) / pHeatPump.fHDH_theta_HG[I];
                                    // The negated test sets negative results and NaN to zero.
                                    if (!(oBin.fKappa_bu_h[I] >= 0))
                                    {
                                        oBin.fKappa_bu_h[I] = 0;
                                    }
                                }
                                else
                                {
                                    // For a bin wholly below the bivalence point, the bin's degree
                                    // hours minus the heat pump's share weighted by the hour
                                    // tables give the backup share.
                                    oBin.fKappa_bu_h[I] = (oBin.DH_bin[I] -
                                            (pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp) * (oHH_oG_1[I] - oHH_uG_1[I] + (oH_uG_1[I] / oBin.fm) -
                                            ((1 - 1 / oBin.fn) * oH_oG_1[I]))) / pHeatPump.fHDH_theta_HG[I];
                                    if (!(oBin.fKappa_bu_h[I] >= 0))
                                    {
                                        oBin.fKappa_bu_h[I] = 0;
                                    }
                                }
                            }
                            if (pHeatPump.enumBackupHeatingMode == P58AdditionalTablesHeating.tableHeatingMode.enumHeatingModes.partParallel_BackupHeatingSystemOn)
                            {
                                for (short I = 0; I < 12; I++)
                                {
                                    if (pHeatPump.ftheta_ltc < oBin.ftheta_uG)
                                    {
                                        oBin.fKappa_bu_h[I] += 0;
                                    }
                                    else if (pHeatPump.ftheta_ltc <= oBin.ftheta_oG)
                                    {
                                        // Part-parallel mode adds the hours between the bin's
                                        // lower limit and the cut-off temperature, weighted by the
                                        // set-point minus the bivalence point.
                                        oBin.fKappa_bu_h[I] += (pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp) * (pHeatPump.fn_hours_theta_ltc[I] - oHH_uG_1[I] + (oH_uG_1[I] / oBin.fm)) / pHeatPump.fHDH_theta_HG[I];
                                    }
                                    else
                                    {
                                        oBin.fKappa_bu_h[I] += (pOP.ftheta_i_h_soll - pHeatPump.ftheta_bp) * oBin.H_bin[I] / pHeatPump.fHDH_theta_HG[I];
                                    }
                                }
                            }
                            break;
                    }
                }
                else
                {
                    // Monovalenter Betrieb
                    oBin.fn_hours_i.ImportFloatArray(theAdditionalInterfaces.theP58MethodParameters.Get_n_hours_i_2011(oBin.ftheta_uG, oBin.ftheta_oG, sn_bin == 0, sn_bin == pHeatPump.sn_bin - 1));
                    // In monovalent operation the heat pump covers everything, so every month's
                    // backup share is zero.
                    oBin.fKappa_bu_h.SetConstantValues(0);
                }
            }

            // Anteil des gesamten Jahres, rund um die Uhr, wobei die Wärmepumpe die "Heizgrenztemperatur gleichsetzt" und somit den Heizkreis versorgt.
            pHeatPump.fHDH_t.Reset();
            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    // fHDH_t becomes the sum of DH_bin over all bins; this total turns each bin's
                    // DH_bin into a fraction.
                    pHeatPump.fHDH_t[sn_month] += oBin.DH_bin[sn_month];
                }
            }

            // Anteil des gesamten Jahres, rund um die Uhr, wird berechnet für jedem Punkt der Beharrungslinie der WP
            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];

                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    if (pHeatPump.fHDH_t[sn_month] > 0)
                    {
                        // The backup share is capped at the bin's own fraction, so the heat pump
                        // share fw_h_i cannot turn negative. Example: DH_bin 200, total 1000 gives
                        // fraction 0.2; a kappa of 0.3 is cut to 0.2 and fw_h_i becomes 0.
                        if (oBin.fKappa_bu_h[sn_month] > (oBin.DH_bin[sn_month] / pHeatPump.fHDH_t[sn_month]))
                        {
                            oBin.fKappa_bu_h[sn_month] = oBin.DH_bin[sn_month] / pHeatPump.fHDH_t[sn_month];
                        }
                        oBin.fw_h_i[sn_month] = oBin.DH_bin[sn_month] / pHeatPump.fHDH_t[sn_month] - oBin.fKappa_bu_h[sn_month];
                    }
                    else
                    {
                        oBin.fw_h_i[sn_month] = 0;
                    }

                    if (pOP.Monthly[sn_month].ft_x > 0)
                    {
                        // The time weight is the bin's hours divided by the hours in the month.
                        // For a 31-day month that is 744 hours. Months without operating hours get
                        // 0.
                        oBin.w_time_i[sn_month] = oBin.H_bin[sn_month] / (DIN18599Utilities.Utilities.GetDaysPerMonth(sn_month) * 24);
                    }
                    else
                    {
                        oBin.w_time_i[sn_month] = 0;
                    }
                }

                if (pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Air ||
                    pGenerator.enumHeatPumpType == P58HeatingTables.tableHeatPumpType.enumHeatPumpTypes.Air_Water)
                {
                    for (short sn_month = 0; sn_month < 12; sn_month++)
                    {
                        // Air-source units split the month's heating output over the bins by
                        // fw_h_i.
                        oBin.fQ_h_outg_i[sn_month] = pOP.Monthly[sn_month].fQ_x_outg * oBin.fw_h_i[sn_month];
                    }
                }
                else
                {
                    for (short sn_month = 0; sn_month < 12; sn_month++)
                    {
                        // For other types bin 0 takes the whole output less the backup share; bins
                        // 1 to 3 get none, which overwrites the fw_h_i values set above.
                        if (sn_bin == 0)
                        {
                            if (pHeatPump.bBivalentOperationHeating)
                            {
                                oBin.fw_h_i[sn_month] = 1 - oBin.fKappa_bu_h[sn_month];
                            }
                            else
                            {
                                oBin.fw_h_i[sn_month] = 1f;
                            }
                        }
                        else
                        {
                            oBin.fw_h_i[sn_month] = 0f;
                        }
                        oBin.fQ_h_outg_i[sn_month] = pOP.Monthly[sn_month].fQ_x_outg * oBin.fw_h_i[sn_month];
                    }
                }
            }
            // Für jeden Temperaturbereich:
            //  Leistung und COP der Wärmepumpe
            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];

                // Part-Load-Ranges verwendet
                if (bHeatPump_PartLoad == false)
                {
                    // On/off units run at one capacity, so max and min both equal the bin
                    // capacity.
                    oBin.Phi_hp_thetaSource_max.ImportP0MonthlyValue(oBin.fPhi_g_i);
                    oBin.Phi_hp_thetaSource_min.ImportP0MonthlyValue(oBin.fPhi_g_i);
                }
                else if (bNoDataPerBin2_givenByManufacturer)
                {
                    // Without manufacturer data for bin 2, every bin's range is derived from bin
                    // 0's corrected capacity.
                    P0MonthlyValue oMonthlyValue = pHeatPump.bin[0].fPhi_g_i.CloneThis();

                    for (short sn_month = 0; sn_month < 12; sn_month++)
                    {
                        if (bHeatPump_Air)
                        {
                            // Example: bin 0 capacity 9 kW at operating point -7 °C gives 9 / 0.9
                            // * 1 = 10 kW; at 2 °C it gives 10 * 1.315 = 13.15 kW. The minimum is
                            // always 20 % of the maximum.
                            oBin.Phi_hp_thetaSource_max[sn_month] = (oMonthlyValue[sn_month] / 0.9f) * (1f + 0.035f * (oBin.ftheta_OperatingPoint_i + 7f));
                        }
                        else
                        {
                            oBin.Phi_hp_thetaSource_max[sn_month] = oMonthlyValue[sn_month] / 0.8f;
                        }
                        oBin.Phi_hp_thetaSource_min[sn_month] = oBin.Phi_hp_thetaSource_max[sn_month] * 0.2f;
                    }
                }
                else
                {
                    // With manufacturer data, the maximum comes from fPhi_g_i_max and the minimum
                    // from the rated bin capacity; both are cloned so later edits stay apart.
                    oBin.Phi_hp_thetaSource_max = oBin.fPhi_g_i_max.CloneThis();
                    oBin.Phi_hp_thetaSource_min = oBin.fPhi_g_i.CloneThis();
                }
                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    // Part-Load-Ranges verwendet
                    if (bHeatPump_PartLoad)
                    {
                        if (bHeatPump_Air)
                        {
                            // Part-load ratios: air source 0.9 in bin 0 and 0.6 in the other bins;
                            // other sources 0.8; on/off units always run at full load (1).
                            oBin.beta_star_hp_thetaSource[sn_month] = (sn_bin == 0) ? 0.9f : 0.6f;
                        }
                        else
                        {
                            oBin.beta_star_hp_thetaSource[sn_month] = 0.8f;
                        }
                    }
                    else
                    {
                        oBin.beta_star_hp_thetaSource[sn_month] = 1f;
                    }

                    if (bNoDataPerBin2_givenByManufacturer)
                    {
                        // Example with derived data: COP_T 3.5 at ratio 0.6 gives max 3.1, min 2.9
                        // (part load), COP 3.5 and ratio 0.6. At ratio 0.9 the max is 3.5 and the
                        // mean COP 3.7 at ratio 0.6.
                        if (oBin.beta_star_hp_thetaSource[sn_month] >= 0.8f)
                        {
                            oBin.COP_hp_thetaSource_max[sn_month] = oBin.fCOP_T_i[sn_month];
                        }
                        else
                        {
                            oBin.COP_hp_thetaSource_max[sn_month] = oBin.fCOP_T_i[sn_month] - 0.4f;
                        }
                        if (bHeatPump_PartLoad)
                        {
                            oBin.COP_hp_thetaSource_min[sn_month] = oBin.COP_hp_thetaSource_max[sn_month] - 0.2f;
                        }
                        else
                        {
                            oBin.COP_hp_thetaSource_min[sn_month] = oBin.COP_hp_thetaSource_max[sn_month];
                        }
                        // Umrechnung auf thetaSource_mean
                        if (!bHeatPump_PartLoad)
                        {
                            oBin.COP_hp_thetaSource[sn_month] = oBin.fCOP_T_i[sn_month];
                            oBin.beta_hp_thetaSource[sn_month] = oBin.beta_star_hp_thetaSource[sn_month];
                        }
                        else if (oBin.beta_star_hp_thetaSource[sn_month] >= 0.8f)
                        {
                            oBin.COP_hp_thetaSource[sn_month] = oBin.fCOP_T_i[sn_month] + 0.2f;
                            oBin.beta_hp_thetaSource[sn_month] = 0.6f;
                        }
                        else
                        {
                            oBin.COP_hp_thetaSource[sn_month] = oBin.fCOP_T_i[sn_month];
                            oBin.beta_hp_thetaSource[sn_month] = oBin.beta_star_hp_thetaSource[sn_month];
                        }
                    }
                    else
                    {
                        // With manufacturer data the max COP comes from fCOP_i_max. If data is
                        // given for both bins 1 and 3, the mean and min COP are left unchanged
                        // here.
                        oBin.COP_hp_thetaSource_max[sn_month] = oBin.fCOP_i_max[sn_month];
                        if (bNoDataPerBin1_givenByManufacturer)
                        {
                            oBin.COP_hp_thetaSource_min[sn_month] = oBin.fCOP_i[sn_month];
                            oBin.COP_hp_thetaSource[sn_month] = oBin.fCOP_i[sn_month] + 0.2f;
                        }
                        else if (bNoDataPerBin3_givenByManufacturer)
                        {
                            oBin.COP_hp_thetaSource[sn_month] = oBin.fCOP_i[sn_month];
                            oBin.COP_hp_thetaSource_min[sn_month] = oBin.fCOP_i[sn_month] - 0.2f;
                        }
                    }
                }
            }
            // alle Temperaturniveaus
            // Neue Berechnung, um die Aufteilung nach Bins bei Folgekomponenten zu ermöglichen
            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    // fLG bezeichnet den Leistungsgrad, der die Taktung reduziert. Dieser Wert wird bestimmt in Abhängigkeit von der Belastung der Wärmepumpe mit einem Wert zwischen 0 und 1
                    if (pOP.Monthly[sn_month].ftheta_VL == pOP.Monthly[sn_month].ftheta_RL)
                    {
                        // Equal flow and return temperatures would make the denominator zero, so
                        // the factor is set to 0.
                        pHeatPump.f_LG[sn_month] = 0f;
                    }
                    else
                    {
                        // Example: flow 55 °C, return 45 °C, max heat pump flow 50 °C gives 1 - 5
                        // / 10 = 0.5. If the flow is at or below the maximum, the factor is 1.
                        pHeatPump.f_LG[sn_month] = 1f - (Math.Max(pOP.Monthly[sn_month].ftheta_VL, pHeatPump.ftheta_VL_max_hp) - pHeatPump.ftheta_VL_max_hp) / (pOP.Monthly[sn_month].ftheta_VL - pOP.Monthly[sn_month].ftheta_RL);
                    }

                    float fNumberOfHours = DIN18599Utilities.Utilities.GetDaysPerMonth(sn_month) * 24f;
                    // The expression equals t_off_hp times H_bin divided by the month's hours: the
                    // blocked time, spread over the bins by their hour share.
                    oBin.delta_t_op_EVU[sn_month] = pHeatPump.t_off_hp[sn_month] * oBin.H_bin[sn_month] / fNumberOfHours * fNumberOfHours / fNumberOfHours;

                    // The DHW single-mode running time is split over the bins by the time weight
                    // w_time_i.
                    oBin.t_w_gen_op_sng[sn_month] = pHeatPump.binDHW.t_w_gen_op_sng[sn_month] * oBin.w_time_i[sn_month];    // Summiert nach Temperaturbereichen

                    float fTwo, fThree;
                    if (pHeatPump.bCombinedHeatPump && pHeatPump.enumCombinedOperation == P58AdditionalTablesGeneration.tableTypeOfCombinedOperation.enumTypesOfCombinedOperation.par_sim) // Neu 2020-01-16
                    {
                        fTwo = pHeatPump.binDHW.t_w_gen_op_combi[sn_month] * oBin.fw_h_i[sn_month];     //Abbildung 145. Graph enthält: t_w_gen_op_combi[i]
                        fThree = oBin.fQ_h_outg_i[sn_month] * pHeatPump.f_LG[sn_month] / oBin.fPhi_g_i_combi[sn_month];    // Quotient Monate * Leistungsgrad / Gesamtleistung
                        // Combined running time is the least of the DHW-side time, the time the
                        // heating output needs at combined capacity, and the bin's available hours
                        // minus blocked time.
                        oBin.t_gen_op_combi[sn_month] = Math.Min(fTwo, Math.Min(fThree, (pHeatPump.fHH_t[sn_month] > 0 ? oBin.H_bin[sn_month] * pOP.Monthly[sn_month].ft_x / pHeatPump.fHH_t[sn_month] : 0f) - oBin.delta_t_op_EVU[sn_month]));

                        // The shared DHW combined time is raised to this bin's value if smaller,
                        // so each bin can push it up for the next bin and for the storage.
                        if (pHeatPump.binDHW.t_w_gen_op_combi[sn_month] < oBin.t_gen_op_combi[sn_month]) // Check if greater than storage. 
                        {
                            pHeatPump.binDHW.t_w_gen_op_combi[sn_month] = oBin.t_gen_op_combi[sn_month]; // For Thermodynamic Storage.
                        }

                        oBin.fQ_h_outg_combi_i[sn_month] = oBin.t_gen_op_combi[sn_month] * oBin.fPhi_g_i_combi[sn_month];    // Quotient Monate * Leistungsgrad 
                    }
                    else
                    {
                        oBin.t_gen_op_combi[sn_month] = 0;
                        oBin.fQ_h_outg_combi_i[sn_month] = 0;
                        // Without simultaneous combined operation, all combined quantities are
                        // zero, so the corrected times below reduce to the single-mode values.
                        fThree = fTwo = 0;
                    }

                    oBin.t_w_gen_op_sng_cor[sn_month] = oBin.t_w_gen_op_sng[sn_month] + fTwo - oBin.t_gen_op_combi[sn_month];
                    if (pHeatPump.fHH_t[sn_month] > 0)
                    {
                        // H_bin * hours / (days * 24) equals H_bin, so the time left for
                        // single-mode heating is the bin's hours minus blocked, combined and DHW
                        // time. It is set only when fHH_t is positive.
                        oBin.t_h_gen_op_sng_cor[sn_month] = (oBin.H_bin[sn_month] * fNumberOfHours / (DIN18599Utilities.Utilities.GetDaysPerMonth(sn_month) * 24f)) - oBin.delta_t_op_EVU[sn_month] - oBin.t_gen_op_combi[sn_month] - oBin.t_w_gen_op_sng_cor[sn_month];
                    }
                    // ApplySummerFix runs before t_h_gen_op_sng_cor is used to bound single-mode
                    // output.
                    ApplySummerFix(pHeatPump, oBin, sn_month, fNumberOfHours);
                    oBin.fQ_h_outg_sin_max[sn_month] = oBin.Phi_hp_thetaSource_max[sn_month] * oBin.t_h_gen_op_sng_cor[sn_month];
                    oBin.fQ_h_outg_sin_min[sn_month] = oBin.Phi_hp_thetaSource_min[sn_month] * oBin.t_h_gen_op_sng_cor[sn_month];

                    // Single-mode heat still needed is the bin's output times the load factor,
                    // minus what combined operation already delivered, floored at zero.
                    oBin.fQ_h_outg_sng_prel[sn_month] = (float)Math.Max(oBin.fQ_h_outg_i[sn_month] * pHeatPump.f_LG[sn_month] - oBin.fPhi_g_i_combi[sn_month] * oBin.t_gen_op_combi[sn_month], 0f);

                    // If even the minimum capacity over the available time would overshoot, the
                    // heat pump runs shorter at minimum capacity. Example: min 2 kW, 300 h, need
                    // 400 kWh gives 200 h at 2 kW.
                    if (oBin.fQ_h_outg_sng_prel[sn_month] < oBin.fQ_h_outg_sin_min[sn_month])
                    {
                        oBin.t_h_gen_op_sng[sn_month] = oBin.fQ_h_outg_sng_prel[sn_month] / oBin.Phi_hp_thetaSource_min[sn_month];
                    }
                    else
                    {
                        oBin.t_h_gen_op_sng[sn_month] = oBin.t_h_gen_op_sng_cor[sn_month];
                    }
                    // Total heating running time adds the combined time to the single-mode time.
                    oBin.t_h_gen_op[sn_month] = oBin.t_h_gen_op_sng[sn_month] + oBin.t_gen_op_combi[sn_month];

                    if (oBin.t_h_gen_op_sng[sn_month] == 0)
                    {
                        oBin.Phi_hp_thetaSource_sng[sn_month] = 0;
                    }
                    else if (oBin.t_h_gen_op_sng[sn_month] < oBin.t_h_gen_op_sng_cor[sn_month])
                    {
                        oBin.Phi_hp_thetaSource_sng[sn_month] = oBin.Phi_hp_thetaSource_min[sn_month];
                    }
                    else
                    {
                        // With the full time used, capacity is the needed heat per hour, capped at
                        // the maximum capacity; output can then fall short of the need.
                        oBin.Phi_hp_thetaSource_sng[sn_month] = Math.Min(oBin.Phi_hp_thetaSource_max[sn_month], oBin.fQ_h_outg_sng_prel[sn_month] / oBin.t_h_gen_op_sng[sn_month]);
                    }
                    oBin.fQ_h_outg_sng[sn_month] = oBin.Phi_hp_thetaSource_sng[sn_month] * oBin.t_h_gen_op_sng[sn_month];
                }
            }
            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                float fEnum = 0;
                float fDenom = 0;

                for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
                {
                    P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                    oBin.fQ_h_outg_i.AddUp();
                    // Bins whose aggregate heating output (the total AddUp stores in fValue) is
                    // zero are left out of the load factor.
                    if (oBin.fQ_h_outg_i.fValue != 0)
                    {
                        if (bUseSummerFix)
                        {
                            fEnum += oBin.t_gen_op_combi[sn_month] + oBin.t_h_gen_op_sng[sn_month];
                            fDenom += oBin.delta_t_op_EVU[sn_month] + oBin.t_w_gen_op_sng_cor[sn_month];
                        }
                        else
                        {
                            fEnum += oBin.fQ_h_outg_sng[sn_month];
                            fDenom += oBin.fQ_h_outg_sin_max[sn_month];
                        }
                    }
                }
                if (bUseSummerFix)
                {
                    // Summer-fix load factor: running time over the heating hours left after
                    // blocked and DHW time. Otherwise it is delivered single-mode heat over the
                    // heat at maximum capacity.
                    fDenom = pHeatPump.fHH_t[sn_month] - fDenom;
                }

                // A denominator near zero gives a load factor of 0 instead of a division by zero.
                if (Math.Abs(fDenom) >= 0.0001f)
                {
                    pHeatPump.FC[sn_month] = fEnum / fDenom;
                }
                else
                {
                    pHeatPump.FC[sn_month] = 0;
                }

                // The part-load factor is looked up with the load factor in percent, plus drive,
                // distribution and heat pump type.
                pHeatPump.f_Pint[sn_month] = theAdditionalInterfaces.theP58MethodParameters.Get_f_pl_2018(pGenerator.enumHeatPumpDrive, pHeatPump.enumTypeHeatDistribution, pHeatPump.FC[sn_month] * 100, pGenerator.enumHeatPumpType, pGenerator.enumAirToAirHeatPumpType);

                for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
                {
                    P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                    if (bAlwaysCalculateAirSourceTemperature)
                    {
                        oBin.fCOP_pint[sn_month] = pHeatPump.f_Pint[sn_month] * oBin.COP_hp_thetaSource_max[sn_month];
                    }
                    else
                    {
                        // Below full load the minimum-capacity COP is used; at full load the
                        // maximum-capacity COP.
                        if (pHeatPump.FC[sn_month] < 0.9999f)
                        {
                            oBin.fCOP_pint[sn_month] = pHeatPump.f_Pint[sn_month] * oBin.COP_hp_thetaSource_min[sn_month];
                        }
                        else
                        {
                            oBin.fCOP_pint[sn_month] = pHeatPump.f_Pint[sn_month] * oBin.COP_hp_thetaSource_max[sn_month];
                        }
                    }
                }
            }

            pHeatPump.fQ_outg_h_g.Reset();
            pHeatPump.fQ_h_g.Reset();

            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
                {
                    P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                    // The heat pump output per month sums combined and single-mode output over all
                    // bins; this value is replaced by the demand at the end.
                    pHeatPump.fQ_outg_h_g[sn_month] += oBin.fQ_h_outg_combi_i[sn_month] + oBin.fQ_h_outg_sng[sn_month];
                }
            }

            if (pGenerator.enumHeatPumpDrive == P58AdditionalTablesHeating.tableDriveOfHeatPump.enumHeatPumpDriveTypes.WorkingMachineDriven)
            {
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource oES = pBuilding.GetEnergySourceOrDefault(pHeatPump.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForHeating);
                // The Hs/Hi ratio of the heating energy source is needed only for working-machine
                // drives and scales final energy below.
                pHeatPump.ff_HsHi = oES.ff_HS_HI;
            }

            // Berechnung zusätzliche elektrische Heizung
            CalculateHeatPumpAuxHeating(pHeatPump, pOP, pGenerator);

            pHeatPump.fQ_h_f_1.Reset();
            pHeatPump.fQ_outg_h_WP.Reset();

            for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
            {
                P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];

                for (short sn_month = 0; sn_month < 12; sn_month++)
                {
                    float fEVU_relation = 0;
                    // This running-time total counts the combined time twice, together with
                    // single-mode heating and corrected DHW time.
                    float AddedEVUWithStorageTime = oBin.t_gen_op_combi[sn_month] + oBin.t_h_gen_op_sng[sn_month] + oBin.t_w_gen_op_sng_cor[sn_month] + oBin.t_gen_op_combi[sn_month];

                    if (AddedEVUWithStorageTime > 0)
                    {
                        // fEVU_relation splits the recovered drive heat between combined and
                        // single-mode output; it stays 0 when the time total is not positive.
                        fEVU_relation = oBin.t_gen_op_combi[sn_month] / AddedEVUWithStorageTime;
                    }
                    if (oBin.ft_i[sn_month] > 0)
                    {
                        // A missing combined COP is set to 1 so the combined term does not divide
                        // by zero.
                        if (oBin.fCOP_combi_i[sn_month] < 0.0001f)
                        {
                            oBin.fCOP_combi_i[sn_month] = 1.0f;
                        }
                        // Final energy per bin is each mode's output, minus its share of recovered
                        // drive heat k_rd_g * W_h_gen, divided by that mode's COP. Bins without
                        // hours get 0.
                        oBin.fQ_h_f_1_i[sn_month] = ((oBin.fQ_h_outg_sng[sn_month] - ((1 - fEVU_relation) * pHeatPump.fk_rd_g * oBin.W_h_gen[sn_month])) / oBin.fCOP_pint[sn_month]) +
                                              ((oBin.fQ_h_outg_combi_i[sn_month] - (fEVU_relation * pHeatPump.fk_rd_g * oBin.W_h_gen[sn_month])) / oBin.fCOP_combi_i[sn_month]);
                    }
                    else
                    {
                        oBin.fQ_h_f_1_i[sn_month] = 0;
                    }

                    // 2018-09 neue Hilfsenergie für die Wärmepumpe
                    if (pGenerator.enumHeatPumpDrive == P58AdditionalTablesHeating.tableDriveOfHeatPump.enumHeatPumpDriveTypes.WorkingMachineDriven ||
                        pGenerator.enumHeatPumpDrive == P58AdditionalTablesHeating.tableDriveOfHeatPump.enumHeatPumpDriveTypes.ThermallyDriven)
                    {
                        // Working-machine and thermally driven units convert to the gross
                        // calorific value and take out the drive-motor share. With p_rd_mot 0.1
                        // the result is scaled by Hs/Hi / 1.1.
                        oBin.fQ_h_f_1_i[sn_month] *= pHeatPump.ff_HsHi / (1f + pGenerator.fp_rd_mot);
                    }

                    pHeatPump.fQ_outg_h_WP[sn_month] += oBin.fQ_h_outg_sng[sn_month] + oBin.fQ_h_outg_combi_i[sn_month];
                    pHeatPump.fQ_h_f_1[sn_month] += oBin.fQ_h_f_1_i[sn_month];
                }
            }

            pHeatPump.fQ_h_f_1.AddUp();
            // The drive-motor energy is the final energy (monthly and total) times the motor
            // share.
            pGenerator.fQ_rd_mot_g = pHeatPump.fQ_h_f_1 * pGenerator.fp_rd_mot;

            pHeatPump.fQ_h_outg_bu.Reset();
            pHeatPump.fQ_h_f_bu.Reset();

            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                float actual = 0;
                for (short sn_bin = 0; sn_bin < pHeatPump.sn_bin; sn_bin++)
                {
                    P58HeatingDHWSystems.P58ResultsHeatPumpPerBin oBin = pHeatPump.bin[sn_bin];
                    actual += oBin.fQ_h_outg_sng[sn_month] + oBin.fQ_h_outg_combi_i[sn_month];
                }
                // Backup heat is the month's heating demand minus what the heat pump delivered in
                // all bins.
                pHeatPump.fQ_h_outg_bu[sn_month] = pOP.Monthly[sn_month].fQ_x_outg - actual;

                if (pHeatPump.bIntegratedBackupSystemHeating)
                {
                    // Only an integrated backup system adds final energy here; otherwise fQ_h_f_bu
                    // keeps its reset state.
                    pHeatPump.fQ_h_f_bu[sn_month] = pHeatPump.fQ_h_outg_bu[sn_month];
                }
            }

            pHeatPump.fQ_h_outg_bu.AddUp();
            pHeatPump.fQ_h_f_bu.AddUp();

            // A monovalent heat pump whose backup need exceeds 1 % of the annual demand raises a
            // warning, only on the last iteration. Example: 10000 kWh demand gives a 100 kWh
            // threshold.
            if (pHeatPump.bBivalentOperationHeating == false && pHeatPump.fQ_h_outg_bu.fValue > 0.01f * pOP.fQ_x_outg && bLastIteration == true && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName, 30, "P58_Calculator_Warning_0003", "Wärmepumpe: monovalenter Betrieb reicht nicht aus. Bitte prüfen Sie die Heizgrenztemperatur und die Leistung der Wärmepumpe, oder welchseln Sie in bivalenten Betrieb.");
            }

            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                pHeatPump.fQ_h_f[sn_month] = pHeatPump.fQ_h_f_1[sn_month] + pHeatPump.fQ_h_f_bu[sn_month];

                // Heat taken in from the source is the demand minus backup heat and final energy
                // plus generator losses, floored at zero.
                pHeatPump.fQ_h_in[sn_month] = pOP.Monthly[sn_month].fQ_x_outg - pHeatPump.fQ_h_outg_bu[sn_month] - pHeatPump.fQ_h_f_1[sn_month] + pHeatPump.fQ_h_g[sn_month];
                if (pHeatPump.fQ_h_in[sn_month] < 0)
                {
                    pHeatPump.fQ_h_in[sn_month] = 0;
                }
            }

            float fSum, fSum2;
            fSum = fSum2 = 0;
            for (int I = 0; I < 12; I++)
            {
                // Months without final or auxiliary energy are left out of both the monthly and
                // annual SPF.
                if (pHeatPump.fQ_h_f[I] + pHeatPump.fQ_h_g_aux[I] > 0)
                {
                    float fFirst;
                    if (pHeatPump.bBivalentOperationHeating && (!pHeatPump.bIntegratedBackupSystemHeating))
                    {
                        // With an external backup the backup heat is not the heat pump's, so only
                        // the heat pump's output counts toward its SPF.
                        fFirst = pOP.Monthly[I].fQ_x_outg - pHeatPump.fQ_h_outg_bu[I];
                    }
                    else
                    {
                        fFirst = pOP.Monthly[I].fQ_x_outg;
                    }
                    // Example: 1000 kWh output over 300 kWh final plus 20 kWh auxiliary energy
                    // gives an SPF of 3.125.
                    pHeatPump.fSPF_h[I] = fFirst / (pHeatPump.fQ_h_f[I] + pHeatPump.fQ_h_g_aux[I]);
                    fSum += fFirst;
                    fSum2 += pHeatPump.fQ_h_f[I] + pHeatPump.fQ_h_g_aux[I];
                }
            }
            if (fSum2 > 0)
            {
                // The annual SPF is total output over total energy input, not the mean of the
                // monthly values.
                pHeatPump.fSPF_h.fValue = fSum / fSum2;
            }
            for (short sn_month = 0; sn_month < 12; sn_month++)
            {
                pHeatPump.ResultsEnergy.fQ_x[sn_month] = pHeatPump.fQ_h_g[sn_month];
                pHeatPump.ResultsEnergy.fQ_x_aux[sn_month] = pHeatPump.fQ_h_g_aux[sn_month];
                pHeatPump.ResultsEnergy.fQ_I_x[sn_month] = pHeatPump.fQ_h_g[sn_month];
                // Total output covers heating and DHW demand, floored at zero; the heating output
                // is set to the heating demand alone.
                pHeatPump.fQ_outg_g[sn_month] = (float)Math.Max(0, pOP.Monthly[sn_month].fQ_x_outg + pOP.Monthly[sn_month].fQ_w_outg);
                pHeatPump.fQ_outg_h_g[sn_month] = pOP.Monthly[sn_month].fQ_x_outg; //DIN V 18599-5 6.4.5.2 (3)
            }

            // The original set-point is restored so later components see the operating data as
            // before.
            pOP.ftheta_i_h_soll = fOrgTheta;
        }
    }
}
