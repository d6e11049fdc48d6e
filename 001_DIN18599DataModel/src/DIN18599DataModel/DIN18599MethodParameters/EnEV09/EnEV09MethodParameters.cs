using System.Runtime.InteropServices;

using DIN18599DataModel;
using DIN18599DataModel.DIN18599MethodParameters;

namespace DIN18599DataModel.DIN18599MethodParameters.EnEV09
{
    [ClassInterface(ClassInterfaceType.AutoDual)]
    [ComVisible(true)]

    public class EnEV09MethodParameters
    {
        #region Member
        /// <summary>
        /// Source of both reference tables; stays null until SetDataTablesAndStructuresObject runs,
        /// so any lookup that reaches a table read before that throws a NullReferenceException.
        /// </summary>
        private DataTablesAndStructures m_Data = null;
        #endregion

        //############################################################################


        #region "Constructor"

        public EnEV09MethodParameters()
        {
            
        }

        #endregion

        //############################################################################


        #region "memberfunctions"

        //---------------------------------------------------------------------------

        public void SetDataTablesAndStructuresObject(DataTablesAndStructures pData)
        {
            m_Data = (DataTablesAndStructures)pData;

            return;
        }

        //---------------------------------------------------------------------------

        public bool GetRefValueForCe(short pCeFsType, bool pForNonResidential, bool pAbove19Degrees,
            bool pCalculateEnEV09ForKfW, bool pGetValueForEnEV16, bool pIsExistingBuilding,
            bool pIsExtensionAccordingEnEVArticle9Chapter5, bool pZoneHigherThan4mAndHasDecentralHallHeating,
            out float pU, out float pU_Max)
        {
            // Outputs are zeroed first so every early return below hands back 0 for both values.
            pU = 0.0F;
            pU_Max = 0.0F;

            // Type code 0 means no element; it and the next three special codes return true
            // without touching the table.
            if (pCeFsType == 0)
            {
                return true; // keine Wand vorhanden
            }
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.NotToBeConsideredForEnEV)
            {
                return true; // Wand liegt zwischen Zonen unterschiedlichen Typs
            }
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ToBeConsideredButNoReferenceValueAvailable)
            {
                return true; // raumhohe Glaswand
            }
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.Gate_NotConsideredInMeanU)
            {
                return true; // horizontaler Sonnenschutz oder Lichtkuppel
            }
            // KfW Definition der Glasdächer mit/ohne Sonnenschutz
            // Da es in EnEV 2014 bei der Referenzberechnung keine Differenzierung gibt
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.InternalDoor_NotToBeConsideredForEnEV09_ExternalDoorForKfW)
            {
                // With the KfW flag the internal-door code is looked up as an external door and
                // falls through to the table read; without it the element is skipped like the
                // special codes above.
                if (pCalculateEnEV09ForKfW == true)
                {
                    pCeFsType = (short)DIN18599Enumerations.EnEVEnums.EnEV09ConstructionElementType.ExternalDoor;
                }
                else
                {
                    return true;
                }
            }

            if (pForNonResidential == true)
            {
                if (pAbove19Degrees == true)
                {
                    // Rows are indexed by type code minus one, so code 1 reads row 0. Columns used
                    // here: 0 residential U, 1 and 2 non-residential above 19 degrees U and
                    // maximum, 3 and 4 the same below 19 degrees, 5 the EnEV16 maximum.
                    pU = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][1];

                    // The EnEV16 request is dropped if any of the three conditions holds, so
                    // column 5 is used only when all three are false; for example, type 3 in a new
                    // non-extension building without hall heating reads row 2, column 5.
                    bool IsForEnEV16 = pGetValueForEnEV16;

                    if (IsForEnEV16 == true)
                    {
                        if (pIsExistingBuilding == true)
                        {
                            IsForEnEV16 = false;
                        }
                        if (pIsExtensionAccordingEnEVArticle9Chapter5 == true)
                        {
                            IsForEnEV16 = false;
                        }
                        if (pZoneHigherThan4mAndHasDecentralHallHeating == true)
                        {
                            IsForEnEV16 = false;
                        }
                    }

                    if (IsForEnEV16 == true)
                    {
                        pU_Max = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][5];
                    }
                    else
                    {
                        pU_Max = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][2];
                    }
                }
                else
                {
                    // Zones at or below 19 degrees ignore every EnEV16 flag and always take
                    // columns 3 and 4.
                    pU = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][3];
                    pU_Max = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][4];
                }
            }
            else
            {
                pU = m_Data.m_ENEV09_arRefValsForCeTypes[pCeFsType - 1][0];
                // Residential buildings get only the reference U from column 0.
                pU_Max = 0.0F; // Null, weil es hier keinen Höchswert gibt
            }

            // False signals that the outputs now hold table values.
            return false;
        }

        //---------------------------------------------------------------------------

        public bool GetRefValueForFs(short pCeFsType, bool pForNonResidential, bool pAbove19Degrees, bool pGetValueForEnEV16,
            bool pIsExistingBuilding, bool pIsExtensionAccordingEnEVArticle9Chapter5,
            bool pZoneHigherThan4mAndHasDecentralHallHeating,
            out float pU, out float pg, out float ptau, out float pU_Max)
        {
            // All four outputs start at 0 so each early return leaves them zero.
            pU = 0.0F;
            pg = 0.0F;
            ptau = 0.0F;
            pU_Max = 0.0F;

            if (pCeFsType == 0)
            {
                return true; // kein Fenster vorhanden
            }
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.NotToBeConsideredForEnEV)
            {
                return true;   // FSM liegt zwischen zohnen unterschiedlichen Typs
            }
            if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.ToBeConsideredButNoReferenceValueAvailable)
            {
                return true; // Tür mit Sonderanforderung
            }
            // Skylights and light domes are skipped only for residential use; non-residential ones
            // still reach the table.
            if (pForNonResidential == false)
            {
                if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.Skylight)
                {
                    return true; // es wird kein Durchschnitsswert für Haus gebildet
                }
                if (pCeFsType == (short)DIN18599Enumerations.EnEVEnums.EnEV09FenestrationSystemType.LightDome)
                {
                    return true; // es wird kein Durchschnitsswert für Haus gebildet
                }
            }


            if (pForNonResidential == true)
            {
                if (pAbove19Degrees == true)
                {
                    // Non-residential above 19 degrees reads U, g and tau from columns 2, 3 and 4
                    // of row code minus one.
                    pU = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][2];
                    pg = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][3];
                    ptau = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][4];

                    // Same rule as for construction elements: existing building, extension or tall
                    // zone with decentral hall heating each disable the EnEV16 maximum.
                    bool IsForEnEV16 = pGetValueForEnEV16;

                    if (IsForEnEV16 == true)
                    {
                        if (pIsExistingBuilding == true)
                        {
                            IsForEnEV16 = false;
                        }
                        if (pIsExtensionAccordingEnEVArticle9Chapter5 == true)
                        {
                            IsForEnEV16 = false;
                        }
                        if (pZoneHigherThan4mAndHasDecentralHallHeating == true)
                        {
                            IsForEnEV16 = false;
                        }
                    }

                    if (IsForEnEV16 == true)
                    {
                        // Column 10 holds the EnEV16 maximum, column 5 the default one; for
                        // example, type 2 with EnEV16 requested and an existing building reads row
                        // 1, column 5.
                        pU_Max = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][10];
                    }
                    else
                    {
                        pU_Max = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][5];
                    }
                }
                else
                {
                    // Zones at or below 19 degrees use columns 6 to 9 for U, g, tau and maximum,
                    // regardless of the EnEV16 flags.
                    pU = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][6];
                    pg = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][7];
                    ptau = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][8];
                    pU_Max = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][9];
                }
            }
            else
            {
                // Residential reads U and g from columns 0 and 1; tau and the maximum stay 0.
                pU = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][0];
                pg = m_Data.m_ENEV09_arRefValsForFsTypes[(int)pCeFsType - 1][1];
                ptau = 0.0F; // Null, weil es hier nicht vorhanden ist
                pU_Max = 0.0F; // Null, weil es hier keinen Höchswert gibt
            }

            return false;
        }
        //---------------------------------------------------------------------------
        #endregion

    } // EnEV09MethodParameters
}
