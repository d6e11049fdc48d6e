/*
 * Builds a plain-text report in an INI-like layout from a calculated building and one of its
 * zones. The layout uses bracketed section headers, "key = value" lines and "; " comment lines.
 * FormatOutput resets the shared static StringBuilder and aggregates losses, auxiliary energy,
 * pipe lengths and ratings into a SystemsStore through ComputeSummaryValues. It then calls the
 * section writers in a fixed order, each appending to that same buffer, and returns the
 * accumulated text. Monthly zone balance figures are read by reflection from the per-month heating
 * or cooling net-energy results. Any month whose property path fails is silently left as the fresh
 * series holds it.
 */
using System;
using System.Linq;
using System.Text;
using System.Reflection;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.P6ResidentialVentilation;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.P9Renewable;
using DIN18599DataModel.P58HeatingDHWSystems;
using DIN18599Utilities = DIN18599DataModel.DIN18599Utilities;

namespace TorlaFen
{
    /// <summary>
    /// Holds only static members, so the one shared buffer below is the whole state of a report in
    /// progress; writers must run after FormatOutput has replaced that buffer or they append to
    /// whatever text is left from an earlier call.
    /// </summary>
    public class Worker_OutputGG
    {
        /// <summary>
        /// The output buffer every helper appends to; FormatOutput swaps in a new instance per
        /// report, and ToString at the end of FormatOutput yields the finished text.
        /// </summary>
        static StringBuilder outputBuilder = new StringBuilder();

        /// <summary>
        /// Emits a section header line as "[name]"; an empty name produces the bare header "[]",
        /// which the efficiency sections in WriteHeatingCooling rely on.
        /// </summary>
        private static void wBlock(string strValue)
        {
            outputBuilder.Append("[");
            outputBuilder.Append(strValue);
            outputBuilder.AppendLine("]");
        }

        /// <summary>
        /// Writes text exactly as given plus a line break; the separator lines passed here already
        /// carry their own "; " prefix, so they are comments in the output without going through
        /// wComment.
        /// </summary>
        private static void wLine(string strValue)
        {
            outputBuilder.AppendLine(strValue);
        }

        /// <summary>
        /// Prefixes "; " so the line is read as a comment rather than a key, e.g.
        /// wComment("Luftvolumen [m³]") yields "; Luftvolumen [m³]".
        /// </summary>
        private static void wComment(string strValue)
        {
            outputBuilder.Append("; ");
            outputBuilder.AppendLine(strValue);
        }

        /// <summary>
        /// String overload: the value is written unformatted, so empty strings give lines like
        /// "Nummer = " with nothing after the equals sign.
        /// </summary>
        private static void wPara(string strKey, string strValue)
        {
            outputBuilder.Append(strKey);
            outputBuilder.Append(" = ");
            outputBuilder.AppendLine(strValue);
        }

        /// <summary>
        /// Formats the Int16 with "f3", so a count still gets three decimals, e.g. 7 becomes
        /// "7.000"; the decimal separator follows the current culture, giving "7,000" under a
        /// German culture.
        /// </summary>
        private static void wPara_short(string strKey, Int16 iValue)
        {
            outputBuilder.Append(strKey);
            outputBuilder.Append(" = ");
            outputBuilder.AppendLine(iValue.ToString("f3"));
        }

        /// <summary>
        /// Float overload rounding to three decimals in the current culture, e.g. 12.34567f becomes
        /// "12.346". Integer literals such as wPara("sumHT", 0) bind here through the implicit
        /// int-to-float conversion and print as "0.000".
        /// </summary>
        private static void wPara(string strKey, float fValue)
        {
            outputBuilder.Append(strKey);
            outputBuilder.Append(" = ");
            outputBuilder.AppendLine(fValue.ToString("f3"));
        }

        /// <summary>
        /// Appends a line break only, which leaves a blank line separating one section from the
        /// next.
        /// </summary>
        private static void wParaEmptyLine()
        {
            outputBuilder.AppendLine("");
        }

        /// <summary>
        /// Writes twelve lines, one per month, with a German month abbreviation appended after a
        /// comma to the key, reading indices 0 to 11 in calendar order; the annual value is not
        /// written. An empty key, as used for the operating-time sections, gives lines starting
        /// with ",Jan".
        /// </summary>
        private static void WriteMonthlyValue(string strKey, P0MonthlyValue mv)
        {
            wPara(strKey + ",Jan", mv[0]);
            wPara(strKey + ",Feb", mv[1]);
            wPara(strKey + ",Mrz", mv[2]);
            wPara(strKey + ",Apr", mv[3]);
            wPara(strKey + ",Mai", mv[4]);
            wPara(strKey + ",Jun", mv[5]);
            wPara(strKey + ",Jul", mv[6]);
            wPara(strKey + ",Aug", mv[7]);
            wPara(strKey + ",Sep", mv[8]);
            wPara(strKey + ",Okt", mv[9]);
            wPara(strKey + ",Nov", mv[10]);
            wPara(strKey + ",Dez", mv[11]);
        }

        /// <summary>
        /// Writes the same twelve month keys as WriteMonthlyValue but with a constant zero, so
        /// every line reads "0.000"; used where the report needs the keys present without a
        /// computed series.
        /// </summary>
        private static void WriteMonthlyValue0(string strKey)
        {
            float dummy = 0.0f;
            wPara(strKey + ",Jan", dummy);
            wPara(strKey + ",Feb", dummy);
            wPara(strKey + ",Mrz", dummy);
            wPara(strKey + ",Apr", dummy);
            wPara(strKey + ",Mai", dummy);
            wPara(strKey + ",Jun", dummy);
            wPara(strKey + ",Jul", dummy);
            wPara(strKey + ",Aug", dummy);
            wPara(strKey + ",Sep", dummy);
            wPara(strKey + ",Okt", dummy);
            wPara(strKey + ",Nov", dummy);
            wPara(strKey + ",Dez", dummy);
        }

        /// <summary>
        /// For each month i from 0 to 11 it takes Q_h_b_a[i] (heating, the default) or Q_c_b_a[i]
        /// (cooling), looks up the property named strField on its Q_b_nutz and unboxes the value to
        /// float. E.g. ("ftheta_i", false) reads Q_c_b_a[i].Q_b_nutz.ftheta_i.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q_b_nutz(P0Zone z, string strField, bool bHeating = true)
        {
            P0MonthlyValue mv = new P0MonthlyValue();
            PropertyInfo pi;
            P2NetEnergyPerMonth moq = null;
            for (int i = 0; i < 12; i++)
            {
                // Any failure for a month, such as a null result, a missing property (GetProperty
                // returns null and the next call throws) or a property not typed float (unboxing
                // to float throws InvalidCastException), is swallowed. That month keeps the value
                // of the fresh series and the loop goes on with the next month.
                try
                {
                    if (bHeating == true)
                    {
                        moq = z.P2Results.Q_h_b_a[i];
                    }
                    else
                    {
                        moq = z.P2Results.Q_c_b_a[i];
                    }
                    pi = moq.Q_b_nutz.GetType().GetProperty(strField);
                    mv[i] = (float)pi.GetValue(moq.Q_b_nutz, null);
                }
                catch 
                {

                }
            }
            // AddUp runs only after all twelve months have been attempted, so whatever it derives
            // from the series reflects the final monthly values, including months left untouched
            // by a failed lookup.
            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Two-level variant: reads strField from Q_b_nutz, then strSubField from that object, per
        /// month. E.g. ("eta", "ftau") reads Q_b_nutz.eta.ftau; a null intermediate object makes
        /// GetType throw, which the catch turns into an untouched month.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q_b_nutz2(P0Zone z, string strField, string strSubField, bool bHeating = true)
        {
            P0MonthlyValue mv = new P0MonthlyValue();
            PropertyInfo pi;
            PropertyInfo pi2;
            object objQ_x;
            P2NetEnergyPerMonth moq = null;
            for (int i = 0; i < 12; i++)
            {
                try
                {
                    if (bHeating == true)
                    {
                        moq = z.P2Results.Q_h_b_a[i];
                    }
                    else
                    {
                        moq = z.P2Results.Q_c_b_a[i];
                    }
                    pi = moq.Q_b_nutz.GetType().GetProperty(strField);
                    objQ_x = pi.GetValue(moq.Q_b_nutz, null);
                    pi2 = objQ_x.GetType().GetProperty(strSubField);
                    mv[i] = (float)pi2.GetValue(objQ_x, null);
                }
                catch
                {

                }
            }
            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Reads the three-level path through the overload below, then multiplies each month by the
        /// matching month of fMultiplyWith and runs AddUp again so the derived figures match the
        /// scaled months. E.g. a January value of 2.5 with a multiplier of 20 becomes 50.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q(P0Zone z, string strField, string strSubField, string strSubSubField, P0MonthlyValue fMultiplyWith, bool bHeating = true)
        {
            // Overload choice depends on argument shape: three strings followed by a
            // P0MonthlyValue select this scaled form, while three strings followed by a bool, as
            // in the H_V calls, select the unscaled reader. A cooling call must therefore pass
            // false after the multiplier.
            P0MonthlyValue mv = GetMonthlyValue_Q(z, strField, strSubField, strSubSubField, bHeating);
            for (int i = 0; i < 12; i++)
            {
                mv[i] = mv[i] * fMultiplyWith[i];
            }
            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Three-level reflection path per month, e.g. ("Q_sink", "Q_V", "fValue") reads
        /// Q_b_nutz.Q_sink.Q_V.fValue from the heating or cooling result of that month; failures at
        /// any level are swallowed per month exactly as in the shorter readers.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q(P0Zone z, string strField, string strSubField, string strSubSubField, bool bHeating = true)
        {
            P0MonthlyValue mv = new P0MonthlyValue();
            PropertyInfo pi;
            PropertyInfo pi2;
            object objQ_x;
            object objQ_x_1;
            PropertyInfo pi_1;
            P2NetEnergyPerMonth moq = null;
            for (int i = 0; i < 12; i++)
            {
                try
                {
                    if (bHeating == true)
                    {
                        moq = z.P2Results.Q_h_b_a[i];
                    }
                    else
                    {
                        moq = z.P2Results.Q_c_b_a[i];
                    }
                    pi = moq.Q_b_nutz.GetType().GetProperty(strField);
                    objQ_x = pi.GetValue(moq.Q_b_nutz, null);
                    pi2 = objQ_x.GetType().GetProperty(strSubField);
                    objQ_x_1 = pi2.GetValue(objQ_x, null);
                    pi_1 = objQ_x_1.GetType().GetProperty(strSubSubField);
                    mv[i] = (float)pi_1.GetValue(objQ_x_1, null);
                }
                catch
                {
                }
            }

            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Four-level counterpart of the scaled reader: the unscaled series is read first, then
        /// each month i is multiplied by fMultiplyWith[i] and AddUp refreshes the series.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q(P0Zone z, string strField, string strSubField, string strSubSubField, string strSubSubSubField, P0MonthlyValue fMultiplyWith, bool bHeating = true)
        {
            P0MonthlyValue mv = GetMonthlyValue_Q(z, strField, strSubField, strSubSubField, strSubSubSubField, bHeating);
            for (int i = 0; i < 12; i++)
            {
                mv[i] = mv[i] * fMultiplyWith[i];
            }
            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Walks four property names below Q_b_nutz, e.g. ("Q_source", "Q_I_source",
        /// "Q_I_source_h", "fValue"), resolving each level on the runtime type of the object
        /// returned by the level above, so any property with a matching name at that depth is
        /// accepted.
        /// </summary>
        private static P0MonthlyValue GetMonthlyValue_Q(P0Zone z, string strField, string strSubField, string strSubSubField, string strSubSubSubField, bool bHeating = true)
        {
            P0MonthlyValue mv = new P0MonthlyValue();
            PropertyInfo pi;
            PropertyInfo pi2;
            object objQ_x;
            object objQ_x_1;
            PropertyInfo pi_1;
            object objQ_x_2;
            PropertyInfo pi_2;
            P2NetEnergyPerMonth moq = null;
            for (int i = 0; i < 12; i++)
            {
                try
                {
                    if (bHeating == true)
                    {
                        moq = z.P2Results.Q_h_b_a[i];
                    }
                    else
                    {
                        moq = z.P2Results.Q_c_b_a[i];
                    }
                    pi = moq.Q_b_nutz.GetType().GetProperty(strField);
                    objQ_x = pi.GetValue(moq.Q_b_nutz, null);
                    pi2 = objQ_x.GetType().GetProperty(strSubField);
                    objQ_x_1 = pi2.GetValue(objQ_x, null);
                    pi_1 = objQ_x_1.GetType().GetProperty(strSubSubField);
                    objQ_x_2 = pi_1.GetValue(objQ_x_1, null);
                    pi_2 = objQ_x_2.GetType().GetProperty(strSubSubSubField);
                    mv[i] = (float)pi_2.GetValue(objQ_x_2, null);
                }
                catch
                {
                }
            }

            mv.AddUp();
            return mv;
        }

        /// <summary>
        /// Entry point returning the whole report text. A null building returns "INVALID_BUILDING"
        /// before the buffer is touched, and a zone without P2Results returns the fixed German
        /// message instead of a report, so callers have to tell these two strings apart from real
        /// output. pZoneGEG itself must not be null, since it is dereferenced unchecked.
        /// </summary>
        public static string FormatOutput(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuildingGEG, DIN18599DataModel.P0GeneralModel.P0Zone pZoneGEG, string pSoftware, string pHersteller, string pBearbeiter)
        {
            if (pBuildingGEG == null)
            {
                return "INVALID_BUILDING";
            }
            // Replacing the buffer is what discards the previous report; every writer below only
            // appends.
            outputBuilder = new StringBuilder();
            // The summary is aggregated before the zone check, so the building's circuits and
            // units are walked even when the method then returns the message, and an exception
            // raised there escapes before any check on the zone.
            SystemsStore systemsStore = ComputeSummaryValues(pBuildingGEG);
            // The writers read P2Results members such as Q_h_b_a and H_T_h without checks, so this
            // guard has to come before the first writer.
            if (pZoneGEG.P2Results == null)
            {
                return "Berechnung nicht ausgeführt";
            }

            // The call order fixes the section order in the output: header, overview, zone
            // definition, monthly balances, heating and hot water systems, cooling, then PV.
            WriteCommonData(pBuildingGEG, pSoftware, pHersteller, pBearbeiter);
            WriteSummary(pBuildingGEG, pZoneGEG, systemsStore);
            WriteObjectDefinition(pBuildingGEG, pZoneGEG);
            WriteHeatingCooling(pBuildingGEG, pZoneGEG);
            WriteSystemsHeatingDHW(pBuildingGEG, pZoneGEG, systemsStore);
            WriteSystemsCooling(pBuildingGEG, pZoneGEG, systemsStore);
            WriteSystemsPV(pBuildingGEG, pZoneGEG, systemsStore);

            return outputBuilder.ToString();
        }

        /// <summary>
        /// Zeitstempel, Software etc.
        /// </summary>
        private static void WriteCommonData(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, string szSoftware, string szManufacturer, string szProcessor)
        {
            // Starts empty and is built up from the kernel version and a label chosen from the
            // calculation mode.
            string strStatus = "";
            wBlock("encoding");
            wLine("charset=UTF-8");
            wParaEmptyLine();
            wBlock("Info");
            // ToShortDateString uses the current culture, so the date format of this line depends
            // on the machine producing the report.
            wPara("Stand vom", System.DateTime.Now.ToShortDateString());
            strStatus = "Kernel: " + pBuilding.strCurrentVersion + " ";
            // Exact, case-sensitive string match on the mode. E.g. "EnEV09" on a non-reference
            // building yields "Kernel: <version> (EnEV 2009 Istgebäude) ", and a mode matching no
            // case leaves only "Kernel: <version> " with no bracketed label.
            switch (pBuilding.ResultsParameterBuilding.enumCalculationDoneAccordingTo)
            {
                case "DINV18599":
                    strStatus += "(18599:2007) ";
                    break;
                case "EnEV07":
                    strStatus += "(EnEV 2007 ";
                    if (pBuilding.IsReferenceBuilding == true)
                    {
                        strStatus += "Referenzgebäude) ";
                    }
                    else
                    {
                        strStatus += "Istgebäude) ";
                    }
                    break;
                case "EnEV09":
                    strStatus += "(EnEV 2009 ";
                    if (pBuilding.IsReferenceBuilding == true)
                    {
                        strStatus += "Referenzgebäude) ";
                    }
                    else
                    {
                        strStatus += "Istgebäude) ";
                    }
                    break;
                case "DINV18599Ver2011":
                    strStatus += "(18599:2011)";
                    break;
                case "DINV18599Ver2018":
                    strStatus += "(18599:2018)";
                    break;
                case "DINV18599Ver2024":
                    strStatus += "(18599:2024)";
                    break;
                case "DINV18599Ver2025":
                    strStatus += "(18599:2025)";
                    break;
                // Both modes share one label, so an output reading GEG 2020 cannot tell which of
                // the two was used.
                case "GEG20":
                case "BEG21":
                    strStatus += "(GEG 2020 ";
                    if (pBuilding.IsReferenceBuilding == true)
                    {
                        strStatus += "Referenzgebäude) ";
                    }
                    else
                    {
                        strStatus += "Istgebäude) ";
                    }
                    break;
            }

            wPara("Software", szSoftware);
            wPara("Hersteller", szManufacturer);
            wPara("Bearbeiter", szProcessor);
            wPara("Status", strStatus);
            wParaEmptyLine();
        }

        /// <summary>
        /// Ergebnisse der Berechnungskette auf Zonenebene
        /// </summary>
        private static void WriteSummary(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, SystemsStore systemsStore)
        {
            // Writes the "[Uebersicht]" section. It mixes zone-level results (geometry, P2, P5 and
            // P8 annual values), building-level totals (hot water net energy, final, primary and
            // CO2 figures) and the building-wide sums from systemsStore, so for a multi-zone
            // building not every figure here belongs to this zone alone.
            P0MonthlyValue dummyMV;
            float ANGFReference = 0;
            wBlock("Uebersicht");

            // Number of units goes through the Int16 overload, so it prints with three decimals,
            // e.g. "Wohneinheiten = 2.000".
            wPara_short("Wohneinheiten", pZone.Geometry.sn_G);

            wComment("Bruttoraumvolumen / beheiztes Gebäudevolumen [m³]");
            wPara("Ve", pZone.Geometry.fV_e);

            wComment("wärmeübertragende Umfassungsfläche [m²]");
            wPara("A", pZone.ResultsParameterZone.A.fValue);

            wComment("Gebäudenutzfläche [m²]");
            // Only a comment line is written for this heading; the building's thermally
            // conditioned net floor area is kept as the divisor for the per-area figures qP_, CO2
            // and qe_ further down.
            ANGFReference = pBuilding.BuildingAreaAndVolume.AreaVolume_OnlyThermallyConditioned.fA_NGF;

            wComment("Nettogrundfläche [m²]");
            wPara("ANGF", pZone.ResultsParameterZone.fA_B);

            wComment("Luftvolumen [m³]");
            wPara("V", pZone.ResultsParameterZone.fV);

            wComment("Fensterfläche [m²]");
            wPara("Awin", pZone.ResultsParameterZone.EnEVWindowWallRatio.fA_W);

            wComment("Fläche der Außentüren [m²]");
            wPara("Adoor", 0);

            wComment("A/Ve-Verhältnis [1/m]");
            // Computed here from the two values above, e.g. A = 500 m² and Ve = 1000 m³ give "AVe
            // = 0.500"; Ve must be non-zero for a finite result.
            wPara("AVe", pZone.ResultsParameterZone.A.fValue / pZone.Geometry.fV_e);

            wComment("Transferkoeffizienten Transmission [W/K]");
            wPara("sumHT", 0);

            wComment("Transferkoeffizient Wärmebrücken (in sumHT enthalten) [W/K]");
            wPara("sumWB", 0);

            wComment("spezifischer Transmissionswärmeverlust (nach EnEV) Achtung nach DIN 4108 !!! [W/m²K]");
            // Rounded by RoundF3 and then formatted with three decimals again by wPara.
            wPara("HT", DIN18599Utilities.Utilities.RoundF3(pBuilding.ResultsParameterBuilding.fH_T_rel_IncludingFX));
            wComment("Transmissionswärmeverlust [kWh/a]");
            wPara("QT", 0);


            wComment("Luftwechselzahl bei 50 Pa [1/h]");
            wPara("n50", pZone.ResultsParameterZone.fn_50);

            wComment("Luftwechselzahl [1/h]");
            wPara("nnutz", pZone.ResultsParameterZone.fn_nutz);

            wComment("Luftwechselzahl RLT [1/h]");
            // Only the first entry of H_V_mech_nutz is reported; when that list is null, a zero is
            // written so the key still appears.
            if (pZone.P2Results.H_V_mech_nutz != null)
            {
                wPara("nmech", pZone.P2Results.H_V_mech_nutz[0].fn_mech);
            }
            else
            {
                wPara("nmech", 0);
            }

            wComment("Transferkoeffizient aus Lüftung [W/K]");
            // Taken from the January (index 0) heating result only, not from the monthly series.
            wPara("sumHV", pZone.P2Results.Q_h_b_a[0].Q_b_nutz.H_V.fValue);

            wComment("Lüftungswärmeverlust [kWh/a]");
            // Annual figure: the twelve monthly Q_sink.Q_V values are each scaled by the zone's
            // d_nutz series and the fValue of the resulting series is written.
            dummyMV = GetMonthlyValue_Q(pZone, "Q_sink", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz);
            wPara("QV", dummyMV.fValue);

            wComment("jährliche solare Gewinne [kWh/a]");
            dummyMV = GetMonthlyValue_Q(pZone, "Q_source", "Q_S", "fValue", pZone.ResultsParameterZone.d_nutz);
            wPara("QS", dummyMV.fValue);

            wComment("jährliche interne Gewinne [kWh/a]");
            // Same scaled pattern for internal gains; the next key goes one level deeper, to
            // Q_I_source.Q_I_source_h, and so uses the four-name overload.
            dummyMV = GetMonthlyValue_Q(pZone, "Q_source", "Q_I_source", "fValue", pZone.ResultsParameterZone.d_nutz);
            wPara("QI", dummyMV.fValue);

            wComment("jährliche ungeregelte Wärmeeinträge aus der Haustechnik [kWh/a]");
            dummyMV = GetMonthlyValue_Q(pZone, "Q_source", "Q_I_source", "Q_I_source_h", "fValue", pZone.ResultsParameterZone.d_nutz);
            wPara("QI,ung", dummyMV.fValue);

            wComment("Heizwärmebedarf [kWh/a]");
            wPara("Qh", pZone.P2Results.Q_h_b_a.fValue);

            wComment("Wärmebereitstellungsgrad der Lüftungsanlage (nach EnEV) [%]");
            // Only the first residential mechanical ventilation domain is considered, and its
            // linked unit supplies the heat recovery efficiency; without any domain a zero is
            // written.
            if (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones.Count > 0)
            {
                wPara("eta,WRG", (pZone.ZoneVentilation.DomainsForMechanicalVentilationForResidentialZones[0] as P6RVDomain).ResultsParameterRVDomain.LinkedRVUnit.feta_WRG);
            }
            else
            {
                wPara("eta,WRG", 0);
            }

            wComment("Übergabeverluste Lüftungsanlage [kWh/a]");
            // The ventilation-system keys read the zone's annual heating-side results, with ce, d,
            // s and g for the losses and the matching _aux members for auxiliary energy.
            wPara("Qrv,ce", pZone.P5ResultsHeating.Annual.fQ_rv.ce);

            wComment("Hilfsenergie Übergabe Lüftungssystem [kWh/a]");
            wPara("Qrv,ce,aux", pZone.P5ResultsHeating.Annual.fQ_rv_aux.ce_aux);

            wComment("Verteilungsverluste Lüftungssystem [kWh/a]");
            wPara("Qrv,d", pZone.P5ResultsHeating.Annual.fQ_rv.d);

            wComment("ungeregelte Wärmeeinträge aus Qrv,d [kWh/a]");
            // Values taken from systemsStore are the building-wide aggregates from
            // ComputeSummaryValues, unlike the neighbouring P5 and P8 values, which belong to this
            // zone.
            wPara("Ql,rv,d", systemsStore.QI_rv_d);

            wComment("Hilfsenergie Verteilung Lüftungssystem [kWh/a]");
            wPara("Qrv,d,aux", pZone.P5ResultsHeating.Annual.fQ_rv_aux.d_aux);
            wComment("Speicherverluste Lüftungssystem [kWh/a]");
            wPara("Qrv,s", pZone.P5ResultsHeating.Annual.fQ_rv.s);

            wComment("ungeregelte Wärmeeinträge aus Qrv,s [kWh/a]");
            wPara("Qrv,s,aux", pZone.P5ResultsHeating.Annual.fQ_rv_aux.s_aux);

            wComment("Hilfsenergie Speicherung Lüftungssystem [kWh/a]");
            wPara("Qrv,s,aux", systemsStore.Qrv_a_aux);

            wComment("Erzeugerverluste Lüftungssystem [kWh/a]");
            wPara("Qrv,g", pZone.P5ResultsHeating.Annual.fQ_rv.g);

            wComment("ungeregelte Wärmeeinträge durch Erzeugung Lüftungssystem [kWh/a]");
            wPara("Ql,rv,g", systemsStore.QI_rv_g);

            wComment("Hilfsenergie Wärmeerzeugung Lüftungssystem [kWh/a]");
            wPara("Qrv,g,aux", pZone.P5ResultsHeating.Annual.fQ_rv_aux.g_aux);

            wComment("Wärmeaufnahme Lüftungssystem durch WRG [kWh/a]");
            wPara("Qrv,reg", pZone.P5ResultsHeating.Annual.fQ_rv.f_prod);

            wComment("Endenergiebedarf Lüftungssystem [kWh/a]");
            wPara("Qrv,f", pZone.P5ResultsHeating.Annual.fQ_rv.f_in);

            wComment("Nutzwärmebedarf für Warmwasser [kWh/a]");
            // Hot water net energy comes from the building total, while the hot water losses that
            // follow come from the zone's P8 annual results.
            wPara("Qw", pBuilding.NetEnergy.DHW.fValue);

            wComment("Verteilungsverluste der Warmwasserversorgung [kWh/a]");
            wPara("Qw,d", pZone.P8ResultsDHW.Annual.fQ_w.d);

            wComment("ungeregelte Wärmeeinträge infolge Qw,d [kWh/a]");
            wPara("QI,w,d", systemsStore.QI_w_d);

            wComment("Hilfsenergie WW-Verteilung (Zirkulationspumpe + Elektronik) [kWh/a]");
            wPara("Qw,d,aux", pZone.P8ResultsDHW.Annual.fQ_w_aux.d_aux);

            wComment("Speicherverluste WW [kWh/a]");
            wPara("Qw,s", pZone.P8ResultsDHW.Annual.fQ_w.s);

            wComment("ungeregelte Wärmeeinträge infolge Qw,s [kWh/a]");
            wPara("QI,w,s", systemsStore.QI_w_s);

            wComment("Hilfsenergie WW-Speicherung [kWh/a]");
            wPara("Qw,s,aux", pZone.P8ResultsDHW.Annual.fQ_w_aux.s_aux);

            wComment("Wärmeertrag aus thermischer Solaranlage WW [kWh/a]");
            wPara("Qw,sol", pZone.P8ResultsDHW.Annual.fQ_w.f_prod);

            wComment("Hilfsenergie thermische Solaranlage WW [kWh/a]");
            wPara("Qw,sol,aux", systemsStore.Qw_sol_aux);

            wComment("solarer Deckungsanteil Warmwasser [%]");
            wPara("Qw,sol,con", systemsStore.Qw_sol_con);

            wComment("Erzeugerverluste der Warmwasserbereitung [kWh/a]");
            wPara("Qw,g", pZone.P8ResultsDHW.Annual.fQ_w.g);

            wComment("ungeregelte Wärmeeinträge aus Qw,g [kWh/a]");
            wPara("QI,w,g", systemsStore.QI_w_g);

            wComment("Hilfsenergie der Wärmeerzeugung WW [kWh/a]");
            wPara("Qw,g,aux", pZone.P8ResultsDHW.Annual.fQ_w_aux.g_aux);

            wComment("Endenergiebedarf Warmwasser [kWh/a]");
            // Final-energy entries use the series picked in ComputeSummaryValues, whose source
            // depends on whether any PV generator exists.
            wPara("Qw,f", systemsStore.Qw_f.fValue);

            wComment("Endenergiebedarf Hilfsenergie Warmwasser [kWh/a]");
            wPara("Ww,f", systemsStore.Ww_f.fValue);


            wComment("Endenergiebedarf Kälte [kWh/a]");
            // Cooling final energy and auxiliary energy are the annual values of the series summed
            // over all cooling units and their three subsystems.
            wPara("Qc,f", systemsStore.Qc_f.fValue);

            wComment("Endenergiebedarf Hilfsenergie Kälte [kWh/a]");
            wPara("Wc,f", systemsStore.Qc_f_aux.fValue);

            // Heating emission, distribution, storage and generation losses read the zone's P5
            // annual results, each followed by the building-wide uncontrolled share from
            // systemsStore.
            wComment("Übergabeverluste Heizung [kWh/a]");
            wPara("Qh,ce", pZone.P5ResultsHeating.Annual.fQ_h.ce);

            wComment("ungeregelte Wärmeeinträge infolge Qh,ce [kWh/a]");
            wPara("Ql,h,ce", systemsStore.QI_h_ce);

            wComment("Hilfsenergie Übergabe Heizung [kWh/a]");
            wPara("Qh,ce,aux", pZone.P5ResultsHeating.Annual.fQ_h_aux.ce_aux);

            wComment("Verteilungsverluste Heizung [kWh/a]");
            wPara("Qh,d", pZone.P5ResultsHeating.Annual.fQ_h.d);

            wComment("ungeregelte Wärmeeinträge infolge Qh,d [kWh/a]");
            wPara("QI,h,d", systemsStore.QI_h_d);

            wComment("Hilfsenergie Verteilung Heizung [kWh/a]");
            wPara("Qh,d,aux", pZone.P5ResultsHeating.Annual.fQ_h_aux.d_aux);

            wComment("Speicherverluste Heizung [kWh/a]");
            wPara("Qh,s", pZone.P5ResultsHeating.Annual.fQ_h.s);

            wComment("ungeregelte Wärmeeinträge infolge Qh,s [kWh/a]");
            wPara("QI,s,d", systemsStore.QI_s_d);

            wComment("Hilfsenergie Speicherung Heizung [kWh/a]");
            wPara("Qh,s,aux", pZone.P5ResultsHeating.Annual.fQ_h_aux.s_aux);

            wComment("Wärmeertrag aus thermischer Solaranlage Heizung [kWh/a]");
            wPara("Qh,sol", pZone.P5ResultsHeating.Annual.fQ_h.f_prod);

            wComment("Hilfsenergie thermische Solaranlage Heizung [kWh/a]");
            wPara("Qh,sol,aux", systemsStore.Qh_sol_aux);

            wComment("solarer Deckungsanteil Heizung [%]");
            wPara("Qh,sol,con", systemsStore.Qh_sol_con);

            wComment("Erzeugerverluste Heizung [kWh/a]");
            wPara("Qh,g", pZone.P5ResultsHeating.Annual.fQ_h.g);

            wComment("ungeregelte Wärmeeinträge aus Qh,g [kWh/a]");
            wPara("QI,h,g", systemsStore.QI_h_g);

            wComment("Hilfsenergie der Wärmeerzeugung Heizung [kWh/a]");
            wPara("Qh,g,aux", pZone.P5ResultsHeating.Annual.fQ_h_aux.g_aux);

            wComment("Endenergiebedarf Heizung [kWh/a]");
            wPara("Qh,f", systemsStore.Qh_f.fValue);

            wComment("Endenergiebedarf Hilfsenergie Heizung [kWh/a]");
            wPara("Wh,f", systemsStore.Wh_f.fValue);

            wComment("Primärenergiebedarf [kWh/a]");
            wPara("QP", pBuilding.PrimaryEnergyNonRenewable.Q_p_in.fValue);


            wComment("spezifischer Primärenergiebedarf (bezogen auf AN) [kWh/m²a]");
            // Specific primary energy divides the building total by the conditioned area kept
            // above, e.g. 12000 kWh/a over 150 m² gives "80.000".
            wPara("qP_", pBuilding.PrimaryEnergyNonRenewable.Q_p_in.fValue / ANGFReference);

            wComment("Hilfsenergie Lüftung");
            wPara("Qrv_g_aux", pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.W_f_in.Ventilation.fValue);

            wComment("Hilfsenergie Lüftung");
            wPara("Wrv_f", pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.W_f_in.Ventilation.fValue);

            wComment("Primärenergiebedarf Lüftung");
            wPara("Q_P", pBuilding.PrimaryEnergyNonRenewable.Q_p_in.fValue);

            wPara("Q_P,anf", 0);

            wComment("Kohlendioxid-Äquivalent, bezogen auf A_N");
            // CO2 is likewise expressed per m² of ANGFReference.
            wPara("CO2", pBuilding.Co2BalanceAtSystemBoundary.fValue / ANGFReference);

            wComment("Endenergiebedarf (Heizwert) [kWh/a]");
            wPara("QE", pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue);

            wComment("spezifischer Endenergiebedarf (Heizwert, bezogen auf AN) [kWh/m²a]");
            wPara("qe_", pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.fValue / ANGFReference);


            // fp_1 holds the value from the last combined heat and power generator
            // ComputeSummaryValues visited, because it is assigned there rather than accumulated.
            wPara("fp_1", systemsStore.fP_1);

            wParaEmptyLine();
        }



        /// <summary>
        /// Writes the "[Gebäudezone]" block: an empty number field, then the zone name, usage
        /// profile name and annual usage days, followed by net floor area and the internal and
        /// external volumes.
        /// </summary>
        private static void WriteObjectDefinition(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            wBlock("Gebäudezone");
            wPara("Nummer", "");
            wPara("Zonenbezeichnung", pZone.strName);
            wPara("Nutzungstyp", pZone.BoundaryCondition.UserProfile.strName);
            wPara("Nutzungstage_pa", pZone.BoundaryCondition.UserProfile.fd_nutz_a);
            wPara("ANGF_m2", pZone.ResultsParameterZone.fA_B);
            wPara("Vi_m3", pZone.ResultsParameterZone.fV);
            wPara("Ve_m3", pZone.Geometry.fV_e);
            wParaEmptyLine();
        }

        /// <summary>
        /// Ergebnisse Heizung und Kühlung - Monatswerte, Zone & Gebäude
        /// </summary>
        private static void WriteHeatingCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone)
        {
            // Writes the zone's monthly heating balance and the iteration status. The cooling
            // balance is written only when the zone's annual cooling need is at least 1; the
            // cooling reads pass false so the readers use Q_c_b_a instead of Q_h_b_a.
            P0MonthlyValue dummy;
            wLine("; Zeitkonstante--------------------------------------------------------------------------------------------------");
            wBlock("Zeitkonstante_RE_h");
            // Two-level read of Q_b_nutz.eta.ftau for each heating month.
            WriteMonthlyValue("tau,RE", GetMonthlyValue_Q_b_nutz2(pZone, "eta", "ftau", true));
            wParaEmptyLine();

            wLine("; Bilanzinnentemperatur für den Heizwärmebedarf------------------------------------------------------------------");
            wBlock("Bilanzinnentemperatur_Heizen_RE_°C");
            WriteMonthlyValue("Ti,h,RE", GetMonthlyValue_Q_b_nutz(pZone, "ftheta_i", true));
            wParaEmptyLine();

            wBlock("Heizzeit_RE_h");
            // The heating time series is read directly from the Q_h_b_a collection object, not by
            // reflection.
            WriteMonthlyValue("th,RE", pZone.P2Results.Q_h_b_a.t_x);
            wParaEmptyLine();

            wLine("; Transferkoeffizienten ------------------------------------------------------------------------------------------");
            wBlock("Transferkoeffizienten_Transmission_WproK");
            // Transmission coefficients are single values from H_T_h, so each key is written once
            // rather than per month.
            wPara("HT,d", pZone.P2Results.H_T_h.fH_T_D);
            wPara("HT,iu", pZone.P2Results.H_T_h.fH_T_iu);
            wPara("HT,iz", pZone.P2Results.H_T_h.fH_T_iz);
            wPara("HT,s", pZone.P2Results.H_T_h.fH_T_s);
            wPara("HT,WB", pZone.P2Results.H_T_h.fH_T_WB);
            wParaEmptyLine();

            wBlock("Transferkoeffizienten_Lüftung_Infiltration_RE_WproK");
            // The trailing true selects the unscaled three-name overload, so the monthly
            // coefficients are written as stored, not multiplied by d_nutz.
            WriteMonthlyValue("HV,inf,RE", GetMonthlyValue_Q(pZone, "H_V", "H_V_inf", "fValue", true));
            wParaEmptyLine();

            wBlock("Transferkoeffizienten_Lüftung_Fensterlüftung_RE_WproK");
            WriteMonthlyValue("HV,win,RE", GetMonthlyValue_Q(pZone, "H_V", "H_V_win", "fValue", true));
            // A thirteenth line repeats the key without a month suffix and carries January's
            // window ventilation coefficient without seasonal correction.
            wPara("HV,win,RE", pZone.P2Results.Q_h_b_a.Q_b_mth[0].Q_b_nutz.H_V.H_V_win.fH_v_win_withoutSeasonalCorrection);

            wParaEmptyLine();
            wBlock("Transferkoeffizienten_Lüftung_mechanisch_RE_WproK");
            WriteMonthlyValue("HV,mech,RE", GetMonthlyValue_Q_b_nutz2(pZone, "H_V", "fH_V_mech", true));
            wParaEmptyLine();

            wLine("; Transmissionswärmesenken (Gesamtwerte) - Teil 2 / Gl. (12)-----------------------------------------------------");
            dummy = GetMonthlyValue_Q(pZone, "Q_sink", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz);
            wBlock("Transmissionswärmesenken_Gesamtwerte_Heizbilanz_RE_kWhproMonat");
            // The energy series from here on use the d_nutz-scaled overload, so each monthly
            // figure is the reflected value times the same month's d_nutz entry.
            WriteMonthlyValue("QT,sink,h,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_T", "fValue", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Transmissionswärmequellen (Gesamtwerte) - Teil 2 / Gl. (18)----------------------------------------------------");
            wBlock("Transmissionswärmequellen_Gesamtwerte_Heizbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QT,source,h,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_T", "fValue", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Lüftungswärmesenken (Gesamtwerte) - Teil 2 / Gl. (13)----------------------------------------------------------");
            wBlock("Lüftungswärmesenken_Gesamtwerte_Heizbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QV,sink,h,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Lüftungswärmequellen (Gesamtwerte) - Teil 2 / Gl. (19)---------------------------------------------------------");
            wBlock("Lüftungswärmequellen_Gesamtwerte_Heizbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QV,source,h,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Strahlungswärmesenken durch Abstrahlung über opake Bauteile - Teil 2 / Gl. (111)-------------------------------");
            wBlock("Wärmesenken_solare Abstrahlung_opake Bauteile_RE_kWhproMonat");
            WriteMonthlyValue("QS,op,sink,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_S", "fQ_s_op", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Strahlungswärmequellen durch solare Einstrahlung durch transparente Flächen - Teil 2 / Gl. (105)---------------");
            wBlock("Wärmequellen_solare_Einstrahlung_RE_kWhproMonat");
            WriteMonthlyValue("QS,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_S", "fQ_s_tr", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Strahlungswärmequellen durch solare Wärmeeinträge über opake Bauteile - Teil 2 / Gl. (110)---------------------");
            wBlock("Wärmequellen_solare Wärmeeinträge_opake Bauteile_RE_kWhproMonat");
            WriteMonthlyValue("QS,op,source,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_S", "fQ_s_op", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Interne Wärmequellen durch Personen - Teil 2 / Gl. (118)-------------------------------------------------------");
            wBlock("Wärmequellen_Personen_RE_kWhproMonat");
            WriteMonthlyValue("QI,p,source,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_I_source", "fQ_I_source_p", pZone.ResultsParameterZone.d_nutz));
            wParaEmptyLine();

            wLine("; Interne Wärmesenken durch Geräte und Maschinen - Teil 2 / Gl. (120)--------------------------------------------");
            wBlock("Wärmesenken_Maschinen_RE_kWhproMonat");
            // Machine heat sinks and sources are written as fixed zero series, keeping the keys
            // present in the report.
            WriteMonthlyValue0("QI,fac,sink,RE");
            wParaEmptyLine();

            wLine("; Interne Wärmequellen durch Geräte und Maschinen - Teil 2 / Gl. (119)-------------------------------------------");
            wBlock("Wärmequellen_Maschinen_RE_kWhproMonat");
            WriteMonthlyValue0("QI,fac,source,RE");
            wParaEmptyLine();

            wLine("; Ausnutzungsgrad für Wärmequellen-------------------------------------------------------------------------------");
            // Headerless block "[]" holding the monthly utilisation factors read from
            // Q_b_nutz.eta.fValue.
            wBlock("");
            WriteMonthlyValue("eta,h,RE", GetMonthlyValue_Q_b_nutz2(pZone, "eta", "fValue", true));
            wParaEmptyLine();

            wBlock("Heizwärmebedarf_RE_kWhproMonat");
            // Monthly heating need comes straight from the zone's NetEnergy series rather than
            // from the reflected P2 results.
            WriteMonthlyValue("Qh,b,RE", pZone.NetEnergy.Q_h_b);
            wParaEmptyLine();


            wLine("; Heizwärmebedarf------------------------------------------------------------------------------------------------");
            wLine("; Iteration------------------------------------------------------------------------------------------------");
            wBlock("Iteration");
            // Iteration count prints through the Int16 overload, e.g. "Anzahl = 7.000".
            wPara_short("Anzahl", pBuilding.ResultsParameterBuilding.StatusOfCalculation.sNumberOfIterations);
            // Reports the last entry of the stepwise deviation array, so that array must hold at
            // least one element when the report is written.
            wPara("Abweichung", pBuilding.ResultsParameterBuilding.StatusOfCalculation.fDeltaQ_h_b_stepwise[pBuilding.ResultsParameterBuilding.StatusOfCalculation.fDeltaQ_h_b_stepwise.Length - 1]);
            wParaEmptyLine();

            // Early exit ends the section after the iteration block. E.g. an annual cooling need
            // of 0.4 writes no cooling series, while 1.0 writes them all.
            if (pZone.NetEnergy.Q_c_b.fValue < 1)
            {
                return;
            }

            wLine("; Bilanzinnentemperatur für den Heizwärmebedarf------------------------------------------------------------------");
            wBlock("Bilanzinnentemperatur_Kuehlen_RE_°C");
            WriteMonthlyValue("Ti,c,RE", GetMonthlyValue_Q_b_nutz(pZone, "ftheta_i", false));
            wParaEmptyLine();

            wBlock("Kuehlzeit_RE_h");
            WriteMonthlyValue("tc,RE", pZone.P2Results.Q_c_b_a.t_x);
            wParaEmptyLine();

            wLine("; Transmissionswärmesenken (Gesamtwerte) - Teil 2 / Gl. (12)-----------------------------------------------------");
            wBlock("Transmissionswaermesenken_Gesamtwerte_Kuehlbilanz_RE_kWhproMonat");
            // Cooling variants pass the multiplier first and false last, which selects the scaled
            // overload that reads Q_c_b_a.
            WriteMonthlyValue("QT,sink,c,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_T", "fValue", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Transmissionswärmequellen (Gesamtwerte) - Teil 2 / Gl. (18)----------------------------------------------------");
            wBlock("Transmissionswaermequellen_Gesamtwerte_Kuehlbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QT,source,c,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_T", "fValue", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Lüftungswärmesenken (Gesamtwerte) - Teil 2 / Gl. (13)----------------------------------------------------------");
            wBlock("Lüftungswaermesenken_Gesamtwerte_Kuehlbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QV,sink,c,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Lüftungswärmequellen (Gesamtwerte) - Teil 2 / Gl. (19)---------------------------------------------------------");
            wBlock("Lüftungswaermequellen_Gesamtwerte_Kuehlbilanz_RE_kWhproMonat");
            WriteMonthlyValue("QV,source,c,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_V", "fValue", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Strahlungswärmesenken durch Abstrahlung über opake Bauteile - Teil 2 / Gl. (111)-------------------------------");
            wBlock("Wärmesenken_solare Abstrahlung_opake Bauteile_RE_kWhproMonat");
            WriteMonthlyValue("QS,op,sink,RE", GetMonthlyValue_Q(pZone, "Q_sink", "Q_S", "fQ_s_op", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Strahlungswärmequellen durch solare Einstrahlung durch transparente Flächen - Teil 2 / Gl. (105)---------------");
            wBlock("Wärmequellen_solare_Einstrahlung_RE_kWhproMonat");
            WriteMonthlyValue("QS,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_S", "fQ_s_tr", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();

            wLine("; Strahlungswärmequellen durch solare Wärmeeinträge über opake Bauteile - Teil 2 / Gl. (110)---------------------");
            wBlock("Wärmequellen_solare Wärmeeinträge_opake Bauteile_RE_kWhproMonat");
            WriteMonthlyValue("QS,op,source,RE", GetMonthlyValue_Q(pZone, "Q_source", "Q_S", "fQ_s_op", pZone.ResultsParameterZone.d_nutz, false));
            wParaEmptyLine();


            wLine("; Ausnutzungsgrad für Wärmequellen-------------------------------------------------------------------------------");
            wBlock("");
            // Same headerless block layout as the heating utilisation factors, now reading the
            // cooling results.
            WriteMonthlyValue("eta,c,RE", GetMonthlyValue_Q_b_nutz2(pZone, "eta", "fValue", false));
            wParaEmptyLine();

            wLine("; Kühlbedarf------------------------------------------------------------------------------------------------");
            wBlock("Kuehlbedarf_RE_kWhproMonat");
            // Monthly cooling need is taken directly from the zone's NetEnergy series.
            WriteMonthlyValue("Qc,b,RE", pZone.NetEnergy.Q_c_b);
            wParaEmptyLine();
        }

        /// <summary>
        /// PV-Ertrag und PV-Anlagen
        /// </summary>
        private static void WriteSystemsPV(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, SystemsStore systemsStore)
        {
            // Writes the building's monthly PV yield plus one unsuffixed line with its annual
            // value, then one "[pv_anlage]" block per PV generator.
            wLine("; PV-------------------------------------------------------------------------------------------------");
            wBlock("PV_Ertrag_kWhproMonat");
            WriteMonthlyValue("Q_f,prod,PV", pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV);
            wPara("Q_f,prod,PV", pBuilding.UnitRenewable.ResultsEnergy.Q_f_prod_PV.fValue);
            wParaEmptyLine();
            foreach (DIN18599DataModel.P9Renewable.P9RenewableGeneratorPV pv in pBuilding.UnitRenewable.GetPVGenerators())
            {
                wBlock("pv_anlage");
                wPara("A_PV", pv.fA_design);
                // P_peak_m is the mean of PPk and PPk scaled by the degradation factor, e.g. PPk
                // 10 with 0.8 gives 10 × 1.8 / 2 = "9.000".
                wPara("P_peak_m", pv.PPk * (1 + pv.fDegradationAfter25Years) / 2);
                wPara("P_peak", pv.PPk);
                // The GEG values are building-level, so with several generators each block repeats
                // the same figures; when ResultsGEG20 is null a block holds only the three area
                // and power keys.
                if (pBuilding.ResultsGEG20 != null)
                {
                    wPara("Q_e_AT", pBuilding.ResultsGEG20.Residential.PVResults.fQ_e_AT);
                    wPara("Q_p_ref", pBuilding.ResultsGEG20.fQ_p_max);
                    if (pBuilding.UnitRenewable.bHasBattery)
                    {
                        wPara("C_nenn", pBuilding.UnitRenewable.Battery.fC_eff);
                    }
                    else
                    {
                        // Without a battery, the zero goes through the Int16 overload and prints
                        // as "C_nenn = 0.000".
                        wPara_short("C_nenn", 0);
                    }
                    wPara("deltaQ_P,PV", pBuilding.ResultsGEG20.Residential.Q_p_exist.fDeductionPVFromAdditionalCalculationOfGEG);
                }
            }
        }

        private static void WriteSystemsCooling(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, SystemsStore systemsStore)
        {
            // Writes the peak cooling load and the monthly cooling subsystem series summed in
            // ComputeSummaryValues; unlike the heating section, no blank lines separate these
            // blocks.
            wLine("; Klimaanlage-------------------------------------------------------------------------------------------------");
            wBlock("Gebaeudekuehlleistung_kW");
            // Null-conditional access falls back to 0 when the zone has no peak cooling result, so
            // the key is always present.
            wPara("Qc,max", pZone.P2Results.Qdot_c_max?.fQdot_c_max ?? 0f);

            wBlock("Verluste_Uebergabe_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,ce", systemsStore.Qc_ce);

            wBlock("Hilfsenergie_Uebergabe_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,ce,aux", systemsStore.Qc_ce_aux);

            wBlock("Verluste_Verteilung_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,d", systemsStore.Qc_d);

            wBlock("Hilfsenergie_Verteilung_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,d,aux", systemsStore.Qc_d_aux);

            wBlock("Verluste_Speicherung_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,s", systemsStore.Qc_s);

            wBlock("Hilfsenergie_Speicherung_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,s,aux", systemsStore.Qc_s_aux);

            wBlock("Erzeugernutzkaelteabgabe_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,outg", systemsStore.Qc_outg);

            wBlock("Verluste_Erzeuger_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,g", systemsStore.Qc_g);

            wBlock("Hilfsenergie_Erzeuger_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,g,aux", systemsStore.Qc_g_aux);

            wBlock("Endenergie_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,f", systemsStore.Qc_f);

            wBlock("Endenergie_zugefuehrt_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,f,in", systemsStore.Qc_f);

            wBlock("Umweltenergie_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,f,prod", systemsStore.Qc_f_prod);

            wBlock("Endenergie_Hilfsenergie_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Wc,f", systemsStore.Qc_f_aux);

            wBlock("Primaerenergie_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Qc,p", systemsStore.Qc_p);

            wBlock("Primaerenergie_Hilfsenergie_Kuehlung_kWhproMonat");
            WriteMonthlyValue("Wc,p", systemsStore.Wc_p);
        }


        /// <summary>
        /// Anlagendesign Endenergie Verluste usw. für Heizung und Warmwasser
        /// </summary>
        private static void WriteSystemsHeatingDHW(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, DIN18599DataModel.P0GeneralModel.P0Zone pZone, SystemsStore systemsStore)
        {
            // Writes heating-system sections followed by hot water, then primary energy and
            // ventilation auxiliary series; dummy is a freshly constructed series used as
            // placeholder when no heating generation unit is available.
            P0MonthlyValue dummy = new P0MonthlyValue();
            wLine("; Heizungsanlage-------------------------------------------------------------------------------------------------");
            wBlock("Gebaeudeheizleistung_kW");
            // Unlike the cooling peak, Qdot_h_max is read without a null check, so it must exist
            // for the zone.
            wPara("Qh,max", pZone.P2Results.Qdot_h_max.fQdot_h_max);
            wParaEmptyLine();

            wBlock("Nennleistung_Heizung_kW");
            wPara("P,n", systemsStore.P_h_n);

            // Run times and operating days come only from the unit returned by UnitHeating[0]; an
            // exception from that lookup, or a unit of another type, leaves g0 null.
            P5HeatGenerationUnit g0 = null;
            try
            {
                g0 = pBuilding.UnitHeating[0] as P5HeatGenerationUnit;
            }
            catch
            {
            }
            // Without that unit the three blocks are still written, with empty keys and the
            // placeholder series, so the section layout stays the same.
            if (g0 == null)
            {
                wBlock("Laufzeit_d_RE_h");
                WriteMonthlyValue("", dummy);
                wParaEmptyLine();

                wBlock("Laufzeit_RE_h");
                WriteMonthlyValue("", dummy);
                wParaEmptyLine();

                wBlock("Betriebstage_RE_d");
                WriteMonthlyValue("", dummy);
                wParaEmptyLine();
            }
            else
            {
                P0MonthlyValue mt_h_rL_d = new P0MonthlyValue();
                P0MonthlyValue mt_h_rL = new P0MonthlyValue();
                P0MonthlyValue md_h_rB = new P0MonthlyValue();
                // Copies three operating-data fields month by month into separate series so they
                // can go through WriteMonthlyValue.
                for (int i = 0; i < 12; i++)
                {
                    mt_h_rL_d.fValues[i] = g0.OperatingData.Monthly[i].ft_h_rL_d;
                    mt_h_rL.fValues[i] = g0.OperatingData.Monthly[i].ft_h_rL;
                    md_h_rB.fValues[i] = g0.OperatingData.Monthly[i].fd_h_rB;
                }

                wBlock("Laufzeit_d_RE_h");
                // Empty key again: lines read ",Jan = …" through ",Dez = …" under each header.
                WriteMonthlyValue("", mt_h_rL_d);
                wParaEmptyLine();

                wBlock("Laufzeit_RE_h");
                WriteMonthlyValue("", mt_h_rL);
                wParaEmptyLine();

                wBlock("Betriebstage_RE_d");
                WriteMonthlyValue("", md_h_rB);
                wParaEmptyLine();
            }


            wBlock("Verluste_Uebergabe_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,ce", systemsStore.Qh_ce);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Uebergabe_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,ce,aux", systemsStore.Qh_ce_aux);
            wParaEmptyLine();

            wBlock("Leitungslaengen_Verteilung_Heizung_m");
            // Pipe lengths are the building-wide sums per pipe type collected from the first
            // distribution of every heating circuit.
            wPara("L,V", systemsStore.fLh_V);
            wPara("L,S", systemsStore.fLh_S);
            wPara("L,A", systemsStore.fLh_A);

            wBlock("Verluste_Verteilung_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,d", systemsStore.Qh_d);
            wParaEmptyLine();

            wBlock("Ungeregelte_Verluste_Verteilung_Heizung_kWhproMonat");
            WriteMonthlyValue("Ql,h,d", systemsStore.Qh_I_d);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Verteilung_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,d,aux", systemsStore.Qh_d_aux);
            wParaEmptyLine();

            wBlock("Verluste_Speicherung_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,s", systemsStore.Qh_s);
            wParaEmptyLine();

            wBlock("Ungeregelte_Verluste_Speicherung_Heizung_kWhproMonat");
            WriteMonthlyValue("Ql,h,s", systemsStore.Qh_I_s);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Speicherung_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,s,aux", systemsStore.Qh_s_aux);
            wParaEmptyLine();

            wBlock("Erzeugernutzwaermeabgabe_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,outg", systemsStore.Qh_outg);
            wParaEmptyLine();

            wBlock("Energieertrag_Solar_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,sol", systemsStore.Qh_sol);
            wParaEmptyLine();

            wBlock("Waermeverlust_Erzeuger_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,g", systemsStore.Qh_g);
            wParaEmptyLine();

            wBlock("Ungeregelte_Waermeverluste_Erzeuger_Heizung_kWhproMonat");
            WriteMonthlyValue("Ql,h,g", systemsStore.Qh_I_g);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Erzeuger_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,g,aux", systemsStore.Qh_g_aux);
            wParaEmptyLine();

            wBlock("Endenergie_Heizung_kWhproMonat");
            WriteMonthlyValue("Qh,f", systemsStore.Qh_f);
            wParaEmptyLine();

            wBlock("Endenergie_Hilfsenergie_Heizung_kWhproMonat");
            WriteMonthlyValue("Wh,f", systemsStore.Wh_f);
            wParaEmptyLine();

            wLine("; Warmwassererbereitung----------------------------------------------------------------------------------------");
            wParaEmptyLine();

            wBlock("Nennleistung_Warmwasser_kW");
            wPara("P,n", systemsStore.P_w_n);
            wParaEmptyLine();

            wBlock("Nutzenergie_Warmwasser_kWhproMonat");
            // Hot water net energy is the building total, the same source as Qw in the overview.
            WriteMonthlyValue("Qw,b", pBuilding.NetEnergy.DHW);
            wParaEmptyLine();

            wBlock("Leitungslaengen_Verteilung_Warmwasser_m");
            wPara("L,V", systemsStore.fLw_V);
            wPara("L,S", systemsStore.fLw_S);
            // The third DHW length, fLw_A, is written under the key "L,SL".
            wPara("L,SL", systemsStore.fLw_A);

            wBlock("Verluste_Verteilung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,d", systemsStore.Qw_d);
            wParaEmptyLine();

            wBlock("Ungeregelte_Verluste_Verteilung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Ql,w,d", systemsStore.Qw_I_d);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Verteilung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,d,aux", systemsStore.Qw_d_aux);
            wParaEmptyLine();

            wBlock("Verluste_Speicherung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,s", systemsStore.Qw_s);
            wParaEmptyLine();

            wBlock("Ungeregelte_Verluste_Speicherung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Ql,w,s", systemsStore.Qw_I_s);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Speicherung_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,s,aux", systemsStore.Qw_s_aux);
            wParaEmptyLine();

            wBlock("Erzeugernutzwaermeabgabe_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,outg", systemsStore.Qw_outg);
            wParaEmptyLine();

            wBlock("Energieertrag_Solar_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,sol", systemsStore.Qw_sol);
            wParaEmptyLine();

            wBlock("Verlust_Erzeuger_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,g", systemsStore.Qw_g);
            wParaEmptyLine();

            wBlock("Ungeregelte_Verluste_Erzeuger_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Ql,w,g", systemsStore.Qw_I_g);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Erzeuger_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,g,aux", systemsStore.Qw_g_aux);
            wParaEmptyLine();

            wBlock("Endenergie_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,f", systemsStore.Qw_f);
            wParaEmptyLine();

            wBlock("Endenergie_Hilfsenergie_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Ww,f", systemsStore.Ww_f);
            wParaEmptyLine();

            wBlock("Primaerenergie_Heizung_kWhproMonat");
            // Primary-energy series come directly from the building's non-renewable primary energy
            // totals, not from systemsStore.
            WriteMonthlyValue("Qh,p", pBuilding.PrimaryEnergyNonRenewable.Q_p_in.HeatingWithoutAux);
            wParaEmptyLine();

            wBlock("Primaerenergie_Hilfsenergie_Heizung_kWhproMonat");
            WriteMonthlyValue("Wh,p", pBuilding.PrimaryEnergyNonRenewable.Q_p.W.Heating.h);
            wParaEmptyLine();

            wBlock("Primaerenergie_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Qw,p", pBuilding.PrimaryEnergyNonRenewable.Q_p_in.DHWWithoutAux);
            wParaEmptyLine();

            wBlock("Primaerenergie_Hilfsenergie_Warmwasser_kWhproMonat");
            WriteMonthlyValue("Ww,p", pBuilding.PrimaryEnergyNonRenewable.Q_p.W.DHW);
            wParaEmptyLine();

            wBlock("Hilfsenergie_Erzeuger_Lueftung_kWhproMonat");
            // Ventilation auxiliary energy is taken from the heating branch of the building's
            // delivered auxiliary energy.
            WriteMonthlyValue("Qrv,g,aux", pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.W_f_in.Heating.rv);
            wParaEmptyLine();

        }


        /// <summary>
        /// Walks the building's heating circuits, hot water circuits, heating and hot water
        /// generation units and cooling units, summing into a new SystemsStore. Monthly
        /// uncontrolled losses pass through the ambient-type filters below, and the final and
        /// primary energy series are assigned from building totals before AddUp.
        /// </summary>
        private static SystemsStore ComputeSummaryValues(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            SystemsStore systemsStore = new SystemsStore();
            foreach (P5HeatWaterCircuit hc in pBuilding.CircuitHeatWater.Values)
            {
                // Only the first distribution of each circuit contributes; the hard cast throws if
                // that entry is not a P5HeatDistribution.
                if (hc.Distributions.Count > 0)
                {
                    P5HeatDistribution hd = (P5HeatDistribution)hc.Distributions[0];
                    systemsStore.QI_h_d += hd.ResultsEnergy.fQ_I_x.fValue;
                    systemsStore.Qh_d += hd.ResultsEnergy.fQ_x;
                    systemsStore.Qh_d_aux += hd.ResultsEnergy.fQ_x_aux;


                    // Every pipe adds its length to one of three totals chosen by enumPipeType 0,
                    // 1 or 2; other types add no length but still add their filtered uncontrolled
                    // loss below.
                    foreach (P58CircuitPipeComponent p58CircuitPipeComponent in hd.Pipes)
                    {
                        switch (p58CircuitPipeComponent.enumPipeType)
                        {
                            case 0:
                                systemsStore.fLh_V += p58CircuitPipeComponent.fL;
                                break;
                            case 1:
                                systemsStore.fLh_S += p58CircuitPipeComponent.fL;
                                break;
                            case 2:
                                systemsStore.fLh_A += p58CircuitPipeComponent.fL;
                                break;
                        }


                        systemsStore.Qh_I_d += WriteThermEnergyLoss(p58CircuitPipeComponent.AmbientTemperature, p58CircuitPipeComponent.ResultsEnergy.fQ_I_x);
                    }
                }

                // Every emission component counts, adding both its annual uncontrolled loss and
                // its monthly series, so QI_h_ce and Qh_I_ce reflect the same components.
                foreach (P5HeatEmissionComponent headEmissionComponent in hc.Emissions)
                {
                    systemsStore.QI_h_ce += headEmissionComponent.ResultsEnergy.fQ_I_x.fValue;
                    systemsStore.Qh_ce += headEmissionComponent.ResultsEnergy.fQ_x;
                    systemsStore.Qh_I_ce += headEmissionComponent.ResultsEnergy.fQ_I_x;
                    systemsStore.Qh_ce_aux += headEmissionComponent.ResultsEnergy.fQ_x_aux;
                }
            }

            foreach (P8DHWCircuit hc in pBuilding.CircuitDHW.Values)
            {
                // Hot water circuits mirror the heating pass: first distribution only, with pipe
                // lengths going to the fLw totals.
                if (hc.Distributions.Count > 0)
                {
                    P8DHWDistribution hd = (P8DHWDistribution)hc.Distributions[0];
                    systemsStore.QI_w_d += hd.ResultsEnergy.fQ_I_x.fValue;
                    systemsStore.Qw_d += hd.ResultsEnergy.fQ_x;
                    systemsStore.Qw_d_aux += hd.ResultsEnergy.fQ_x_aux;

                    foreach (P58CircuitPipeComponent p58CircuitPipeComponent in hd.Pipes)
                    {
                        switch (p58CircuitPipeComponent.enumPipeType)
                        {
                            case 0:
                                systemsStore.fLw_V += p58CircuitPipeComponent.fL;
                                break;
                            case 1:
                                systemsStore.fLw_S += p58CircuitPipeComponent.fL;
                                break;
                            case 2:
                                systemsStore.fLw_A += p58CircuitPipeComponent.fL;
                                break;
                        }

                        systemsStore.Qw_I_d += WriteThermEnergyLoss(p58CircuitPipeComponent.AmbientTemperature, p58CircuitPipeComponent.ResultsEnergy.fQ_I_x);
                    }
                }
            }

            // Einzelraum bzw. Gebäude

            foreach (P5HeatGenerationUnit hgu in pBuilding.UnitHeating.Values)
            {
                // Storage of every heating generation unit adds losses and auxiliary energy; the
                // monthly uncontrolled part counts only when the storage ambient type passes the
                // filter.
                foreach (P58StorageComponent hysc in hgu.Storage)
                {
                    systemsStore.QI_s_d += hysc.ResultsEnergy.fQ_I_x.fValue;
                    systemsStore.Qh_s += hysc.ResultsEnergy.fQ_x;
                    systemsStore.Qh_I_s += WriteThermEnergyLoss(hysc.AmbientTemperature, hysc.ResultsEnergy.fQ_I_x);
                    systemsStore.Qh_s_aux += hysc.ResultsEnergy.fQ_x_aux;
                }

                foreach (P58HeatGeneratorComponent hgc in hgu.Generators)
                {
                    // The annual uncontrolled loss of a generator counts only for the ambient
                    // types accepted by WriteFreeUnitEnergyLoss.
                    systemsStore.QI_h_g += WriteFreeUnitEnergyLoss(hgc.AmbientTemperature, hgc.ResultsEnergy.fQ_I_x.fValue);

                    // The else-if chain takes the first matching type only, so a class satisfying
                    // two checks is handled by the earlier branch. Solar adds to the solar yields
                    // only, sorption heat pumps add no Qh_g, district heating adds fphi_DS as
                    // rated power, and unlisted types add output and loss but no power.
                    if (hgc is P58HeatGeneratorBoilerComponent)
                    {
                        systemsStore.P_h_n += (hgc as P58HeatGeneratorBoilerComponent).fQdot_N;
                        systemsStore.Qh_outg += hgc.fQ_outg_h_g;
                        systemsStore.Qh_g += hgc.ResultsEnergy.fQ_x;
                    }
                    else if (hgc is P58HeatGeneratorSolarComponent)
                    {
                        systemsStore.Qh_sol += (hgc as P58HeatGeneratorSolarComponent).fQ_h_sol;
                        systemsStore.Qw_sol += (hgc as P58HeatGeneratorSolarComponent).fQ_w_sol;
                    }
                    else if (hgc is P9CombinedHeatPowerGeneration)
                    {
                        systemsStore.Qh_outg += (hgc as P9CombinedHeatPowerGeneration).fQ_h_outg_CHP;
                        systemsStore.Qh_g += hgc.ResultsEnergy.fQ_x;
                        // Assignment, not addition: with several CHP generators the last one
                        // visited sets fP_1.
                        systemsStore.fP_1 = (hgc as P9CombinedHeatPowerGeneration).ff_p;
                    }

                    else if (hgc is P58HeatGeneratorSorptionHeatPumpComponent)
                    {
                        systemsStore.Qh_outg += hgc.fQ_outg_h_g;
                        systemsStore.P_h_n += hgc.fQdot_N;
                    }

                    else if (hgc is P58HeatGeneratorDistrictComponent)
                    {
                        systemsStore.Qh_outg += hgc.fQ_outg_h_g;
                        systemsStore.P_h_n += (hgc as P58HeatGeneratorDistrictComponent).fphi_DS;
                        systemsStore.Qh_g += hgc.ResultsEnergy.fQ_x;
                    }
                    else
                    {
                        systemsStore.Qh_outg += hgc.fQ_outg_h_g;
                        systemsStore.Qh_g += hgc.ResultsEnergy.fQ_x;
                    }
                    // After the type branch, every generator adds its filtered monthly
                    // uncontrolled loss and its auxiliary energy, whatever its type.
                    systemsStore.Qh_I_g += WriteThermEnergyLoss(hgc.AmbientTemperature, hgc.ResultsEnergy.fQ_I_x);
                    systemsStore.Qh_g_aux += hgc.ResultsEnergy.fQ_x_aux;
                }
            }


            foreach (P8DHWGenerationUnit hgu in pBuilding.UnitDHW.Values)
            {
                #region	storage
                foreach (P58StorageComponent hysc in hgu.Storage)
                {
                    systemsStore.QI_w_s += hysc.ResultsEnergy.fQ_I_x.fValue;
                    systemsStore.Qw_s += hysc.ResultsEnergy.fQ_x;
                    systemsStore.Qw_I_s += WriteThermEnergyLoss(hysc.AmbientTemperature, hysc.ResultsEnergy.fQ_I_x);
                    systemsStore.Qw_s_aux += hysc.ResultsEnergy.fQ_x_aux;
                }
                #endregion
                #region generators
                foreach (P58HeatGeneratorComponent hgc in hgu.Generators)
                {
                    systemsStore.QI_w_g += WriteFreeUnitEnergyLoss(hgc.AmbientTemperature, hgc.ResultsEnergy.fQ_I_x.fValue);
                    systemsStore.Qw_I_g += WriteThermEnergyLoss(hgc.AmbientTemperature, hgc.ResultsEnergy.fQ_I_x);
                    systemsStore.Qw_g_aux += hgc.ResultsEnergy.fQ_x_aux;

                    // Unlike the heating pass these are separate if statements, so a generator
                    // matching more than one type contributes once per match; heat pumps add power
                    // and output but no Qw_g.
                    if (hgc is P58HeatGeneratorBoilerComponent)
                    {
                        systemsStore.P_w_n += (hgc as P58HeatGeneratorBoilerComponent).fQdot_N;
                        systemsStore.Qw_outg += hgc.fQ_outg_w_g;
                        systemsStore.Qw_g += hgc.ResultsEnergy.fQ_x;
                    }
                    if (hgc is P8DHWGeneratorLinkedToHeating)
                    {
                        systemsStore.P_w_n += (hgc as P8DHWGeneratorLinkedToHeating).fQdot_N;
                        systemsStore.Qw_outg += hgc.fQ_outg_w_g;
                        systemsStore.Qw_g += hgc.ResultsEnergy.fQ_x;
                    }
                    if (hgc is P58HeatGeneratorHeatPumpComponent)
                    {
                        systemsStore.P_w_n += (hgc as P58HeatGeneratorHeatPumpComponent).fQdot_N;
                        systemsStore.Qw_outg += hgc.fQ_outg_w_g;
                    }

                    if (hgc is P58HeatGeneratorSolarComponent)
                    {
                        systemsStore.Qw_sol += (hgc as P58HeatGeneratorSolarComponent).fQ_w_sol;
                    }
                }
                #endregion
            }

            foreach (P7ColdGenerationUnit cgu in pBuilding.UnitCooling.Values)
            {
                // For each month j, three subsystem result groups (fQ_c, fQ_c_ac, fQ_c_rc) are
                // summed into the same totals, with the reg value feeding Qc_f_prod and each aux
                // fValue feeding Qc_f_aux.
                for (int j = 0; j < 12; j++)
                {
                    systemsStore.Qc_ce[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.ce;
                    systemsStore.Qc_d[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.d;
                    systemsStore.Qc_s[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.s;
                    systemsStore.Qc_outg[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.outg;
                    systemsStore.Qc_f[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.f;
                    systemsStore.Qc_f_prod[j] += cgu.ResultsEnergy.Monthly[j].fQ_c.reg;
                    systemsStore.Qc_ce_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_aux.ce_aux;
                    systemsStore.Qc_d_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_aux.d_aux;
                    systemsStore.Qc_s_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_aux.s_aux;
                    systemsStore.Qc_g_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_aux.g_aux;
                    systemsStore.Qc_f_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_aux.fValue;

                    systemsStore.Qc_ce[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.ce;
                    systemsStore.Qc_d[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.d;
                    systemsStore.Qc_s[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.s;
                    systemsStore.Qc_outg[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.outg;
                    systemsStore.Qc_f[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.f;
                    systemsStore.Qc_f_prod[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac.reg;
                    systemsStore.Qc_ce_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac_aux.ce_aux;
                    systemsStore.Qc_d_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac_aux.d_aux;
                    systemsStore.Qc_s_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac_aux.s_aux;
                    systemsStore.Qc_g_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac_aux.g_aux;
                    systemsStore.Qc_f_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_ac_aux.fValue;

                    systemsStore.Qc_ce[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.ce;
                    systemsStore.Qc_d[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.d;
                    systemsStore.Qc_s[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.s;
                    systemsStore.Qc_outg[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.outg;
                    systemsStore.Qc_f[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.f;
                    systemsStore.Qc_f_prod[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc.reg;
                    systemsStore.Qc_ce_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc_aux.ce_aux;
                    systemsStore.Qc_d_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc_aux.d_aux;
                    systemsStore.Qc_s_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc_aux.s_aux;
                    systemsStore.Qc_g_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc_aux.g_aux;
                    systemsStore.Qc_f_aux[j] += cgu.ResultsEnergy.Monthly[j].fQ_c_rc_aux.fValue;
                }
            }



            // The assignments that follow replace these four fields entirely, so their content
            // afterwards is the building totals chosen by the PV check.
            systemsStore.Qh_f.Reset();
            systemsStore.Qw_f.Reset();
            systemsStore.Wh_f.Reset();
            systemsStore.Ww_f.Reset();
            // With at least one PV generator the Q_f totals are used, hot water final energy being
            // Q_f.DHW minus its auxiliary part; otherwise the Q_f_in totals without auxiliary
            // energy are taken.
            if (pBuilding.UnitRenewable.GetPVGenerators().Count > 0)
            {
                systemsStore.Qh_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.HeatingWithoutAux;
                systemsStore.Qw_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.DHW - pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.W.DHW;
                systemsStore.Wh_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.W.Heating.h;
                systemsStore.Ww_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.W.DHW;
            }
            else
            {
                systemsStore.Qh_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.HeatingWithoutAux;
                systemsStore.Qw_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.DHWWithoutAux;
                systemsStore.Wh_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.W_f_in.Heating.h;
                systemsStore.Ww_f = pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f_in.W_f_in.DHW;
            }

            systemsStore.Qc_p.Reset();
            systemsStore.Wc_p.Reset();
            // Cooling primary energy and its auxiliary counterpart come straight from the
            // building's primary energy totals.
            systemsStore.Qc_p = pBuilding.PrimaryEnergyNonRenewable.Q_p_in.CoolingWithoutAux;
            systemsStore.Wc_p = pBuilding.PrimaryEnergyNonRenewable.Q_p_in.W_f_in.Cooling;

            // AddUp is applied to the whole store after all fields are set, just before it is
            // returned to FormatOutput.
            systemsStore.AddUp();
            return systemsStore;
        }
        /// <summary>
        /// Passes the monthly series through unchanged, returning the same instance, when the
        /// ambient type is 2 or 5; for any other type a new empty series is returned, so the
        /// caller's += adds that instead. objAmbient must not be null.
        /// </summary>
        private static P0MonthlyValue WriteThermEnergyLoss(P0AmbientTemperature objAmbient, P0MonthlyValue mv)
        {
            P0MonthlyValue value2;
            if (objAmbient.enumAmbientType == 5 || objAmbient.enumAmbientType == 2)
            {
                value2 = mv;
            }
            else
            {
                value2 = new P0MonthlyValue();
            }

            return value2;
        }

        /// <summary>
        /// Annual counterpart of the filter above: e.g. type 2 with 150 returns 150, while type 3
        /// with 150 returns 0.
        /// </summary>
        private static float WriteFreeUnitEnergyLoss(P0AmbientTemperature objAmbient, float fValue)
        {
            if (objAmbient.enumAmbientType == 5 || objAmbient.enumAmbientType == 2)
            {
                return fValue;
            }
            return 0;
        }
    }
}
