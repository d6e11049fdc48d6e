/*
 * Builds a calculator on the inherited one, then swaps in its own net-energy calculator and
 * consistency checker, both of which add nothing to their base classes.
 */
namespace DIN18599P2CalculatorGEG20 {
    public class P2CalcGEG20 : SyraTia.P2Calculator2018.P2Calc2018 {

        public P2CalcGEG20(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces) {
                // C# runs the base constructor first, so CalculatorVentilation is read here as the
                // base left it.
                CalculatorNetEnergy = new P2NetEnergyCalculatorGEG20(CalculatorVentilation);
                // Reuses the same interfaces object and the inherited theCalculator13370Ground.
                CheckConsistency = new P2CheckConsistencyGEG20(pAdditionalInterfaces, theCalculator13370Ground);
        }
    }

    class P2NetEnergyCalculatorGEG20 : SyraTia.P2Calculator2018.P2CalculatorNetEnergy2018 {
        internal P2NetEnergyCalculatorGEG20(DIN18599P2Calculator.P2CalculatorVentilation pCalculatorVentilation) : base(pCalculatorVentilation) {
        }
    }

    class P2CheckConsistencyGEG20 : SyraTia.P2Calculator2018.P2CheckConsistency2018 {
        protected internal P2CheckConsistencyGEG20(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion pCalculator13370Ground) : base(pAdditionalInterfaces, pCalculator13370Ground) {
        }
    }
}
