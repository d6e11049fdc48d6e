/*
 * Builds the 2025 heating and hot-water system calculator on the 2018 one by placing emission,
 * distribution, consistency, storage, generation, operating-data and P9 calculators into the
 * inherited fields at construction. Each CalculateHeatingDHWSystem call first sets the emission,
 * distribution and generation fields back from its private copies, so those three are in place
 * whatever the fields held before, and then runs the inherited workflow. The two
 * ProcessPowerToHeat overloads cut each month's generator output of a power-to-heat unit to 90
 * percent and subtract the removed 10 percent from the matching .s result.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P58HeatingDHWSystems;
using BeldeRen;
using SyraTia.P58Calculator2018;

namespace SyraTia.P58Calculator2025
{
	public class P58Calc2025 : P58Calc2018
	{
        /// <summary>
        /// Private copies are kept so that each calculation call can restore the shared fields; the
        /// storage, consistency, operating-data and P9 calculators have no copy and are set only
        /// here.
        /// </summary>
        private QuavoNix.P58Calculator2011.P58CalculatorEmission2011 _p58_Emission_Calculator_2025;
        private p58_distribution_calc_2025 _p58_Distribution_Calculator_2025;
        private p58_generation_calc_2025 _p58_Generation_Calculator_2025;

		public P58Calc2025(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
            _p58_Emission_Calculator_2025 = new QuavoNix.P58Calculator2011.P58CalculatorEmission2011(pAdditionalInterfaces);
            m_CalculatorEmission = _p58_Emission_Calculator_2025;
            _p58_Distribution_Calculator_2025 = new p58_distribution_calc_2025(pAdditionalInterfaces);
            m_CalculatorDistribution = _p58_Distribution_Calculator_2025;
            m_CheckConsistency = new QuavoNix.P58Calculator2011.P58CheckConsistency2011(pAdditionalInterfaces);
            m_CalculatorStorage = new DIN18599P58Calculator.p58_storage_calc_2025(pAdditionalInterfaces);
            _p58_Generation_Calculator_2025 = new p58_generation_calc_2025(pAdditionalInterfaces);
            m_CalculatorGeneration = _p58_Generation_Calculator_2025;
			m_CalculatorOperatingData = new QuavoNix.P58Calculator2011.P58CalculatorOperatingData(pAdditionalInterfaces);
            m_CalculatorP9 = new VelteVo.P9Calculator2025.P9Calc2025(pAdditionalInterfaces);
		}

		//Workflow_kernel_2018
		//DIN 18599-5 5.5.3 Calculation method
		//DIN 18599-8 5.5.3 Calculation method
		public override void CalculateHeatingDHWSystem(DIN18599Building pBuilding, bool pFirstIteration, bool pLastIteration)
		{
            m_CalculatorEmission = _p58_Emission_Calculator_2025;
            m_CalculatorDistribution = _p58_Distribution_Calculator_2025;
            m_CalculatorGeneration = _p58_Generation_Calculator_2025;
			base.CalculateHeatingDHWSystem(pBuilding, pFirstIteration, pLastIteration);
		}

        protected internal override void ProcessPowerToHeat(DIN18599Building pBuilding, P8DHWGenerationUnit unit)
        {
            if (unit.bPowerToHeat)
            {
                // The scaling sits inside the generator loop and does not use the generator; the
                // loop ends after the first pass, so the output is scaled once. A unit with no
                // generators stays unchanged.
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    for (short i = 0; i < 12; i++)
                    {
                        float lfQ_gen_out = unit.ResultsEnergy.Monthly[i].fQ_w.outg;
                        // For an output of 200 and an s of 30, both outg and the operating-data
                        // output become 180, and s becomes 10.
                        unit.ResultsEnergy.Monthly[i].fQ_w.outg = lfQ_gen_out * 0.9f;
                        unit.OperatingData.Monthly[i].fQ_w_outg = lfQ_gen_out * 0.9f;
                        unit.ResultsEnergy.Monthly[i].fQ_w.s = unit.ResultsEnergy.Monthly[i].fQ_w.s - lfQ_gen_out * 0.1f;
                    }
                    break;
                }
            }
        }

        /// <summary>
        /// Heating counterpart of the hot-water overload above. It keeps the same 90/10 split,
        /// applied once.
        /// </summary>
        protected internal override void ProcessPowerToHeat(DIN18599Building pBuilding, P5HeatGenerationUnit unit)
        {
            if (unit.bPowerToHeat)
            {
                foreach (P58HeatGeneratorComponent generator in unit.Generators)
                {
                    for (short i = 0; i < 12; i++)
                    {
                        float lfQ_gen_out = unit.ResultsEnergy.Monthly[i].fQ_h.outg;
                        unit.ResultsEnergy.Monthly[i].fQ_h.outg = lfQ_gen_out * 0.9f;
                        // Heating stores the scaled output in the operating data's fQ_x_outg, with
                        // the same numbers as the hot-water case: 200 becomes 180 and s drops by
                        // 20.
                        unit.OperatingData.Monthly[i].fQ_x_outg = lfQ_gen_out * 0.9f;
                        unit.ResultsEnergy.Monthly[i].fQ_h.s = unit.ResultsEnergy.Monthly[i].fQ_h.s - lfQ_gen_out * 0.1f;
                    }
                    break;
                }
            }
        }
    }
}
