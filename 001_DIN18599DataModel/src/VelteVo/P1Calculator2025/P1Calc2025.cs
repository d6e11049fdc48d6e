/*
 * Extends the 2018 P1 calculator. After the base constructor has run, it replaces CheckConsistency
 * with a P1CheckConsistency2025 built from the same two interface bundles.
 */
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using SyraTia.P1Calculator2018;

namespace VelteVo.P1Calculator2025
{
    public class P1Calc2025 : P1Calc2018
    {
        protected internal P1Calc2025(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces)
            : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            this.CheckConsistency = new P1CheckConsistency2025(pAdditionalInterfaces, pCalculatorsInterfaces);
        }
    }
}
