/*
 * Plugs a GEG20 consistency checker into the P4 lighting calculator and uses it to fill the result
 * parameters of a lighting domain. The check resets the domain's results and resolves a user
 * profile ID from the domain, or else from the zone. It then derives, in turn, the maintenance
 * factor pair, the maintenance illuminance, the constant lighting control factor and the usage
 * factor. The control factor reads the maintenance factor set earlier in the same method, so the
 * order of these steps matters.
 */
using System;
using BeldeRen;
using SyraTia.P4Calculator2018;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;

namespace TalveLio.P4CalculatorGEG20
{
    public class P4CalcGEG20 : P4Calc2018
    {
        public P4CalcGEG20(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            // Replaces the checker created by the base constructor.
            this.m_CheckConsistency = new P4CheckConsistencyGEG20(pAdditionalInterfaces);
        }
    }

    class P4CheckConsistencyGEG20 : P4CheckConsistency
    {
        protected internal P4CheckConsistencyGEG20(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, DIN18599DataModel.P4Lighting.P4LightingDomain pLD)
        {
            string strIDUserProfile = "";
            // The reset comes first, so the early return below leaves the domain with reset
            // results.
            pLD.ResultsParameterLightingDomain.Reset();
            strIDUserProfile = pLD.strIDUserProfile;
            if (strIDUserProfile == null || strIDUserProfile == "")
            {
                // The warning is raised only for non-reference buildings with an event sink, but
                // the fallback to the zone's profile happens in every case.
                if (pBuilding.IsReferenceBuilding == false && theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerWarning(pBuilding.strObjectID, pLD.strObjectID, pLD.strName, 43, "EnEV_Warning_0007");
                }

                if (pZone.BoundaryCondition.UserProfile != null)
                {
                    strIDUserProfile = pZone.BoundaryCondition.UserProfile.strObjectID;
                }
                else
                {
                    //no user profile -> something is wrong -> do not overwrite the WF here as it may have been
                    //loaded from the *.std-file
                    return;
                }
            }

            // The listed profile IDs get the lower maintenance factor 0.6 with fk_WF 1.33; any
            // other ID, including one taken from the zone, gets 0.8 and 1.
            switch (strIDUserProfile)
            {
                case "u14_kitchen_in_nonresidental_buildings":
                case "u15_kitchen_prearrangement_storage":
                case "u22_workshop_assembly_production":
                case "u22_1_CommercialAndIndustrialHall_RoughWork":
                case "u22_2_CommercialAndIndustrialHall_FineWork":
                case "u22_3_CommercialAndIndustrialHall_FineWork":
                case "u22_2_CommercialAndIndustrialHall_MediumWork":
                    //From DIN V 18599-4:2011 Table 20... the maintenance factors
                    pLD.ResultsParameterLightingDomain.fWF = 0.6f;// DIN V 18599-4:2011 - ANNEX F - Table F.5
                    pLD.ResultsParameterLightingDomain.fk_WF = 1.33f;
                    break;
                default:
                    //From DIN V 18599-4:2011 Table 20... the maintenance factors
                    pLD.ResultsParameterLightingDomain.fWF = 0.8f;// DIN V 18599-4 2011 Table F5
                    pLD.ResultsParameterLightingDomain.fk_WF = 1;//DIN V 18599-4:2011 Table F.2
                    break;
            }

            // The profile is looked up by the resolved ID. If none is found, fE_m defaults to 300,
            // the alternative illuminance block is skipped and fk_VB later becomes 1.
            DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile theUserProfile = pBuilding.GetUserProfile(strIDUserProfile);

            float fE_m = 0f;

            if (theUserProfile == null)
            {
                fE_m = 300f;
                //DIN V 18599-2:2011-12          -         Table 40 C EG... max ERW lux for an empty building acc. 13.6.1
            }
            else
            {
                fE_m = theUserProfile.fE_m;
            }

            //DIN V 18599-2:2011-12          -         Table 44  Fußnote c
            if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance &&
                theUserProfile != null &&
                theUserProfile.bIsStandardProfile)
            {
                // This applies to standard profiles whose ID starts with u06 or u07 when the zone
                // asks for an alternative value. The design value and then the zone value each
                // replace fE_m if positive, so the zone value wins. The result is capped at 1500
                // for u06 and 1000 for u07, even when only the profile value was kept.
                if (theUserProfile.strObjectID.StartsWith("u06"))
                {
                    if (pLD.fE_m_design > 0)
                    {
                        fE_m = pLD.fE_m_design;
                    }
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0)
                    {
                        fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    }
                    if (fE_m > 1500f)
                    {
                        fE_m = 1500f;
                    }
                }
                if (theUserProfile.strObjectID.StartsWith("u07"))
                {
                    if (pLD.fE_m_design > 0)
                    {
                        fE_m = pLD.fE_m_design;
                    }
                    if (pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0)
                    {
                        fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                    }
                    if (fE_m > 1000f)
                    {
                        fE_m = 1000f;
                    }
                }
            }

            if (fE_m < 0)
            {
                //If Em is negative, set Em = 0
                fE_m = 0;
            }

            pLD.ResultsParameterLightingDomain.fE_m = fE_m;

            //'      Spalten 6 Tab X4
            //'      1-0,5.F_c, ( 1 –FWF).(1- KLR)
            if (pLD.bHasConstantLightingControlMode)
            {
                // Uses the fWF set above; e.g. fC_KLR 1 with fWF 0.8 gives 1 - 0.5*1*0.2 = 0.9,
                // and with fWF 0.6 it gives 0.8. Results below 0.0001 fall back to 1.
                pLD.ResultsParameterLightingDomain.fF_KL = 1 - 0.5f * pLD.fC_KLR * (1 - pLD.ResultsParameterLightingDomain.fWF);
                if (pLD.ResultsParameterLightingDomain.fF_KL < 0.0001f)
                {
                    pLD.ResultsParameterLightingDomain.fF_KL = 1;
                }
            }
            else
            {
                pLD.ResultsParameterLightingDomain.fF_KL = 1;// CEN_TR_16799-9_NA
            }

            if (theUserProfile != null && theUserProfile.bIsNonResidential)
            {
                // Usage factors below 0.1 are treated as invalid, replaced by 1 and reported. The
                // report is skipped when no event sink is attached, like the one above.
                if (theUserProfile.fk_VB < 0.1f)
                {
                    pLD.ResultsParameterLightingDomain.fk_VB = 1;
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerWarning(pZone.strObjectID, pLD.strObjectID, pLD.strName, 28, "P4_Calculator_Warning_0005");
                    }
                }
                else
                {
                    // A factor of 0.1 or more is copied unchanged from the profile.
                    pLD.ResultsParameterLightingDomain.fk_VB = theUserProfile.fk_VB;
                }
            }
            else
            {
                pLD.ResultsParameterLightingDomain.fk_VB = 1; //residential building or no user profile -> usage factor does not influence the result
            }

        }
    }
}
