/*
 * Sizes a heating or hot-water storage setup and works out its monthly heat loss and pump
 * auxiliary energy, writing every result back into the passed storage component. CalculateStorage
 * drives the work. It casts the operating data by the heating/DHW switch and gets a total volume.
 * It splits that volume into as many tanks as the maximum tank size needs, sums a standing loss
 * per tank, spreads that loss over twelve months, and then derives pump power and pump energy.
 * Each Standard_ helper returns either a fixed correlation or the entered value, chosen by a flag
 * on the component. The held AdditionalInterfaces is read only on the DHW path.
 */
using System;
using BeldeRen;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel;
using P58HeatingDHWSystems = DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599P58Calculator
{
    class P58CalculatorStorage
    {
        /// <summary>
        /// Set once by the constructor. CalculateStorage reads theP58MethodParameters from it for
        /// the storage and cold-water temperatures, so it must not be null when a DHW storage is
        /// calculated.
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        protected internal P58CalculatorStorage(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// Results go into pStorage: fV_s, sn_s, fq_B_s and fUA_sb_s as totals over all tanks, and
        /// per month fQ_x (loss), fQ_I_x (a copy of it), ft_P and fQ_x_aux (pump energy).
        /// pOperatingData must be the P5 subtype for Heating and the P8 subtype for DHW, or the
        /// cast throws InvalidCastException. Any other pType leaves pStorage unchanged apart from
        /// ff_Verbindung.
        /// </summary>
        protected internal virtual void CalculateStorage(P58StorageComponent pStorage, P58OperatingData pOperatingData, P58Enums.HeatingDHW pType)
        {
            P58HeatingDHWSystems.P5OperatingData theP5OperatingData;
            P58HeatingDHWSystems.P8OperatingData theP8OperatingData;

            // Per-month day share, filled inside the heating tank loop and read again by the
            // heating pump loop. It stays all zeros when there is no tank, so the pump energy is
            // then zero too.
            float[] ft_d = new float[12];
            float fV_sol_ind = 0.0f;
            float fV_s_sol_ind = 0.0f;
            float fV_s_aux_ind = 0.0f;
            float fq_B_s_ind = 0.0f;
            float fUA_sb_s_ind = 0.0f;

            //Standard deviation for installation position
            if (pStorage.bStorageGeneratorSameRoom == true)
            {
                // This factor multiplies the monthly loss of heating storage and of indirect and
                // solar DHW storage; the electric and gas loss formulas ignore it.
                pStorage.ff_Verbindung = 1.2f;
            }
            else
            {
                pStorage.ff_Verbindung = 1.0f;
            }

            switch (pType)
            {
                case P58Enums.HeatingDHW.Heating:
                    theP5OperatingData = (P58HeatingDHWSystems.P5OperatingData)pOperatingData; 

                    //Stoarge volume, single storage, maximum storage size
                    pStorage.fV_s = Standard_V_s(pStorage.bV_s_Standard, pStorage.Storage.fV_s, theP5OperatingData.fQdot_N, theP5OperatingData.Configuration);
                    // Fixed per-tank limit for heating. Example: fQdot_N 200 with the 9.5 factor
                    // gives fV_s 1900, so sn_s is ceil(1900/1500) = 2, and the loop uses 1500 for
                    // the first tank and 400 for the last. A zero fV_s gives sn_s 0, and the tank
                    // loop does not run.
                    pStorage.fV_s_max = 1500.0f;

                    //Numer of storages
                    pStorage.sn_s = (short)Math.Ceiling(pStorage.fV_s / pStorage.fV_s_max);

                    // Both totals are rebuilt from zero on every call, because the tank loop only
                    // adds to them.
                    pStorage.fq_B_s = 0.0f;
                    pStorage.fUA_sb_s = 0.0f;

                    // The tank loop adds each tank's share into fQ_x, so the monthly values must
                    // be set before it runs.
                    pStorage.ResultsEnergy.fQ_x.SetConstantValues(0.0f);

                    //Storage heat loss and auxiliary energy
                    for (short n = 1; n <= pStorage.sn_s; n++)
                    {
                        //standard heat capacities 
                        if (n == pStorage.sn_s)
                        {
                            // The last tank takes the remainder, so the tank volumes add up to
                            // fV_s exactly.
                            fV_s_sol_ind = pStorage.fV_s - (n - 1) * pStorage.fV_s_max;
                        }
                        else
                        {
                            fV_s_sol_ind = pStorage.fV_s_max;
                        }

                        // With the standard flag off, the entered total loss is divided by sn_s,
                        // so every tank gets an equal share whatever its volume.
                        fq_B_s_ind = Standard_q_B_s(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, fV_s_sol_ind, pStorage.sn_s);
                        pStorage.fq_B_s += fq_B_s_ind;
                        // Per-tank value derived from the loss by the factor 1000·24/45;
                        // fq_B_s_ind 3.2 gives about 1706.7. fUA_sb_s sums these over all tanks.
                        fUA_sb_s_ind = fq_B_s_ind * 1000 *24 / 45;
                        pStorage.fUA_sb_s += fUA_sb_s_ind;

                        //Calculate DIN 18599-8
                        for (short i = 0; i < 12; i++)
                        {
                            // ft_x over 24. This is the same for every tank, so recomputing it per
                            // tank gives the same array.
                            ft_d[i] = (theP5OperatingData.Monthly[i].ft_x / 24.0f);
                            // Each tank adds its loss scaled by the gap between circuit and room
                            // temperature over 45. Example: ftheta_HK 55, ftheta_i 20, ft_d 30,
                            // fq_B_s_ind 3.2 and ff_Verbindung 1.0 give 35/45·30·3.2 ≈ 74.7. A
                            // room warmer than the circuit makes the term negative.
                            pStorage.ResultsEnergy.fQ_x[i] += pStorage.ff_Verbindung * (theP5OperatingData.Monthly[i].ftheta_HK - pStorage.AmbientTemperature.ftheta_i[i])
                                                     / 45.0f * ft_d[i] * fq_B_s_ind;
                            // The clamp acts on the running sum after each tank, so a month whose
                            // circuit is colder than the room ends at zero.
                            if (pStorage.ResultsEnergy.fQ_x[i] < 0)
                            {
                                pStorage.ResultsEnergy.fQ_x[i] = 0.0f;
                            }
                            // fQ_I_x is overwritten after every tank, so after the loop it holds
                            // the final monthly loss.
                            pStorage.ResultsEnergy.fQ_I_x[i] = pStorage.ResultsEnergy.fQ_x[i];
                        }
                    }

                    //Storage pump power
                    pStorage.fP_Pumpe = Standard_P_Pump(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.Geometry);

                    //Storage pump energy consumption
                    for (short i = 0; i < 12; i++)
                    {
                        // Without a circulation pump, ft_P keeps its earlier value for that month
                        // and the pump energy is zero.
                        if (pStorage.Storage.bCirculationPump == true)
                        {
                            // Runtime is fbeta_h·24·ft_d, and energy is power times runtime over
                            // 1000. Example: fbeta_h 0.5 and ft_d 30 give 360; with a pump power
                            // of 46 this yields 16.56.
                            pStorage.ft_P[i] = (theP5OperatingData.Monthly[i].fbeta_h * 24 * ft_d[i]);
                            pStorage.ResultsEnergy.fQ_x_aux[i] = pStorage.fP_Pumpe * pStorage.ft_P[i] / 1000;
                        }
                        else
                        {
                            pStorage.ResultsEnergy.fQ_x_aux[i] = 0.0f;
                        }
                    }
                    break;

                case P58Enums.HeatingDHW.DHW:
                    theP8OperatingData = (P58HeatingDHWSystems.P8OperatingData)pOperatingData;

                    // Both temperatures come from the method parameters, not from the component.
                    // They feed the standard volume formula, which divides by their difference.
                    pStorage.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage();
                    pStorage.ftheta_k = theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();

                    //Residential correction factor f_N
                    float ftmp;
                    // Non-residential: f_N is the reciprocal of ft_nutz_d·fn_Sp, or zero when that
                    // product is not positive, which makes a standard volume zero.
                    if (theP8OperatingData.bIsNonResidential == true)
                    {
                        if ((theP8OperatingData.ft_nutz_d * theP8OperatingData.fn_Sp) > 0.0f)
                        {
                            pStorage.ff_N = 1.0f / (theP8OperatingData.ft_nutz_d * theP8OperatingData.fn_Sp);
                        }
                        else
                        {
                            pStorage.ff_N = 0.0f;
                        }
                    }
                    else
                    {
                        // Residential: x = 0.0032·fL·fB·fh_G·sn_G, floored at 1, and f_N =
                        // 1.85·x^-0.42, so f_N never exceeds 1.85. Example: 10·10·2.5·2 gives x
                        // 1.6 and f_N ≈ 1.52.
                        ftmp = 0.0032f * pStorage.Geometry.fL * pStorage.Geometry.fB * pStorage.Geometry.fh_G * pStorage.Geometry.sn_G;
                        if (ftmp < 1)
                        {
                            ftmp = 1.0f;
                        }
                        pStorage.ff_N = 1.85f * (float)Math.Pow(ftmp, -0.42);
                    }

                    //f_s
                    switch (pStorage.enumPositioningType)
                    {
                        // Only these two positioning types set feta_s. Any other value keeps
                        // whatever feta_s held before, and that value divides the standard volume.
                        case (short)P8Enums.PositioningType.IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell:
                            pStorage.feta_s = 0.95f;
                            break;

                        case (short)P8Enums.PositioningType.UnsulatedHeatedRoomWithMoreThanOneMeterDistanceFromBuildingShell:
                            pStorage.feta_s = 0.90f;
                            break;
                    }

                    //Stroage size
                    if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage) //Sonderfall Kombispeicher-Solar
                    {
                        //Solar volume
                        pStorage.fV_s_sol = Standard_V_s_sol(pStorage.bV_s_sol_Standard, pStorage.Storage.fV_s_sol, pStorage.Geometry);

                        //Volume above solar flow
                        pStorage.fV_s_aux = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s_aux, pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType, theP8OperatingData.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);

                        // For the solar combined tank, fV_s holds only the part above the solar
                        // flow. The pump power below uses that part; the tank count uses the whole
                        // combined volume.
                        pStorage.fV_s = pStorage.fV_s_aux;
                    }
                    else
                    {
                        // Whole volume for single-purpose storage. On the standard path the
                        // formula depends on the storage type and, for electric storage, on night
                        // or day storage.
                        pStorage.fV_s = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s, pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType, theP8OperatingData.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);
                        // Keeps fV_s_aux in step with fV_s. For non-solar types the count, the
                        // tank split and the pump below all read fV_s.
                        pStorage.fV_s_aux = pStorage.fV_s;

                    }

                    //Maximum stroage size
                    pStorage.fV_s_max = Standard_V_s_max(pStorage.Storage.enumDHWStorageType);
                    //Number of storages
                    if(pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.IndirectHeated)
                    {
                        // Standard_V_s_max returns 0 for indirect storage, so the count is fixed
                        // at one instead of dividing by zero. That single tank then takes the
                        // whole fV_s.
                        pStorage.sn_s = 1;
                    }
                    else
                    {
                        // The solar combined tank is counted on its aux plus solar volume.
                        // Example: fV_s_aux 300, fV_s_sol 900 and a maximum of 1000 give ceil(1.2)
                        // = 2 tanks.
                        pStorage.sn_s = (short)Math.Ceiling((pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage ? pStorage.fV_s_aux + pStorage.fV_s_sol : pStorage.fV_s) / pStorage.fV_s_max);
                    }

                    //Storage heat loss
                    pStorage.fq_B_s = 0.0f;
                    pStorage.fUA_sb_s = 0.0f;

                    for (short i = 0; i < 12; i++)
                    {
                        // Cleared because the tank loop below adds each tank's loss into these
                        // months.
                        pStorage.ResultsEnergy.fQ_x[i] = 0.0f;
                    }

                    //Storage heat loss and auxiliary energy
                    for (short n = 1; n <= pStorage.sn_s; n++)
                    {
                        if (pStorage.Storage.enumDHWStorageType == (short)P58Enums.HsDHWStorageType.BalancedSolarStorage)
                        {
                            //Calculate storage volume 
                            if (n == pStorage.sn_s)
                            {
                                // Each combined tank gets fV_s_max split in the aux:sol ratio of
                                // the whole, and the last tank gets the rest. With 300 and 900 the
                                // first tank gets 250 and 750, the last 50 and 150. Both volumes
                                // zero would give 0/0, but sn_s is then 0 and this loop does not
                                // run.
                                fV_s_aux_ind = pStorage.fV_s_aux - (n - 1) * pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                fV_s_sol_ind = pStorage.fV_s_sol - (n - 1) * pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                            }
                            else
                            {
                                fV_s_aux_ind = pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                fV_s_sol_ind = pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                            }

                            // For the solar tank, the UA flag and the UA value are passed, not the
                            // q_B_s ones. The standard path returns only the aux share of the
                            // loss. The entered path converts UA by 1080/1000 and returns the same
                            // value for every tank.
                            fq_B_s_ind = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s, pStorage.Storage.enumDHWStorageType, 0.0f, pStorage.Storage.sAgeStorage, fV_s_aux_ind, fV_s_sol_ind);
                            pStorage.fq_B_s += fq_B_s_ind;
                            // Reverses the 1080/1000 conversion, so with the flag off each tank's
                            // fUA_sb_s_ind equals the entered Storage.fUA_sb_s.
                            fUA_sb_s_ind = fq_B_s_ind * 1000 / 1080;

                        }
                        else //Storage with dedicated use of DHW
                        {

                            //Calculate storage volume
                            if (n == pStorage.sn_s)
                            {
                                // Same remainder split as for heating. For indirect storage sn_s
                                // is 1, so this is the whole fV_s.
                                fV_s_aux_ind = pStorage.fV_s - (n - 1) * pStorage.fV_s_max;
                            }
                            else
                            {
                                fV_s_aux_ind = pStorage.fV_s_max;
                            }


                            // The build year selects the correlation band inside
                            // Standard_q_B_s_DHW. An entered loss is passed through without
                            // dividing it by the tank count.
                            fq_B_s_ind = Standard_q_B_s_DHW(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, pStorage.Storage.enumDHWStorageType, fV_s_aux_ind, pStorage.Storage.sAgeStorage, 0.0f, 0.0f);
                            pStorage.fq_B_s += fq_B_s_ind;
                            // Same 1000·24/45 conversion as on the heating path.
                            fUA_sb_s_ind = fq_B_s_ind * 1000 * 24 / 45;

                        }
                        pStorage.fUA_sb_s += fUA_sb_s_ind;

                        // Unlike heating, the monthly sums are not clamped at zero, and fd_nutz
                        // takes the place of a day share.
                        for (short i = 0; i < 12; i++)
                        {
                            switch (pStorage.Storage.enumDHWStorageType)
                            {
                                case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                                    // Indirect storage uses a fixed 50 in place of a circuit
                                    // temperature. Example: ftheta_i 20, fd_nutz 30, fq_B_s_ind
                                    // 2.4 and ff_Verbindung 1.0 give 30/45·30·2.4 = 48.
                                    pStorage.ResultsEnergy.fQ_x[i] += pStorage.ff_Verbindung * (50.0f - pStorage.AmbientTemperature.ftheta_i[i]) / 45.0f * theP8OperatingData.Monthly[i].fd_nutz * fq_B_s_ind;
                                    break;

                                case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                    // Solar storage uses UA times 47/24000 and scales again by the
                                    // tank's aux share. Example: UA 1000, fd_nutz 30 and share
                                    // 0.25 give about 14.7, times ff_Verbindung.
                                    pStorage.ResultsEnergy.fQ_x[i] += pStorage.ff_Verbindung * fUA_sb_s_ind * 47 / 24000 * theP8OperatingData.Monthly[i].fd_nutz * fV_s_aux_ind / (fV_s_aux_ind + fV_s_sol_ind);
                                    break;

                                case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                                    // Electric and gas storage use a fixed 55 and no
                                    // ff_Verbindung; gas divides by 50 instead of 45.
                                    pStorage.ResultsEnergy.fQ_x[i] += (55.0f - pStorage.AmbientTemperature.ftheta_i[i]) / 45.0f * theP8OperatingData.Monthly[i].fd_nutz * fq_B_s_ind;
                                    break;

                                case (short)P58Enums.HsDHWStorageType.GasHeated:
                                    pStorage.ResultsEnergy.fQ_x[i] += (55.0f - pStorage.AmbientTemperature.ftheta_i[i]) / 50.0f * theP8OperatingData.Monthly[i].fd_nutz * fq_B_s_ind;
                                    break;
                            }

                            // Overwritten after each tank, as on the heating path, so it ends with
                            // the final monthly sum.
                            pStorage.ResultsEnergy.fQ_I_x[i] = pStorage.ResultsEnergy.fQ_x[i];
                        }
                    }


                    //Storage pump power

                    switch (pStorage.Storage.enumDHWStorageType)
                    {
                        case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                        case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                            // Without a positive rated power, the runtime below cannot be
                            // computed. In that case fP_Pumpe keeps its earlier value and
                            // fQ_x_aux stays zero.
                            pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                            if (theP8OperatingData.fQdot_N > 0)
                            {
                                //Pump power always with the values in the DIN 18599-8 tables

                                switch (pStorage.Storage.enumDHWStorageType)
                                {
                                    case (short)P58Enums.HsDHWStorageType.IndirectHeated: //different volume for the correlation 
                                        // For solar storage, fV_s was set to fV_s_aux above, so
                                        // both branches feed the same aux volume to the
                                        // correlation.
                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s);
                                        break;

                                    case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s_aux);
                                        break;
                                }

                                //Storage pump energy consumption
                                float fQ_w_outg_plus_Q_x_ind = 0.0f;
                                for (short i = 0; i < 12; i++)
                                {
                                    fQ_w_outg_plus_Q_x_ind = theP8OperatingData.Monthly[i].fQ_w_outg + pStorage.ResultsEnergy.fQ_x[i];
                                    // Runtime is 1.1·(outgoing heat plus storage loss)/fQdot_N,
                                    // and energy is 0.001·power·runtime. Example: fQ_w_outg 100,
                                    // fQ_x 10 and fQdot_N 20 give ft_P 6.05; with a power of 61.4
                                    // the energy is about 0.37.
                                    pStorage.ft_P[i] = fQ_w_outg_plus_Q_x_ind * 1.1f / theP8OperatingData.fQdot_N;
                                    pStorage.ResultsEnergy.fQ_x_aux[i] = 0.001f * pStorage.fP_Pumpe * pStorage.ft_P[i];
                                }
                            }
                            break;

                        case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                        case (short)P58Enums.HsDHWStorageType.GasHeated:
                            // Electric and gas storage get no pump energy; ft_P and fP_Pumpe keep
                            // their earlier values.
                            for (int i = 0; i < 12; i++)
                            {
                                pStorage.ResultsEnergy.fQ_x_aux[i] = 0.0f;
                            }
                            break;
                    }                  

                    break;
            }

            

        }

        /// <summary>
        /// Heating standing loss per tank. The standard path uses 0.4 + 0.14·√pV, so pV 400 gives
        /// 3.2. Otherwise the entered total is divided by snStorage.
        /// </summary>
        protected internal float Standard_q_B_s(bool pStandard, float pq_B_s, float pV, short snStorage)
        {
            if (pStandard == true)
            {
                return 0.4f + 0.14f * (float)Math.Pow(pV, 0.5);
            }
            else
            {
                return pq_B_s / snStorage;
            }
        }

        /// <summary>
        /// Per-tank standing loss of DHW storage by type. The standard path picks a correlation by
        /// build year pAge and volume pV; solar storage uses pV_s_aux and pV_s_sol instead of pV.
        /// The entered path returns the given value, converted by 1080/1000 for solar storage.
        /// Unknown types return 0 on both paths.
        /// </summary>
        protected internal virtual float Standard_q_B_s_DHW(bool pStandard, float pq_B_s, short pType, float pV, short pAge, float pV_s_aux, float pV_s_sol)
        {
            if (pStandard == true)
            {
                switch (pType)
                {
                    case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                        // Tanks built after 1994 are split at a volume of 1000. Example: pV 300
                        // gives 0.8 + 0.02·300^0.77 ≈ 2.42. Older tanks fall into the bands
                        // 1987–1994, 1978–1986 and before 1978.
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
                            return 0.4f + 0.23f * (float)Math.Pow(pV, 0.4);
                        }
                        else if (pAge < 1978)
                        {
                            return 0.4f + 0.27f * (float)Math.Pow(pV, 0.5);
                        }
                        else
                        {
                            return 0.0f;
                        }

                    case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        if (pV_s_aux + pV_s_sol > 0)
                        {
                            // Loss of the whole combined tank, times the aux share. Example: 300
                            // and 900 give 1200^0.4 ≈ 17.05, and (0.4 + 3.41)·0.25 ≈ 0.95.
                            return (0.4f + 0.2f * (float)Math.Pow((pV_s_aux + pV_s_sol), 0.4f)) * pV_s_aux / (pV_s_aux + pV_s_sol);
                        }
                        else
                        {
                            return 0.0f;
                        }

                    case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                        // Electric storage uses the base 0.29 + 0.019·pV^0.8 after 1994, 1.4 times
                        // the base for 1989–1994, and 1.25 times the base before 1989.
                        if (pAge > 1994)
                        {
                            return 0.29f + 0.019f * (float)Math.Pow(pV, 0.8);
                        }
                        else if (pAge <= 1994 && pAge >= 1989)
                        {
                            return 1.4f * (0.29f + 0.019f * (float)Math.Pow(pV, 0.8));
                        }
                        else if (pAge < 1989)
                        {
                            return 1.25f * (0.29f + 0.019f * (float)Math.Pow(pV, 0.8));
                        }
                        else
                        {
                            return 0.0f;
                        }

                    case (short)P58Enums.HsDHWStorageType.GasHeated:
                        // Gas storage uses the base 2.0 + 0.033·pV^1.1. Tanks from 1985–1994 get
                        // 1.4 times the base; tanks from before 1985 and after 1994 get the base
                        // alone.
                        if (pAge > 1994)
                        {
                            return 2.0f + 0.033f * (float)Math.Pow(pV, 1.1);
                        }
                        else if (pAge <= 1994 && pAge >= 1985)
                        {
                            return 1.4f * (2.0f + 0.033f * (float)Math.Pow(pV, 1.1));
                        }
                        else if (pAge < 1985)
                        {
                            return 2.0f + 0.033f * (float)Math.Pow(pV, 1.1);
                        }
                        else
                        {
                            return 0.0f;
                        }

                    default:
                        return 0.0f;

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
                        return (pq_B_s / 1000) * 1080;

                    default:
                        return 0.0f;
                }
            }
        }

        /// <summary>
        /// Heating volume. The standard path gives 50·pQdot for biomass or solar, else 9.5·pQdot;
        /// the heat pump branch gives the same as the fallback. Biomass is checked first. Example:
        /// pQdot 20 gives 1000 or 190.
        /// </summary>
        protected internal float Standard_V_s(bool pStandard, float pV_s, float pQdot, P5OperatingConfiguration pConfiguration)
        {
            if (pStandard == true)
            {
                if (pConfiguration.bBiomassBoiler == true)
                {
                    return 50.0f * pQdot;
                }
                else if (pConfiguration.bSolarGeneration == true)
                {
                    return 50.0f * pQdot;
                }
                else if (pConfiguration.bHeatPump == true)
                {
                    return 9.5f * pQdot;
                }
                else
                {
                    return 9.5f * pQdot;
                }
            }
            else
            {
                return pV_s;
            }
        }

        /// <summary>
        /// DHW volume on the standard path is pQ_w_b_d·pf_N·860/((ptheta_w_m − ptheta_k)·peta_s).
        /// Electric night storage takes 1.42 times this, and electric day storage and gas take 0.67
        /// times. Example: 10, 1.5, a difference of 50 and peta_s 0.95 give about 271.6. Equal
        /// temperatures or a zero peta_s make a float division by zero. Unknown types return 0.
        /// </summary>
        protected internal float Standard_V_s_DHW(bool pStandard, float V_s, short pType, short pElectricType, float pQ_w_b_d, float pf_N, float ptheta_w_m, float ptheta_k, float peta_s)
        {
            if(pStandard == true)
            {
                switch (pType)
                {
                    case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                    case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        return pQ_w_b_d * pf_N * 860 / ((ptheta_w_m - ptheta_k) * peta_s);

                    case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                        switch (pElectricType)
                        {
                            case (short)P58Enums.HsDHWElectricStorageType.NightStorage:
                                return 1.42f * pQ_w_b_d * pf_N * 860 / ((ptheta_w_m - ptheta_k) * peta_s);

                            case (short)P58Enums.HsDHWElectricStorageType.DayStorage:
                                return 0.67f * pQ_w_b_d * pf_N * 860 / ((ptheta_w_m - ptheta_k) * peta_s);

                            default:
                                return 0.0f;
                        }

                    case (short)P58Enums.HsDHWStorageType.GasHeated:
                        return 0.67f * pQ_w_b_d * pf_N * 860 / ((ptheta_w_m - ptheta_k) * peta_s);

                    default:
                        return 0.0f;
                }
            }
            else
            {
                return V_s;
            }
        }

        /// <summary>
        /// Per-tank maximum volume by DHW type. Indirect storage gets 0, so the caller fixes one
        /// tank; solar and electric get 1000, gas 500, and any other type 0.
        /// </summary>
        protected internal float Standard_V_s_max(short pType)
        {
            switch(pType)
            {
                case (short)P58Enums.HsDHWStorageType.IndirectHeated:
                    return 0.0f;

                case (short)P58Enums.HsDHWStorageType.BalancedSolarStorage:
                    return 1000.0f;

                case (short)P58Enums.HsDHWStorageType.ElectricHeated:
                    return 1000.0f;

                case (short)P58Enums.HsDHWStorageType.GasHeated:
                    return 500.0f;

                default:
                    return 0.0f;
            }
        }

        /// <summary>
        /// Standard heating pump power is 40 + 0.03·fL·fB·sn_G; 10, 10 and 2 give 46.
        /// </summary>
        protected internal float Standard_P_Pump(bool pStandard, float pP_Pump, P0Geometry pGeometry)
        {
            if (pStandard == true)
            {
                return 40.0f + 0.03f * pGeometry.fL * pGeometry.fB * pGeometry.sn_G;
            }
            else
            {
                return pP_Pump;
            }
        }

        /// <summary>
        /// Standard DHW pump power is 44 + 0.005·pV^1.43; pV 300 gives about 61.4.
        /// </summary>
        protected internal float Standard_P_Pump_DHW(bool pStandard, float pP_Pump, float pV)
        {
            if (pStandard == true)
            {
                return 44 + 0.005f * (float)Math.Pow(pV, 1.43);
            }
            else
            {
                return pP_Pump;
            }
        }

        /// <summary>
        /// Standard solar volume is 2·(fL·fB·sn_G)^0.9; a product of 200 gives about 235.5.
        /// </summary>
        protected internal float Standard_V_s_sol(bool pStandard, float V_sol, P0Geometry pGeometry)
        {
            if (pStandard == true)
            {
                 return 2.0f * (float)Math.Pow(pGeometry.fL * pGeometry.fB * pGeometry.sn_G, 0.9);
            }
            else
            {
                return V_sol;
            }
        }        
    }
}
