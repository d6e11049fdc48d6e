/*
 * Supplies the 2025 method parameters. The outer class builds the P2 and P10 parameter objects,
 * stores them on theCalculatorsAndAdditionalInterfaces for later calculation steps, and returns
 * the electricity primary energy factor it is given without change. The P2 class computes GetFx, a
 * construction element's correction factor. Some element types get a fixed value. The others get a
 * reference table, chosen by element type and sometimes by fR_WD_RD or f_R_ub, which is then
 * indexed by f_B and fR_f from the building's ResultsParameterBuilding. Those values must be set
 * before GetFx runs: missing ones only raise warnings, and the lowest band is used. get_fU turns a
 * thermal resistance into a clamped conductance-like value.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.DIN18599MethodParameters;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;

using DIN18599DataModel.DIN18599Enumerations;
using VelteVo.MethodParameters2025.P2HeatingCooling;
using VelteVo.MethodParameters2025.P10BoundaryConditions;

namespace VelteVo.MethodParameters2025
{
    /// <summary>
    /// 
    /// </summary>
    public class MethodParameters2025 : DIN18599DataModel.DIN18599MethodParameters.MethodParameters
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="MethodParameters2025"/> class.
        /// </summary>
        /// <param name="theAdditionalInterfaces">The the additional interfaces.</param>
        public MethodParameters2025(AdditionalInterfaces theAdditionalInterfaces) : base(theAdditionalInterfaces)
        {
            // The P2 object is built from theCalculatorsAndAdditionalInterfaces and then stored
            // back on it, together with a new P10 object. Code that later reads
            // theP2MethodParameters or theP10MethodParameters from that object therefore gets
            // these 2025 classes.
            P2HeatingCooling.P2MethodParameters2025 p2m = new P2HeatingCooling.P2MethodParameters2025(theCalculatorsAndAdditionalInterfaces);

            theCalculatorsAndAdditionalInterfaces.theP2MethodParameters = p2m;
            theCalculatorsAndAdditionalInterfaces.theP10MethodParameters = new P10BoundaryConditions.P10MethodParameters2025(theCalculatorsAndAdditionalInterfaces);
        }

        /// <summary>
        /// Gets the current primary energy factor for electricityaccording to DIN V 18599-1.
        /// </summary>
        /// <param name="pValue">The Value.</param>
        public override float GetCurrentPrimaryEnergyFactorForElectricity(float pValue) => pValue;
        

    }
}

namespace VelteVo.MethodParameters2025.P2HeatingCooling
{
    /// <summary>
    /// This class defines the 2025 Verification Method parameters for the P2 HeatingCooling Module.
    /// </summary>
    [ClassInterface(ClassInterfaceType.AutoDual), ComVisible(true)]
    public class P2MethodParameters2025 : DIN18599DataModel.DIN18599MethodParameters.P2HeatingCooling.P2MethodParameters
    {
        //DIN V 18599-2; Beiblatt 7; also siehe 2006:Tabelle 7.3:S. 43
        float[] arfFloorWithoutPerimeter = new float[] /*für das erdberührte Boden und Wand*/
                                  { 0.25f, 0.50f, 0.60f, 0.65f, 0.15f, 0.40f, 0.45f, 0.55f, 0.10f, 0.25f, 0.35f, 0.40f, 0.05f, 0.15f, 0.25f, 0.30f, 0.05f, 0.10f, 0.15f, 0.20f };

        //DIN V 18599-2; Beiblatt 7; also siehe 2006:Tabelle 7.4:S. 44
        float[] arfDirtPerimeterInsulation_UpTo1_5 = {     0.05f, 0.25f, 0.35f, 0.42f, 0.05f, 0.25f, 0.35f, 0.42f,    0.04f, 0.19f, 0.28f, 0.34f, 0.03f, 0.14f, 0.21f, 0.26f, 0.02f, 0.09f, 0.14f, 0.19f};
        /// <summary>
        /// GetFx reads each 20-entry table as pTB[4*b + r]. Here b counts the f_B bands (≤4, &gt;4,
        /// &gt;8, &gt;16, &gt;32 give 0 to 4) and r counts the fR_f bands (≤0.5, &gt;0.5, &gt;1.5,
        /// &gt;2.5 give 0 to 3). The private helpers below choose among the _UpTo1_5, _UpTo2_5 and
        /// _Above2_5 variants of a family.
        /// </summary>
        float[] arfDirtPerimeterInsulation_UpTo2_5 = {     0.03f, 0.20f, 0.30f, 0.34f, 0.03f, 0.20f, 0.30f, 0.34f,    0.03f, 0.16f, 0.24f, 0.31f, 0.02f, 0.12f, 0.19f, 0.25f, 0.02f, 0.08f, 0.13f, 0.18f};
        float[] arfDirtPerimeterInsulation_Above2_5 = {     0.03f, 0.16f, 0.25f, 0.30f, 0.03f, 0.16f, 0.25f, 0.30f,    0.02f, 0.13f, 0.22f, 0.29f, 0.02f, 0.11f, 0.17f, 0.23f, 0.02f, 0.07f, 0.12f, 0.17f};
        float[] arfPerimeterInsulation_UpTo1_5 = {     0.09f, 0.30f, 0.39f, 0.44f, 0.06f, 0.23f, 0.32f, 0.37f,    0.04f, 0.17f, 0.27f, 0.30f, 0.02f, 0.12f, 0.18f, 0.22f, 0.02f, 0.08f, 0.13f, 0.16f};
        float[] arfPerimeterInsulation_UpTo2_5 = {     0.09f, 0.25f, 0.34f, 0.38f, 0.06f, 0.22f, 0.31f, 0.35f,    0.04f, 0.17f, 0.26f, 0.29f, 0.02f, 0.12f, 0.18f, 0.22f, 0.02f, 0.08f, 0.13f, 0.16f};
        float[] arfPerimeterInsulation_Above2_5 = {     0.09f, 0.23f, 0.32f, 0.36f, 0.06f, 0.21f, 0.29f, 0.34f,    0.04f, 0.17f, 0.24f, 0.28f, 0.02f, 0.12f, 0.18f, 0.22f, 0.02f, 0.08f, 0.13f, 0.16f};
        float[] arfDirtColumn_UpTo1_5 = {     0.04f, 0.20f, 0.30f, 0.36f, 0.05f, 0.20f, 0.28f, 0.34f,    0.03f, 0.15f, 0.24f, 0.29f, 0.02f, 0.09f, 0.18f, 0.22f, 0.01f, 0.07f, 0.14f, 0.16f};
        float[] arfDirtColumn_UpTo2_5 = {     0.02f, 0.15f, 0.22f, 0.28f, 0.03f, 0.17f, 0.25f, 0.30f,    0.03f, 0.14f, 0.22f, 0.27f, 0.02f, 0.09f, 0.16f, 0.22f, 0.01f, 0.07f, 0.13f, 0.15f};
        float[] arfDirtColumn_Above2_5 = {     0.01f, 0.10f, 0.17f, 0.24f, 0.02f, 0.14f, 0.22f, 0.27f,    0.03f, 0.11f, 0.20f, 0.26f, 0.02f, 0.09f, 0.15f, 0.22f, 0.01f, 0.07f, 0.12f, 0.15f};

        //DIN V 18599-2; Beiblatt 7; also siehe 2006:Tabelle 7.5:S. 45
        float[] arfHeatedBasement = { 0.45f, 0.45f, 0.50f, 0.55f, 0.35f, 0.35f, 0.45f, 0.50f, 0.25f, 0.25f, 0.35f, 0.45f, 0.15f, 0.15f, 0.25f, 0.3f, 0.15f, 0.15f, 0.2f, 0.25f};

        /// <summary>
        /// The wall and ceiling tables hold only five entries, one per f_B band. The GetFx cases
        /// that use them leave bBandB true, so only pTB[0] to pTB[4] are ever read.
        /// </summary>
        float[] arfWalls_UpTo1_5 = {     0.75f, 0.65f, 0.55f, 0.50f, 0.40f};
        float[] arfWalls_UpTo2_5 = {     0.80f, 0.75f, 0.65f, 0.55f, 0.50f};
        float[] arfWalls_Above2_5 = {     0.80f, 0.75f, 0.70f, 0.60f, 0.55f};
        float[] arfCeilings_UpTo1_5 = {     0.60f, 0.50f, 0.45f, 0.35f, 0.35f};
        float[] arfCeilings_UpTo2_5 = {     0.70f, 0.60f, 0.55f, 0.45f, 0.45f};
        float[] arfCeilings_Above2_5 = {     0.75f, 0.70f, 0.60f, 0.50f, 0.50f};

        //DIN V 18599-2; Beiblatt 7; also siehe 2006:Tabelle 7.6:S. 46
        float[] arfInnerColumn_UpTo1_5 = {     0.55f,    0.55f, 0.55f, 0.50f, 0.50f, 0.50f, 0.50f, 0.45f, 0.40f, 0.40f, 0.40f, 0.40f, 0.35f, 0.35f, 0.35f, 0.35f, 0.35f, 0.35f, 0.30f, 0.30f};
        /// <summary>
        /// The inner-column tables are chosen by f_R_ub, like the wall and ceiling tables, but they
        /// hold 20 entries. Their GetFx case clears bBandB, so they are read with the full f_B and
        /// fR_f index.
        /// </summary>
        float[] arfInnerColumn_UpTo2_5 = {     0.65f,    0.65f, 0.60f, 0.60f, 0.55f, 0.55f, 0.55f, 0.55f, 0.50f, 0.50f, 0.50f, 0.50f, 0.45f, 0.45f, 0.45f, 0.45f, 0.40f, 0.40f, 0.40f, 0.40f};
        float[] arfInnerColumn_Above2_5 = { 0.7f, 0.7f, 0.65f, 0.65f, 0.6f, 0.6f, 0.6f, 0.6f, 0.55f, 0.55f, 0.55f, 0.55f, 0.5f, 0.5f, 0.5f, 0.5f, 0.5f, 0.5f, 0.45f, 0.45f};


        /// <summary>
        /// Initializes a new instance of the <see cref="P2MethodParameters2025" /> class.
        /// </summary>
        /// <param name="pAdditionalInterfaces">The p additional interfaces.</param>
        public P2MethodParameters2025(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Gets the _fx factor for the specific construction element.
        /// </summary>
        /// <param name="pBuilding">The p building.</param>
        /// <param name="pCE">The p construction.</param>
        /// <param name="pConstructionElementType">Type of the construction element.</param>
        /// <param name="pB">The p b.</param>
        /// <param name="pU">The p U.</param>
        /// <param name="pZoneID"></param>
        /// <returns></returns>
        public override float GetFx(DIN18599Building pBuilding, P0ConstructionElement pCE, short pConstructionElementType, float pB, float pU, string pZoneID)
        {
            // These flags record which building inputs the chosen element type depends on. After
            // the switch, only those inputs are checked and warned about. fByn holds whichever
            // band resistance (fR_WD_RD or f_R_ub) picked the table, and stays 1 when none did.
            bool bTwoFixedLayers = false;
            bool bDirtLayer = false;
            bool bVerticalUpDown = false;
            bool bHorizontal = false;
            float fR_f = 1.0f;
            float fByn = 1f;

            // bBandB selects the five-entry lookup by f_B alone; every case that assigns a
            // 20-entry table sets it to false. pTB stays null for any element type the switch does
            // not handle, which leads to the 0.8 return below.
            bool bBandB = true;
            float[] pTB = null;

            // Types with a fixed factor return here at once. No ResultsParameterBuilding value is
            // read for them and no warning can be raised.
            switch (pConstructionElementType)
            {
                case (short)P2Enums.ConstructionElementType.Wall_Window_Ceiling_2_Outside:
                case (short)P2Enums.ConstructionElementType.Roof_SystemBoundary:
                    return 1.0f;
                case (short)P2Enums.ConstructionElementType.Ceiling_2_UnheatedAttic:
                case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_Abseite:
                    return 0.8f;
                case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedSpace:
                case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_UnheatedRoofSpace:
                    return 0.5f;
                case (short)P2Enums.ConstructionElementType.Wall_Ceiling_2_LowHeatedSpace:
                    return 0.35f;
                case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer:
                    return 0.8f;
                case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_DoubleGlazing:
                    return 0.7f;
                case (short)P2Enums.ConstructionElementType.Wall_Window_2_UnheatedGlazedBuffer_ThermalInsulationGlazing:
                    return 0.5f;
                case (short)P2Enums.ConstructionElementType.NotDefined:
                    return 1.0f;
                case (short)P2Enums.ConstructionElementType.Elevated_Floor:
                case (short)P2Enums.ConstructionElementType.Baseplate_Low_Heated_Spaces:
                case (short)P2Enums.ConstructionElementType.SimplifiedToGround:
                    return 0.8f;
                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter:
                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_Without_Perimeter_GroundWaterFlows:

                    bVerticalUpDown = true;
                    bHorizontal = true;

                    // fR_f is the Rf band input for the 20-entry lookup.
                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    // Floors without perimeter insulation use a single table. fByn stays 1 and
                    // bDirtLayer stays false, so the fR_WD_RD warning cannot fire for this case.
                    pTB = arfFloorWithoutPerimeter;
                    bBandB = false;
                    break;

                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter:
                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_GroundWaterFlows:

                    bVerticalUpDown = true;
                    bHorizontal = true;

                    // fR_f is assigned twice with the same value; the order has no effect.
                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bDirtLayer = true;
                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    fByn = pBuilding.ResultsParameterBuilding.fR_WD_RD;

                    // The table variant follows fR_WD_RD: up to 1.5, up to 2.5, or above. For
                    // example, fR_WD_RD = 2.0 selects arfDirtPerimeterInsulation_UpTo2_5, which is
                    // then indexed by f_B and fR_f.
                    pTB = GetDirtPerimeterInsulation(fByn);
                    bBandB = false;
                    break;

                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_between_0_5m_and_1_5mDeep:

                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bDirtLayer = true;

                    fByn = pBuilding.ResultsParameterBuilding.fR_WD_RD;

                    // Uses the same fR_WD_RD banding as the case above, but draws from the
                    // arfPerimeterInsulation tables.
                    pTB = GetPerimeterInsulation(fByn);
                    bBandB = false;
                    break;

                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep:
                case (short)P2Enums.ConstructionElementType.Floor_2_Ground_With_Perimeter_2mDeep_GroundWaterFlows:
                    //# Stütze Ringbalken zum Erdreich
                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bDirtLayer = true;

                    fByn = pBuilding.ResultsParameterBuilding.fR_WD_RD;

                    // Uses the same fR_WD_RD banding again, here over the arfDirtColumn tables.
                    pTB = GetDirtColumn(fByn);
                    bBandB = false;
                    break;

                case (short)P2Enums.ConstructionElementType.HeatedBasementFloor_2_Ground:
                case (short)P2Enums.ConstructionElementType.HeatedBasementWall_2_Ground:

                    // Heated basement floors and walls use one table, whatever extra insulation
                    // exists. Only the f_B and fR_f warnings apply to them.
                    pTB = arfHeatedBasement;
                    bBandB = false;

                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    break;

                case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_Without_PerimeterInsulation:
                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bTwoFixedLayers = true;
                    fByn = pBuilding.ResultsParameterBuilding.f_R_ub;

                    // Here f_R_ub picks the table and bBandB stays true, so the result depends on
                    // f_B alone. fR_f is read only for the warning check.
                    pTB = GetWalls(fByn);
                    break;

                case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulation:
                    //# Decken zum unbeheizten Kellerraum:

                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bTwoFixedLayers = true;
                    fByn = pBuilding.ResultsParameterBuilding.f_R_ub;

                    // Works like the wall case, with the table picked by f_R_ub and read by f_B
                    // only, but uses the ceiling tables.
                    pTB = GetCeilings(fByn);
                    break;

                case (short)P2Enums.ConstructionElementType.Ceiling_InteriorWall_2_Unheated_Basement_With_PerimeterInsulationOfWallsAndBasePlate:
                    bVerticalUpDown = true;
                    bHorizontal = true;

                    fR_f = pBuilding.ResultsParameterBuilding.fR_f;
                    bTwoFixedLayers = true;
                    fByn = pBuilding.ResultsParameterBuilding.f_R_ub;

                    // Unlike the two cases above, this case clears bBandB. fR_f therefore selects
                    // the entry inside the f_R_ub-chosen inner-column table.
                    pTB = GetInnerColum(fByn);

                    bBandB = false;
                    break;
            }

            // Reached only for element types that the switch does not list.
            if (pTB == null)
            {
                return 0.8f; //on error
            }


            // Each check below only raises a warning, and only when theEvents is set. The
            // calculation still continues with the unset value, which falls into the lowest band:
            // f_B = 0 with fR_f = 0 reads pTB[0].
            if (bVerticalUpDown && pBuilding.ResultsParameterBuilding.f_B < 0.0001f && m_AdditionalInterfaces.theEvents != null)
                m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, (Int16)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.MethodParameters,
                                        "MethodParameters_Error_0004", "Wert nicht gesetzt: B charakteristisches Bodenplattenmaß, mit B = Ag / (0, 5⋅P)");


            if (bHorizontal && fR_f < 0.0001f && m_AdditionalInterfaces.theEvents != null)
                m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, (Int16)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.MethodParameters,
                                        "MethodParameters_Error_0004", "Wert nicht gesetzt: Rf Wärmedurchlasswiderstand erdberührter Bodenflächen (ohne Randdämmung) des Gebäudes bzw. des bilanzierten Gebäudeteils");

            // Both this check and the next test fByn. Depending on the case, fByn holds fR_WD_RD
            // (bDirtLayer) or f_R_ub (bTwoFixedLayers), so each message names the quantity that
            // was actually used.
            if (bDirtLayer && fByn < 0.0001f && m_AdditionalInterfaces.theEvents != null)
                m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, (Int16)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.MethodParameters,
                                        "MethodParameters_Error_0004", "Wert nicht gesetzt: RWD,RD Wärmedurchlasswiderstand der zusätzlichen Randdämmung(zusätzlich zu Rf)");

            if (bTwoFixedLayers && fByn < 0.0001f && m_AdditionalInterfaces.theEvents != null)
                m_AdditionalInterfaces.theEvents.TriggerWarning(pZoneID, pCE.strObjectID, pCE.strName, (Int16)DIN18599DataModel.DIN18599EventHandling.ErrorCodes.MethodParameters,
                                        "MethodParameters_Error_0004", "Wert nicht gesetzt: Rub Wärmedurchlasswiderstand der Trenndecke und Trennwände zum unbeheizten Kellerraum (flächengewichtetes Mittel der Wärmedurchlasswiderstände von Trenndecken und Trennwänden).");



            //#  close B dependency:
            if (bBandB)
            {
                //# B
                if (pBuilding.ResultsParameterBuilding.f_B > 32f)
                {
                    // The band bounds are strict. f_B = 32 exactly fails this test and returns
                    // pTB[3]; f_B = 4 exactly returns pTB[0].
                    return pTB[4];
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 16f)
                {
                    return pTB[3];
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 8f)
                {
                    return pTB[2];
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 4f)
                {
                    return pTB[1];
                }
                else
                {
                    //  letztes mögliches Ergebnis
                    return pTB[0];
                }
            }
            else
            {
                //  close RF dependency:; close B dependency:
                if (pBuilding.ResultsParameterBuilding.f_B > 32f)
                {
                    // For f_B above 32 the base index is 16. fR_f above 2.5, above 1.5, above 0.5,
                    // or otherwise adds 3, 2, 1 or 0.
                    if (fR_f > 2.5f)
                    {
                        return pTB[19];
                    }
                    else if (fR_f > 1.5f)
                    {
                        return pTB[18];
                    }
                    else if (fR_f > 0.5f)
                    {
                        return pTB[17];
                    }
                    else
                    {
                        return pTB[16];
                    }
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 16f)
                {
                    if (fR_f > 2.5f)
                    {
                        return pTB[15];
                    }
                    else if (fR_f > 1.5f)
                    {
                        return pTB[14];
                    }
                    else if (fR_f > 0.5f)
                    {
                        return pTB[13];
                    }
                    else
                    {
                        return pTB[12];
                    }
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 8f)
                {
                    // Worked example: f_B = 10 with fR_f = 2.0 lands in the >8 band (base 8) and
                    // the >1.5 step (+2), giving pTB[10]. In arfFloorWithoutPerimeter that entry
                    // is 0.35.
                    if (fR_f > 2.5f)
                    {
                        return pTB[11];
                    }
                    else if (fR_f > 1.5f)
                    {
                        return pTB[10];
                    }
                    else if (fR_f > 0.5f)
                    {
                        return pTB[9];
                    }
                    else
                    {
                        return pTB[8];
                    }
                }
                else if (pBuilding.ResultsParameterBuilding.f_B > 4f)
                {
                    if (fR_f > 2.5f)
                    {
                        return pTB[7];
                    }
                    else if (fR_f > 1.5f)
                    {
                        return pTB[6];
                    }
                    else if (fR_f > 0.5f)
                    {
                        return pTB[5];
                    }
                    else
                    {
                        // For f_B between 4 and 8 with fR_f ≤ 0.5, this reads index 4.
                        return pTB[4];
                    }
                }
                else
                {
                    //  letztes mögliches Ergebnis
                    if (fR_f > 2.5f)
                    {
                        return pTB[3];
                    }
                    else if (fR_f > 1.5f)
                    {
                        return pTB[2];
                    }
                    else if (fR_f > 0.5f)
                    {
                        return pTB[1];
                    }
                    else
                    {
                        // f_B ≤ 4 and fR_f ≤ 0.5, including both inputs left at zero, end here at
                        // the first table entry.
                        return pTB[0];
                    }
                }
            }
        }

        /// <summary>
        /// The bounds here are inclusive (≤ 1.5, ≤ 2.5), unlike the strict &gt; tests on f_B and
        /// fR_f in GetFx. A value of exactly 1.5 picks the _UpTo1_5 table.
        /// </summary>
        private float[] GetDirtPerimeterInsulation(float pR_WD_RD)
        {
            if (pR_WD_RD <= 1.5f)
            {
                return arfDirtPerimeterInsulation_UpTo1_5;

            }
            else if (pR_WD_RD <= 2.5f)
            {
                return arfDirtPerimeterInsulation_UpTo2_5;
            }
            else
            {
                return arfDirtPerimeterInsulation_Above2_5;
            }

        }

        /// <summary>
        /// Uses the same inclusive fR_WD_RD bands as GetDirtPerimeterInsulation, over the perimeter
        /// insulation tables.
        /// </summary>
        private float[] GetPerimeterInsulation(float pR_WD_RD)
        {
            if (pR_WD_RD <= 1.5f)
            {
                return arfPerimeterInsulation_UpTo1_5;
            }
            else if (pR_WD_RD <= 2.5f)
            {
                return arfPerimeterInsulation_UpTo2_5;
            }
            else
            {
                return arfPerimeterInsulation_Above2_5;
            }
        }

        /// <summary>
        /// Uses the same inclusive bands, over the column tables that GetFx uses for 2 m deep
        /// perimeters.
        /// </summary>
        private float[] GetDirtColumn(float pR_WD_RD)
        {
            if (pR_WD_RD <= 1.5f)
            {
                return arfDirtColumn_UpTo1_5;
            }
            else if (pR_WD_RD <= 2.5f)
            {
                return arfDirtColumn_UpTo2_5;
            }
            else
            {
                return arfDirtColumn_Above2_5;
            }
        }

        /// <summary>
        /// The bands here are on f_R_ub. The returned five-entry tables are indexed by f_B only.
        /// </summary>
        private float[] GetWalls(float pR_ub)
        {
            if (pR_ub <= 1.5f)
            {
                return this.arfWalls_UpTo1_5;
            }
            else if (pR_ub <= 2.5f)
            {
                return arfWalls_UpTo2_5;
            }
            else
            {
                return arfWalls_Above2_5;
            }

        }

        /// <summary>
        /// Uses the same f_R_ub bands as GetWalls, returning the five-entry ceiling tables.
        /// </summary>
        private float[] GetCeilings(float pR_ub)
        {
            if (pR_ub <= 1.5f)
            {
                return this.arfCeilings_UpTo1_5;
            }
            else if (pR_ub <= 2.5f)
            {
                return arfCeilings_UpTo2_5;
            }
            else
            {
                return arfCeilings_Above2_5;
            }

        }

        /// <summary>
        /// Uses the same f_R_ub bands, but returns 20-entry tables that GetFx indexes by both f_B
        /// and fR_f.
        /// </summary>
        private float[] GetInnerColum(float pR_ub)
        {
            if (pR_ub <= 1.5f)
            {
                return arfInnerColumn_UpTo1_5;
            }
            else if (pR_ub <= 2.5f)
            {
                return arfInnerColumn_UpTo2_5;
            }
            else
            {
                return arfInnerColumn_Above2_5;
            }
        }


        /// <summary>
        /// Gets the value 1 / pR_f reduced by the inner surface resistance; a given pfU is returned unchanged.
        /// </summary>
        /// <param name="pR_f">The p r_f.</param>
        /// <param name="pR_si">The p r_si.</param>
        /// <param name="pHeatFlowDirection">The p heat flow direction.</param>
        /// <param name="pfU">The p f u.</param>
        /// <returns></returns>
        protected float get_fU(float pR_f, float pR_si, P2Enums.HeatFlowDirection pHeatFlowDirection, float pfU)
        {
            // A positive pfU overrides the calculation and is returned as given.
            if (pfU > 0.0001f)
                return pfU;

            // A zero or negative resistance returns 0 before the division is reached.
            if (pR_f < 0.0001f)
                return 0f;

            float fResult = 0f;
            float fR_si = pR_si;

            //# ohne vorgegebenen Übergangswiderstand wird dieser nach Wärmestromrichtung angesetzt
            if (pR_si < 0.01f)
            {
                // When pR_si is below 0.01, a default surface resistance is taken by heat flow
                // direction. For a direction value outside these three, fR_si keeps the small
                // given pR_si.
                switch (pHeatFlowDirection)
                {
                    case P2Enums.HeatFlowDirection.Horizontal:
                        fR_si = 0.17f;
                        break;
                    case P2Enums.HeatFlowDirection.Up:
                        fR_si = 0.14f;
                        break;
                    case P2Enums.HeatFlowDirection.Down:
                        fR_si = 0.21f;
                        break;
                }
            }

            // Example: pR_f = 2 with Horizontal gives 0.5 − 0.17 = 0.33. pR_f = 5 with Down gives
            // 0.2 − 0.21 < 0, which is raised to 0.01. Past this point the result is never below
            // 0.01.
            fResult = 1.0f / pR_f - fR_si;
            if (fResult < 0.01f)
                fResult = 0.01f;

            return fResult;

        }
    }
}
