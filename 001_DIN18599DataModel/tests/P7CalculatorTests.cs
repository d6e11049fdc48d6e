/*
 * Checks the expenditure factors that the part-7 calculator derives for one cooling unit from its
 * annual cooling and air-conditioning energies; the expected values sum both services stage by
 * stage.
 */
using DIN18599DataModel.P0GeneralModel;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The cooling part (DIN V 18599-7) as the kernels create its calculator.
    public class P7CalculatorTests
    {
        [Fact]
        public void ExpenditureFactorsOfACoolingUnitAddUpItsServices()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            var building = new DIN18599Building("B1", "Büro", interfaces);
            var unit = building.NewUnitCooling("K1", "Kältemaschine");
            var cooling = unit.ResultsEnergy.Annual.fQ_c;
            cooling.b = 60f; cooling.ce = 6f; cooling.d = 3f; cooling.s = 3f; cooling.outg = 72f; cooling.f = 24f;
            var airConditioning = unit.ResultsEnergy.Annual.fQ_c_ac;
            airConditioning.b = 40f; airConditioning.ce = 4f; airConditioning.d = 2f; airConditioning.s = 2f;
            airConditioning.outg = 48f; airConditioning.f = 16f; airConditioning.reg = 8f;

            new DIN18599P7Calculator.P7Calculator(interfaces).CalculateExpenditureFactor(building);

            // Over both services: ce (66 + 44) / (60 + 40) = 1.1, d 115/110, s 120/115. The 48/120
            // for e_g equals f 24 + 16 plus reg 8 over outg 72 + 48, and e_g_prod is reg 8 over
            // that same 120.
            Assert.Equal(1.1f, unit.ExpenditureNumbers.e_ce.fe, 4);
            Assert.Equal(115f / 110f, unit.ExpenditureNumbers.e_d.fe, 4);
            Assert.Equal(120f / 115f, unit.ExpenditureNumbers.e_s.fe, 4);
            Assert.Equal(48f / 120f, unit.ExpenditureNumbers.e_g.fe, 4);
            Assert.Equal(8f / 120f, unit.ExpenditureNumbers.e_g_prod.fe, 4);
        }
    }
}
