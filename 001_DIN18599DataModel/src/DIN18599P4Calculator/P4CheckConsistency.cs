/*
 * Resets a lighting domain's result parameters and picks its maintenance illuminance E_m. A design
 * value above zero is used directly; otherwise the value comes from the domain's user profile, and
 * when the zone's alternative flag is set it is replaced first by the profile's alternative and
 * then by the zone's own value, so the zone's value wins. Without a profile, 300 is used.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;

namespace DIN18599P4Calculator
{
    class P4CheckConsistency
    {
        internal BeldeRen.AdditionalInterfaces theAdditionalInterfaces;

        #region CONSTRUCOR/GETTER_SETTER
        
        /// <summary>
        /// constructur of P4CheckConsistency
        /// </summary>
        /// <param name="pAdditionalInterfaces"></param>
        internal P4CheckConsistency(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
        {
            this.theAdditionalInterfaces = pAdditionalInterfaces;
        }

        #endregion

        #region INTERNAL
        
        /// <summary>
        /// calculation of the daylight factors and get parameters
        /// </summary>
        protected internal virtual void CheckLightingDomainAndGetParameters(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
        {
            // Reset comes first so values from an earlier run cannot remain; the factors set below
            // are then left at 1.
            pLD.ResultsParameterLightingDomain.Reset();

            // fF_KL multiplies Q_l_b and Q_l_f in P4Calculator, so 1 leaves them unchanged.
            pLD.ResultsParameterLightingDomain.fF_KL = 1.0f;
            pLD.ResultsParameterLightingDomain.fk_WF = 1.0f;
            pLD.ResultsParameterLightingDomain.fWF = 1.0f;

            // nominal illumination
            if (pLD.fE_m_design > 0.0f)
            {
                pLD.ResultsParameterLightingDomain.fE_m = pLD.fE_m_design;
                // Returning here skips the profile lookup and every alternative override.
                return;
            }
            else
            {
                DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions.P10UserProfile l_UP = pBuilding.GetUserProfile(pLD.strIDUserProfile);

                if (l_UP == null)
                {
                    pLD.ResultsParameterLightingDomain.fE_m = 300.0f;
                    return;
                }

                pLD.ResultsParameterLightingDomain.fE_m = l_UP.fE_m;

                // DIN V 18599-10, 6.5.2  if this flag is seted override with alternative E_m  
                if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance == true
                    && l_UP.fE_m_Alternative > 0.1f)
                {
                    // The 0.1 threshold skips alternatives left at zero.
                    pLD.ResultsParameterLightingDomain.fE_m = l_UP.fE_m_Alternative;
                }

                // if they are defined at zone in UI or EPD override with local value
                if (pZone.BoundaryCondition.bUseAlternativeValueForMaintenanceIlluminance == true
                    && pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance > 0.1f)
                {
                    // Applied last, so a profile alternative of 500 and a zone value of 750 give
                    // 750.
                    pLD.ResultsParameterLightingDomain.fE_m = pZone.BoundaryCondition.fAlternativeValueForMaintenanceIlluminance;
                }
            }

            return;
        }

        #endregion
    }
}
