/*
 * Checks two part-2 results. The first test wires the 2025 method parameters and calculator by
 * hand around one interfaces object, gives one zone three construction elements of different types
 * and reads back the temperature correction factor written onto each. The second runs the small
 * house through three kernels, each with its own building factory, run call and thermal-bridge
 * mode values, and checks that a wall's catalogue bridge is counted once across the wall and its
 * window.
 */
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
            // The method parameters receive the same interfaces object they are stored in, and
            // they are assigned before the calculator and the building are built from it.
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

            // Fills fFx for the elements reached through the building's zones. NewElement seeded
            // each with -1, so an element left out keeps a value that none of the asserts accept.
            calculator.GetTemperatureCorrectionValues(building);

            Assert.Equal(1.0f, elements[0].ResultsParameter.fFx, 4);
            Assert.Equal(0.8f, elements[1].ResultsParameter.fFx, 4);
            Assert.Equal(0.5f, elements[2].ResultsParameter.fFx, 4);
        }

        private static P0ConstructionElement NewElement(DIN18599Building building, P0Zone zone, string id, ConstructionElementType type)
        {
            // The id serves as both ID and name, and all three elements share the 10 m² area, so
            // only the type differs between them.
            var element = new P0ConstructionElement(building, id, id) { fA = 10f };
            element.Fx.enumConstructionElementType = (short)type;
            element.ResultsParameter.fFx = -1f;
            zone.ConstructionElements.Add(id, element);
            return element;
        }

        // The office's wall holds a catalogue thermal bridge of 10 m at 0.1 W/(mK); the wall and its window are both
        // in catalogue mode. EnEV 2007 and DIN V 18599 2007 and 2011 count the bridge once, with the wall (the window
        // added the wall's bridges again).
        [Fact]
        public void AWindowInCatalogueModeAddsNoneOfItsWallsThermalBridges()
        {
            var enev07 = new IxroVex.KernelEnEV07();
            var navigator2007 = new BeldeRen.KernelNavigator();
            var navigator2011 = new BeldeRen.KernelNavigator2011();
            // Each tuple holds the kernel's building factory, a run that reports success (EnEV07
            // with a non-null result, the navigators with a non-negative code) and the wall and
            // window modes. The 2007 kernels take the per-class numeric-proof values, the 2011
            // kernel the P2 enumeration's value.
            foreach (var (newBuilding, calculate, wallMode, windowMode) in new (System.Func<string, string, DIN18599Building>, System.Func<DIN18599Building, bool>, short, short)[] {
                (enev07.NewBuilding, b => enev07.CalculateForEnEV(b) != null,
                    (short)P0ConstructionElement.enumModeThermalBridgeCE.AccordingToNumericProof, (short)P0FenestrationSystem.enumModeThermalBridgeFS.AccordingToNumericProof),
                (navigator2007.NewBuilding, b => navigator2007.StartCalculationAccordingDINV18599(b) >= 0,
                    (short)P0ConstructionElement.enumModeThermalBridgeCE.AccordingToNumericProof, (short)P0FenestrationSystem.enumModeThermalBridgeFS.AccordingToNumericProof),
                (navigator2011.NewBuilding, b => navigator2011.CalculateForDIN18599Ver2011(b) >= 0,
                    (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients, (short)ConsiderationOfThermalBridges.LinearThermalHeatCoefficients) })
            {
                DIN18599Building b = KernelTests.SmallHouse(newBuilding);
                b.GetZone("Z1").BoundaryCondition.strUserProfileID = "u01_Single_Office";
                P0ConstructionElement wall = b.GetZone("Z1").GetConstructionElement("Wand");
                // 10 m at 0.1 W/(mK) gives 1 W/K, the total asserted below.
                wall.LinearThermalBridges.Add(new DIN18599DataModel.P2HeatingCooling.P2LinearThermalBridge("WB1", "Laibung", 10f, 0.1f));
                wall.enumModeThermalBridge = wallMode;
                var window = (P0FenestrationSystem)wall.FenestrationSystems[0];
                window.enumModeThermalBridge = windowMode;

                Assert.True(calculate(b));
                // Adds the wall's and the window's H_T_wb for zone Z1. A sum of 1 W/K to three
                // decimals means the bridge is in it once, whichever side holds it.
                Assert.Equal(1f, wall.GetResultsForCe("Z1").fH_T_wb + window.GetResultsForFs("Z1").fH_T_wb, 3);
            }
        }
    }
}
