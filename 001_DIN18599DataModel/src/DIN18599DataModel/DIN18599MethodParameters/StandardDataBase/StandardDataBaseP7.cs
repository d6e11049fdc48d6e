using DIN18599DataModel.DIN18599Utilities;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 7 (cooling): emission and distribution of cold water, pumps, compression chillers
        /// with their recooling, cold storage, free cooling and the humidifiers of air handling units.
        /// The tables are the same for every edition; only the 2007 edition has the joined part-load table.
        /// </summary>
        private static void FillP7(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-7 Table 14, partial efficiencies of the cold water emission over the
            // supply temperature of the circuit [°C], row 0 cold water, row 1 direct evaporation
            // (P7MethodParameters.Get_eta_c_ce_sens, _ce, _d): sensible share (dehumidification
            // at low supply temperatures), total emission and distribution. The table's values
            // are not at hand: the orders of magnitude below, written from memory, stand in until
            // they are checked against the standard.
            db.m_Part7_eta_c_ce_sens = new s20DPoint[][]
            {
                P7Curve(6f, 0.85f, 8f, 0.90f, 14f, 1f, 16f, 1f, 18f, 1f),
                P7Curve(6f, 0.85f, 8f, 0.90f, 14f, 1f, 16f, 1f, 18f, 1f),
            };
            db.m_Part7_eta_c_ce = new s20DPoint[][]
            {
                P7Curve(6f, 0.93f, 8f, 0.94f, 14f, 0.96f, 16f, 0.97f, 18f, 0.97f),
                P7Curve(6f, 0.93f, 8f, 0.94f, 14f, 0.96f, 16f, 0.97f, 18f, 0.97f),
            };
            db.m_Part7_eta_c_d = new s20DPoint[][]
            {
                P7Curve(6f, 0.90f, 8f, 0.92f, 14f, 0.95f, 16f, 0.96f, 18f, 0.97f),
                P7Curve(6f, 0.90f, 8f, 0.92f, 14f, 0.95f, 16f, 0.96f, 18f, 0.97f),
            };

            // DIN V 18599-7 Table 15, fan factor of the cold water emission f_c,ce,aux per
            // P7Enums.EmissionType over the supply temperature (Get_f_c_ce_aux): the emissions with
            // fans (_Vent) take 0.04, the factor the 2018 method fixes (Get_f_c_ce_aux_2018); the
            // others have no fan (0). Direct evaporation per emission type: 0.04 for each. The
            // table's values are not at hand: these stand in until they are checked.
            s20DPoint[] noFan = P7Curve(6f, 0f, 20f, 0f);
            s20DPoint[] fan = P7Curve(6f, 0.04f, 20f, 0.04f);
            db.m_Part7_f_c_ce_aux_ColdWater = new s20DPoint[][] { noFan, fan, noFan, fan, noFan, fan, noFan, noFan, noFan, noFan };
            db.m_Part7_f_c_ce_aux_DirectEvaporation = new float[] { 0.04f, 0.04f, 0.04f, 0.04f, 0.04f, 0.04f, 0.04f, 0.04f, 0.04f, 0.04f };

            // DIN V 18599-7, standard values of the pump head [kPa, kPa/m] (Get_Standard_R ...
            // _deltap_RV): [0] pipe friction R, [1] share z of the fittings, [2..4] heat exchangers
            // of the generator (WUeE 1..3), [5..6] consumers (KT 1..2), [7] free cooling heat
            // exchanger, [8] dry cooler, [9] adiabatic cooler, [10..13] cooling towers (WUeV 1..4),
            // [14..16] control valves (RV 1..3). The table's values are not at hand: the orders of
            // magnitude below stand in until they are checked against the standard.
            db.m_Part7_StandardBoundary = new float[]
            {
                0.25f, 0.3f, 30f, 30f, 40f, 20f, 30f, 20f, 30f, 20f, 20f, 30f, 20f, 30f, 10f, 20f, 10f,
            };
            // Constants C_P1 and C_P2 of the pump expenditure, [0] uncontrolled, [1] controlled,
            // as DIN V 18599-5 gives them (uncontrolled, constant pressure difference).
            db.m_Part7_C_P1 = new float[] { 0.25f, 0.75f };
            db.m_Part7_C_P2 = new float[] { 0.75f, 0.25f };
            // Share f_z of the pump power in the cooling power for the simplified pump calculation
            // (Get_fZ_SimplifiedCalculationDistribution), per circuit relation and case 1..3. Not at
            // hand: 0.02 stands for each until it is checked against the standard.
            db.m_Part7_fZ_SimplDist = P7Table(5, 3, 0.02f);

            // DIN V 18599-10 Table D.5 / 16, full-load hours of cooling t_j [h/a] per usage profile
            // row (u01 ... u41) and humidification requirement (Get_t_j_D5). Not at hand: 500 h/a
            // stands for each until they are checked against the standard.
            db.m_Part7_t_j = P7Table(37, 3, 500f);

            // DIN V 18599-7, efficiency of the cold storage eta_C,s per ColdStorageType; no storage
            // 1.0. Storage and its factor f_SP (per storage type and control class) are not at hand:
            // 0.95 (water) / 0.90 (ice) and f_SP 1.0 stand in until they are checked.
            db.m_Part7_eta_C_s = new float[] { 1f, 0.95f, 0.90f, 0.95f, 0.90f, 0.95f, 0.90f, 0.95f, 0.90f };
            db.m_Part7_f_SP = P7Table(9, 3, 1f);
            // Factors f_Seq / f_Par of several generators per MultiProcessingSystemTypes and group.
            // Not at hand: 1.0 (no change of the SEER) stands for each.
            db.m_Part7_ff_SeqPar = P7Table(5, 4, 1f);

            // DIN V 18599-7 Tables 21 to 24, EER of compression chillers at full load per
            // ChillerRefrigerantMedium, over the water outlet temperature [°C] (indirect) or the
            // evaporation temperature [°C] (direct), per ChillerCompressor (piston/scroll, screw,
            // turbo); water-cooled ones also per ChillerRecooling (evaporative, dry). The table's
            // values are not at hand: the orders of magnitude below, written from memory, stand for
            // every refrigerant until they are checked against the standard.
            db.m_Part7_EER_air_indirect = new s20DPoint[9][][];
            db.m_Part7_EER_air_direct = new s20DPoint[9][][];
            db.m_Part7_EER_water_indirect = new s20DPoint[9][][][];
            db.m_Part7_EER_water_direct = new s20DPoint[9][][][];
            for (int medium = 0; medium < 9; medium++)
            {
                db.m_Part7_EER_air_indirect[medium] = P7EER(6f, 2.8f, 2.9f, 3.1f);
                db.m_Part7_EER_air_direct[medium] = P7EER(0f, 2.8f, 2.9f, 3.1f);
                db.m_Part7_EER_water_indirect[medium] = new s20DPoint[][][] { P7EER(6f, 4.0f, 4.3f, 4.8f), P7EER(6f, 3.4f, 3.6f, 4.0f) };
                db.m_Part7_EER_water_direct[medium] = new s20DPoint[][][] { P7EER(0f, 4.0f, 4.3f, 4.8f), P7EER(0f, 3.4f, 3.6f, 4.0f) };
            }

            // DIN V 18599-7 Annex A, part-load factors PLV_AV per system type index, circuit index
            // and profile category (from single offices): air-cooled per ChillerRecooling,
            // water-cooled in the columns inlet 0/4 + recooling 0/2 + (0 PLV_AV, 1 f_R_AV, the
            // run-time factor of the recooler). The table's values are not at hand: 1.0 (no
            // part-load gain, recooler at full load while it runs) stands for each until they are
            // checked against the standard.
            db.m_Part7_PLV_AV_Air = P7Table(8, 5, 17, 2, 1f);
            db.m_Part7_PLV_AV_Water = P7Table(8, 5, 17, 8, 1f);
            // DIN V 18599-7:2007 Tables A.2 to A.15, PLV_AV and f_R_AV in one table: row = system
            // group 0..6 * 5 + circuit index, column = characteristic value table 0..13 * 9 +
            // water-cooled inlet 0/4 + recooling 0/2 + (0 PLV_AV, 1 f_R_AV), air-cooled 8
            // (P7MethodParameters.Get_PLV_AV, Get_f_R_AV). Not at hand: 1.0, as in the tables
            // above, stands for each until they are checked against the standard.
            if (pEdition == StandardDataBaseEdition.DIN18599_2007)
                db.m_Part7_PLV_AV_and_f_R_AV = P7Table(35, 126, 1f);

            // DIN V 18599-7 Table 19, specific electric power of the recooler q_R,el [kW/kW] per
            // ChillerRecooling (evaporative, dry), ChillerRecoolingWaterCircuit (closed, open) and
            // without/with additional silencer. The table's values are not at hand: the orders of
            // magnitude below stand in until they are checked against the standard.
            db.m_Part7_q_R_elektr = new float[][][]
            {
                new float[][] { new float[] { 0.035f, 0.045f }, new float[] { 0.025f, 0.033f } },
                new float[][] { new float[] { 0.045f, 0.045f }, new float[] { 0.045f, 0.045f } },
            };

            // DIN V 18599-7, free cooling factors f_FC and f_R_FC over the effective heat capacity
            // (50, 130) and the supply temperatures below, per recooling and profile category. Not
            // at hand: 1.0 (no free cooling gain) stands for each until they are checked.
            db.m_Part7_fTheta_for_f_FC = new float[] { 6f, 14f, 18f };
            db.m_Part7_f_FC_Water = P7Table(2, 2, 9, 3, 1f);
            db.m_Part7_f_R_FC_Water = P7Table(2, 2, 9, 3, 1f);
            db.m_Part7_f_FC_Water_Parallel = P7Table(2, 2, 8, 3, 1f);
            db.m_Part7_f_R_FC_Water_Parallel = P7Table(2, 2, 8, 3, 1f);
            db.m_Part7_f_FC_Air = P7Table(2, 4, 9, 3, 1f);

            // DIN V 18599-2 Tables A.27 and A.28, humidifiers of air handling units per
            // ACWaterMoisturisation and ACWaterMoisturisationControl: auxiliary power [W/(m³/h)]
            // and humidification loss (P_el_mh), factor f_mh per ACSetpointMoisturisation. The
            // table's values are not at hand: the orders of magnitude below (contact, recirculating
            // spray, high pressure, hybrid) and f_mh 1.0 stand in until they are checked.
            float[] auxiliary = { 0.01f, 0.04f, 0.005f, 0.02f };
            db.m_Part7_P_el_mh = new float[4][][];
            for (int type = 0; type < 4; type++)
            {
                db.m_Part7_P_el_mh[type] = new float[4][];
                for (int control = 0; control < 4; control++)
                    db.m_Part7_P_el_mh[type][control] = new float[] { auxiliary[type], 0f };
            }
            db.m_Part7_f_mh = P7Table(4, 4, 2, 1f);
            // DIN V 18599-7, factor f_m,ac,f of the steam humidifier's final energy to its steam
            // heat per ACSteamGeneration: electric, gas-fired, oil-fired, district, district with
            // jacket heating (Get_f_m_ac_f). Not at hand: 1.0 for the electric generator and 1.1
            // for the others stand in until they are checked against the standard.
            db.m_Part7_f_m_ac_f = new float[] { 1f, 1.1f, 1.1f, 1.1f, 1.1f };
        }

        /// <summary>An interpolation table of (x, y) pairs, as part 7 reads them.</summary>
        private static s20DPoint[] P7Curve(params float[] pXY)
        {
            s20DPoint[] points = new s20DPoint[pXY.Length / 2];
            for (int i = 0; i < points.Length; i++)
                points[i] = new s20DPoint(pXY[2 * i], pXY[2 * i + 1]);
            return points;
        }

        /// <summary>
        /// An EER table over four temperatures from pFrom in steps of 4 K, per compressor (piston or
        /// scroll, screw, turbo), rising by 0.3 per step.
        /// </summary>
        private static s20DPoint[][] P7EER(float pFrom, float pScroll, float pScrew, float pTurbo)
        {
            s20DPoint[][] points = new s20DPoint[4][];
            for (int i = 0; i < 4; i++)
            {
                points[i] = new s20DPoint[]
                {
                    new s20DPoint(pFrom + 4 * i, pScroll + 0.3f * i),
                    new s20DPoint(pFrom + 4 * i, pScrew + 0.3f * i),
                    new s20DPoint(pFrom + 4 * i, pTurbo + 0.3f * i),
                };
            }
            return points;
        }

        /// <summary>A table of one value.</summary>
        private static float[][] P7Table(int pRows, int pColumns, float pValue)
        {
            float[][] table = new float[pRows][];
            for (int i = 0; i < pRows; i++)
            {
                table[i] = new float[pColumns];
                for (int j = 0; j < pColumns; j++)
                    table[i][j] = pValue;
            }
            return table;
        }

        /// <summary>A table of one value.</summary>
        private static float[][][] P7Table(int p1, int pRows, int pColumns, float pValue)
        {
            float[][][] table = new float[p1][][];
            for (int i = 0; i < p1; i++)
                table[i] = P7Table(pRows, pColumns, pValue);
            return table;
        }

        /// <summary>A table of one value.</summary>
        private static float[][][][] P7Table(int p1, int p2, int pRows, int pColumns, float pValue)
        {
            float[][][][] table = new float[p1][][][];
            for (int i = 0; i < p1; i++)
                table[i] = P7Table(p2, pRows, pColumns, pValue);
            return table;
        }
    }
}
