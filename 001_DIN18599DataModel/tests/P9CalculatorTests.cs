/*
 * Tests the renewables part with the 2018 method parameters and the embedded database: a
 * photovoltaic yield month by month, and a fuel cell's heat shares, electricity credit and primary
 * energy factor under the 2018 and 2025 calculators. Two nested subclasses lift the protected
 * steps into public methods. Both pass CalculateCombinedHeatPowerGeneration the unit's operating
 * data and the heating service.
 */
using System;
using System.IO;
using System.Reflection;
using DIN18599DataModel.DIN18599Enumerations;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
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
            public void CalculateCHP(P9CombinedHeatPowerGeneration pCHP, P5HeatGenerationUnit pUnit, DIN18599Building pBuilding)
            { CalculateCombinedHeatPowerGeneration(pCHP, pUnit.OperatingData, pBuilding, P58Enums.HeatingDHW.Heating, pUnit); }
        }

        /// <summary>
        /// The same wrapper for the 2025 calculator, used in the second pass of the fuel-cell test.
        /// </summary>
        private sealed class P9Calc2025AsTheKernelCallsIt : VelteVo.P9Calculator2025.P9Calc2025
        {
            public P9Calc2025AsTheKernelCallsIt(BeldeRen.AdditionalInterfaces pInterfaces) : base(pInterfaces) { }
            public void CalculateCHP(P9CombinedHeatPowerGeneration pCHP, P5HeatGenerationUnit pUnit, DIN18599Building pBuilding)
            { CalculateCombinedHeatPowerGeneration(pCHP, pUnit.OperatingData, pBuilding, P58Enums.HeatingDHW.Heating, pUnit); }
        }

        [Fact]
        public void PhotovoltaicYieldIsIrradiationTimesMeanPeakPowerTimesPerformance()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            interfaces.theIIO = new IO(interfaces);
            interfaces.theMethodParameters = new MethodParameters2018(interfaces);
            var database = (DataTablesAndStructures)interfaces.theIIO.ReadObjectFromStream(new MemoryStream(SyraTia.Properties.Resources.DataBase), true);
            // Replaces the age table before the database reaches the parameters. With one row of
            // 0.15 and 0.2, the asserted P_pk of 10 = 0.2 × 50 shows that the second entry applies
            // to the 2020 generator.
            database.m_Part9_K_pk_age = new[] { new[] { 0.15f, 0.2f } };
            interfaces.theMethodParameters.SetDataBaseobject(database);
            var building = new DIN18599Building("B1", "Haus", interfaces);
            // The expected values below read radiation from this same climate, so it has to be the
            // one set on the building.
            var climate = building.GetStandardClimaticZone("c_RefClimate_Dtl");
            building.ResultsParameterBuilding.ClimaticZone = climate;
            var pv = building.UnitRenewable.NewP9RenewableGeneratorPV("PV1", "Dach Süd");
            pv.enumOrientation = (short)Orientations.South;
            pv.fIncline = 30f;
            pv.fA_design = 50f;
            pv.sGeneratorAge = 2020;
            // A performance of 0.8 and a degradation to 0.8 give the mean factor (1 + 0.8) / 2 =
            // 0.9 used below.
            pv.ff_perf_design = 0.8f;
            pv.fDegradationAfter25Years_design = 0.8f;
            // Halves the yield of the zero-based month 6 only.
            pv.Shading[6] = 0.5f;

            new P9Calc2018AsTheKernelCallsIt(interfaces).CalculateRenewables(building);

            // P_pk = K_pk * A = 0.2 * 50; Q_f,prod,PV = E_sol * P_pk * (1 + 0.8) / 2 * f_perf * (1 - shading)
            Assert.Equal(10f, pv.fP_pk, 4);
            float[] radiation = climate.GetRadiation(pv.enumOrientation, pv.fIncline);
            for (int month = 0; month < 12; month++)
            {
                // Monthly irradiation is radiation times the month's hours (days × 24), divided by
                // 1000.
                float E_sol = radiation[month] * DIN18599Utilities.Utilities.GetDaysPerMonth()[month] * 24f / 1000f;
                float expected = E_sol * 10f * 0.9f * 0.8f * (month == 6 ? 0.5f : 1f);
                // Guards against a climate without radiation, where the expected and actual values
                // would both be zero.
                Assert.True(expected > 0f);
                Assert.Equal(expected, building.UnitRenewable.ResultsEnergy.Q_f_prod_PV[month], 2);
            }
        }

        // A fuel cell without an energy source of its own burns the building's heating fuel (2018 and 2025 editions):
        // with a network efficiency of 0.9 it delivers its share beta of the heat at the generator, the peak boiler
        // the rest, and its electricity credit is its daily running hours times 365 times its electrical power less
        // its own consumption.
        [Fact]
        public void FuelCellWithoutEnergySourceSharesTheHeatAndCreditsItsRunningHoursElectricity()
        {
            // Edition 0 runs the 2018 calculator and edition 1 the 2025 one, both on the 2018
            // method parameters and the same database.
            for (int edition = 0; edition < 2; edition++)
            {
                var interfaces = new BeldeRen.AdditionalInterfaces();
                interfaces.theIIO = new IO(interfaces);
                interfaces.theMethodParameters = new MethodParameters2018(interfaces);
                interfaces.theMethodParameters.SetDataBaseobject((DataTablesAndStructures)interfaces.theIIO.ReadObjectFromStream(
                    new MemoryStream(SyraTia.Properties.Resources.DataBase), true));
                var b = new DIN18599Building("B1", "Haus", interfaces);
                // The cell gets no strEnergySource, so this natural-gas heating source is the only
                // fuel set up.
                b.ResultsParameterBuilding.EnergySourceIDForHeating = b.GetEnergySource("id_NaturalGas");
                P5HeatGenerationUnit unit = b.NewUnitHeating("HU1", "Heizung");
                for (int month = 0; month < 12; month++)
                {
                    // 12 × 1000 = 12000 a year. Over the network efficiency of 0.9 this becomes
                    // 13333.3, split into beta for the cell and 1 − beta for the peak boiler.
                    unit.OperatingData.Monthly[month].fQ_x_outg = 1000f;
                }
                unit.OperatingData.fd_h_rB = 250f;
                var cell = (P9CombinedHeatPowerGeneration)Activator.CreateInstance(typeof(P9CombinedHeatPowerGeneration),
                    BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { "HU1_BZ", "Brennstoffzelle", b }, null);
                cell.enumCHPType = (short)P58Enums.HgCHPType.FuelCell;
                cell.feta_el_CHP_BOL = 0.35f; cell.feta_CHP_BOL = 0.9f; cell.fP_el_CHP_BOL = 0.75f; cell.fP_w_th_CHP_BOL = 1.1f;
                cell.fd_CHP = 10f; cell.fV_PS = 300f; cell.ftheta_RA = 30f; cell.fTheta_Grenz = 30f; cell.fW_f_CHP = 0.5f;
                cell.feta_HN_design = 0.9f;

                if (edition == 0)
                    new P9Calc2018AsTheKernelCallsIt(interfaces).CalculateCHP(cell, unit, b);
                else
                    new P9Calc2025AsTheKernelCallsIt(interfaces).CalculateCHP(cell, unit, b);

                // Keeping beta strictly inside 0 to 1 makes both shares non-zero, so the split
                // itself is tested.
                Assert.InRange(cell.fbeta, 0.01f, 0.99f);
                Assert.Equal(cell.fbeta * 12000f / 0.9f, cell.fQ_h_outg_CHP_a, 0);
                Assert.Equal((1f - cell.fbeta) * 12000f / 0.9f, cell.fQ_h_outg_HP_a, 0);
                // 10 h × 365 × 0.75 = 2737.5, less 365 × 0.5 = 182.5, gives 2555.
                float credit = 10f * 365f * 0.75f - 365f * 0.5f;
                float f_p_fuel = b.GetEnergySource("id_NaturalGas").ff_p_notRenewable;
                float f_p_feedIn = b.GetEnergySource("id_FeedIn_MicroCHP").ff_p_notRenewable;
                // The fuel factor times the cell's final energy, less the feed-in factor times the
                // credit, divided by the 13333.3 of heat.
                Assert.Equal((f_p_fuel * cell.fQ_h_f_CHP_a - f_p_feedIn * credit) / (12000f / 0.9f), cell.ff_p, 3);
            }
        }
    }
}
