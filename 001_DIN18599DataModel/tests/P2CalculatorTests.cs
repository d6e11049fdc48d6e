using DIN18599DataModel.P0GeneralModel;
using Xunit;
using static DIN18599DataModel.DIN18599Enumerations.P2Enums;

namespace DIN18599DataModel.Tests
{
    // The heating/cooling balance part (DIN V 18599-2) as the 2025 kernel creates its calculator.
    public class P2CalculatorTests
    {
        [Fact]
        public void TemperatureCorrectionFactorsFollowTheElementType()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            interfaces.theMethodParameters = new VelteVo.MethodParameters2025.MethodParameters2025(interfaces);
            var calculator = new VelteVo.P2Calculator2025.P2Calc2025(interfaces, new BeldeRen.CalculatorsInterfaces());
            var building = new DIN18599Building("B1", "Haus", interfaces);
            P0Zone zone = building.NewZone("Z1", "Wohnen");
            var elements = new[]
            {
                NewElement(building, zone, "CE1", ConstructionElementType.Wall_Window_Ceiling_2_Outside),
                NewElement(building, zone, "CE2", ConstructionElementType.Ceiling_2_UnheatedAttic),
                NewElement(building, zone, "CE3", ConstructionElementType.Wall_Ceiling_2_UnheatedSpace),
            };

            calculator.GetTemperatureCorrectionValues(building);

            Assert.Equal(1.0f, elements[0].ResultsParameter.fFx, 4);
            Assert.Equal(0.8f, elements[1].ResultsParameter.fFx, 4);
            Assert.Equal(0.5f, elements[2].ResultsParameter.fFx, 4);
        }

        private static P0ConstructionElement NewElement(DIN18599Building building, P0Zone zone, string id, ConstructionElementType type)
        {
            var element = new P0ConstructionElement(building, id, id) { fA = 10f };
            element.Fx.enumConstructionElementType = (short)type;
            element.ResultsParameter.fFx = -1f;
            zone.ConstructionElements.Add(id, element);
            return element;
        }
    }
}
