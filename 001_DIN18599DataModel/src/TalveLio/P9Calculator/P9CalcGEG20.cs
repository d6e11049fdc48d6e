/*
 * Reuses the 2018 P9 calculator unchanged except for the local-climate check for PV.
 */
using DIN18599DataModel.P0GeneralModel;
using BeldeRen;
using SyraTia.P9Calculator2018;
using static DIN18599DataModel.DIN18599Enumerations.P8Enums;

namespace TalveLio.P9Calculator
{
    public class P9CalcGEG20 : P9Calc2018
    {
        public P9CalcGEG20(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces) { }

        protected internal override bool CanUseLocalClimateForPV(DIN18599Building pBuilding)
        {
            // Ignores the building, so PV never uses local climate with this calculator.
            return false;
        }
    }
}
