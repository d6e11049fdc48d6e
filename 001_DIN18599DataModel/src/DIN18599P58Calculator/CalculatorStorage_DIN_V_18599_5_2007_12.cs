/*
 * Computes standby losses and auxiliary pump energy for one storage component, for either space
 * heating or domestic hot water, as selected by pType. Each branch sizes the storage volume,
 * splits it into tanks no larger than a per-type maximum, and sums per-tank losses into fq_B_s. It
 * then spreads those losses over the twelve months using storage temperature, ambient temperature
 * and day counts, and finally derives pump power, runtime and monthly auxiliary energy. Loss
 * coefficients come from Standard_q_B_s_DHW and from base-class helpers. The volumes of a combined
 * solar storage come from the two Standard_V_s_*_DHW methods. All results are written onto
 * pStorage, and in the DHW case a few values are also written back onto the operating data.
 */
using System;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P58HeatingDHWSystems;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Calculation method storage operating data.
    /// </summary>
    class CalculatorStorage_DIN_V_18599_5_2007_12 : P58CalculatorStorage
    {
        #region Constructor

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="additionalInterfaces"></param>
        public CalculatorStorage_DIN_V_18599_5_2007_12(BeldeRen.AdditionalInterfaces additionalInterfaces)
            : base (additionalInterfaces)
        {
        }
        #endregion

        /// <summary>
        /// Calculation of energy demands for storage heat heat Q_Verl_Spkl.
        /// </summary>
        /// <param name="pStorage"></param>
        /// <param name="pOperatingData"></param>
        /// <param name="pType"></param>
        protected internal override void CalculateStorage(DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent pStorage, DIN18599DataModel.P58HeatingDHWSystems.P58OperatingData pOperatingData, DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW pType)
        {
            DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData op;
            DIN18599DataModel.P58HeatingDHWSystems.P8OperatingData opDHW;
            // The month lengths are filled only inside the per-tank loop of the heating branch.
            // With zero tanks they stay 0, which makes the pump runtime 0 as well.
            float[] days = new float[12];
            float storageVolume = 0f;
            float aux_storageVolume = 0f;
            float sol_storageVolume = 0f;
            float loss = 0f;
            float q_verl_spkl_monthly = 0f;
            // The connection factor is 1, or 1.2 when storage and generator share a room. It
            // applies to heating and to indirect or combined DHW storage, but not to electric or
            // gas storage.
            pStorage.ff_Verbindung = 1;
            if (pStorage.bStorageGeneratorSameRoom)
            {
                pStorage.ff_Verbindung = 1.2f;
            }

            // Any pType other than Heating or DHW leaves the storage untouched.
            switch (pType)
            {
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.Heating:
                    {
                        op = (DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData)pOperatingData;

                        #region volume
                        // Heating tanks are capped at 1500 and the tank count is rounded up. For
                        // example, a volume of 3200 gives 3 tanks with slices of 1500, 1500 and
                        // 200.
                        pStorage.fV_s = Standard_V_s(pStorage.bV_s_Standard, pStorage.Storage.fV_s,
                                op.fQdot_N, op.Configuration);
                        pStorage.fV_s_max = 1500f;
                        pStorage.sn_s = (short)Math.Ceiling(pStorage.fV_s / pStorage.fV_s_max);
                        #endregion

                        #region losses
                        // The totals are reset before the tank loop adds to them, so repeated
                        // calls do not accumulate.
                        pStorage.fq_B_s = 0;
                        pStorage.fUA_sb_s = 0;
                        for (short mm = 0; mm < 12; mm++)
                        {
                            pStorage.ResultsEnergy.fQ_x[mm] = 0;
                        }

                        for (short nn = 1; nn <= pStorage.sn_s; nn++)
                        {
                            if (nn == pStorage.sn_s)
                            {
                                // The last tank takes the remainder that the full-size tanks leave
                                // over.
                                storageVolume = pStorage.fV_s - (nn - 1) * pStorage.fV_s_max;
                            }
                            else
                            {
                                storageVolume = pStorage.fV_s_max;
                            }
                            // The per-tank loss adds to fq_B_s, and the same loss times 1000/1080
                            // adds to fUA_sb_s.
                            loss = Standard_q_B_s(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, storageVolume, pStorage.sn_s);
                            pStorage.fq_B_s += loss;
                            q_verl_spkl_monthly = loss * 1000 / 1080;
                            pStorage.fUA_sb_s += q_verl_spkl_monthly;

                            for (short mm = 0; mm < 12; mm++)
                            {
                                // A biomass plant holds the storage at a fixed 85 in every month.
                                // Other plants use that month's circuit temperature.
                                if (op.Configuration.bBiomassBoiler)
                                {
                                    pStorage.ftheta_h_s[mm] = 85f;
                                }
                                else
                                {
                                    pStorage.ftheta_h_s[mm] = op.Monthly[mm].ftheta_HK;
                                }
                                days[mm] = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth()[mm];

                                // Only months whose fQ_x_b exceeds 1 get storage losses, and each
                                // tank adds its share. Example: factor 1.2, storage 50, ambient
                                // 20, 31 days and loss 2 give 1.2·30/45·31·2 = 49.6.
                                if (op.Monthly[mm].fQ_x_b > 1)
                                {
                                    pStorage.ResultsEnergy.fQ_x[mm] += pStorage.ff_Verbindung *
                                        (pStorage.ftheta_h_s[mm] - pStorage.AmbientTemperature.ftheta_i[mm]) / 45 *
                                        days[mm] * loss;
                                }
                                // The running sum is clamped at zero. It would go negative when
                                // the ambient temperature is above the storage temperature.
                                if (pStorage.ResultsEnergy.fQ_x[mm] < 0)
                                {
                                    pStorage.ResultsEnergy.fQ_x[mm] = 0;
                                }
                                // The recoverable-loss array mirrors the loss array.
                                pStorage.ResultsEnergy.fQ_I_x[mm] = pStorage.ResultsEnergy.fQ_x[mm];
                            }
                        }
                        #endregion

                        #region aux
                        // Pump power comes from P_Pump, either the standard area formula or the
                        // user value.
                        pStorage.fP_Pumpe = P_Pump(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, op.fA_NGF);

                        for (short mm = 0; mm < 12; mm++)
                        {
                            if (pStorage.Storage.bCirculationPump)
                            {
                                // Runtime is the load ratio times 24 times the days in the month.
                                // With a load ratio of 0.5 and 31 days that gives 372, and pump
                                // power 70 then gives 70·372/1000 = 26.04.
                                pStorage.ft_P[mm] = op.Monthly[mm].fbeta_h * 24 * days[mm];
                                pStorage.ResultsEnergy.fQ_x_aux[mm] = pStorage.fP_Pumpe * pStorage.ft_P[mm] / 1000;
                            }
                            else
                            {
                                pStorage.ResultsEnergy.fQ_x_aux[mm] = 0;
                            }

                            // A combined solar storage used only for solar contributes nothing.
                            // All three monthly arrays are zeroed.
                            if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage
                                && pStorage.bCombinedStorageUsedForSolarOnly)
                            {
                                pStorage.ResultsEnergy.fQ_I_x.SetConstantValues(0);
                                pStorage.ResultsEnergy.fQ_x.SetConstantValues(0);
                                pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                            }
                        }
                        #endregion
                        break;
                    }
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.DHW:
                    {
                        opDHW = (DIN18599DataModel.P58HeatingDHWSystems.P8OperatingData)pOperatingData;
                        // The mean storage temperature depends on whether the system has
                        // circulation. It is copied onto the DHW operating data so both objects
                        // hold the same value.
                        pStorage.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage_2018((opDHW.enCirculation == DIN18599DataModel.DIN18599Enumerations.P58Enums.HdCirculationType.WithCirculation));
                        opDHW.ftheta_w_m = pStorage.ftheta_w_m;

                        pStorage.ftheta_k = theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();
                        #region ff_N
                        // For non-residential use, f_N is the reciprocal of usage hours per day
                        // times fn_Sp, or 0 when that product is not positive.
                        if (opDHW.bIsNonResidential)
                        {
                            if (opDHW.ft_nutz_d * opDHW.fn_Sp > 0)
                            {
                                pStorage.ff_N = 1 / (opDHW.ft_nutz_d * opDHW.fn_Sp);
                            }
                            else
                            {
                                pStorage.ff_N = 0;
                            }
                        }
                        else
                        {
                            // For residential use, n is area/80 with a floor of 1. An area of 320
                            // gives n = 4 and f_N ≈ 1.85·4^−0.42 ≈ 1.03. Any area up to 80 gives
                            // 1.85.
                            float n = pStorage.Geometry.fA_NGF / 80;
                            if (n < 1)
                            {
                                n = 1;
                            }
                            pStorage.ff_N = 1.85f * (float)Math.Pow(n, -0.42);
                        }
                        #endregion
                        #region feta_s
                        // Only these two positioning types set feta_s. Any other type keeps the
                        // value the component already holds.
                        switch (pStorage.enumPositioningType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P8Enums.PositioningType.IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell:
                                pStorage.feta_s = 0.95f;
                                break;
                            case (short)DIN18599DataModel.DIN18599Enumerations.P8Enums.PositioningType.UnsulatedHeatedRoomWithMoreThanOneMeterDistanceFromBuildingShell:
                                pStorage.feta_s = 0.9f;
                                break;
                        }
                        #endregion

                        #region volume
                        // low temperature + 10%
                        opDHW.Q_w_outg_d = opDHW.fQ_w_outg * 1.1f / 365.0f;

                        // Combined storage calls AddUpMonth before Q_h_outg_d is read. It then
                        // sizes the solar part and the auxiliary part separately.
                        if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage)
                        {
                            opDHW.AddUpMonth();
                            pStorage.fV_s_sol = Standard_V_s_Sol_DHW(pStorage.bV_s_sol_Standard, pStorage.Storage.fV_s_sol,
                                opDHW.Q_w_outg_d, opDHW.Q_h_outg_d);
                            pStorage.fV_s_aux = Standard_V_s_Aux(pStorage.bV_s_aux_Standard, pStorage.Storage.fV_s_aux,
                                 opDHW.Q_w_outg_d, opDHW.Q_h_outg_d, pStorage.ff_N);
                            // For a combined storage the volume passed to the pump sizing is the
                            // aux part only; the tank count uses the whole combined volume.
                            pStorage.fV_s = pStorage.fV_s_aux;
                        }
                        else
                        {
                            // Other storage types get one volume, and the auxiliary volume mirrors
                            // it.
                            pStorage.fV_s = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s,
                                pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType,
                                opDHW.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);
                            pStorage.fV_s_aux = pStorage.fV_s;
                        }
                        // The per-tank maximum depends on the storage type and comes from the base
                        // class.
                        pStorage.fV_s_max = Standard_V_s_max(pStorage.Storage.enumDHWStorageType);
                        if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated)
                        {
                            // Indirectly heated storage is always one tank, so its whole volume
                            // forms a single slice even above the maximum.
                            pStorage.sn_s = 1;
                        }
                        else
                        {
                            // Combined storage counts tanks from auxiliary plus solar volume, and
                            // other types from fV_s.
                            pStorage.sn_s = (short)Math.Ceiling((pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage ? pStorage.fV_s_aux + pStorage.fV_s_sol : pStorage.fV_s) / pStorage.fV_s_max);
                        }
                        #endregion
                        #region losses
                        // The totals are reset here for the same reason as in the heating branch.
                        pStorage.fq_B_s = 0;
                        pStorage.fUA_sb_s = 0;
                        for (short mm = 0; mm < 12; mm++)
                        {
                            pStorage.ResultsEnergy.fQ_x[mm] = 0;
                        }

                        for (short nn = 1; nn <= pStorage.sn_s; nn++)
                        {
                            if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage)
                            {
                                if (nn == pStorage.sn_s)
                                {
                                    // Each tank slice keeps the auxiliary-to-solar ratio of the
                                    // whole storage. With auxiliary 300, solar 600 and a maximum
                                    // of 500 there are 2 tanks: the first gets 166.7/333.3 and the
                                    // last gets the remainder, 133.3/266.7.
                                    aux_storageVolume = pStorage.fV_s_aux - (nn - 1) * pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                    sol_storageVolume = pStorage.fV_s_sol - (nn - 1) * pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                }
                                else
                                {
                                    aux_storageVolume = pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                    sol_storageVolume = pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                }

                                // Up to 1000 l in total uses the combined loss formula; above
                                // that, the aux slice is treated as small storage and the user
                                // fUA_sb_s is passed as a daily loss (x 1080 / 1000).
                                if (pStorage.fV_s_aux + pStorage.fV_s_sol <= 1000)
                                {
                                    // Whichever branch runs, a user coefficient ends up multiplied
                                    // by 1080/1000. Here the conversion happens inside
                                    // Standard_q_B_s_DHW, because the combined type is passed.
                                    loss = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s, pStorage.Storage.enumDHWStorageType,
                                            0f, pStorage.Storage.sAgeStorage, aux_storageVolume, sol_storageVolume);
                                }
                                else
                                {
                                    // Here the user value is converted before the call and
                                    // returned unchanged, because the indirect type is passed. In
                                    // standard mode the auxiliary slice gets the indirect
                                    // age-and-volume formula.
                                    loss = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s * 1080 / 1000, (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated, aux_storageVolume, pStorage.Storage.sAgeStorage, 0f, 0f);
                                }
                                pStorage.fq_B_s += loss;
                                // Only the combined-storage path accumulates fUA_sb_s.
                                q_verl_spkl_monthly = loss * 1000 / 1080;
                                pStorage.fUA_sb_s += q_verl_spkl_monthly;
                            }
                            else
                            {
                                if (nn == pStorage.sn_s)
                                {
                                    // The last tank takes the remainder, as in the heating branch.
                                    storageVolume = pStorage.fV_s - (nn - 1) * pStorage.fV_s_max;
                                }
                                else
                                {
                                    storageVolume = pStorage.fV_s_max;
                                }
                                // Losses for other types come from the type-specific formulas
                                // below, using the slice volume and the storage age.
                                loss = Standard_q_B_s_DHW(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, pStorage.Storage.enumDHWStorageType,
                                    storageVolume, pStorage.Storage.sAgeStorage, 0f, 0f);
                                pStorage.fq_B_s += loss;
                            }

                            for (short mm = 0; mm < 12; mm++)
                            {
                                switch (pStorage.Storage.enumDHWStorageType)
                                {
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                        {
                                            // Combined and indirect storage scale by the mean
                                            // storage temperature and the connection factor, and
                                            // count usage days fd_nutz rather than calendar days.
                                            pStorage.ResultsEnergy.fQ_x[mm] += pStorage.ff_Verbindung * (pStorage.ftheta_w_m - pStorage.AmbientTemperature.ftheta_i[mm])
                                                                                         / 45 * opDHW.Monthly[mm].fd_nutz * loss;
                                            break;
                                        }
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                                        {
                                            pStorage.ResultsEnergy.fQ_x[mm] += pStorage.ff_Verbindung * (pStorage.ftheta_w_m - pStorage.AmbientTemperature.ftheta_i[mm])
                                                                                         / 45 * opDHW.Monthly[mm].fd_nutz * loss;
                                            break;
                                        }
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                                        {
                                            // Electric storage uses a fixed 55 with divisor 45 and
                                            // no connection factor.
                                            pStorage.ResultsEnergy.fQ_x[mm] += (55 - pStorage.AmbientTemperature.ftheta_i[mm]) / 45 * opDHW.Monthly[mm].fd_nutz * loss;
                                            break;
                                        }
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.GasHeated:
                                        {
                                            // Gas storage uses a fixed 55 with divisor 50 and no
                                            // connection factor.
                                            pStorage.ResultsEnergy.fQ_x[mm] += (55 - pStorage.AmbientTemperature.ftheta_i[mm]) / 50 * opDHW.Monthly[mm].fd_nutz * loss;
                                            break;
                                        }
                                }
                                // Unlike the heating branch, DHW monthly losses are not clamped at
                                // zero.
                                pStorage.ResultsEnergy.fQ_I_x[mm] = pStorage.ResultsEnergy.fQ_x[mm];
                            }
                        }
                        #endregion
                        #region Hilfsenergie
                        // DIN_V_18599_8-2018 4 to 8
                        switch (pStorage.Storage.enumDHWStorageType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                {
                                    // These are zeroed first, so without a circulation pump or a
                                    // positive rated power the pump energy stays zero.
                                    pStorage.ft_P.SetConstantValues(0);
                                    pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                                    if(pStorage.Storage.bCirculationPumpDHW)
                                    {
                                        // Without rated power, pump energy stays at zero, since
                                        // dividing by zero is avoided.
                                        if (opDHW.fQdot_N > 0)
                                        {
                                            switch (pStorage.Storage.enumDHWStorageType)
                                            {
                                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                                                    {
                                                        // Indirect storage sizes the pump from fV_s. For
                                                        // combined storage fV_s_aux has already been copied
                                                        // into fV_s, so both cases use the same volume.
                                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s);
                                                        break;
                                                    }
                                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                                    {
                                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s_aux);
                                                        break;
                                                    }
                                            }


                                            for (short mm = 0; mm < 12; mm++)
                                            {
                                                // Runtime is the month's outgoing energy plus
                                                // storage loss, raised 10 %, divided by the rated
                                                // power. Pump energy is 0.001 × power × runtime.
                                                float summeQ = (opDHW.Monthly[mm].fQ_w_outg + pStorage.ResultsEnergy.fQ_x[mm]);
                                                float Q_w_c_d = summeQ * 1.1f; // low temperature + 10%
                                                pStorage.ft_P[mm] = Q_w_c_d / opDHW.fQdot_N;
                                                pStorage.ResultsEnergy.fQ_x_aux[mm] = 0.001f * pStorage.fP_Pumpe * pStorage.ft_P[mm];
                                            }
                                        }

                                    }
                                    // Totals are added up for small and combined storage.
                                    pStorage.ResultsEnergy.AddUp();
                                    break;
                                }
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.GasHeated:
                                {
                                    // Electric and gas storage have no auxiliary energy, and this
                                    // branch does not call ResultsEnergy.AddUp.
                                    for (short mm = 0; mm < 12; mm++)
                                    {
                                        pStorage.ResultsEnergy.fQ_x_aux[mm] = 0;
                                    }
                                    break;
                                }
                        }
                        #endregion
                        break;
                    }

            }
        }

        #region fP_Pumpe
        /// <summary>
        /// Detrmine power of pump P_Pump. 
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pP_Pumpe"></param>
        /// <param name="pA_NGF"></param>
        /// <returns></returns>
        protected internal float P_Pump(bool pStandard, float pP_Pumpe, float pA_NGF)
        {
            if (pStandard)
            {
                // The standard pump power is 40 plus 0.03 per unit of area, so an area of 1000
                // gives 70. Otherwise the user value is returned unchanged.
                return 40 + 0.03f * pA_NGF;
            }
            return pP_Pumpe;
        }
        #endregion

        #region fq_B_s
        /// <summary>
        /// Detrmine standard heat loss coefficient for DHW storage hot water demand.
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pq_B_s"></param>
        /// <param name="pType"></param>
        /// <param name="pV"></param>
        /// <param name="pAge"></param>
        /// <param name="pV_s_aux"></param>
        /// <param name="pV_s_sol"></param>
        /// <returns></returns>
        protected internal override float Standard_q_B_s_DHW(bool pStandard, float pq_B_s, short pType, float pV, short pAge, float pV_s_aux, float pV_s_sol)
        {
            if (pStandard)
            {
                // Standard coefficients are selected by storage type and then by the year in pAge.
                // Unknown types give 0.
                switch (pType)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                        {
                            // The formula for indirect storage depends on age band and, for ages
                            // after 1994, on whether the volume is above 1000. Example: volume 300
                            // and age 2000 give 0.8 + 0.02·300^0.77 ≈ 2.42.
                            if (pAge > 1994 && pV <= 1000)
                            {
                                return (0.8f + 0.02f * (float)(Math.Pow(pV, 0.77)));
                            }
                            else if (pAge > 1994 && pV > 1000)
                            {
                                return (0.5f + 0.39f * (float)(Math.Pow(pV, 0.35)));
                            }
                            else if (pAge <= 1994 && pAge > 1986)
                            {
                                return (0.4f + 0.21f * (float)(Math.Pow(pV, 0.4)));
                            }
                            else if (pAge <= 1986 && pAge >= 1978)
                            {
                                return (0.4f + 0.23f * (float)(Math.Pow(pV, 0.4)));
                            }
                            else if (pAge < 1978)
                            {
                                return (0.4f + 0.27f * (float)(Math.Pow(pV, 0.5)));
                            }
                            else
                            {
                                return 0;
                            }
                        }
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        {
                            if (pV_s_aux + pV_s_sol > 0)
                            {
                                // Combined storage applies one formula to the summed volume and
                                // keeps only the auxiliary share. With auxiliary 300 and solar
                                // 600: (0.4 + 0.2·900^0.4)·300/900 ≈ 3.44/3 ≈ 1.15. Both volumes
                                // at zero give 0.
                                return (0.4f + 0.2f * (float)(Math.Pow(pV_s_aux + pV_s_sol, 0.4f))) * pV_s_aux / (pV_s_aux + pV_s_sol);
                            }
                            else
                            {
                                return 0;
                            }
                        }
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                        {
                            // The electric base formula applies after 1994. It is multiplied by
                            // 1.4 for 1989–1994 and by 1.25 before 1989.
                            if (pAge > 1994)
                            {
                                return 0.29f + 0.019f * (float)(Math.Pow(pV, 0.8));
                            }
                            else if (pAge <= 1994 && pAge >= 1989)
                            {
                                return 1.4f * (0.29f + 0.019f * (float)(Math.Pow(pV, 0.8)));
                            }
                            else if (pAge < 1989)
                            {
                                return 1.25f * (0.29f + 0.019f * (float)(Math.Pow(pV, 0.8)));
                            }
                            else
                            {
                                return 0;
                            }
                        }
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.GasHeated:
                        {
                            // Gas storage from 1985 on uses the base formula. Earlier storage is
                            // multiplied by 1.4.
                            if (pAge > 1994)
                            {
                                return 2 + 0.033f * (float)(Math.Pow(pV, 1.1));
                            }
                            else if (pAge <= 1994 && pAge >= 1985)
                            {
                                return 2 + 0.033f * (float)(Math.Pow(pV, 1.1));
                            }
                            else if (pAge < 1985)
                            {
                                return 1.4f * (2 + 0.033f * (float)(Math.Pow(pV, 1.1)));
                            }
                            else
                            {
                                return 0;
                            }
                        }
                    default:
                        {
                            return 0;
                        }
                }
            }
            else
            {
                // Without standard values, indirect, electric and gas storage return the user
                // coefficient unchanged.
                switch (pType)
                {
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.GasHeated:
                        {
                            return pq_B_s;
                        }
                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                        {
                            // For combined storage the user coefficient is multiplied by
                            // 1080/1000.
                            return (pq_B_s / 1000 * 1080);
                        }
                    default:
                        {
                            return 0;
                        }
                }
            }
        }
        #endregion

        #region fV_s
        /// <summary>
        /// Detrmine solar storage volume for DHW (combined storage) V_s_sol.
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pV_s_sol"></param>
        /// <param name="pQ_w_outg_d"></param>
        /// <param name="pQ_h_outg_d"></param>
        /// <returns></returns>
        public float Standard_V_s_Sol_DHW(bool pStandard, float pV_s_sol, float pQ_w_outg_d, float pQ_h_outg_d)
        {
            // Any positive heating demand is replaced by the DHW demand, so the sum becomes twice
            // the DHW demand. A zero heating demand counts as zero.
            if (pQ_h_outg_d > 0.0001f)
            {
                pQ_h_outg_d = pQ_w_outg_d;
            }
            if (pStandard)
            {
                // Example: DHW demand 10 with a positive heating demand gives 0.6·20/1.163/25·1000
                // ≈ 412.7. In non-standard mode the user volume is returned and the demands are
                // ignored.
                return 0.6f * (pQ_w_outg_d + pQ_h_outg_d) / 1.163f / 25 * 1000;
            }
            return pV_s_sol;
        }

        /// <summary>
        /// Determine auxiliary storage volume for DHW (combined storage) V_s_aux.
        /// </summary>
        /// <param name="pStandard"></param>
        /// <param name="pV_s_aux"></param>
        /// <param name="pQ_w_outg_d"></param>
        /// <param name="pQ_h_outg_d"></param>
        /// <param name="pf_N"></param>
        /// <returns></returns>
        private float Standard_V_s_Aux(bool pStandard, float pV_s_aux, float pQ_w_outg_d, float pQ_h_outg_d, float pf_N)
        {
            // The heating demand is substituted here exactly as in Standard_V_s_Sol_DHW.
            if (pQ_h_outg_d > 0.0001f)
            {
                pQ_h_outg_d = pQ_w_outg_d;
            }
            if (pStandard)
            {
                // Example: DHW demand 10, a positive heating demand and f_N 1 give
                // 0.4·20/1.163/30·1000 ≈ 229.3, and that result scales linearly with f_N.
                return 0.4f * (pQ_w_outg_d + pQ_h_outg_d) * pf_N / 1.163f / (50 - 20) * 1000;
            }
            return pV_s_aux;
        }
        #endregion
    }
}
