/*
 * Supplies the P4 lighting calculator with its own consistency checker, set after the base
 * constructor runs. That checker derives per-domain lighting parameters from a user-profile ID.
 * The ID comes from the lighting domain or, failing that, from its zone. The checker sets
 * maintenance factors by profile group, a constant-lighting factor when that control mode is on,
 * and the maintained illuminance with optional overrides and caps.
 */
using System;
using DIN18599P2Calculator;
using DIN18599P4Calculator;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using BeldeRen;


namespace BrivaLio.P4CalculatorEnEV09
{
    public class P4CalcEnEV09 : P4Calculator
    {
        public P4CalcEnEV09(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
            m_CheckConsistency = new P4CheckConsistencyEnEV09(pAdditionalInterfaces);
        }
    }

    internal class P4CheckConsistencyEnEV09 : P4CheckConsistency
    {
        protected internal P4CheckConsistencyEnEV09(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// pZone.BoundaryCondition is dereferenced on several paths, so it must not be null.
        /// </summary>
        protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            string text = "";
            // Results are reset before anything else, so the early return below leaves them in
            // their reset state.
            pLD.ResultsParameterLightingDomain.Reset();
            text = pLD.strIDUserProfile;
            if (text == null || text == "")
            {
                // The warning is raised only for non-reference buildings that have an event sink;
                // either way the zone's profile is then used instead.
                if (!pBuilding.IsReferenceBuilding && this.theAdditionalInterfaces.theEvents != null)
                    this.theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pLD.strObjectID, pLD.strName, 43, "EnEV_Warning_0007");
                // If neither the domain nor the zone names a profile, the method stops here and
                // fWF, fk_WF, fF_KL and fE_m keep their reset values.
                if ((DIN18599DataModel.P0GeneralModel.P0BaseClass)pZone.BoundaryCondition.UserProfile == (DIN18599DataModel.P0GeneralModel.P0BaseClass)null)
                    return;
                text = pZone.BoundaryCondition.UserProfile.strObjectID;
            }
            // The seven listed kitchen, workshop and hall IDs get fWF 0.6 and fk_WF 1.12. Every
            // other ID, including one that matches no known profile, gets 0.8 and 0.84.
            switch (text)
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
            // Without constant lighting control, fF_KL is left as Reset set it.
            if (pLD.bHasConstantLightingControlMode)
            {
                switch (text)
                {
                    case "u14_kitchen_in_nonresidental_buildings":
                    case "u15_kitchen_prearrangement_storage":
                    case "u22_workshop_assembly_production":
                    case "u22_1_CommercialAndIndustrialHall_RoughWork":
                    case "u22_2_CommercialAndIndustrialHall_FineWork":
                    case "u22_3_CommercialAndIndustrialHall_FineWork":
                    case "u22_2_CommercialAndIndustrialHall_MediumWork":
                        pLD.ResultsParameterLightingDomain.fF_KL = 0.8f;
                        break;
                    default:
                        pLD.ResultsParameterLightingDomain.fF_KL = 0.9f;
                        break;
                }
            }
            // The lookup uses the resolved ID, which may be the zone's profile. If nothing is
            // found, fE_m falls back to 300.
            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile p10UserProfile = pBuilding.GetUserProfile(text);
            float num = 0f;
            if ((DIN18599DataModel.P0GeneralModel.P0BaseClass)p10UserProfile == (DIN18599DataModel.P0GeneralModel.P0BaseClass)null)
            {
                num = 300f;
            }
            else
            {
                num = p10UserProfile.fE_m;
            }
            // Overrides apply only to standard profiles with the zone flag set. The zone's
            // alternative value is checked after the design value, so it wins. Example: for a u06
            // profile with design 1200 and alternative 2000, num becomes 2000 and is then capped
            // to 1500.
            if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && p10UserProfile != null && p10UserProfile.bIsStandardProfile)
            {
                if (p10UserProfile.strObjectID.StartsWith("u06"))
                {
                    if (pLD.fE_m_design > 0f)
                        num = pLD.fE_m_design;
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0f)
                        num = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    // The cap also applies when neither override is positive, so a profile fE_m
                    // above 1500 is clipped as well.
                    if (num > 1500f)
                        num = 1500f;
                }
                if (p10UserProfile.strObjectID.StartsWith("u07"))
                {
                    if (pLD.fE_m_design > 0f)
                        num = pLD.fE_m_design;
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0f)
                        num = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    if (num > 1000f)
                        num = 1000f;
                }
            }
            // Every path that gets past the missing-profile return writes fE_m.
            pLD.ResultsParameterLightingDomain.fE_m = num;
        }
    }
}
