/*
 * Resets a lighting domain's result parameters and refills fWF, fk_WF, fF_KL and fE_m from the
 * domain, its user profile and the zone boundary conditions. fE_m is taken from the domain's
 * design value when that is positive. Otherwise it comes from the user profile, where enabled
 * alternatives can override it, or is 300 when no profile is found.
 */
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599P4Calculator;
using BeldeRen;

namespace QuavoNix.P4Calculator2011
{
	internal class P4CheckConsistency2011 : DIN18599P4Calculator.P4CheckConsistency
	{
		internal P4CheckConsistency2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
		}

		protected internal override void CheckLightingDomainAndGetParameters(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			pLD.ResultsParameterLightingDomain.Reset();
			// A design value below 0.0001 counts as missing and both factors become 1; otherwise
			// fk_WF = 0.67 / design, so 0.8 gives 0.8375.
			if (pLD.fWF_design < 0.0001f)
			{
				pLD.ResultsParameterLightingDomain.fWF = 1f;
				pLD.ResultsParameterLightingDomain.fk_WF = 1f;
			}
			else
			{
				pLD.ResultsParameterLightingDomain.fWF = pLD.fWF_design;
				pLD.ResultsParameterLightingDomain.fk_WF = 0.67f / pLD.fWF_design;
			}
			if (pLD.bHasConstantLightingControlMode)
			{
				// For example, fC_KLR 0.8 and fWF 0.8 give 1 − 0.5 × 0.8 × 0.2 = 0.92; a result
				// near zero falls back to 1.
				pLD.ResultsParameterLightingDomain.fF_KL = 1f - 0.5f * pLD.fC_KLR * (1f - pLD.ResultsParameterLightingDomain.fWF);
				if (pLD.ResultsParameterLightingDomain.fF_KL < 0.0001f)
				{
					pLD.ResultsParameterLightingDomain.fF_KL = 1f;
				}
			}
			else
			{
				pLD.ResultsParameterLightingDomain.fF_KL = 1f;
			}
			if (pLD.fE_m_design > 0f)
			{
				pLD.ResultsParameterLightingDomain.fE_m = pLD.fE_m_design;
				return;
			}
			P10UserProfile userProfile = pBuilding.GetUserProfile(pLD.strIDUserProfile);
			if (userProfile == null)
			{
				pLD.ResultsParameterLightingDomain.fE_m = 300f;
				return;
			}
			pLD.ResultsParameterLightingDomain.fE_m = userProfile.fE_m;
			if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && userProfile.fE_m_Alternative > 0.1f)
			{
				pLD.ResultsParameterLightingDomain.fE_m = userProfile.fE_m_Alternative;
			}
			// The zone's alternative is checked last, so it overrides the profile's alternative
			// when both are enabled and set.
			if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance && pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.1f)
			{
				pLD.ResultsParameterLightingDomain.fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
			}
		}
	}
}
