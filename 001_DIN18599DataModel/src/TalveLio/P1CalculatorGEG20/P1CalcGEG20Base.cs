/*
 * GEG20 P1 calculator variant without additional electricity demand: it installs the base
 * consistency rules, turns off additional demand and self-use, and its demand summation does
 * nothing. P1CalcLCA derives from it and switches these back on.
 */
using DIN18599DataModel.P0GeneralModel;

namespace TalveLio.P1CalculatorGEG20
{
    class P1CalcGEG20Base : P1CalcGEG20
    {
        internal P1CalcGEG20Base(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // Assigned in the constructor, so a derived constructor that runs later can replace
            // this checker, as P1CalcLCA does.
            this.CheckConsistency = new P1CalcConsistenciesGEG20Base(pAdditionalInterfaces, pCalculatorsInterfaces);
        }
        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            return false;
        }
        internal override bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            return false;
        }
        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
        }
    }
}
