/*
 * Picks the 2018 Fx temperature-reduction factor for a construction element from the rows of
 * m_Data.m_P2Table3. GetFx returns 1 with a warning when that table is missing, and 1 for element
 * type 21. Types 0–7, 16, 17, 20, 22 and 23 return the fValue0 column of a row directly. The
 * remaining types take the row of their own code, compute fRx through CalculateRx and store it on
 * pCE.Fx, then choose one of the row's sixteen values from a 4×4 grid of pB bands and fRx bands. A
 * negative fRx or pB ends with a warning and the row's last value, fValue15.
 */
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using static DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling.P2Structures;


namespace DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling
{
    /// <summary> Class to handle the determination of the Fx factors according to DIN V 18599 Ver2018. </summary>
    [ComVisible(true), ClassInterface(ClassInterfaceType.AutoDual)]
    public class P2MethodParameters2018 : P2MethodParameters
    {
        /// <summary> Constructor of this class. </summary>
        /// <param name="pAdditionalInterfaces">  [in,out] are of type 
        ///                                       <seealso cref="BeldeRen.AdditionalInterfaces" /> helper class. </param>
        public P2MethodParameters2018(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }


        /// <summary>
        /// Calculates the reduction factor for reduced temperatures according to
        /// DIN V 18599-2 Table 3 and EnEV 2014 Anlage 
        ///    1.1.4.2 1)
        /// </summary>
        /// <param name="pBuilding">         [in] Pointer to a P0_GeneralModel.DIN18599Building. </param>
        /// <param name="pCE">               [in] Pointer to a construction element. </param>
        /// <param name="pConstructionElementType"> Type of the construction element<br></br>
        ///                                         see also<br></br>
        ///                                         CONSTR_ELEMENT_UNSET<br></br>
        ///                                         CONSTR_ELEMENT_WALL<br></br>
        ///                                         CONSTR_ELEMENT_WINDOW<br></br>
        ///                                         CONSTR_ELEMENT_DOOR<br></br>
        ///                                         CONSTR_ELEMENT_GROUND<br></br>
        ///                                         CONSTR_ELEMENT_CEILING<br></br>
        ///                                         CONSTR_ELEMENT_ROOF<br></br>
        ///                                         CONSTR_ELEMENT_OUTPUT<br></br>
        ///                                         CONSTR_ELEMENT_FLOOR<br></br>
        ///                                         CONSTR_ELEMENT_WALL_BASE</param>
        /// <param name="pB">                [in] Parameter of the temperature adjustment factor. </param>
        /// <param name="pU">                [in] Value of the U-Value (unit: W/K/(m²K)). </param>
        /// <param name="pZoneID">           [in] (Optional) Zone-ID the construction element 
        ///                                  belongs to. For Event Handling only. </param>
        /// <returns>  Fx-value. </returns>
        public override float GetFx(DIN18599Building pBuilding, P0ConstructionElement pCE,
            short pConstructionElementType, float pB, float pU, string pZoneID)
        {
            if (m_Data.m_P2Table3 == null)
            {
                // theEvents is null-conditional, so with no event handler the fallback of 1 is
                // returned without any message.
                m_AdditionalInterfaces.theEvents?.TriggerWarning(40, "MethodParameters_Error_0004",
                    "P2MethodParameters.GetFx - Fx = 1 gesetzt.");
                return 1.0f;
            }

            // Placeholder only: every path that leaves the switch without returning replaces it
            // with a row of m_P2Table3.
            var foundTable = new P2Table3();

            switch (pConstructionElementType)
            {
                case 0:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 1:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 2:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 3:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 4:
                // Codes 4 and 23 share row 4.
                case 23:
                    return m_Data.m_P2Table3[4].fValue0;

                case 22:
                    // Code 22 reads the row at index 21, while code 21 itself returns 1 below
                    // without any lookup.
                    return m_Data.m_P2Table3[pConstructionElementType - 1].fValue0;

                case 5:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 6:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 7:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 16:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 20:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                case 17:
                    return m_Data.m_P2Table3[pConstructionElementType].fValue0;

                // These codes, and any unlisted code reaching default, use their own row and
                // continue to the fRx and pB band search.
                case 8:
                case 10:
                case 11:
                case 12:
                case 13:
                case 14:
                case 15:
                case 18:
                case 19:
                case 24:
                    foundTable = m_Data.m_P2Table3[pConstructionElementType];
                    break;

                case 21:
                    return 1;

                default:
                    foundTable = m_Data.m_P2Table3[pConstructionElementType];
                    break;
            }


            // rsi is the sum of R_se and R_si of the element's Construction; -1 is passed on
            // unchanged when the element has none.
            float rsi = -1.0f;
            if (pCE.Construction != null)
            {
                rsi = pCE.Construction.fR_se + pCE.Construction.fR_si;
            }

            // Heat flow is always horizontal here; only types 14 and 15 pass true as the last
            // CalculateRx argument.
            if (pConstructionElementType == 14 ||
                pConstructionElementType == 15)
            {
                // The result is written into pCE.Fx.fRx, so the element keeps this value after
                // GetFx returns, also on the warning paths below.
                pCE.Fx.fRx = CalculateRx(pU, rsi, DIN18599Enumerations.P2Enums.HeatFlowDirection.Horizontal, pCE.Fx.fRx_design, true);
            }
            else
            {
                pCE.Fx.fRx = CalculateRx(pU, rsi, DIN18599Enumerations.P2Enums.HeatFlowDirection.Horizontal, pCE.Fx.fRx_design, false);
            }


            // Warning for negative Rx value and for b < 0.0
            if (pCE.Fx.fRx < 0.0f)
            {
                // The fRx check comes before the pB check, so an element with both values negative
                // raises only warning 0027.
                m_AdditionalInterfaces.theEvents?.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24,
                    "P2_Calculator_Warning_0027");
                return foundTable.fValue15;
            }

            if (pB < 0.0f)
            {
                m_AdditionalInterfaces.theEvents?.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, 24,
                    "P2_Calculator_Warning_0005");
                return foundTable.fValue15;
            }


            // zum weiteren Suchen die richtige Zeile finden
            if (pB < 5.0f)
            {
                // Grid rows: pB below 5 uses fValue0–3, 5 to 7.5 inclusive uses fValue4–7, above
                // 7.5 and below 10 uses fValue8–11, and 10 or more uses fValue12–15. Within each
                // band, fRx up to 0.3, up to 1.0, up to 3.0 and above 3.0 pick the four columns in
                // order.
                if (pCE.Fx.fRx <= 0.3f)
                {
                    return foundTable.fValue0;
                }
                if (pCE.Fx.fRx <= 1.0f)
                {
                    return foundTable.fValue1;
                }
                if (pCE.Fx.fRx <= 3.0f)
                {
                    return foundTable.fValue2;
                }
                // A NaN fRx fails every <= test and ends on the last column of its band.
                return foundTable.fValue3; // (pCE.Fx.fRx > 3.0f)
            }
            else if (pB <= 7.5f)
            {
                // Example: pB = 6 and fRx = 0.5 fall in the second pB band and the second fRx
                // band, giving fValue5. pB = 7.5 exactly still lands in this band, and pB = 5
                // exactly skips the first one.
                if (pCE.Fx.fRx <= 0.3f)
                {
                    return foundTable.fValue4;
                }
                if (pCE.Fx.fRx <= 1.0f)
                {
                    return foundTable.fValue5;
                }
                if (pCE.Fx.fRx <= 3.0f)
                {
                    return foundTable.fValue6;
                }
                return foundTable.fValue7; // (pCE.Fx.fRx > 3.0f)
            }
            else if (pB < 10.0f)
            {
                // Boundary values go to the lower column: fRx exactly 0.3 gives fValue8 here, and
                // exactly 1.0 gives fValue9.
                if (pCE.Fx.fRx <= 0.3f)
                {
                    return foundTable.fValue8;
                }
                if (pCE.Fx.fRx <= 1.0f)
                {
                    return foundTable.fValue9;
                }
                if (pCE.Fx.fRx <= 3.0f)
                {
                    return foundTable.fValue10;
                }
                return foundTable.fValue11; // (pCE.Fx.fRx > 3.0f)
            }
            else
            {
                // A NaN pB fails the negative check and every band comparison above, so it lands
                // in this last band.
                if (pCE.Fx.fRx <= 0.3f)
                {
                    return foundTable.fValue12;
                }
                if (pCE.Fx.fRx <= 1.0f)
                {
                    return foundTable.fValue13;
                }
                if (pCE.Fx.fRx <= 3.0f)
                {
                    return foundTable.fValue14;
                }
                return foundTable.fValue15; // (pCE.Fx.fRx > 3.0f)
            }
        }
    }
}
