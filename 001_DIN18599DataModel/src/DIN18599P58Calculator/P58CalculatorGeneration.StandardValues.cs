using System;
using System.Collections;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.DIN18599MethodParameters.P58HeatingDHWSystems;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Standard values (DIN V 18599-5 / -8) of the heat generators and the heat pump steps that the
    /// generation calculator and its editions (P58CalculatorGenerationAmendment1, p58_generation_calc_2025) call or override.
    /// Each Standard_X returns the user value unless its standard flag is set.
    /// </summary>
    internal partial class P58CalculatorGeneration
    {
        #region boiler

        /// <summary>
        /// Nominal output: maximum heating load (heating), 0.42 * (Q_w_b_d / 0.036)^0.7 or 24 kW
        /// for a combination boiler (DHW), and for combined generators the larger (principle 0)
        /// or the sum (principle 1) of both, each times the design factor (1.5 before 2012, 1.1
        /// from 2012). Example: heating 10 kW, generator of 2015 gives 11 kW.
        /// </summary>
        protected internal virtual float Standard_Qdot_N(bool pStandard, float pQdot_N, P58Enums.HeatingDHW pType, float pQdot_h_max, short pGeneratorAge, float pQ_w_b_d, bool pCombinedHeatingDHW, short pMultiProcessPrinciple, bool pCombinedBoiler)
        {
            if (!pStandard)
                return pQdot_N;
            float fFactor = pGeneratorAge >= 2012 ? 1.1f : 1.5f;
            if (pType == P58Enums.HeatingDHW.Heating && !pCombinedHeatingDHW)
                return fFactor * pQdot_h_max;
            if (pType != P58Enums.HeatingDHW.DHW && !pCombinedHeatingDHW)
                return 0.0f;
            float fDHW = pCombinedBoiler ? 24.0f : 0.42f * (float)Math.Pow(pQ_w_b_d / 0.036f, 0.7);
            if (!pCombinedHeatingDHW)
                return fFactor * fDHW;
            switch (pMultiProcessPrinciple)
            {
                case 0:
                    return fFactor * Math.Max(pQdot_h_max, fDHW);
                case 1:
                    return fFactor * (pQdot_h_max + fDHW);
                default:
                    return 0.0f;
            }
        }

        /// <summary>
        /// Efficiency at nominal load as a fraction: (A + B * log10(Qdot_N)) / 100 with A, B of the
        /// boiler table for type and age. An entered flue gas loss q_A (%) gives 1 - q_A / 100
        /// instead. Without table row for the age the entered value is kept.
        /// </summary>
        protected internal virtual float Standard_eta_k_100(bool pStandard, float peta_k_100, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N, bool pq_A_alternative, float pq_A)
        {
            if (pq_A_alternative)
                return (100.0f - pq_A) / 100.0f;
            if (!pStandard)
                return peta_k_100;
            float? fA = theAdditionalInterfaces.theP58MethodParameters.Get_eta_k_100_A(pType, pTypeAdditional, pGeneratorAge);
            float? fB = theAdditionalInterfaces.theP58MethodParameters.Get_eta_k_100_B(pType, pTypeAdditional, pGeneratorAge);
            if (fA == null || fB == null)
                return peta_k_100;
            return (fA.Value + fB.Value * (float)Math.Log10(pQdot_N)) / 100.0f;
        }

        /// <summary>
        /// Efficiency at intermediate (part) load as a fraction: (C + D * log10(Qdot_N)) / 100.
        /// </summary>
        protected internal virtual float Standard_eta_k_pl(bool pStandard, float peta_k_pl, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N)
        {
            if (!pStandard)
                return peta_k_pl;
            float? fC = theAdditionalInterfaces.theP58MethodParameters.Get_eta_k_pl_C(pType, pTypeAdditional, pGeneratorAge);
            float? fD = theAdditionalInterfaces.theP58MethodParameters.Get_eta_k_pl_D(pType, pTypeAdditional, pGeneratorAge);
            if (fC == null || fD == null)
                return peta_k_pl;
            return (fC.Value + fD.Value * (float)Math.Log10(pQdot_N)) / 100.0f;
        }

        /// <summary>
        /// Standby heat loss at 70 °C as a fraction of the nominal output: E * Qdot_N^F / 100.
        /// </summary>
        protected internal virtual float Standard_q_B_70(bool pStandard, float pq_B_70, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N)
        {
            if (!pStandard)
                return pq_B_70;
            float? fE = theAdditionalInterfaces.theP58MethodParameters.Get_q_B_70_E(pType, pTypeAdditional, pGeneratorAge);
            float? fF = theAdditionalInterfaces.theP58MethodParameters.Get_q_B_70_F(pType, pTypeAdditional, pGeneratorAge);
            if (fE == null || fF == null)
                return pq_B_70;
            return fE.Value * (float)Math.Pow(pQdot_N, fF.Value) / 100.0f;
        }

        /// <summary>
        /// Auxiliary power at nominal load in kW: (c + s * Qdot_N^r) / 1000. Atmospheric burners of
        /// standard and low temperature boilers 40 + 0.35 * Q (80 + 0.7 * Q from 250 kW), solid
        /// fuel 15 W, pellets 40 + 2 * Q, wood chips 40 + 3 * Q, all others 45 * Q^0.48.
        /// </summary>
        protected internal virtual float Standard_P_aux_100(bool pStandard, float pP_aux_100, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N, short pCondensingBurnerType, short pBiomassBurnerType, bool pBiomassBoilerAutomaticNoBufferStorage)
        {
            if (!pStandard)
                return pP_aux_100;
            return BoilerAuxiliaryPower(pType, pQdot_N, pCondensingBurnerType, pBiomassBurnerType,
                new float[] { 40f, 0.35f, 80f, 0.7f }, new float[] { 40f, 2f }, new float[] { 40f, 3f }, 45f);
        }

        /// <summary>
        /// Auxiliary power at intermediate load in kW, same shape as at nominal load: atmospheric
        /// 20 + 0.1 * Q (40 + 0.2 * Q from 250 kW), solid fuel 15 W, pellets 1.8 * Q, wood chips
        /// 20 + 2 * Q, all others 15 * Q^0.48.
        /// </summary>
        protected internal virtual float Standard_P_aux_pl(bool pStandard, float pP_aux_pl, short pType, short pTypeAdditional, short pGeneratorAge, float pQdot_N, short pCondensingBurnerType, short pBiomassBurnerType, bool pBiomassBoilerAutomaticNoBufferStorage)
        {
            if (!pStandard)
                return pP_aux_pl;
            return BoilerAuxiliaryPower(pType, pQdot_N, pCondensingBurnerType, pBiomassBurnerType,
                new float[] { 20f, 0.1f, 40f, 0.2f }, new float[] { 0f, 1.8f }, new float[] { 20f, 2f }, 15f);
        }

        private static float BoilerAuxiliaryPower(short pType, float pQdot_N, short pBurnerType, short pBiomassBurnerType, float[] pAtmospheric, float[] pPellet, float[] pWoodChips, float pBlowerSlope)
        {
            float fConstant = 0f, fSlope = pBlowerSlope, fRoot = 0.48f;
            switch ((P58Enums.HgBoilerType)pType)
            {
                case P58Enums.HgBoilerType.StandardBoiler:
                case P58Enums.HgBoilerType.LowTemperatureBoiler:
                    if (pBurnerType == (short)P58Enums.HgBurnerType.Atmospheric)
                    {
                        int n = pQdot_N < 250f ? 0 : 2;
                        fConstant = pAtmospheric[n];
                        fSlope = pAtmospheric[n + 1];
                        fRoot = 1f;
                    }
                    break;
                case P58Enums.HgBoilerType.SolidFuelBoiler:
                    fConstant = 15f;
                    fSlope = 0f;
                    fRoot = 0f;
                    break;
                case P58Enums.HgBoilerType.BiomassBoiler:
                    switch ((P58Enums.HgBiomassBlowerType)pBiomassBurnerType)
                    {
                        case P58Enums.HgBiomassBlowerType.WoodChips:
                        case P58Enums.HgBiomassBlowerType.WoodChipsFanFiring:
                            fConstant = pWoodChips[0];
                            fSlope = pWoodChips[1];
                            fRoot = 1f;
                            break;
                        default:
                            fConstant = pPellet[0];
                            fSlope = pPellet[1];
                            fRoot = 1f;
                            break;
                    }
                    break;
            }
            return (fConstant + fSlope * (float)Math.Pow(pQdot_N, fRoot)) / 1000f;
        }

        /// <summary>
        /// Standby auxiliary power in kW, only with an electric boiler control: pellets
        /// (0.2 * Q + 5) W, wood chips (0.1 * Q + 15) W, otherwise 15 W (20 W for standard
        /// boilers before 1994).
        /// </summary>
        protected internal virtual float Standard_P_aux_SB(bool pStandard, float pP_aux_SB, bool pElectricBoilerControl, short pGeneratorAge, float pQdot_N, short pType, short pBiomassBurnerType)
        {
            if (!pStandard)
                return pP_aux_SB;
            if (!pElectricBoilerControl)
                return 0.0f;
            if (pType == (short)P58Enums.HgBoilerType.BiomassBoiler)
            {
                switch ((P58Enums.HgBiomassBlowerType)pBiomassBurnerType)
                {
                    case P58Enums.HgBiomassBlowerType.WoodChips:
                    case P58Enums.HgBiomassBlowerType.WoodChipsFanFiring:
                        return (0.1f * pQdot_N + 15.0f) / 1000.0f;
                    default:
                        return (0.2f * pQdot_N + 5.0f) / 1000.0f;
                }
            }
            if (pGeneratorAge < 1994 && pType == (short)P58Enums.HgBoilerType.StandardBoiler)
                return 0.02f;
            return 0.015f;
        }

        /// <summary>
        /// Intermediate load ratio of a boiler: 0.3.
        /// </summary>
        protected internal virtual float Standard_beta_k_pl(bool pStandard, float pbeta_k_pl, bool pBiomassBoilerAutomatic)
        {
            return pStandard ? 0.3f : pbeta_k_pl;
        }

        #endregion

        #region ventilation unit and heat pump of the ventilation system

        /// <summary>
        /// Specific electric fan power of the ventilation unit from the part 6 table.
        /// </summary>
        protected internal virtual float Standard_p_el_Vent(bool pStandard, float pInput, P6Enums.RVSystem pSystemType, bool bDecentral, bool pHeatPump, bool pHeatRecovery, short pFanType, short pSystemAge)
        {
            if (!pStandard)
                return pInput;
            return theAdditionalInterfaces.theP6MethodParameters.Get_p_el_Vent_rv(pSystemType, bDecentral, pHeatPump, pHeatRecovery, pFanType, pSystemAge);
        }

        /// <summary>
        /// Surcharge factor of the fan energy: 1 (no surcharge; the unit's own default).
        /// </summary>
        protected float Standard_f_z(bool pStandard, float pf_z)
        {
            return pStandard ? 1.0f : pf_z;
        }

        /// <summary>
        /// Effectiveness of the heat exchanger ahead of an exhaust air heat pump, for every month:
        /// 0.59 with ground-air heat exchanger, 0.53 without.
        /// </summary>
        protected internal virtual P0MonthlyValue Standard_eta_WUET(bool pStandard, P0MonthlyValue pInput, bool pGroundAirHeatExchange)
        {
            if (!pStandard)
                return pInput;
            P0MonthlyValue oValue = new P0MonthlyValue();
            oValue.SetConstantValues(pGroundAirHeatExchange ? 0.59f : 0.53f);
            return oValue;
        }

        /// <summary>
        /// Emission factor of the ventilation heat pump per month from the part 6 table; the unit
        /// counts as placed in the heated space when its ambient temperature is at least 18 °C.
        /// </summary>
        protected P0MonthlyValue Standard_f_ce_WP(bool pStandard, P0MonthlyValue pInput, P0MonthlyValue ptheta_i, short pHeatPumpRV)
        {
            if (!pStandard)
                return pInput;
            P0MonthlyValue oValue = new P0MonthlyValue();
            for (short i = 0; i < 12; i++)
                oValue[i] = theAdditionalInterfaces.theP6MethodParameters.Get_f_ce_WP(ptheta_i[i] >= 18.0f, pHeatPumpRV);
            return oValue;
        }

        /// <summary>
        /// Emission factor of the reheating per month from the part 6 table (heated space as for
        /// Standard_f_ce_WP).
        /// </summary>
        protected P0MonthlyValue Standard_f_ce_NH(bool pStandard, P0MonthlyValue pInput, P0MonthlyValue ptheta_i, bool pReheatingElectric)
        {
            if (!pStandard)
                return pInput;
            P0MonthlyValue oValue = new P0MonthlyValue();
            for (short i = 0; i < 12; i++)
                oValue[i] = theAdditionalInterfaces.theP6MethodParameters.Get_f_ce_NH(ptheta_i[i] >= 18.0f, pReheatingElectric);
            return oValue;
        }

        /// <summary>
        /// Ratio of the actual to the nominal air volume flow of the heat pump: 1 (the unit runs at
        /// its rated flow, f_V of the table at 1).
        /// </summary>
        protected float Standard_fRatioVolumeFlow(bool pStandard, float pRatioVolumeFlow)
        {
            return pStandard ? 1.0f : pRatioVolumeFlow;
        }

        /// <summary>
        /// Standard data of the ventilation heat pump for heating, one point per source bin of
        /// DIN V 18599-6 Table 29, with specific electric power and COP of Table 30 (row with or
        /// without heat recovery).
        /// </summary>
        protected ArrayList Standard_DataPerBinRVHeating(P6Enums.RVSystem pSystem, short pHeatPumpRV, bool pHeatRecovery, string pID, string pName)
        {
            ArrayList oList = new ArrayList();
            float[] afSource = theAdditionalInterfaces.theP6MethodParameters.P6Table19_theta_source_i;
            for (int i = 0; afSource != null && i < afSource.Length; i++)
            {
                P6HeatGeneratorHeatPumpDataPerBin oPoint = new P6HeatGeneratorHeatPumpDataPerBin();
                oPoint.ftheta_source_i = theAdditionalInterfaces.theP6MethodParameters.Get_theta_source_i(i);
                oPoint.fp_el_x_WP_i = theAdditionalInterfaces.theP6MethodParameters.Get_p_el_h_WP(pHeatRecovery, i);
                oPoint.fepsilon_el_h_WP_i = theAdditionalInterfaces.theP6MethodParameters.Get_epsilon_el_h_WP(pHeatRecovery, i);
                oPoint.fCOP_t_x_i = oPoint.fepsilon_el_h_WP_i;
                oList.Add(oPoint);
            }
            if (oList.Count == 0 && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pID, pName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0010", "Wärmepumpe: keine Datensätze (Temperaturklassen) mit Kennwerten angegeben.", true);
            return oList;
        }

        #endregion

        #region heat pump

        /// <summary>
        /// Monthly temperature of the air a heat pump draws: the outside temperature of the
        /// climate, or for indoor/exhaust air the set point of the zones it is linked to, weighted
        /// by their net floor area (20 °C when it names no zone).
        /// </summary>
        protected internal void CalcAirSourceTemperature(P0AmbientTemperature pAirSource, DIN18599Building pBuilding, bool pIsOutsideTemperature)
        {
            if (pIsOutsideTemperature)
            {
                for (short i = 0; i < 12; i++)
                    pAirSource.ftheta_i[i] = pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i];
                return;
            }
            float fSumArea = 0f;
            float fSumTheta = 0f;
            foreach (string strZoneID in pAirSource.AmbientZone.Values)
            {
                P0Zone oZone = pBuilding.GetZone(strZoneID);
                if (oZone == null)
                    continue;
                fSumArea += oZone.ResultsParameterZone.fA_NGF;
                fSumTheta += oZone.ResultsParameterZone.fA_NGF * oZone.ResultsParameterZone.ftheta_i_h_setpoint;
            }
            float ftheta = fSumArea > 0f ? fSumTheta / fSumArea : 20.0f;
            pAirSource.ftheta_i.SetConstantValues(ftheta);
        }

        /// <summary>
        /// Source temperature of a temperature bin for every month: outside air at the bin's
        /// operating point; brine and ground water from the part 5 relation to the outside air.
        /// </summary>
        protected P0MonthlyValue Get_theta_Source_i(short pHeatPumpType, P58ResultsHeatPumpPerBin pBin, P0AmbientTemperature pAirSource)
        {
            float ftheta;
            switch ((P58Enums.HpHeatPumpType)pHeatPumpType)
            {
                case P58Enums.HpHeatPumpType.BrineToWater:
                case P58Enums.HpHeatPumpType.BrineToDX:
                    ftheta = theAdditionalInterfaces.theP58MethodParameters.Get_theta_Brine(pBin.ftheta_OperatingPoint_i);
                    break;
                case P58Enums.HpHeatPumpType.WaterToWater:
                case P58Enums.HpHeatPumpType.WaterToDX:
                    ftheta = theAdditionalInterfaces.theP58MethodParameters.Get_theta_GroundWater(pBin.ftheta_OperatingPoint_i);
                    break;
                default:
                    ftheta = pBin.ftheta_OperatingPoint_i;
                    break;
            }
            P0MonthlyValue oValue = new P0MonthlyValue();
            oValue.SetConstantValues(ftheta);
            return oValue;
        }

        /// <summary>
        /// Standard data points of a heat pump from the part 5 tables: for each sink temperature of
        /// the drive and source (electric 35/50 °C, gas engine 40/50/55 °C or 20 °C air to air,
        /// absorption by medium) one point per source temperature with COP and heat output.
        /// </summary>
        protected ArrayList Standard_DataPerBinHeating(short pHeatPumpDrive, short pHeatPumpType, short pAbsorptionHeatPumpType, short pGeneratorAge, string pID, string pName, P58Enums.HpHeatPumpExternalDataType pDataType)
        {
            float[] afSinks;
            if (pHeatPumpDrive == (short)P58EnumHeatpumpType.Gas_Operated_Heat_Pump)
                afSinks = pHeatPumpType == (short)P58EnumSourceType.Air_To_Air ? new float[] { 20f } : new float[] { 40f, 50f, 55f };
            else if (pHeatPumpDrive == (short)P58EnumHeatpumpType.Absorption_Heat_Pump)
                afSinks = pAbsorptionHeatPumpType == (short)P5Enum_AbsorpMedium.H2OLiBr ? new float[] { 30f, 34f } : new float[] { 40f, 45f, 55f };
            else
                afSinks = new float[] { 35f, 50f };

            ArrayList oList = new ArrayList();
            ArrayList oSources = theAdditionalInterfaces.theP58MethodParameters.Get_theta_source_i_allBins(pHeatPumpDrive, pHeatPumpType, pAbsorptionHeatPumpType);
            foreach (float fSink in afSinks)
            {
                ArrayList oCOP = theAdditionalInterfaces.theP58MethodParameters.Get_COP_i_allBins(pHeatPumpDrive, pHeatPumpType, pAbsorptionHeatPumpType, fSink, pGeneratorAge);
                ArrayList oPhi = theAdditionalInterfaces.theP58MethodParameters.Get_Phi_g_i_allBins(pHeatPumpDrive, pHeatPumpType, pAbsorptionHeatPumpType, fSink);
                for (int i = 0; i < oSources.Count && i < oCOP.Count && i < oPhi.Count; i++)
                {
                    P58HeatGeneratorHeatPumpDataPerBin oPoint = new P58HeatGeneratorHeatPumpDataPerBin();
                    oPoint.enumDataType = (short)pDataType;
                    oPoint.ftheta_source_i = Convert.ToSingle(oSources[i]);
                    oPoint.ftheta_sink_i = fSink;
                    oPoint.fCOP_w_t_i = Convert.ToSingle(oCOP[i]);
                    oPoint.fPhi_g_rel_i = Convert.ToSingle(oPhi[i]);
                    oList.Add(oPoint);
                }
            }
            if (oList.Count == 0 && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pID, pName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0010", "Wärmepumpe: keine Datensätze (Temperaturklassen) mit Kennwerten angegeben.", true);
            return oList;
        }

        /// <summary>
        /// Temperature difference at the condenser during the test: 10 K (test to DIN EN 255).
        /// </summary>
        protected float Standard_deltatheta_M(bool pStandard, float pdeltatheta_M)
        {
            return pStandard ? 10.0f : pdeltatheta_M;
        }

        /// <summary>
        /// Share of the motor losses recovered as heat: 0 (no recovery is credited by default).
        /// </summary>
        protected float Standard_p_rd_mot(bool pStandard, float pp_rd_mot)
        {
            return pStandard ? 0.0f : pp_rd_mot;
        }

        /// <summary>
        /// Interpolates COP and heat output of each bin and month from the data points: linear in
        /// the source temperature within each sink temperature, then linear in the sink (flow)
        /// temperature, which is not taken below Heatpump_GetInterpolationMinTemperature(). A
        /// relative output is multiplied by the nominal output of the operating data.
        /// </summary>
        protected void InterpolateHeatPumpDataForTemperatureConditions(ArrayList pData, P58ResultsHeatPumpPerBin[] pBins, P5OperatingData pOP, bool pOutputCapacityIsRelative)
        {
            if (pData == null || pData.Count == 0)
                return;
            SortedList oSinks = new SortedList();
            foreach (P58HeatGeneratorHeatPumpDataPerBin oPoint in pData)
            {
                if (!oSinks.ContainsKey(oPoint.ftheta_sink_i))
                    oSinks.Add(oPoint.ftheta_sink_i, new ArrayList());
                ((ArrayList)oSinks[oPoint.ftheta_sink_i]).Add(oPoint);
            }
            float fMinSink = Heatpump_GetInterpolationMinTemperature();
            foreach (P58ResultsHeatPumpPerBin oBin in pBins)
            {
                if (oBin == null)
                    continue;
                for (short m = 0; m < 12; m++)
                {
                    float fSink = Math.Max(pOP.Monthly[m].ftheta_VL, fMinSink);
                    s21DPoint[] aCOP = new s21DPoint[oSinks.Count];
                    s21DPoint[] aPhi = new s21DPoint[oSinks.Count];
                    for (int s = 0; s < oSinks.Count; s++)
                    {
                        ArrayList oRow = (ArrayList)oSinks.GetByIndex(s);
                        s21DPoint[] aRowCOP = new s21DPoint[oRow.Count];
                        s21DPoint[] aRowPhi = new s21DPoint[oRow.Count];
                        for (int p = 0; p < oRow.Count; p++)
                        {
                            P58HeatGeneratorHeatPumpDataPerBin oPoint = (P58HeatGeneratorHeatPumpDataPerBin)oRow[p];
                            aRowCOP[p] = new s21DPoint(oPoint.ftheta_source_i, oPoint.fCOP_w_t_i);
                            aRowPhi[p] = new s21DPoint(oPoint.ftheta_source_i, oPoint.fPhi_g_rel_i);
                        }
                        Array.Sort(aRowCOP, (a, b) => a.fx.CompareTo(b.fx));
                        Array.Sort(aRowPhi, (a, b) => a.fx.CompareTo(b.fx));
                        float fSinkRow = Convert.ToSingle(oSinks.GetKey(s));
                        aCOP[s] = new s21DPoint(fSinkRow, Interpolation.InterpolateNonAequidistantArray(aRowCOP, oBin.ftheta_source_i[m]));
                        aPhi[s] = new s21DPoint(fSinkRow, Interpolation.InterpolateNonAequidistantArray(aRowPhi, oBin.ftheta_source_i[m]));
                    }
                    oBin.fCOP_i[m] = Interpolation.InterAndExtrapolateArray(aCOP, fSink);
                    float fPhi = Interpolation.InterAndExtrapolateArray(aPhi, fSink);
                    oBin.fPhi_g_i[m] = pOutputCapacityIsRelative ? fPhi * pOP.fQdot_N : fPhi;
                }
            }
        }

        /// <summary>
        /// Volume flow of the source pump in m³/h: Qdot_N / 3.33 for brine, Qdot_N / 3.49 for
        /// water (heat capacity times a spread of 3 K).
        /// </summary>
        protected internal virtual float Standard_Vdot_prim(P58HeatGeneratorHeatPumpComponent pPump, P58HeatGeneratorHeatPump lType, P5OperatingData pOP)
        {
            if (!lType.bVdot_prim_Standard)
                return lType.fVdot_prim;
            return lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.BrineToWater ? pPump.fQdot_N / 3.33f : pPump.fQdot_N / 3.49f;
        }

        /// <summary>
        /// Volume flow of the heating side in m³/h: Qdot_N / (1.15 * spread of the heating
        /// circuit). Example: 10 kW at 10 K gives about 0.87.
        /// </summary>
        protected internal virtual float Standard_Vdot_sek(P58HeatGeneratorHeatPumpComponent pPump, P58HeatGeneratorHeatPump lType, P5OperatingData pOP)
        {
            if (!lType.bVdot_sek_Standard)
                return lType.fVdot_sek;
            return pPump.fQdot_N / (1.15f * pOP.fdeltatheta_HK);
        }

        /// <summary>
        /// Pump power in W from pressure drop (Pa), volume flow (m³/h) and pump efficiency:
        /// deltap * Vdot / (3600 * eta).
        /// </summary>
        protected internal float Standard_Phi_aux(bool pStandard, float pPhi_aux, float pdeltap, float pVdot, float peta_aux)
        {
            if (!pStandard)
                return pPhi_aux;
            return peta_aux > 0f ? pdeltap * pVdot / (3600.0f * peta_aux) : 0.0f;
        }

        private static float CarnotCOP(float pSink, float pSource)
        {
            return pSink > pSource ? (pSink + 273.15f) / (pSink - pSource) : 0.0f;
        }

        /// <summary>
        /// COP and output of DHW heating per month at a fixed exergetic efficiency: the test COP of
        /// the first DHW data point is scaled by the Carnot COP at the month's source and the sink
        /// (the lower of the heat pump's upper limit and the mean storage temperature, at least
        /// 10 K above the source) over the Carnot COP at the test point.
        /// </summary>
        protected internal virtual void CalculateCorrectionWithFixedExergeticEfficiency(P58HeatGeneratorHeatPumpComponent pHeatPump, float pQdot_w_max)
        {
            P58HeatGeneratorHeatPump theHeatPump = (P58HeatGeneratorHeatPump)pHeatPump.Generator;
            P58ResultsHeatPumpPerBinDHW oBin = pHeatPump.binDHW;
            P58HeatGeneratorHeatPumpDataPerBin oPoint = (P58HeatGeneratorHeatPumpDataPerBin)theHeatPump.DataPerBinDHW[0];
            float fSink = Math.Min(theHeatPump.ftheta_upper_hp, theAdditionalInterfaces.theP58MethodParameters.Get_theta_w_m_storage());
            pHeatPump.fCOP_C_standard_g_i = CarnotCOP(oPoint.ftheta_sink_i, oPoint.ftheta_source_i);
            for (short i = 0; i < 12; i++)
            {
                oBin.fCOP_C_eff_g_i[i] = CarnotCOP(Math.Max(fSink, oBin.ftheta_source_i[i] + 10.0f), oBin.ftheta_source_i[i]);
                oBin.ff_T_g_i[i] = oBin.fCOP_C_eff_g_i[i] / pHeatPump.fCOP_C_standard_g_i;
                oBin.fCOP_sin_i[i] = oPoint.fCOP_w_t_i * oBin.ff_T_g_i[i];
                oBin.P_gen_sng[i] = oPoint.fPhi_g_rel_i * oBin.ff_T_g_i[i] * (theHeatPump.bDataPerBin_Standard || theHeatPump.bOutputCapacityIsRelative ? pQdot_w_max : 1.0f);
                oBin.P_gen_combi[i] = oBin.P_gen_sng[i];
                oBin.fCOP_combi_i[i] = oBin.fCOP_sin_i[i];
                oBin.Phi_gen_combi_corr[i] = oBin.P_gen_combi[i] * oBin.fCOP_combi_i[i];
                oBin.Phi_gen_sng_corr[i] = oBin.P_gen_sng[i] * oBin.fCOP_sin_i[i];
            }
        }

        /// <summary>
        /// Source pump energy of DHW heating: source pump power (none for air) times the running
        /// hours of each month.
        /// </summary>
        protected virtual void CalculateHeatPumpAuxDHW(P58HeatGeneratorHeatPumpComponent pHeatPump, P8OperatingData pOP, DIN18599Building pBuilding, P58HeatGeneratorHeatPump lType)
        {
            if (lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToWater || lType.enumHeatPumpType == (short)P58Enums.HpHeatPumpType.AirToAir)
            {
                lType.fPhi_prim_aux = 0f;
            }
            else
            {
                lType.fVdot_prim = Standard_Vdot_prim(pHeatPump, lType, null);
                lType.fPhi_prim_aux = Standard_Phi_aux(lType.bPhi_prim_aux_Standard, lType.fPhi_prim_aux, lType.fdeltap_prim, lType.fVdot_prim, lType.feta_aux);
            }
            for (short i = 0; i < 12; i++)
                pHeatPump.fQ_w_g_aux[i] = lType.fPhi_prim_aux * pHeatPump.ft_ON_w_aux[i];
        }

        /// <summary>
        /// DHW heating by a heat pump: monthly source temperature, COP and output at the storage
        /// temperature (CalculateCorrectionWithFixedExergeticEfficiency), running time limited to
        /// the hours of the usage days, the rest by the backup heater; delivered energy output /
        /// COP (electric) or output * Hs/Hi / COP (gas), auxiliary energy of the source pump and the
        /// seasonal performance factor.
        /// </summary>
        protected internal virtual void Calculate_HeatPump_DHW(P58HeatGeneratorHeatPumpComponent pHeatPump, P8OperatingData pOP, DIN18599Building pBuilding)
        {
            P58HeatGeneratorHeatPump theHeatPump = (P58HeatGeneratorHeatPump)pHeatPump.Generator;
            pHeatPump.binDHW.Reset();

            if (theHeatPump.bDataPerBin_Standard)
            {
                ArrayList oAll = Standard_DataPerBinHeating(theHeatPump.enumHeatPumpDrive, theHeatPump.enumHeatPumpType, theHeatPump.enumAbsorptionHeatPumpType, theHeatPump.sGeneratorAge, theHeatPump.strObjectID, theHeatPump.strName, P58Enums.HpHeatPumpExternalDataType.SingleStage);
                float fMaxSink = float.MinValue;
                foreach (P58HeatGeneratorHeatPumpDataPerBin oPoint in oAll)
                    fMaxSink = Math.Max(fMaxSink, oPoint.ftheta_sink_i);
                theHeatPump.DataPerBinDHW = new ArrayList();
                foreach (P58HeatGeneratorHeatPumpDataPerBin oPoint in oAll)
                    if (oPoint.ftheta_sink_i == fMaxSink)
                        theHeatPump.DataPerBinDHW.Add(oPoint);
            }
            if (theHeatPump.DataPerBinDHW == null || theHeatPump.DataPerBinDHW.Count == 0)
            {
                if (theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerError(pHeatPump.strObjectID, pHeatPump.strName, Event.SeverityLevel.Exception, "P58_Calculator_Error_0010", "Wärmepumpe: keine Datensätze (Temperaturklassen) mit Kennwerten angegeben.", true);
                return;
            }

            float[] afSource;
            switch ((P58Enums.HpHeatPumpType)theHeatPump.enumHeatPumpType)
            {
                case P58Enums.HpHeatPumpType.BrineToWater:
                case P58Enums.HpHeatPumpType.BrineToDX:
                    afSource = theAdditionalInterfaces.theP58MethodParameters.Get_theta_Brine_m();
                    break;
                case P58Enums.HpHeatPumpType.WaterToWater:
                case P58Enums.HpHeatPumpType.WaterToDX:
                    afSource = theAdditionalInterfaces.theP58MethodParameters.Get_theta_GroundWater_m();
                    break;
                default:
                    for (short i = 0; i < 12; i++)
                        pHeatPump.AirSourceTemperature.ft_h[i] = pOP.Monthly[i].ft_x;
                    CalcAirSourceTemperature(pHeatPump.AirSourceTemperature, pBuilding, pHeatPump.bAirSourceIsOutsideTemperature);
                    if (pHeatPump.bHeatExchangerBeforeHeatPump)
                    {
                        pHeatPump.feta_WUET = Standard_eta_WUET(pHeatPump.beta_WUET_Standard, pHeatPump.feta_WUET, pHeatPump.bGroundAirHeatExchange);
                        for (short i = 0; i < 12; i++)
                        {
                            pHeatPump.ftheta_Fortluft[i] = pHeatPump.AirSourceTemperature.ftheta_i[i] - (pHeatPump.AirSourceTemperature.ftheta_i[i] - pBuilding.ResultsParameterBuilding.ClimaticZone.OutsideTemperatures.fValues[i]) * pHeatPump.feta_WUET[i];
                            pHeatPump.AirSourceTemperature.ftheta_i[i] = pHeatPump.ftheta_Fortluft[i];
                        }
                    }
                    afSource = pHeatPump.AirSourceTemperature.ftheta_i.fValues;
                    break;
            }
            pHeatPump.binDHW.ftheta_source_i.ImportFloatArray(afSource);

            CalculateCorrectionWithFixedExergeticEfficiency(pHeatPump, pHeatPump.fQdot_N);

            if (theHeatPump.enumHeatPumpDrive == (short)P58EnumHeatpumpType.Electrical_Operated_Heat_Pump)
            {
                DIN18599DataModel.DIN18599MethodParameters.P1Navigator.P1EnergySource oSource = pBuilding.GetEnergySourceOrDefault(pHeatPump.strEnergySource, pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy);
                pHeatPump.ff_HsHi = oSource.ff_HS_HI;
            }

            for (short i = 0; i < 12; i++)
            {
                P58ResultsHeatPumpPerBinDHW oBin = pHeatPump.binDHW;
                oBin.t_op_max[i] = pOP.Monthly[i].fd_nutz * 24.0f;
                oBin.t_w_gen_op_sng[i] = oBin.Phi_gen_sng_corr[i] > 0f ? Math.Min(pOP.Monthly[i].fQ_w_outg / oBin.Phi_gen_sng_corr[i], oBin.t_op_max[i]) : 0f;
                oBin.t_w_gen_op_combi[i] = 0f;
                oBin.ft_i[i] = oBin.t_w_gen_op_sng[i];
                pHeatPump.ft_ON_w_aux[i] = oBin.t_w_gen_op_sng[i];

                pHeatPump.fQ_outg_w_WP[i] = oBin.Phi_gen_sng_corr[i] * oBin.t_w_gen_op_sng[i];
                pHeatPump.fQ_w_outg_bu[i] = Math.Max(0f, pOP.Monthly[i].fQ_w_outg - pHeatPump.fQ_outg_w_WP[i]);
                pHeatPump.fp_bu_w[i] = pOP.Monthly[i].fQ_w_outg > 0f ? pHeatPump.fQ_w_outg_bu[i] / pOP.Monthly[i].fQ_w_outg : 0f;

                if (oBin.fCOP_sin_i[i] > 0f)
                {
                    if (theHeatPump.enumHeatPumpDrive == (short)P58EnumHeatpumpType.Electrical_Operated_Heat_Pump)
                        pHeatPump.fQ_w_f_1[i] = pHeatPump.fQ_outg_w_WP[i] / oBin.fCOP_sin_i[i];
                    else
                        pHeatPump.fQ_w_f_1[i] = pHeatPump.fQ_outg_w_WP[i] / oBin.fCOP_sin_i[i] * pHeatPump.ff_HsHi;
                }
                else
                {
                    pHeatPump.fQ_w_f_1[i] = 0f;
                }
            }

            CalculateHeatPumpAuxDHW(pHeatPump, pOP, pBuilding, theHeatPump);

            // A heat pump of a heating unit books its DHW part apart from its heating results
            // (its outgoing heat already holds both); one of a DHW unit books it as its results.
            P58ResultsComponent oResults = pHeatPump.bCombinedHeatPump ? pHeatPump.ResultsEnergyDHW : pHeatPump.ResultsEnergy;
            float fSumOutput = 0f;
            float fSumInput = 0f;
            for (short i = 0; i < 12; i++)
            {
                // Without a bivalent backup the remaining heat is taken to come from an electric
                // heating rod (1 kWh per kWh), as the 2025 edition does.
                if (pHeatPump.bIntegratedBackupSystemDHW || !pHeatPump.bBivalentOperationDHW)
                    pHeatPump.fQ_w_f_bu[i] = pHeatPump.fQ_w_outg_bu[i];
                else
                    pHeatPump.fQ_w_f_bu[i] = 0f;
                pHeatPump.fQ_w_f[i] = pHeatPump.fQ_w_f_1[i] + pHeatPump.fQ_w_f_bu[i];
                pHeatPump.fQ_w_in[i] = Math.Max(0f, pHeatPump.fQ_outg_w_WP[i] - pHeatPump.fQ_w_f_1[i] + pHeatPump.fQ_w_g[i]);

                if (pHeatPump.fQ_w_f[i] + pHeatPump.fQ_w_g_aux[i] > 0f)
                {
                    float fOutput = (pHeatPump.bBivalentOperationDHW && !pHeatPump.bIntegratedBackupSystemDHW) ? pHeatPump.fQ_outg_w_WP[i] : pOP.Monthly[i].fQ_w_outg;
                    pHeatPump.fSPF_w[i] = fOutput / (pHeatPump.fQ_w_f[i] + pHeatPump.fQ_w_g_aux[i]);
                    fSumOutput += fOutput;
                    fSumInput += pHeatPump.fQ_w_f[i] + pHeatPump.fQ_w_g_aux[i];
                }

                oResults.fQ_x[i] = pHeatPump.fQ_w_g[i];
                oResults.fQ_x_aux[i] = pHeatPump.fQ_w_g_aux[i];
                oResults.fQ_I_x[i] = pHeatPump.fQ_w_g[i];
                if (!pHeatPump.bCombinedHeatPump)
                    pHeatPump.fQ_outg_g[i] = pOP.Monthly[i].fQ_w_outg;
                pHeatPump.fQ_outg_w_g[i] = pOP.Monthly[i].fQ_w_outg;
            }
            if (fSumInput > 0f)
                pHeatPump.fSPF_w.fValue = fSumOutput / fSumInput;
        }

        #endregion

        #region solar

        /// <summary>
        /// Collector area in m² from the net floor area of the supplied area: 0.095 * A_NGF^0.8
        /// for flat plate collectors, 0.07 * A_NGF^0.8 for selective/tube collectors.
        /// </summary>
        protected float Standard_A_c(bool pStandard, float pA_c, short pCollectorType, P0Geometry pGeometry, bool pIsNonResidential)
        {
            if (!pStandard)
                return pA_c;
            return (pCollectorType == 0 ? 0.095f : 0.07f) * (float)Math.Pow(pGeometry.fA_NGF, 0.8);
        }

        #endregion
    }
}
