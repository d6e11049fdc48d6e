/*
 * Runs the Supplement 2 measure evaluation for EnEV13 and EnEV16. The public calculator builds an
 * internal calculation on the navigator and hands each building to the base CalculateSupplement2,
 * with a flag that selects the EnEV16 path. The internal calculation's overrides then run the
 * kernel with errors muted and point results at the building's EnEV13 results. They also turn each
 * measure's actual and reference values into fDG and fEG ratios.
 */
using System;
using System.Runtime.InteropServices;
using DIN18599DataModel.EnEV;
using DIN18599DataModel.EnEV.Supplement2;
using DIN18599DataModel.EnEV.Supplement2.Measures;
using DIN18599DataModel.P0GeneralModel;
using VelvaFen;
using BeldeRen;
using FenraRio.Calculation;

namespace FenraRio.CalculationEnEV13;

internal class Supplement2CalculationEnEV13 : Supplement2Calculation
{
	/// <summary>
	/// Kernel that runs the building calculation. It is null when the navigator does not implement
	/// IVelvaFen, so SetKernel must be called before CalculateBuildingAccordingEnEV in that case.
	/// </summary>
	internal IVelvaFen m_Kernel;

	protected internal Supplement2CalculationEnEV13(AdditionalInterfaces pAdditionalInterfaces, IBeldeRenBase pNavigator)
		: base(pAdditionalInterfaces, pNavigator)
	{
		m_Kernel = pNavigator as IVelvaFen;
	}

	/// <summary>
	/// Lets a KernelEnEV13 fill in or replace the kernel taken from the navigator.
	/// </summary>
	protected internal void SetKernel(KernelEnEV13 pKernel)
	{
		m_Kernel = pKernel;
	}

	protected internal override void SetEnEVResults(DIN18599Building pBuilding)
	{
		// The EnEV16 path also uses ResultsEnEV13, both as the result target here and in the
		// getter below.
		m_EnEVResults = pBuilding.ResultsEnEV13;
	}

	protected internal override ResultsEnEV09Building GetEnEVResults(DIN18599Building pBuilding)
	{
		return pBuilding.ResultsEnEV13;
	}

	protected internal override void CalculateBuildingAccordingEnEV(DIN18599Building pBuilding, bool pCalculateAccordingToEnEV16)
	{
		// Both branches mute errors and warnings only around the kernel run and switch them back
		// on afterwards; only the kernel method differs.
		if (pCalculateAccordingToEnEV16)
		{
			m_Kernel.GetEventHandling().SwitchOffErrorsAndWarnings(SwitchOff: true);
			m_Kernel.CalculateForEnEV16(pBuilding);
			m_Kernel.GetEventHandling().SwitchOffErrorsAndWarnings(SwitchOff: false);
		}
		else
		{
			m_Kernel.GetEventHandling().SwitchOffErrorsAndWarnings(SwitchOff: true);
			m_Kernel.CalculateForEnEV13(pBuilding);
			m_Kernel.GetEventHandling().SwitchOffErrorsAndWarnings(SwitchOff: false);
		}
	}

	protected internal override void CalculateMeasureEnEV(Supplement2MeasureEnEV pMeasure, Supplement2Result pResult)
	{
		// For public buildings, both the primary energy ratio and the HT ratio must be above zero,
		// and the result then takes the weaker of the two.
		if (m_Input.bIsExistingPublicBuilding || m_Input.bIsNewPublicBuilding)
		{
			// Example: fQP_Ist 80 and fQP_Ref 100 give fDG_QP 0.2; with fPA 0.5, fEG_QP is 0.4.
			pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
			pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;
			if (m_Input.bIsExistingPublicBuilding)
			{
				// Existing public buildings compare against 1.4 times the reference. For example,
				// fHT_Ist 0.7 and fHT_Ref 0.6 give 1 - 0.7/0.84 ≈ 0.167.
				pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / (pMeasure.fHT_Ref * 1.4f);
			}
			else
			{
				pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / pMeasure.fHT_Ref;
			}
			pMeasure.fEG_HT = pMeasure.fDG_HT / pMeasure.fPA_HT;
			// If either ratio is zero or below, fDG and fEG_EnEV are left untouched.
			if (pMeasure.fDG_QP > 0f && pMeasure.fDG_HT > 0f)
			{
				pMeasure.fDG = Math.Min(pMeasure.fDG_QP, pMeasure.fDG_HT);
				pResult.fEG_EnEV = Math.Min(pMeasure.fEG_QP, pMeasure.fEG_HT);
			}
		}
		else if (m_bResidential)
		{
			pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
			pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;
			// Residential buildings compare HT against fHT_Max, but when m_b2016 is set the lower
			// of fHT_Max and fHT_Ref is used.
			float htLimit = pMeasure.fHT_Max;
			if (m_b2016)
			{
				htLimit = Math.Min(pMeasure.fHT_Max, pMeasure.fHT_Ref);
			}
			pMeasure.fDG_HT = 1f - pMeasure.fHT_Ist / htLimit;
			pMeasure.fEG_HT = pMeasure.fDG_HT / pMeasure.fPA_HT;
			if (pMeasure.fDG_QP > 0f && pMeasure.fDG_HT > 0f)
			{
				pMeasure.fDG = Math.Min(pMeasure.fDG_QP, pMeasure.fDG_HT);
				pResult.fEG_EnEV = Math.Min(pMeasure.fEG_QP, pMeasure.fEG_HT);
			}
		}
		else
		{
			pMeasure.fDG_QP = 1f - pMeasure.fQP_Ist / pMeasure.fQP_Ref;
			pMeasure.fEG_QP = pMeasure.fDG_QP / pMeasure.fPA;
			// Other non-residential buildings start from the remaining primary energy ratio. That
			// ratio is passed through GetBetterRatio for each of the twelve mean U-value entries:
			// four element types in each of three temperature groups.
			float ratio = 1f - pMeasure.fDG_QP;
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueLowTemperature.OpaqueCEsToOutside);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueLowTemperature.Rooflights);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueLowTemperature.TransparentFenestrationSystems);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueLowTemperature.CurtainWalls);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperature.OpaqueCEsToOutside);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperature.Rooflights);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperature.TransparentFenestrationSystems);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperature.CurtainWalls);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.OpaqueCEsToOutside);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.Rooflights);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.TransparentFenestrationSystems);
			ratio = GetBetterRatio(ratio, pMeasure.MeanUValueNormalTemperatureRoomHeightOver4mAndDecentralHallHeating.CurtainWalls);
			// Only a final ratio below 1 counts. Unlike the other branches, this one adds to
			// fEG_EnEV rather than assigning it.
			if (ratio < 1f)
			{
				pMeasure.fDG = 1f - ratio;
				pResult.fEG_EnEV += pMeasure.fDG / pMeasure.fPA;
			}
		}
	}
}
/// <summary>
/// COM-visible entry point. InitFenraRio creates the calculation that both Calculate methods need;
/// with none set, they raise error 42 and return false.
/// </summary>
[ClassInterface(ClassInterfaceType.AutoDual)]
[ComVisible(true)]
public class Supplement2CalculatorEnEV13 : Supplement2Calculator
{
	public override void InitFenraRio(AdditionalInterfaces pAdditionalInterfaces, CalculatorsInterfaces pCalculatorsInterfaces, object pNav)
	{
		theAdditionalInterfaces = pAdditionalInterfaces;
		theCalculatorsInterfaces = pCalculatorsInterfaces;
		// A navigator that is not IVelvaFen leaves m_Kernel null until SetKernel is called.
		m_Calculator = new Supplement2CalculationEnEV13(theAdditionalInterfaces, pNav as IBeldeRenBase);
	}

	/// <summary>
	/// Both entry points check the same preconditions and differ only in the EnEV16 flag handed to
	/// the base calculation.
	/// </summary>
	public bool CalculateSupplement2EnEV13(DIN18599Building pBuilding)
	{
		if (pBuilding == null)
		{
			theAdditionalInterfaces.theEvents.TriggerError(42, "general_error_0001", "Building not set", true);
			return false;
		}
		if (m_Calculator == null)
		{
			theAdditionalInterfaces.theEvents.TriggerError(42, "general_error_0001", "Calculator EnEV 09 not set", true);
			return false;
		}
		return m_Calculator.CalculateSupplement2(pBuilding, pCalculateAccordingToEnEV16: false);
	}

	public bool CalculateSupplement2EnEV16(DIN18599Building pBuilding)
	{
		if (pBuilding == null)
		{
			theAdditionalInterfaces.theEvents.TriggerError(42, "general_error_0001", "Building not set", true);
			return false;
		}
		if (m_Calculator == null)
		{
			theAdditionalInterfaces.theEvents.TriggerError(42, "general_error_0001", "Calculator EnEV 09 not set", true);
			return false;
		}
		return m_Calculator.CalculateSupplement2(pBuilding, pCalculateAccordingToEnEV16: true);
	}
}
