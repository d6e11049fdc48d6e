using DIN18599DataModel.P0GeneralModel;
using Xunit;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace DIN18599DataModel.Tests
{
    // The navigator part (DIN V 18599-1) as the kernels create its calculator.
    public class P1CalculatorTests
    {
        [Fact]
        public void SpecificTransmissionHeatLossIsTheZoneHeatTransferPerEnvelopeArea()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Haus", interfaces);
            P0Zone zone = building.NewZone("Z1", "Wohnen");
            var wall = new P0ConstructionElement(building, "CE1", "Außenwand") { fA = 50f };
            zone.ConstructionElements.Add("CE1", wall);
            var wallToOutside = wall.GetResultsForCe("Z1");
            wallToOutside.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
            wallToOutside.Heating.fH_T_D = 14f;
            var ceiling = new P0ConstructionElement(building, "CE2", "Decke zum Dach") { fA = 20f };
            zone.ConstructionElements.Add("CE2", ceiling);
            ceiling.ResultsParameter.fFx = 0.5f;
            var ceilingToAttic = ceiling.GetResultsForCe("Z1");
            ceilingToAttic.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
            ceilingToAttic.Heating.fH_T_iu = 10f;

            new DIN18599P1Calculator.P1Calculator(interfaces, new BeldeRen.CalculatorsInterfaces()).CalculateHtrelatedAndMeanUValue(building);

            // H_T' = (14 + 10) / 70, and with Fx on the element next to the unheated space (14 + 0.5 * 10) / 70
            Assert.Equal(24f / 70f, zone.ResultsParameterZone.fH_T_rel_18599, 4);
            Assert.Equal(19f / 70f, zone.ResultsParameterZone.fH_T_rel_IncludingFX, 4);
            Assert.Equal(24f / 70f, building.ResultsParameterBuilding.fH_T_rel_18599, 4);
        }
    }
}
