/*
 * Computes storage results for one storage component, either for space heating or for domestic hot
 * water as chosen by pType. Both paths derive a total storage volume and split it into tanks no
 * larger than a maximum volume. Each tank's daily loss comes from the standard rules or from user
 * values, and the tanks' monthly losses are summed into ResultsEnergy.fQ_x and copied into fQ_I_x.
 * Monthly pump energy then goes into fQ_x_aux. The DHW path also writes theta_w_m back to the
 * operating data and, for balanced solar storage, splits every tank into proportional auxiliary
 * and solar parts.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;
using BeldeRen;
using System;
using HeatingDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW;
using HdCirculationType = DIN18599DataModel.DIN18599Enumerations.P58Enums.HdCirculationType;

namespace DIN18599P58Calculator
{
    internal class p58_storage_calc_2025 : P58CalculatorStorage
    {
        public p58_storage_calc_2025(AdditionalInterfaces additionalInterfaces) : base(additionalInterfaces)
        {
        }

        /// <summary>
        /// All results are written into pStorage. pOperatingData must be P5OperatingData for
        /// Heating and P8OperatingData for DHW, because each branch casts it directly and any other
        /// type throws InvalidCastException. Any other pType leaves everything except ff_Verbindung
        /// unchanged.
        /// </summary>
        protected internal override void CalculateStorage(P58StorageComponent pStorage, P58OperatingData pOperatingData, HeatingDHW pType)
        {
            P5OperatingData P5OperatingData;
            P8OperatingData P8OperatingData;
            // Days per month for the heating path, filled only inside the tank loop; if no tank is
            // counted it stays all zero, so the later pump run time is zero as well.
            float[] d = new float[12];
            float lV_s, lV_s_aux, lV_s_sol;  // Parallelspeicher für solare und andere Wärmequellen
            float lq_B_s, lUA_sb_s;

            // The 1.2 factor scales the monthly loss formulas of the heating path and of the
            // indirect and balanced solar DHW types; electric and gas DHW losses do not use it.
            if (pStorage.bStorageGeneratorSameRoom)
            {
                pStorage.ff_Verbindung = 1.2f;
            }
            else
            {
                pStorage.ff_Verbindung = 1f;
            }

            //Basisenergiebedarf
            switch (pType)
            {
                case HeatingDHW.Heating:
                    P5OperatingData = (P5OperatingData)pOperatingData;

                    pStorage.fV_s = Standard_V_s(pStorage.bV_s_Standard, pStorage.Storage.fV_s, P5OperatingData.fQdot_N, P5OperatingData.Configuration);
                    pStorage.fV_s_max = 1500;
                    // The volume is cut into tanks of at most 1500: for example 3200 gives sn_s =
                    // ceil(2.13) = 3 tanks of 1500, 1500 and 200. A volume of zero gives no tanks,
                    // so fQ_x stays zero.
                    pStorage.sn_s = (short)Math.Ceiling(pStorage.fV_s / pStorage.fV_s_max);

                    // Totals are reset before the tank loop because each tank adds its own share
                    // to fq_B_s, fUA_sb_s and fQ_x.
                    pStorage.fq_B_s = 0;
                    pStorage.fUA_sb_s = 0;

                    pStorage.ResultsEnergy.fQ_x.SetConstantValues(0);

                    for (short i = 1; i <= pStorage.sn_s; i++)
                    {
                        if (i == pStorage.sn_s)
                        {
                            // The last tank takes the remainder, so the tank volumes add up to
                            // fV_s.
                            lV_s = pStorage.fV_s - (i - 1) * pStorage.fV_s_max;
                        }
                        else
                        {
                            lV_s = pStorage.fV_s_max;
                        }

                        // Each tank gets its own daily loss from the base class rule for its
                        // partial volume and the tank count.
                        lq_B_s = Standard_q_B_s(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, lV_s, pStorage.sn_s);
                        pStorage.fq_B_s += lq_B_s;
                        
                        // Mit q_B,s,i ein iteratives UAs;B,s berechnen
                        lUA_sb_s = lq_B_s * 1000 / 1080;
                        // Each tank adds q * 1000 / 1080, so a daily loss of 2.16 adds 2.0 to the
                        // summed UA.
                        pStorage.fUA_sb_s += lUA_sb_s;

                        for (short j = 0; j < 12; j++)
                        {
                            if (P5OperatingData.Configuration.bBiomassBoiler)
                            {
                                // With a biomass boiler the storage temperature is fixed at 85 in
                                // every month instead of following the heating circuit
                                // temperature.
                                pStorage.ftheta_h_s[j] = 85;
                            }
                            else
                            {
                                pStorage.ftheta_h_s[j] = P5OperatingData.Monthly[j].ftheta_HK;
                            }
                            d[j] = Utilities.GetDaysPerMonth()[j];
                            // Loss is only added in months whose fQ_x_b exceeds 1; because the
                            // test does not depend on the tank, other months get no loss from any
                            // tank.
                            if (P5OperatingData.Monthly[j].fQ_x_b > 1)
                            {
                                // Worked case: ff_Verbindung 1, storage at 65, room at 20, 31 days
                                // and q 2 give 1 * 45 / 45 * 31 * 2 = 62 for this tank.
                                pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (pStorage.ftheta_h_s[j] - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * d[j] * lq_B_s;
                            }
                            // Negative sums are clamped to zero, and fQ_I_x is then set to the
                            // running total, so after the last tank it equals fQ_x.
                            if (pStorage.ResultsEnergy.fQ_x[j] < 0) { pStorage.ResultsEnergy.fQ_x[j] = 0; }
                            {
                                pStorage.ResultsEnergy.fQ_I_x[j] = pStorage.ResultsEnergy.fQ_x[j];
                            }
                        }
                    }

                    // Default pump power is 40 + 0.03 * fA_NGF, so an fA_NGF of 1000 gives 70.
                    pStorage.fP_Pumpe = Standard_P_Pump(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, P5OperatingData.fA_NGF);

                    for (short j = 0; j < 12; j++)
                    {
                        if (pStorage.Storage.bCirculationPump)
                        {
                            // Run time is beta_h times all hours of the month; beta 0.5 over 30
                            // days gives 360, and a pump of 70 then needs 70 * 360 / 1000 = 25.2.
                            pStorage.ft_P[j] = P5OperatingData.Monthly[j].fbeta_h * 24 * d[j];
                            pStorage.ResultsEnergy.fQ_x_aux[j] = pStorage.fP_Pumpe * pStorage.ft_P[j] / 1000;
                        }
                        else
                        {
                            pStorage.ResultsEnergy.fQ_x_aux[j] = 0;
                        }
                    }

                    // Speicher nur für's Solar
                    if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage && pStorage.bCombinedStorageUsedForSolarOnly)
                    {
                        // A combined storage used only for solar reports no losses and no pump
                        // energy, so all three monthly arrays are zeroed after being computed;
                        // fq_B_s, fUA_sb_s and fP_Pumpe keep their values.
                        pStorage.ResultsEnergy.fQ_I_x.SetConstantValues(0);
                        pStorage.ResultsEnergy.fQ_x.SetConstantValues(0);
                        pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                    }
                    break;
                case HeatingDHW.DHW:
                    P8OperatingData = (P8OperatingData)pOperatingData;

                    // The mean water temperature depends only on whether circulation is present.
                    // It is copied into the operating data so that later steps reading
                    // P8OperatingData see the same value.
                    pStorage.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage_2018(P8OperatingData.enCirculation == HdCirculationType.WithCirculation);
                    P8OperatingData.ftheta_w_m = pStorage.ftheta_w_m;
                    pStorage.ftheta_k = theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();
                    float ln_V;
                    // Non-residential: f_N = 1 / (t_nutz_d * n_Sp), set to zero when that product
                    // is not positive so that no division by zero occurs.
                    if (P8OperatingData.bIsNonResidential)
                    {
                        if (P8OperatingData.ft_nutz_d * P8OperatingData.fn_Sp > 0)
                        {
                            pStorage.ff_N = 1.0f / (P8OperatingData.ft_nutz_d * P8OperatingData.fn_Sp);
                        }
                        else
                        {
                            pStorage.ff_N = 0;
                        }
                    }
                    else
                    {
                        // Residential: f_N = 1.85 * n^-0.42, with n taken from Geometry.sn_we; n 1
                        // gives 1.85 and n 10 gives about 0.70.
                        ln_V = pStorage.Geometry.sn_we;
                        pStorage.ff_N = 1.85f * (float)Math.Pow(ln_V, -0.42);
                    }

                    // Only these two positioning types set feta_s; any other type leaves the value
                    // already stored in pStorage.
                    switch (pStorage.enumPositioningType)
                    {
                        case (short)P8Enums.PositioningType.IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell:
                            pStorage.feta_s = 0.95f;
                            break;
                        case (short)P8Enums.PositioningType.UnsulatedHeatedRoomWithMoreThanOneMeterDistanceFromBuildingShell:
                            pStorage.feta_s = 0.9f;
                            break;
                    }

                    // Daily output with a 1.1 surcharge: a yearly fQ_w_outg of 3650 gives 11 per
                    // day.
                    P8OperatingData.Q_w_outg_d = P8OperatingData.fQ_w_outg * 1.1f / 365;

                    // Indirect storage is handled as parallel solar and auxiliary parts.
                    // AddUpMonth must run first so that the daily heating output Q_h_outg_d is
                    // available. Only the auxiliary part becomes fV_s; the tank count uses both
                    // parts.
                    if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage)
                    {
                        P8OperatingData.AddUpMonth();
                        pStorage.fV_s_sol = Standard_V_s_sol(pStorage.bV_s_sol_Standard, pStorage.Storage.fV_s_sol, P8OperatingData.Q_w_outg_d, P8OperatingData.Q_h_outg_d);
                        pStorage.fV_s_aux = Standard_V_s_aux(pStorage.bV_s_aux_Standard, pStorage.Storage.fV_s_aux, P8OperatingData.Q_w_outg_d, P8OperatingData.Q_h_outg_d, pStorage.ff_N);
                        pStorage.fV_s = pStorage.fV_s_aux;
                    }
                    else
                    {
                        // Other DHW types take one volume from the base class rule and mirror it
                        // into fV_s_aux, so fV_s_aux is defined for every storage type.
                        pStorage.fV_s = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s, pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType, P8OperatingData.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);
                        pStorage.fV_s_aux = pStorage.fV_s;
                    }

                    pStorage.fV_s_max = Standard_V_s_max(pStorage.Storage.enumDHWStorageType);

                    // Indirectly heated storage always counts as one tank, whatever its volume.
                    // The balanced solar count uses auxiliary plus solar volume: 600 + 900 with a
                    // maximum of 1000 gives 2 tanks.
                    if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.IndirectHeated)
                    {
                        pStorage.sn_s = 1;
                    }
                    else
                    {
                        pStorage.sn_s = (short)Math.Ceiling((pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage ? pStorage.fV_s_aux + pStorage.fV_s_sol : pStorage.fV_s) / pStorage.fV_s_max);
                    }

                    pStorage.fq_B_s = 0;
                    pStorage.fUA_sb_s = 0;

                    for (short i = 0; i < 12; i++)
                    {
                        pStorage.ResultsEnergy.fQ_x[i] = 0;
                    }

                    for (short i = 1; i <= pStorage.sn_s; i++)
                    {
                        if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage)
                        {
                            // Each tank takes the same share of fV_s_max, split in proportion to
                            // the two parts. With 600 auxiliary, 900 solar and a maximum of 1000,
                            // tank 1 gets 400 and 600, and the last tank gets the remainders 200
                            // and 300.
                            if (i == pStorage.sn_s)
                            {
                                lV_s_aux = pStorage.fV_s_aux - (i - 1) * pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                lV_s_sol = pStorage.fV_s_sol - (i - 1) * pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                            }
                            else
                            {
                                lV_s_aux = pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                lV_s_sol = pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                            }
                            // At or below 1000 in total, the parallel formula uses both parts.
                            // Above that, the auxiliary volume is passed with type 0 (indirectly
                            // heated), and a user fUA_sb_s as a daily loss (x 1080 / 1000).
                            if (pStorage.fV_s_aux + pStorage.fV_s_sol <= 1000)
                            {
                                // The threshold tests the total volumes of the whole store and not
                                // this tank's parts, so every tank takes the same branch.
                                lq_B_s = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s, pStorage.Storage.enumDHWStorageType, 0, pStorage.Storage.sAgeStorage, lV_s_aux, lV_s_sol);
                            }
                            else
                            {
                                lq_B_s = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s * 1080 / 1000, 0, lV_s_aux, pStorage.Storage.sAgeStorage, 0, 0);
                            }
                            pStorage.fq_B_s += lq_B_s;
                            // Mit q_B,s,i ein iteratives UAs;B,s berechnen
                            lUA_sb_s = lq_B_s * 1000 / 1080;
                            // fUA_sb_s is accumulated only on the solar path; for the other DHW
                            // types it stays at the zero set above.
                            pStorage.fUA_sb_s += lUA_sb_s;
                        }
                        else
                        {
                            if (i == pStorage.sn_s)
                            {
                                lV_s = pStorage.fV_s - (i - 1) * pStorage.fV_s_max;
                            }
                            else
                            {
                                lV_s = pStorage.fV_s_max;
                            }

                            // Non-solar types pass the tank volume as pV and zero for both
                            // parallel parts, so the formula is picked by storage type and age
                            // alone.
                            lq_B_s = Standard_q_B_s_DHW(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, pStorage.Storage.enumDHWStorageType, lV_s, pStorage.Storage.sAgeStorage, 0, 0);
                            pStorage.fq_B_s += lq_B_s;
                        }
                        for (short j = 0; j < 12; j++)
                        {
                            // Storage types other than these four add no monthly loss.
                            switch (pStorage.Storage.enumDHWStorageType)
                            {
                                case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                    // Monthly losses scale with use days rather than calendar
                                    // days. With ff_Verbindung 1, theta_w_m 60, room 20, 30 use
                                    // days and q 1.5, this adds 40 / 45 * 30 * 1.5 = 40.
                                    pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (pStorage.ftheta_w_m - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * P8OperatingData.Monthly[j].fd_nutz * lq_B_s;
                                    break;
                                case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                                    pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (pStorage.ftheta_w_m - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * P8OperatingData.Monthly[j].fd_nutz * lq_B_s;
                                    break;
                                case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                                    // Electric storage uses a fixed 55 instead of theta_w_m and no
                                    // ff_Verbindung; at a room temperature of 20 the factor is 35
                                    // / 45, about 0.78, while gas uses the divisor 50 and gets
                                    // 0.70.
                                    pStorage.ResultsEnergy.fQ_x[j] += (55 - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * P8OperatingData.Monthly[j].fd_nutz * lq_B_s;
                                    break;
                                case (short)P58Enums.HsDHWStorageType.GasHeated:
                                    pStorage.ResultsEnergy.fQ_x[j] += (55 - pStorage.AmbientTemperature.ftheta_i[j]) / 50 * P8OperatingData.Monthly[j].fd_nutz * lq_B_s;
                                    break;
                            }
                            // Hilfsgrößen für Transparenzausweis (nicht normativ) ab hier
                            pStorage.ResultsEnergy.fQ_I_x[j] = pStorage.ResultsEnergy.fQ_x[j];
                        }
                    }

                    switch (pStorage.Storage.enumDHWStorageType)
                    {
                        case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                        case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                            // Auxiliary energy starts at zero and stays there unless a DHW
                            // circulation pump is present.
                            pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                            if (pStorage.Storage.bCirculationPumpDHW == true)
                            {
                                // Pump energy is computed only when a nominal power is set,
                                // because it is the divisor of the run time. Otherwise fQ_x_aux
                                // stays zero.
                                if (P8OperatingData.fQdot_N > 0)
                                {
                                    switch (pStorage.Storage.enumDHWStorageType)
                                    {
                                        case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                                            // Pump power is sized from the whole volume for
                                            // indirect storage and from the auxiliary part alone
                                            // for balanced solar storage.
                                            pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s);
                                            break;
                                        case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                            pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s_aux);
                                            break;
                                    }
                                    for (short j = 0; j < 12; j++)
                                    {
                                        float lfQ_w_outg = P8OperatingData.Monthly[j].fQ_w_outg + pStorage.ResultsEnergy.fQ_x[j];
                                        // Run time is the month's output plus storage loss, with a
                                        // 1.1 surcharge, divided by nominal power: (500 + 50) *
                                        // 1.1 / 20 = 30.25. A pump of 50 then needs 0.001 * 50 *
                                        // 30.25, about 1.51.
                                        pStorage.ft_P[j] = lfQ_w_outg * 1.1f / P8OperatingData.fQdot_N;
                                        pStorage.ResultsEnergy.fQ_x_aux[j] = 0.001f * pStorage.fP_Pumpe * pStorage.ft_P[j];
                                    }
                                }

                                // ResultsEnergy.AddUp runs only on this branch, that is, only with
                                // a DHW circulation pump on indirect or balanced solar storage.
                                pStorage.ResultsEnergy.AddUp();
                            }
                            break;
                        case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                        case (short)P58Enums.HsDHWStorageType.GasHeated:
                            // Electric and gas storage have no storage pump energy.
                            for (short j = 0; j < 12; j++)
                            {
                                pStorage.ResultsEnergy.fQ_x_aux[j] = 0;
                            }
                            break;
                    }
                    break;
            }
        }

        protected internal float Standard_P_Pump(bool pStandard, float pP_Pumpe, float pA_NGF)
        {
            if (pStandard)
            {
                return 40 + 0.03f * pA_NGF;
            }
            else
            {
                return pP_Pumpe;
            }
        }

        /// <summary>
        /// Daily loss for one DHW tank. With standard values, pType picks a curve and pAge picks a
        /// band: indirect storage newer than 1994 and up to 1000 in volume uses 0.8 + 0.02 *
        /// V^0.77, so 300 gives about 2.42. Without standard values the user figure is returned,
        /// but for balanced solar storage it is read as a UA value and multiplied by 1080 / 1000,
        /// so 2.0 becomes 2.16. Unknown types return 0.
        /// </summary>
        protected internal override float Standard_q_B_s_DHW(bool pStandard, float pq_B_s, short pType, float pV, short pAge, float pV_s_aux, float pV_s_sol)
        {
            if (pStandard)
            {
                switch (pType)
                {
                    case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                        // Indirect age bands: newer than 1994 split at volume 1000, then 1987 to
                        // 1994, 1978 to 1986, and older than 1978.
                        if (pAge > 1994 && pV <= 1000)
                        {
                            return 0.8f + 0.02f * (float)Math.Pow(pV, 0.77);
                        }
                        else if (pAge > 1994 && pV > 1000)
                        {
                            return 0.5f + 0.39f * (float)Math.Pow(pV, 0.35);
                        }
                        else if (pAge <= 1994 && pAge > 1986)
                        {
                            return 0.4f + 0.21f * (float)Math.Pow(pV, 0.4);
                        }
                        else if (pAge <= 1986 && pAge >= 1978)
                        {
                            return 0.4f + 0.23f * (float)Math.Pow(pV, 0.40);
                        }
                        else if (pAge < 1978)
                        {
                            return 0.4f + 0.27f * (float)Math.Pow(pV, 0.50);
                        }
                        else return 0;
                    case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        // calculation for parallel storages
                        if (pV_s_aux + pV_s_sol > 0)
                        {
                            // The loss of the whole parallel store is weighted by the auxiliary
                            // share: 400 auxiliary and 600 solar give (0.4 + 0.2 * 1000^0.4) *
                            // 0.4, about 1.43. A store with no volume returns 0.
                            return ((0.4f + 0.2f * (float)Math.Pow(pV_s_aux + pV_s_sol, 0.4f)) * pV_s_aux) / (pV_s_aux + pV_s_sol);
                        }
                        else return 0;
                    case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                        if (pAge > 1994)
                        {
                            return 0.29f + 0.019f * (float)Math.Pow(pV, 0.80);
                        }
                        else if (pAge <= 1994 && pAge >= 1989)
                        {
                            // Electric storage from 1989 to 1994 gets 1.4 times the curve for
                            // newer units, and older storage gets 1.25 times.
                            return 1.4f * (0.29f + 0.019f * (float)Math.Pow(pV, 0.80));
                        }
                        else if (pAge < 1989)
                        {
                            return 1.25f * (0.29f + 0.019f * (float)Math.Pow(pV, 0.80));
                        }
                        else return 0;
                    case (short)P58Enums.HsDHWStorageType.GasHeated:
                        if (pAge > 1994)
                        {
                            return 2 + 0.033f * (float)Math.Pow(pV, 1.1);
                        }
                        else if (pAge <= 1994 && pAge >= 1985)
                        {
                            return 2 + 0.033f * (float)Math.Pow(pV, 1.1);
                        }
                        else if (pAge < 1985)
                        {
                            // Gas storage older than 1985 gets 1.4 times the curve that all later
                            // years share.
                            return 1.40f * (2 + 0.033f * (float)Math.Pow(pV, 1.1));
                        }
                        else return 0;
                    default:
                        return 0;
                }
            }
            else
            {
                switch (pType)
                {
                    case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                    case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                    case (short)P58Enums.HsDHWStorageType.GasHeated:
                        return pq_B_s;
                    case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        return pq_B_s / 1000 * 1080;
                    default:
                        return 0;
                }
            }
        }

        /// <summary>
        /// Standard solar volume is 0.6 * (Q_w + Q_h) / 1.163 / 25 * 1000, so a daily sum of 10
        /// gives about 206.
        /// </summary>
        public float Standard_V_s_sol(bool pStandard, float pV_s_sol, float pQ_w_outg_d, float pQ_h_outg_d)
        {
            if (pQ_h_outg_d > 0.0001f)
            {
                pQ_h_outg_d = pQ_w_outg_d;
            }
            if (pStandard)
            {
                return 0.6f * (pQ_w_outg_d + pQ_h_outg_d) / 1.163f / 25 * 1000;
            }
            else
            {
                return pV_s_sol;
            }
        }

        /// <summary>
        /// Standard auxiliary volume is 0.4 * (Q_w + Q_h) * f_N / 1.163 / 30 * 1000, so a daily sum
        /// of 10 with f_N 1 gives about 115.
        /// </summary>
        private float Standard_V_s_aux(bool pStandard, float pV_s_aux, float pQ_w_outg_d, float pQ_h_outg_d, float pf_N)
        {
            if (pQ_h_outg_d > 0.0001f)
            {
                pQ_h_outg_d = pQ_w_outg_d;
            }
            if (pStandard)
            {
                return 0.4f * (pQ_w_outg_d + pQ_h_outg_d) * pf_N / 1.163f / 30 * 1000;
            }
            else
            {
                return pV_s_aux;
            }
        }
    }
}
