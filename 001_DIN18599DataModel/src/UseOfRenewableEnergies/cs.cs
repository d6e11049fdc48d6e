using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;

namespace UseOfRenewableEnergies
{
    internal class cs : cr
    {
        protected internal cs(TalveLio.KernelGEG20 dbk) : base(dbk)
        {
        }

        protected override void CalculateBuilding(DIN18599DataModel.P0GeneralModel.DIN18599Building pBuilding)
        {
            // Errors and warnings stay off for the whole recalculation and are switched back on
            // only after it, so a throw inside the calculation leaves them off.
            fns.GetEventHandling().SwitchOffErrorsAndWarnings(true);
            // Subsidy mode uses its own calculation, otherwise the standard procedure runs.
            if (fnl.ResultsGEG20.bIsForBEG21)
                fnt.a(pBuilding);
            else
                fnt.CalculateForGEG23(pBuilding);

            fns.GetEventHandling().SwitchOffErrorsAndWarnings(false);
        }

        protected override bool CanCalculateWRG()
        {
            return true;
        }

        protected internal override void CollectDataKWKOther()
        {
            // In subsidy mode combined heat and power data is not collected.
            if (!fnl.ResultsGEG20.bIsForBEG21)
                base.CollectDataKWKOther();
        }

        protected override void CollectDataHeatRecovery()
        {
            if (this.x())
            {
                Supplement2MeasureHeatRecovery ics = new Supplement2MeasureHeatRecovery(fnn.bIsExistingPublicBuilding);
                ics.fQ_outg_mitWRG = this.y(fnl);
                // A heat recovery measure is proposed only when it strictly lowers the generation
                // output; an equal value adds nothing.
                if (ics.fQ_outg_mitWRG < fno.fQ_outg)
                    fno.Measures.Add(ics);
            }
        }

        protected override void CollectDataFuelCell()
        {
            //not needed
        }
    }
}
