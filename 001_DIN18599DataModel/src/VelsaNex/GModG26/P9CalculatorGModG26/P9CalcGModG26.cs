/*
 * Uses the 2025 P9 calculator unchanged, except that CanUseLocalClimateForPV returns false
 * whatever building is passed.
 */
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;
using DIN18599DataModel.P0GeneralModel;
using System.Runtime.Serialization.Formatters.Soap;

namespace VelsaNex.GModG26.P9CalculatorGModG26
{
    public class P9CalcGModG26 : VelteVo.P9Calculator2025.P9Calc2025
    {
        public P9CalcGModG26(BeldeRen.AdditionalInterfaces pAdditionalInterfaces)
            : base(pAdditionalInterfaces)
        {
        }

        protected internal override bool CanUseLocalClimateForPV(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            return false;
        }

    }
}
