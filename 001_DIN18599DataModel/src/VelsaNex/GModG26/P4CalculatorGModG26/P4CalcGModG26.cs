/*
 * Gives each lighting domain its maintenance factor, maintained illuminance, control factor and
 * k_VB from its user profile, replacing the 2018 P4 consistency check. P4CalcGModG26 only installs
 * this checker. The check resets the domain's results, resolves the profile ID with the zone's
 * profile as fallback, and fills the fields in a fixed order, since fF_KL needs the maintenance
 * factor chosen first.
 */
using System;
using BeldeRen;
using DIN18599DataModel.P4Lighting;
using DIN18599DataModel.P0GeneralModel;

namespace VelsaNex.GModG26.P4CalculatorGModG26
{
    public class P4CalcGModG26 : SyraTia.P4Calculator2018.P4Calc2018
    {
        public P4CalcGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
            m_CheckConsistency = new P4CheckConsistencyGModG26(pAdditionalInterfaces);
        }
    }

    class P4CheckConsistencyGModG26 : SyraTia.P4Calculator2018.P4CheckConsistency
    {

        protected internal P4CheckConsistencyGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            string idUP = "";
            float WF = 0.8f;
            pLD.ResultsParameterLightingDomain.Reset();

            idUP = pLD.strIDUserProfile;
            // A missing profile ID triggers a warning only for non-reference buildings when events
            // are available, and the zone's profile is used instead. If the zone has none either,
            // the method returns with the results still reset.
            if (idUP == null || idUP == "")
            {
                if ((!pBuilding.IsReferenceBuilding) && (theAdditionalInterfaces.theEvents != null))
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pLD.strObjectID, pLD.strName, 43, "EnEV_Warning_0007");
                }

                if (pZone.BoundaryCondition.UserProfile == null)
                    return;

                idUP = pZone.BoundaryCondition.UserProfile.strObjectID;
            }

            // The listed kitchen, workshop and hall profiles get maintenance factor 0.6 with k_WF
            // 1.33, and all others 0.8 with 1.0. The local WF keeps the chosen value for fF_KL
            // below.
            switch (idUP)
            {
                case ("u14_kitchen_in_nonresidental_buildings"):
                case ("u15_kitchen_prearrangement_storage"):
                case ("u22_workshop_assembly_production"):
                case ("u22_1_CommercialAndIndustrialHall_RoughWork"):
                case ("u22_2_CommercialAndIndustrialHall_FineWork"):
                case ("u22_3_CommercialAndIndustrialHall_FineWork"):
        case ("u22_2_CommercialAndIndustrialHall_MediumWork"):
                    WF = 0.6f;
                    pLD.ResultsParameterLightingDomain.fWF = 0.6f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.33f;
                    break;
                default:
                    pLD.ResultsParameterLightingDomain.fWF = 0.8f;
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.0f;
                    break;
            }

            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile UP = pBuilding.GetUserProfile(idUP);

            float E_m = 0.0f;
            // An ID with no matching profile falls back to an E_m of 300.
            if (UP == null)
            {
                E_m = 300.0f;
            }
            else
            {
                E_m = UP.fE_m;
            }

            // Overrides apply only to standard profiles whose ID starts with u06 or u07, and only
            // when the zone asks for an alternative value. A positive design value is taken first
            // and a positive zone value replaces it; E_m is then capped at 1500 or 1000.
            if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && UP != null && UP.bIsStandardProfile)
            {
                if (UP.strObjectID.StartsWith("u06"))
                {
                    // GEG auch dann zu Lighting_0147 und fE_m_design ist möglich
                    if (pLD.fE_m_design > 0.0f)
                    {
                        E_m = pLD.fE_m_design;
                    }
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.0f)
                    {
                        E_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    }
                    if (E_m > 1500.0f) E_m = 1500.0f;
                }
                if (UP.strObjectID.StartsWith("u07"))
                {
                    if (pLD.fE_m_design > 0.0f)
                    {
                        E_m = pLD.fE_m_design;
                    }
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.0f)
                    {
                        E_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    }
                    if (E_m > 1000.0f) E_m = 1000.0f;
                }
            }

            // Negative values are raised to 0 before being stored.
            if (E_m < 0.0f) E_m = 0.0f;
            pLD.ResultsParameterLightingDomain.fE_m = E_m;

            // With constant lighting control, fF_KL = 1 - 0.5 × fC_KLR × (1 - WF): fC_KLR 1 gives
            // 0.9 with WF 0.8 and 0.8 with WF 0.6. A result below 0.0001 is reset to 1.
            if (pLD.bHasConstantLightingControlMode)
            {
                // Gleichung (36)
                pLD.ResultsParameterLightingDomain.fF_KL = 1.0f - 0.5f * pLD.fC_KLR*(1.0f-WF);
                // since DIN 18599-10:2011 !!
                if (pLD.ResultsParameterLightingDomain.fF_KL < 0.0001f)
                {
                    pLD.ResultsParameterLightingDomain.fF_KL = 1.0f;
                }
            }
            else
            {
                pLD.ResultsParameterLightingDomain.fF_KL = 1.0f;
            }

            // Non-residential profiles supply k_VB unless it is below 0.1, in which case 1.0 is
            // used and a warning is raised; residential zones and unknown profiles get 1.0.
            if (UP != null && UP.bIsNonResidential)
            {
                if (UP.fk_VB < 0.1f)
                {
                    pLD.ResultsParameterLightingDomain.fk_VB = 1.0f;
                    if (theAdditionalInterfaces.theEvents != null)
                        theAdditionalInterfaces.theEvents.TriggerWarning(pZone.strObjectID, pLD.strObjectID, pLD.strName, 28, "P4_Calculator_Warning_0005");
                }
                else
                {
                    pLD.ResultsParameterLightingDomain.fk_VB = UP.fk_VB;
                }
            }
            else
            {
                //Wert für Wohnzonen wird auch für Volume Check benötigt, und standardmäßig auf 1.0 gesetzt
                pLD.ResultsParameterLightingDomain.fk_VB = 1.0f;
            }


        }
    }
}
