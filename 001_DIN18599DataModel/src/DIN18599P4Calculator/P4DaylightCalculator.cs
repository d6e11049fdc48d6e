using System;
using System.Collections;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

namespace DIN18599P4Calculator
{
    /// <summary>
    /// Tageslichtberechnung eines Beleuchtungsbereichs nach DIN V 18599-4: the daylit area of every
    /// facade window (or Simple2D substitute) and rooflight, its daylight supply through
    /// P4DaylightVerticalFacades / P4DaylightRooflights, and the split of the domain area into the
    /// daylit part A_TL and the part without daylight A_KTL.
    /// </summary>
    internal class P4DaylightCalculator
    {
        #region Members
        internal AdditionalInterfaces theAdditionalInterfaces;
        internal P4DaylightVerticalFacades m_VerticalFacades;
        internal P4DaylightRooflights m_Rooflights;
        #endregion

        #region Initialization
        //Konstruktor
        internal P4DaylightCalculator(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
            m_VerticalFacades = new P4DaylightVerticalFacades(pAdditionalInterfaces);
            m_Rooflights = new P4DaylightRooflights(pAdditionalInterfaces);
        }
        #endregion

        #region Main
        /// <summary>
        /// Checks the geometric data of a polygonal lighting domain: room depth, room width and a
        /// room height above the working plane are needed. A failure is reported as an error that
        /// stops the calculation of the domain.
        /// </summary>
        protected internal void CheckConsistency(P4LightingDomain pLD)
        {
            if (pLD.fa_R < 0.0001f || pLD.fb_R < 0.0001f)
                ReportGeometryError(pLD, "Raumtiefe a_R und Raumbreite b_R des Beleuchtungsbereichs müssen größer 0 sein.");
            if (pLD.fh_R - pLD.fh_Ne < 0.0001f)
                ReportGeometryError(pLD, "Die Raumhöhe h_R muss über der Höhe der Nutzebene h_Ne liegen.");
        }

        /// <summary>
        /// Floor polygon of the domain in the XY plane: the room of depth a_R (y direction, away from
        /// the facade) and width b_R (x direction, along the facade). The facades of the domain are
        /// the construction elements given; the rectangle is the same for each of them.
        /// </summary>
        protected internal P4BoundingPolygon BuildBoundingPolygon(P4LightingDomain pLD, ArrayList pConstructionElements)
        {
            P4BoundingPolygon lPolygon = new P4BoundingPolygon();
            lPolygon.Add(0f, 0f);
            lPolygon.Add(pLD.fb_R, 0f);
            lPolygon.Add(pLD.fb_R, pLD.fa_R);
            lPolygon.Add(0f, pLD.fa_R);
            return lPolygon;
        }

        /// <summary>
        /// Calculates the daylit areas and daylight supply of the domain. In mode Simple2D the
        /// facade substitutes are built from the construction elements of the domain first. The
        /// daylit area of the domain is the sum of the areas of its windows, limited to the domain
        /// area; the rest is A_KTL. The domain's supply factor C_TL,Vers is the mean of the windows'
        /// factors weighted by their daylit areas.
        /// </summary>
        protected internal void CalculateDaylight(DIN18599Building pBuild, P0Zone pZone, P4LightingDomain pLD, bool pForEnEV, bool pForEnEV07)
        {
            float fE_m = pLD.ResultsParameterLightingDomain.fE_m;
            float fSum_A_TL = 0f;
            float fSum_C_TL = 0f;

            if (pLD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.Simple2D)
            {
                pLD.alFsSubstitutesForSimple2D.Clear();
                foreach (P0ConstructionElement ce in pLD.ConstructionElements)
                {
                    if (!ce.ConsiderIncludedFenestrationSystemsForDaylightCalculation(pZone.strObjectID) || !HasFacadeWindow(ce))
                        continue;
                    pLD.alFsSubstitutesForSimple2D.Add(new P4FenestrationSystemSubstituteForSimple2D(pLD, ce));
                }

                foreach (P4FenestrationSystemSubstituteForSimple2D fs in pLD.alFsSubstitutesForSimple2D)
                {
                    SetDaylightAreaVertical(pLD, fs.DaylightArea, fs.Origin == null ? 0f : fs.Origin.Y, fs.fh, fs.fw);
                    m_VerticalFacades.Calculate_C_TL_Vers_Vertical_Simple2D(pBuild, pLD, fs, pLD.fh_Ne, fs.enumOrientation, fE_m, pForEnEV, pForEnEV07);
                    fSum_A_TL += fs.DaylightArea.fA_TL;
                    fSum_C_TL += fs.DaylightArea.fA_TL * fs.DaylightArea.fC_TL_Vers;
                }
            }
            else
            {
                foreach (P0ConstructionElement ce in pLD.ConstructionElements)
                {
                    if (!ce.ConsiderIncludedFenestrationSystemsForDaylightCalculation(pZone.strObjectID) || ce.FenestrationSystems == null)
                        continue;

                    // The optional part 4 orientation takes precedence over the element's own.
                    short nOrientation = ce.enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4;
                    if (nOrientation == 9)
                        nOrientation = ce.enumOrientation;

                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                    {
                        if (fs.DaylightArea == null)
                            fs.DaylightArea = new P0DaylightArea();

                        if (fs is P0RoofLightDome || fs is P0RoofLightShed)
                        {
                            SetDaylightAreaRooflight(pLD, fs.DaylightArea, fs.fh, fs.fw);
                            float fk = (pLD.enumRoomIndex == 1) ? pLD.fk_AL : new P4Functions().fk(pLD.fa_R, pLD.fb_R, pLD.fh_R, pLD.fh_Ne);
                            m_Rooflights.Calculate_C_TL_Vers_RL(pBuild, pLD, fs, pLD.fh_Ne, nOrientation, ce.fIncline, fE_m, fk, pForEnEV, pForEnEV07);
                        }
                        else
                        {
                            SetDaylightAreaVertical(pLD, fs.DaylightArea, fs.Origin == null ? 0f : fs.Origin.Y, fs.fh, fs.fw);
                            m_VerticalFacades.Calculate_C_TL_Vers_Vertical(pBuild, pLD, fs, pLD.fh_Ne, nOrientation, fE_m, pForEnEV, pForEnEV07);
                        }
                        fSum_A_TL += fs.DaylightArea.fA_TL;
                        fSum_C_TL += fs.DaylightArea.fA_TL * fs.DaylightArea.fC_TL_Vers;
                    }
                }
            }

            // The daylit areas of several windows may overlap; the domain cannot be lit on more
            // than its own area.
            pLD.fA_TL = Math.Min(fSum_A_TL, pLD.fA);
            pLD.fA_k_TL = pLD.fA - pLD.fA_TL;
            pLD.fC_TL_Vers = (fSum_A_TL > 0.0001f) ? fSum_C_TL / fSum_A_TL : 0f;
        }
        #endregion

        #region Daylit areas
        /// <summary>
        /// Daylit area in front of a facade window: depth a_TL = 2.5 (h_St - h_Ne) with the lintel
        /// height h_St = sill height + window height, not deeper than the room; width = window width
        /// plus half the depth, not wider than the room. Example: sill 0.9 m, window 1.5 m, h_Ne
        /// 0.8 m, window width 2 m gives a_TL = 4 m, b_TL = 4 m and A_TL = 16 m².
        /// </summary>
        private void SetDaylightAreaVertical(P4LightingDomain pLD, P0DaylightArea pArea, float pSillHeight, float pHeight, float pWidth)
        {
            float fa_TL = Math.Max(0f, 2.5f * (pSillHeight + pHeight - pLD.fh_Ne));
            if (pLD.fa_R > 0.0001f)
                fa_TL = Math.Min(fa_TL, pLD.fa_R);
            float fb_TL = pWidth + fa_TL / 2f;
            if (pLD.fb_R > 0.0001f)
                fb_TL = Math.Min(fb_TL, pLD.fb_R);
            pArea.fa_TL = fa_TL;
            pArea.fA_TL = fa_TL * fb_TL;
        }

        /// <summary>
        /// Daylit area under a rooflight: the opening widened on every side by 0.7 (h_R - h_Ne), not
        /// larger than the room.
        /// </summary>
        private void SetDaylightAreaRooflight(P4LightingDomain pLD, P0DaylightArea pArea, float pLength, float pWidth)
        {
            float fe = Math.Max(0f, 0.7f * (pLD.fh_R - pLD.fh_Ne));
            float fa_TL = pLength + 2f * fe;
            float fb_TL = pWidth + 2f * fe;
            if (pLD.fa_R > 0.0001f)
                fa_TL = Math.Min(fa_TL, pLD.fa_R);
            if (pLD.fb_R > 0.0001f)
                fb_TL = Math.Min(fb_TL, pLD.fb_R);
            pArea.fa_TL = fa_TL;
            pArea.fA_TL = fa_TL * fb_TL;
        }

        private bool HasFacadeWindow(P0ConstructionElement pCE)
        {
            if (pCE.FenestrationSystems == null)
                return false;
            foreach (P0FenestrationSystem fs in pCE.FenestrationSystems)
            {
                if (!(fs is P0RoofLightDome) && !(fs is P0RoofLightShed))
                    return true;
            }
            return false;
        }

        private void ReportGeometryError(P4LightingDomain pLD, string pInfo)
        {
            if (theAdditionalInterfaces != null && theAdditionalInterfaces.theEvents != null)
                theAdditionalInterfaces.theEvents.TriggerError(pLD.strObjectID, pLD.strName, 29, "P4_Calculator_Error_0005", pInfo, true);
        }
        #endregion
    }
}
