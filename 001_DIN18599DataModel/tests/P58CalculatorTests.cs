using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The heating part (DIN V 18599-5) as the kernels create its calculator.
    public class P58CalculatorTests
    {
        // P58Calc2025 offers its power-to-heat step to the kernels only (protected internal).
        private sealed class P58Calc2025AsTheKernelCallsIt : SyraTia.P58Calculator2025.P58Calc2025
        {
            public P58Calc2025AsTheKernelCallsIt(BeldeRen.AdditionalInterfaces pInterfaces) : base(pInterfaces) { }
            public void PowerToHeat(DIN18599Building pBuilding, P8DHWGenerationUnit pUnit) { ProcessPowerToHeat(pBuilding, pUnit); }
            public void PowerToHeat(DIN18599Building pBuilding, P5HeatGenerationUnit pUnit) { ProcessPowerToHeat(pBuilding, pUnit); }
        }

        [Fact]
        public void ExpenditureFactorsOfAHeatingUnitFollowItsAnnualEnergies()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Haus", interfaces);
            var unit = building.NewUnitHeating("H1", "Kessel");
            var annual = unit.ResultsEnergy.Annual;
            annual.fQ_h.b = 100f;
            annual.fQ_h.ce = 10f;
            annual.fQ_h.d = 5f;
            annual.fQ_h.s = 5f;
            annual.fQ_h.outg = 120f;
            annual.fQ_h.f_in = 132f;

            new DIN18599P58Calculator.P58Calculator(interfaces).CalculateExpenditureFactor(building);

            Assert.Equal(1.1f, unit.ExpenditureNumbers.e_ce.fe, 4);
            Assert.Equal(115f / 110f, unit.ExpenditureNumbers.e_d.fe, 4);
            Assert.Equal(120f / 115f, unit.ExpenditureNumbers.e_s.fe, 4);
            Assert.Equal(1.1f, unit.ExpenditureNumbers.e_g.fe, 4);
        }

        // Power to heat takes 10 % of a unit's monthly output off its generation and its storage, once for the unit
        // however many generators it has (two generators took 19 %).
        [Fact]
        public void PowerToHeatTakesTenPercentOnceForAUnitWithTwoGenerators()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var b = new DIN18599Building("B1", "Haus", interfaces);
            P8DHWGenerationUnit dhw = b.NewUnitDHW("WU1", "Warmwasser");
            dhw.bPowerToHeat = true;
            dhw.NewGeneratorElectric("WU1_E1", "Heizstab");
            dhw.NewGeneratorElectric("WU1_E2", "Heizstab");
            P5HeatGenerationUnit heating = b.NewUnitHeating("HU1", "Heizung");
            heating.bPowerToHeat = true;
            heating.NewGeneratorElectric("HU1_E1", "Heizstab");
            heating.NewGeneratorElectric("HU1_E2", "Heizstab");
            dhw.ResultsEnergy.Monthly[0].fQ_w.outg = 1000f;
            heating.ResultsEnergy.Monthly[0].fQ_h.outg = 1000f;

            var calculator = new P58Calc2025AsTheKernelCallsIt(interfaces);
            calculator.PowerToHeat(b, dhw);
            calculator.PowerToHeat(b, heating);

            Assert.Equal(900f, dhw.ResultsEnergy.Monthly[0].fQ_w.outg, 3);
            Assert.Equal(900f, dhw.OperatingData.Monthly[0].fQ_w_outg, 3);
            Assert.Equal(-100f, dhw.ResultsEnergy.Monthly[0].fQ_w.s, 3);
            Assert.Equal(900f, heating.ResultsEnergy.Monthly[0].fQ_h.outg, 3);
            Assert.Equal(900f, heating.OperatingData.Monthly[0].fQ_x_outg, 3);
            Assert.Equal(-100f, heating.ResultsEnergy.Monthly[0].fQ_h.s, 3);
        }

        // A hot-water generator linked to heating that is then given the ID of a generator no heating unit holds
        // links nothing and releases the old unit (it kept the old unit, counted it again and ended in a null reference).
        [Fact]
        public void ALinkToAGeneratorNoHeatingUnitHoldsReleasesTheOldUnit()
        {
            DIN18599Building b = KernelTests.SmallHouse(new BeldeRen.KernelNavigator2018().NewBuilding);
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            int iUnitCount = unit.iReferenceCount;
            P8DHWGeneratorLinkedToHeating linked = b.NewUnitDHW("WU1", "Warmwasser").NewGeneratorLinkedToHeating("WU1_G", "Über die Heizung");
            linked.strLinkedGeneratorID = "HU1_B";
            Assert.Same(unit.GetGenerator("HU1_B"), linked.LinkedGenerator);
            Assert.Equal(iUnitCount + 1, unit.iReferenceCount);

            linked.strLinkedGeneratorID = "HU9_B";
            Assert.Null(linked.LinkedGenerator);
            Assert.Null(linked.LinkedUnit);
            Assert.Equal(iUnitCount, unit.iReferenceCount);
        }
    }
}
