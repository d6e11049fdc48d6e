using BeldeRen;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

namespace SyraTia.P4Calculator2018
{
    /// <summary>
    /// Calculator for DIN V 18599-4:2018; it differs from its base only in the consistency checker
    /// it installs.
    /// </summary>
    public class P4Calc2018 : DIN18599P4Calculator.P4Calculator
    {
        public P4Calc2018(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            // Replaces the base consistency checker so the 2018 maintenance factors apply.
            this.m_CheckConsistency = new P4CheckConsistency(pAdditionalInterfaces);
        }
    }

    internal class P4CheckConsistency : DIN18599P4Calculator.P4CheckConsistency
    {
        internal P4CheckConsistency(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Sets maintenance factor, maintained illuminance, constant-illuminance factor and usage
        /// factor of one lighting domain from its user profile, falling back to the zone's profile.
        /// </summary>
        protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            pLD.ResultsParameterLightingDomain.Reset();
            string strIDUserProfile = pLD.strIDUserProfile;
            if (strIDUserProfile == null || strIDUserProfile == "")
            {
                if (!pBuilding.IsReferenceBuilding && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pLD.strObjectID, pLD.strName, 43, "EnEV_Warning_0007");
                // With no profile on domain or zone only the reset results remain.
                if (pZone.BoundaryCondition.UserProfile == null)
                    return;
                strIDUserProfile = pZone.BoundaryCondition.UserProfile.strObjectID;
            }

            // DIN V 18599-4 Table F.5: kitchens and workshops 0.6 (k_WF 1.33), all others 0.8
            switch (strIDUserProfile)
            {
                case "u14_kitchen_in_nonresidental_buildings":
                case "u15_kitchen_prearrangement_storage":
                case "u22_workshop_assembly_production":
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                case "u22_2_CommercialAndIndustrialHall_FineWork":
                case "u22_3_CommercialAndIndustrialHall_FineWork":
                case "u22_2_CommercialAndIndustrialHall_MediumWork":
                    pLD.ResultsParameterLightingDomain.fWF = 0.6f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.33f;
                    break;
                default:
                    pLD.ResultsParameterLightingDomain.fWF = 0.8f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.0f;
                    break;
            }

            P10UserProfile theUserProfile = pBuilding.GetUserProfile(strIDUserProfile);
            // Without a user profile the maintained illuminance defaults to 300.
            float fE_m = (theUserProfile == null) ? 300f : theUserProfile.fE_m;
            if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && theUserProfile != null && theUserProfile.bIsStandardProfile)
            {
                // u06 profiles are capped at 1500, u07 profiles at 1000; the zone value overrides
                // the design value when both are given.
                float fMax = theUserProfile.strObjectID.StartsWith("u06") ? 1500f : (theUserProfile.strObjectID.StartsWith("u07") ? 1000f : 0f);
                if (fMax > 0f)
                {
                    if (pLD.fE_m_design > 0f)
                        fE_m = pLD.fE_m_design;
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0f)
                        fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    if (fE_m > fMax)
                        fE_m = fMax;
                }
            }
            if (fE_m < 0f)
                fE_m = 0f;
            pLD.ResultsParameterLightingDomain.fE_m = fE_m;

            // Gleichung (36); a result of about zero falls back to 1, meaning no reduction.
            pLD.ResultsParameterLightingDomain.fF_KL = 1f;
            if (pLD.bHasConstantLightingControlMode)
            {
                pLD.ResultsParameterLightingDomain.fF_KL = 1f - 0.5f * pLD.fC_KLR * (1f - pLD.ResultsParameterLightingDomain.fWF);
                if (pLD.ResultsParameterLightingDomain.fF_KL < 0.0001f)
                    pLD.ResultsParameterLightingDomain.fF_KL = 1f;
            }

            // Residential zones or zones without profile keep the neutral usage factor 1; a
            // non-residential factor below 0.1 counts as unset.
            pLD.ResultsParameterLightingDomain.fk_VB = 1f;
            if (theUserProfile != null && theUserProfile.bIsNonResidential)
            {
                if (theUserProfile.fk_VB < 0.1f)
                {
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pZone.strObjectID, pLD.strObjectID, pLD.strName, 28, "P4_Calculator_Warning_0005");
                }
                else
                    pLD.ResultsParameterLightingDomain.fk_VB = theUserProfile.fk_VB;
            }
        }
    }
}
