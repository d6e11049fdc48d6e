/*
 * Builds the GModG26 heating and cooling calculator on the 2025 P2 calculator by installing its
 * own net-energy calculator, a 2025 ventilation calculator and its own consistency checker in the
 * constructor. The two helper classes add no behavior and only pass their arguments to their base
 * classes.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P2HeatingCooling;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;

namespace VelsaNex.GModG26.P2CalculatorGModG26
{
    class P2NetEnergyGModG26 : SyraTia.P2Calculator2018.P2CalculatorNetEnergy2018
    {
        internal P2NetEnergyGModG26(DIN18599P2Calculator.P2CalculatorVentilation pCalculatorVentilation)
            : base(pCalculatorVentilation)
        {
        }
    }



    public class P2CalcGModG26 : VelteVo.P2Calculator2025.P2Calc2025
    {

        public P2CalcGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            CalculatorNetEnergy = new P2NetEnergyGModG26(CalculatorVentilation);
            CalculatorVentilation = new VelteVo.P2Calculator2025.P2Calc2025Ventilation(pAdditionalInterfaces, pCalculatorsInterfaces);
            // theCalculator13370Ground, a member not declared in this class, is handed to the
            // checker's base constructor.
            CheckConsistency = new P2CheckConsistencyGModG26(pAdditionalInterfaces, theCalculator13370Ground);
        }
    }
    class P2CheckConsistencyGModG26 : VelteVo.P2Calculator2025.P2CheckConsistency2025
    {
        protected internal P2CheckConsistencyGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces,
                                            BeldeRen.DIN13370Calculator.Calculator13370LowerCompletion pTheCalculator13370Ground)
            : base(pAdditionalInterfaces, pTheCalculator13370Ground)
        {
        }
    }

}
