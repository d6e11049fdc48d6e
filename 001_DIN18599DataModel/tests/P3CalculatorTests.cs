/*
 * Runs the 2018 part-3 step for mechanical air transport on one hand-built constant-volume unit
 * and checks its January fan power and fan energy. The interfaces get their IO first, then the
 * 2018 method parameters, which receive the embedded database read through that IO.
 */
using System.IO;
using DIN18599DataModel.DIN18599IO;
using DIN18599DataModel.DIN18599MethodParameters;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P3AirConditioning;
using Xunit;

namespace DIN18599DataModel.Tests
{
    // The air-conditioning part (DIN V 18599-3) as the 2018 kernel sets it up: method parameters 2018
    // with the embedded database, calculator P3Calc2018.
    public class P3CalculatorTests
    {
        // P3Calc2018 offers its calculation steps to the kernels only (protected internal).
        private sealed class P3Calc2018AsTheKernelCallsIt : SyraTia.P3Calculator2018.P3Calc2018
        {
            public P3Calc2018AsTheKernelCallsIt(BeldeRen.AdditionalInterfaces pInterfaces) : base(pInterfaces) { }
            public void CalculateFirstRun(DIN18599Building pBuilding) { Calculate_V_mech_m_FinalEnergyAirTransport_and_NetEnergiesAC(pBuilding, true); }
        }

        [Fact]
        public void FanEnergyOfAConstantVolumeUnitFollowsItsSpecificFanPower()
        {
            var interfaces = new BeldeRen.AdditionalInterfaces();
            interfaces.theIIO = new IO(interfaces);
            interfaces.theMethodParameters = new MethodParameters2018(interfaces);
            // Needs theIIO from two lines up to read the stream; the result is cast to
            // DataTablesAndStructures before it goes to the parameters.
            interfaces.theMethodParameters.SetDataBaseobject((DataTablesAndStructures)interfaces.theIIO.ReadObjectFromStream(new MemoryStream(SyraTia.Properties.Resources.DataBase), true));
            var building = new DIN18599Building("B1", "Büro", interfaces);
            var unit = building.NewUnitAC("A1", "RLT-Anlage");
            unit.bHasConstantVolumeFlow = true;
            unit.fP_sfp_ZUL = 1.5f;
            unit.bMechanicalVentilationSwitchedOffWhileNonOperatingTimes = true;
            // The results object is supplied in advance: 3600 m³/h of supply air running 10 h a
            // day, with 20 usage days set for every month below.
            unit.P3ResultsForUnit = new P3ResultsACUnit { bHasSupplyAir = true, fVdot_ac_ZUL = 3600f, ft_v_op_d = 10f };
            for (int month = 0; month < 12; month++)
                unit.P3ResultsForUnit.d_nutz[month] = 20f;

            new P3Calc2018AsTheKernelCallsIt(interfaces).CalculateFirstRun(building);

            // P_V = V_ZUL * SFP / 3.6 = 3600 * 1.5 / 3.6 W; Q_V,E = P_V * t_v,op,d * d_nutz / 1000 = 1500 * 10 * 20 / 1000 kWh
            var january = unit.P3ResultsForUnit.ResultsAC_nutz[0];
            // 3600 × 1.5 / 3.6 = 1500 W, and 1500 × 10 × 20 / 1000 = 300 kWh.
            Assert.Equal(1500f, january.fP_V_ZUL_m, 2);
            Assert.Equal(300f, january.fQ_V_E_m, 2);
            // With the unit switched off outside operating times, the second result set for
            // January stays at 0.
            Assert.Equal(0f, unit.P3ResultsForUnit.ResultsAC_we[0].fQ_V_E_m);
        }
    }
}
