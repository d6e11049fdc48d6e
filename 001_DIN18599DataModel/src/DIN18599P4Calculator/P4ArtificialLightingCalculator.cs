/*
 * Computes the value fp for one lighting domain's artificial lighting and writes it back onto that
 * domain. The stored mode number selects one of four methods. The external mode copies a given
 * value. The tabular mode multiplies table factors from theP4MethodParameters with the domain's
 * factors. The split-flux mode divides fk_A times fE_m by a product of efficiencies. The
 * lamp-reading mode scales installed lamp power by a ballast factor. Problems are reported through
 * theEvents when it is set, and the computed value is still assigned after an error.
 */
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599MethodParameters = DIN18599DataModel.DIN18599MethodParameters;

using BeldeRen;

namespace DIN18599P4Calculator
{
    /// <summary>
    /// Keeps no calculation state besides theAdditionalInterfaces; each call reads and writes only
    /// the domain it is given.
    /// </summary>
    public class P4ArtificialLightingCalculator
    {
        /// <summary>
        /// Zugriff auf eventuelle übergebene Events
        /// </summary>
        internal AdditionalInterfaces theAdditionalInterfaces;

        /// <summary>
        /// Shares the caller's AdditionalInterfaces; theP4MethodParameters must be set on it before
        /// calculating, because three of the four modes read it.
        /// </summary>
        public P4ArtificialLightingCalculator(AdditionalInterfaces pAdditionalInterfaces)
        {
            theAdditionalInterfaces = pAdditionalInterfaces;
        }

        /// <summary>
        /// This constructor creates theAdditionalInterfaces, assigns through it,
        /// and then calculates at once.
        /// </summary>
        protected internal P4ArtificialLightingCalculator(P4LightingDomain pLightingDomain, DIN18599MethodParameters.MethodParameters pMethodParameters)
        {
            theAdditionalInterfaces = new AdditionalInterfaces();
            // The parameters must be in place before the calculation on the next line runs.
            theAdditionalInterfaces.theP4MethodParameters = pMethodParameters.GetP4MethodParameters();
            CalculateArtificialLighting(pLightingDomain);
        }

        protected internal void CalculateArtificialLighting(P4LightingDomain pLightingDomain)
        {
            // The mode is stored as an int, so each case casts the enum; an unknown value leaves
            // fp unchanged and reports error 0003.
            switch (pLightingDomain.ArtificialLighting.enumArtificialLightingMode)
            {
                case (int)P4Enums.ArtificialLightingMode.Extern:
                    // Values below 0.0001 count as not given: fp becomes 0 and warning 0002 is
                    // raised.
                    if (pLightingDomain.ArtificialLighting.fp_external < 0.0001f)
                    {
                        pLightingDomain.fp = 0;
                        if (theAdditionalInterfaces.theEvents != null)
                        {
                            theAdditionalInterfaces.theEvents.TriggerWarning(pLightingDomain.ArtificialLighting.strObjectID, pLightingDomain.ArtificialLighting.strName, 28, "P4_Calculator_Warning_0002");
                        }
                    }
                    else
                    {
                        pLightingDomain.fp = pLightingDomain.ArtificialLighting.fp_external;
                    }
                    break;
                case (int)P4Enums.ArtificialLightingMode.Tabular:
                    pLightingDomain.fp = pTabularMethod(pLightingDomain);
                    break;
                case (int)P4Enums.ArtificialLightingMode.SplitFlux:
                    pLightingDomain.fp = pSimplifiedLuminousFlux(pLightingDomain);
                    break;
                case (int)P4Enums.ArtificialLightingMode.ExternalLampReading:
                    pLightingDomain.fp = pExternalLampReading(pLightingDomain);
                    break;
                default:
                    if (theAdditionalInterfaces.theEvents != null)
                    {
                        theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0003", true);
                    }
                    break;
            }
        }

        protected internal virtual float pTabularMethod(P4LightingDomain pLightingDomain)
        {
            float lfk_AL = 0;
            
            // Room index mode 1 takes the stored fk_AL; any other value derives it from fa_R,
            // fb_R, fh_Pe and fh_Ne through P4Functions.fk.
            if (pLightingDomain.enumRoomIndex == 1)
                lfk_AL = pLightingDomain.fk_AL;
            else
                lfk_AL = (new P4Functions()).fk(pLightingDomain.fa_R, pLightingDomain.fb_R, pLightingDomain.fh_Pe, pLightingDomain.fh_Ne);

            // fp is the product of six factors, e.g. fp_lx 0.05 × fk_A 1 × fk_L 1 × fk_R 1.2 ×
            // fE_m 500 × fk_WF 1 = 30.
            float lfp = theAdditionalInterfaces.theP4MethodParameters.fp_lx(pLightingDomain.ArtificialLighting.enumLigthingType) *
                pLightingDomain.fk_A *
                theAdditionalInterfaces.theP4MethodParameters.fk_L(pLightingDomain.ArtificialLighting.enumLamp, pLightingDomain.ArtificialLighting) *
                theAdditionalInterfaces.theP4MethodParameters.fk_R(pLightingDomain.ArtificialLighting.enumLigthingType, lfk_AL) *
                pLightingDomain.ResultsParameterLightingDomain.fE_m *
                pLightingDomain.ResultsParameterLightingDomain.fk_WF;

            // A negative product is reported as error 0001 but is still returned.
            if (lfp < 0 && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0001", true);
            }
            return lfp;
        }

        protected internal virtual float pSimplifiedLuminousFlux(P4LightingDomain pLightingDomain)
        {
            
            float lfk_AL = 0;
            
            // Same fk_AL choice as in pTabularMethod.
            if (pLightingDomain.enumRoomIndex == 1)
                lfk_AL = pLightingDomain.fk_AL;
            else
                lfk_AL = (new P4Functions()).fk(pLightingDomain.fa_R, pLightingDomain.fb_R, pLightingDomain.fh_Pe, pLightingDomain.fh_Ne);

            // The divisor is the product of fWF, feta_S, feta_LB and the table value feta_R, so
            // any single zero factor makes it 0.
            float lfp = pLightingDomain.ResultsParameterLightingDomain.fWF *
                pLightingDomain.ArtificialLighting.feta_S * 
                pLightingDomain.ArtificialLighting.feta_LB * 
                theAdditionalInterfaces.theP4MethodParameters.feta_R(pLightingDomain.ArtificialLighting.enumLigthingType, lfk_AL);

            // On a zero product each zero input among the first three is named in its own error,
            // followed by a general error 0002.
            if (lfp == 0)
            {
                if (pLightingDomain.ResultsParameterLightingDomain.fWF == 0 & theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0002", "Der Wartungsfaktor des Kunstlichtsystems fWF ist 0.", true);
                }
                if (pLightingDomain.ArtificialLighting.feta_S == 0 & theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0002", "Die Systemlichtausbeute des Kunstlichtsystems eta_s ist 0.", true);
                }
                if (pLightingDomain.ArtificialLighting.feta_LB == 0 & theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0002", "Der Betriebswirkungsgrad der Leuchte des Kunstlichtsystems eta_LB ist 0.", true);
                }
                if (theAdditionalInterfaces.theEvents != null)
                {
                    theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0002", true);
                }
            }
            // For example, fk_A 1 and fE_m 500 with fWF 0.8, feta_S 80, feta_LB 0.9 and feta_R 0.5
            // give 500 ÷ 28.8 ≈ 17.4.
            lfp = pLightingDomain.fk_A * pLightingDomain.ResultsParameterLightingDomain.fE_m / lfp;

            if (lfp < 0 && theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0002", true);
            }
            return lfp;
        }

        float pExternalLampReading(P4LightingDomain pLightingDomain)
        {
            // A negative fp_Ist is reported as error 0004, and the calculation continues with it.
            if (pLightingDomain.ArtificialLighting.fp_Ist < 0 & theAdditionalInterfaces.theEvents != null)
            {
                theAdditionalInterfaces.theEvents.TriggerError(pLightingDomain.strObjectID, pLightingDomain.strName, 29, "P4_Calculator_Error_0004", "Die Leistungsaufnahme der installierten Lampen wurde nicht angegeben.", true);
            }

            // A design ballast factor above 0.0001 takes precedence, and the factor used is
            // written to fk_BG in both branches; fp = fp_Ist × fk_BG, e.g. 10 × 1.1 = 11.
            if (pLightingDomain.ArtificialLighting.fk_BG_design > 0.0001f)
            {
                pLightingDomain.ArtificialLighting.fk_BG = pLightingDomain.ArtificialLighting.fk_BG_design;
                return pLightingDomain.ArtificialLighting.fp_Ist * pLightingDomain.ArtificialLighting.fk_BG;
            }
            else
            {
                // Otherwise the factor is looked up by ballast type in theP4MethodParameters.
                pLightingDomain.ArtificialLighting.fk_BG = theAdditionalInterfaces.theP4MethodParameters.fk_BG(pLightingDomain.ArtificialLighting.enumLampReadingBallastType);
                return pLightingDomain.ArtificialLighting.fp_Ist * pLightingDomain.ArtificialLighting.fk_BG;
            }
        }
    }
}
