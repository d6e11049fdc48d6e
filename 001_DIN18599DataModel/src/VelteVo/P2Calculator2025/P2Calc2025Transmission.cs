/*
 * For every construction element in every zone of a building, recalculates the temperature
 * correction factor fFx through the method-parameter lookup and writes it into that element's
 * results.
 */
using SyraTia.P2Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P7Cooling;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P2HeatingCooling;

namespace VelteVo.P2Calculator2025
{
    class P2Calc2025Transmission : P2CalculatorTransmission2018
    {


        internal P2Calc2025Transmission(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        public override void GetTemperatureCorrectionValues(DIN18599Building pBuilding)
        {
            P2ResultsParameterConstructionElement lResults = null;

            foreach (P0Zone lZoneX in pBuilding.Zones.Values)
            {
                foreach (P0ConstructionElement lElementX in lZoneX.ConstructionElements.Values)
                {
                    // The lookup reads the U-value already stored in these results, along with the
                    // element type, fB and zone ID. So fU has to be set before this runs, and each
                    // element's earlier fFx is overwritten.
                    lResults = lElementX.ResultsParameter;
                    // differential temperature factor
                    lResults.fFx = theAdditionalInterfaces.theP2MethodParameters.GetFx(pBuilding, lElementX, lElementX.Fx.enumConstructionElementType, lElementX.Fx.fB, lResults.fU, lZoneX.strObjectID);

                }
            }

        }
    }
}
