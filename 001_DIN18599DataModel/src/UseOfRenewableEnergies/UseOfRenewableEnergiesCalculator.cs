/*
 * Specializes the renewable-energy calculation: it runs the kernel calculation with error and
 * warning reporting switched off, and a BEG21 flag on the building's results picks the variant. It
 * also adjusts which supplement data are collected. Combined heat and power data are skipped for
 * BEG21, fuel cell data are never collected, and heat recovery becomes a measure only if it lowers
 * the heat output.
 */
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;

namespace UseOfRenewableEnergies
{
    internal class UseOfRenewableEnergiesCalculator : UseOfRenewableEnergiesGeneral
    {
        protected internal UseOfRenewableEnergiesCalculator(TalveLio.KernelGEG20 kernel) : base(kernel)
        {
        }

        protected override void CalculateBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            kernel.GetEventHandling().SwitchOffErrorsAndWarnings(true);
            // The flag is read from the building field, while the calculation itself receives the
            // pBuilding argument.
            if (building.ResultsGEG20.bIsForBEG21)
                kernelGEG23.CalculateForBEG23WithoutUseOfRenewables(pBuilding);
            else
                kernelGEG23.CalculateForGEG23(pBuilding);

            kernel.GetEventHandling().SwitchOffErrorsAndWarnings(false);
        }

        protected override bool CanCalculateWRG()
        {
            return true;
        }

        protected internal override void CollectDataKWKOther()
        {
            if (!building.ResultsGEG20.bIsForBEG21)
                base.CollectDataKWKOther();
        }

        protected override void CollectDataHeatRecovery()
        {
            if (this.HasHeatRecovery())
            {
                Supplement2MeasureHeatRecovery heatRecoveryMeasure = new Supplement2MeasureHeatRecovery(supplement2Input.bIsExistingPublicBuilding);
                heatRecoveryMeasure.fQ_outg_mitWRG = this.GetHeatOutputWithHeatRecovery(building);
                // Only a strictly lower output adds the measure, so an equal output adds nothing.
                if (heatRecoveryMeasure.fQ_outg_mitWRG < supplement2Result.fQ_outg)
                    supplement2Result.Measures.Add(heatRecoveryMeasure);
            }
        }

        protected override void CollectDataFuelCell()
        {
            //not needed
        }
    }
}
