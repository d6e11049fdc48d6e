/*
 * Computes standby losses and pump auxiliary energy for one storage component, either as a heating
 * buffer or as a hot-water tank, and writes the results into pStorage. CalculateStorage sizes the
 * total volume and splits it into tanks no larger than fV_s_max. It sums a daily standby loss per
 * tank and turns it into twelve monthly losses, scaled by the temperature difference to the
 * surroundings. Pump energy comes from a runtime: loaded heating hours for buffers, or delivered
 * heat over nominal power for indirect and combined hot-water tanks. Standard_q_B_s_DHW and
 * Standard_V_s_sol supply standard loss and solar-volume values alongside sizing helpers from the
 * base class.
 */
using System;

namespace QuavoNix.P58Calculator2011
{
    class P58CalculatorStorage : DIN18599P58Calculator.P58CalculatorStorage
    {
        protected internal P58CalculatorStorage(BeldeRen.AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces) { }

        /// <summary>
        /// Führt die Berechnung für einen Speicher durch
        /// </summary>
        protected internal override void CalculateStorage(DIN18599DataModel.P58HeatingDHWSystems.P58StorageComponent pStorage, DIN18599DataModel.P58HeatingDHWSystems.P58OperatingData pOperatingData, DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW pType)
        {
            DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData opH;
            DIN18599DataModel.P58HeatingDHWSystems.P8OperatingData opW;
            // In the heating case, dayspermonth is filled by the loss loop and then reused by the
            // pump loop.
            float[] dayspermonth = new float[12];
            float fV_s = 0;
            float fV_s_sol = 0;
            float fV_s_aux = 0;
            float fq_Bs = 0;
            float fuA_sb_s = 0;

            //Verbindung des Pufferspeichers mit Wärmeerzeuger / Wärmequelle im selben Raum
            if (pStorage.bStorageGeneratorSameRoom)
            {
                // A storage in the same room as its generator gets a connection factor of 1.2,
                // otherwise 1.0. Heating losses and the indirect and combined hot-water losses are
                // multiplied by it; the electric types are not.
                pStorage.ff_Verbindung = 1.2F;
            }
            else
            {
                pStorage.ff_Verbindung = 1.0F;
            }

            switch (pType)
            {
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.Heating:
                    // The cast assumes pType matches the operating-data subtype: Heating must come
                    // with P5OperatingData, and DHW with P8OperatingData.
                    opH = (DIN18599DataModel.P58HeatingDHWSystems.P5OperatingData)pOperatingData;

                    pStorage.fV_s = Standard_V_s(pStorage.bV_s_Standard, pStorage.Storage.fV_s, opH.fQdot_N, opH.Configuration);
                    // Heating buffers are split into tanks of at most 1500. Example: a volume of
                    // 3200 gives sn_s = ceil(2.13) = 3 tanks of 1500, 1500 and 200. A zero volume
                    // gives no tanks and leaves every loss at zero.
                    pStorage.fV_s_max = 1500.0F;

                    pStorage.sn_s = (short)Math.Ceiling(pStorage.fV_s / pStorage.fV_s_max);
                    // Totals and the monthly loss are reset first because the tank loop only adds
                    // to them.
                    pStorage.fq_B_s = 0;
                    pStorage.fUA_sb_s = 0;

                    pStorage.ResultsEnergy.fQ_x.SetConstantValues(0);

                    for (short i = 1; i <= pStorage.sn_s; i++)
                    {
                        if (i == pStorage.sn_s)
                        {
                            fV_s = pStorage.fV_s - (i - 1) * pStorage.fV_s_max;
                        }
                        else
                        {
                            fV_s = pStorage.fV_s_max;
                        }

                        // Each tank's daily loss comes from Standard_q_B_s, which also receives
                        // the tank count. The matching conductance is q × 1000 / 1080, so 1.08
                        // becomes 1.0.
                        fq_Bs = Standard_q_B_s(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, fV_s, pStorage.sn_s);
                        pStorage.fq_B_s += fq_Bs;

                        fuA_sb_s = fq_Bs * 1000 / 1080; //W\K
                        pStorage.fUA_sb_s += fuA_sb_s;

                        for (short j = 0; j < 12; j++)
                        {
                            if (opH.Configuration.bBiomassBoiler)
                            {
                                // Biomass boilers hold the buffer at 85. Otherwise it follows the
                                // month's circuit mean, the ftheta_HK that CalcMediumTemperature
                                // writes.
                                pStorage.ftheta_h_s[j] = 85;
                            }
                            else
                            {
                                pStorage.ftheta_h_s[j] = opH.Monthly[j].ftheta_HK;
                            }


                            // dayspermonth is only filled inside the tank loop. With zero tanks it
                            // stays zero, so the pump runtime below is zero too.
                            dayspermonth[j] = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth()[j];
                            // Loss is added only in months whose fQ_x_b exceeds 1. It scales q by
                            // the difference to ambient over 45 and by the days. Example: factor
                            // 1.0, storage 50, ambient 20, 31 days and q 1.5 give 30/45 × 31 × 1.5
                            // = 31.0 per tank.
                            if (opH.Monthly[j].fQ_x_b > 1) pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (pStorage.ftheta_h_s[j] - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * dayspermonth[j] * fq_Bs;

                            // The clamp acts on the running sum after each tank, so a month where
                            // the storage is cooler than its surroundings ends at zero, not
                            // negative.
                            if (pStorage.ResultsEnergy.fQ_x[j] < 0) pStorage.ResultsEnergy.fQ_x[j] = 0F;

                            pStorage.ResultsEnergy.fQ_I_x[j] = pStorage.ResultsEnergy.fQ_x[j];
                        }

                    }
                    // The standard pump power is 40 + 0.03 × area, for example 70 for an area of
                    // 1000; otherwise the entered power is used.
                    pStorage.fP_Pumpe = GetElMaxSpeicherHeating(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, opH.fA_NGF);


                    //Hilfsstrombedarf ergibt sich aus Laufzeit der Umwälzpumpe
                    for (short j = 0; j < 12; j++)
                    {
                        // Without a circulation pump, auxiliary energy is zero and ft_P is not
                        // written for that month.
                        if (pStorage.Storage.bCirculationPump)
                        {
                            // Runtime is the loaded share of the month's hours. Beta 0.5 over 31
                            // days gives 372 h, and a 70 pump then needs 70 × 372 / 1000 = 26.04.
                            pStorage.ft_P[j] = opH.Monthly[j].fbeta_h * 24.0F * dayspermonth[j];
                            pStorage.ResultsEnergy.fQ_x_aux[j] = pStorage.fP_Pumpe * pStorage.ft_P[j] / 1000.0F;
                        }
                        else
                        {
                            pStorage.ResultsEnergy.fQ_x_aux[j] = 0;
                        }
                    }

                    // A combined solar storage used only for solar has every heating result zeroed
                    // after it was computed.
                    if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage && pStorage.bCombinedStorageUsedForSolarOnly)
                    {
                        pStorage.ResultsEnergy.fQ_I_x.SetConstantValues(0);
                        pStorage.ResultsEnergy.fQ_x.SetConstantValues(0);
                        pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                    }

                    break;
                case DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW.DHW:
                    opW = (DIN18599DataModel.P58HeatingDHWSystems.P8OperatingData)pOperatingData;
                    pStorage.ftheta_w_m = theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage();
                    pStorage.ftheta_k = theAdditionalInterfaces.theP58MethodParameters.Get_theta_k();

                    if (!opW.bIsNonResidential)
                    {
                        // Residential buildings scale with net floor area in units of 80, floored
                        // at 1. An area of 800 gives 10 and ff_N = 1.85 × 10^-0.42 ≈ 0.70; any
                        // area up to 80 gives 1.85.
                        var A_NGF = pStorage.Geometry.fA_NGF / 80;

                        if (A_NGF < 1)
                        {
                            A_NGF = 1;
                        }

                        pStorage.ff_N = 1.85F * (float)Math.Pow(A_NGF, -0.42);
                    }
                    else
                    {
                        // Non-residential buildings use the reciprocal of daily use time times
                        // fn_Sp. When that product is not positive the factor is 0, which avoids
                        // dividing by zero.
                        if (opW.ft_nutz_d * opW.fn_Sp > 0)
                        {
                            pStorage.ff_N = 1 / (opW.ft_nutz_d * opW.fn_Sp);
                        }
                        else
                        {
                            pStorage.ff_N = 0;
                        }
                    }

                    // Only two positioning types set feta_s; any other type keeps the value
                    // already on the storage.
                    switch (pStorage.enumPositioningType)
                    {
                        case DIN18599DataModel.DIN18599Enumerations.P8Enums.PositioningType.IsolatedHeatedRoomLoessThanOneMeterFromBuildingShell:
                            pStorage.feta_s = 0.95F;
                            break;
                        case DIN18599DataModel.DIN18599Enumerations.P8Enums.PositioningType.UnsulatedHeatedRoomWithMoreThanOneMeterDistanceFromBuildingShell:
                            pStorage.feta_s = 0.9F;
                            break;

                    }

                    if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage)
                    {
                        // Standard_V_s_DHW receives ff_N, the two temperatures and feta_s, which
                        // is why they are set above before any volume is sized.
                        pStorage.fV_s_sol = Standard_V_s_sol(pStorage.bV_s_sol_Standard, pStorage.Storage.fV_s_sol, pStorage.Geometry, opW.bIsNonResidential, opW.fQ_w_b_d, opW.fd_op_a);
                        pStorage.fV_s_aux = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s_aux, pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType, opW.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);
                        // Combined solar storage sizes its solar and auxiliary parts separately
                        // and uses the auxiliary part as fV_s. Other types use one volume for both
                        // fV_s and fV_s_aux.
                        pStorage.fV_s = pStorage.fV_s_aux;
                    }
                    else
                    {
                        pStorage.fV_s = Standard_V_s_DHW(pStorage.bV_s_Standard, pStorage.Storage.fV_s, pStorage.Storage.enumDHWStorageType, pStorage.Storage.enumDHWElectricStorageType, opW.fQ_w_b_d, pStorage.ff_N, pStorage.ftheta_w_m, pStorage.ftheta_k, pStorage.feta_s);
                        pStorage.fV_s_aux = pStorage.fV_s;
                    }

                    pStorage.fV_s_max = Standard_V_s_max(pStorage.Storage.enumDHWStorageType);

                    if (pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated)
                    {
                        // Indirect-heated storage is always one tank whatever its volume, so the
                        // default branch below treats the whole fV_s as that tank.
                        pStorage.sn_s = 1;
                    }
                    else
                    {
                        // Combined storage divides the solar plus auxiliary total by fV_s_max;
                        // other types divide fV_s.
                        pStorage.sn_s = (short)Math.Ceiling((pStorage.Storage.enumDHWStorageType == (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage ? pStorage.fV_s_aux + pStorage.fV_s_sol : pStorage.fV_s) / pStorage.fV_s_max);
                    }

                    pStorage.fq_B_s = 0;
                    pStorage.fUA_sb_s = 0;

                    for (short j = 0; j < 12; j++)
                    {
                        pStorage.ResultsEnergy.fQ_x[j] = 0;
                    }

                    for (short i = 1; i <= pStorage.sn_s; i++)
                    {
                        switch (pStorage.Storage.enumDHWStorageType)
                        {
                            case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                // Each full tank takes fV_s_max, split in the ratio of the two
                                // parts, and the last tank takes the remainder. Example: aux 300,
                                // sol 1200 and max 1000 give 2 tanks, 200/800 and then 100/400.
                                if (i == pStorage.sn_s)
                                {
                                    fV_s_aux = pStorage.fV_s_aux - (i - 1) * pStorage.fV_s_max * pStorage.fV_s_aux / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                    fV_s_sol = pStorage.fV_s_sol - (i - 1) * pStorage.fV_s_max * pStorage.fV_s_sol / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                }
                                else
                                {
                                    fV_s_aux = pStorage.fV_s_aux * pStorage.fV_s_max / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                    fV_s_sol = pStorage.fV_s_sol * pStorage.fV_s_max / (pStorage.fV_s_aux + pStorage.fV_s_sol);
                                }

                                // The per-tank formula depends on the total volume, not the tank
                                // volume. Above 1000 l the type-0 curve is used on the aux volume
                                // alone, and its non-standard value is the input fUA_sb_s turned
                                // into kWh/d (x 1080 / 1000).
                                if ((pStorage.fV_s_aux + pStorage.fV_s_sol) <= 1000)
                                {
                                    // The split volumes are read only by case 1 of
                                    // Standard_q_B_s_DHW, and pV is passed as 0 here.
                                    fq_Bs = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s, pStorage.Storage.enumDHWStorageType, 0, pStorage.Storage.sAgeStorage, fV_s_aux, fV_s_sol);
                                }
                                else
                                {
                                    fq_Bs = Standard_q_B_s_DHW(pStorage.bUA_sb_s_Standard, pStorage.Storage.fUA_sb_s * 1080 / 1000, (short)0, fV_s_aux, pStorage.Storage.sAgeStorage, 0, 0);
                                }

                                pStorage.fq_B_s += fq_Bs;

                                fuA_sb_s = fq_Bs * 1000 / 1080; //W\K
                                pStorage.fUA_sb_s += fuA_sb_s;

                                break;
                            default:
                                if (i == pStorage.sn_s)
                                {
                                    fV_s = pStorage.fV_s - (i - 1) * pStorage.fV_s_max;
                                }
                                else
                                {
                                    fV_s = pStorage.fV_s_max;
                                }
                                // Other types use the entered fq_B_s rather than fUA_sb_s as their
                                // non-standard value, pass their own type code and add no
                                // conductance to fUA_sb_s.
                                fq_Bs = Standard_q_B_s_DHW(pStorage.bq_B_s_Standard, pStorage.Storage.fq_B_s, pStorage.Storage.enumDHWStorageType, fV_s, pStorage.Storage.sAgeStorage, 0, 0);
                                pStorage.fq_B_s += fq_Bs;
                                break;
                        }

                        for (short j = 0; j < 12; j++)
                        {


                            // Indirect and combined storage use a reference of 50 and the
                            // connection factor. The electric type and type 3 use 55 without it,
                            // divided by 45 and 50 respectively. All of them multiply by the
                            // month's use days fd_nutz, and unlike the heating case no clamp to
                            // zero follows.
                            switch (pStorage.Storage.enumDHWStorageType)
                            {
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                                    //Wärmeverlust im Heizfall weil nicht im beheizten Volumen
                                    pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (50 - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * opW.Monthly[j].fd_nutz * fq_Bs;
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                    pStorage.ResultsEnergy.fQ_x[j] += pStorage.ff_Verbindung * (50 - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * opW.Monthly[j].fd_nutz * fq_Bs;
                                    break;
                                case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                                    pStorage.ResultsEnergy.fQ_x[j] += (55 - pStorage.AmbientTemperature.ftheta_i[j]) / 45 * opW.Monthly[j].fd_nutz * fq_Bs;
                                    break;
                                case 3:
                                    pStorage.ResultsEnergy.fQ_x[j] += (55 - pStorage.AmbientTemperature.ftheta_i[j]) / 50 * opW.Monthly[j].fd_nutz * fq_Bs;
                                    break;
                            }


                            // fQ_I_x copies the running fQ_x after each tank, so it ends equal to
                            // the total.
                            pStorage.ResultsEnergy.fQ_I_x[j] = pStorage.ResultsEnergy.fQ_x[j];
                        }
                    }

                    //Hilfsstrombedarf ergibt sich aus Laufzeit der Umwälzpumpe
                    switch (pStorage.Storage.enumDHWStorageType)
                    {
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                            // Combined storage sizes the pump from the aux volume. Runtime is the
                            // monthly heat delivered plus storage loss, with a 10 % margin,
                            // divided by the nominal power; a nominal power of zero skips this
                            // part and leaves it at zero.
                            pStorage.ResultsEnergy.fQ_x_aux.SetConstantValues(0);
                            if (pStorage.Storage.bCirculationPumpDHW && opW.fQdot_N > 0)
                            {
                                switch (pStorage.Storage.enumDHWStorageType)
                                {
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.IndirectHeated:
                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s);
                                        break;
                                    case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.BalancedSolarStorage:
                                        pStorage.fP_Pumpe = Standard_P_Pump_DHW(pStorage.bP_Pumpe_Standard, pStorage.Storage.fP_Pumpe, pStorage.fV_s_aux);
                                        break;
                                }

                                for (short j = 0; j < 12; j++)
                                {
                                    // Example: 500 delivered plus a 50 loss, with fQdot_N of 20,
                                    // gives 550 × 1.1 / 20 = 30.25 h. A 60 pump then needs 0.001 ×
                                    // 60 × 30.25 ≈ 1.82.
                                    var fQ_Wd = opW.Monthly[j].fQ_w_outg + pStorage.ResultsEnergy.fQ_x[j];
                                    pStorage.ft_P[j] = fQ_Wd * 1.1F / opW.fQdot_N;
                                    pStorage.ResultsEnergy.fQ_x_aux[j] = 0.001F * pStorage.fP_Pumpe * pStorage.ft_P[j];
                                }
                            }
                            break;
                        case (short)DIN18599DataModel.DIN18599Enumerations.P58Enums.HsDHWStorageType.ElectricHeated:
                        case 3:
                            // Electric and type-3 storage have no pump energy; any other type code
                            // leaves fQ_x_aux untouched.
                            for (short j = 0; j < 12; j++)
                                pStorage.ResultsEnergy.fQ_x_aux[j] = 0;
                            break;
                    }
                    break;
            }
        }


        /// <summary>
        /// With bStandard set, the buffer pump power grows linearly with area from a base of 40;
        /// otherwise the given power is returned unchanged.
        /// </summary>
        public float GetElMaxSpeicherHeating(bool bStandard, float fElectricalPower, float fArea)
        {
            if (bStandard)
                return 40 + 0.03F * fArea;
            else
                return fElectricalPower;
        }


        /// <summary>
        /// With pStandard set, this returns a daily standby loss from age- and volume-based curves
        /// for type codes 0 to 3. Otherwise it passes the entered value through or converts it.
        /// Unknown type codes give 0.
        /// </summary>
        protected internal override float Standard_q_B_s_DHW(bool pStandard, float pq_B_s, short pType, float pV, short pAge, float pV_s_aux, float pV_s_sol)
        {
            if (pStandard)
            {
                switch (pType)
                {
                    case 0:
                        // Type 0 switches curves at a volume of 1000 for tanks after 1994; older
                        // tanks fall into the bands 1987 to 1994, 1978 to 1986 and before 1978.
                        // Example: 300 built in 2000 gives 0.80 + 0.02 × 300^0.77 ≈ 0.80 + 1.62 =
                        // 2.42.
                        if (pAge > 1994 && pV <= 1000)
                        {
                            return 0.80F + 0.02F * (float)Math.Pow(pV, 0.77);
                        }
                        if (pAge > 1994 && pV > 1000)
                        {
                            return 0.50F + 0.39F * (float)Math.Pow(pV, 0.35);
                        }
                        if (pAge <= 1994 && pAge > 1986)
                        {
                            return 0.40F + 0.21F * (float)Math.Pow(pV, 0.40);
                        }
                        if (pAge <= 1986 && pAge >= 1978)
                        {
                            return 0.40F + 0.23F * (float)Math.Pow(pV, 0.40);
                        }
                        if (pAge < 1978)
                        {
                            return 0.40F + 0.27F * (float)Math.Pow(pV, 0.50);
                        }
                        return 0.00F;
                    case 1:
                        // Type 1 applies the curve to the total volume and keeps the auxiliary
                        // share. Aux 200 and sol 800 give (0.40 + 0.2 × 1000^0.4) × 0.2 ≈ 3.57 ×
                        // 0.2 ≈ 0.71. An empty total returns 0.
                        if ((pV_s_aux + pV_s_sol) > 0)
                        {
                            return (0.40F + 0.2F * (float)Math.Pow((pV_s_aux + pV_s_sol), 0.4F)) * pV_s_aux / (pV_s_aux + pV_s_sol);
                        }
                        else
                        {
                            return 0;
                        }

                    case 2:
                        // Type 2 uses one curve, multiplied by 1.4 for 1989 to 1994 and by 1.25
                        // before 1989.
                        if (pAge > 1994)
                        {
                            return 0.29F + 0.019F * (float)Math.Pow(pV, 0.8);
                        }
                        if (pAge <= 1994 && pAge >= 1989)
                        {
                            return 1.4F * (0.29F + 0.019F * (float)Math.Pow(pV, 0.8));
                        }
                        if (pAge < 1989)
                        {
                            return 1.25F * (0.29F + 0.019F * (float)Math.Pow(pV, 0.8));
                        }
                        return 0.00F;
                    case 3:
                        // Type 3 applies the 1.4 factor only to 1985 to 1994; years before 1985
                        // and after 1994 give the same unscaled value.
                        if (pAge > 1994)
                        {
                            return 2.0F + 0.033F * (float)Math.Pow(pV, 1.1);
                        }
                        if (pAge <= 1994 && pAge >= 1985)
                        {
                            return 1.4F * (2.0F + 0.033F * (float)Math.Pow(pV, 1.1));
                        }
                        if (pAge < 1985)
                        {
                            return 2.00F + 0.033F * (float)Math.Pow(pV, 1.1);
                        }
                        return 0.00F;
                    default:
                        return 0.00F;
                }
            }
            else
            {
                switch (pType)
                {
                    case 0:
                    case 2:
                    case 3:
                        return pq_B_s;
                    case 1:
                        // Type 1 converts the entered value with × 1080 / 1000, so 50 becomes 54.
                        // Types 0, 2 and 3 return the entered value as is.
                        return pq_B_s / 1000F * 1080F;
                    default:
                        return 0.00F;
                }
            }
        }
        /// <summary>
        /// Both cases compute 2.2 × x^0.9. For non-residential use, x is daily hot-water demand
        /// times operating days over 15; for residential use, x is floor area. An area of 100 gives
        /// 2.2 × 63.1 ≈ 139. When bStandard is false, the entered volume is returned.
        /// </summary>
        public float Standard_V_s_sol(bool bStandard, float fV_s_sol, DIN18599DataModel.P0GeneralModel.P0Geometry geometry, bool bIsNonResidential, float fQ_w_b_d, float fd_op_a)
        {
            if (bStandard)
            {
                if (bIsNonResidential)
                {
                    return 2.2F * (float)Math.Pow(fQ_w_b_d * fd_op_a / 15, 0.9F);
                }
                else
                {
                    return 2.2F * (float)Math.Pow(geometry.fA_NGF, 0.9F);
                }
            }
            else
            {
                return fV_s_sol;
            }
        }
    }
}
