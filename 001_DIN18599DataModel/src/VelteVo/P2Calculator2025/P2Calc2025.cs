/*
 * Builds the 2025 part-2 calculator by running the 2018 base setup, then replacing its
 * transmission, ventilation and consistency-check components with 2025 versions. The consistency
 * check receives theCalculator13370Ground from the base.
 */
using SyraTia.P2Calculator2018;
using BeldeRen;
using DIN18599DataModel;
using DIN18599DataModel.DIN18599EventHandling;
using DIN18599DataModel.P0GeneralModel;


namespace VelteVo.P2Calculator2025
{
    public class P2Calc2025 : P2Calc2018
	{
        public P2Calc2025(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
       : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            CalculatorTransmission = new P2Calc2025Transmission(pAdditionalInterfaces);
            CalculatorVentilation = new P2Calc2025Ventilation(pAdditionalInterfaces, pCalculatorsInterfaces);
            CheckConsistency = new P2CheckConsistency2025(pAdditionalInterfaces, theCalculator13370Ground);
        }
    }

}
