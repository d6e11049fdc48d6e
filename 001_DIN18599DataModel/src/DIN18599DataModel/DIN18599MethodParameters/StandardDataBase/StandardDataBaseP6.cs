namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 6 (residential ventilation): emission of heat by the supply air and the fan powers.
        /// </summary>
        private static void FillP6(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-6 Table 23, efficiency of the heat emission by the supply air eta_rv_ce,
            // supply air above the room temperature per system (exhaust, supply and exhaust) and
            // control slot (P6MethodParameters.Get_eta_rv_ce), below it without/with reheating.
            // The table's values are not at hand: 1.0 (no emission surcharge) stands for each of
            // them until they are checked against the standard.
            db.m_Part6_eta_rv_ce_aboveInternalTemperature = new float[][]
            {
                new float[] { 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f },
                new float[] { 1f, 1f, 1f, 1f, 1f, 1f, 1f, 1f },
            };
            db.m_Part6_eta_rv_ce_belowInternalTemperature = new float[] { 1f, 1f };

            // DIN V 18599-6 Table 22, reductions of a unit's own heat recovery rate eta_WRG, in the
            // slots of P6MethodParameters.Get_f_v_WUET_Frost (0 electrical defrosting with supply
            // fan off, 1 without, 2 special, 3 no information, 4 heating register, 5 hot air),
            // _Waerme (0 without rotor, 1 without plate, 2 none) and _Dicht (0 exhaust air
            // temperature control, 1 higher tightness class). The table's values are not at hand:
            // 0 (no reduction) stands for each of them until they are checked against the standard.
            db.m_Part6_f_v_WUET_Frost = new float[] { 0f, 0f, 0f, 0f, 0f, 0f };
            db.m_Part6_f_v_WUET_Waerme = new float[] { 0f, 0f, 0f };
            db.m_Part6_f_v_WUET_Dicht = new float[] { 0f, 0f };

            // DIN V 18599-6, standard length related heat transfer coefficients U of the pipes and air
            // ducts of a ventilation circuit [W/(mK)], as P6MethodParameters.Get_U_Pipe_rv reads them:
            // row 0 uninsulated, 1 insulated; column 0 pipe outside the thermal envelope, 1 inside,
            // 2 air duct. The table's values are not at hand: 0 (no loss) stands for each of them
            // until they are checked against the standard.
            db.m_Part6_U_pipe_rv = new float[][]
            {
                new float[] { 0f, 0f, 0f },
                new float[] { 0f, 0f, 0f },
            };

            // DIN V 18599-6, specific electric fan power p_el,Vent [W/(m³/h)] per system row of
            // Get_p_el_Vent_rv (0 central exhaust, 1 exhaust with heat pump, 2 decentral exhaust,
            // 3 supply and exhaust with heat recovery, 4 with heat pump, 5 decentral, 6 air heating
            // with heat recovery, 7 with heat pump, 8 central supply, 9 decentral supply) and fan
            // (AC, DC, from 2016); the getters add 0.1 for systems built before 2000. The orders of
            // magnitude of the standard's values, written from memory: check them against it.
            db.m_Part6_p_el_Vent = new float[][]
            {
                new float[] { 0.25f, 0.15f, 0.15f },
                new float[] { 0.30f, 0.20f, 0.20f },
                new float[] { 0.15f, 0.10f, 0.10f },
                new float[] { 0.50f, 0.35f, 0.35f },
                new float[] { 0.55f, 0.40f, 0.40f },
                new float[] { 0.45f, 0.30f, 0.30f },
                new float[] { 0.60f, 0.45f, 0.45f },
                new float[] { 0.65f, 0.50f, 0.50f },
                new float[] { 0.25f, 0.15f, 0.15f },
                new float[] { 0.15f, 0.10f, 0.10f },
            };
        }
    }
}
