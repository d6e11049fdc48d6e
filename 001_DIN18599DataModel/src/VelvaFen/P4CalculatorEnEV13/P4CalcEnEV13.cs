/*
 * Supplies the EnEV13 lighting calculator, which differs from the 2011 one only in its consistency
 * check. That check fills each lighting domain's result parameters from a user profile: the
 * maintenance factor pair fWF and fk_WF, the illuminance fE_m and, for constant lighting control,
 * fF_KL.
 */
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using QuavoNix.P4Calculator2011;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;

namespace VelvaFen.P4CalculatorEnEV13
{
    public class P4CalcEnEV13 : P4Calc2011
    {
        public P4CalcEnEV13(AdditionalInterfaces pAdditionalInterfaces)
          : base(pAdditionalInterfaces)
        {
            m_CheckConsistency = new P4CheckConsistencyEnEV13(pAdditionalInterfaces);
        }
    }

    internal class P4CheckConsistencyEnEV13 : P4CheckConsistency2011
    {
        protected internal P4CheckConsistencyEnEV13(AdditionalInterfaces pAdditionalInterfaces)
          : base(pAdditionalInterfaces)
        {
        }

        protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            string str1 = "";
            pLD.ResultsParameterLightingDomain.Reset();
            // The domain's own profile ID is preferred. Without one, a warning is raised for
            // non-reference buildings when events are available, and the zone's profile ID is used
            // instead. If the zone has none either, the domain keeps its reset results.
            str1 = pLD.strIDUserProfile;
            if (str1 == null || str1 == "")
            {
                if (!pBuilding.IsReferenceBuilding && theAdditionalInterfaces.theEvents != null)
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pLD.strObjectID, pLD.strName, 43, "EnEV_Warning_0007");
                if ((P0BaseClass)pZone.BoundaryCondition.UserProfile == (P0BaseClass)null)
                    return;
                str1 = pZone.BoundaryCondition.UserProfile.strObjectID;
            }
            // Kitchen, workshop and hall profile IDs get fWF 0.6 and fk_WF 1.12. Every other ID,
            // including unknown ones, gets 0.8 and 0.84.
            switch (str1)
            {
                case "u14_kitchen_in_nonresidental_buildings":
                case "u15_kitchen_prearrangement_storage":
                case "u22_workshop_assembly_production":
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                case "u22_2_CommercialAndIndustrialHall_FineWork":
                case "u22_3_CommercialAndIndustrialHall_FineWork":
                case "u22_2_CommercialAndIndustrialHall_MediumWork":
                    pLD.ResultsParameterLightingDomain.fWF = 0.6f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.12f;
                    break;
                default:
                    pLD.ResultsParameterLightingDomain.fWF = 0.8f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 0.84f;
                    break;
            }
            P10UserProfile pUserProfile = pBuilding.GetUserProfile(str1);
            float fE_m = 0.0f;
            bool bAlternativeValueRule = false;
            // An ID with no matching profile falls back to an illuminance of 300.
            if ((P0BaseClass)pUserProfile == (P0BaseClass)null)
                fE_m = 300f;
            else
                fE_m = pUserProfile.fE_m;
            // This rule applies only to standard profiles and only when the zone enables it. For
            // u06 and u07 profiles, the design value and then the zone's alternative value, each
            // if positive, override the profile value, capped at 1500 for u06 and 1000 for u07.
            // Example: u07 with design 800 and alternative 1200 gives 1200, capped to 1000.
            if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && (P0BaseClass)pUserProfile != (P0BaseClass)null && pUserProfile.bIsStandardProfile)
            {
                if (pUserProfile.strObjectID.StartsWith("u06"))
                {
                    bAlternativeValueRule = true;
                    if (pLD.fE_m_design > 0.0)
                        fE_m = pLD.fE_m_design;
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.0)
                        fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    if (fE_m > 1500.0)
                        fE_m = 1500f;
                }
                if (pUserProfile.strObjectID.StartsWith("u07"))
                {
                    bAlternativeValueRule = true;
                    if (pLD.fE_m_design > 0.0)
                        fE_m = pLD.fE_m_design;
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.0)
                        fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    if (fE_m > 1000.0)
                        fE_m = 1000f;
                }
            }
            pLD.ResultsParameterLightingDomain.fE_m = fE_m;
            if (pLD.bHasConstantLightingControlMode)
            {
                // Example: fC_KLR 1 and fWF 0.8 give 1 - 0.5 × 1 × 0.2 = 0.9. A result below
                // 0.0001 is replaced by 1.
                pLD.ResultsParameterLightingDomain.fF_KL = 1f - 0.5f * pLD.fC_KLR * (1f - pLD.ResultsParameterLightingDomain.fWF);
                if (pLD.ResultsParameterLightingDomain.fF_KL < 0.0001f)
                    pLD.ResultsParameterLightingDomain.fF_KL = 1f;
            }
            else
            {
                pLD.ResultsParameterLightingDomain.fF_KL = 1f;
            }
            // Unless the u06/u07 rule above has set it, the illuminance is set again: a design
            // value wins, otherwise the profile chosen above is looked up again, or 300 is used if
            // there is none.
            if (!bAlternativeValueRule && pLD.fE_m_design > 0.0)
            {
                pLD.ResultsParameterLightingDomain.fE_m = pLD.fE_m_design;
            }
            else if (!bAlternativeValueRule)
            {
                pUserProfile = pBuilding.GetUserProfile(str1);
                if ((P0BaseClass)pUserProfile == (P0BaseClass)null)
                    pLD.ResultsParameterLightingDomain.fE_m = 300f;
                else
                    pLD.ResultsParameterLightingDomain.fE_m = pUserProfile.fE_m;
            }
        }
    }
}
