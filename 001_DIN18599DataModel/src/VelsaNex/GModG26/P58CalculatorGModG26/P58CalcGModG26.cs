/*
 * Calculator for GModG26 that inherits all of P58Calc2025 and overrides only the heating and
 * hot-water step.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using SyraTia.P58Calculator2018;
using SyraTia.P58Calculator2025;

namespace VelsaNex.GModG26.P58CalculatorGModG26
{
    public class P58CalcGModG26 : P58Calc2025
    {
        public P58CalcGModG26(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        public override void CalculateHeatingDHWSystem(
            DIN18599Building pBuilding,
            bool pFirstIteration,
            bool pLastIteration
            )
        {
            // Forwards all three arguments unchanged, so results match P58Calc2025 for the same
            // building and iteration flags.
            base.CalculateHeatingDHWSystem(pBuilding, pFirstIteration, pLastIteration);
        }
    }
}
