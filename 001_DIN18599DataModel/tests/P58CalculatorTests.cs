using DIN18599DataModel.P0GeneralModel;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The heating part (DIN V 18599-5) as the kernels create its calculator.
    public class P58CalculatorTests
    {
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
    }
}
