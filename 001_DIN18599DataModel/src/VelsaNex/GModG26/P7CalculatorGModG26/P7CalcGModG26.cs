/*
 * Calculator for GModG26 on top of P7Calc2025, whose constructor fills the sub-calculator fields,
 * each built with the same additional interfaces.
 */
using DIN18599DataModel;
using DIN18599DataModel.P0GeneralModel;
using DIN18599P7Calculator;

using BeldeRen;

using SyraTia.P7Calculator2018;
using SyraTia.P58Calculator2018;
using VelteVo.P7Calculator2025;
using VelteVo.MethodParameters2025;




namespace VelsaNex.GModG26.P7CalculatorGModG26
{
    public class P7CalcGModG26 : P7Calc2025
    {
        public P7CalcGModG26(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
            // These run after the base constructor, so the fields end up holding these instances:
            // 2025 circuit and generation classes, but the 2018 consistency check.
            m_CalculatorOperatingData = new P7CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorCircuits = new P7Calc2025Circuit(pAdditionalInterfaces);
            m_CalculatorGeneration = new P7Calc2025Generation(pAdditionalInterfaces);
            m_CalculatorACSystem = new P7CalculatorACSystem(pAdditionalInterfaces);
            m_CheckConsistency = new P7CheckConsistency2018(pAdditionalInterfaces);
        }

    }
}
