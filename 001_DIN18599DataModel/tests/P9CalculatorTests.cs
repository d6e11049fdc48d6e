using System.IO;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using Xunit;
using static DIN18599DataModel.DIN18599Enumerations.P0Enums;

namespace DIN18599DataModel.Tests
{
    // The renewables part (DIN V 18599-9) as the 2018 kernel sets it up: method parameters 2018 with
    // the embedded database, calculator P9Calc2018.
    public class P9CalculatorTests
    {
        // P9Calc2018 offers its constructor and steps to the kernels only (protected internal).
        private sealed class P9Calc2018AsTheKernelCallsIt : SyraTia.P9Calculator2018.P9Calc2018
        {
            public P9Calc2018AsTheKernelCallsIt(BeldeRen.AdditionalInterfaces pInterfaces) : base(pInterfaces) { }
            public void CalculateRenewables(DIN18599Building pBuilding) { CalculateRenewableUnit(pBuilding); }
        }

        [Fact]
        public void PhotovoltaicYieldIsIrradiationTimesMeanPeakPowerTimesPerformance()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            interfaces.theIIO = new IO(interfaces);
            interfaces.theMethodParameters = new MethodParameters2018(interfaces);
            var database = (DataTablesAndStructures)interfaces.theIIO.ReadObjectFromStream(new MemoryStream(SyraTia.Properties.Resources.DataBase), true);
            database.m_Part9_K_pk_age = new[] { new[] { 0.15f, 0.2f } };
            interfaces.theMethodParameters.SetDataBaseobject(database);
            var building = new DIN18599Building("B1", "Haus", interfaces);
            var climate = building.GetStandardClimaticZone("c_RefClimate_Dtl");
            building.ResultsParameterBuilding.ClimaticZone = climate;
            var pv = building.UnitRenewable.NewP9RenewableGeneratorPV("PV1", "Dach Süd");
            pv.enumOrientation = (short)Orientations.South;
            pv.fIncline = 30f;
            pv.fA_design = 50f;
            pv.sGeneratorAge = 2020;
            pv.ff_perf_design = 0.8f;
            pv.fDegradationAfter25Years_design = 0.8f;
            pv.Shading[6] = 0.5f;

            new P9Calc2018AsTheKernelCallsIt(interfaces).CalculateRenewables(building);

            // P_pk = K_pk * A = 0.2 * 50; Q_f,prod,PV = E_sol * P_pk * (1 + 0.8) / 2 * f_perf * (1 - shading)
            Assert.Equal(10f, pv.fP_pk, 4);
            float[] radiation = climate.GetRadiation(pv.enumOrientation, pv.fIncline);
            for (int month = 0; month < 12; month++)
            {
                float E_sol = radiation[month] * DIN18599Utilities.Utilities.GetDaysPerMonth()[month] * 24f / 1000f;
                float expected = E_sol * 10f * 0.9f * 0.8f * (month == 6 ? 0.5f : 1f);
                Assert.True(expected > 0f);
                Assert.Equal(expected, building.UnitRenewable.ResultsEnergy.Q_f_prod_PV[month], 2);
            }
        }
    }
}
