using System;
using System.Reflection;
using DIN18599DataModel.DIN18599Enumerations;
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

        private static T NewComponent<T>(params object[] args)
        {
            return (T)Activator.CreateInstance(typeof(T), BindingFlags.NonPublic | BindingFlags.Instance, null, args, null);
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

        // A heat pump with an integrated backup heater covers all the heat, so a CHP after it in the unit gets none
        // (2011 and 2018 editions; the CHP took the heat pump's backup demand once more).
        [Fact]
        public void ACHPAfterAHeatPumpWithAnIntegratedBackupGetsNoHeat()
        {
            var kernel2011 = new BeldeRen.KernelNavigator2011();
            var kernel2018 = new BeldeRen.KernelNavigator2018();
            DIN18599Building b2011 = KernelTests.SmallHouse(kernel2011.NewBuilding), b2018 = KernelTests.SmallHouse(kernel2018.NewBuilding);
            P9CombinedHeatPowerGeneration chp2011 = AddHeatPumpWithBackupAndCHP(b2011), chp2018 = AddHeatPumpWithBackupAndCHP(b2018);
            Assert.True(kernel2011.CalculateForDIN18599Ver2011(b2011) >= 0);
            Assert.True(kernel2018.CalculateForDIN18599Ver2018(b2018) >= 0);
            foreach (DIN18599Building x in new[] { b2011, b2018 })
            {
                var pump = (P58HeatGeneratorHeatPumpComponent)x.GetUnitHeating("HU1").GetGenerator("HU1_WP");
                Assert.True(pump.fQ_h_outg_bu[0] > 0f);
            }
            Assert.Equal(0f, chp2011.fQ_h_outg_CHP_a);
            Assert.Equal(0f, chp2018.fQ_h_outg_CHP_a);
        }

        // A brine/water heat pump's auxiliary energy holds its brine pump and its heating-side pump, an air/water heat
        // pump's only the heating-side pump (2011 and 2018 editions; the brine/water pump had neither, the air/water pump
        // a brine pump).
        [Fact]
        public void ABrineWaterHeatPumpsAuxiliaryEnergyHoldsItsBrinePump()
        {
            foreach (P58Enums.HpHeatPumpType type in new[] { P58Enums.HpHeatPumpType.AirToWater, P58Enums.HpHeatPumpType.BrineToWater })
            {
                var kernel2011 = new BeldeRen.KernelNavigator2011();
                var kernel2018 = new BeldeRen.KernelNavigator2018();
                DIN18599Building b2011 = KernelTests.SmallHouse(kernel2011.NewBuilding), b2018 = KernelTests.SmallHouse(kernel2018.NewBuilding);
                AddHeatPumpWithBackupAndCHP(b2011); AddHeatPumpWithBackupAndCHP(b2018);
                foreach (DIN18599Building x in new[] { b2011, b2018 })
                {
                    P58HeatGeneratorHeatPump hp = x.GetHeatGeneratorHeatPump("HP1");
                    hp.enumHeatPumpType = (short)type; hp.fdeltap_prim = 30000f; hp.fdeltap_sek = 20000f; hp.feta_aux = 0.3f;
                }
                Assert.True(kernel2011.CalculateForDIN18599Ver2011(b2011) >= 0);
                Assert.True(kernel2018.CalculateForDIN18599Ver2018(b2018) >= 0);
                foreach (DIN18599Building x in new[] { b2011, b2018 })
                {
                    P58HeatGeneratorHeatPump hp = x.GetHeatGeneratorHeatPump("HP1");
                    var pump = (P58HeatGeneratorHeatPumpComponent)x.GetUnitHeating("HU1").GetGenerator("HU1_WP");
                    Assert.Equal(type == P58Enums.HpHeatPumpType.AirToWater ? 0f : 30000f * hp.fVdot_prim / (3600f * 0.3f), hp.fPhi_prim_aux, 3);
                    Assert.True(hp.fVdot_sek > 0f);
                    Assert.Equal(20000f * hp.fVdot_sek / (3600f * 0.3f), hp.fPhi_sek_aux, 3);
                    Assert.Equal((hp.fPhi_prim_aux + hp.fPhi_sek_aux) * pump.ft_ON_h_aux[0], pump.fQ_h_g_aux[0], 3);
                    Assert.True(pump.fQ_h_g_aux[0] > 0f);
                }
            }
        }

        // The house's boiler replaced by an air/water heat pump (year 2020, flow up to 55 °C) with an integrated
        // backup heater, and a gas CHP after it.
        private static P9CombinedHeatPowerGeneration AddHeatPumpWithBackupAndCHP(DIN18599Building b)
        {
            P58HeatGeneratorHeatPump hp = b.NewHeatGeneratorHeatPump("HP1", "Wärmepumpe");
            hp.enumHeatPumpType = (short)P58Enums.HpHeatPumpType.AirToWater; hp.enumHeatPumpDrive = (short)P58Enums.HpHeatPumpDrive.ElectricDriven;
            hp.sGeneratorAge = 2020; hp.ftheta_upper_hp = 55f;
            var pump = NewComponent<P58HeatGeneratorHeatPumpComponent>("HU1_WP", "Wärmepumpe", b, "HU1");
            pump.strGeneratorID = "HP1"; pump.strEnergySource = "id_Electrical"; pump.bIntegratedBackupSystemHeating = true;
            var chp = NewComponent<P9CombinedHeatPowerGeneration>("HU1_BHKW", "BHKW", b);
            chp.enumCHPType = (short)P58Enums.HgCHPType.OtherCHP; chp.strEnergySource = "id_NaturalGas"; chp.feta_HN_design = 0.9f;
            P5HeatGenerationUnit unit = b.GetUnitHeating("HU1");
            unit.Generators.Clear();
            unit.Generators.Add(pump);
            unit.Generators.Add(chp);
            return chp;
        }

        // A heat pump of a hot-water unit, with no heating unit behind it, is calculated by the 2025 edition
        // (its missing heating operating data ended the run in a null reference).
        [Fact]
        public void AHotWaterUnitsOwnHeatPumpIsCalculatedIn2025()
        {
            var kernel = new BeldeRen.KernelNavigator2025();
            DIN18599Building b = KernelTests.SmallHouse(kernel.NewBuilding);
            KernelTests.AddHotWater(b, false);
            P58HeatGeneratorHeatPump hp = b.NewHeatGeneratorHeatPump("HP1", "Wärmepumpe");
            hp.enumHeatPumpType = (short)P58Enums.HpHeatPumpType.AirToWater; hp.enumHeatPumpDrive = (short)P58Enums.HpHeatPumpDrive.ElectricDriven;
            hp.sGeneratorAge = 2020; hp.ftheta_upper_hp = 55f;
            var pump = NewComponent<P58HeatGeneratorHeatPumpComponent>("WU1_WP", "Wärmepumpe", b, "WU1");
            pump.strGeneratorID = "HP1"; pump.strEnergySource = "id_Electrical";
            P8DHWGenerationUnit unit = b.GetUnitDHW("WU1");
            unit.Generators.Clear();
            unit.Generators.Add(pump);

            Assert.True(kernel.CalculateForDIN18599Ver2025(b) >= 0);
            Assert.DoesNotContain(kernel.GetEventHandling().GetArrayErrors(), e => e.strEventCode == "general_error_0001");
            Assert.True(pump.fQ_w_f.fValue > 0f);
        }

        // A heat pump with an integrated backup heater takes from its surroundings what its output and losses need beyond
        // its final energy, the backup heater's included (2011 and 2018 editions; the backup energy was taken off twice).
        [Fact]
        public void AHeatPumpsAmbientHeatLeavesItsBackupEnergyOutOnce()
        {
            var kernel2011 = new BeldeRen.KernelNavigator2011();
            var kernel2018 = new BeldeRen.KernelNavigator2018();
            DIN18599Building b2011 = KernelTests.SmallHouse(kernel2011.NewBuilding), b2018 = KernelTests.SmallHouse(kernel2018.NewBuilding);
            AddHeatPumpWithBackupAndCHP(b2011); AddHeatPumpWithBackupAndCHP(b2018);
            Assert.True(kernel2011.CalculateForDIN18599Ver2011(b2011) >= 0);
            Assert.True(kernel2018.CalculateForDIN18599Ver2018(b2018) >= 0);
            foreach (DIN18599Building x in new[] { b2011, b2018 })
            {
                var pump = (P58HeatGeneratorHeatPumpComponent)x.GetUnitHeating("HU1").GetGenerator("HU1_WP");
                Assert.True(pump.fQ_h_f_bu[0] > 0f);
                Assert.True(pump.fQ_h_in[0] > 0f);
                Assert.Equal(pump.fQ_outg_h_g[0] + pump.fQ_h_g[0], pump.fQ_h_in[0] + pump.fQ_h_f[0], 2);
            }
        }
    }
}
