using System;
using System.Linq;


using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

namespace DIN18599P4Calculator
{
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDual)]
    [System.Runtime.InteropServices.ComVisible(true)]
    public class P4Calculator : DIN18599P4Calculator.IDIN18599P4Calculator
    {
        internal DIN18599P4Calculator.P4ArtificialLightingCalculator m_ArtificialLightingCalculator;
        internal P4DaylightCalculator m_DaylightCalculator;
        internal P4CheckConsistency m_CheckConsistency;
        internal P4ExpenditureFactor m_CalcExpenditureFactor;
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;
        private float[] FractionDaysPerMonth = new float[12];

        /// <summary>
        /// constructur of P4Calculator
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        public P4Calculator(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            this.theAdditionalInterfaces = pAdditionalInterfaces;

            for (int i = 0; i < 12; i++)
            {
                // Each month's share of a 365-day year. Example: 31/365 ≈ 0.0849. This is used to
                // spread the yearly operating hours over the months.
                FractionDaysPerMonth[i] = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth()[i] / 365f;
            }

            m_ArtificialLightingCalculator = new DIN18599P4Calculator.P4ArtificialLightingCalculator(
            this.theAdditionalInterfaces);
            m_DaylightCalculator = new DIN18599P4Calculator.P4DaylightCalculator(theAdditionalInterfaces);
            m_CheckConsistency = new P4CheckConsistency(theAdditionalInterfaces);
            m_CalcExpenditureFactor = new P4ExpenditureFactor(theAdditionalInterfaces);
        }


        /// <summary>
        /// calculate the generated light 
        /// </summary>
        /// <param name="pZO">zone</param>
        /// <param name="pForEnEV">if true: calculation is performed for EnEV, otherwise for DIN18599</param>
        protected internal virtual void Calculate_Q_L(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, P0Zone l_ZO, System.Boolean pForEnEV, System.Boolean pForEnEV07)
        {
            // no lighting domains
            if (l_ZO.LightingDomains == null || l_ZO.LightingDomains.Count == 0)
                return;

            if (l_ZO.ResultsParameterZone.bIsNonResidentialZone == false)
                return;

            // calculate all lighting domains
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain ld in l_ZO.LightingDomains.Values)
            {
                Calculate_Q_LPerLightingDomain(pBuild, l_ZO, ld, pForEnEV, pForEnEV07);
            }

            // Builds the yearly zone totals only after every domain has added its months.
            l_ZO.P4LightingResults.Q_l_b.AddUp();
            l_ZO.P4LightingResults.Q_l_f.AddUp();
        }

        /// <summary>
        /// calculate the generated light for given lighting domain
        /// </summary>
        /// <param name="pZO">zone</param>
        /// <param name="l_LD">lightinfdomain</param>
        /// <param name="pForEnEV">if true: calculation is performed for EnEV,otherwise for DIN18599</param>
        protected internal void Calculate_Q_LPerLightingDomain(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, P0Zone l_ZO, P4LightingDomain l_LD, bool pForEnEV, bool pForEnEV07)
        {
            float[] fny_p4_M = new float[12];
            float fC_Prae_kon = 0;
            short bMultiplierForTypicalRooms = 1;

            // no lighting domain
            if (l_LD == null)
                return;

            // copy user profile if demanded
            if (l_ZO.UseUserprofileFromZoneForAllLightingDomains == true)
                l_LD.SetUserProfile(l_ZO.BoundaryCondition.UserProfile);
            // copy construction elements if demanded
            if (l_ZO.UseConstructionElementsFromZoneForAllLightingDomains == true
                && l_LD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.Simple2D)
            {
                // The domain's element list is rebuilt from the zone, keeping only the elements
                // that count for this zone's daylight calculation.
                l_LD.ConstructionElements.Clear();
                foreach (P0ConstructionElement ce in l_ZO.ConstructionElements.Values)
                {
                    if (ce.ConsiderIncludedFenestrationSystemsForDaylightCalculation(l_ZO.strObjectID))
                    {
                        l_LD.ConstructionElements.Add(ce);
                    }
                }
            }


            // calculation of intalled power for artificial lighting
            m_ArtificialLightingCalculator.CalculateArtificialLighting(l_LD);

            // for P4 calculation: geometric fraction of artificial and daylight areas
            if (l_LD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.A_TLandF_TL_external)
            {
                // The areas and monthly fractions come from outside this calculator. The geometric
                // daylight calculation is skipped in this mode.
                fny_p4_M = Calculate_Ql_If_AtlandFTLareCalculated_External(pBuild, l_ZO, l_LD);
            }
            else
            {
                // for geometric calculations:
                // prepare region with daylight contribution and calculate geometric fraction
                // - check consistency of geometric data
                // - prepare Construction elements: project in XY-plane 
                // - prepare window bounding box
                // - prepare window bounding polygon
                // - cut room bounding polygon with construction elements to generate projected daylight area
                m_DaylightCalculator.CalculateDaylight(pBuild, l_ZO, l_LD, pForEnEV, pForEnEV07);

                // fraction for daylight from monthly fractions fny*(2-fny)
                fny_p4_M = GetMonthlyPartialLoadFactorDaylight(l_ZO, l_LD);
            }

            // DIN V 18599-4,  7.4.7:  Präsenzsignal
            // for simulation of presence detectors
            fC_Prae_kon = theAdditionalInterfaces.theP4MethodParameters.fC_Prae_kon(l_LD.LightingControl.enumC_prae_kon, l_LD.fC_A, l_ZO.BoundaryCondition.UserProfile.strObjectID);
            l_LD.ResultsParameterLightingDomain.fC_Prae_kon = fC_Prae_kon;

            // DIN V 18599-4:, p. 32, GL. (33)
            float fP = 1 - l_LD.fC_A * l_LD.ResultsParameterLightingDomain.fC_Prae_kon;

            // operating time daytime and night
            if (l_ZO.BoundaryCondition.bUseOperatingTimesFromMainUseInBuilding)
            {
                l_LD.ft_Tag = l_ZO.ResultsParameterZone.ft_day;
                l_LD.ft_Nacht = l_ZO.ResultsParameterZone.ft_night;
            }
            else if (pBuild.GetUserProfile(l_LD.strIDUserProfile) != null)
            {
                l_LD.ft_Tag = pBuild.GetUserProfile(l_LD.strIDUserProfile).ft_day;
                l_LD.ft_Nacht = pBuild.GetUserProfile(l_LD.strIDUserProfile).ft_night;
            }
            else
            {
                l_LD.ft_Tag = l_ZO.ResultsParameterZone.ft_day;
                l_LD.ft_Nacht = l_ZO.ResultsParameterZone.ft_night;
            }

            // DIN V 18599-4, 7.4.7: operating times
            l_LD.t_eff_Tag_KTl = l_LD.ft_Tag * fP;
            l_LD.t_eff_Nacht = l_LD.ft_Nacht * fP;

            // DIN V 18599-4, p. 32 monthly operation time for daytime, eg. (31/365).
            bMultiplierForTypicalRooms = l_LD.sMultiplierForTypicalRooms;

            // A multiplier of 0 or less would wipe out or flip the energy, so it is raised to at
            // least 1.
            if (bMultiplierForTypicalRooms < (short)1)
            {
                bMultiplierForTypicalRooms = (short)1;
            }

            // calculate
            for (int i = 0; i < 12; i++)
            {
                // DIN V 18599-4:, p. 32, GL. (33)
                l_LD.t_eff_Tag_Tl[i] = l_LD.ft_Tag * fny_p4_M[i] * fP;

                // DIN V 18599-4:,  p. 32, GL. (30), (31)
                l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.fValues[i] = l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValues[i] = bMultiplierForTypicalRooms * 0.001f * FractionDaysPerMonth[i] * l_LD.fF_t * l_LD.fp * (l_LD.fA_TL * (l_LD.t_eff_Tag_Tl[i] + l_LD.t_eff_Nacht) + l_LD.fA_k_TL * (l_LD.t_eff_Tag_KTl + l_LD.t_eff_Nacht)) * l_LD.ResultsParameterLightingDomain.fF_KL;

                // Domain results are added onto the zone totals, so the zone monthly values must
                // be reset before a new run or domains will be counted twice.
                l_ZO.P4LightingResults.Q_l_b.fValues[i] = l_ZO.P4LightingResults.Q_l_b.fValues[i] + l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.fValues[i];
                l_ZO.P4LightingResults.Q_l_f.fValues[i] = l_ZO.P4LightingResults.Q_l_f.fValues[i] + l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValues[i];
            }

            l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.AddUp();
            l_LD.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.AddUp();
        }

        /// <summary>
        /// calculate internal light from Fs,
        /// if areas for calculation are available from external module
        /// </summary>
        private float[] Calculate_Ql_If_AtlandFTLareCalculated_External(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuild, P0Zone l_ZO, P4LightingDomain l_LD)
        {
            // daytime operation, artificial lighting area greater 0
            if (l_LD.fA_TL_design < 0.0001f && this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, l_LD.strObjectID, l_LD.strName, (short)29, "P4_Calculator_Error_0007", true);
            }

            // Totals the monthly design fractions so that an all-zero year can be detected.
            l_LD.F_TL_design.AddUp();

            // only with significant daytime
            if (l_LD.F_TL_design.fValue < 0.0001f && this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, l_LD.strObjectID, l_LD.strName, (short)29, "P4_Calculator_Error_0008", true);
            }

            // artificial lighting area greater than area of lighting domain
            if (l_LD.fA_TL_design > l_LD.fA)
            {
                if (this.theAdditionalInterfaces.theEvents != null)
                {
                    this.theAdditionalInterfaces.theEvents.TriggerError(pBuild.strObjectID, l_LD.strObjectID, l_LD.strName, (short)29, "P4_Calculator_Error_0009", true);
                }
            }
            else
            {
                // actual areas for calculation
                l_LD.fA_TL = l_LD.fA_TL_design;
                // The area not lit by daylight is whatever remains of the domain area. It is set
                // only when the design daylight area fits inside the domain; otherwise fA_TL and
                // fA_k_TL keep their earlier values.
                l_LD.fA_k_TL = l_LD.fA - l_LD.fA_TL_design;
            }

            // external calculation
            if (this.theAdditionalInterfaces.theEvents != null)
            {
                this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuild.strObjectID, l_LD.strObjectID, l_LD.strName, (short)28, "P4_Calculator_Warning_0004");
            }

            // fraction
            float[] result = new float[12];
            for (int i = 0; i < 12; i++)
            {
                // The monthly design fractions are used directly as the daylight factors, without
                // the capping applied in MonthlyRedistribution.
                result[i] = l_LD.F_TL_design[i];
            }

            return result;
        }

        /// <summary>
        /// calculation of the daylight factors.
        /// </summary>
        /// <param name="pZone"></param>
        /// <param name="pLD"></param>
        protected internal virtual float[] GetMonthlyPartialLoadFactorDaylight(P0Zone pZone, P4LightingDomain pLD)
        {
            // reset
            pLD.ResultsParameterLightingDomain.fC_TL_kon = 0.0f;

            float[] fny_mth = new float[12];
            float[] fny_p4_mth_FsInDL_MW = new float[12];

            float fSum_A_TL_FsInDL = 0.0f;

            // initialize
            for (int i = 0; i < 12; i++)
            {
                fny_mth[i] = 0;
            }

            // artificial lighting areas in zone?
            if (pLD.fA_TL > 0.0f)
            {
                // fenestration system substitutes of simple 2D mode
                if (pLD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.Simple2D)
                {
                    // loop over all window surfaces
                    if (pLD.alFsSubstitutesForSimple2D != null)
                    {
                        foreach (P4FenestrationSystemSubstituteForSimple2D fs in pLD.alFsSubstitutesForSimple2D)
                        {
                            if (fs.DaylightArea == null)
                                continue;

                            // fraction of artificial light areas
                            pLD.ResultsParameterLightingDomain.fC_TL_kon = this.theAdditionalInterfaces.theP4MethodParameters.fC_TL_kon(fs.DaylightArea.iDaylightPenetrationClassification, this.theAdditionalInterfaces.theP4MethodParameters.MapE_M(pLD.ResultsParameterLightingDomain.fE_m), pLD.LightingControl.enumDaylightDependingControl) * fs.DaylightArea.fC_TL_Vers;

                            // fraction of contributed light areas
                            fny_p4_mth_FsInDL_MW = this.MonthlyRedistribution(pLD.strObjectID, fs.strObjectID, fs.strName, false, fs.ShadingSystem, pLD.ResultsParameterLightingDomain.fC_TL_kon, fs.enumOrientation);

                            // sum areas
                            fSum_A_TL_FsInDL = fSum_A_TL_FsInDL + fs.DaylightArea.fA_TL;

                            // monthly fraction
                            for (int i = 0; i < 12; i++)
                            {
                                // DIN V 18599-4, 7.4.1.4, GL. (30)
                                fny_mth[i] = fny_mth[i] + (1 - fny_p4_mth_FsInDL_MW[i]) * fs.DaylightArea.fA_TL;
                            }
                        }
                    }
                }
                else // calculate daylight contribution in mode polygonal 
                {
                    // loop over all construction element with window surfaces (in source material or glass)
                    if (pLD.ConstructionElements != null)
                    {
                        // loop over all construction element
                        foreach (P0ConstructionElement ce in pLD.ConstructionElements)
                        {
                            // only consider the construction elements as demanded
                            if (ce.ConsiderIncludedFenestrationSystemsForDaylightCalculation(pLD.ParentZone.strObjectID) == true)
                            {
                                // fenestration system available in construction element
                                if (ce.FenestrationSystems != null)
                                {
                                    // loop over all fenestration systems
                                    foreach (P0FenestrationSystem fs in ce.FenestrationSystems)
                                    {
                                        if (fs.DaylightArea == null)
                                            continue;

                                        // fraction of artificial light areas
                                        bool illuminated_from_side;
                                        // Dome and shed rooflights are passed with the flag set;
                                        // all other fenestration systems are passed without it.
                                        illuminated_from_side = false;
                                        if (fs is DIN18599DataModel.P0GeneralModel.P0RoofLightDome)
                                        {
                                            illuminated_from_side = true;
                                        }

                                        if (fs is DIN18599DataModel.P0GeneralModel.P0RoofLightShed)
                                        {
                                            illuminated_from_side = true;
                                        }

                                        // fC_TL_kon is overwritten for each fenestration system,
                                        // so after the loop the result keeps only the value of the
                                        // last one handled.
                                        pLD.ResultsParameterLightingDomain.fC_TL_kon = this.theAdditionalInterfaces.theP4MethodParameters.fC_TL_kon(fs.DaylightArea.iDaylightPenetrationClassification, this.theAdditionalInterfaces.theP4MethodParameters.MapE_M(pLD.ResultsParameterLightingDomain.fE_m), pLD.LightingControl.enumDaylightDependingControl) * fs.DaylightArea.fC_TL_Vers;

                                        // orientation
                                        short nOrientation = ce.enumOptionalOrientationOfFenestrationSystemsForCalculationAccordingPart4;
                                        // The optional part 4 orientation takes precedence; the
                                        // element's own orientation is used only when the optional
                                        // one is None.
                                        if (nOrientation == (short)DIN18599DataModel.DIN18599Enumerations.P0Enums.Orientations.NotDefined)
                                            nOrientation = ce.enumOrientation;

                                        // fraction of contributed light areas
                                        fny_p4_mth_FsInDL_MW = this.MonthlyRedistribution(pLD.strObjectID, fs.strObjectID, fs.strName, illuminated_from_side, fs.ShadingSystem, pLD.ResultsParameterLightingDomain.fC_TL_kon, nOrientation);

                                        // sum areas
                                        fSum_A_TL_FsInDL = fSum_A_TL_FsInDL + fs.DaylightArea.fA_TL;

                                        // monthly fraction
                                        for (int i = 0; i < 12; i++)
                                        {
                                            // DIN V 18599-4, 7.4.1.4, GL. (30)
                                            fny_mth[i] = fny_mth[i] + (1 - fny_p4_mth_FsInDL_MW[i]) * fs.DaylightArea.fA_TL;
                                        }
                                    }
                                }
                            }

                        }
                    }
                }

                // DIN V 18599-4, 7.4.1.4, GL. (30)
                for (int i = 0; i < 12; i++)
                {
                    // move fraction to partial task area of weighted area
                    fny_mth[i] = fny_mth[i] / fSum_A_TL_FsInDL;
                }
            }
            else
            {
                // no artificial light area, daytime not interpretable
                for (int i = 0; i < 12; i++)
                {
                    // Without an artificial-light area near daylight, every month uses full
                    // artificial-light time, so the daylight reduction is neutral.
                    fny_mth[i] = 1.0f;
                }
            }

            return fny_mth;
        }

        /// <summary>
        /// calculate from factor for one year the monthly factors
        /// </summary>
        /// <param name="pLD_ID">lighting domain (for events)</param>
        /// <param name="pFs_id">fs (for events)</param>
        /// <param name="pFs_Name">fs (for events)</param>
        /// <param name="bIsRooflight">rooflight</param>
        /// <param name="pShadingSystem">optional</param>
        /// <param name="pfC_TL"></param>
        /// <param name="pOrientation">south-west.. (/pi/4)</param>
        /// <returns></returns>
        protected float[] MonthlyRedistribution(string pLD_ID, string pFs_id, string pFs_Name
            , bool bIsRooflight, P0ShadingSystem pShadingSystem, float pfC_TL, short pOrientation)
        {
            float[] fny_mth = new float[12];
            float f1 = 0.0f;
            int c11 = 0;
            short shading_type;
            bool l2 = true;

            if (pShadingSystem != null)
            {
                shading_type = pShadingSystem.iType;
            }
            else
            {
                // no shading
                shading_type = (short)DIN18599DataModel.DIN18599MethodParameters.P4Lighting.P4StaticDefinitions.FenestrationShadingType.NoShading;
            }

            for (int i = 0; i < 12; i++)
            {
                // Each monthly factor is the yearly control factor times the month's share from
                // the method parameters, so values above 1 can occur before the limit below.
                fny_mth[i] = pfC_TL * this.theAdditionalInterfaces.theP4MethodParameters.fny_mth(pLD_ID, pFs_id, pFs_Name, bIsRooflight, shading_type, pOrientation, (short)i);
            }

            // to avoid factor > 1
            while (l2)
            {
                l2 = false;
                c11 = 0;
                f1 = 0.0f;

                for (int i = 0; i < 12; i++)
                {
                    // the factor is limited to a maximum value of 1
                    if (fny_mth[i] > 1)
                    {
                        f1 = f1 + (fny_mth[i] - 1.0f);
                        fny_mth[i] = 1.0f;
                        c11++;
                        l2 = true;
                    }
                }

                if (l2)
                {
                    for (int i = 0; i < 12; i++)
                    {
                        // the factor is limited to a maximum value of 1
                        // adaption of months whose values were not limited
                        if (fny_mth[i] < 1)
                        {
                            // Spreads the clipped excess evenly over the months still below 1.
                            // Example: one month at 1.3 and eleven below 1 gives each of those
                            // eleven 0.3/11 more. This can push another month over 1, so the outer
                            // loop repeats until no month exceeds 1. If all twelve are clipped,
                            // c11 is 12, but this branch never adds to a month at 1.
                            fny_mth[i] = fny_mth[i] + f1 / (float)(12 - c11);
                        }
                    }
                }
            }

            return fny_mth;
        }


        /// <summary>
        /// calcualte installed electric power for artificial lighting
        /// </summary>
        public void CalculateInstalledPowerInLightingDomain(P4LightingDomain pLD)
        {
            try
            {
                m_ArtificialLightingCalculator.CalculateArtificialLighting(pLD);
            }
            catch (System.Exception e)
            {
                // Internal exceptions are not reported again here. Any other exception is sent as
                // a general error; all exceptions are swallowed.
                if (!(e is DIN18599DataModel.DIN18599EventHandling.DIN18599InternalException))
                {
                    if (this.theAdditionalInterfaces.theEvents != null)
                    {
                        this.theAdditionalInterfaces.theEvents.TriggerError((short)42, "general_error_0001", e.Source + ": " + e.Message + "\r\n" + e.StackTrace, false);
                    }
                }
            }

        }

        public void CheckLightingDomainAndGetParameters(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
        {
            // no lighting domains
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == false)
                return;

            // calculate all lighting domains
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain ld in pZone.LightingDomains.Values)
            {
                m_CheckConsistency.CheckLightingDomainAndGetParameters(pBuilding, pZone, ld);
            }
        }

        /// <summary>
        /// This method will calculate and return the area of the polygonial lighting domain of pLD
        /// independed of other daylight stuff.
        /// </summary>
        /// <param name="pLD"></param>
        /// <returns></returns>
        public System.Single GetAreaOfPolygonalLightingDomain(P4LightingDomain pLD)
        {
            try
            {
                if (pLD == null)
                    return -1;

                // Only polygonal domains have an area here. The other modes and any failure return
                // -1, so callers must treat a negative value as "no area".
                if (pLD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.Simple2D)
                {
                    return -1; // only polygonial
                }

                if (pLD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.Simple)
                {
                    return -1; // only polygonial
                }

                if (pLD.enumMode == (short)DIN18599DataModel.DIN18599Enumerations.P4Enums.OperationMode.A_TLandF_TL_external)
                {
                    return -1; // only polygonial
                }

                // check consistency of geometric data
                m_DaylightCalculator.CheckConsistency(pLD);
                pLD.BoundingPolygon = m_DaylightCalculator.BuildBoundingPolygon(pLD, pLD.ConstructionElements);
                // Stores the computed area on the domain, overwriting fA as a side effect.
                pLD.fA = pLD.BoundingPolygon.Area();

                return pLD.fA;
            }
            catch
            {
                return -1;
            }
        }

        /// <summary>
        /// calculate electric  expenditure factor
        /// </summary>
        protected internal void CalculateExpenditureFactor(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone)
        {
            // no lighting domains
            if (pZone.ResultsParameterZone.bIsNonResidentialZone == false)
                return;

            // calculate all lighting domains
            foreach (DIN18599DataModel.P4Lighting.P4LightingDomain ld in pZone.LightingDomains.Values)
            {
                m_CalcExpenditureFactor.CalculateExpenditureFactor(pBuilding, pZone, ld);
            }
        }
    }

}
