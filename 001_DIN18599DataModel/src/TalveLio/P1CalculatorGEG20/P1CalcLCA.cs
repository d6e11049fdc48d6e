/*
 * P1 calculator variant that adds extra electricity demand. It swaps in the consistency class that
 * fills fq_el_b from the profile table, then sums that value into monthly zone electricity. It
 * also adds the LCA B6.2 electrical final energy to the building's electricity energy source and
 * to the building total. Self-use is enabled only for purely residential buildings, and the
 * reference building may have PV.
 */
using TalveLio.P1CalculatorGEG20;
using BeldeRen;
using DIN18599DataModel.DIN18599MethodParameters.P10BoundaryConditions;
using DIN18599DataModel.LCA;
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P10BoundaryConditions;
using DIN18599DataModel.P1Navigator;
using static DIN18599DataModel.DIN18599Enumerations.P1Enums;
using DIN18599DataModel.DIN18599MethodParameters.P1Navigator;

namespace TalveLio.P1CalculatorGEG20
{
    class P1CalcLCA : P1CalcGEG20Base
    {
        internal P1CalcLCA(BeldeRen.AdditionalInterfaces pAdditionalInterfaces, BeldeRen.CalculatorsInterfaces pCalculatorsInterfaces) : base(pAdditionalInterfaces, pCalculatorsInterfaces)
        {
            // Replaces the checker set by the base constructor, which runs first, so
            // GetSpecificAdditionalPower uses the profile table instead of returning zero.
            this.CheckConsistency = new P1CalcConsistenciesGEG20(pAdditionalInterfaces, pCalculatorsInterfaces);
        }
        internal override bool ConsiderAdditionalElectricityDemand(DIN18599Building pBuilding)
        {
            return true;
        }
        internal override bool GetCalculateSelfUseDIN18599(DIN18599Building pBuilding)
        {
            // Self-use is calculated only when the building is marked as purely residential; mixed
            // or non-residential buildings get false.
            return pBuilding.ResultsParameterBuilding.IsPureResidentialBuilding;
        }
        protected internal override bool CanHavePVInReferenceBuilding()
        {
            return true;
        }
        internal override void AddAdditionalElectricityDemandFromLCA(DIN18599Building pBuilding)
        {
            // Gets the final-energy record of the energy source used for electricity, resolved
            // from the building parameter and the results ID; all additions below go into it and
            // into the building total.
            P1FinalEnergyValues theFinalEnergyValues = pBuilding.FinalEnergyHs.GetFinalEnergyByEnergySource(pBuilding.GetEnergySourceOrDefault(pBuilding.BuildingParameters.strEnergySourceIDForElectricalEnergy,
                                                                                            pBuilding.ResultsParameterBuilding.EnergySourceIDForElectricalEnergy));
            ResultSetLCA _resultsLCA = null;

            // The reference building and the actual building each add their own LCA result set, so
            // the two calculations stay separate.
            if (pBuilding.IsReferenceBuilding)
            {
                _resultsLCA = pBuilding.EnergyResultsLCA.theResultsReferenceBuilding;
            }
            else
            {
                _resultsLCA = pBuilding.EnergyResultsLCA.theResultsBuildingAsIs;
            }

            // Missing LCA results or an annual B6.2 value below 0.01 leave the final energy
            // unchanged.
            if (_resultsLCA == null) return;
            if (_resultsLCA.mvFinalEnergy_ElectricalPower_B6_2.fValue < 0.01f) return;

            // Each month's B6.2 value is added four times: to the electrical part and to the
            // overall sum, of both the source record and the building total, so these sums stay
            // consistent.
            for (int i = 0; i < 12; i++)
            {
                theFinalEnergyValues.Q_f.Q_el[i] += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2[i];
                theFinalEnergyValues.Q_f[i] += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2[i];
                pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_el[i] += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2[i];
                pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f[i] += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2[i];
            }

            // The annual sums are raised by the result's own annual value, not by the sum of the
            // twelve months added above.
            theFinalEnergyValues.Q_f.Q_el.fValue += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2.fValue;
            theFinalEnergyValues.Q_f.fValue += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2.fValue;
            pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.Q_el.fValue += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2.fValue;
            pBuilding.FinalEnergyHs.TotalFinalEnergy.Q_f.fValue += _resultsLCA.mvFinalEnergy_ElectricalPower_B6_2.fValue;
        }
        protected internal override void AddUpAdditionalElectricalPowerDemand(DIN18599Building pBuilding, P0Zone pZone)
        {
            // Zones with fq_el_b below 0.01, which includes the 0 default, add nothing; the second
            // check is always true in this class but guards derived classes.
            if (pZone.ResultsParameterZone.fq_el_b < 0.01f) return;
            if (!ConsiderAdditionalElectricityDemand(pBuilding)) return;

            float theEffectiveHours = 0;
            float theMonthlyEnergyDemand = 0;
            for (short imon = 0; imon < 12; imon++)
            {
                // Monthly value is days × fq_el_b × zone area / 1000. Example: 31 days, fq_el_b
                // 28.767 and an area of 100 give about 89.18; the variable holds this product even
                // though it is named for hours.
                theEffectiveHours = DIN18599DataModel.DIN18599Utilities.Utilities.GetDaysPerMonth(imon) * //used days per month
                    pZone.ResultsParameterZone.fq_el_b *
                    pZone.ResultsParameterZone.fA_NGF / 1000;
                theMonthlyEnergyDemand += theEffectiveHours;
                pZone.ResultsParameterZone.Q_el[imon] += theEffectiveHours;
            }

            // The annual value is set to the sum of the twelve additions, while each month was
            // added to its existing value.
            pZone.ResultsParameterZone.Q_el.fValue = theMonthlyEnergyDemand;

        }

    }
}
