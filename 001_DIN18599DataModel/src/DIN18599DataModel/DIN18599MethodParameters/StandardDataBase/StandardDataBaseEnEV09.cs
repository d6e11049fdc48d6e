namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// The reference values of the envelope that EnEV09MethodParameters.GetRefValueForCe/-Fs read
        /// for every element and fenestration system, per EnEV09ConstructionElementType /
        /// EnEV09FenestrationSystemType (row = type - 1).
        /// </summary>
        private static void FillEnEV09(DataTablesAndStructures db)
        {
            // Columns: [0] residential U (EnEV 2009 Anlage 1 Tabelle 1, = GEG Anlage 1), [1] non-residential
            // U at >= 19 °C, [2] its maximum of the mean U (EnEV 2009 Anlage 2 Tabelle 2), [3] U at 12..19 °C,
            // [4] its maximum, [5] maximum at >= 19 °C from 2016 (EnEV 2014 Anlage 2 Tabelle 2, Zeile 1b).
            db.m_ENEV09_arRefValsForCeTypes = new float[][]
            {
                new float[] { 0.28f, 0.28f, 0.35f, 0.35f, 0.50f, 0.28f },   // external wall, ceiling to outside air
                new float[] { 0.35f, 0.35f, 0.35f, 0.35f, 0.50f, 0.28f },   // wall/floor to ground or unheated rooms
                new float[] { 0.20f, 0.20f, 0.35f, 0.35f, 0.50f, 0.28f },   // roof, upper ceiling
                new float[] { 1.80f, 1.80f, 0.35f, 1.80f, 0.50f, 0.28f },   // external door
                new float[6], new float[6], new float[6], new float[6],      // types without reference value
            };
            // Columns: [0] residential U, [1] residential g (Anlage 1 Tabelle 1), [2..4] non-residential U, g,
            // tau_D65 at >= 19 °C (Anlage 2 Tabelle 1), [5] maximum of the mean U (Anlage 2 Tabelle 2),
            // [6..8] U, g, tau at 12..19 °C, [9] its maximum, [10] maximum at >= 19 °C from 2016.
            db.m_ENEV09_arRefValsForFsTypes = new float[][]
            {
                new float[] { 1.3f, 0.60f, 1.4f, 0.48f, 0.72f, 1.9f, 1.9f, 0.60f, 0.78f, 3.0f, 1.5f },   // curtain wall
                new float[] { 1.3f, 0.60f, 1.4f, 0.35f, 0.58f, 1.9f, 1.9f, 0.35f, 0.58f, 3.0f, 1.5f },   // curtain wall, solar control glazing
                new float[] { 2.7f, 0.63f, 2.7f, 0.63f, 0.76f, 3.1f, 2.7f, 0.63f, 0.76f, 3.1f, 2.5f },   // glass roof
                new float[] { 2.4f, 0.55f, 2.4f, 0.55f, 0.48f, 3.1f, 2.4f, 0.55f, 0.48f, 3.1f, 2.5f },   // light band
                new float[] { 2.7f, 0.64f, 2.7f, 0.64f, 0.59f, 3.1f, 2.7f, 0.64f, 0.59f, 3.1f, 2.5f },   // light dome
                new float[] { 1.3f, 0.60f, 1.3f, 0.60f, 0.78f, 1.9f, 1.9f, 0.60f, 0.78f, 2.8f, 1.5f },   // window, glazed door
                new float[] { 1.3f, 0.60f, 1.3f, 0.35f, 0.58f, 1.9f, 1.9f, 0.35f, 0.58f, 2.8f, 1.5f },   // window, solar control glazing
                new float[] { 1.4f, 0.60f, 1.4f, 0.60f, 0.78f, 1.9f, 1.9f, 0.60f, 0.78f, 2.8f, 1.5f },   // roof window (skylight)
                new float[] { 1.4f, 0.60f, 1.4f, 0.35f, 0.58f, 1.9f, 1.9f, 0.35f, 0.58f, 2.8f, 1.5f },   // roof window, solar control glazing
                new float[11], new float[11],                                                           // types without reference value
            };
        }
    }
}
