using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.DIN18599Enumerations;
using BeldeRen;

namespace TalveLio.P9Calculator
{
    /// <summary>
    /// Variant of the GEG20 P9 calculator whose only change is that local climate data may be used
    /// for any PV system.
    /// </summary>
    public class P9CalcLCA : P9CalcGEG20
    {
        public P9CalcLCA(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
        {
        }

        /// <summary>
        /// Always true, so no building property restricts the use of local climate for PV.
        /// </summary>
        protected internal override bool CanUseLocalClimateForPV(DIN18599Building pBuilding)
        {
            //unlike EnEV and GEG all possible types of PV are acceptable here
            return true;
        }
    }
}
