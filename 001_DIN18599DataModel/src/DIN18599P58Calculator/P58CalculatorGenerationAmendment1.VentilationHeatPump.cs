/*
 * Computes monthly results for a heat pump whose output scales with the exhaust air flow of a
 * mechanical ventilation system, serving space heating, hot water or both. Calculate_HeatPump_RV
 * first merges the heating and hot-water operating data into monthly series. It then sets mode
 * flags from the heat pump's RV type and the ventilation system type, builds four bins each for
 * static heating, hot water and air heating, and runs the load distribution and per-use methods.
 * Next it walks the bins month by month in the order set by the priority setting. Uses that share
 * a bin index also share its operating hours, and each use is classed as off, full load, part load
 * or cycling. Finally it sums delivered heat, electric input, uncovered remainder, generator
 * losses and seasonal performance factors into the heat pump object and its ResultsEnergy.
 */
using System;
using DIN18599DataModel;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;
using System.Collections.Generic;
using HeatingDHW = DIN18599DataModel.DIN18599Enumerations.P58Enums.HeatingDHW;
using RVSystem = DIN18599DataModel.DIN18599Enumerations.P6Enums.RVSystem;
using RVHeatpumpPriority = DIN18599DataModel.DIN18599Enumerations.P6Enums.RVHeatpumpPriority;

namespace DIN18599P58Calculator
{
    /// <summary>
    /// Berechnungsfunktionen für die Wärmepumpe in der Lüftung
    /// </summary>
    internal partial class P58CalculatorGenerationAmendment1 : P58CalculatorGeneration
    {
        /// <summary>
        /// Forwards the additional interfaces to the base generator calculator; the event and
        /// method-parameter providers used below are reached through the inherited
        /// theAdditionalInterfaces.
        /// </summary>
        protected internal P58CalculatorGenerationAmendment1(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Writes flags into the hot-water operating data, overwrites its exhaust flows in the
        /// combined case, and rebuilds the heat pump's bins and monthly results. pType decides the
        /// path, and any value other than Heating or DHW returns before the heat pump is touched.
        /// For a Heating call pOP_Heating must be P5OperatingData, and with a combined heat pump
        /// pOP_DHW must also be P8OperatingData, or the casts throw.
        /// </summary>
        protected internal override void Calculate_HeatPump_RV(
            P6HeatGeneratorHeatPumpComponent pHeatPump,
            P58OperatingData pOP_Heating,
            P58OperatingData pOP_DHW,
            HeatingDHW pType,
            DIN18599Building pBuilding,
            P5HeatGenerationUnit pUnit)
        {
            #region //Initialisieren

            // The generator behind the component must be a P6HeatGeneratorHeatPump; its RV type,
            // control type and data flags steer the mode logic below.
            P6HeatGeneratorHeatPump heatPump = (P6HeatGeneratorHeatPump)pHeatPump.Generator;
            P6HeatGeneratorHeatPumpDataPerBin availablePoint1 = new P6HeatGeneratorHeatPumpDataPerBin();
            P6HeatGeneratorHeatPumpDataPerBin availablePoint2 = new P6HeatGeneratorHeatPumpDataPerBin();

            P5OperatingData hspOp = null;
            P8OperatingData dhwspOp = null;

            // These defaults hold only until one of the branches below overwrites them from the
            // operating data.
            RVSystem enumRVSystem = RVSystem.ExhaustSystem;
            bool bWRG = false;

            float ftheta_i_h_soll = 0f;
            float ft_rv_mech_day = 0f;

            P0MonthlyValue fVdotLuefter = new P0MonthlyValue();
            P0MonthlyValue feta_WUET = new P0MonthlyValue();
            P0MonthlyValue ftheta_e = new P0MonthlyValue();
            P0MonthlyValue ft_rv_mech = new P0MonthlyValue();
            P0MonthlyValue fVdot_mech_ABL = new P0MonthlyValue();
            P0MonthlyValue fQ_w_outg = new P0MonthlyValue();
            P0MonthlyValue fQ_x_outg = new P0MonthlyValue();
            P0MonthlyValue fQ_h_outg = new P0MonthlyValue();
            P0MonthlyValue fQ_rv_outg = new P0MonthlyValue();


            // bRV_Heizung and bAuxNecessary decide further down which heating runs are carried
            // out, while bHeating and bDHW gate each use-specific step.
            bool bRV_Heizung = false;
            bool bRV_DHW = false;

            bool bHeating = false;
            bool bDHW = false;
            bool bAuxNecessary = false;


            if (pType == HeatingDHW.Heating)
            {
                hspOp = (P5OperatingData)pOP_Heating;

                bHeating = true;
                // A positive ventilation heating demand fQ_rv_b and a positive heating demand
                // fQ_h_b each switch on one of the two heating runs near the end.
                if (hspOp.fQ_rv_b > 0)
                {
                    bRV_Heizung = true;
                }
                if (hspOp.fQ_h_b > 0)
                {
                    bAuxNecessary = true;
                }
               
                // A combined heat pump serves heating and hot water in one call, so the hot-water
                // data are read here as well and flagged through bHeatPumpRV.
                if (pHeatPump.bCombinedHeatPump)
                {
                    #region //Lüfter existiert

                    bDHW = true;
                    dhwspOp = (P8OperatingData)pOP_DHW;
                    dhwspOp.bHeatPumpRV = true;

                    enumRVSystem = hspOp.enRVSystem;
                    bWRG = hspOp.bHeatRecovery;
                    ftheta_i_h_soll = hspOp.ftheta_i_h_soll;
                    // The two data sets are merged conservatively: the longer daily and monthly
                    // ventilation running time, the lower outside temperature and the larger
                    // exhaust flow. Fan flow and heat-exchanger efficiency come from heating only.
                    ft_rv_mech_day = Math.Max(hspOp.ft_rv_mech_day, dhwspOp.ft_rv_mech_day);

                    for (short t = 0; t < 12; t++)
                    {
                        fVdotLuefter[t] = hspOp.Monthly[t].fVdot_mech_mth;
                        feta_WUET[t] = hspOp.Monthly[t].feta_WUET_mth;
                        ftheta_e[t] = Math.Min(hspOp.Monthly[t].ftheta_e, dhwspOp.Monthly[t].ftheta_e);
                        ft_rv_mech[t] = Math.Max(hspOp.Monthly[t].ft_rv_mech_mth, dhwspOp.Monthly[t].ft_rv_mech_mth);
                        // The hot-water exhaust flow is read here before the line below overwrites
                        // it, so the maximum still sees the original hot-water figure.
                        fVdot_mech_ABL[t] = Math.Max(hspOp.Monthly[t].fVdot_mech_ABL_mth, dhwspOp.Monthly[t].fVdot_mech_ABL_mth);
                        fQ_w_outg[t] = dhwspOp.Monthly[t].fQ_w_outg;
                        fQ_x_outg[t] = hspOp.Monthly[t].fQ_x_outg;
                        fQ_h_outg[t] = pUnit.ResultsEnergy.Monthly[t].fQ_h.outg;
                        fQ_rv_outg[t] = pUnit.ResultsEnergy.Monthly[t].fQ_rv.outg;

                        // From here on the hot-water data carry the heating exhaust flow, so later
                        // reads of fVdot_mech_ABL_mth from dhwspOp return the heating value.
                        dhwspOp.Monthly[t].fVdot_mech_ABL_mth = hspOp.Monthly[t].fVdot_mech_ABL_mth;
                    }

                    #endregion
                }
                else
                {
                    #region //Lüfter existiert nicht

                    // Heating-only path: every monthly series comes from the heating data, and the
                    // hot-water load is zero.
                    enumRVSystem = hspOp.enRVSystem;
                    bWRG = hspOp.bHeatRecovery;
                    ftheta_i_h_soll = hspOp.ftheta_i_h_soll;
                    ft_rv_mech_day = hspOp.ft_rv_mech_day;

                    for (short t = 0; t < 12; t++)
                    {
                        fVdotLuefter[t] = hspOp.Monthly[t].fVdot_mech_mth;
                        feta_WUET[t] = hspOp.Monthly[t].feta_WUET_mth;
                        ftheta_e[t] = hspOp.Monthly[t].ftheta_e;
                        ft_rv_mech[t] = hspOp.Monthly[t].ft_rv_mech_mth;
                        fVdot_mech_ABL[t] = hspOp.Monthly[t].fVdot_mech_ABL_mth;
                        fQ_w_outg[t] = 0f;
                        fQ_x_outg[t] = hspOp.Monthly[t].fQ_x_outg;
                        fQ_h_outg[t] = pUnit.ResultsEnergy.Monthly[t].fQ_h.outg;
                        fQ_rv_outg[t] = pUnit.ResultsEnergy.Monthly[t].fQ_rv.outg;
                    }

                    #endregion
                }
            }
            else if (pType == HeatingDHW.DHW)
            {
                #region //Warmwasser

                // Hot-water-only path: fan flow, heat-exchanger efficiency and heating load are
                // zero, while fQ_h_outg and fQ_rv_outg keep their newly created values.
                bDHW = true;
                dhwspOp = (P8OperatingData)pOP_DHW;
                dhwspOp.bHeatPumpRV = true;


                enumRVSystem = dhwspOp.enRVSystem;
                bWRG = dhwspOp.bHeatRecovery;
                ftheta_i_h_soll = dhwspOp.ftheta_i_h_soll;
                ft_rv_mech_day = dhwspOp.ft_rv_mech_day;

                for (short t = 0; t < 12; t++)
                {
                    fVdotLuefter[t] = 0f;
                    feta_WUET[t] = 0f;
                    ftheta_e[t] = dhwspOp.Monthly[t].ftheta_e;
                    ft_rv_mech[t] = dhwspOp.Monthly[t].ft_rv_mech_mth;
                    fVdot_mech_ABL[t] = dhwspOp.Monthly[t].fVdot_mech_ABL_mth;
                    fQ_w_outg[t] = dhwspOp.Monthly[t].fQ_w_outg;
                    fQ_x_outg[t] = 0f;
                }

                #endregion
            }
            else
            {
                // Any other use type leaves pHeatPump and both sets of operating data untouched.
                return;
            }

            #endregion

            // AddUp runs on all four load series before the mode checks below read fValue of
            // fQ_h_outg and fQ_rv_outg.
            fQ_h_outg.AddUp();
            fQ_rv_outg.AddUp();
            fQ_w_outg.AddUp();
            fQ_x_outg.AddUp();

            #region //Wärmepumpen aktualisieren

            // Reset runs before any result is written, because the monthly sums further down add
            // into pHeatPump's fields with +=.
            pHeatPump.Reset();

            bool bEntlueftung_WP_Heizung = false;
            bool bVersorgung_WP_Heizung = false;
            bool bAbluftSystem_AGR_WP_Heizung = false;
            bool bAGR_WP_Heizung = false;
            // The heat-recovery flag splits both the supply-and-exhaust flag and the AGR flag into
            // a pair of arguments. Exactly one argument of each pair is true when its base flag is
            // set.
            bool bMerkerFreigabeHeizung = bWRG;
            bool bNH = false;

            #region // NH bestimmen

            // bNH marks combinations of heat pump RV type and ventilation system type that do not
            // fit. It only raises error 0038 and does not stop the calculation. Example: RV type 3
            // in a heating call always sets bNH, whatever the system type.
            switch (heatPump.enumHeatPumpRV)
            {
                case 1: // RV + DHW
                    switch (enumRVSystem)
                    {
                        case RVSystem.ExhaustSystem: bEntlueftung_WP_Heizung = true; break;
                        case RVSystem.SupplyAndExhaustVentilationSystem: bVersorgung_WP_Heizung = true; break;
                        case RVSystem.AirHeatingSystem: bNH = true; break;
                        case RVSystem.SupplySystem: bNH = true; break;
                    }
                    // For RV type 1, any positive ventilation heating output of the unit also sets
                    // bNH.
                    if (fQ_rv_outg.fValue > 0) bNH = true;
                    break;
                case 3: // Only Heizung
                    if (bHeating) bNH = true;
                    switch (enumRVSystem)
                    {
                        case RVSystem.ExhaustSystem: bEntlueftung_WP_Heizung = true; break;
                        case RVSystem.SupplyAndExhaustVentilationSystem: bAGR_WP_Heizung = true; break;
                        case RVSystem.AirHeatingSystem: bAGR_WP_Heizung = true; bAbluftSystem_AGR_WP_Heizung = true; break;
                        case RVSystem.SupplySystem: bNH = true; break;
                    }
                    break;
                default: // alle anderen Fälle
                    switch (enumRVSystem)
                    {
                        case RVSystem.ExhaustSystem: bNH = true; break;
                        case RVSystem.SupplyAndExhaustVentilationSystem: bAGR_WP_Heizung = true; break;
                        case RVSystem.AirHeatingSystem: bAGR_WP_Heizung = true; bAbluftSystem_AGR_WP_Heizung = true; break;
                        case RVSystem.SupplySystem: bNH = true; break;
                    }
                    // Type 0 also flags any positive heating output and any hot-water call; other
                    // types in this branch depend only on the system type.
                    if (heatPump.enumHeatPumpRV == 0)
                    {
                        if (fQ_h_outg.fValue > 0) bNH = true;
                        if (bDHW) bNH = true;
                    }
                    break;
            }

            #endregion

            // Without an events interface the mismatch goes unreported, and the method carries on
            // the same way.
            if (bNH)
            {
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(
                        pBuilding.strObjectID, pHeatPump.strObjectID, pHeatPump.strName,
                        (short)DinCalculationModul.Lüftung, "P58_Calculator_Error_0038", true);
                }
            }

            // A non-multipoint control with standard per-bin data only reports error 0010. No
            // return follows, so the bins are still built and evaluated.
            if (heatPump.bDataPerBin_Standard)
            {
                if (heatPump.enControlTypeHeatpump == P6HeatpumpRVControlType.Multipoint)
                {
                    if (bHeating)
                    {
                        In(
                            pHeatPump, heatPump, 
                            bEntlueftung_WP_Heizung, 
                            bVersorgung_WP_Heizung && !bMerkerFreigabeHeizung, bVersorgung_WP_Heizung && bMerkerFreigabeHeizung, 
                            bAGR_WP_Heizung && !bMerkerFreigabeHeizung, bAGR_WP_Heizung && bMerkerFreigabeHeizung);
                    }

                    if (bDHW)
                    {
                        In(heatPump, 
                            bEntlueftung_WP_Heizung,
                            bVersorgung_WP_Heizung && !bMerkerFreigabeHeizung, bVersorgung_WP_Heizung && bMerkerFreigabeHeizung,
                            bAGR_WP_Heizung && !bMerkerFreigabeHeizung, bAGR_WP_Heizung && bMerkerFreigabeHeizung);
                    }
                }
                else
                {
                    //drehzahlgeregelte WP
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(
                            heatPump.strObjectID, heatPump.strName, (short)DinCalculationModul.Lüftung,
                            "P58_Calculator_Error_0010",
                            "Wärmepumpe: keine Datensätze (Temperaturklassen) für drehzahlgeregelte WP angegeben."
                            , true);
                    }
                }
            }

            #region //Leistungsdaten

            // Each use gets four bins. sBin runs from 0 to 3 and indexes the four-entry time array
            // in the monthly loop, so cBin and that array must stay the same size.
            short cBin = 4;
            pHeatPump.bin = new P6ResultsHeatPumpPerBin[cBin];
            for (short i = 0; i < cBin; i++)
            {
                pHeatPump.bin[i] = new P6ResultsHeatPumpPerBin();
                pHeatPump.bin[i].sBin = i;
            }
            pHeatPump.binDHW = new P6ResultsHeatPumpPerBin[cBin];
            for (short i = 0; i < cBin; i++)
            {
                pHeatPump.binDHW[i] = new P6ResultsHeatPumpPerBin();
                pHeatPump.binDHW[i].sBin = i;
            }
            pHeatPump.binAirHeating = new P6ResultsHeatPumpPerBin[cBin];
            for (short i = 0; i < cBin; i++)
            {
                pHeatPump.binAirHeating[i] = new P6ResultsHeatPumpPerBin();
                pHeatPump.binAirHeating[i].sBin = i;
            }

            #endregion

            #region //f_ce

            // f_ce for the heat pump is always set. The reheating factor f_ce_NH is set only on
            // heating calls, because only the heating air-heating loss line below reads it.
            pHeatPump.ff_ce_WP_mth = Standard_f_ce_WP(pHeatPump.bf_ce_WP_mth_Standard, pHeatPump.ff_ce_WP_mth, pHeatPump.AmbientTemperature.ftheta_i, heatPump.enumHeatPumpRV);
            if (bHeating)
            {
                pHeatPump.ff_ce_NH_mth = Standard_f_ce_NH(pHeatPump.bf_ce_NH_mth_Standard, pHeatPump.ff_ce_NH_mth, pHeatPump.AmbientTemperature.ftheta_i, pHeatPump.bReheatingElectric);
            }

            #endregion

            #region //f_T --> Temperaturkorrekturfaktor

            // Standard per-bin data get f_T = 1. Otherwise the set-point passed to Get_f_T is
            // fixed at 21, replacing the value read from the operating data.
            if (heatPump.bDataPerBin_Standard)
            {
                pHeatPump.ff_T = 1f;
            }
            else
            {
                ftheta_i_h_soll = 21f;
                pHeatPump.ff_T = theAdditionalInterfaces.theP6MethodParameters.Get_f_T(ftheta_i_h_soll, heatPump.bDIN_EN_14511);
            }

            #endregion

            #region //f_V --> Volumenstromkorrekturfaktor

            // The volume-flow correction is needed only for heating; hot-water-only calls leave
            // fRatioVolumeFlow and ff_V as they were.
            if (bHeating)
            {
                pHeatPump.fRatioVolumeFlow = Standard_fRatioVolumeFlow(pHeatPump.bRatioVolumeFlow_Standard, pHeatPump.fRatioVolumeFlow);
                pHeatPump.ff_V = theAdditionalInterfaces.theP6MethodParameters.Get_f_V(pHeatPump.fRatioVolumeFlow);
            }

            #endregion

            #region //Methode

            // The runs go in this order: hot water, then the auxiliary heating run, then the
            // ventilation heating run, each redistributing load to bins right before its method.
            // The last two pass hspOp and can only be reached from a Heating call.
            if (bDHW)
            {
                DistributeLoadToBins(pHeatPump, null, fQ_w_outg, true, false);
                DHW(pHeatPump, bEntlueftung_WP_Heizung, dhwspOp);
            }

            if (bAuxNecessary)
            {
                DistributeLoadToBins(pHeatPump, pUnit.ResultsEnergy.Monthly, fQ_w_outg, false, false);
                Heating(pHeatPump, true, hspOp);
            }

            if (bRV_Heizung)
            {
                DistributeLoadToBins(pHeatPump, pUnit.ResultsEnergy.Monthly, fQ_w_outg, false, true);
                Heating(pHeatPump, false, hspOp);
            }

            // The priority sets the order in which the three uses claim operating time from the
            // same bin index. Example: DHW_Static_Air lists binDHW 0 to 3, then bin 0 to 3, then
            // binAirHeating 0 to 3. A value outside the six cases leaves the list empty, and no
            // bin is evaluated.
            List<P6ResultsHeatPumpPerBin> lstBin = new List<P6ResultsHeatPumpPerBin>();
            switch (pHeatPump.enPriorityOfGeneration)
            {
                case RVHeatpumpPriority.DHW_Static_Air:
                    lstBin.AddRange(pHeatPump.binDHW);
                    lstBin.AddRange(pHeatPump.bin);
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    break;
                case RVHeatpumpPriority.DHW_Air_Static:
                    lstBin.AddRange(pHeatPump.binDHW);
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    lstBin.AddRange(pHeatPump.bin);
                    break;

                case RVHeatpumpPriority.Air_Static_DHW:
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    lstBin.AddRange(pHeatPump.bin);
                    lstBin.AddRange(pHeatPump.binDHW);
                    break;
                case RVHeatpumpPriority.Air_DHW_Static:
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    lstBin.AddRange(pHeatPump.binDHW);
                    lstBin.AddRange(pHeatPump.bin);
                    break;

                case RVHeatpumpPriority.Static_Air_DHW:
                    lstBin.AddRange(pHeatPump.bin);
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    lstBin.AddRange(pHeatPump.binDHW);
                    break;
                case RVHeatpumpPriority.Static_DHW_Air:
                    lstBin.AddRange(pHeatPump.bin);
                    lstBin.AddRange(pHeatPump.binDHW);
                    lstBin.AddRange(pHeatPump.binAirHeating);
                    break;
            }

            for (short t = 0; t < 12; t++)
            {
                pHeatPump.fQ_rv_h_outg_max[t] = 0;

                // -1 marks a bin index whose available hours are not yet known. The first list
                // entry with that index computes them, and later entries take what the earlier
                // ones left over.
                float[] fTimeOfComponentsInBin = new float[] { -1f, -1f, -1f, -1f };

                foreach (P6ResultsHeatPumpPerBin result in lstBin)
                {

                    float fSigma_e_Add = 0;

                    // Sekundärnutzung
                    if (result.fThetaSource[t] <= pHeatPump.ftheta_sigma_add)
                    {
                        // At or below the threshold source temperature, output is raised by the
                        // factor 1 + fsigma_e_add; above it, the factor stays 1.
                        fSigma_e_Add = pHeatPump.fsigma_e_add;
                    }

                    // Comparing with -0.5 separates the -1 marker from hours already computed for
                    // this bin index.
                    if (fTimeOfComponentsInBin[result.sBin] < -0.5)
                    {
                        result.ft_on_h_max_i[t] = theAdditionalInterfaces.theP6MethodParameters.Get_H_DH_HP(
                            result.sBin, t, 0);

                        // The off-time t_off_hp is given in hours per day. It is spread over the
                        // bin in proportion to the bin's share of the month's hours. Example: a
                        // bin of 186 h and t_off_hp = 2 h/d give 2 * 186 / 24 = 15.5 h
                        // to subtract.
                        float fSubstrahend = pHeatPump.t_off_hp[t] * result.ft_on_h_max_i[t] / 24;

                        result.ft_on_h_max_i[t] -= fSubstrahend;

                        fTimeOfComponentsInBin[result.sBin] = result.ft_on_h_max_i[t];
                    }
                    else
                    {
                        result.ft_on_h_max_i[t] =  fTimeOfComponentsInBin[result.sBin];
                    }

                    // Maximum and minimum monthly output within the available hours. Example: p_el
                    // 0.3, exhaust flow 100, no secondary use, COP 3 and 186 h give 0.001 × 0.3 ×
                    // 100 × 3 × 186 = 16.74.
                    result.fQ_rv_x_outg_max_i[t] = 0.001f
                        * result.fp_el_max[t]
                        * fVdot_mech_ABL[t]
                        * (1f + fSigma_e_Add)
                        * result.fCOP_x_max[t] 
                        * result.ft_on_h_max_i[t];
                    
                    result.fQ_rv_x_outg_min_i[t] = 0.001f
                        * result.fp_el_min[t]
                        * fVdot_mech_ABL[t]
                        * (1f + fSigma_e_Add)
                        * result.fCOP_x_min[t]
                        * result.ft_on_h_max_i[t];

                    #region //Strafall

                    // Demand below 0.0001 counts as off: no running time, no output, and no time
                    // taken from the bin.
                    if (result.Q_x_outg_i[t] < 0.0001f)
                    {
                        #region //AUS
                        result.ft_on_x_i[t] = 0f;
                        result.fQ_rv_x_outg_i[t] = 0f;
                        result.fFC[t] = 0f;
                        result.fPint[t] = 1f;
                        result.fPhi_rv_x_outg[t] = 0f;
                        result.strCase[t] = "AUS";
                        #endregion
                    }
                    else
                    {
                        // Demand at or above the maximum gives full output for all available
                        // hours, and the rest stays uncovered. Phi is output per hour times 1000,
                        // which equals p_el × flow × COP × (1 + sigma). Example: 16.74 over 186 h
                        // gives 90.
                        if (result.Q_x_outg_i[t] >= result.fQ_rv_x_outg_max_i[t])
                        {
                            #region //volle Leistung
                            result.ft_on_x_i[t] = result.ft_on_h_max_i[t];
                            result.fQ_rv_x_outg_i[t] = result.fQ_rv_x_outg_max_i[t];
                            result.fFC[t] = 1f;
                            result.fPint[t] = 1f;
                            result.fPhi_rv_x_outg[t] = 1000f * (result.fQ_rv_x_outg_max_i[t] / result.ft_on_x_i[t]);
                            result.strCase[t] = "VOLL";
                            #endregion
                        }
                        else if (result.Q_x_outg_i[t] >= result.fQ_rv_x_outg_min_i[t])
                        {
                            #region //Teillast
                            // Between the minimum and the maximum, the pump modulates and runs all
                            // available hours at exactly the demand.
                            result.ft_on_x_i[t] = result.ft_on_h_max_i[t];
                            result.fQ_rv_x_outg_i[t] = result.Q_x_outg_i[t];
                            result.fFC[t] = 1f;
                            result.fPint[t] = 1f;
                            result.fPhi_rv_x_outg[t] = 1000f * (result.Q_x_outg_i[t] / result.ft_on_x_i[t]);
                            result.strCase[t] = "TEIL";
                            #endregion
                        }
                        else if (result.Q_x_outg_i[t] >= 0)
                        {
                            #region //Takt
                            // Below the minimum, the pump cycles at minimum power and its running
                            // time shrinks in proportion. Example: demand 5, minimum output 8 and
                            // 186 h give Phi 43.01, 116.25 h on and FC 0.625.
                            result.fPhi_rv_x_outg[t] = 1000f * (result.fQ_rv_x_outg_min_i[t] / result.ft_on_h_max_i[t]);
                            result.ft_on_x_i[t] = 1000f * result.Q_x_outg_i[t] / result.fPhi_rv_x_outg[t];
                            result.fQ_rv_x_outg_i[t] = result.Q_x_outg_i[t];
                            result.fFC[t] = result.ft_on_x_i[t] / result.ft_on_h_max_i[t];

                            // sType 1 gets no cycling factor. Other types take Pint from
                            // Get_f_pl_2018, with the load ratio given as a percentage.
                            if (result.sType == 1)
                            {
                                result.fPint[t] = 1;
                            }
                            else
                            {
                                result.fPint[t] = theAdditionalInterfaces.theP58MethodParameters.Get_f_pl_2018(0, 0, result.fFC[t] * 100, 1, 0);
                            }
                            result.strCase[t] = "TAKT";
                            #endregion
                        }
                        #region //Belegung für Folgebeutung
                        // Running time is taken from the bin, so the next use with the same sBin
                        // sees only the remainder. In full and part load this consumes all
                        // remaining hours.
                        fTimeOfComponentsInBin[result.sBin] -= result.ft_on_x_i[t];
                        // Phi_max and Phi_min are the per-hour bounds without the 1000 and time
                        // factors, matching how Phi was formed above.
                        result.fPhi_rv_x_outg_max[t] = result.fp_el_max[t] * fVdot_mech_ABL[t] * result.fCOP_x_max[t] * (1f + fSigma_e_Add);
                        result.fPhi_rv_x_outg_min[t] = result.fp_el_min[t] * fVdot_mech_ABL[t] * result.fCOP_x_min[t] * (1f + fSigma_e_Add);
                        // fz_x places the actual output between the bounds: 0 at the maximum, 1 at
                        // the minimum. Example: bounds 90 and 40 with output 65 give 0.5, so p_el
                        // lands midway between p_el_max and p_el_min. Nearly equal bounds or an
                        // output under the minimum use 1.
                        if (result.fPhi_rv_x_outg_max[t] - result.fPhi_rv_x_outg_min[t] < 0.0001f)
                        {
                            result.fz_x[t] = 1f;
                        }
                        else if (result.fPhi_rv_x_outg[t] >= result.fPhi_rv_x_outg_min[t])
                        {
                            result.fz_x[t] = (result.fPhi_rv_x_outg_max[t] - result.fPhi_rv_x_outg[t])
                                / (result.fPhi_rv_x_outg_max[t] - result.fPhi_rv_x_outg_min[t]);
                        }
                        else
                        {
                            result.fz_x[t] = 1f;
                        }
                        result.fp_el_x_theta_hp[t] = result.fp_el_max[t] - result.fz_x[t] * (result.fp_el_max[t] - result.fp_el_min[t]);
                        // The effective COP is output per unit of electric power at that p_el,
                        // scaled by the cycling factor Pint.
                        result.fCOP_x_Pint_i[t] = result.fPhi_rv_x_outg[t] / (result.fp_el_x_theta_hp[t] * fVdot_mech_ABL[t] * (1 + fSigma_e_Add)) * result.fPint[t];
                        #endregion
                    }
                    #endregion
                }
            }

            // Static and air-heating bins both feed the heating totals, and hot-water bins feed
            // the hot-water totals. Remaining is demand minus delivered, summed over the bins.
            for (short t = 0; t < 12; t++)
            {
                for (short i = 0; i < cBin; i++)
                {
                    P6ResultsHeatPumpPerBin result = pHeatPump.bin[i];
                    P6ResultsHeatPumpPerBin resultAirHeating = pHeatPump.binAirHeating[i];
                    P6ResultsHeatPumpPerBin resultDHW = pHeatPump.binDHW[i];
                                        
                    pHeatPump.fQ_rv_h_outg[t] += result.fQ_rv_x_outg_i[t];
                    pHeatPump.fQ_rv_w_outg[t] += resultDHW.fQ_rv_x_outg_i[t];
                    pHeatPump.fQ_rv_h_outg[t] += resultAirHeating.fQ_rv_x_outg_i[t];

                    pHeatPump.fQ_h_outg_remaining[t] += result.Q_x_outg_i[t] - result.fQ_rv_x_outg_i[t];
                    pHeatPump.fQ_w_outg_remaining[t] += resultDHW.Q_x_outg_i[t] - resultDHW.fQ_rv_x_outg_i[t];
                    pHeatPump.fQ_h_outg_remaining[t] += resultAirHeating.Q_x_outg_i[t] - resultAirHeating.fQ_rv_x_outg_i[t];

                    if (result.fQ_rv_x_outg_i[t] > 0)
                    {
                        // For heating, electric input is output × (1 + f_rv_part × f_ce) / COP;
                        // hot water below uses (1 + f_ce) without f_rv_part. Example: output 300,
                        // f_rv_part 0.5, f_ce 0.02 and COP 3 give 300 × 1.01 / 3 = 101.
                        pHeatPump.fQ_rv_h_f_WP[t] += result.fQ_rv_x_outg_i[t]
                                                * (1f + hspOp.f_rv_part * pHeatPump.ff_ce_WP_mth[t])
                                                / result.fCOP_x_Pint_i[t];
                    }
                    if (resultAirHeating.fQ_rv_x_outg_i[t] > 0)
                    {
                        pHeatPump.fQ_rv_h_f_WP[t] += resultAirHeating.fQ_rv_x_outg_i[t]
                                                * (1f + hspOp.f_rv_part * pHeatPump.ff_ce_WP_mth[t])
                                                / resultAirHeating.fCOP_x_Pint_i[t];
                    }
                    if (resultDHW.fQ_rv_x_outg_i[t] > 0)
                    {
                        pHeatPump.fQ_rv_w_f_WP[t] += resultDHW.fQ_rv_x_outg_i[t]
                                                * (1f + pHeatPump.ff_ce_WP_mth[t])
                                                / resultDHW.fCOP_x_Pint_i[t];
                    }

                }
            }

            // With electric reheating, the uncovered remainder of each use is handed to the
            // reheater totals unchanged.
            if (bHeating && pHeatPump.bReheatingElectric)
            {
                for (short t = 0; t < 12; t++)
                {
                    pHeatPump.fQ_rv_h_outg_NH[t] = pHeatPump.fQ_h_outg_remaining[t];
                }
            }
            if (bDHW && pHeatPump.bReheatingElectric)
            {
                for (short t = 0; t < 12; t++)
                {
                    pHeatPump.fQ_rv_w_outg_NH[t] = pHeatPump.fQ_w_outg_remaining[t];
                }
            }

            for (short t=0;t<12;t++)
            {
                if (bDHW)
                {
                    // Hot water generator losses reach ResultsEnergy in a hot-water-only call as
                    // well as in a combined one.
                    pHeatPump.fQ_rv_w_g_WP[t] = pHeatPump.ff_ce_WP_mth[t] * pHeatPump.fQ_rv_w_outg[t];
                    pHeatPump.ResultsEnergy.fQ_x[t] += pHeatPump.fQ_rv_w_g_WP[t];
                    pHeatPump.ResultsEnergy.fQ_I_x[t] += pHeatPump.fQ_rv_w_g_WP[t];
                }

                if (bHeating)
                {
                    // Heating losses are f_ce times the heat pump's heating output and are added
                    // to both fQ_x and fQ_I_x. Reheater losses are computed only for air-heating
                    // systems and stay in fQ_rv_h_g_NH.
                    pHeatPump.fQ_rv_h_g_WP[t] = pHeatPump.ff_ce_WP_mth[t] * pHeatPump.fQ_rv_h_outg[t];
                    pHeatPump.ResultsEnergy.fQ_x[t] += pHeatPump.fQ_rv_h_g_WP[t];
                    pHeatPump.ResultsEnergy.fQ_I_x[t] += pHeatPump.fQ_rv_h_g_WP[t];

                    if (enumRVSystem == RVSystem.AirHeatingSystem)
                    {
                        pHeatPump.fQ_rv_h_g_NH[t] = pHeatPump.ff_ce_NH_mth[t] * pHeatPump.fQ_rv_h_outg_NH[t];
                    }
                }
            }
            // Months with a zero denominator keep whatever Reset leaves in the SPF series.
            pHeatPump.fSPF_h.Reset();
            pHeatPump.fSPF_w.Reset();

            for (short t = 0; t < 12; t++)
            {
                // The regenerative share is output minus electric input. Example: output 300 and
                // electric input 101 give 199.
                if (bDHW) pHeatPump.fQ_rv_w_reg[t] = pHeatPump.fQ_rv_w_outg[t] - pHeatPump.fQ_rv_w_f_WP[t];
                if (bHeating) pHeatPump.fQ_rv_h_reg[t] = pHeatPump.fQ_rv_h_outg[t] - pHeatPump.fQ_rv_h_f_WP[t];
                // The combined generator output is floored at 0, while the heating and hot-water
                // parts are stored unclamped.
                pHeatPump.fQ_outg_g[t] = (float)Math.Max(0, fQ_x_outg[t] + fQ_w_outg[t]);
                pHeatPump.fQ_outg_h_g[t] = fQ_x_outg[t];
                pHeatPump.fQ_outg_w_g[t] = fQ_w_outg[t];
                if (pHeatPump.fQ_rv_h_f_WP[t] + pHeatPump.ResultsEnergy.fQ_x_aux[t] > 0)
                {
                    // The monthly heating SPF divides the generator heating outgo by the heat
                    // pump's electricity plus auxiliary energy.
                    pHeatPump.fSPF_h[t] = pHeatPump.fQ_outg_h_g[t] / (pHeatPump.fQ_rv_h_f_WP[t] + pHeatPump.ResultsEnergy.fQ_x_aux[t]);
                }
                if (pHeatPump.fQ_rv_w_f_WP[t] > 0)
                {
                    pHeatPump.fSPF_w[t] = pHeatPump.fQ_outg_w_g[t] / pHeatPump.fQ_rv_w_f_WP[t];
                }
            }

            // The yearly SPF is set after AddUp as a ratio of yearly totals, not as a mean of the
            // monthly values.
            pHeatPump.AddUp();

            // With electric reheating, the numerator is the generator outgo fQ_outg_h_g or
            // fQ_outg_w_g. Without it, only the heat pump's own delivered output counts.
            if (pHeatPump.bReheatingElectric)
            {
                if (pHeatPump.fQ_rv_h_f_WP.fValue + pHeatPump.ResultsEnergy.fQ_x_aux.fValue > 0)
                {
                    pHeatPump.fSPF_h.fValue = pHeatPump.fQ_outg_h_g.fValue / (pHeatPump.fQ_rv_h_f_WP.fValue + pHeatPump.ResultsEnergy.fQ_x_aux.fValue);
                }
                if (pHeatPump.fQ_rv_w_f_WP.fValue > 0)
                {
                    pHeatPump.fSPF_w.fValue = pHeatPump.fQ_outg_w_g.fValue / pHeatPump.fQ_rv_w_f_WP.fValue;
                }
            }
            else
            {
                if (pHeatPump.fQ_rv_h_f_WP.fValue + pHeatPump.ResultsEnergy.fQ_x_aux.fValue > 0)
                {
                    pHeatPump.fSPF_h.fValue = pHeatPump.fQ_rv_h_outg.fValue / (pHeatPump.fQ_rv_h_f_WP.fValue + pHeatPump.ResultsEnergy.fQ_x_aux.fValue);
                }
                if (pHeatPump.fQ_rv_w_f_WP.fValue > 0)
                {
                    pHeatPump.fSPF_w.fValue = pHeatPump.fQ_rv_w_outg.fValue / pHeatPump.fQ_rv_w_f_WP.fValue;
                }
            }

            #endregion

            #endregion
        }
    }
}
