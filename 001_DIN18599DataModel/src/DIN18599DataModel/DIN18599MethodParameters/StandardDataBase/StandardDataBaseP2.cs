using System.Collections.Generic;
using static DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling.P2Structures;
using ElementType = DIN18599DataModel.DIN18599Enumerations.P2Enums.ConstructionElementType;

namespace DIN18599DataModel.DIN18599MethodParameters
{
    internal static partial class StandardDataBase
    {
        /// <summary>
        /// Part 2 (heating and cooling): air tightness and temperature correction factors.
        /// </summary>
        private static void FillP2(DataTablesAndStructures db, StandardDataBaseEdition pEdition)
        {
            // DIN V 18599-2 Tabelle 4 (2007/2011) / 7 (2018), design n50 by tightness category
            // [0] category I without mechanical ventilation, [1] category I with it, [2] category II,
            // [3] category III, [4] passive house level (P2MethodParameters.Get_fn_50).
            db.m_arfn_50 = new float[] { 2.0f, 1.0f, 4.0f, 6.0f, 0.6f };

            // DIN V 18599-2 Tabelle 3 (2007/2011) / 5 (2018), temperature correction factors F_x,
            // one row per P2Enums.ConstructionElementType (the row index is the enum value).
            // Ground rows: B' < 5 m, 5..10 m, > 10 m, each for R_f <= 1 and R_f > 1 m²K/W.
            // With flowing ground water the ground values are raised by 15 % (Tabelle 3, footnote).
            SortedDictionary<ElementType, float[]> rows = new SortedDictionary<ElementType, float[]>
            {
                { ElementType.Wall_Window_Ceiling_2_Outside, Fx(1.0f) },
                { ElementType.Roof_SystemBoundary, Fx(1.0f) },
                { ElementType.Ceiling_2_UnheatedAttic, Fx(0.8f) },
                { ElementType.Wall_Ceiling_2_Abseite, Fx(0.8f) },
                { ElementType.Wall_Ceiling_2_UnheatedSpace, Fx(0.5f) },
                { ElementType.Wall_Window_2_UnheatedGlazedBuffer, Fx(0.8f) },
                { ElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing, Fx(0.7f) },
                { ElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing, Fx(0.5f) },
                { ElementType.HeatedBasementFloor_2_Ground, Fx(0.30f, 0.45f, 0.25f, 0.40f, 0.20f, 0.35f) },
                { ElementType.HeatedBasementWall_2_Ground, Fx(0.40f, 0.60f, 0.40f, 0.60f, 0.40f, 0.60f) },
                { ElementType.Floor_2_Ground_Without_Perimeter, Fx(0.45f, 0.60f, 0.40f, 0.50f, 0.25f, 0.35f) },
                { ElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows, Fx(1.15f, 0.45f, 0.60f, 0.40f, 0.50f, 0.25f, 0.35f) },
                { ElementType.Floor_2_Ground_With_Perimeter, Fx(0.30f, 0.30f, 0.25f, 0.25f, 0.20f, 0.20f) },
                { ElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows, Fx(1.15f, 0.30f, 0.30f, 0.25f, 0.25f, 0.20f, 0.20f) },
                { ElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation, Fx(0.55f, 0.55f, 0.50f, 0.50f, 0.45f, 0.45f) },
                { ElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation, Fx(0.70f, 0.70f, 0.65f, 0.65f, 0.55f, 0.55f) },
                { ElementType.Elevated_Floor, Fx(0.9f) },
                { ElementType.Baseplate_Low_Heated_Spaces, Fx(0.2f, 0.55f, 0.15f, 0.50f, 0.10f, 0.35f) },
                { ElementType.Floor_2_Ground_With_Perimeter_2mDeep, Fx(0.25f, 0.25f, 0.20f, 0.20f, 0.15f, 0.15f) },
                { ElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows, Fx(1.15f, 0.25f, 0.25f, 0.20f, 0.20f, 0.15f, 0.15f) },
                { ElementType.SimplifiedToGround, Fx(0.6f) },
                { ElementType.NotDefined, Fx(1.0f) },
                { ElementType.Wall_Ceiling_2_LowHeatedSpace, Fx(0.35f) },
                { ElementType.Wall_Ceiling_2_UnheatedRoofSpace, Fx(0.8f) },
                { ElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep, Fx(0.30f, 0.30f, 0.25f, 0.25f, 0.20f, 0.20f) },
                { ElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate, Fx(0.55f, 0.55f, 0.50f, 0.50f, 0.45f, 0.45f) },
            };
            db.m_P2Table3 = new List<P2Table3>();
            foreach (KeyValuePair<ElementType, float[]> row in rows)
            {
                db.m_P2Table3.Add(Is2018OrLater(pEdition) ? Table3Row2018(row.Key, row.Value) : Table3Row(row.Key, row.Value));
            }
        }

        /// <summary>A row without ground dependence: one factor for every column.</summary>
        private static float[] Fx(float pValue)
        {
            return new float[] { pValue, pValue, pValue, pValue, pValue, pValue };
        }

        /// <summary>A ground row: B' &lt; 5 / 5..10 / &gt; 10 m, each R_f &lt;= 1 and &gt; 1.</summary>
        private static float[] Fx(float p5Low, float p5High, float p10Low, float p10High, float pOverLow, float pOverHigh)
        {
            return new float[] { p5Low, p5High, p10Low, p10High, pOverLow, pOverHigh };
        }

        /// <summary>A ground row raised by a factor (flowing ground water).</summary>
        private static float[] Fx(float pFactor, float p5Low, float p5High, float p10Low, float p10High, float pOverLow, float pOverHigh)
        {
            float[] values = Fx(p5Low, p5High, p10Low, p10High, pOverLow, pOverHigh);
            for (int i = 0; i < values.Length; i++)
                values[i] = (float)System.Math.Round(values[i] * pFactor, 3);
            return values;
        }

        /// <summary>The six columns as P2MethodParameters.GetFx (2007/2011) reads them.</summary>
        private static P2Table3 Table3Row(ElementType pType, float[] v)
        {
            return new P2Table3
            {
                enumConstructionElementType = (short)pType,
                fValue0 = v[0], fValue1 = v[1], fValue2 = v[2], fValue3 = v[3], fValue4 = v[4], fValue5 = v[5],
            };
        }

        /// <summary>
        /// The sixteen columns that P2MethodParameters2018.GetFx reads (B' &lt; 5 / &lt;= 7.5 / &lt; 10 /
        /// &gt;= 10 m, each R_x &lt;= 0.3 / &lt;= 1 / &lt;= 3 / &gt; 3): the six values above spread over them
        /// (R_x up to 1 and above 1; B' 5..10 m for both middle bands).
        /// </summary>
        private static P2Table3 Table3Row2018(ElementType pType, float[] v)
        {
            return new P2Table3
            {
                enumConstructionElementType = (short)pType,
                fValue0 = v[0], fValue1 = v[0], fValue2 = v[1], fValue3 = v[1],
                fValue4 = v[2], fValue5 = v[2], fValue6 = v[3], fValue7 = v[3],
                fValue8 = v[2], fValue9 = v[2], fValue10 = v[3], fValue11 = v[3],
                fValue12 = v[4], fValue13 = v[4], fValue14 = v[5], fValue15 = v[5],
            };
        }
    }
}
