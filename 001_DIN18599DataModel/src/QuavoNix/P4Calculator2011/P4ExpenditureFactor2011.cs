/*
 * Computes a lighting domain's expenditure factor and turns its monthly Q_l_f values into Q_l_b
 * values, adding them into the zone totals as well. The constant-illuminance and presence factors
 * are each set as an output/input pair before GetExpenditureFactor is called, and the daylight and
 * K factors are fixed at 1. Zone totals are reset only when the first domain in the zone's list is
 * processed and accumulate afterwards, so that domain has to be handled before the others.
 */
using DIN18599DataModel.P0GeneralModel;
using DIN18599DataModel.P4Lighting;
using DIN18599P4Calculator;
using BeldeRen;

namespace QuavoNix.P4Calculator2011
{
	internal class P4ExpenditureFactor2011 : DIN18599P4Calculator.P4ExpenditureFactor
	{
		internal P4ExpenditureFactor2011(AdditionalInterfaces pAdditionalInterfaces) : base(pAdditionalInterfaces)
		{
		}

		protected internal override void CalculateExpenditureFactor(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			// A zone with no domain list, or an empty one, is left untouched.
			if (pZone.LightingDomains == null || pZone.LightingDomains.Count == 0)
			{
				return;
			}
			this.CalculateConstantIlluminanceFactor(pBuilding, pZone, pLD);
			this.CalculatePresenceFactor(pBuilding, pZone, pLD);
			this.SetDaylightFactor(pBuilding, pZone, pLD);
			this.SetFactorK(pBuilding, pZone, pLD);
			pLD.ResultsParameterLightingDomain.e_l.GetExpenditureFactor();
			// The zone total is reset before the first domain and then each domain adds its share, so
			// its final value covers all domains of the zone.
			if (pZone.LightingDomains[0] == pLD)
			{
				pZone.P4LightingResults.Q_l_b.Reset();
			}
			float fValue = 0f;
			for (int i = 0; i < 12; i++)
			{
				// Monthly Q_l_b = Q_l_f × fe; for example, 100 with fe 0.9 gives 90.
				fValue = pLD.ResultsParameterLightingDomain.ResultEnergy.Q_l_f.fValues[i] * pLD.ResultsParameterLightingDomain.e_l.fe;
				pLD.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.fValues[i] = fValue;
				pZone.P4LightingResults.Q_l_b.fValues[i] += fValue;
			}
			pLD.ResultsParameterLightingDomain.ResultEnergy.Q_l_b.AddUp();
			pZone.P4LightingResults.Q_l_b.AddUp();
			pZone.P4LightingResults.Q_l_f.AddUp();
			// The zone factor is recomputed after each domain from the zone sums, with Q_l_f as
			// output and Q_l_b as input, so after the last domain it covers the whole zone.
			pZone.P4LightingResults.e_l.fOutput = pZone.P4LightingResults.Q_l_f.fValue;
			pZone.P4LightingResults.e_l.fInput = pZone.P4LightingResults.Q_l_b.fValue;
			pZone.P4LightingResults.e_l.GetExpenditureFactor();
		}

		private void CalculateConstantIlluminanceFactor(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			// fC_KLR stays 1 unless constant lighting control is on with a positive value, and an
			// fWF below 0.0001 is treated as 0.
			float fC_KLR = 1f;
			if (pLD.bHasConstantLightingControlMode && pLD.fC_KLR > 0.0001f)
			{
				fC_KLR = pLD.fC_KLR;
			}
			float fWF = 0f;
			if (pLD.ResultsParameterLightingDomain.fWF > 0.0001f)
			{
				fWF = pLD.ResultsParameterLightingDomain.fWF;
			}
			// The output uses fC_KLR while the input takes it as 1; for example, fWF 0.8 and
			// fC_KLR 0.8 give 0.92 over 0.9.
			pLD.ResultsParameterLightingDomain.e_l.e_l_KL.fOutput = 1f - 0.5f * fC_KLR * (1f - fWF);
			pLD.ResultsParameterLightingDomain.e_l.e_l_KL.fInput = 1f - 0.5f * (1f - fWF);
			pLD.ResultsParameterLightingDomain.e_l.e_l_KL.GetExpenditureFactor();
		}

		private void CalculatePresenceFactor(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			// The output includes fC_A and the input leaves it out; for example, fC_A 0.5 and
			// fC_Prae_kon 0.4 give 0.8 over 0.6.
			pLD.ResultsParameterLightingDomain.e_l._e_l_Prae_Kon.fOutput = 1f - pLD.fC_A * pLD.ResultsParameterLightingDomain.fC_Prae_kon;
			pLD.ResultsParameterLightingDomain.e_l._e_l_Prae_Kon.fInput = 1f - pLD.ResultsParameterLightingDomain.fC_Prae_kon;
			pLD.ResultsParameterLightingDomain.e_l._e_l_Prae_Kon.GetExpenditureFactor();
		}

		private void SetDaylightFactor(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			pLD.ResultsParameterLightingDomain.e_l.e_l_TL_Kon.fe = 1f;
		}

		private void SetFactorK(DIN18599Building pBuilding, P0Zone pZone, P4LightingDomain pLD)
		{
			pLD.ResultsParameterLightingDomain.e_l.e_l_K.fe = 1f;
		}
	}
}
