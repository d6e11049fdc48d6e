/*
 * Tests the DIN V 18599-1 calculator built from the kernel's interfaces. Each test builds a
 * building by hand or through the kernel test helpers and sets the results that one calculator
 * step reads. It then runs that step of P1Calculator and checks what the step writes back onto
 * zones, the building or a generator. The last test instead runs the whole kernel calculation and
 * searches the kernel's error list.
 */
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
            // The same AdditionalInterfaces instance goes to the building here and to the
            // calculator below.
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Haus", interfaces);
            P0Zone zone = building.NewZone("Z1", "Wohnen");
            var wall = new P0ConstructionElement(building, "CE1", "Außenwand") { fA = 50f };
            zone.ConstructionElements.Add("CE1", wall);
            // GetResultsForCe with the zone ID gives the element's results toward Z1. Adjacent to
            // outside, the wall's loss is set as fH_T_D; the ceiling toward the unconditioned zone
            // uses fH_T_iu.
            var wallToOutside = wall.GetResultsForCe("Z1");
            wallToOutside.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
            wallToOutside.Heating.fH_T_D = 14f;
            var ceiling = new P0ConstructionElement(building, "CE2", "Decke zum Dach") { fA = 20f };
            zone.ConstructionElements.Add("CE2", ceiling);
            // Fx is set on the element's own ResultsParameter, and only the IncludingFX ratio
            // applies it, as the 24/70 against 19/70 below shows.
            ceiling.ResultsParameter.fFx = 0.5f;
            var ceilingToAttic = ceiling.GetResultsForCe("Z1");
            ceilingToAttic.enAdjacentToCaseHeating = AdjacentTo.ZoneUnconditionedZone;
            ceilingToAttic.Heating.fH_T_iu = 10f;

            // No kernel calculation runs first, so the coefficients and areas set above are the
            // ones this step divides.
            new DIN18599P1Calculator.P1Calculator(interfaces, new BeldeRen.CalculatorsInterfaces()).CalculateHtrelatedAndMeanUValue(building);

            // H_T' = (14 + 10) / 70, and with Fx on the element next to the unheated space (14 + 0.5 * 10) / 70
            Assert.Equal(24f / 70f, zone.ResultsParameterZone.fH_T_rel_18599, 4);
            Assert.Equal(19f / 70f, zone.ResultsParameterZone.fH_T_rel_IncludingFX, 4);
            // With a single zone the building ratio equals the zone's: 24 over the 70 m² of both
            // elements.
            Assert.Equal(24f / 70f, building.ResultsParameterBuilding.fH_T_rel_18599, 4);
        }

        [Fact]
        public void SpecificTransmissionHeatLossOfTwoZonesKeepsEachZoneApartAndSumsTheBuilding()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Haus", interfaces);
            // Each tuple gives a zone's ID, wall area, wall loss coefficient and thermal bridge
            // loss.
            foreach (var (id, area, loss, bridges) in new[] { ("Z1", 50f, 14f, 5f), ("Z2", 30f, 6f, 3f) })
            {
                P0Zone zone = building.NewZone(id, id);
                // The thermal bridges go into the zone's P2 results. The zone ratios below leave
                // them out, while the building ratio adds them.
                zone.P2Results.H_T_h.fH_T_WB = bridges;
                var wall = new P0ConstructionElement(building, "CE" + id, "Außenwand") { fA = area };
                zone.ConstructionElements.Add("CE" + id, wall);
                var wallToOutside = wall.GetResultsForCe(id);
                wallToOutside.enAdjacentToCaseHeating = AdjacentTo.ZoneOutside;
                wallToOutside.Heating.fH_T_D = loss;
            }

            new DIN18599P1Calculator.P1Calculator(interfaces, new BeldeRen.CalculatorsInterfaces()).CalculateHtrelatedAndMeanUValue(building);

            // each zone only its own elements; the building all elements and both zones' thermal bridges: (14 + 5 + 6 + 3) / 80
            Assert.Equal(14f / 50f, building.GetZone("Z1").ResultsParameterZone.fH_T_rel_18599, 4);
            Assert.Equal(6f / 30f, building.GetZone("Z2").ResultsParameterZone.fH_T_rel_18599, 4);
            Assert.Equal(28f / 80f, building.ResultsParameterBuilding.fH_T_rel_18599, 4);
            // No element has Fx set, and the IncludingFX ratio comes out equal to the plain one:
            // 28/80 = 0.35.
            Assert.Equal(28f / 80f, building.ResultsParameterBuilding.fH_T_rel_IncludingFX, 4);
        }

        // A solar collector's monthly heating share counts its output only up to the month's demand, as its annual
        // share and its hot-water share do (120 kWh against 100 kWh gave 1.2).
        [Fact]
        public void SolarHeatingShareOfAMonthIsCappedAtOne()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Haus", interfaces);
            building.NewUnitDHW("WU1", "Warmwasser");
            P58HeatingDHWSystems.P5HeatGenerationUnit unit = building.NewUnitHeating("HU1", "Heizung");
            // The solar component's constructor is non-public, so reflection creates it with ID,
            // name, building and the unit ID HU1.
            var solar = (P58HeatingDHWSystems.P58HeatGeneratorSolarComponent)System.Activator.CreateInstance(typeof(P58HeatingDHWSystems.P58HeatGeneratorSolarComponent),
                System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance, null, new object[] { "HU1_S", "Solar", building, "HU1" }, null);
            building.NewHeatGeneratorSolar("HS1", "Flachkollektor");
            solar.strGeneratorID = "HS1";
            solar.strLinkedDHWUnitID = "WU1";
            unit.Generators.Add(solar);
            // Demand is set for months 0 and 1 only. In month 0 the collector gives 120 against a
            // demand of 100; in month 1 it gives 50 against 100.
            unit.ResultsEnergy.Monthly[0].fQ_h.b = 100f;
            unit.ResultsEnergy.Monthly[1].fQ_h.b = 100f;
            solar.fQ_h_sol[0] = 120f;
            solar.fQ_h_sol[1] = 50f;

            new DIN18599P1Calculator.P1Calculator(interfaces, new BeldeRen.CalculatorsInterfaces()).GetGeneratorFraction(building);

            // Month 0 is min(120, 100) / 100 = 1, and month 1 is 50 / 100 = 0.5.
            Assert.Equal(1f, solar.fGeneratorFractionHeating[0], 4);
            Assert.Equal(0.5f, solar.fGeneratorFractionHeating[1], 4);
            // The annual share sums the capped outputs: (100 + 50) / 200 = 0.75, where the raw 170
            // / 200 would be 0.85.
            Assert.Equal(150f / 200f, solar.fGeneratorFractionHeating.fValue, 4);
        }

        // A hot-water tap linked to a zone the building doesn't hold stops the geometry step, and the calculation ends
        // with the error (the step dropped it and the calculation went on with the hot-water circuit's old geometry).
        [Fact]
        public void AFailingGeometryStepEndsTheCalculationWithItsError()
        {
            var kernel = new BeldeRen.KernelNavigator2018();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            // AddHotWater returns the hot-water circuit. Its second tap is linked to zone Z9,
            // which is not a zone of the small house.
            P58HeatingDHWSystems.P8DHWEmissionComponent tap = KernelTests.AddHotWater(b, false).NewEmissionDHW("WC1_E2", "Zapfstelle Keller");
            tap.strEmissionID = "DE1"; tap.strIDLink = "Z9";

            // -1 is the calculation's failure result; the other tests take any value from 0 up as
            // success.
            Assert.Equal(-1, kernel.CalculateForDIN18599Ver2018(b));
            // The error is matched by its event code in the kernel's error array, not by its
            // message.
            Assert.Contains(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
        }
    }
}
