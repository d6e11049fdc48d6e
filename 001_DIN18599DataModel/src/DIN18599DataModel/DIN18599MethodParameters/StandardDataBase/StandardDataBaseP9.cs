namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 9 (electricity generation): the peak power coefficients and the performance factors
        /// of PV systems on standard values, and the operating times and battery values of the
        /// self-use method.
        /// </summary>
        private static void FillP9(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-9, peak power coefficient K_pk [kW/m²] per P9Enums.PVType (mono- and
            // polycrystalline silicon, amorphous silicon single and multi junction, CIS/CIGS, CdTe,
            // organic) and age class (P9MethodParameters.GetKpK_2016: 0 before 2017, 1 from 2017;
            // GetKpK_2024: 0 before 2017, 1 2017 to 2021, 2 from 2022); the 2007/2011 getter reads
            // m_Part9_K_pk, the first class. The table's values are not at hand: the module
            // efficiencies usual in those years stand for them (they only turn a given peak power into
            // the module area and back).
            db.m_Part9_K_pk_age = new float[][]
            {
                new float[] { 0.150f, 0.180f, 0.200f },
                new float[] { 0.140f, 0.160f, 0.180f },
                new float[] { 0.060f, 0.060f, 0.060f },
                new float[] { 0.070f, 0.070f, 0.070f },
                new float[] { 0.110f, 0.130f, 0.150f },
                new float[] { 0.100f, 0.120f, 0.140f },
                new float[] { 0.030f, 0.030f, 0.030f },
            };
            db.m_Part9_K_pk = new float[db.m_Part9_K_pk_age.Length];
            for (int type = 0; type < db.m_Part9_K_pk.Length; type++)
                db.m_Part9_K_pk[type] = db.m_Part9_K_pk_age[type][0];

            // DIN V 18599-9, system performance factor f_perf per P9Enums.PVTechnology (crystalline,
            // amorphous, organic; the calculators read it by the module technology) and
            // P9Enums.PVVentilation (unventilated, moderately, heavily ventilated modules). The
            // table's values are not at hand: the values of DIN EN 15316-4-6 (0.70, 0.75, 0.80) stand
            // for every technology.
            float[] performance = { 0.70f, 0.75f, 0.80f };
            db.m_Part9_f_perf = new float[][] { performance, performance, performance };

            // DIN V 18599-9, self-use of PV electricity: the daily operating time t_d [h] of heat pumps
            // (f_HP = 24 / t_d) and of electric storage heating (f_ESP = 24 / t_d) per
            // P9Enums.HeatpumpOperationTime / StorageOperationTime. Without cut-off times they run
            // round the clock (24 h, f = 1). The times with cut-off times and with a special control
            // (SG ready, building energy management) are not at hand: 24 h stands for them (stand-in,
            // neutral: no share shifted into the PV hours).
            db.m_Part9_t_d_HP = new float[] { 24f, 24f, 24f };
            db.m_Part9_t_d_ESP = new float[] { 24f, 24f, 24f };

            // DIN V 18599-9, batteries per P9Enums.BatteryType (lithium, nickel-iron, lead): [0] not
            // read, [1] the standard efficiency eta_batt, [2] the discharge time t_dis [h]. The table's
            // values are not at hand: usual round-trip efficiencies and rated discharge times of the
            // three kinds (C/2, C/5, C/10) stand in.
            db.m_Part9_Battery = new float[][]
            {
                new float[] { 0f, 0.90f, 2f },
                new float[] { 0f, 0.70f, 5f },
                new float[] { 0f, 0.80f, 10f },
            };
        }
    }
}
