using DIN18599DataModel.DIN18599Enumerations;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 4 (lighting): the tabular method of the artificial lighting, presence control and the
        /// daylight supply of facade windows (analytical facade model). Every edition carries the
        /// same values; the differences between the editions are not at hand.
        /// </summary>
        private static void FillP4(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-4, tabular method p_j = p_j,lx E_m k_WF k_A k_L k_R: specific electric
            // power per lux p_j,lx [W/(m² lx)] per P4Enums.LightingType (direct, direct/indirect,
            // indirect), for fluorescent tubes with electronic ballast (k_L 1) at the room index
            // 1.25 (k_R 1). The orders of magnitude of the standard's values, written from memory:
            // check them against it.
            db.m_Part4_arfp_lx = new float[] { 0.025f, 0.030f, 0.045f };

            // DIN V 18599-4, lamp factor k_L per P4Enums.LampType, relative to fluorescent tubes with
            // electronic ballast. The orders of magnitude of the standard's values, written from
            // memory: check them against it.
            db.m_Part4_arfk_L = ByEnum<P4Enums.LampType>(
                (P4Enums.LampType.Incandescent, 6f), (P4Enums.LampType.Halogen, 5f),
                (P4Enums.LampType.FluorescentTubeCB, 1.24f), (P4Enums.LampType.FluorescentTubeLLB, 1.14f), (P4Enums.LampType.FluorescentTubeEB, 1f),
                (P4Enums.LampType.FluorescentCompactCB, 1.4f), (P4Enums.LampType.FluorescentCompactLLB, 1.3f), (P4Enums.LampType.FluorescentCompactEB, 1.15f),
                (P4Enums.LampType.MetalHalide, 1f), (P4Enums.LampType.SodiumHighPressure, 0.8f), (P4Enums.LampType.MercuryHighPressure, 1.6f),
                (P4Enums.LampType.FluorescentCompactIntegratedEB, 1.4f), (P4Enums.LampType.MetalHalideEB, 0.9f),
                (P4Enums.LampType.LED_RetrofitBulb, 1f), (P4Enums.LampType.LEDinLEDLuminairesOthers, 0.6f),
                (P4Enums.LampType.LED_RetrofitTube, 0.9f), (P4Enums.LampType.LEDinLEDLuminairesLightBand, 0.55f));

            // DIN V 18599-4, room factor k_R over the room index k (12 support points, 0.6 to 5) per
            // P4Enums.LightingType, 1 at k 1.25. The table's values are not at hand: a falling curve
            // of this order of magnitude stands for it until it is checked against the standard.
            float[] roomIndex = { 0.6f, 0.8f, 1f, 1.25f, 1.5f, 2f, 2.5f, 3f, 3.5f, 4f, 4.5f, 5f };
            float[][] roomFactor =
            {
                new float[] { 1.35f, 1.20f, 1.08f, 1f, 0.94f, 0.87f, 0.83f, 0.80f, 0.78f, 0.77f, 0.76f, 0.75f },
                new float[] { 1.45f, 1.25f, 1.10f, 1f, 0.93f, 0.85f, 0.80f, 0.77f, 0.75f, 0.73f, 0.72f, 0.71f },
                new float[] { 1.60f, 1.32f, 1.14f, 1f, 0.92f, 0.82f, 0.77f, 0.73f, 0.70f, 0.68f, 0.67f, 0.66f },
            };
            db.m_Part4_arfk_R = new s2DPoint[roomFactor.Length][];
            for (int type = 0; type < roomFactor.Length; type++)
            {
                db.m_Part4_arfk_R[type] = new s2DPoint[roomIndex.Length];
                for (int i = 0; i < roomIndex.Length; i++)
                    db.m_Part4_arfk_R[type][i] = new s2DPoint(roomIndex[i], roomFactor[type][i]);
            }

            // DIN V 18599-4, presence control C_Prae,kon: [0] manual switching (no reduction), [1]
            // presence detection. [1] is written from memory: check it against the standard.
            db.m_Part4_fC_Prae_kon = new float[] { 0f, 0.9f };

            // DIN V 18599-4, analytical facade model, C_TL,Vers,SNA = a_1 (2/(1+e^(-1.5 D tau a_3)) - 1)
            // + a_2 (2/(1+e^(-0.5 D tau a_3)) - 1): a_1 and a_2 per illuminance band of MapE_M (300,
            // 500, 750 lx), a_3 per converted orientation of CheckAndConvertOrientation (0 S, 1 E and
            // SE, 2 N, NE and NW, 3 W and SW). The table's values are not at hand: a_1 and a_2 stand
            // as halves of a daylight share of 0.9, 0.85 and 0.8 at a large daylight factor, a_3 as
            // 1 (no effect of the orientation), until they are checked against the standard.
            db.m_Part4_arfa_1 = new float[] { 0.45f, 0.425f, 0.4f };
            db.m_Part4_arfa_2 = new float[] { 0.45f, 0.425f, 0.4f };
            db.m_Part4_arfa_3 = new float[] { 1f, 1f, 1f, 1f };

            // DIN V 18599-4, relative times with the sun shading not active (SNA) and active (SA) per
            // converted orientation (S, E, N, W). The table's values are not at hand: shares of this
            // order of magnitude (none for the north, most for the south) stand for them until they
            // are checked against the standard.
            db.m_Part4_arft_rel_TL_SA = new float[] { 0.4f, 0.3f, 0f, 0.3f };
            db.m_Part4_arft_rel_TL_SNA = new float[] { 0.6f, 0.7f, 1f, 0.7f };

            // DIN V 18599-4, daylight control factor C_TL,kon per daylight supply class (weak, medium,
            // strong), illuminance band and P4Enums.DaylightDependingControl (manual, on/off, stepwise,
            // switch-off, dimmed without/with switch-off and restart, without/with switch-off and no
            // restart). The table's values are not at hand: the same row of this order of magnitude
            // stands for every class and band until it is checked against the standard.
            float[] control = { 0.70f, 0.75f, 0.80f, 0.80f, 0.85f, 0.90f, 0.88f, 0.93f };
            db.m_Part4_arC_TL_kon = new float[3][][];
            for (int supply = 0; supply < 3; supply++)
                db.m_Part4_arC_TL_kon[supply] = new float[][] { control, control, control };

            // DIN V 18599-4, monthly redistribution of the yearly daylight factor, per month: column 0
            // default orientation (S) and shading without activation, 1 north (N, NE, NW), 2 east and
            // west (E, SE, W, SW), 3 rooflights. The table's values are not at hand: 1 (the yearly
            // factor in every month) stands for each until they are checked against the standard.
            db.m_Part4_arny_mth = new float[12][];
            for (int month = 0; month < 12; month++)
                db.m_Part4_arny_mth[month] = new float[] { 1f, 1f, 1f, 1f };
        }
    }
}
