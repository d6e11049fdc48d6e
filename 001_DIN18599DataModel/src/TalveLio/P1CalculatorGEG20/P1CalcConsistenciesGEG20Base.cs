/*
 * Base consistency rules for the GEG20 P1 calculator: it chooses the residential usage factor
 * n_nutz, and its additional electrical power is always zero. P1CalcConsistenciesGEG20 derives
 * from it and replaces the zero with its profile table.
 */
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P10BoundaryConditions;

namespace TalveLio.P1CalculatorGEG20
{
    class P1CalcConsistenciesGEG20Base : P1CheckConsistencyGEG20
    {
        protected internal P1CalcConsistenciesGEG20Base(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
        }
        /// <summary>
        /// Returns the first matching case: reference building 0.5, unventilated zone fn_nutz,
        /// ventilated zone with demand-dependent residential ventilation fn_nutz_demand_depending,
        /// and any other ventilated zone fn_nutz.
        /// </summary>
        protected internal override float Get_n_nutzResidential(DIN18599Building pBuilding, P0Zone pZone, P10BoundaryCondition pBC, P10UserProfile pUP)
        {
            if (pBuilding.IsReferenceBuilding)
            {
                //fn_nutz in user profiles is 1, but 0.5 is prescribed for residential units in DIN V 18599-11:2025
                return ((float)0.5);
            }
            // The demand-dependent value is only reached for ventilated zones; an unventilated
            // zone uses fn_nutz even if the boundary condition marks the ventilation as
            // demand-dependent.
            if (!pZone.ResultsParameterZone.IsVentilated)
            {
                return (pUP.fn_nutz);
            }
            else if (pBC.bIsResidentialVentilationSystemIsDemandDepending)
            {
                return (pUP.fn_nutz_demand_depending);
            }
            return (pUP.fn_nutz);
        }
        /// <summary>
        /// Sets fq_el_b to 0 unconditionally, so P1CalcLCA's demand summation returns at its first
        /// check for zones handled by this class.
        /// </summary>
        protected internal override void GetSpecificAdditionalPower(DIN18599Building pBuilding, P0Zone pZone)
        {
            pZone.ResultsParameterZone.fq_el_b = 0;
        }
    }
}
