/*
 * Supplies two 2025 ventilation figures for a zone. One is a minimum window air change rate
 * derived from a room height. The other is a permitted mechanical air change value chosen by how
 * residential ventilation is demand-controlled.
 */
using SyraTia.P2Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.DIN18599Utilities;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P2HeatingCooling;

namespace VelteVo.P2Calculator2025
{
    class P2Calc2025Ventilation : P2CalculatorVentilation2018
    {
        internal P2Calc2025Ventilation(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
        }

        /// <summary>
        /// Zones not flagged non-residential get 0.1. For non-residential zones the method derives
        /// a height and returns 0.3 divided by it, capped at 0.1.
        /// </summary>
        protected internal override float Determine_n_win_min(DIN18599Building pBuilding, P0Zone pZone)
        {
            // EN 13779:2007 chapter 5.4.3

            float lV_R = 0;
            if (pZone.ResultsParameterZone.bIsNonResidentialZone)
            {
                if (pZone.LightingDomains.Count == 1)
                {
                    lV_R = (pZone.LightingDomains[0] as DIN18599DataModel.P4Lighting.P4LightingDomain).fh_R;
                }
                if (pZone.LightingDomains.Count > 1)
                {
                    float lA = 0;
                    foreach (DIN18599DataModel.P4Lighting.P4LightingDomain lL in pZone.LightingDomains.Values)
                    {
                        lV_R += lL.fh_R * lL.fA;
                        lA += lL.fA;
                    }
                    if (lA > 0.1f)
                    {
                        // Area-weighted mean, e.g. heights 3 and 5 over equal areas give 4. It is
                        // skipped when the total area is 0.1 or less.
                        lV_R /= lA;
                    }
                }
                // When net floor area exceeds 0.1, design volume over that area replaces the
                // height taken from the lighting domains.
                if (pZone.Geometry.fA_NGF > 0.1f)
                    lV_R = pZone.Geometry.fV_design / pZone.Geometry.fA_NGF;
                if (lV_R < 0.1f)
                {
                    lV_R = pZone.Geometry.fh_G;
                }

                float lN = (float)(0.1);
                // Height 4 gives 0.075. Height 2 gives 0.15, which the cap below lowers to 0.1. A
                // result of 0.001 or less also falls back to 0.1.
                if (lV_R > 0.1f)
                    lN = 0.3f / lV_R;
                if (lN > 0.001f)
                {
                    if (lN > 0.1f)
                        return 0.1f;
                    else
                        return lN;
                }
                else
                    return 0.1f;
            }
            else
                return 0.1f;
        }

        /// <summary>
        /// Returns 0.3 for demand control per room, 0.35 for other demand control, and 0.40 when
        /// the system is not demand-controlled.
        /// </summary>
        protected internal override float Getn_mech_zul(DIN18599Building pBuild, P0Zone pZone)
        {
            // EN 13779:2007 chapter 6.3.3
			if (pZone.BoundaryCondition.bIsResidentialVentilationSystemIsDemandDepending)
            {
                if (pZone.BoundaryCondition.bIsResidentialVentilationSystemDemandDependingPerRoom)
                    return 0.3f;
                else
                    return 0.35f;
            }
            else
                return 0.40f;
        }
    }
}
