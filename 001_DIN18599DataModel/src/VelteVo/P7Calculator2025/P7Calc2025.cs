/*
 * Builds the 2025 part-7 calculator on the 2018 base and swaps in 2025 circuit and generation
 * calculators. Operating data and the AC system use the DIN18599P7Calculator versions, and the
 * consistency check stays at 2018.
 */
using SyraTia.P7Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Utilities;

namespace VelteVo.P7Calculator2025
{
    public class P7Calc2025 : P7Calc2018
	{
        public P7Calc2025(AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
            m_CalculatorOperatingData = new DIN18599P7Calculator.P7CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorCircuits = new P7Calc2025Circuit(pAdditionalInterfaces);
            m_CalculatorGeneration = new P7Calc2025Generation(pAdditionalInterfaces);
            m_CalculatorACSystem = new DIN18599P7Calculator.P7CalculatorACSystem(pAdditionalInterfaces);
            m_CheckConsistency = new P7CheckConsistency2018(pAdditionalInterfaces);
        }
    }

}
